Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDeliveryItems

#Region "Data reading functions"

#Region "GetDataTable"

  ''' <summary>
  ''' This returns a clsDtDeliveryItems (a strongly-typed DataTable containing a collection of DeliveryItems
  ''' records. This function is called with the specified primary key and SortOrder.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal lngfldDeliveryID As Int64, _
    ByVal intID As Int32) As clsDtDeliveryItems

    ' strOrderBy is placed into the SQL text as given, while the key values go through parameters.
    Try
      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems] " & _
        "WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID" & _
        " ORDER BY " & OrderByTerm(strOrderBy)
      Using scCommand As New SqlCommand(strSQL, scConnection)
        ' The limit is 30 seconds. A timeout surfaces as a SqlException, which is wrapped below.
        scCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the argument: Int64 is sent as bigint and Int32 as
        ' int.
        scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
        scCommand.Parameters.AddWithValue("@ID", intID)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dtDeliveryItems As New clsDtDeliveryItems
          ' Filling the typed table directly gives typed rows without a DataSet. When the key
          ' matches no row, the table is returned empty rather than Nothing.
          sdaAdapter.Fill(dtDeliveryItems)
          Return dtDeliveryItems
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown unchanged so it is not hidden inside an
      ' ApplicationException.
      Throw
    Catch ex As Exception
      ' Every other failure, including timeouts and SQL errors, reaches the caller as an
      ' ApplicationException. The original exception is kept as InnerException.
      Throw New ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function
#End Region

#Region "GetDataSet"

  ''' <summary>
  ''' This returns a clsDsDeliveryItems (a strongly-typed DataSet containing a collection of DeliveryItems
  ''' records. This function is called with no filter and the default SortOrder.
  ''' </summary>
  Friend Overloads Shared Function GetDataSet( _
    ByVal scConnection As SqlConnection) As clsDsDeliveryItems

    Try
      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems]"
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        ' Fill opens a closed connection and closes it again afterwards. An already open
        ' connection is left open.
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsDeliveryItems As New clsDsDeliveryItems
          ' The source table name "DeliveryItems" maps the rows into the typed table of that name.
          ' Any other name would make Fill add a separate untyped table.
          sdaAdapter.Fill(dsDeliveryItems, "DeliveryItems")
          Return dsDeliveryItems
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' This returns a clsDsDeliveryItems (a strongly-typed DataSet containing a collection of DeliveryItems
  ''' records. This function is called with the specified sort order and no filter.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection) As clsDsDeliveryItems

    Try
      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems]" & _
        " ORDER BY " & OrderByTerm(strOrderBy)
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsDeliveryItems As New clsDsDeliveryItems
          sdaAdapter.Fill(dsDeliveryItems, "DeliveryItems")
          Return dsDeliveryItems
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' This returns a clsDsDeliveryItems (a strongly-typed DataSet containing a collection of DeliveryItems
  ''' records. This function is called with the specified parameters and default sort order.
  ''' </summary>
  Friend Overloads Shared Function GetDataSet( _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems

    Try
      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems]"
      Dim lstWhereClauses As New List(Of String)
      ' Calling with no parameters gives an empty array and no filter. Passing Nothing explicitly
      ' fails here and is reported as an ApplicationException.
      For Each spParam As SqlParameter In aspParams
        ' This check runs inside the Try, so the ApplicationException it throws is caught below
        ' and wrapped again. The caller sees the "Error retrieving data" prefix followed by this
        ' message.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The column name is the parameter name with every leading and trailing "@" trimmed, so
        ' "@fldKillNumber" becomes the condition "[fldKillNumber] = @fldKillNumber". The name must
        ' therefore match a DeliveryItems column exactly.
        lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' An empty parameter list adds no WHERE clause, so every row of DeliveryItems is returned.
      ' For example, two parameters @fldDeliveryID and @fldSide give "WHERE [fldDeliveryID] =
      ' @fldDeliveryID AND [fldSide] = @fldSide".
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        ' A SqlParameter can belong to only one SqlParameterCollection. Callers must pass new
        ' parameter objects on each call rather than reusing ones already added to another
        ' command.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsDeliveryItems As New clsDsDeliveryItems
          sdaAdapter.Fill(dsDeliveryItems, "DeliveryItems")
          Return dsDeliveryItems
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' This returns a clsDsDeliveryItems (a strongly-typed DataSet containing a collection of DeliveryItems
  ''' records. This function is called with the specified parameters and specified sort order.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems

    Try
      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems]"
      Dim lstWhereClauses As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If
      ' strOrderBy is appended as-is after the WHERE clause. It must be a column list such as
      ' "[fldKillNumber] DESC"; an empty one leaves the rows unsorted.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsDeliveryItems As New clsDsDeliveryItems
          sdaAdapter.Fill(dsDeliveryItems, "DeliveryItems")
          Return dsDeliveryItems
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' This returns a clsDsDeliveryItems (a strongly-typed DataSet containing a collection of DeliveryItems
  ''' records. This function is called with parameters that are combined in a Like clause.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetLike( _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems

    Try
      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems]"
      Dim lstWhereClauses As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' LIKE is chosen by the runtime type of Value alone. Numbers, dates and DBNull.Value are
        ' compared with "=". No wildcards are added, so "L%" matches values starting with L, while
        ' "L" matches only "L".
        If TypeOf spParam.Value Is String Then
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsDeliveryItems As New clsDsDeliveryItems
          sdaAdapter.Fill(dsDeliveryItems, "DeliveryItems")
          Return dsDeliveryItems
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' This returns a clsDsDeliveryItems (a strongly-typed DataSet containing a collection of DeliveryItems
  ''' records. This function is called with parameters that are combined in a Like clause and the
  ''' specified sort order.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetLikeSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems

    Try
      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems]"
      Dim lstWhereClauses As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Only values whose type is String use LIKE. A numeric column passed as a string value is
        ' also compared with LIKE.
        If TypeOf spParam.Value Is String Then
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If
      ' The sort is applied after the combined WHERE clause.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsDeliveryItems As New clsDsDeliveryItems
          sdaAdapter.Fill(dsDeliveryItems, "DeliveryItems")
          Return dsDeliveryItems
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' This returns a clsDsDeliveryItems (a strongly-typed DataSet containing a collection of DeliveryItems
  ''' records. This function is called with the specified primary key and the default SortOrder.
  ''' </summary>
  Friend Overloads Shared Function GetDataSet( _
    ByVal scConnection As SqlConnection, _
    ByVal lngfldDeliveryID As Int64, _
    ByVal intID As Int32) As clsDsDeliveryItems

    ' fldDeliveryID and ID together select the rows. No sort is applied, so their order is up to
    ' the server.
    Try
      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems] " & _
        "WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
        scCommand.Parameters.AddWithValue("@ID", intID)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsDeliveryItems As New clsDsDeliveryItems
          sdaAdapter.Fill(dsDeliveryItems, "DeliveryItems")
          Return dsDeliveryItems
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function
#End Region

#Region "GetDataSetSort"

  ''' <summary>
  ''' This returns a clsDsDeliveryItems (a strongly-typed DataSet containing a collection of DeliveryItems
  ''' records. This function is called with the specified primary key and sort order.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal lngfldDeliveryID As Int64, _
    ByVal intID As Int32) As clsDsDeliveryItems

    Try
      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems] " & _
        "WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID" & _
        " ORDER BY " & OrderByTerm(strOrderBy)
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
        scCommand.Parameters.AddWithValue("@ID", intID)
        ' The adapter uses this command only for its SELECT, and nothing in this method writes
        ' back to DeliveryItems.
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsDeliveryItems As New clsDsDeliveryItems
          sdaAdapter.Fill(dsDeliveryItems, "DeliveryItems")
          Return dsDeliveryItems
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function
#End Region

#Region "GetRecord Functions"

#Region "GetRecord"

  ''' <summary>
  ''' This returns a clsDsDeliveryItems (a strongly-typed DataSet containing a collection of DeliveryItems
  ''' records. This function is called with the specified primary key.
  ''' </summary>
  Friend Shared Function GetRecord( _
      ByVal scConnection As SqlConnection, _
      ByVal lngfldDeliveryID As Int64, _
      ByVal intID As Int32) As clsDsDeliveryItems

    ' The result is a DataSet with zero or more rows. A missing key gives an empty table, not
    ' Nothing.
    Try
      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems] " & _
        "WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
        scCommand.Parameters.AddWithValue("@ID", intID)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsDeliveryItems As New clsDsDeliveryItems
          sdaAdapter.Fill(dsDeliveryItems, "DeliveryItems")
          Return dsDeliveryItems
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetRecord: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function
#End Region

  ''' <summary>
  ''' This returns a clsDsDeliveryItems (a strongly-typed DataSet containing a collection of DeliveryItems
  ''' records. This function bases the WHERE clause on the specified parameters.
  ''' </summary>
  ''' <remarks>
  ''' Each parameter name must begin with "@"; the column compared is the name without the "@". The
  ''' WHERE clause will be formulated by separating each condition with the "AND" keyword.
  ''' </remarks>
  Friend Shared Function GetRecord( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems

    Try
      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems]"
      Dim lstWhereClauses As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' All conditions use "=". For pattern matching, call GetRecordLike instead.
        lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsDeliveryItems As New clsDsDeliveryItems
          sdaAdapter.Fill(dsDeliveryItems, "DeliveryItems")
          Return dsDeliveryItems
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The message names GetRecord for both GetRecord overloads, so it does not show which
      ' overload failed.
      Throw New ApplicationException("clsDbDeliveryItems.GetRecord: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' This returns a clsDsDeliveryItems (a strongly-typed DataSet containing a collection of DeliveryItems
  ''' records. This function bases the WHERE clause on the specified parameters.
  ''' </summary>
  ''' <remarks>
  ''' Each parameter name must begin with "@"; the column compared is the name without the "@". String
  ''' values are compared with LIKE, all others with "=". The WHERE clause will be formulated by
  ''' separating each condition with the "AND" keyword.
  ''' </remarks>
  Friend Shared Function GetRecordLike( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems

    Try
      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems]"
      Dim lstWhereClauses As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsDeliveryItems As New clsDsDeliveryItems
          sdaAdapter.Fill(dsDeliveryItems, "DeliveryItems")
          Return dsDeliveryItems
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetRecord: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function
#End Region

#End Region

#Region "GetDataRow functions"

  ''' <summary>
  ''' This returns a clsDrDeliveryItems (a strongly-typed DataRow containing a single DeliveryItems record. This
  ''' version of the function is called within a transaction and has no parameters.
  ''' </summary>
  Friend Shared Function GetDataRow( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction) As clsDrDeliveryItems

    Try
      ' This stays Nothing when nothing matches, and that is the value returned to the caller.
      Dim drDeliveryItems As clsDrDeliveryItems = Nothing

      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems]"
      ' The transaction must belong to scConnection, and the connection must already be open. Fill
      ' then leaves it open for the rest of the transaction.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtDeliveryItems As New clsDtDeliveryItems
            ' With no WHERE clause the whole table is read just to return its first row.
            sdaAdapter.Fill(dtDeliveryItems)
            ' Only the first row is kept and any further rows are dropped. With no ORDER BY, which
            ' row comes first is up to the server when several match.
            If dtDeliveryItems.Rows.Count > 0 Then
              drDeliveryItems = CType(dtDeliveryItems.Rows(0), clsDrDeliveryItems)
            End If
          End Using
        End Using
      End Using
      Return drDeliveryItems
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetDataRow: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' This returns a clsDrDeliveryItems (a strongly-typed DataRow containing a single DeliveryItems
  ''' record. This version of the function is called within a transaction and based on the specified parameters.
  ''' </summary>
  Friend Shared Function GetDataRow( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDrDeliveryItems

    Try
      Dim drDeliveryItems As clsDrDeliveryItems = Nothing

      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems]"
      Dim lstWhereClauses As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' With no parameters this behaves like the parameterless GetDataRow overload and returns the
      ' first row of the whole table.
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If
      ' Running the read inside stTransaction lets it see rows the caller has already changed in
      ' that transaction.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtDeliveryItems As New clsDtDeliveryItems
            sdaAdapter.Fill(dtDeliveryItems)
            If dtDeliveryItems.Rows.Count > 0 Then
              drDeliveryItems = CType(dtDeliveryItems.Rows(0), clsDrDeliveryItems)
            End If
          End Using
        End Using
      End Using
      Return drDeliveryItems
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetDataRow: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' This returns a clsDrDeliveryItems (a strongly-typed DataRow containing a single DeliveryItems
  ''' record. This version of the function is called with specified values.
  ''' </summary>
  Friend Shared Function GetDataRowLike( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDrDeliveryItems

    Try
      Dim drDeliveryItems As clsDrDeliveryItems = Nothing

      ' Assemble SQL string
      Dim strSQL As String = _
        "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], " & _
        "[fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " & _
        "FROM [DeliveryItems]"
      Dim lstWhereClauses As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Following the GetDataSetLike rule, string values use LIKE with caller-supplied
        ' wildcards, and all other values use "=".
        If TypeOf spParam.Value Is String Then
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          ' The table exists only to receive the fill. Its rows are read before the Using block
          ' ends.
          Using dtDeliveryItems As New clsDtDeliveryItems
            sdaAdapter.Fill(dtDeliveryItems)
            If dtDeliveryItems.Rows.Count > 0 Then
              ' The first matching row is returned. It may match only by pattern, so a string
              ' value such as "%" can select any row.
              drDeliveryItems = CType(dtDeliveryItems.Rows(0), clsDrDeliveryItems)
            End If
          End Using
        End Using
      End Using
      Return drDeliveryItems
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbDeliveryItems.GetDataRow: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
    End Try

  End Function

#End Region

End Class

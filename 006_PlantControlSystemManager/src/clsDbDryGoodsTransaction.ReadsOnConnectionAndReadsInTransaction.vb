Partial Friend NotInheritable Class clsDbDryGoodsTransaction

#Region "GetDataTableSort"
  ''' <summary>
  ''' This gets records from the DryGoodsTransaction table, giving a custom sort
  ''' </summary>
  ''' <returns>clsDtDryGoodsTransaction containing DryGoodsTransaction records</returns>
  ''' <remarks>
  ''' Field        Storage Type
  ''' fldDryGoodTransactionID   int
  ''' fldDryGoodCode   nvarchar
  ''' fldOperatorCode   nvarchar
  ''' fldDryGoodTransactionDateTime   datetime
  ''' fldDryGoodTransactionQty   int
  ''' fldDryGoodTransactionWeight   float
  ''' fldDryGoodTransactionInOut   bit
  ''' fldDryGoodsTransactionOrderNo   int
  ''' </remarks>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal lngfldDryGoodTransactionID As Long) As clsDtDryGoodsTransaction
    ' Fetches the rows with the given id into a typed table rather than a set, sorted by
    ' strOrderBy. The sort text is checked inside the Try. A rejected sort raises an
    ' ApplicationException, and the general catch wraps it in a second ApplicationException, so
    ' the caller finds the sort message in InnerException.
    Dim dtData As clsDtDryGoodsTransaction
    ' The ThreadAbortException catch must stay ahead of the general one, because VB takes the
    ' first Catch that matches. If it moved below, that exception would be wrapped in an
    ' ApplicationException too.
    Try
      Dim strSQL As String
      ' Only the checked sort text is joined into the SQL. The id travels as a parameter.
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID ORDER BY " & CheckedSortClause(strOrderBy)

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlCmd.CommandTimeout = 30

        ' A Long is sent as bigint. The int column is widened to bigint for the comparison, so an
        ' id outside the int range finds no row rather than failing.
        sqlCmd.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          dtData = New clsDtDryGoodsTransaction
          ' Fill opens the connection if it is closed and closes it again afterwards. A connection
          ' that was already open is left open.
          sdaAdapter.Fill(dtData)
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    ' This is reached only after Fill succeeded. Every failure leaves the method by a throw.
    Return dtData

  End Function
#End Region
#Region "GetDataSet"
  ''' <summary>
  ''' This gets all records from the DryGoodsTransaction table.
  ''' </summary>
  ''' <returns>clsDsDryGoodsTransaction containing DryGoodsTransaction records</returns>
  ''' <remarks>
  ''' Field        Storage Type
  ''' fldDryGoodTransactionID   int
  ''' fldDryGoodCode   nvarchar
  ''' fldOperatorCode   nvarchar
  ''' fldDryGoodTransactionDateTime   datetime
  ''' fldDryGoodTransactionQty   int
  ''' fldDryGoodTransactionWeight   float
  ''' fldDryGoodTransactionInOut   bit
  ''' fldDryGoodsTransactionOrderNo   int
  ''' </remarks>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsDryGoodsTransaction
    ' Returns every row in no fixed order. An empty table gives an empty set, not Nothing.
    Dim dsData As clsDsDryGoodsTransaction
    Try
      Dim strSQL As String
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlCmd.CommandTimeout = 30

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          dsData = New clsDsDryGoodsTransaction
          ' Rows go to the set's table named "DryGoodsTransaction". If the set had no table of
          ' that name, Fill would add a new untyped one.
          sdaAdapter.Fill(dsData, "DryGoodsTransaction")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return dsData
  End Function
#End Region
#Region "GetDataSetSort"
  ''' <summary>
  ''' This gets all records from the DryGoodsTransaction table, giving a custom sort
  ''' </summary>
  ''' <returns>clsDsDryGoodsTransaction containing DryGoodsTransaction records</returns>
  ''' <remarks>
  ''' Field        Storage Type
  ''' fldDryGoodTransactionID   int
  ''' fldDryGoodCode   nvarchar
  ''' fldOperatorCode   nvarchar
  ''' fldDryGoodTransactionDateTime   datetime
  ''' fldDryGoodTransactionQty   int
  ''' fldDryGoodTransactionWeight   float
  ''' fldDryGoodTransactionInOut   bit
  ''' fldDryGoodsTransactionOrderNo   int
  ''' </remarks>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlClient.SqlConnection) As clsDsDryGoodsTransaction
    ' All rows, sorted by the checked clause. A clause that fails the check throws before any
    ' command is built.
    Dim dsData As clsDsDryGoodsTransaction
    Try
      Dim strSQL As String
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction] ORDER BY " & CheckedSortClause(strOrderBy)

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlCmd.CommandTimeout = 30

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          dsData = New clsDsDryGoodsTransaction
          sdaAdapter.Fill(dsData, "DryGoodsTransaction")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return dsData
  End Function
#End Region
#Region "GetDataSetWhere"
  ''' <summary>
  ''' This gets records from the DryGoodsTransaction table according to a where clause
  ''' </summary>
  ''' <returns>clsDsDryGoodsTransaction containing DryGoodsTransaction records</returns>
  ''' <remarks>
  ''' Field        Storage Type
  ''' fldDryGoodTransactionID   int
  ''' fldDryGoodCode   nvarchar
  ''' fldOperatorCode   nvarchar
  ''' fldDryGoodTransactionDateTime   datetime
  ''' fldDryGoodTransactionQty   int
  ''' fldDryGoodTransactionWeight   float
  ''' fldDryGoodTransactionInOut   bit
  ''' fldDryGoodsTransactionOrderNo   int
  ''' </remarks>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoodsTransaction
    ' Each parameter name without its '@' must be a column name. All conditions are joined with
    ' AND. With no parameters there is no WHERE and every row comes back. A call with only a
    ' connection binds to the overload without the ParamArray.
    Dim dsData As clsDsDryGoodsTransaction
    Try
      Dim strSQL As String
      Dim asWhere As New List(Of String)
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      For Each spCurrent As SqlClient.SqlParameter In aspParams
        ' This check runs inside the Try, so a bad name reaches the caller wrapped by the general
        ' catch.
        If spCurrent.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        ' For example, "@fldDryGoodCode" becomes "[fldDryGoodCode] = @fldDryGoodCode". Trim strips
        ' '@' from both ends of the name.
        asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next

      ' Two parameters give " WHERE [fldDryGoodCode] = @fldDryGoodCode AND [fldOperatorCode] =
      ' @fldOperatorCode". A DBNull value gives "= NULL", which matches no row under SQL Server's
      ' default ANSI_NULLS setting.
      If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlCmd.CommandTimeout = 30

        ' The caller's SqlParameter objects are attached to this command's collection. ADO.NET
        ' does not let one SqlParameter belong to two collections at once, so each call should get
        ' new parameter objects.
        sqlCmd.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          dsData = New clsDsDryGoodsTransaction
          sdaAdapter.Fill(dsData, "DryGoodsTransaction")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return dsData
  End Function
#End Region
#Region "GetDataSetWhereSort"
  ''' <summary>
  ''' This gets records from the DryGoodsTransaction table according to a where clause, giving a custom sort
  ''' </summary>
  ''' <returns>clsDsDryGoodsTransaction containing DryGoodsTransaction records</returns>
  ''' <remarks>
  ''' Field        Storage Type
  ''' fldDryGoodTransactionID   int
  ''' fldDryGoodCode   nvarchar
  ''' fldOperatorCode   nvarchar
  ''' fldDryGoodTransactionDateTime   datetime
  ''' fldDryGoodTransactionQty   int
  ''' fldDryGoodTransactionWeight   float
  ''' fldDryGoodTransactionInOut   bit
  ''' fldDryGoodsTransactionOrderNo   int
  ''' </remarks>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoodsTransaction
    ' Same filter as the ParamArray GetDataSet, then sorted by the checked clause.
    Dim dsData As clsDsDryGoodsTransaction
    Try
      Dim strSQL As String
      Dim asWhere As New List(Of String)
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      For Each spCurrent As SqlClient.SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next

      If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      ' ORDER BY has to come after the WHERE clause. That is why it is appended only once the
      ' conditions are in place.
      strSQL &= " ORDER BY " & CheckedSortClause(strOrderBy)

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlCmd.CommandTimeout = 30

        sqlCmd.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          dsData = New clsDsDryGoodsTransaction
          sdaAdapter.Fill(dsData, "DryGoodsTransaction")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return dsData
  End Function
#End Region
#Region "GetDataSetLike"
  ''' <summary>
  ''' This gets records from the DryGoodsTransaction table according to a where clause
  ''' </summary>
  ''' <returns>clsDsDryGoodsTransaction containing DryGoodsTransaction records</returns>
  ''' <remarks>
  ''' Field        Storage Type
  ''' fldDryGoodTransactionID   int
  ''' fldDryGoodCode   nvarchar
  ''' fldOperatorCode   nvarchar
  ''' fldDryGoodTransactionDateTime   datetime
  ''' fldDryGoodTransactionQty   int
  ''' fldDryGoodTransactionWeight   float
  ''' fldDryGoodTransactionInOut   bit
  ''' fldDryGoodsTransactionOrderNo   int
  ''' </remarks>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoodsTransaction
    ' A parameter whose value is a String is compared with LIKE, so the caller supplies the
    ' wildcards. Any other value, DBNull included, is compared with "=". For example,
    ' "@fldDryGoodCode" = "FL%" gives "[fldDryGoodCode] LIKE @fldDryGoodCode" and matches codes
    ' starting with FL. A string without wildcards behaves like an equality match.
    Dim dsData As clsDsDryGoodsTransaction
    Try
      Dim strSQL As String
      Dim asWhere As New List(Of String)
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      For Each spCurrent As SqlClient.SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        ' The choice is made from the runtime type of Value, not from the parameter's declared
        ' SqlDbType.
        If TypeOf spCurrent.Value Is String Then
          asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
        Else
          asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
        End If
      Next

      If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlCmd.CommandTimeout = 30

        sqlCmd.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          dsData = New clsDsDryGoodsTransaction
          sdaAdapter.Fill(dsData, "DryGoodsTransaction")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return dsData
  End Function
#End Region
#Region "GetDataSetLikeSort"
  ''' <summary>
  ''' This gets records from the DryGoodsTransaction table according to a where clause, giving a custom sort
  ''' </summary>
  ''' <returns>clsDsDryGoodsTransaction containing DryGoodsTransaction records</returns>
  ''' <remarks>
  ''' Field        Storage Type
  ''' fldDryGoodTransactionID   int
  ''' fldDryGoodCode   nvarchar
  ''' fldOperatorCode   nvarchar
  ''' fldDryGoodTransactionDateTime   datetime
  ''' fldDryGoodTransactionQty   int
  ''' fldDryGoodTransactionWeight   float
  ''' fldDryGoodTransactionInOut   bit
  ''' fldDryGoodsTransactionOrderNo   int
  ''' </remarks>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoodsTransaction
    ' Same pattern filter as GetDataSetLike, then sorted by the checked clause.
    Dim dsData As clsDsDryGoodsTransaction
    Try
      Dim strSQL As String
      Dim asWhere As New List(Of String)
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      For Each spCurrent As SqlClient.SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        If TypeOf spCurrent.Value Is String Then
          asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
        Else
          asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
        End If
      Next

      If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      strSQL &= " ORDER BY " & CheckedSortClause(strOrderBy)

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlCmd.CommandTimeout = 30

        sqlCmd.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          dsData = New clsDsDryGoodsTransaction
          sdaAdapter.Fill(dsData, "DryGoodsTransaction")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return dsData
  End Function
#End Region
  '-----------------------------------------------------------

  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal lngfldDryGoodTransactionID As Long) As clsDsDryGoodsTransaction
    ' Fetches by id into a set. Passing a Long binds here rather than to the ParamArray overload,
    ' which would need SqlParameter objects.
    Dim dsData As clsDsDryGoodsTransaction
    Try
      Dim strSQL As String
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlCmd.CommandTimeout = 30

        sqlCmd.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          dsData = New clsDsDryGoodsTransaction
          sdaAdapter.Fill(dsData, "DryGoodsTransaction")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Same as the id lookup above, with the checked sort appended after the WHERE clause.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal lngfldDryGoodTransactionID As Long) As clsDsDryGoodsTransaction
    Dim dsData As clsDsDryGoodsTransaction
    Try
      Dim strSQL As String
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID ORDER BY " & CheckedSortClause(strOrderBy)

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlCmd.CommandTimeout = 30

        sqlCmd.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          dsData = New clsDsDryGoodsTransaction
          sdaAdapter.Fill(dsData, "DryGoodsTransaction")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return dsData
  End Function

  '-----------------------------------------------------------

  ''' <summary>
  ''' This gets the current record from the DryGoodsTransaction table
  ''' </summary>
  ''' <returns>A clsDsDryGoodsTransaction containing the current record</returns>
  ''' <remarks>
  ''' Field         Storage Type
  ''' fldDryGoodTransactionID   int
  ''' fldDryGoodCode   nvarchar
  ''' fldOperatorCode   nvarchar
  ''' fldDryGoodTransactionDateTime   datetime
  ''' fldDryGoodTransactionQty   int
  ''' fldDryGoodTransactionWeight   float
  ''' fldDryGoodTransactionInOut   bit
  ''' fldDryGoodsTransactionOrderNo   int
  ''' </remarks>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                   ByVal lngfldDryGoodTransactionID As Long) As clsDsDryGoodsTransaction
    ' Runs the same query as GetDataSet with an id. Only the text of the error message differs.
    Dim dsData As clsDsDryGoodsTransaction
    Try
      Dim strSQL As String
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlCmd.CommandTimeout = 30

        sqlCmd.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          dsData = New clsDsDryGoodsTransaction
          sdaAdapter.Fill(dsData, "DryGoodsTransaction")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetRecord: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return dsData
  End Function
  ''' <summary>
  ''' This gets the current record from the DryGoodsTransaction table according to a where clause
  ''' </summary>
  ''' <returns>A clsDsDryGoodsTransaction containing the current record</returns>
  ''' <remarks>
  ''' Field         Storage Type
  ''' fldDryGoodTransactionID   int
  ''' fldDryGoodCode   nvarchar
  ''' fldOperatorCode   nvarchar
  ''' fldDryGoodTransactionDateTime   datetime
  ''' fldDryGoodTransactionQty   int
  ''' fldDryGoodTransactionWeight   float
  ''' fldDryGoodTransactionInOut   bit
  ''' fldDryGoodsTransactionOrderNo   int
  ''' </remarks>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoodsTransaction
    ' Every matching row is returned, not just one. With no parameters that means the whole table.
    Dim dsData As clsDsDryGoodsTransaction
    Try
      Dim strSQL As String
      Dim asWhere As New List(Of String)
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      For Each spCurrent As SqlClient.SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next

      If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlCmd.CommandTimeout = 30

        sqlCmd.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          dsData = New clsDsDryGoodsTransaction
          sdaAdapter.Fill(dsData, "DryGoodsTransaction")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetRecord: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return dsData
  End Function
  ''' <summary>
  ''' This gets the current record from the DryGoodsTransaction table according to a where clause
  ''' </summary>
  ''' <returns>A clsDsDryGoodsTransaction containing the current record</returns>
  ''' <remarks>
  ''' Field         Storage Type
  ''' fldDryGoodTransactionID   int
  ''' fldDryGoodCode   nvarchar
  ''' fldOperatorCode   nvarchar
  ''' fldDryGoodTransactionDateTime   datetime
  ''' fldDryGoodTransactionQty   int
  ''' fldDryGoodTransactionWeight   float
  ''' fldDryGoodTransactionInOut   bit
  ''' fldDryGoodsTransactionOrderNo   int
  ''' </remarks>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoodsTransaction
    ' String values are matched with LIKE and all others with "=", as in GetDataSetLike. Every
    ' matching row is returned.
    Dim dsData As clsDsDryGoodsTransaction
    Try
      Dim strSQL As String
      Dim asWhere As New List(Of String)
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      For Each spCurrent As SqlClient.SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        If TypeOf spCurrent.Value Is String Then
          asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
        Else
          asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
        End If
      Next

      If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
        sqlCmd.CommandTimeout = 30

        sqlCmd.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          dsData = New clsDsDryGoodsTransaction
          sdaAdapter.Fill(dsData, "DryGoodsTransaction")
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetRecord: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return dsData
  End Function
  ''' <summary>
  ''' This gets the first record from the DryGoodsTransaction table
  ''' </summary>
  ''' <param name="scConnection">The SQL Connection to use</param>
  ''' <param name="stTransaction">The SQL Transaction to use</param>
  ''' <returns>A data row containing the record</returns>
  ''' <remarks>
  ''' Field name      Data type
  ''' fldDryGoodTransactionID   int
  ''' fldDryGoodCode   nvarchar
  ''' fldOperatorCode   nvarchar
  ''' fldDryGoodTransactionDateTime   datetime
  ''' fldDryGoodTransactionQty   int
  ''' fldDryGoodTransactionWeight   float
  ''' fldDryGoodTransactionInOut   bit
  ''' fldDryGoodsTransactionOrderNo   int
  ''' </remarks>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction) As clsDrDryGoodsTransaction
    ' Returns the first row read, or Nothing when the table is empty. The query has no ORDER BY,
    ' and SQL Server guarantees no row order without one, so which row comes first is not fixed.
    Dim drData As clsDrDryGoodsTransaction = Nothing
    Try
      Dim strSQL As String
      'Select the data 
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      ' When the connection has a pending local transaction, ADO.NET requires every command on it
      ' to carry that transaction. Otherwise the command fails. Nothing is accepted when no
      ' transaction is open.
      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          Using dtData As New clsDtDryGoodsTransaction
            sdaAdapter.Fill(dtData)

            ' An empty result leaves drData as Nothing, so callers must check for it before
            ' reading fields.
            If dtData.Rows.Count > 0 Then
              drData = dtData.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataRow: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return drData
  End Function
  ''' <summary>
  ''' This gets the current record from the DryGoodsTransaction table according to a where clause
  ''' </summary>
  ''' <param name="scConnection">The SQL Connection to use</param>
  ''' <param name="stTransaction">The SQL Transaction to use</param>
  ''' <returns>A data row containing the record</returns>
  ''' <remarks>
  ''' Field name      Data type
  ''' fldDryGoodTransactionID   int
  ''' fldDryGoodCode   nvarchar
  ''' fldOperatorCode   nvarchar
  ''' fldDryGoodTransactionDateTime   datetime
  ''' fldDryGoodTransactionQty   int
  ''' fldDryGoodTransactionWeight   float
  ''' fldDryGoodTransactionInOut   bit
  ''' fldDryGoodsTransactionOrderNo   int
  ''' </remarks>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrDryGoodsTransaction
    ' Same as the GetDataRow above, with parameters turned into "=" conditions joined by AND. When
    ' several rows match, only the first one read is returned.
    Dim drData As clsDrDryGoodsTransaction = Nothing
    Try
      Dim strSQL As String
      Dim asWhere As New List(Of String)
      'Select the data 
      strSQL = _
        "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] " & _
        "FROM [DryGoodsTransaction]"

      'Add the parameters for the WHERE clause
      For Each spCurrent As SqlClient.SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        asWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next

      'If there are any WHERE paramters then add them
      If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

      Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmd.CommandTimeout = 30

        'Add the WHERE parameters
        sqlCmd.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
          Using dtData As New clsDtDryGoodsTransaction
            sdaAdapter.Fill(dtData)

            If dtData.Rows.Count > 0 Then
              drData = dtData.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      'This is expected, a Response.  Redirect raises a thread abort exception
      'Simply throw it back so that the page's error handler will allow it to be thrown
      Throw
    Catch Ex As Exception
      'Throw an error
      Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataRow: Error retrieving data from table ""DryGoodsTransaction"": " & Ex.Message, Ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Accepts a sort clause only when it is a list of column names with an optional direction
  ''' </summary>
  Private Shared Function CheckedSortClause(ByVal strOrderBy As String) As String
    ' Nothing and "" give a term that leaves the rows unsorted, so the ORDER BY is never left bare.
    If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
    ' Each comma-separated part is checked on its own. A trailing comma, as in "fldDryGoodCode,",
    ' leaves an empty part that fails the match. A string of only spaces fails the same way.
    For Each strPart As String In strOrderBy.Split(","c)
      ' A part is a column name, optionally qualified with dots and in brackets, followed by an
      ' optional ASC or DESC in any case. "[fldDryGoodCode] desc" and
      ' "fldDryGoodTransactionDateTime" pass. "fldDryGoodTransactionQty + 1" fails. \w also
      ' matches underscores and Unicode letters and digits.
      If Not System.Text.RegularExpressions.Regex.IsMatch(strPart, "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
    Next
    Return strOrderBy
  End Function
End Class

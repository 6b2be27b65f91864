' Reads and writes rows of the SQL Server table [Vouchers] through ADO.NET, carrying its sixteen
' columns in the typed table clsDtVouchers and its row type clsDrVouchers. The two Update methods
' run on a connection and transaction that the caller supplies. Every read method opens and closes
' its own connection from Connection.PcsConnectionString and fills a new clsDtVouchers through a
' SqlDataAdapter. Filtered reads and the partial Update turn each SqlParameter name into a column
' condition, so a parameter name must be a column name with a leading '@'. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that keeps
' the original as InnerException.
Partial Friend NotInheritable Class clsDbVouchers

#Region "FieldNames"

#End Region

#Region "Update Data"

  ''' <summary>
  ''' Writes every column of drRow back to the row whose ID equals drRow's ID. The caller must pass
  ''' an open connection and the transaction begun on it, and must commit or roll back afterwards.
  ''' The affected-row count is discarded, so an ID that matches nothing completes without error.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbVouchers.clsDrVouchers)

    Try

      ' The placeholders here must stay in step with the parameters added below; a placeholder
      ' with no matching parameter makes the server reject the statement.
      Dim strSQL As String =
        "UPDATE [Vouchers] SET " & _
          "[Number] = @Number, " & _
          "[DateCreated] = @DateCreated, " & _
          "[DateIssued] = @DateIssued, " & _
          "[DateExpires] = @DateExpires, " & _
          "[CreatedBy] = @CreatedBy, " & _
          "[IssuedBy] = @IssuedBy, " & _
          "[IssuedTo] = @IssuedTo, " & _
          "[Exported] = @Exported, " & _
          "[Issued] = @Issued, " & _
          "[Used] = @Used, " & _
          "[DateUsed] = @DateUsed, " & _
          "[SaleID] = @SaleID, " & _
          "[Inactive] = @Inactive, " & _
          "[Value] = @Value, " & _
          "[Notes] = @Notes " & _
        "WHERE [ID] = @ID"

      Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        ' Thirty seconds is also the SqlCommand default; a statement that runs longer raises a
        ' SqlException, which the handler below wraps.
        cmCommand.CommandTimeout = 30
        ' Values are read straight from the row's fields, so a field holding DBNull is sent as SQL
        ' NULL.
        cmCommand.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
        cmCommand.Parameters.Add("@Number", SqlDbType.Int).Value = drRow(FieldNameNumber)
        cmCommand.Parameters.Add("@DateCreated", SqlDbType.DateTime2).Value = drRow(FieldNameDateCreated)
        cmCommand.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = drRow(FieldNameDateIssued)
        cmCommand.Parameters.Add("@DateExpires", SqlDbType.DateTime2).Value = drRow(FieldNameDateExpires)
        cmCommand.Parameters.Add("@CreatedBy", SqlDbType.Int).Value = drRow(FieldNameCreatedBy)
        cmCommand.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = drRow(FieldNameIssuedBy)
        cmCommand.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = drRow(FieldNameIssuedTo)
        cmCommand.Parameters.Add("@Exported", SqlDbType.Bit).Value = drRow(FieldNameExported)
        cmCommand.Parameters.Add("@Issued", SqlDbType.Bit).Value = drRow(FieldNameIssued)
        cmCommand.Parameters.Add("@Used", SqlDbType.Bit).Value = drRow(FieldNameUsed)
        cmCommand.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = drRow(FieldNameDateUsed)
        cmCommand.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(FieldNameSaleID)
        cmCommand.Parameters.Add("@Inactive", SqlDbType.Bit).Value = drRow(FieldNameInactive)
        cmCommand.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
        cmCommand.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = drRow(FieldNameNotes)
        cmCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not disguised as a data error, which is what
      ' the general handler below would otherwise do.
      Throw

    Catch ex As Exception
      ' Any other failure, such as a timeout, constraint violation or bad field name, is reported
      ' with the method and table name, and the original exception is kept as InnerException.
      Throw New ApplicationException("clsDbVouchers.Update: Error updating record in table ""Vouchers"": " & ex.Message, ex)
    End Try

  End Sub

  Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Dim strSQL As String
    Dim lstFields As New List(Of String)

    Try

      For Each spParam In aspParams
        ' A name without '@' cannot serve as both column and placeholder. The exception raised
        ' here is inside the Try, so the handler below catches it and the caller receives it
        ' wrapped a second time.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' TrimStart removes only leading '@' characters, so "@Notes" yields the column [Notes].
        lstFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters the SET list is empty, the server rejects the statement, and the error
      ' reaches the caller as the wrapped ApplicationException.
      strSQL =
        "UPDATE [Vouchers] SET " & String.Join(", ", lstFields.ToArray) & " " & _
        "WHERE [ID] = @ID"

      Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmCommand.CommandTimeout = 30
        ' @ID comes from intID and not from aspParams, so the caller passes only the columns to
        ' change.
        cmCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
        cmCommand.Parameters.AddRange(aspParams)
        ' The affected-row count is ignored here as well, so an intID that matches no row is not
        ' reported.
        cmCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.Update: Error updating record in table ""Vouchers"": " & ex.Message, ex)
    End Try

  End Sub

#End Region

#Region "Select Data"

#Region "GetDataRow"

  ''' <summary>
  ''' Reads the whole table but keeps only the first row returned. Without an ORDER BY, SQL Server
  ''' does not promise which row comes first. Returns Nothing when the table is empty.
  ''' </summary>
  Friend Shared Function GetDataRow() As clsDbVouchers.clsDrVouchers

    Dim drDataRow As clsDbVouchers.clsDrVouchers = Nothing

    Try

      Dim strSQL As String =
        "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
        "FROM [Vouchers]"

      ' Reads use their own connection rather than a caller's, so they are not part of any
      ' transaction passed to Update.
      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmCommand.CommandTimeout = 30

          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)

            Using dtDataTable As New clsDbVouchers.clsDtVouchers
              ' Fill fetches every row of the result, even though only the first is kept.
              daAdapter.Fill(dtDataTable)
              If dtDataTable.Rows.Count > 0 Then
                ' The cast depends on clsDtVouchers producing rows of type clsDrVouchers;
                ' otherwise the InvalidCastException is wrapped like any other error.
                drDataRow = DirectCast(dtDataTable.Rows(0), clsDbVouchers.clsDrVouchers)
              End If
            End Using

          End Using
        End Using

        cnConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.GetDataRow: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
    End Try

    Return drDataRow

  End Function

  ''' <summary>
  ''' Returns the first row that matches all parameters combined with AND, or Nothing when none
  ''' match. With no parameters no WHERE clause is added, and the method returns the same result as
  ''' GetDataRow().
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbVouchers.clsDrVouchers

    Dim drDataRow As clsDbVouchers.clsDrVouchers = Nothing

    Try

      Dim lstFields As New List(Of String)
      Dim strSQL As String =
        "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
        "FROM [Vouchers]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim removes '@' from both ends of the name. For @Number and @Used the clause becomes
        ' "WHERE [Number] = @Number AND [Used] = @Used".
        lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' WHERE is added only when at least one condition exists, because a bare "WHERE" would be
      ' invalid SQL.
      If lstFields.Count > 0 Then
        strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
      End If

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmCommand.CommandTimeout = 30
          ' A parameter whose Value is DBNull still produces '=', and under the usual ANSI_NULLS
          ' ON setting "= NULL" matches no rows. This method therefore cannot select rows where a
          ' column is NULL.
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)

            Using dtDataTable As New clsDbVouchers.clsDtVouchers
              daAdapter.Fill(dtDataTable)
              If dtDataTable.Rows.Count > 0 Then
                drDataRow = DirectCast(dtDataTable.Rows(0), clsDbVouchers.clsDrVouchers)
              End If
            End Using

          End Using
        End Using

        cnConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.GetDataRow: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
    End Try

    Return drDataRow

  End Function

  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbVouchers.clsDrVouchers

    Dim drDataRow As clsDbVouchers.clsDrVouchers = Nothing

    Try

      Dim lstFields As New List(Of String)
      Dim strSQL As String =
        "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
        "FROM [Vouchers]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The test looks at the .NET type of Value, not at SqlDbType. A String value with an Int
        ' type still gets LIKE, and a DBNull or Nothing value gets '='.
        If TypeOf spParam.Value Is String Then
          lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' As in the equality version, WHERE is emitted only when there are conditions, so an empty
      ' call returns the first row of the whole table.
      If lstFields.Count > 0 Then
        strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
      End If

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)

            Using dtDataTable As New clsDbVouchers.clsDtVouchers
              daAdapter.Fill(dtDataTable)
              If dtDataTable.Rows.Count > 0 Then
                drDataRow = DirectCast(dtDataTable.Rows(0), clsDbVouchers.clsDrVouchers)
              End If
            End Using

          End Using
        End Using

        cnConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.GetDataRow: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
    End Try

    Return drDataRow

  End Function

  ''' <summary>
  ''' Fetches the voucher with the given ID, or Nothing if no row has that ID.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal intID As Integer) As clsDbVouchers.clsDrVouchers

    Dim drDataRow As clsDbVouchers.clsDrVouchers = Nothing

    Try

      Dim strSQL As String =
        "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
        "FROM [Vouchers] " & _
        "WHERE [ID] = @ID"

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmCommand.CommandTimeout = 30
          ' AddWithValue infers SqlDbType.Int from the Integer argument.
          cmCommand.Parameters.AddWithValue("@ID", intID)

          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)

            Using dtDataTable As New clsDbVouchers.clsDtVouchers
              daAdapter.Fill(dtDataTable)
              If dtDataTable.Rows.Count > 0 Then
                drDataRow = DirectCast(dtDataTable.Rows(0), clsDbVouchers.clsDrVouchers)
              End If
            End Using

          End Using
        End Using

        cnConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.GetDataRow: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
    End Try

    Return drDataRow

  End Function

#End Region

#Region "GetDataTable"

  ''' <summary>
  ''' Returns every voucher row. When there are none it returns an empty table rather than Nothing,
  ''' and the caller owns the table it receives.
  ''' </summary>
  Friend Shared Function GetDataTable() As clsDbVouchers.clsDtVouchers

    Dim dtDataTable As clsDbVouchers.clsDtVouchers

    Try

      Dim strSQL As String =
        "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
        "FROM [Vouchers]"

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmCommand.CommandTimeout = 30

          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            ' The table is created inside the Using blocks but is not disposed, because it is the
            ' return value.
            dtDataTable = New clsDbVouchers.clsDtVouchers
            daAdapter.Fill(dtDataTable)
          End Using
        End Using

        cnConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
    End Try

    Return dtDataTable

  End Function

  ''' <summary>
  ''' strOrderBy is appended as raw SQL text, e.g. "[DateIssued] DESC, [Number]". An empty string
  ''' leaves the rows unsorted.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbVouchers.clsDtVouchers

    Dim dtDataTable As clsDbVouchers.clsDtVouchers

    Try

      ' The text returned by OrderByTerm becomes part of the SQL itself rather than a parameter;
      ' the rest of the query is identical to GetDataTable.
      Dim strSQL As String =
        "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
        "FROM [Vouchers] " & _
        "ORDER BY " & OrderByTerm(strOrderBy)

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmCommand.CommandTimeout = 30

          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            dtDataTable = New clsDbVouchers.clsDtVouchers
            daAdapter.Fill(dtDataTable)
          End Using
        End Using

        cnConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
    End Try

    Return dtDataTable

  End Function

  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbVouchers.clsDtVouchers

    Dim dtDataTable As clsDbVouchers.clsDtVouchers

    Try

      Dim lstFields As New List(Of String)
      Dim strSQL As String =
        "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
        "FROM [Vouchers]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstFields.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(lstFields.ToArray, " AND ")
      End If

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            dtDataTable = New clsDbVouchers.clsDtVouchers
            ' Fill adds every matching row; when nothing matches, the table is returned empty
            ' rather than as Nothing.
            daAdapter.Fill(dtDataTable)
          End Using
        End Using

        cnConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
    End Try

    Return dtDataTable

  End Function

  ''' <summary>
  ''' Combines the equality filter of GetDataTable(aspParams) with the sorting of GetDataTableSort.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbVouchers.clsDtVouchers

    Dim dtDataTable As clsDbVouchers.clsDtVouchers

    Try

      Dim lstFields As New List(Of String)
      Dim strSQL As String =
        "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
        "FROM [Vouchers]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstFields.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(lstFields.ToArray, " AND ")
      End If
      ' ORDER BY is appended after the optional WHERE, the order SQL requires, giving for example
      ' "... WHERE [Used] = @Used ORDER BY ..." and, with no parameters, "... FROM [Vouchers]
      ' ORDER BY ...".
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            dtDataTable = New clsDbVouchers.clsDtVouchers
            daAdapter.Fill(dtDataTable)
          End Using
        End Using

        cnConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
    End Try

    Return dtDataTable

  End Function

  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbVouchers.clsDtVouchers

    Dim dtDataTable As clsDbVouchers.clsDtVouchers

    Try

      Dim lstFields As New List(Of String)
      Dim strSQL As String =
        "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
        "FROM [Vouchers]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstFields.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(lstFields.ToArray, " AND ")
      End If

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            dtDataTable = New clsDbVouchers.clsDtVouchers
            daAdapter.Fill(dtDataTable)
          End Using
        End Using

        cnConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
    End Try

    Return dtDataTable

  End Function

  ''' <summary>
  ''' Uses the same per-parameter LIKE-or-equals filter as GetDataTableLike, followed by the ORDER
  ''' BY built from strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbVouchers.clsDtVouchers

    Dim dtDataTable As clsDbVouchers.clsDtVouchers

    Try

      Dim lstFields As New List(Of String)
      Dim strSQL As String =
        "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
        "FROM [Vouchers]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The choice between LIKE and '=' is made per parameter, so a single call can mix both
        ' kinds of condition.
        If TypeOf spParam.Value Is String Then
          lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstFields.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(lstFields.ToArray, " AND ")
      End If
      ' Appending ORDER BY after the WHERE keeps the statement valid whether or not any conditions
      ' were added.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            dtDataTable = New clsDbVouchers.clsDtVouchers
            daAdapter.Fill(dtDataTable)
          End Using
        End Using

        cnConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
    End Try

    Return dtDataTable

  End Function

  ''' <summary>
  ''' Returns a table holding the rows whose ID equals intID, or an empty table when none match,
  ''' instead of the single row or Nothing that GetDataRow(intID) gives.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal intID As Integer) As clsDbVouchers.clsDtVouchers

    Dim dtDataTable As clsDbVouchers.clsDtVouchers

    Try

      Dim strSQL As String =
        "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] " & _
        "FROM [Vouchers] " & _
        "WHERE [ID] = @ID"

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()

        Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmCommand.CommandTimeout = 30
          ' As in GetDataRow(intID), the ID is sent as a parameter whose Int type is inferred from
          ' intID.
          cmCommand.Parameters.AddWithValue("@ID", intID)

          Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
            dtDataTable = New clsDbVouchers.clsDtVouchers
            daAdapter.Fill(dtDataTable)
          End Using
        End Using

        cnConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & ex.Message, ex)
    End Try

    Return dtDataTable

  End Function

#End Region

#End Region

End Class

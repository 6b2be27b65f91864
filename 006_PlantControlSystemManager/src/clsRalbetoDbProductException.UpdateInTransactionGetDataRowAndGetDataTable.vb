' Reads and updates rows of the ProductException table, which are matched on the ProductID and
' CompanyID pair. Each shared method builds one SQL statement, binds its parameters and runs it
' with a 15-second timeout. The Update overloads run on a connection and transaction that the
' caller supplies, and they leave commit or rollback to the caller. Every read opens its own
' connection from Connection.RalbetoConnectionString and closes it before returning. The
' parameter-array reads turn each parameter name into a column filter joined with AND: the Like
' variants compare String values with LIKE, and the Sort variants pass the order text through
' ValidateProductExceptionOrderBy before appending it.
Partial Friend NotInheritable Class clsRalbetoDbProductException

#Region "Update"
    ''' <summary>
    ''' Sets every non-key column on the row matched by the two key values. The key columns appear
    ''' only in the WHERE clause, so this overload cannot move a row to a different product or
    ''' company. A key pair that matches no row is not an error, because the affected-row count from
    ''' ExecuteNonQuery is discarded and the call returns normally.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intProductID As Integer, ByVal intCompanyID As Integer, ByVal decExceptionPrice As Decimal, ByVal dtExceptionStartDate As DateTime, _
            ByVal dtExceptionEndDate As DateTime, ByVal blnExceptionDateRequired As Boolean, ByVal blnExceptionActive As Boolean)
        Try
            Dim strSql As String
            'Create and execute the Update command
            strSql = ("UPDATE [ProductException] SET" & _
                    " [ExceptionPrice] = @ExceptionPrice, [ExceptionStartDate] = @ExceptionStartDate, [ExceptionEndDate] = @ExceptionEndDate, [ExceptionDateRequired] = @ExceptionDateRequired, [ExceptionActive] = @ExceptionActive" & _
                    " WHERE" & _
                    " [ProductID] = @ProductID AND [CompanyID] = @CompanyID" _
                )
            ' The connection must already be open and the transaction must belong to it, since
            ' SqlClient refuses to run a command whose Transaction does not match the connection's
            ' pending transaction. Nothing here commits, so the change stays inside the caller's
            ' transaction until the caller ends it.
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSql
                cmdToExecute.CommandTimeout = 15
                ' Parameters are typed explicitly, so the price is sent as Money and the two
                ' Booleans as Bit, rather than as whatever type would be inferred from the .NET
                ' value.
                cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                cmdToExecute.Parameters.Add("@ExceptionPrice", SqlDbType.Money).Value = decExceptionPrice
                cmdToExecute.Parameters.Add("@ExceptionStartDate", SqlDbType.DateTime).Value = dtExceptionStartDate
                cmdToExecute.Parameters.Add("@ExceptionEndDate", SqlDbType.DateTime).Value = dtExceptionEndDate
                cmdToExecute.Parameters.Add("@ExceptionDateRequired", SqlDbType.Bit).Value = blnExceptionDateRequired
                cmdToExecute.Parameters.Add("@ExceptionActive", SqlDbType.Bit).Value = blnExceptionActive
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended, so
            ' callers catching ApplicationException still see the underlying SQL error text. The
            ' ThreadAbortException catch above must stay first, or aborts would be wrapped here as
            ' well.
            Throw New ApplicationException("clsRalbetoDbProductException.Update: Error updating record in table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same statement as the typed overload, but takes each value from the typed row
    ''' through the FieldName constants. Whatever the row holds, including DBNull, is sent as it
    ''' stands. The row's RowState is neither read nor changed here.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal drRow As clsRalbetoDrProductException)
        Try
            Dim strSql As String
            'Create and execute the Update command
            strSql = ("UPDATE [ProductException] SET" & _
                    " [ExceptionPrice] = @ExceptionPrice, [ExceptionStartDate] = @ExceptionStartDate, [ExceptionEndDate] = @ExceptionEndDate, [ExceptionDateRequired] = @ExceptionDateRequired, [ExceptionActive] = @ExceptionActive" & _
                    " WHERE" & _
                    " [ProductID] = @ProductID AND [CompanyID] = @CompanyID" _
                )
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSql
                cmdToExecute.CommandTimeout = 15
                ' The row indexer returns an Object, so the boxed column value is assigned as it
                ' stands while the declared SqlDbType fixes how it is sent.
                cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(FieldNameProductID)
                cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
                cmdToExecute.Parameters.Add("@ExceptionPrice", SqlDbType.Money).Value = drRow(FieldNameExceptionPrice)
                cmdToExecute.Parameters.Add("@ExceptionStartDate", SqlDbType.DateTime).Value = drRow(FieldNameExceptionStartDate)
                cmdToExecute.Parameters.Add("@ExceptionEndDate", SqlDbType.DateTime).Value = drRow(FieldNameExceptionEndDate)
                cmdToExecute.Parameters.Add("@ExceptionDateRequired", SqlDbType.Bit).Value = drRow(FieldNameExceptionDateRequired)
                cmdToExecute.Parameters.Add("@ExceptionActive", SqlDbType.Bit).Value = drRow(FieldNameExceptionActive)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Update: Error updating record in table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intProductID As Integer, ByVal intCompanyID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSql As String
        ' aList collects one "[column] = @param" fragment per parameter, in argument order, and
        ' these become the SET list.
        Dim aList As New List(Of String)
        Try
            'Assemble the Update Statement
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A name without the prefix would not line up with its placeholder in the
                ' statement, so it is rejected before any SQL is built. Because the throw sits
                ' inside the Try, the caller receives it wrapped by the general catch below, with
                ' this message included in the text.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading '@', so only the column part of the name goes
                ' inside the brackets while the placeholder keeps the full parameter name.
                aList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the SET list is empty and the statement is not valid SQL, so at
            ' least one parameter is required. The list must also leave out @ProductID and
            ' @CompanyID, because those two are added separately below.
            strSql = ("UPDATE [ProductException]" & _
                    " SET " & String.Join(", ", aList.ToArray) & _
                    " WHERE" & _
                    " [ProductID] = @ProductID AND [CompanyID] = @CompanyID" _
                )
            'Create and execute the Update command
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.CommandText = strSql
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                ' AddRange attaches the caller's own SqlParameter objects to this command's
                ' collection. ADO.NET lets a parameter belong to only one collection at a time, so
                ' the same objects cannot be passed to another call afterwards.
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Update: Error updating record in table ""ProductException"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "GetDataRow"
    ''' <summary>
    ''' With no filter, the query fills the table with every record and keeps only the first row.
    ''' Without an ORDER BY the server decides which row comes first, and an empty table yields
    ''' Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow() As clsRalbetoDrProductException
        Dim drFound As clsRalbetoDrProductException = Nothing
        Try
            Dim strSql As String
            'Assign the Sql Statement to read a single record
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            'Create and fill the DataTable
            Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlClient.SqlCommand = sqlConn.CreateCommand
                    cmdToExecute.CommandText = strSql
                    cmdToExecute.CommandTimeout = 15
                    Using daTable As New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtTable As New clsRalbetoDtProductException
                            ' Fill adds one typed row per record and leaves the connection open,
                            ' because it was already open when Fill was called.
                            daTable.Fill(dtTable)
                            'Return the single record
                            If dtTable.Rows.Count > 0 Then
                                ' The cast relies on the typed table creating rows of the typed
                                ' row class. The returned row keeps its reference to its table
                                ' even after the Using block disposes that table.
                                drFound = DirectCast(dtTable.Rows(0), clsRalbetoDrProductException)
                            End If
                        End Using
                    End Using
                End Using
                ' This Close runs only on success. When an exception escapes, leaving the Using
                ' block still disposes the connection, and that happens before the catch wraps the
                ' error.
                sqlConn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataRow: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
        ' Returns Nothing when no record was read, so callers must test the result before reading
        ' any field.
        Return drFound
    End Function

    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProductException
        Dim drFound As clsRalbetoDrProductException = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            ' aList gathers one "[column] = @param" fragment per parameter, and its order becomes
            ' the order of the AND terms.
            Dim aList As New List(Of String)
            'Assign the Sql Statement to read a single record
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            'Add the optional filters (these always use equality to find a match)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so the bracketed column text is the
                ' name without its prefix.
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The Count test stops an empty argument list from producing a bare WHERE keyword.
            If aList.Count > 0 Then
                ' Join here is the Visual Basic Strings.Join, with the separator as its second
                ' argument. Two filters give "WHERE [ProductID] = @ProductID AND [CompanyID] =
                ' @CompanyID".
                strSql &= (" WHERE " & Join(aList.ToArray, " AND "))
            End If
            'Create and fill the DataTable
            Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlClient.SqlCommand = sqlConn.CreateCommand
                    cmdToExecute.CommandText = strSql
                    cmdToExecute.CommandTimeout = 15
                    ' As in the parameter-array Update, the caller's parameter objects now belong
                    ' to this command's collection.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daTable As New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtTable As New clsRalbetoDtProductException
                            daTable.Fill(dtTable)
                            'Return the single record
                            If dtTable.Rows.Count > 0 Then
                                ' Several matches still return only the first row, in whatever
                                ' order the server produced them.
                                drFound = DirectCast(dtTable.Rows(0), clsRalbetoDrProductException)
                            End If
                        End Using
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataRow: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
        Return drFound
    End Function

    ''' <summary>
    ''' Works like the parameter-array GetDataRow, except that a parameter holding a String is
    ''' compared with LIKE. The caller therefore puts any % or _ wildcards in the value itself, and
    ''' a value without wildcards behaves like equality.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProductException
        Dim drFound As clsRalbetoDrProductException = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aList As New List(Of String)
            'Assign the Sql Statement to read a single record
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            'Add the optional filters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TypeOf tests the runtime value and not the declared SqlDbType. A string-typed
                ' parameter whose Value is Nothing or DBNull.Value therefore takes the equality
                ' branch.
                If TypeOf spParam.Value Is String Then
                    'If searching for a string, then don't use equality
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as an Integer key, a Decimal price or a DateTime,
                    ' are compared with =.
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= (" WHERE " & Join(aList.ToArray, " AND "))
            End If
            'Create and fill the DataTable
            Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlClient.SqlCommand = sqlConn.CreateCommand
                    cmdToExecute.CommandText = strSql
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daTable As New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtTable As New clsRalbetoDtProductException
                            daTable.Fill(dtTable)
                            'Return the single record
                            If dtTable.Rows.Count > 0 Then
                                drFound = DirectCast(dtTable.Rows(0), clsRalbetoDrProductException)
                            End If
                        End Using
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataRow: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
        Return drFound
    End Function

    ''' <summary>
    ''' Looks up a row by the ProductID and CompanyID pair and returns Nothing when no record has
    ''' that pair.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDrProductException
        Dim drFound As clsRalbetoDrProductException = Nothing
        Try
            Dim strSql As String
            'Assign the Sql Statement to read a single record
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"
            'Create and fill the DataTable
            Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlClient.SqlCommand = sqlConn.CreateCommand
                    cmdToExecute.CommandText = strSql
                    cmdToExecute.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer arguments, which matches
                    ' the explicit Int type used by the Update overloads.
                    cmdToExecute.Parameters.AddWithValue("@ProductID", intProductID)
                    cmdToExecute.Parameters.AddWithValue("@CompanyID", intCompanyID)
                    Using daTable As New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtTable As New clsRalbetoDtProductException
                            daTable.Fill(dtTable)
                            'Return the single record
                            If dtTable.Rows.Count > 0 Then
                                drFound = DirectCast(dtTable.Rows(0), clsRalbetoDrProductException)
                            End If
                        End Using
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataRow: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
        Return drFound
    End Function
#End Region

#Region "GetDataTable"
    ''' <summary>
    ''' Returns every record of the table in a new typed table that the caller owns. Unlike the
    ''' GetDataRow overloads, this table is not disposed here, and an empty table rather than
    ''' Nothing means there were no records.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable() As clsRalbetoDtProductException
        Dim dtTable As clsRalbetoDtProductException
        Try
            Dim strSql As String
            'Assign the Sql Statement to read the records
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            'Create and fill the DataTable
            Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlClient.SqlCommand = sqlConn.CreateCommand
                    cmdToExecute.CommandText = strSql
                    cmdToExecute.CommandTimeout = 15
                    Using daTable As New SqlClient.SqlDataAdapter(cmdToExecute)
                        ' The table is created only after the adapter exists. If anything before
                        ' Fill throws, the catch rethrows, so the unassigned dtTable is never
                        ' returned.
                        dtTable = New clsRalbetoDtProductException
                        daTable.Fill(dtTable)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' strOrderBy is checked against the allowed character set before it is concatenated, and a
    ''' rejected value surfaces as an ApplicationException whose InnerException holds the validation
    ''' error. An empty or Nothing value passes the check and leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtProductException
        Dim dtTable As clsRalbetoDtProductException
        Try
            ' The sort text is checked before the statement is built and before any connection
            ' opens, so a rejected value never reaches the server. The text that follows ORDER BY
            ' is whatever OrderByTerm returns for the checked value.
            Dim strSql As String
            'Only allow column names, sort directions and separators in the sort order
            ValidateProductExceptionOrderBy(strOrderBy)
            'Assign the Sql Statement to read the records
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] ORDER BY " & OrderByTerm(strOrderBy)
            'Create and fill the DataTable
            Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlClient.SqlCommand = sqlConn.CreateCommand
                    cmdToExecute.CommandText = strSql
                    cmdToExecute.CommandTimeout = 15
                    Using daTable As New SqlClient.SqlDataAdapter(cmdToExecute)
                        dtTable = New clsRalbetoDtProductException
                        daTable.Fill(dtTable)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Returns every row equal on all supplied parameters, using the same AND-joined WHERE clause
    ''' as the parameter-array GetDataRow. With no parameters it returns the whole table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductException
        Dim dtTable As clsRalbetoDtProductException
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aList As New List(Of String)
            'Assign the Sql Statement to read the records
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            'Add the optional filters (these always use equality to find a match)
            For Each spParam In aspParams
                ' A name lacking the '@' prefix ends the call before any connection is opened.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= (" WHERE " & Join(aList.ToArray, " AND "))
            End If
            'Create and fill the DataTable
            Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlClient.SqlCommand = sqlConn.CreateCommand
                    cmdToExecute.CommandText = strSql
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daTable As New SqlClient.SqlDataAdapter(cmdToExecute)
                        dtTable = New clsRalbetoDtProductException
                        daTable.Fill(dtTable)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductException
        Dim dtTable As clsRalbetoDtProductException
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aList As New List(Of String)
            'Assign the Sql Statement to read the records
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            'Add the optional filters (these always use equality to find a match)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= (" WHERE " & Join(aList.ToArray, " AND "))
            End If
            'Add the sort order to the sql statement
            ValidateProductExceptionOrderBy(strOrderBy)
            ' The sort is checked after the filter loop, so a bad parameter name is reported
            ' before a bad sort text. Both checks still finish before the connection opens.
            strSql &= (" ORDER BY " & OrderByTerm(strOrderBy))
            'Create and fill the DataTable
            Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlClient.SqlCommand = sqlConn.CreateCommand
                    cmdToExecute.CommandText = strSql
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daTable As New SqlClient.SqlDataAdapter(cmdToExecute)
                        dtTable = New clsRalbetoDtProductException
                        daTable.Fill(dtTable)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Returns every row matching the filters, comparing String-valued parameters with LIKE and all
    ''' others with =, as GetDataRowLike does.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductException
        Dim dtTable As clsRalbetoDtProductException
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aList As New List(Of String)
            'Assign the Sql Statement to read the records
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            'Add the optional filters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For a String value the caller's wildcards decide the match; "%" alone matches
                ' any non-null value in that column.
                If TypeOf spParam.Value Is String Then
                    'If searching for a string, then don't use equality
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= (" WHERE " & Join(aList.ToArray, " AND "))
            End If
            'Create and fill the DataTable
            Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlClient.SqlCommand = sqlConn.CreateCommand
                    cmdToExecute.CommandText = strSql
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daTable As New SqlClient.SqlDataAdapter(cmdToExecute)
                        dtTable = New clsRalbetoDtProductException
                        daTable.Fill(dtTable)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Applies the same LIKE-or-equality filters as GetDataTableLike, then appends the checked sort
    ''' order after the WHERE clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductException
        Dim dtTable As clsRalbetoDtProductException
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aList As New List(Of String)
            'Assign the Sql Statement to read the records
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            'Add the optional filters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    'If searching for a string, then don't use equality
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= (" WHERE " & Join(aList.ToArray, " AND "))
            End If
            'Add the sort order to the sql statement
            ValidateProductExceptionOrderBy(strOrderBy)
            strSql &= (" ORDER BY " & OrderByTerm(strOrderBy))
            'Create and fill the DataTable
            Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlClient.SqlCommand = sqlConn.CreateCommand
                    cmdToExecute.CommandText = strSql
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daTable As New SqlClient.SqlDataAdapter(cmdToExecute)
                        dtTable = New clsRalbetoDtProductException
                        daTable.Fill(dtTable)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Returns the rows matching the full key as a table rather than a single row. The caller
    ''' therefore gets an empty table, not Nothing, when the key pair is absent.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDtProductException
        Dim dtTable As clsRalbetoDtProductException
        Try
            Dim strSql As String
            'Assign the Sql Statement to read the records
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"
            'Create and fill the DataTable
            Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlClient.SqlCommand = sqlConn.CreateCommand
                    cmdToExecute.CommandText = strSql
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.AddWithValue("@ProductID", intProductID)
                    cmdToExecute.Parameters.AddWithValue("@CompanyID", intCompanyID)
                    Using daTable As New SqlClient.SqlDataAdapter(cmdToExecute)
                        dtTable = New clsRalbetoDtProductException
                        daTable.Fill(dtTable)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            'Do not log this type of exception (This generally occurs when a report is printed)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function
#End Region

    ''' <summary>
    ''' The sort text may contain only column names, each with an optional ASC or DESC.
    ''' "[ExceptionPrice] DESC, [ProductID]" passes, while any quote, semicolon, parenthesis
    ''' or dash causes a rejection.
    ''' </summary>
    Private Shared Sub ValidateProductExceptionOrderBy(ByVal strOrderBy As String)
        ' AndAlso short-circuits, so a Nothing value skips the pattern test entirely;
        ' Regex.IsMatch would throw if it were given Nothing. Any other value must match
        ' SortListOrBlankPattern to pass.
        If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The rejected text is echoed in the message. Every caller runs this check inside its
            ' Try, so the exception reaches the caller wrapped by that method's general catch.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
    End Sub

End Class

' Reads and updates rows of the SQL Server Returns table, passing them through the typed
' clsRalbetoDtReturns table and its clsRalbetoDrReturns rows. The Update overloads run on a
' connection and transaction supplied by the caller, so several writes can commit or roll back
' together. Every GetDataRow and GetDataTable variant instead opens its own connection from
' modGlobals.Connection.RalbetoConnectionString, fills a typed table through a SqlDataAdapter and
' closes it again. The ParamArray variants turn each SqlParameter name into a column test, so the
' parameter name is also the column name. Every failure other than a thread abort reaches callers
' as an ApplicationException naming the method, with the original exception kept as
' InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbReturns
#Region "Constants"
#End Region
#Region "Update Record"
    ''' <summary>
    ''' Writes all ten data columns of the row whose ReturnID matches, using separate values. The
    ''' caller's connection must already be open, and the transaction must belong to it. This method
    ''' neither commits nor rolls back, so that decision stays with the caller even after a wrapped
    ''' failure.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intReturnID As Integer, ByVal intVehicleID As Integer, ByVal intEmployeeID As Integer, ByVal strInvoiceNo As String, ByVal dtTimeStamp As DateTime, ByVal intCartonCount As Integer, ByVal intHookCount As Integer, ByVal strNotes As String, ByVal blnEmailed As Boolean, ByVal strFailureReason As String, ByVal strCompanyName As String)
        Try
            Dim strSqlCommand As String = "UPDATE [Returns] SET [VehicleID] = @VehicleID, [EmployeeID] = @EmployeeID, [InvoiceNo] = @InvoiceNo, [TimeStamp] = @TimeStamp, [CartonCount] = @CartonCount, [HookCount] = @HookCount, [Notes] = @Notes, [Emailed] = @Emailed, [FailureReason] = @FailureReason, [CompanyName] = @CompanyName WHERE [ReturnID] = @ReturnID"
            Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                ' The timeout is in seconds. When it runs out a SqlException is raised, and the
                ' general Catch below wraps it.
                sqlCommand.CommandTimeout = 15
                sqlCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
                sqlCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
                sqlCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                sqlCommand.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
                sqlCommand.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
                sqlCommand.Parameters.Add("@CartonCount", SqlDbType.Int).Value = intCartonCount
                sqlCommand.Parameters.Add("@HookCount", SqlDbType.Int).Value = intHookCount
                sqlCommand.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
                sqlCommand.Parameters.Add("@Emailed", SqlDbType.Bit).Value = blnEmailed
                ' FailureReason and CompanyName are the only arguments where Nothing is turned
                ' into SQL NULL. The other string arguments are assigned as they are.
                If strFailureReason Is Nothing Then
                    sqlCommand.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlCommand.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = strFailureReason
                End If
                If strCompanyName Is Nothing Then
                    sqlCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                End If
                ' The affected-row count is discarded, so a ReturnID that matches no row completes
                ' without any error.
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch e As Threading.ThreadAbortException
            ' Rethrown unchanged so the abort keeps its own type instead of being wrapped in an
            ' ApplicationException by the next Catch.
            Throw
        Catch e As Exception
            ' The message gets the method prefix, while the original exception stays reachable
            ' through InnerException. For example, a SqlException keeps its server error number
            ' there.
            Throw New ApplicationException("clsRalbetoDbReturns.Update: Error updating record in table ""Returns"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same statement as the overload above, but takes its values from a typed row read by
    ''' column name. Row values go straight into the parameters, so a column holding DBNull is
    ''' written back as NULL without the Nothing checks the first overload needs.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrReturns)
        Try
            Dim strSqlCommand As String = "UPDATE [Returns] SET [VehicleID] = @VehicleID, [EmployeeID] = @EmployeeID, [InvoiceNo] = @InvoiceNo, [TimeStamp] = @TimeStamp, [CartonCount] = @CartonCount, [HookCount] = @HookCount, [Notes] = @Notes, [Emailed] = @Emailed, [FailureReason] = @FailureReason, [CompanyName] = @CompanyName WHERE [ReturnID] = @ReturnID"
            Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 15
                ' ReturnID is read from the row's current value. If a caller changes that value in
                ' the row, a different record is the one updated.
                sqlCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = drRow(FieldNameReturnID)
                sqlCommand.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                sqlCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                sqlCommand.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
                sqlCommand.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
                sqlCommand.Parameters.Add("@CartonCount", SqlDbType.Int).Value = drRow(FieldNameCartonCount)
                sqlCommand.Parameters.Add("@HookCount", SqlDbType.Int).Value = drRow(FieldNameHookCount)
                sqlCommand.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
                sqlCommand.Parameters.Add("@Emailed", SqlDbType.Bit).Value = drRow(FieldNameEmailed)
                sqlCommand.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = drRow(FieldNameFailureReason)
                sqlCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Update: Error updating record in table ""Returns"": " & e.Message, e)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intReturnID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSqlCommand As String
        Dim listFields As New List(Of String)
        Try
            For Each sp As SqlParameter In aspParams
                ' The name serves both as column and as placeholder, and a placeholder needs the
                ' '@'. This check runs before any SQL is sent, so nothing is written. It is raised
                ' inside the Try, so the caller receives it wrapped with the method prefix.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' TrimStart removes only leading '@' characters to form the bracketed column name.
                ' The value itself travels only inside the parameter.
                listFields.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next
            ' Pairs are separated by ", " as SET syntax requires, so a single parameter gives just
            ' "SET [Notes] = @Notes".
            strSqlCommand = "UPDATE [Returns] SET " & String.Join(", ", listFields.ToArray) & " WHERE [ReturnID] = @ReturnID"
            Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 15
                sqlCommand.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
                ' AddRange attaches the caller's own SqlParameter objects, with their declared
                ' types and values, to this command. @ReturnID has already been added from
                ' intReturnID.
                sqlCommand.Parameters.AddRange(aspParams)
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Update: Error updating record in table ""Returns"": " & e.Message, e)
        End Try
    End Sub

#End Region
#Region "Get Data Row"
    ''' <summary>
    ''' Returns the first row the unfiltered SELECT yields, or Nothing when the table is empty. With
    ''' no ORDER BY, SQL Server does not fix which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrReturns
        Dim drResult As clsRalbetoDrReturns = Nothing
        Try
            Dim strSqlCommand As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            ' Read methods open and close their own connection, so they do not run inside any
            ' transaction an Update overload is using.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    sqlCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtTable As New clsRalbetoDtReturns()
                            ' Fill loads every returned row into the typed table before the first
                            ' is taken, so the whole table is read here.
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' The cast relies on clsRalbetoDtReturns holding clsRalbetoDrReturns rows;
                                ' any other row type throws InvalidCastException.
                                drResult = DirectCast(dtTable.Rows(0), clsRalbetoDrReturns)
                            End If
                        End Using
                    End Using
                End Using
                ' Close runs only on success. If anything throws, the Using block still disposes
                ' the connection.
                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataRow: Error retrieving data from table ""Returns"": " & e.Message, e)
        End Try
        ' drResult stays Nothing when no row came back, so callers must test for Nothing before
        ' using it.
        Return drResult
    End Function

    ''' <summary>
    ''' Filters by exact equality on every supplied parameter, joined with AND, and returns the
    ''' first match or Nothing. With no parameters, no WHERE clause is added and it behaves like the
    ''' parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrReturns
        Dim drResult As clsRalbetoDrReturns = Nothing
        Try
            Dim strSqlCommand As String
            Dim sp As SqlParameter
            Dim listFields As New List(Of String)
            strSqlCommand = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Trim strips '@' from both ends of the name. For "@VehicleID" the column becomes
                ' [VehicleID] and the test becomes "[VehicleID] = @VehicleID".
                listFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If listFields.Count > 0 Then
                ' Two parameters give, for example, " WHERE [VehicleID] = @VehicleID AND [Emailed]
                ' = @Emailed".
                strSqlCommand = strSqlCommand & " WHERE " & Join(listFields.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    sqlCommand.CommandTimeout = 15
                    ' The same parameter objects supply the values for the placeholders built
                    ' above. Each name must therefore match both a column and a placeholder.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtTable As New clsRalbetoDtReturns()
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' Only Rows(0) is kept, even when several rows match the filter.
                                drResult = DirectCast(dtTable.Rows(0), clsRalbetoDrReturns)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataRow: Error retrieving data from table ""Returns"": " & e.Message, e)
        End Try
        Return drResult
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrReturns
        Dim drResult As clsRalbetoDrReturns = Nothing
        Try
            Dim strSqlCommand As String
            Dim sp As SqlParameter
            Dim listFields As New List(Of String)
            strSqlCommand = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Only the runtime type of Value decides; the parameter's declared SqlDbType is
                ' not consulted. A Nothing value is not a String, so it falls to the equality
                ' branch.
                If TypeOf sp.Value Is String Then
                    listFields.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    listFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If listFields.Count > 0 Then
                strSqlCommand = strSqlCommand & " WHERE " & Join(listFields.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtTable As New clsRalbetoDtReturns()
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drResult = DirectCast(dtTable.Rows(0), clsRalbetoDrReturns)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataRow: Error retrieving data from table ""Returns"": " & e.Message, e)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Fetches the record whose key equals intReturnID, or Nothing when no such record exists.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intReturnID As Integer) As clsRalbetoDrReturns
        Dim drResult As clsRalbetoDrReturns = Nothing
        Try
            Dim strSqlCommand As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] WHERE [ReturnID] = @ReturnID"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    sqlCommand.CommandTimeout = 15
                    ' AddWithValue infers the Int type from the Integer argument, which matches
                    ' the explicit SqlDbType.Int used by the other overloads.
                    sqlCommand.Parameters.AddWithValue("@ReturnID", intReturnID)
                    Using sdaAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtTable As New clsRalbetoDtReturns()
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drResult = DirectCast(dtTable.Rows(0), clsRalbetoDrReturns)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataRow: Error retrieving data from table ""Returns"": " & e.Message, e)
        End Try
        Return drResult
    End Function
#End Region
#Region "Get Data Table"
    ''' <summary>
    ''' Returns every row of the table. An empty table yields an empty clsRalbetoDtReturns, never
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtReturns
        Dim dtResult As clsRalbetoDtReturns
        Try
            Dim strSqlCommand As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    sqlCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlDataAdapter(sqlCommand)
                        ' The table is created outside any Using because it is handed to the
                        ' caller, who then owns it.
                        dtResult = New clsRalbetoDtReturns()
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & e.Message, e)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Returns every row in the order given by strOrderBy. A Nothing argument skips the pattern
    ''' check and goes straight to OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtReturns
        Dim dtResult As clsRalbetoDtReturns
        Try
            ' Only a list of column names, each with an optional ASC or DESC, passes.
            ' "[TimeStamp] DESC, ReturnID" is accepted, while "LEN(Notes)" or anything with a
            ' quote or semicolon is refused. Column names are not checked here; an unknown one
            ' fails at the server and arrives wrapped.
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' The sort text is concatenated into the SQL rather than passed as a parameter,
            ' because ORDER BY cannot take a column name as a parameter. The check above is what
            ' limits the text that reaches this line.
            Dim strSqlCommand As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    sqlCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlDataAdapter(sqlCommand)
                        dtResult = New clsRalbetoDtReturns()
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & e.Message, e)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter by equality, joined with AND. With no parameters,
    ''' the whole table comes back.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturns
        Dim dtResult As clsRalbetoDtReturns
        Try
            Dim strSqlCommand As String
            Dim sp As SqlParameter
            Dim listFields As New List(Of String)
            strSqlCommand = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                listFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If listFields.Count > 0 Then
                strSqlCommand = strSqlCommand & " WHERE " & Join(listFields.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(sqlCommand)
                        dtResult = New clsRalbetoDtReturns()
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & e.Message, e)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable with the sort of GetDataTableSort. The WHERE
    ''' clause is built first because SQL requires it before ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturns
        Dim dtResult As clsRalbetoDtReturns
        Try
            Dim strSqlCommand As String
            Dim sp As SqlParameter
            Dim listFields As New List(Of String)
            strSqlCommand = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                listFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If listFields.Count > 0 Then
                strSqlCommand = strSqlCommand & " WHERE " & Join(listFields.ToArray, " AND ")
            End If
            ' The sort check runs after the filter text is built, but still before any connection
            ' is opened, so an invalid sort costs no round trip.
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' ORDER BY is appended last so that it follows any WHERE clause.
            strSqlCommand = strSqlCommand & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(sqlCommand)
                        dtResult = New clsRalbetoDtReturns()
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & e.Message, e)
        End Try
        Return dtResult
    End Function

    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturns
        Dim dtResult As clsRalbetoDtReturns
        Try
            Dim strSqlCommand As String
            Dim sp As SqlParameter
            Dim listFields As New List(Of String)
            strSqlCommand = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' As in GetDataRowLike, the value's runtime type alone picks LIKE or equality.
                If TypeOf sp.Value Is String Then
                    listFields.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    listFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If listFields.Count > 0 Then
                strSqlCommand = strSqlCommand & " WHERE " & Join(listFields.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(sqlCommand)
                        dtResult = New clsRalbetoDtReturns()
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & e.Message, e)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Filters with LIKE as GetDataTableLike does, then applies the validated ORDER BY. An invalid
    ''' sort text is rejected before the connection opens.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturns
        Dim dtResult As clsRalbetoDtReturns
        Try
            Dim strSqlCommand As String
            Dim sp As SqlParameter
            Dim listFields As New List(Of String)
            strSqlCommand = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    listFields.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    listFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If listFields.Count > 0 Then
                strSqlCommand = strSqlCommand & " WHERE " & Join(listFields.ToArray, " AND ")
            End If
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strSqlCommand = strSqlCommand & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(sqlCommand)
                        dtResult = New clsRalbetoDtReturns()
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & e.Message, e)
        End Try
        ' The filled table is returned undisposed, and ownership passes to the caller.
        Return dtResult
    End Function
#End Region
End Class

' Reads and writes rows of the SaleProductRefunds table with ADO.NET. Update overloads run on a
' connection the caller owns, optionally inside the caller's transaction. They either overwrite
' all three data columns from a typed row or explicit values, or set only the columns named by the
' given SqlParameter objects. The GetDataRow and GetDataTable families open their own connection
' from modGlobals.Connection.PcsConnectionString, fill a clsDtSaleProductRefunds and return it or
' its first row. Filters use equality or LIKE, and any ORDER BY list must first pass
' IsValidOrderBy. Errors other than thread aborts come back wrapped in ApplicationException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbSaleProductRefunds


    '******************************************************************************************
    'Purpose: Updates a record in the SaleProductRefunds database table
    '******************************************************************************************
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrSaleProductRefunds)

        ' Only ThreadAbortException passes through unchanged; any other failure, such as a closed
        ' connection or a rejected statement, reaches the caller as an ApplicationException whose
        ' InnerException holds the original error.
        Try

            ' The key column appears only in WHERE, so the record's ID is never changed, while all
            ' three other columns are overwritten, including ones the caller did not alter.
            Const strSql As String = "UPDATE [SaleProductRefunds] " & _
                                     "SET [SaleID] = @SaleID, " & _
                                     "[SaleProductID] = @SaleProductID, " & _
                                     "[RefundReason] = @RefundReason " & _
                                     "WHERE [SaleProductRefundID] = @SaleProductRefundID"

            ' The caller owns scConnection and must have opened it; this method neither opens nor
            ' closes it. Without a transaction argument the command fails if the connection has a
            ' pending local transaction, which is what the transaction overloads are for.
            Using cmdCommand As New SqlCommand(strSql, scConnection)

                ' Thirty seconds is the SqlCommand default written out; a statement that runs
                ' longer throws and is wrapped below.
                cmdCommand.CommandTimeout = 30

                ' Values are read from the typed row through this class's field-name constants; a
                ' DBNull held in the row is sent to the server as SQL NULL.
                cmdCommand.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = drRow(FieldNameSaleProductRefundID)
                cmdCommand.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(FieldNameSaleID)
                cmdCommand.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = drRow(FieldNameSaleProductID)
                ' No size is given, so the NVarChar parameter size follows the length of the value
                ' sent.
                cmdCommand.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = drRow(FieldNameRefundReason)

                ' The affected-row count is ignored, so an ID that matches no record leaves the
                ' table unchanged and raises no error.
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch eExcept As ThreadAbortException
            ' A bare Throw keeps the original stack trace, and catching this type before Exception
            ' keeps a thread abort from being wrapped by the general handler.
            Throw

        Catch eExcept As Exception
            ' The message prefix names the method and table; the original exception stays
            ' available as InnerException for the database error detail.
            Throw New ApplicationException("clsDbSaleProductRefunds.Update: " & _
                                           "Error updating record in table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)
        End Try

    End Sub


    '******************************************************************************************
    'Purpose: Updates a record in the SaleProductRefunds database table
    '******************************************************************************************
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal intSaleProductRefundID As Integer, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Dim strSql As String
        ' Collects one "[column] = @name" entry per supplied parameter, in the order the caller
        ' passed them.
        Dim astrSetClauses As New List(Of String)

        Try

            ' Each parameter names the column it writes: "@RefundReason" becomes "[RefundReason] =
            ' @RefundReason", so passing @SaleID and @RefundReason yields "SET [SaleID] = @SaleID,
            ' [RefundReason] = @RefundReason" and leaves SaleProductID untouched.
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' is rejected before any SQL is sent, because the generated
                ' clause would then compare against something that is not a parameter reference.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes only leading '@' characters; the rest of the name goes between
                ' brackets as the column name, so it must match a column of the table exactly.
                astrSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters the SET list is empty, the server rejects the statement, and that
            ' surfaces as the wrapped ApplicationException below.
            strSql = "UPDATE [SaleProductRefunds] SET " & String.Join(", ", astrSetClauses.ToArray) & " WHERE [SaleProductRefundID] = @SaleProductRefundID"

            Using cmdCommand As New SqlCommand(strSql, scConnection)

                cmdCommand.CommandTimeout = 30

                ' The key parameter is added apart from aspParams, so callers pass only the
                ' columns they want changed.
                cmdCommand.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = intSaleProductRefundID
                ' AddRange attaches the caller's SqlParameter objects themselves, and ADO.NET lets
                ' a parameter belong to only one collection at a time, so callers need fresh
                ' parameter objects for each call.
                cmdCommand.Parameters.AddRange(aspParams)

                cmdCommand.ExecuteNonQuery()

            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.Update: " & _
                                           "Error updating record in table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)
        End Try

    End Sub


    '******************************************************************************************
    'Purpose: Updates a record in the SaleProductRefunds database table
    '******************************************************************************************
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal intSaleProductRefundID As Integer, _
                             ByVal intSaleID As Integer, _
                             ByVal intSaleProductID As Integer, _
                             ByVal strRefundReason As String)

        Try

            Const strSql As String = "UPDATE [SaleProductRefunds] " & _
                                     "SET [SaleID] = @SaleID, " & _
                                     "[SaleProductID] = @SaleProductID, " & _
                                     "[RefundReason] = @RefundReason " & _
                                     "WHERE [SaleProductRefundID] = @SaleProductRefundID"

            ' Passing stTransaction enlists the command in the caller's transaction; the
            ' transaction must belong to scConnection, and commit or rollback is left entirely to
            ' the caller.
            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30

                ' Explicit values take the place of a typed row, so a record can be rewritten
                ' without first loading it through GetDataRow.
                cmdCommand.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = intSaleProductRefundID
                cmdCommand.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
                cmdCommand.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = intSaleProductID
                cmdCommand.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = strRefundReason

                cmdCommand.ExecuteNonQuery()

            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.Update: " & _
                                           "Error updating record in table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)
        End Try

    End Sub


    '******************************************************************************************
    'Purpose: Updates a record in the SaleProductRefunds database table
    '******************************************************************************************
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal drRow As clsDrSaleProductRefunds)

        Try

            Const strSql As String = "UPDATE [SaleProductRefunds] " & _
                                     "SET [SaleID] = @SaleID, " & _
                                     "[SaleProductID] = @SaleProductID, " & _
                                     "[RefundReason] = @RefundReason " & _
                                     "WHERE [SaleProductRefundID] = @SaleProductRefundID"

            ' Same statement and parameters as the connection-only row overload, but run inside
            ' stTransaction so it commits or rolls back together with the caller's other writes.
            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30

                cmdCommand.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = drRow(FieldNameSaleProductRefundID)
                cmdCommand.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(FieldNameSaleID)
                cmdCommand.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = drRow(FieldNameSaleProductID)
                cmdCommand.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = drRow(FieldNameRefundReason)

                cmdCommand.ExecuteNonQuery()

            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.Update: " & _
                                           "Error updating record in table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)
        End Try

    End Sub


    '******************************************************************************************
    'Purpose: Updates a record in the SaleProductRefunds database table
    '******************************************************************************************
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal intSaleProductRefundID As Integer, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Dim strSql As String
        Dim astrSetClauses As New List(Of String)

        Try

            ' Builds the SET list exactly as the connection-only parameter overload does; the only
            ' difference is that the command below joins stTransaction.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strSql = "UPDATE [SaleProductRefunds] SET " & String.Join(", ", astrSetClauses.ToArray) & " WHERE [SaleProductRefundID] = @SaleProductRefundID"

            ' The ParamArray parameters still have to be fresh objects, since AddRange below
            ' attaches them to this command.
            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30

                cmdCommand.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = intSaleProductRefundID
                cmdCommand.Parameters.AddRange(aspParams)

                cmdCommand.ExecuteNonQuery()

            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.Update: " & _
                                           "Error updating record in table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)
        End Try

    End Sub


    '******************************************************************************************
    'Purpose: Retrieves the first SaleProductRefunds table datarow
    'Inputs:  None 
    'Returns: DataRow or Nothing (if no datarow found)
    '******************************************************************************************
    Friend Shared Function GetDataRow() As clsDrSaleProductRefunds

        ' Stays Nothing when the table has no rows, which is how callers detect that no record
        ' exists.
        Dim drRow As clsDrSaleProductRefunds = Nothing

        Try

            ' No WHERE and no ORDER BY: every row is fetched into memory, and the "first" row is
            ' whichever the server returns first, an order SQL does not guarantee.
            Const strSql As String = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] " & _
                                     "FROM [SaleProductRefunds]"

            ' Each call opens its own connection from the shared connection string and runs
            ' outside any transaction a caller may hold on another connection.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSql, sqlConn)

                    sqlCmd.CommandTimeout = 30

                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)

                        ' The cast below needs the rows this typed table creates to be
                        ' clsDrSaleProductRefunds; otherwise it throws and is wrapped by the
                        ' handler.
                        Using dtTable As New clsDtSaleProductRefunds
                            sqlAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' The row is taken before the Using block disposes the table, and
                                ' that row object is what the caller receives.
                                drRow = CType(dtTable.Rows(0), clsDrSaleProductRefunds)
                            End If

                        End Using
                    End Using
                End Using

                sqlConn.Close()

            End Using


        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataRow: " & _
                                           "Error retrieving data from table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)

        End Try

        Return drRow

    End Function


    '******************************************************************************************
    'Purpose: Retrieves the first SaleProductRefunds table datarow using the given arguments
    'Inputs:  aspParams() - contains list of SQL SELECT parameters (joined with AND)
    'Returns: DataRow or Nothing (if no datarow found)
    '******************************************************************************************
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrSaleProductRefunds

        Dim drRow As clsDrSaleProductRefunds = Nothing

        Try

            Dim strSql As String
            Dim sp As SqlParameter

            Dim astrWhereClauses As New List(Of String)

            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            ' Each parameter becomes an equality test on the column of the same name, joined with
            ' AND: @SaleID and @SaleProductID give "WHERE [SaleID] = @SaleID AND [SaleProductID] =
            ' @SaleProductID".
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name; what remains must be a real column
                ' name, otherwise the server rejects the query and the error is wrapped.
                astrWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            ' With no parameters no WHERE is added, so the result is the same unordered first row
            ' the parameterless overload returns.
            If astrWhereClauses.Count > 0 Then
                ' Join here is the Visual Basic Strings.Join, which takes the array first and the
                ' separator second.
                strSql &= " WHERE " & Join(astrWhereClauses.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSql, sqlConn)

                    sqlCmd.CommandTimeout = 30

                    ' The same parameter objects bound here supply the values for the names
                    ' written into the WHERE text, so text and values cannot drift apart.
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)

                        Using dtTable As New clsDtSaleProductRefunds
                            sqlAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsDrSaleProductRefunds)
                            End If

                        End Using
                    End Using
                End Using

                sqlConn.Close()

            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataRow: " & _
                                           "Error retrieving data from table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)

        End Try

        Return drRow

    End Function


    '******************************************************************************************
    'Purpose: Retrieves the first SaleProductRefunds datarow using the given arguments 
    '         and uses 'LIKE' for strings
    'Inputs:  aspParams() - contains list of SQL SELECT parameters (joined with AND)
    'Returns: DataRow or Nothing (if no datarow found)
    'Note:    Strings use LIKE, all others uses = as the comparison operator
    '******************************************************************************************
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrSaleProductRefunds

        Dim drRow As clsDrSaleProductRefunds = Nothing

        Try

            Dim strSql As String
            Dim sp As SqlParameter

            Dim astrWhereClauses As New List(Of String)

            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The choice follows the runtime type of Value, not the parameter's SqlDbType. A
                ' String value gets LIKE, so the caller supplies any wildcards: Value "Dam%" on
                ' @RefundReason matches every reason starting with "Dam". Integers, DBNull and
                ' Nothing get "=".
                If TypeOf sp.Value Is String Then
                    astrWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    astrWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            ' With no parameters this returns the first row of the whole table, like the
            ' parameterless GetDataRow.
            If astrWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhereClauses.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSql, sqlConn)

                    sqlCmd.CommandTimeout = 30

                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)

                        Using dtTable As New clsDtSaleProductRefunds
                            sqlAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsDrSaleProductRefunds)
                            End If

                        End Using
                    End Using
                End Using

                sqlConn.Close()

            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataRow: " & _
                                           "Error retrieving data from table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)

        End Try

        Return drRow

    End Function


    '******************************************************************************************
    'Purpose: Retrieves a SaleProductRefunds table record based on the parameter
    'Inputs:  intSaleProductRefundID - contains the ID of the data row
    'Returns: DataRow or Nothing (if no datarow found)
    '******************************************************************************************
    Friend Shared Function GetDataRow(ByVal intSaleProductRefundID As Integer) As clsDrSaleProductRefunds

        Dim drRow As clsDrSaleProductRefunds = Nothing

        Try

            ' SaleProductRefundID is the column every Update overload uses as its key, so this
            ' filter targets a single record; if none matches, Nothing is returned.
            Const strSql As String = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] " & _
                                     "FROM [SaleProductRefunds] " & _
                                     "WHERE [SaleProductRefundID] = @SaleProductRefundID"

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSql, sqlConn)

                    sqlCmd.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the Integer argument, giving an int
                    ' parameter that matches the key column.
                    sqlCmd.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)

                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)

                        Using dtTable As New clsDtSaleProductRefunds
                            sqlAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsDrSaleProductRefunds)
                            End If

                        End Using
                    End Using
                End Using

                sqlConn.Close()

            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataRow: " & _
                                           "Error retrieving data from table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)

        End Try

        Return drRow

    End Function


    '******************************************************************************************
    'Purpose: Retrieves the SaleProductRefunds database table records
    'Inputs:  None
    'Returns: DataTable (SaleProductRefunds table)
    '******************************************************************************************
    Friend Shared Function GetDataTable() As clsDtSaleProductRefunds

        ' Assigned only inside the Using block; any failure before that rethrows, so the Return is
        ' reached only with a filled table.
        Dim dtTable As clsDtSaleProductRefunds

        Try

            ' Unfiltered and unordered: the whole table is loaded into memory, and row order is
            ' whatever the server returns.
            Const strSql As String = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] " & _
                                     "FROM [SaleProductRefunds]"

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSql, sqlConn)

                    sqlCmd.CommandTimeout = 30

                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)

                        dtTable = New clsDtSaleProductRefunds
                        ' An empty result still yields an empty clsDtSaleProductRefunds rather
                        ' than Nothing, and the table is returned undisposed for the caller to
                        ' own.
                        sqlAdapter.Fill(dtTable)

                    End Using
                End Using

                sqlConn.Close()

            End Using


        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: " & _
                                           "Error retrieving data from table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)

        End Try

        Return dtTable

    End Function


    '******************************************************************************************
    'Purpose: Retrieves the SaleProductRefunds table records and sorts them using the given field name
    'Inputs:  strOrderBy - contains the table's field name to sort by (read note below also)
    'Returns: DataTable (SaleProductRefunds table)
    'Note:    strOrderBy is used in the SQL Statement, so supports 
    '         sorting by multiple field names with the addition of DESC
    '         (ie. "EmployeeName" or "EmployeeName DESC" or "EmployeeName, Id DESC")
    '******************************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtSaleProductRefunds

        Dim dtTable As clsDtSaleProductRefunds

        Try

            ' The check runs before any connection is opened because strOrderBy is concatenated
            ' into the SQL text; column names in ORDER BY cannot be sent as parameter values.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Example: "SaleID DESC, SaleProductRefundID" produces "... FROM [SaleProductRefunds]
            ' ORDER BY SaleID DESC, SaleProductRefundID".
            Dim strSql As String = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] " & _
                                   "FROM [SaleProductRefunds] " & _
                                   "ORDER BY " & strOrderBy

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSql, sqlConn)

                    sqlCmd.CommandTimeout = 30

                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)

                        dtTable = New clsDtSaleProductRefunds
                        sqlAdapter.Fill(dtTable)

                    End Using
                End Using

                sqlConn.Close()

            End Using


        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: " & _
                                           "Error retrieving data from table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)

        End Try

        Return dtTable

    End Function


    '******************************************************************************************
    'Purpose: Retrieves the SaleProductRefunds table records based on the given parameters
    'Inputs:  aspParams() - contains list of SQL SELECT parameters (joined with AND)
    'Returns: DataTable (SaleProductRefunds table)
    '******************************************************************************************
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtSaleProductRefunds

        Dim dtTable As clsDtSaleProductRefunds

        Try

            Dim strSql As String
            Dim sp As SqlParameter

            Dim astrWhereClauses As New List(Of String)

            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Equality only, even for strings; partial text matches go through
                ' GetDataTableLike instead.
                astrWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            ' Without parameters no WHERE is added and the whole table is returned, like the
            ' parameterless overload.
            If astrWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhereClauses.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSql, sqlConn)

                    sqlCmd.CommandTimeout = 30

                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)

                        dtTable = New clsDtSaleProductRefunds
                        sqlAdapter.Fill(dtTable)

                    End Using
                End Using

                sqlConn.Close()

            End Using


        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: " & _
                                           "Error retrieving data from table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)

        End Try

        Return dtTable

    End Function


    '******************************************************************************************
    'Purpose: Retrieves the SaleProductRefunds table records based on the given parameters, 
    '         sorting by the given field name
    'Inputs:  strOrderBy  - contains the table's field name to sort by (read note below also)
    '         aspParams() - contains list of SQL SELECT parameters
    'Returns: DataTable (SaleProductRefunds table)
    'Note:    strOrderBy is used in the SQL Statement, so supports 
    '         sorting by multiple field names with the addition of DESC
    '         (ie. "EmployeeName" or "EmployeeName DESC" or "EmployeeName, Id DESC")
    '******************************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSaleProductRefunds

        Dim dtTable As clsDtSaleProductRefunds

        Try

            Dim strSql As String
            Dim sp As SqlParameter

            Dim astrWhereClauses As New List(Of String)

            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                astrWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            ' The WHERE text is appended before ORDER BY, since SQL requires that order of
            ' clauses.
            If astrWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhereClauses.ToArray, " AND ")
            End If

            ' Validated after the WHERE text is built but still before connecting, so a rejected
            ' order-by list never reaches the server.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            strSql &= " ORDER BY " & strOrderBy

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSql, sqlConn)

                    sqlCmd.CommandTimeout = 30

                    ' Only the filter parameters are bound; the ORDER BY list is already part of
                    ' the SQL text.
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)

                        dtTable = New clsDtSaleProductRefunds
                        sqlAdapter.Fill(dtTable)

                    End Using
                End Using

                sqlConn.Close()

            End Using


        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: " & _
                                           "Error retrieving data from table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)

        End Try

        Return dtTable

    End Function


    '******************************************************************************************
    'Purpose: Retrieves the SaleProductRefunds table records based on the given parameters, 
    '         and uses 'LIKE' for strings
    'Inputs:  aspParams() - contains list of SQL SELECT parameters (joined with AND)
    'Returns: DataTable (SaleProductRefunds table)
    'Note:    Strings use LIKE, all others uses = as the comparison operator
    '******************************************************************************************
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtSaleProductRefunds

        Dim dtTable As clsDtSaleProductRefunds

        Try

            Dim strSql As String
            Dim sp As SqlParameter

            Dim astrWhereClauses As New List(Of String)

            strSql = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Same LIKE-for-strings rule as GetDataRowLike, but every matching row is returned
                ' rather than just the first.
                If TypeOf sp.Value Is String Then
                    astrWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    astrWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If astrWhereClauses.Count > 0 Then
                ' Mixed filters combine with AND, for example "WHERE [SaleID] = @SaleID AND
                ' [RefundReason] LIKE @RefundReason" when SaleID holds an Integer and RefundReason
                ' a String.
                strSql &= " WHERE " & Join(astrWhereClauses.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSql, sqlConn)

                    sqlCmd.CommandTimeout = 30

                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlAdapter As New SqlDataAdapter(sqlCmd)

                        dtTable = New clsDtSaleProductRefunds
                        sqlAdapter.Fill(dtTable)

                    End Using
                End Using

                sqlConn.Close()

            End Using


        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: " & _
                                           "Error retrieving data from table ""SaleProductRefunds"": " & _
                                           eExcept.Message, eExcept)

        End Try

        Return dtTable

    End Function


    '******************************************************************************************
    'Purpose: Checks that an ORDER BY list holds only field names with optional ASC/DESC
    '******************************************************************************************
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean

        ' Nothing is rejected here because Regex.IsMatch throws ArgumentNullException on a null
        ' input.
        If strOrderBy Is Nothing Then
            Return False
        End If

        ' One item is an identifier that starts with a letter or underscore and continues with
        ' letters, digits or underscores. It may sit in square brackets and take ASC or DESC, with
        ' spaces allowed around it. Dots, quotes, semicolons, parentheses and expressions do not
        ' match.
        Const strItem As String = "\s*\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?\s*"

        ' Anchored with ^ and $, so the whole string must be a comma-separated list of items.
        ' "SaleID DESC, [RefundReason] asc" passes because IgnoreCase accepts "asc". An empty
        ' string fails because an item needs an identifier character, and "SaleID," fails on the
        ' trailing comma. Names are not checked against the table, so an unknown column is
        ' rejected by the server and wrapped.
        Return Regex.IsMatch(strOrderBy, "^" & strItem & "(," & strItem & ")*$", RegexOptions.IgnoreCase)

    End Function

End Class

' Reads rows of the ServiceTasks table into a caller's DataSet through shared overloads that
' differ only in how the SELECT is built and run. Each one issues the same ten-column SELECT,
' optionally narrowed by one task ID or by a WHERE clause generated from the names of
' caller-supplied SqlParameter objects, and optionally ordered by the result of OrderByTerm on the
' caller's sort text. The Like variants compare string-valued parameters with LIKE and all other
' values with =. All but one overload run on a connection the caller owns, with or without a
' transaction, while one FillSort opens and closes its own connection from
' modGlobals.Connection.PcsConnectionString. Every overload loads into the DataSet table named
' ServiceTasks and turns any failure except a thread abort into an ApplicationException that keeps
' the original as its inner exception.
Partial Friend NotInheritable Class clsDbServiceTasks

#Region "Select Methods"


    ''' <summary>
    ''' Selects the rows whose fldServiceTasksID equals lngfldServiceTasksID, sorted by the
    ''' OrderByTerm result, and needs no connection from the caller.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldServiceTasksID As Long)

        ' Opening the connection also happens inside the Try, so a bad connection string or an
        ' unreachable server reaches the caller as the wrapped ApplicationException built below.
        Try

            ' strOrderBy is appended as-is after ORDER BY, so it must be a valid sort list for
            ' this table, for example "[fldServiceTasksPriority] DESC, [fldServiceTasksID]".
            Dim strSqlString As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID ORDER BY " + OrderByTerm(strOrderBy)

            ' This overload owns its connection, and the Using block disposes it on every exit
            ' path, including when Fill throws, so the pooled connection is returned either way.
            Using Connection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' The connection is opened explicitly here, so the adapter finds it already open
                ' and leaves it open; the explicit Close below and the Using block end it.
                Connection.Open()

                Using sqlcmdSelectStatement As New SqlClient.SqlCommand(strSqlString, Connection)

                    ' CommandTimeout is in seconds, so a query running longer than 30 seconds
                    ' fails with a SqlException, which the catch below wraps.
                    sqlcmdSelectStatement.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the Long argument, so the ID is sent
                    ' as a bigint parameter rather than being written into the SQL text.
                    sqlcmdSelectStatement.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                    Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(sqlcmdSelectStatement)

                        ' Fill appends the result rows to the DataSet table named ServiceTasks and
                        ' creates that table with these ten columns if it is missing. If the table
                        ' has a primary key, rows with a matching key are updated in place; on a
                        ' keyless table, calling twice without clearing it doubles the rows.
                        sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                    End Using

                End Using

                ' If an exception skips this line, disposal at End Using still closes the
                ' connection.
                Connection.Close()

            End Using

        Catch excError As Threading.ThreadAbortException

            ' A ThreadAbortException is rethrown unchanged rather than wrapped, so code that
            ' watches for aborts still sees that type.
            Throw

        Catch excError As Exception

            ' Any other failure, whether from opening, building the command or filling, becomes an
            ' ApplicationException whose InnerException keeps the original error and stack trace.
            ' The message says Fill for every overload, including FillSort and FillLike, so it
            ' does not identify which overload failed.
            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Selects every row with no filter or order on the caller's connection. SqlDataAdapter.Fill
    ''' opens a closed connection and closes it again afterwards, but leaves an already open one
    ''' open, so the connection's state is the same on return.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)

        Try

            Dim strSqlString As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            ' No transaction is attached here. If the caller's connection has a pending local
            ' transaction, SqlClient refuses to run the command, so the overloads that take a
            ' SqlTransaction must be used in that case.
            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection)

                ' The same 30-second limit is used by every overload in this file.
                cmdSelectStatement.CommandTimeout = 30

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    ' Without an ORDER BY the server returns rows in no guaranteed order, so
                    ' callers must not rely on the row order of ServiceTasks after this call.
                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' This is the unfiltered read with an ORDER BY built from OrderByTerm(strOrderBy). The sort
    ''' text is concatenated rather than passed as a parameter because SQL parameters can carry only
    ''' values, not column names or sort directions.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)

        Try

            Dim strSqlString As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection)

                cmdSelectStatement.CommandTimeout = 30

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())


        Try

            Dim strSqlString As String
            ' Holds one condition per parameter, in the order the parameters were passed, so the
            ' WHERE text follows the caller's argument order.
            Dim lstWhereArgs As New List(Of String)

            strSqlString = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            ' With no parameters the loop adds nothing and the whole table is returned. If Nothing
            ' is passed in place of the array, For Each throws, and that error is wrapped like any
            ' other.
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Without this check, a name such as fldServiceTasksID would yield
                ' [fldServiceTasksID] = fldServiceTasksID, which compares the column with itself
                ' instead of with the value. The throw is inside the Try, so the caller receives
                ' it inside the outer ApplicationException, with this message appended to the
                ' table error text.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)

                ' Trim strips @ from both ends, so each name must match a ServiceTasks column
                ' exactly apart from the leading @. The column name is placed in brackets as it
                ' stands, so a name that is not a column of the table fails at the server.
                lstWhereArgs.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)

            Next

            ' Joining with AND means every condition must hold: two parameters give one WHERE with
            ' one AND, and zero parameters leave the SELECT unfiltered.
            If lstWhereArgs.Count > 0 Then strSqlString += " WHERE " + Join(lstWhereArgs.ToArray, " AND ")

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection)

                cmdSelectStatement.CommandTimeout = 30

                ' The same SqlParameter objects that named the placeholders are added here, so
                ' names and values line up. A parameter that already belongs to another command's
                ' collection makes AddRange throw.
                cmdSelectStatement.Parameters.AddRange(aspParams)

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    ' A filter that matches nothing adds no rows; any rows already in ServiceTasks
                    ' stay as they were.
                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Combines the generated equality WHERE with the ORDER BY from OrderByTerm. The WHERE must be
    ''' appended first, because SQL requires WHERE before ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())


        Try

            Dim strSqlString As String
            Dim lstWhereArgs As New List(Of String)

            strSqlString = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)

                lstWhereArgs.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)

            Next

            If lstWhereArgs.Count > 0 Then strSqlString += " WHERE " + Join(lstWhereArgs.ToArray, " AND ")

            ' The ORDER BY lands after the WHERE clause, or directly after FROM when no parameters
            ' were given.
            strSqlString += " ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection)

                cmdSelectStatement.CommandTimeout = 30

                ' The placeholders written by the loop and the parameters added here both come
                ' from aspParams, which keeps them in step.
                cmdSelectStatement.Parameters.AddRange(aspParams)

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())


        Try

            Dim strSqlString As String
            Dim lstWhereArgs As New List(Of String)

            strSqlString = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)

                ' The test looks at the runtime type of Value, not at the parameter's SqlDbType. A
                ' string value therefore always becomes LIKE, and a string without % or _ behaves
                ' as an exact match.
                If TypeOf spParam.Value Is String Then

                    lstWhereArgs.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)

                Else

                    ' Every non-string value, including numbers, booleans, dates and DBNull.Value,
                    ' uses =. Under SQL Server's default ANSI_NULLS setting = never matches NULL,
                    ' so a DBNull value here selects no rows.
                    lstWhereArgs.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)

                End If

            Next

            ' Mixed conditions are still joined with AND, so "[fldServiceTasksDescription] LIKE
            ' ..." and "[fldServiceTasksActive] = ..." must both hold.
            If lstWhereArgs.Count > 0 Then strSqlString += " WHERE " + Join(lstWhereArgs.ToArray, " AND ")

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection)

                cmdSelectStatement.CommandTimeout = 30

                cmdSelectStatement.Parameters.AddRange(aspParams)

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Sorted form of FillLike: each parameter gets LIKE or = according to its value type, the
    ''' conditions are joined with AND, and the ORDER BY from OrderByTerm follows.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())


        Try

            Dim strSqlString As String
            Dim lstWhereArgs As New List(Of String)

            strSqlString = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)

                ' A parameter whose Value is still Nothing when this runs is not a String, so it
                ' takes the = branch.
                If TypeOf spParam.Value Is String Then

                    lstWhereArgs.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)

                Else

                    lstWhereArgs.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)

                End If

            Next

            If lstWhereArgs.Count > 0 Then strSqlString += " WHERE " + Join(lstWhereArgs.ToArray, " AND ")

            ' The ORDER BY is appended after the WHERE so the LIKE filter and the sort can be
            ' combined in one statement.
            strSqlString += " ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection)

                cmdSelectStatement.CommandTimeout = 30

                ' The values bound here are the patterns themselves. Wildcards come from the
                ' caller's strings, because this code adds none.
                cmdSelectStatement.Parameters.AddRange(aspParams)

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Selects rows whose fldServiceTasksID equals the given ID on the caller's connection. It is
    ''' the equality form of the parameter overloads, with one fixed column.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldServiceTasksID As Long)

        Try

            Dim strSqlString As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection)

                cmdSelectStatement.CommandTimeout = 30

                ' Because the parameter is created here, callers of this overload build no
                ' SqlParameter, so neither the @ check nor the shared-collection rule applies.
                cmdSelectStatement.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' ID lookup with sorting: the WHERE is already inside the literal, and the OrderByTerm result
    ''' is appended after it.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldServiceTasksID As Long)

        Try

            Dim strSqlString As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection)

                cmdSelectStatement.CommandTimeout = 30

                cmdSelectStatement.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Reads the whole table inside the caller's transaction, so rows written earlier in that
    ''' transaction but not yet committed are visible to this read. scConnection must be the
    ''' connection the transaction was started on, or SqlClient rejects the command.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try

            Dim strSqlString As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            ' Passing stTransaction to the constructor sets the command's Transaction property.
            ' This is what lets the command run while the transaction is pending.
            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection, stTransaction)

                cmdSelectStatement.CommandTimeout = 30

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    ' As in the connection-only overloads, the adapter opens and closes a closed
                    ' connection itself. A connection carrying a transaction is already open, so
                    ' it is left open here.
                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Transaction form of the sorted full-table read; the sort text is appended exactly as in the
    ''' connection-only FillSort.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try

            Dim strSqlString As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection, stTransaction)

                cmdSelectStatement.CommandTimeout = 30

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Transaction form of the parameter-filtered Fill; the WHERE is built exactly as in the
    ''' connection-only overload, one equality condition per parameter.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())


        Try

            Dim strSqlString As String
            Dim lstWhereArgs As New List(Of String)

            strSqlString = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)

                lstWhereArgs.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)

            Next

            ' With an empty parameter list this reads every row within the transaction, the same
            ' as the transaction Fill without parameters.
            If lstWhereArgs.Count > 0 Then strSqlString += " WHERE " + Join(lstWhereArgs.ToArray, " AND ")

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection, stTransaction)

                cmdSelectStatement.CommandTimeout = 30

                ' Parameters are bound after the command is tied to stTransaction, which does not
                ' matter to SqlClient; only the state at Fill time counts.
                cmdSelectStatement.Parameters.AddRange(aspParams)

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Transaction form of the filtered and sorted read: equality conditions joined with AND, then
    ''' the OrderByTerm result.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())


        Try

            Dim strSqlString As String
            Dim lstWhereArgs As New List(Of String)

            strSqlString = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)

                lstWhereArgs.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)

            Next

            If lstWhereArgs.Count > 0 Then strSqlString += " WHERE " + Join(lstWhereArgs.ToArray, " AND ")

            ' The ORDER BY is appended after the WHERE for the same reason as in the
            ' connection-only FillSort.
            strSqlString += " ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection, stTransaction)

                cmdSelectStatement.CommandTimeout = 30

                cmdSelectStatement.Parameters.AddRange(aspParams)

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Transaction form of FillLike. String values use LIKE and every other value uses =, all read
    ''' within the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())


        Try

            Dim strSqlString As String
            Dim lstWhereArgs As New List(Of String)

            strSqlString = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)

                ' The same runtime-type test as in the connection-only FillLike decides between
                ' LIKE and =.
                If TypeOf spParam.Value Is String Then

                    lstWhereArgs.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)

                Else

                    lstWhereArgs.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)

                End If

            Next

            If lstWhereArgs.Count > 0 Then strSqlString += " WHERE " + Join(lstWhereArgs.ToArray, " AND ")

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection, stTransaction)

                cmdSelectStatement.CommandTimeout = 30

                cmdSelectStatement.Parameters.AddRange(aspParams)

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Transaction form of FillLikeSort: LIKE or = per parameter, joined with AND, then the ORDER
    ''' BY from OrderByTerm, all inside stTransaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())


        Try

            Dim strSqlString As String
            Dim lstWhereArgs As New List(Of String)

            strSqlString = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)

                If TypeOf spParam.Value Is String Then

                    lstWhereArgs.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)

                Else

                    lstWhereArgs.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)

                End If

            Next

            If lstWhereArgs.Count > 0 Then strSqlString += " WHERE " + Join(lstWhereArgs.ToArray, " AND ")

            ' When aspParams is empty, the sort follows FROM directly and every row is returned in
            ' the requested order.
            strSqlString += " ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection, stTransaction)

                cmdSelectStatement.CommandTimeout = 30

                cmdSelectStatement.Parameters.AddRange(aspParams)

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Reads the rows with this ID within the caller's transaction. Used after writes made in the
    ''' same transaction, it sees those changes before they are committed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldServiceTasksID As Long)

        Try

            Dim strSqlString As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"

            Using cmdSelectStatement As New SqlClient.SqlCommand(strSqlString, scConnection, stTransaction)

                cmdSelectStatement.CommandTimeout = 30

                ' The ID again travels as a bigint parameter, inferred from the Long argument.
                cmdSelectStatement.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                Using sqldaTableAdapter As New SqlClient.SqlDataAdapter(cmdSelectStatement)

                    sqldaTableAdapter.Fill(dsDataSet, "ServiceTasks")

                End Using

            End Using

        Catch excError As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' This method never commits or rolls back stTransaction. After a failure, ending the
            ' transaction is left to the caller.
            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " + excError.Message, excError)

        End Try

    End Sub


#End Region


End Class

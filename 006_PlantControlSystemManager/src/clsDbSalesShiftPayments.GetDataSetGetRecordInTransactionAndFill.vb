' Reads rows of the SalesShiftPayments table into data sets through static helpers that differ
' only in how they filter, sort and get a connection. Every helper selects the same six columns
' and may add a WHERE clause, built either from the two key IDs or from caller-supplied
' SqlParameter objects. It may then append ORDER BY text from OrderByTerm, and SqlDataAdapter.Fill
' loads the result into a table named SalesShiftPayments. The GetDataSet and GetRecord helpers
' create and return a new clsDsSalesShiftPayments and run on the caller's connection and
' transaction. The Fill helpers load a caller-supplied DataSet, either over their own connection
' from Connection.PcsConnectionString or over one passed in. Any failure other than a thread abort
' is rethrown as an ApplicationException whose message starts with the class and method name, with
' the original kept as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesShiftPayments

#Region " Methods - Static Methods - Get Record(s) "

    ''' <summary>
    ''' Returns a new clsDsSalesShiftPayments holding the rows whose two IDs both match, read on the
    ''' caller's connection inside the caller's transaction, so the read sees changes already made
    ''' in that transaction. When nothing matches, the method still returns a data set, just without
    ''' rows, so callers check the row count rather than testing for Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSalesShiftID As Int64, ByVal lngfldPaymentID As Int64) As clsDsSalesShiftPayments

        '--------------------------------------------------------------------------
        ' Create data set, and retrieve records into data table
        '--------------------------------------------------------------------------
        Try

            ' Create data set
            Dim dsDataSet As New clsDsSalesShiftPayments

            ' Create command
            Dim strSql As String

            ' Placeholders keep the ID values out of the SQL text; the names @fldSalesShiftID and
            ' @fldPaymentID must match the names given to AddWithValue below, or SQL Server
            ' reports an undeclared variable.
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments] " & _
                     "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            ' Passing stTransaction is required when the connection has a pending local
            ' transaction, because SqlClient rejects a command on such a connection unless its
            ' Transaction matches. Fill opens the connection itself if it is closed and closes it
            ' again afterwards, and leaves an already open connection open.
            Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)

                ' Thirty seconds before the query is abandoned with a timeout exception, which the
                ' general catch below wraps like any other error.
                sqlCmd.CommandTimeout = 30

                ' Add parameters
                sqlCmd.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                ' AddWithValue infers the SQL type from the .NET value, so the Int64 arguments
                ' make both parameters bigint.
                sqlCmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                ' Fill data table with records
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    ' Fill creates the SalesShiftPayments table in the data set if it is missing
                    ' and appends the returned rows; callers must read the results from a table of
                    ' this same name.
                    sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using

            End Using

            ' Return data set
            Return dsDataSet

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet, on the same caller-owned connection and transaction, and
    ''' only the method name in the wrapped error message differs; either can be used when both IDs
    ''' are known.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSalesShiftID As Int64, ByVal lngfldPaymentID As Int64) As clsDsSalesShiftPayments

        '--------------------------------------------------------------------------
        ' Create data set, and retrieve record into data table
        '--------------------------------------------------------------------------
        Try

            ' Create data set
            Dim dsDataSet As New clsDsSalesShiftPayments

            ' Create command
            Dim strSql As String

            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments] " & _
                     "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30

                ' Add parameters
                sqlCmd.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                sqlCmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                ' Fill data table with records
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using

            End Using

            ' Return data set
            Return dsDataSet

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetRecord: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Function

    ''' <summary>
    ''' Builds an equality filter from any number of caller-made SqlParameter objects, each naming a
    ''' column of SalesShiftPayments through its parameter name, and runs it on the caller's
    ''' connection and transaction. With no parameters the WHERE clause is left out and every row of
    ''' the table is returned.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments

        '--------------------------------------------------------------------------
        ' Create data set, and retrieve record into data table
        '--------------------------------------------------------------------------
        Try

            ' Create data set
            Dim dsDataSet As New clsDsSalesShiftPayments
            Dim strSql As String
            ' Holds one condition per parameter so they can all be joined with AND once every name
            ' has been checked.
            Dim lstSqlWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Prepare SQL where clause
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments]"

            ' For Each over an empty ParamArray does nothing, which is how a call with no filters
            ' reaches the unfiltered SELECT. Passing Nothing explicitly instead of omitting the
            ' arguments makes this loop throw, and that error is wrapped like the others.
            For Each spParam In aspParams
                ' The '@' prefix is both what SQL Server expects for a named parameter and what is
                ' stripped to get the column name, so a name without it is refused before any SQL
                ' runs. The throw happens inside the Try, so the caller receives it wrapped by the
                ' general catch, with the method prefix added in front of this message.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, so @fldPaymentID becomes the condition
                ' [fldPaymentID] = @fldPaymentID. The trimmed name must be an existing column,
                ' otherwise SQL Server rejects the statement and the error comes back wrapped.
                lstSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' The WHERE keyword is added only when at least one condition exists, since a bare
            ' WHERE with nothing after it would be invalid SQL.
            If lstSqlWhere.Count > 0 Then
                ' Joining with AND means every parameter must match. For @fldSalesShiftID and
                ' @fldPaymentID the statement ends in WHERE [fldSalesShiftID] = @fldSalesShiftID
                ' AND [fldPaymentID] = @fldPaymentID.
                strSql &= " WHERE " & Join(lstSqlWhere.ToArray(), " AND ")
            End If

            ' Fill data table with records
            Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' The same parameter objects that named the conditions supply their values here. A
                ' SqlParameter can belong to only one command's parameter collection, so an
                ' instance already added to another command causes an exception; callers should
                ' create fresh parameters for each call.
                sqlCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    ' Because the command carries stTransaction, the read runs inside the caller's
                    ' transaction, and the rows go only into the data set created by this call.
                    sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using

            ' Return data set
            Return dsDataSet

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetRecord: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Function

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments

        '--------------------------------------------------------------------------
        ' Create data set, and retrieve record into data table
        '--------------------------------------------------------------------------
        Try

            ' Create data set
            Dim dsDataSet As New clsDsSalesShiftPayments
            Dim strSql As String
            Dim lstSqlWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Prepare SQL where clause
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The operator is chosen from the runtime type of Value, not from SqlDbType or the
                ' column's type; a value of Nothing or DBNull is not a String and therefore gets
                ' '='.
                If TypeOf spParam.Value Is String Then
                    ' A string without wildcards under LIKE matches only that text, so a plain
                    ' string acts much like equality while a string with wildcards acts as a
                    ' pattern.
                    lstSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstSqlWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstSqlWhere.ToArray(), " AND ")
            End If

            ' Fill data table with records
            Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' Values reach SQL Server only through these parameters, so wildcard characters
                ' inside a string act as patterns but cannot change the statement text itself.
                sqlCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using

            ' Return data set
            Return dsDataSet

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetRecord: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Methods - Static Methods - Fill Dataset (All Records) "

    ''' <summary>
    ''' Loads every row of SalesShiftPayments into the caller's data set over a connection that this
    ''' call opens and closes, with no transaction. The Using block disposes the connection even
    ''' when Fill throws, a case in which the explicit Close further down is skipped.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        '--------------------------------------------------------------------------
        ' Fill data set with all records
        '--------------------------------------------------------------------------
        Try

            ' Create command
            Dim strSql As String
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments]"

            ' Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scConnection.Open()

                ' Create command
                Using sqlCmd As New SqlCommand(strSql, scConnection)

                    sqlCmd.CommandTimeout = 30

                    ' Fill data table with records
                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        ' Rows are appended to any SalesShiftPayments table already in the data
                        ' set. Calling twice without clearing it duplicates rows, unless the table
                        ' has a primary key, in which case Fill refreshes the matching rows
                        ' instead.
                        sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Same as the parameterless Fill, except that the rows arrive in the order given by
    ''' OrderByTerm(strOrderBy), whose result is placed as is after ORDER BY; the order only decides
    ''' the sequence in which rows are added to the table.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        '--------------------------------------------------------------------------
        ' Fill data set with all records
        '--------------------------------------------------------------------------
        Try

            ' Create command
            Dim strSql As String
            ' OrderByTerm runs while the SQL is built, before any connection is opened, so a
            ' failure there is wrapped just like a query error.
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scConnection.Open()

                ' Create command
                Using sqlCmd As New SqlCommand(strSql, scConnection)

                    sqlCmd.CommandTimeout = 30

                    ' Fill data table with records
                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Opens its own connection and filters with equality on each supplied parameter, building the
    ''' WHERE clause the same way as GetRecord with parameters; an empty parameter list loads the
    ''' whole table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        '--------------------------------------------------------------------------
        ' Fill data set with all records
        '--------------------------------------------------------------------------
        Try

            ' Create command
            Dim strSql As String
            Dim lstSqlWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments]"
            ' Every parameter name is checked before the connection is opened, so a bad name fails
            ' without touching the database.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If lstSqlWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstSqlWhere.ToArray(), " AND ")
            End If

            ' Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scConnection.Open()

                ' Create command
                Using sqlCmd As New SqlCommand(strSql, scConnection)
                    sqlCmd.CommandTimeout = 30
                    ' These must be the same parameters the WHERE text was built from, so each
                    ' @name in the SQL has a value; a condition without its parameter would make
                    ' SQL Server report a missing parameter.
                    sqlCmd.Parameters.AddRange(aspParams)

                    ' Fill data table with records
                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Combines the equality filter of the parameter Fill with sorting. ORDER BY is appended after
    ''' the optional WHERE, so the statement stays valid even with no parameters, for example SELECT
    ''' ... FROM [SalesShiftPayments] ORDER BY followed by the term.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        '--------------------------------------------------------------------------
        ' Fill data set with all records
        '--------------------------------------------------------------------------
        Try

            ' Create command
            Dim strSql As String
            Dim lstSqlWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If lstSqlWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstSqlWhere.ToArray(), " AND ")
            End If
            ' Appended last because ORDER BY must follow WHERE in a SELECT statement.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scConnection.Open()

                ' Create command
                Using sqlCmd As New SqlCommand(strSql, scConnection)
                    sqlCmd.CommandTimeout = 30
                    ' Parameters are attached only once the SQL text is complete; they are matched
                    ' by name, so their order in the array does not matter.
                    sqlCmd.Parameters.AddRange(aspParams)

                    ' Fill data table with records
                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Own-connection version of GetRecordLike: string values use LIKE and others use equality, and
    ''' the rows are appended to the caller's data set instead of a new one.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        '--------------------------------------------------------------------------
        ' Fill data set with all records
        '--------------------------------------------------------------------------
        Try

            ' Create command
            Dim strSql As String
            Dim lstSqlWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Any String value gets LIKE here, including one without wildcards; the parameter
                ' Fill is the one that compares strings with strict equality.
                If TypeOf spParam.Value Is String Then
                    lstSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstSqlWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstSqlWhere.ToArray(), " AND ")
            End If

            ' Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scConnection.Open()

                ' Create command
                Using sqlCmd As New SqlCommand(strSql, scConnection)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)

                    ' Fill data table with records
                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' FillLike with sorting: the LIKE or equality WHERE clause comes first and the ORDER BY text
    ''' from OrderByTerm comes last.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        '--------------------------------------------------------------------------
        ' Fill data set with all records
        '--------------------------------------------------------------------------
        Try

            ' Create command
            Dim strSql As String
            Dim lstSqlWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstSqlWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstSqlWhere.ToArray(), " AND ")
            End If
            ' Appended even when no parameters were given, which gives an unfiltered but ordered
            ' read of the whole table.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scConnection.Open()

                ' Create command
                Using sqlCmd As New SqlCommand(strSql, scConnection)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)

                    ' Fill data table with records
                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows matching both IDs into the caller's data set. Unlike GetDataSet, it opens its
    ''' own connection and runs outside any caller transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldSalesShiftID As Int64, ByVal lngfldPaymentID As Int64)

        '--------------------------------------------------------------------------
        ' Fill data set with a specific record
        '--------------------------------------------------------------------------
        Try

            ' Create command
            Dim strSql As String

            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments] " & _
                     "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            ' Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scConnection.Open()

                ' Create command
                Using sqlCmd As New SqlCommand(strSql, scConnection)

                    sqlCmd.CommandTimeout = 30

                    ' Add parameters
                    sqlCmd.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                    ' The Int64 values make both parameters bigint, the same binding GetDataSet
                    ' uses for this filter.
                    sqlCmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                    ' Fill data table with records
                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the same single-pair filter as the ID-based Fill, with ORDER BY appended; because both
    ''' IDs are fixed, the sort only matters when more than one row shares the pair.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldSalesShiftID As Int64, _
                               ByVal lngfldPaymentID As Int64)

        '--------------------------------------------------------------------------
        ' Fill data set with a specific record
        '--------------------------------------------------------------------------
        Try

            ' Create command
            Dim strSql As String

            ' The trailing space after @fldPaymentID keeps ORDER BY separate from the WHERE text
            ' when the pieces are joined.
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments] " & _
                     "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID " & _
                     "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open connection
                scConnection.Open()

                ' Create command
                Using sqlCmd As New SqlCommand(strSql, scConnection)

                    sqlCmd.CommandTimeout = 30

                    ' Add parameters
                    sqlCmd.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                    sqlCmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                    ' Fill data table with records
                    Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                        sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Uses a connection supplied by the caller and sets no transaction on the command, so that
    ''' connection must not have a pending local transaction or SqlClient raises an error. Fill
    ''' opens the connection if it is closed and closes it afterwards, but leaves an open connection
    ''' open for the caller to reuse.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        '--------------------------------------------------------------------------
        ' Fill data set with all records
        '--------------------------------------------------------------------------
        Try

            ' Create command
            Dim strSql As String
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments]"

            ' Create command
            Using sqlCmd As New SqlCommand(strSql, scConnection)

                sqlCmd.CommandTimeout = 30

                ' Fill data table with records
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    ' The connection is not disposed here; its lifetime stays with the caller.
                    sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection version of FillSort, with the same restriction as Fill with a connection:
    ''' no pending transaction on the supplied connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        '--------------------------------------------------------------------------
        ' Fill data set with all records
        '--------------------------------------------------------------------------
        Try

            ' Create command
            Dim strSql As String
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command
            Using sqlCmd As New SqlCommand(strSql, scConnection)

                sqlCmd.CommandTimeout = 30

                ' Fill data table with records
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    ' Rows arrive in the order produced by the ORDER BY term and are appended to
                    ' the caller's table in that order.
                    sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using

            End Using

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Sub

#End Region

#Region " Methods - Static Methods - Fill Dataset (With Connection) "

    ''' <summary>
    ''' Caller-connection version of the parameter Fill: equality on each parameter joined with AND,
    ''' no transaction on the command, and the whole table when the list is empty. The caller keeps
    ''' ownership of the connection, which is neither opened nor closed here when it is already
    ''' open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        '--------------------------------------------------------------------------
        ' Fill data set with all records
        '--------------------------------------------------------------------------
        Try

            ' Create command
            Dim strSql As String
            Dim lstSqlWhere As New List(Of String)
            Dim spParam As SqlParameter
            strSql = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                     "FROM [SalesShiftPayments]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Builds the condition text for one parameter; for example, @fldSalesShiftID gives
                ' [fldSalesShiftID] = @fldSalesShiftID.
                lstSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If lstSqlWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstSqlWhere.ToArray(), " AND ")
            End If

            ' Create command
            Using sqlCmd As New SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                ' Each value is bound under the same name that appears in the WHERE text built
                ' above.
                sqlCmd.Parameters.AddRange(aspParams)

                ' Fill data table with records
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    ' Every method in this file fills a table with this one name, so results from
                    ' different calls end up in the same table when one data set is reused.
                    sdaAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException

            ' Trap "Thread Abort Exceptions" and rethrow up the call stack
            Throw

        Catch Exp As System.Exception

            ' Throw new exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & Exp.Message, Exp)

        End Try

    End Sub

#End Region

End Class

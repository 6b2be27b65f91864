' Reads rows of the DeltaUpdates table into a caller's DataSet, always into a table named
' "DeltaUpdates", through overloads that differ in how rows are chosen and which connection runs
' the query. The parameter-driven variants turn each SqlParameter's name into a column test joined
' with AND. The Like variants use LIKE for string values, and the Sort variants append an ORDER BY
' text that CheckedDeltaUpdatesOrderBy checks first. Overloads without a connection argument open
' and dispose their own, while the others use the caller's connection and, in some cases, its
' transaction.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDeltaUpdates

    ' Only known columns with an optional direction may be used for sorting
    Private Shared Function CheckedDeltaUpdatesOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' The text is split on commas and each trimmed term is tested on its own. "DeltaID DESC,
        ' [Operation]" passes as two terms. A trailing comma, as in "DeltaID,", leaves an empty
        ' term that fails the pattern and throws. Whitespace-only input also throws, because it is
        ' not empty and trims to nothing.
        For Each strPart As String In strOrderBy.Split(","c)
            ' Each term must be exactly one of the four selected columns, with or without
            ' brackets, optionally followed by whitespace and ASC or DESC in any letter case.
            ' "operation asc" passes, while "DeltaID DESC NULLS", an expression or a function call
            ' does not.
            If Not Regex.IsMatch(strPart.Trim(), "^\[?(DeltaID|UpdatedTable|PrimaryKey|Operation)\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
                ' Callers always invoke this inside their Try block, so this exception reaches
                ' them wrapped in the Fill error message, with this one as the inner exception.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The caller's original text is returned, not the trimmed terms, and is concatenated
        ' directly after ORDER BY.
        Return strOrderBy
    End Function

    ' Fill Methods
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Filters by exact equality on every supplied parameter and loads the matches over a
        ' connection this call opens itself. With no parameters the ParamArray is an empty array,
        ' no WHERE is added and every row is read.
        Try

            Dim sWhereClauses As New Generic.List(Of String)
            ' These four columns are the same ones CheckedDeltaUpdatesOrderBy accepts as sort
            ' terms.
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            Dim iParam As SqlParameter

            ' Build Where Clause
            For Each iParam In aspParams
                ' Each parameter name doubles as the column name, so it must start with '@'. A
                ' name without it is rejected before any SQL is built or any connection is opened.
                If iParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & iParam.ParameterName)
                ' Trim strips '@' from both ends to form the bracketed column, so "@Operation"
                ' yields "[Operation] = @Operation". A name that is not a column of the table
                ' surfaces only as a server error when the query runs, and is then wrapped like
                ' any other failure.
                sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & iParam.ParameterName)
            Next
            ' Clauses are joined with AND, so @UpdatedTable and @Operation give " WHERE
            ' [UpdatedTable] = @UpdatedTable AND [Operation] = @Operation".
            If sWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(sWhereClauses.ToArray, " AND ")

            ' This overload owns its connection, and the Using block disposes it even when Open,
            ' the query or Fill throws.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The command may run for at most 15 seconds before ADO.NET raises a timeout
                    ' exception, which the general catch below wraps.
                    scCommand.CommandTimeout = 15
                    ' The caller's own SqlParameter objects are added, one for each placeholder
                    ' built above. ADO.NET refuses a parameter object that already belongs to
                    ' another command's parameter collection, so each call needs parameter objects
                    ' that are not attached elsewhere.
                    scCommand.Parameters.AddRange(aspParams)
                    ' Fill creates the DeltaUpdates table in the DataSet if it is missing and
                    ' otherwise adds rows to it. When that table has a primary key, rows with a
                    ' matching key are refreshed rather than duplicated.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Add Fill to DataAdapter

                        sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                    End Using
                End Using
                ' Close runs before the Using block disposes the connection, and disposal would
                ' close it as well.
                scConnection.Close()
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            ' ThreadAbortException is caught ahead of the general catch and rethrown as is, so an
            ' abort is not reported as a data error.
            Throw
        Catch eExc As Exception
            ' Any other failure becomes an ApplicationException that names the table, appends the
            ' original message and keeps the original as inner exception. This includes the '@'
            ' check above, the sort check, timeouts and server errors. Every variant in this class
            ' uses this same message text, including the Sort and Like ones.
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same exact-match filter as the first Fill, followed by an ORDER BY built from
    ''' strOrderBy. Pass Nothing or an empty string to get the unsorted default term.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim sWhereClauses As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            Dim iParam As SqlParameter

            ' Build Where Clause
            For Each iParam In aspParams
                If iParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & iParam.ParameterName)
                sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & iParam.ParameterName)
            Next
            ' ORDER BY must follow the WHERE text, so the sort term is appended only after the
            ' filter is complete. An invalid sort text throws here, before any connection is
            ' opened.
            If sWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(sWhereClauses.ToArray, " AND ")
            ' Add Sort Order
            strSQL &= " ORDER BY " & CheckedDeltaUpdatesOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Add Fill to DataAdapter

                        sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ''' <summary>
    ''' Works like Fill, except that string-valued parameters are compared with LIKE, so the caller
    ''' may put % and _ wildcards in the value. Every other value type uses =.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim sWhereClauses As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            Dim iParam As SqlParameter

            ' Build Where Clause
            For Each iParam In aspParams
                If iParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & iParam.ParameterName)
                ' The test looks at the runtime type of Value. The String "Pump%" for
                ' @UpdatedTable gives "[UpdatedTable] LIKE @UpdatedTable", while the Integer 7 for
                ' @DeltaID gives "[DeltaID] = @DeltaID". A Value of Nothing or DBNull is not a
                ' String and takes the = branch, which matches no rows when ANSI_NULLS is on.
                If TypeOf (iParam.Value) Is String Then
                    sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & iParam.ParameterName)
                Else
                    sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & iParam.ParameterName)
                End If
            Next
            ' Mixed tests are still joined with AND, giving, for example, " WHERE [UpdatedTable]
            ' LIKE @UpdatedTable AND [DeltaID] = @DeltaID".
            If sWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(sWhereClauses.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Add Fill to DataAdapter

                        sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ''' <summary>
    ''' Combines the LIKE filtering of FillLike with the checked ORDER BY of FillSort, over a
    ''' connection this call opens itself.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim sWhereClauses As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            Dim iParam As SqlParameter

            ' Build Where Clause
            For Each iParam In aspParams
                If iParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & iParam.ParameterName)
                ' A string value without wildcards still goes through LIKE, so any %, _ or [ in it
                ' acts as pattern syntax. The caller has to escape these characters to match them
                ' literally.
                If TypeOf (iParam.Value) Is String Then
                    sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & iParam.ParameterName)
                Else
                    sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & iParam.ParameterName)
                End If
            Next
            If sWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(sWhereClauses.ToArray, " AND ")
            ' Add Sort Order
            strSQL &= " ORDER BY " & CheckedDeltaUpdatesOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Add Fill to DataAdapter

                        sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ''' <summary>
    ''' Runs a fixed single-ID query with no caller-built clauses. If no row has that ID, no rows
    ''' are added and no error is raised.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal intDeltaID As Integer)

        Try
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers an int SQL parameter from the Integer argument, and the
                    ' name must match the @DeltaID placeholder in the query text.
                    scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Add Fill to DataAdapter

                        sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ''' <summary>
    ''' Orders the result of a single-ID lookup. The sort text is checked while the SQL string is
    ''' built inside the Try, so an invalid one is wrapped and thrown before the connection opens.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intDeltaID As Integer)

        Try

            ' With strOrderBy "Operation DESC", the text ends in "WHERE [DeltaID] = @DeltaID ORDER
            ' BY Operation DESC".
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]" & _
                " WHERE [DeltaID] = @DeltaID ORDER BY " & CheckedDeltaUpdatesOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Add Fill to DataAdapter

                        sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ' Fill Methods using a Connection
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection)

        ' Reads every row over the caller's connection, which is neither opened nor disposed here.
        ' If the connection is closed, Fill opens it for the read and closes it again, leaving it
        ' as it was.
        Try
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Add Fill to DataAdapter

                    sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub

    ''' <summary>
    ''' Reads all rows over the caller's connection, unfiltered, in the order given by strOrderBy.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                         ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection)

        Try
            ' The sort check runs while this string is built, so a bad sort text fails before the
            ' command is created.
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] ORDER BY " & CheckedDeltaUpdatesOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Add Fill to DataAdapter

                    sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same exact-match filtering as the first Fill, but runs over the caller's
    ''' connection, which remains under the caller's control after the call.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim sWhereClauses As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            Dim iParam As SqlParameter

            ' Build Where Clause
            For Each iParam In aspParams
                If iParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & iParam.ParameterName)
                sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & iParam.ParameterName)
            Next
            If sWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(sWhereClauses.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' The placeholders and the parameters come from the same array, so they match one
                ' for one.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Add Fill to DataAdapter

                    sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of FillSort, applying the equality filter first and then the checked
    ''' ORDER BY.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                         ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim sWhereClauses As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            Dim iParam As SqlParameter

            ' Build Where Clause
            For Each iParam In aspParams
                If iParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & iParam.ParameterName)
                sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & iParam.ParameterName)
            Next
            If sWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(sWhereClauses.ToArray, " AND ")
            ' Add Sort Order
            strSQL &= " ORDER BY " & CheckedDeltaUpdatesOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Add Fill to DataAdapter

                    sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ''' <summary>
    ''' Caller-connection form of FillLike, where string values are matched with LIKE and all other
    ''' values with =.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim sWhereClauses As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            Dim iParam As SqlParameter

            ' Build Where Clause
            For Each iParam In aspParams
                If iParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & iParam.ParameterName)
                If TypeOf (iParam.Value) Is String Then
                    sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & iParam.ParameterName)
                Else
                    sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & iParam.ParameterName)
                End If
            Next
            If sWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(sWhereClauses.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Add Fill to DataAdapter

                    sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ''' <summary>
    ''' Caller-connection form of FillLikeSort, where the LIKE and = tests are joined with AND and
    ''' followed by the checked sort term.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                             ByVal strOrderBy As String, _
                                             ByVal scConnection As SqlConnection, _
                                             ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim sWhereClauses As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            Dim iParam As SqlParameter

            ' Build Where Clause
            For Each iParam In aspParams
                If iParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & iParam.ParameterName)
                If TypeOf (iParam.Value) Is String Then
                    sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & iParam.ParameterName)
                Else
                    sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & iParam.ParameterName)
                End If
            Next
            If sWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(sWhereClauses.ToArray, " AND ")
            ' Add Sort Order
            strSQL &= " ORDER BY " & CheckedDeltaUpdatesOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Add Fill to DataAdapter

                    sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the single-ID lookup over the caller's connection, with the same integer parameter as
    ''' the self-connecting version.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal intDeltaID As Integer)

        Try
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Add Fill to DataAdapter

                    sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the sorted single-ID lookup over the caller's connection. The sort text is checked
    ''' before the command is created.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                         ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal intDeltaID As Integer)

        Try
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]" & _
                " WHERE [DeltaID] = @DeltaID ORDER BY " & CheckedDeltaUpdatesOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Add Fill to DataAdapter

                    sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ' Fill Methods using a Connection and a Transaction
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction)

        ' Reads all rows as part of the caller's transaction. When a connection has a pending
        ' local transaction, ADO.NET requires every command on it to carry that transaction, so
        ' these overloads pass stTransaction to the command.
        Try
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            ' The transaction must have been started on scConnection, since ADO.NET rejects a
            ' command whose transaction belongs to a different connection.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Add Fill to DataAdapter

                    sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub

    ''' <summary>
    ''' Reads all rows, sorted, inside the caller's transaction, with the same sort check as the
    ''' other Sort variants.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                         ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction)

        Try
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] ORDER BY " & CheckedDeltaUpdatesOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Add Fill to DataAdapter

                    sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same exact-match filtering as the first Fill, run on the caller's connection and
    ''' transaction, so the read sees changes that transaction has made but not yet committed.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim sWhereClauses As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"
            Dim iParam As SqlParameter

            ' Build Where Clause
            For Each iParam In aspParams
                If iParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & iParam.ParameterName)
                sWhereClauses.Add("[" & iParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & iParam.ParameterName)
            Next
            If sWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(sWhereClauses.ToArray, " AND ")

            ' Both the connection and the transaction stay owned by the caller, and committing or
            ' rolling back is left to the caller.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Add Fill to DataAdapter

                    sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                End Using
            End Using

        Catch eExc As System.Threading.ThreadAbortException
            Throw
        Catch eExc As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & eExc.Message, eExc)
        End Try
    End Sub

End Class

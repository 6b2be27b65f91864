' Loads rows of the BoningEntry table into a caller's DataSet, always under the table name
' "BoningEntry" and always with the same seven columns. The overloads differ in three ways. First,
' who owns the connection: a new one built from Connection.PcsConnectionString, a caller's
' connection, or a caller's connection with its transaction. Second, how rows are chosen: all
' rows, one fldBoningEntryID, or a WHERE built from SqlParameter names. Third, whether a checked
' ORDER BY is appended. Each method builds its SQL text, checks any sort text against
' SortListOrBlankPattern, then runs it through a SqlDataAdapter. Any failure other than a thread
' abort reaches the caller as an ApplicationException wrapping the original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBoningEntry

    ''' <summary>
    ''' Opens and closes its own connection, so it cannot join a caller's transaction. Each
    ''' parameter name is also its column name; string values are matched with LIKE and all other
    ''' values with =. With no parameters the WHERE is left off and every row is loaded.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            ' Holds one condition per parameter, in the caller's order; they are joined with AND,
            ' so a row must meet all of them.
            Dim cltParams As New List(Of String)

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            For Each spParam In aspParams
                ' The name is written straight into the SQL as the placeholder, so it must carry
                ' the '@'. This exception is raised inside the Try, so the caller receives it
                ' wrapped in the outer ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' The type of the value, not of the column, picks the operator. For example,
                ' @fldOperatorCode = "AB%" gives [fldOperatorCode] LIKE @fldOperatorCode, and
                ' @fldBoningEntryStatusID = 2 gives [fldBoningEntryStatusID] =
                ' @fldBoningEntryStatusID. No % or _ wildcards are added; the caller puts them in
                ' the value. A DBNull.Value or Nothing value is not a String, so it gets =, not IS
                ' NULL.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@fldOperatorCode" becomes
                    ' the bracketed column [fldOperatorCode]. The value itself never enters the
                    ' SQL text.
                    cltParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    cltParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next

            ' For the example above this yields "... FROM [BoningEntry] WHERE [fldOperatorCode]
            ' LIKE @fldOperatorCode AND [fldBoningEntryStatusID] = @fldBoningEntryStatusID".
            If cltParams.Count > 0 Then _
                strSql = String.Concat(strSql, " WHERE ", Join(cltParams.ToArray, " AND "))

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' Thirty seconds per command; a slower query raises a SqlException, which is
                    ' wrapped below like any other error.
                    scCommand.CommandTimeout = 30
                    ' The same SqlParameter objects that named the placeholders now supply their
                    ' values, so the names in the SQL and in the collection match.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Adds rows to the DataSet's "BoningEntry" table and creates that table if
                        ' it is absent. Existing rows are kept, so two calls without clearing the
                        ' table stack their rows, unless the table has a primary key, in which
                        ' case rows with matching keys are updated.
                        sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged rather than being hidden inside an
            ' ApplicationException.
            Throw
        Catch e As Exception
            ' Every overload uses this same "clsDbBoningEntry.Fill" prefix, so the message alone
            ' does not say which overload failed; the original exception stays available as
            ' InnerException.
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'FillLike

    ''' <summary>
    ''' Same filtering as FillLike, followed by ORDER BY strOrderBy when a sort value is given.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim cltParams As New List(Of String)

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    cltParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    cltParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next

            ' The WHERE is built exactly as in FillLike; only the sort handling below differs.
            If cltParams.Count > 0 Then _
                strSql = String.Concat(strSql, " WHERE ", Join(cltParams.ToArray, " AND "))

            ' ORDER BY text cannot be passed as a parameter, so it is concatenated into the SQL.
            ' The pattern admits only column names, each with an optional ASC or DESC, for
            ' example "[fldBoningEntryDate] DESC, fldOperatorCode". The check runs before the
            ' connection is opened.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' A Nothing sort skips the regex check above, and since Len(Trim(Nothing)) is 0 it
            ' adds no ORDER BY, leaving the row order to the server. The ORDER BY is appended
            ' after the WHERE, as SQL requires.
            If Len(Trim(strOrderBy)) > 0 Then strSql = String.Concat(strSql, " ORDER BY ", strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Reached only after the parameter names and the sort text have both been
                ' accepted, so bad input never opens a connection.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'FillLikeSort

    ''' <summary>
    ''' Loads the rows whose fldBoningEntryID equals the given value, on a connection of its own. If
    ''' nothing matches, the "BoningEntry" table is still created when absent but receives no rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldBoningEntryID As Int64)

        Try
            Dim strSql As String

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry] WHERE [fldBoningEntryID] = @fldBoningEntryID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Int64 argument. This name must match the
                    ' placeholder in the SQL above.
                    scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'Fill

    ''' <summary>
    ''' The sort text is checked before anything else; the query is then the same single-ID lookup
    ''' as Fill, with an optional ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal lngfldBoningEntryID As Int64)

        Try
            Dim strSql As String

            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry] WHERE [fldBoningEntryID] = @fldBoningEntryID"

            ' Example: strOrderBy "[fldBoningEntryDate] DESC" gives "... WHERE [fldBoningEntryID]
            ' = @fldBoningEntryID ORDER BY [fldBoningEntryDate] DESC".
            If Len(Trim(strOrderBy)) > 0 Then strSql = String.Concat(strSql, " ORDER BY ", strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' Loads every row through the caller's connection, which this method neither opens nor closes
    ''' itself. SqlDataAdapter.Fill opens a closed connection for the call and closes it again, and
    ''' leaves an open one open. If a local transaction is pending on the connection, SqlClient
    ''' rejects this command, because it is given no transaction; the transaction overloads below
    ''' cover that case.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try
            Dim strSql As String

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            ' Only the command and the adapter are disposed; the connection stays with the caller.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Same all-rows read on the caller's connection, with the sort text checked before the SQL is
    ''' built.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection)

        Try
            Dim strSql As String

            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            ' Whitespace-only text that passes the check trims to length 0 and adds no ORDER BY.
            If Len(Trim(strOrderBy)) > 0 Then strSql = String.Concat(strSql, " ORDER BY ", strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' Unlike FillLike, every condition here uses =, strings included, so a value of "AB%" matches
    ''' only the literal text AB%.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim cltParams As New List(Of String)

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Example: @fldBoningEntryID = 42 and @fldOperatorCode = "AB" give WHERE
                ' [fldBoningEntryID] = @fldBoningEntryID AND [fldOperatorCode] = @fldOperatorCode.
                cltParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next

            If cltParams.Count > 0 Then _
                strSql = String.Concat(strSql, " WHERE ", Join(cltParams.ToArray, " AND "))

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's own parameter objects are attached to this command, not copies of
                ' them.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Equality-only filtering as in the Fill above, plus an ORDER BY. The parameter names are
    ''' checked first and the sort text second, so a call with both faults reports the bad parameter
    ''' name.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim cltParams As New List(Of String)

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                cltParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next

            ' With an empty parameter list no WHERE is added, and the sort applies to the whole
            ' table.
            If cltParams.Count > 0 Then _
                strSql = String.Concat(strSql, " WHERE ", Join(cltParams.ToArray, " AND "))

            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            If Len(Trim(strOrderBy)) > 0 Then strSql = String.Concat(strSql, " ORDER BY ", strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' The same LIKE-or-= WHERE building as the first FillLike, but run on the caller's connection
    ''' without a transaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim cltParams As New List(Of String)

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' String values, and only they, become LIKE tests; numbers, dates and other types
                ' use =.
                If TypeOf spParam.Value Is String Then
                    cltParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    cltParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next

            If cltParams.Count > 0 Then _
                strSql = String.Concat(strSql, " WHERE ", Join(cltParams.ToArray, " AND "))

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'FillLike

    ''' <summary>
    ''' LIKE filtering and a checked ORDER BY on the caller's connection. The WHERE is complete
    ''' before the sort text is checked and appended.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim cltParams As New List(Of String)

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    cltParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    cltParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next

            If cltParams.Count > 0 Then _
                strSql = String.Concat(strSql, " WHERE ", Join(cltParams.ToArray, " AND "))

            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' The clauses must stay in this order, WHERE first and then ORDER BY, or the SQL would
            ' not parse.
            If Len(Trim(strOrderBy)) > 0 Then strSql = String.Concat(strSql, " ORDER BY ", strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'FillLikeSort

    ''' <summary>
    ''' Single-ID lookup on the caller's connection; the adapter opens the connection for the call
    ''' if it is closed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal lngfldBoningEntryID As Int64)

        Try
            Dim strSql As String

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry] WHERE [fldBoningEntryID] = @fldBoningEntryID"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The Int64 argument is sent as a typed parameter, never as text in the SQL.
                scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Single-ID lookup with a checked ORDER BY on the caller's connection; the sort text is
    ''' checked before the SQL is built.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldBoningEntryID As Int64)

        Try
            Dim strSql As String

            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry] WHERE [fldBoningEntryID] = @fldBoningEntryID"

            If Len(Trim(strOrderBy)) > 0 Then strSql = String.Concat(strSql, " ORDER BY ", strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' Loads every row inside the caller's transaction, so rows that transaction has written but
    ''' not yet committed are included. The connection must be the one the transaction belongs to;
    ''' nothing here commits, rolls back or closes either of them.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        Try
            Dim strSql As String

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            ' Passing the transaction enlists the command in it; without it SqlClient rejects the
            ' command while the transaction is pending.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'Fill

    ''' <summary>
    ''' All-rows read with a checked ORDER BY inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction)

        Try
            Dim strSql As String

            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            ' Appended only when the trimmed text is non-empty, after the check above has passed.
            If Len(Trim(strOrderBy)) > 0 Then strSql = String.Concat(strSql, " ORDER BY ", strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' Equality-only filter, built as in the connection-only Fill with parameters, run inside the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim cltParams As New List(Of String)

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Each condition is [name without '@'] = @name; string values get no LIKE here.
                cltParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next

            If cltParams.Count > 0 Then _
                strSql = String.Concat(strSql, " WHERE ", Join(cltParams.ToArray, " AND "))

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The placeholders above are filled from these same parameter objects.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Equality filter, checked ORDER BY and the caller's transaction together. The names are
    ''' checked while the WHERE is built, and the sort text is checked only afterwards.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim cltParams As New List(Of String)

            strSql = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], " & _
                "[fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                cltParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next

            If cltParams.Count > 0 Then _
                strSql = String.Concat(strSql, " WHERE ", Join(cltParams.ToArray, " AND "))

            ' A sort text that fails the pattern stops the call before any command is created, so
            ' the transaction runs no statement.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            If Len(Trim(strOrderBy)) > 0 Then strSql = String.Concat(strSql, " ORDER BY ", strOrderBy)

            ' Uses the caller's connection and transaction, leaving both open and uncommitted for
            ' the caller.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table " & _
                """BoningEntry"": " & e.Message, e)
        End Try
    End Sub 'FillSort

End Class 'clsDbBoningEntry

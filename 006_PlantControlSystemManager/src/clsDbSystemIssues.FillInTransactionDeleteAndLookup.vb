' Reads, deletes and looks up rows of the SystemIssues table, with filters given as SqlParameter
' objects. The builders at the end name each parameter after its column with a leading "@". The
' ParamArray overloads turn each name back into a column condition joined by AND and send the
' values bound to the command. The lookup functions take the same parameters but filter an already
' filled in-memory table with DataTable.Select. Fill and the connection-taking Delete overloads
' use the caller's connection, while the other two Delete overloads open their own. Failures other
' than ThreadAbortException come back wrapped in an ApplicationException that holds the original.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSystemIssues

    ''' <summary>
    ''' Loads every row of SystemIssues, unfiltered and in no guaranteed order, into the DataSet
    ''' table named "SystemIssues". That table is created if the DataSet lacks it; stTransaction may
    ''' be Nothing.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        ' This subroutine fills the table in the 
        ' DataSet object with the data from the 
        ' table in the database.

        Try

            Dim strSql As String _
                = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            ' SqlDataAdapter.Fill opens a closed connection itself and closes it again afterwards,
            ' so a closed scConnection works only while stTransaction is Nothing. A transaction
            ' needs an already open connection, and it must be the one it was started on.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                ' CommandTimeout is in seconds; a query that runs longer raises a SqlException,
                ' which the Catch below wraps like any other failure.
                scCommand.CommandTimeout _
                    = 30

                ' Fill appends the fetched rows to whatever the "SystemIssues" table already
                ' holds. Calling it twice without clearing gives each row twice, unless that table
                ' has a primary key, in which case matching rows are refreshed instead.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill the DataSet.
                    sdaAdapter.Fill( _
                        dsDataSet, "SystemIssues")

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException

            ' ThreadAbortException is rethrown unchanged so an aborting thread does not see it
            ' turned into an ApplicationException by the general Catch below.
            Throw

        Catch exc As Exception

            ' Every other failure, including a connection or SQL error, is wrapped with the table
            ' name in the message; the original exception stays reachable as InnerException.
            Throw (New ApplicationException( _
                "clsDbSystemIssues.Fill: Error retrieving " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub


    ''' <summary>
    ''' Same load as the first Fill but sorted by caller-given column text; the ORDER BY clause is
    ''' the only difference from that overload.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction)

        ' This subroutine fills the table in the 
        ' DataSet object with the data from the 
        ' table in the database.

        Try

            ' The sort text is joined into the SQL unbound, so it may only hold column
            ' names, each with an optional ASC or DESC. "[fldSystemIssuesDate] DESC,
            ' fldSystemIssuesID" passes, but text with a quote, semicolon, hyphen or
            ' parenthesis is refused. An empty string fails the "+" and Nothing makes
            ' Regex.IsMatch throw; the outer Catch wraps both as an ApplicationException.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Reached only after the pattern check passes, so strOrderBy is appended verbatim;
            ' with "fldSystemIssuesDate DESC" the query ends "FROM [SystemIssues] ORDER BY
            ' fldSystemIssuesDate DESC".
            Dim strSql As String _
                = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues] ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout _
                    = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill the DataSet.
                    sdaAdapter.Fill( _
                        dsDataSet, "SystemIssues")

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.Fill: Error retrieving " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub


    ''' <summary>
    ''' Loads only rows whose columns equal the given values, one condition per parameter, all of
    ''' which must hold. The filter column is taken from each parameter's name, so the builders in
    ''' the CommonParameters region give names that fit; a name that matches no column makes SQL
    ''' Server reject the query, and the Catch wraps that.
    ''' </summary>
    Friend Shared Sub Fill( _
    ByVal dsDataSet As DataSet, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter)

        ' This subroutine fills the table in the 
        ' DataSet object with the data from the 
        ' table in the database.

        Try

            Dim strSql As String
            Dim spFilter As SqlParameter
            Dim lst As New List(Of String)

            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            ' For example, ParamfldSystemIssuesID(7) and ParamfldSystemIssuesRaisedBy("abc") yield
            ' "[fldSystemIssuesID] = @fldSystemIssuesID" and "[fldSystemIssuesRaisedBy] =
            ' @fldSystemIssuesRaisedBy". Only the names enter the SQL text; the values 7 and "abc"
            ' are sent separately.
            For Each spFilter In aspParams
                ' Without the "@" the name would land in the SQL as a bare identifier rather than
                ' a parameter reference, so such names are refused before any SQL is built.
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spFilter.ParameterName)
                End If
                ' Trim strips "@" from both ends, so "@fldSystemIssuesStateID" becomes the
                ' bracketed column fldSystemIssuesStateID, while the untrimmed name after "="
                ' stays the parameter reference.
                lst.Add("[" & spFilter.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & _
                    spFilter.ParameterName)
            Next spFilter

            ' With no parameters the list stays empty, no WHERE is added, and the result is the
            ' same as the unfiltered Fill.
            If lst.Count > 0 Then
                strSql &= " WHERE " & _
                    Join(lst.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, _
            scConnection, stTransaction)

                scCommand.CommandTimeout = _
                    30

                ' The same SqlParameter objects named in the WHERE text are attached here, so
                ' names and values match by construction. A SqlParameter can belong to only one
                ' command's collection, and disposing the command does not release it, so build
                ' fresh parameters for each call rather than reusing them.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill the DataSet.
                    sdaAdapter.Fill( _
                        dsDataSet, "SystemIssues")

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.Fill: Error retrieving " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub

    ''' <summary>
    ''' Combines the equality filter of the ParamArray Fill with the sort of FillSort: the WHERE
    ''' conditions come first, then ORDER BY, the order SQL requires.
    ''' </summary>
    Friend Shared Sub FillSort( _
    ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter)

        ' This subroutine fills the table in the 
        ' DataSet object with the data from the 
        ' table in the database.

        Try

            Dim strSql As String
            Dim spFilter As SqlParameter
            Dim lst As New List(Of String)

            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            For Each spFilter In aspParams
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spFilter.ParameterName)
                End If
                lst.Add("[" & spFilter.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & _
                    spFilter.ParameterName)
            Next spFilter

            If lst.Count > 0 Then
                strSql &= " WHERE " & _
                    Join(lst.ToArray, " AND ")
            End If

            ' Same rule as in the other FillSort. The text goes into the SQL unbound, so only
            ' column names, each with an optional ASC or DESC, are allowed.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' For example, one ID parameter and "fldSystemIssuesDate DESC" give "... FROM
            ' [SystemIssues] WHERE [fldSystemIssuesID] = @fldSystemIssuesID ORDER BY
            ' fldSystemIssuesDate DESC".
            strSql &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, _
            scConnection, stTransaction)

                scCommand.CommandTimeout = _
                    30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill the DataSet.
                    sdaAdapter.Fill( _
                        dsDataSet, "SystemIssues")

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.Fill: Error retrieving " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub

    ''' <summary>
    ''' Like the ParamArray Fill, but a parameter whose value is a String is matched with LIKE
    ''' instead of "=", so "%" and "_" in the value act as wildcards. Non-string values still need
    ''' an exact match.
    ''' </summary>
    Friend Shared Sub FillLike( _
    ByVal dsDataSet As DataSet, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter)

        ' This subroutine fills the table in the 
        ' DataSet object with the data from the 
        ' table in the database.

        Try

            Dim strSql As String
            Dim spFilter As SqlParameter
            Dim lst As New List(Of String)

            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            For Each spFilter In aspParams
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spFilter.ParameterName)
                End If
                ' The test is on the runtime value, not on SqlDbType.
                ' LikeParamfldSystemIssuesRaisedBy("abc") carries "%abc%" and so finds "xabcx".
                ' ParamfldSystemIssuesRaisedBy("abc") also goes through LIKE here, but with no "%"
                ' it behaves like an equality test.
                If TypeOf spFilter.Value Is String Then
                    lst.Add("[" & spFilter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & _
                        spFilter.ParameterName)
                Else
                    ' Numbers, dates and other non-string values fall here and compare with "=".
                    lst.Add("[" & spFilter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & _
                        spFilter.ParameterName)
                End If
            Next spFilter

            If lst.Count > 0 Then
                strSql &= " WHERE " & _
                    Join(lst.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, _
            scConnection, stTransaction)

                scCommand.CommandTimeout = _
                    30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill the DataSet.
                    sdaAdapter.Fill( _
                        dsDataSet, "SystemIssues")

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.Fill: Error retrieving " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub

    ''' <summary>
    ''' Combines FillLike's filter with FillSort's ordering; the WHERE text is built first and ORDER
    ''' BY appended after it.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
    ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter)

        ' This subroutine fills the table in the 
        ' DataSet object with the data from the 
        ' table in the database.

        Try

            Dim strSql As String
            Dim spFilter As SqlParameter
            Dim lst As New List(Of String)

            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            For Each spFilter In aspParams
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spFilter.ParameterName)
                End If
                If TypeOf spFilter.Value Is String Then
                    lst.Add("[" & spFilter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & _
                        spFilter.ParameterName)
                Else
                    lst.Add("[" & spFilter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & _
                        spFilter.ParameterName)
                End If
            Next spFilter

            If lst.Count > 0 Then
                strSql &= " WHERE " & _
                    Join(lst.ToArray, " AND ")
            End If

            ' Checked only after the WHERE list is built, so a bad parameter name is reported
            ' before a bad sort text.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            strSql &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, _
            scConnection, stTransaction)

                scCommand.CommandTimeout = _
                    30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill the DataSet.
                    sdaAdapter.Fill( _
                        dsDataSet, "SystemIssues")

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.Fill: Error retrieving " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows whose fldSystemIssuesID equals the argument, adding them to the DataSet table
    ''' as the other overloads do; an unmatched ID adds nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal lngfldSystemIssuesID As Long)

        ' This subroutine fills the table in the 
        ' DataSet object with the data from the 
        ' table in the database.

        Try

            Dim strSql As String _
                = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues] WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout _
                    = 30

                ' AddWithValue infers the SQL type from the Long argument, giving BigInt, the same
                ' type ParamfldSystemIssuesID sets explicitly.
                scCommand.Parameters.AddWithValue( _
                    "@fldSystemIssuesID", lngfldSystemIssuesID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill the DataSet.
                    sdaAdapter.Fill( _
                        dsDataSet, "SystemIssues")

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.Fill: Error retrieving " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub


    ''' <summary>
    ''' Removes the row with the given ID on a connection of its own. The delete commits at once and
    ''' takes no part in any transaction the caller has open elsewhere.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldSystemIssuesID As Long)

        ' This subroutine deletes the specific 
        ' row from the table in the database.

        Try

            ' Define the SQL statement to be executed.
            Dim strSql As String _
                = "DELETE FROM [SystemIssues] WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

            ' The connection string comes from modGlobals.Connection; the Using disposes the
            ' connection even when the delete throws.
            Using scConnection As New SqlConnection( _
            modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As SqlCommand = _
                New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = _
                        30

                    scCommand.Parameters.AddWithValue( _
                        "@fldSystemIssuesID", lngfldSystemIssuesID)

                    ' The affected-row count is discarded, so an ID that matches nothing completes
                    ' without error.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close runs only on success; on an exception the End Using disposal closes the
                ' connection instead.
                scConnection.Close()

            End Using

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.Delete: Error deleting " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub

    ''' <summary>
    ''' Deletes every row matching all the given column values, on its own connection and outside
    ''' any caller transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        ' This subroutine deletes the specific 
        ' row(s) from the table in the database.

        Try

            Dim strSql As String
            Dim spFilter As SqlParameter
            Dim lst As New List(Of String)

            strSql = "DELETE FROM [SystemIssues]"

            Using scConnection As New SqlConnection( _
            modGlobals.Connection.PcsConnectionString)

                ' The connection is opened before the names are checked, so a name without "@"
                ' throws with the connection open; the Using still closes it.
                scConnection.Open()

                For Each spFilter In aspParams
                    If Not spFilter.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException( _
                            "Parameter name missing leading '@'. " _
                            & "Parameter: " & spFilter.ParameterName)
                    End If
                    lst.Add("[" & spFilter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & _
                        spFilter.ParameterName)
                Next spFilter

                ' An empty parameter list leaves the statement as "DELETE FROM [SystemIssues]",
                ' which removes all rows.
                If lst.Count > 0 Then
                    strSql &= " WHERE " & _
                        Join(lst.ToArray, " AND ")
                End If

                Using scCommand As SqlCommand = _
                New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = _
                        30

                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.Delete: Error deleting " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open, since ExecuteNonQuery does not
    ''' open it. No transaction is passed, so if that connection has a pending local transaction
    ''' SqlClient refuses the command with an InvalidOperationException, which the Catch wraps.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesID As Long)

        ' This subroutine deletes the specific 
        ' row from the table in the database.

        Try

            ' Define the SQL statement to be executed.
            Dim strSql As String _
                = "DELETE FROM [SystemIssues] WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = _
                    30

                scCommand.Parameters.AddWithValue( _
                    "@fldSystemIssuesID", lngfldSystemIssuesID)

                scCommand.ExecuteNonQuery()

            End Using

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.Delete: Error deleting " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub

    ''' <summary>
    ''' Filtered delete on the caller's open connection, with the same rules as the ID overload
    ''' above: no transaction may be pending, and an empty parameter list deletes the whole table.
    ''' </summary>
    Friend Shared Sub Delete( _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter)

        ' This subroutine deletes the specific 
        ' row(s) from the table in the database.

        Try

            Dim strSql As String
            Dim spFilter As SqlParameter
            Dim lst As New List(Of String)

            strSql = "DELETE FROM [SystemIssues]"

            For Each spFilter In aspParams
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spFilter.ParameterName)
                End If
                lst.Add("[" & spFilter.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & _
                    spFilter.ParameterName)
            Next spFilter

            If lst.Count > 0 Then
                strSql &= " WHERE " & _
                    Join(lst.ToArray, " AND ")
            End If

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = _
                    30

                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.Delete: Error deleting " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub

    ''' <summary>
    ''' Deletes inside the caller's transaction, so the delete becomes permanent only when the
    ''' caller commits and is undone by a rollback; stTransaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSystemIssuesID As Long)

        ' This subroutine deletes the specific 
        ' row from the table in the database.

        Try

            ' Define the SQL statement to be executed.
            Dim strSql As String _
                = "DELETE FROM [SystemIssues] WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = _
                    30

                scCommand.Parameters.AddWithValue( _
                    "@fldSystemIssuesID", lngfldSystemIssuesID)

                scCommand.ExecuteNonQuery()

            End Using

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.Delete: Error deleting " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub

    ''' <summary>
    ''' Filtered delete in the caller's transaction; names are checked and turned into conditions
    ''' exactly as in the other ParamArray overloads.
    ''' </summary>
    Friend Shared Sub Delete( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter)

        ' This subroutine deletes the specific 
        ' row(s) from the table in the database.

        Try

            Dim strSql As String
            Dim spFilter As SqlParameter
            Dim lst As New List(Of String)

            strSql = "DELETE FROM [SystemIssues]"

            For Each spFilter In aspParams
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spFilter.ParameterName)
                End If
                lst.Add("[" & spFilter.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & _
                    spFilter.ParameterName)
            Next spFilter

            ' No parameters means no WHERE, so the whole table is deleted as part of the
            ' transaction, which a rollback still undoes.
            If lst.Count > 0 Then
                strSql &= " WHERE " & _
                    Join(lst.ToArray, " AND ")
            End If

            Using scCommand As SqlCommand = New SqlCommand( _
            strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = _
                    30

                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.Delete: Error deleting " _
                & "data from table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Sub

    ''' <summary>
    ''' Searches a table already in memory instead of the database and returns the first matching
    ''' row, or Nothing when none matches. The parameters are sent nowhere: their names and values
    ''' are written into a DataTable.Select filter expression, which has its own literal syntax, so
    ''' each value type needs its own form below.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable( _
    ByVal dtTable As clsDtSystemIssues, _
    ByVal ParamArray aspParams() As SqlParameter) _
    As clsDrSystemIssues

        ' This subroutine filters the table in the 
        ' DataSet object and returns the requested 
        ' row as a System.Data.DataRow object.

        Dim lst As New List(Of String)

        Try

            Dim spFilter As SqlParameter
            Dim acolDataRows() As clsDrSystemIssues

            ' Build the filter string.  For values
            ' of type string, change single-quote
            ' characters to pairs of single-quote
            ' characters.
            For Each spFilter In aspParams
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spFilter.ParameterName)
                End If
                If TypeOf spFilter.Value Is String Then
                    ' Substring(1) drops only the first character, the "@" checked above. A String
                    ' value is quoted and any quote inside it doubled, so "it's" becomes 'it''s'.
                    ' Strings are tested first, so a numeric-looking string such as "12" is still
                    ' compared as text.
                    lst.Add(spFilter.ParameterName.Substring(1) _
                    & " = '" & CStr(spFilter.Value) _
                    .Replace("'", "''") & "'")
                ElseIf TypeOf spFilter.Value Is Boolean Then
                    ' Concatenating a Boolean yields True or False, which the filter syntax reads
                    ' as Boolean literals; being tested before the numeric branch keeps Booleans
                    ' out of it.
                    lst.Add(spFilter.ParameterName.Substring(1) _
                    & " = " & CType(spFilter.Value, Boolean))
                ElseIf TypeOf spFilter.Value Is Date Then
                    ' Dates use the filter syntax's #...# literal with a fixed month-first layout
                    ' and the invariant culture, so the text does not depend on regional settings;
                    ' seven fractional digits keep the full Date precision so an exact match is
                    ' possible.
                    lst.Add(String.Format( _
                    System.Globalization.CultureInfo.InvariantCulture _
                    .DateTimeFormat, spFilter.ParameterName _
                    .Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spFilter.Value))
                ElseIf IsNumeric(spFilter.Value) Then
                    ' Numbers are written with the invariant culture so the decimal separator is
                    ' always a dot: 12.5 gives "... = 12.5" even where the local format would
                    ' write 12,5.
                    lst.Add(String.Format( _
                    System.Globalization.CultureInfo.InvariantCulture _
                    .NumberFormat, spFilter.ParameterName.Substring(1) _
                    & " = {0}", spFilter.Value))
                ElseIf TypeOf spFilter.Value Is Guid Then
                    ' A Guid is written as its quoted text form.
                    lst.Add(spFilter.ParameterName.Substring(1) _
                    & " = '" & spFilter.Value.ToString & "'")
                Else
                    ' Any other type is refused with its type name. A Value of DBNull lands here
                    ' too, and a Value of Nothing fails on GetType; both surface through the Catch
                    ' as an ApplicationException.
                    Throw New ApplicationException("Cannot select " _
                    & "by data type '" & spFilter.Value.GetType.ToString _
                    & "' on field [" _
                    & spFilter.ParameterName.Substring(1) & "]")
                End If
            Next spFilter

            ' Use the Select() method to filter on the data.
            ' This filters for us, so there is no need to 
            ' search through the whole data table.
            acolDataRows = DirectCast( _
                dtTable.Select(String.Join(" AND ", lst.ToArray)), _
                clsDrSystemIssues())

            ' Return the requested DataRow object.
            If acolDataRows Is Nothing OrElse _
            acolDataRows.Length = 0 Then
                ' Several matches yield only the first in the order Select returns them. With no
                ' parameters the filter is empty, Select returns every row, and this gives the
                ' table's first row.
                Return Nothing
            Else
                Return acolDataRows(0)
            End If

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.LookupDataRowFromTable: " _
                & "Error filtering data in table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

    End Function

    ''' <summary>
    ''' Same filter as LookupDataRowFromTable, but returns every match in a new, separate
    ''' clsDtSystemIssues. On success the result is never Nothing, and an empty match gives an empty
    ''' table.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable( _
    ByVal dtTable As clsDtSystemIssues, _
    ByVal ParamArray aspParams() As SqlParameter) _
    As clsDtSystemIssues

        ' This subroutine filters the table in the 
        ' DataSet object and returns a copy of the 
        ' filtered table containing only the requested 
        ' rows as a clsDtSystemIssues object. The rows of 
        ' the DataTable are returned as clsDrSystemIssues 
        ' objects.

        Dim lst As New List(Of String)
        Dim spFilter As SqlParameter
        Dim acolDataRows() As clsDrSystemIssues
        Dim dr As clsDrSystemIssues
        Dim dtControls As clsDtSystemIssues

        Try

            ' Created before filtering so there is a table to return even when no row matches.
            dtControls = New clsDtSystemIssues()

            ' Build the filter string.  For values
            ' of type string, change single-quote
            ' characters to pairs of single-quote
            ' characters.
            For Each spFilter In aspParams
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " _
                        & "Parameter: " & spFilter.ParameterName)
                End If
                If TypeOf spFilter.Value Is String Then
                    lst.Add(spFilter.ParameterName.Substring(1) _
                    & " = '" & CStr(spFilter.Value) _
                    .Replace("'", "''") & "'")
                ElseIf TypeOf spFilter.Value Is Boolean Then
                    lst.Add(spFilter.ParameterName.Substring(1) _
                    & " = " & CType(spFilter.Value, Boolean))
                ElseIf TypeOf spFilter.Value Is Date Then
                    lst.Add(String.Format( _
                    System.Globalization.CultureInfo.InvariantCulture _
                    .DateTimeFormat, spFilter.ParameterName _
                    .Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spFilter.Value))
                ElseIf IsNumeric(spFilter.Value) Then
                    lst.Add(String.Format( _
                    System.Globalization.CultureInfo.InvariantCulture _
                    .NumberFormat, spFilter.ParameterName.Substring(1) _
                    & " = {0}", spFilter.Value))
                ElseIf TypeOf spFilter.Value Is Guid Then
                    lst.Add(spFilter.ParameterName.Substring(1) _
                    & " = '" & spFilter.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select " _
                    & "by data type '" & spFilter.Value.GetType.ToString _
                    & "' on field [" _
                    & spFilter.ParameterName.Substring(1) & "]")
                End If
            Next spFilter

            ' Use the Select() method to filter on the data.
            ' This filters for us, so there is no need to 
            ' search through the whole data table.
            acolDataRows = DirectCast( _
                dtTable.Select(String.Join(" AND ", lst.ToArray)), _
                clsDrSystemIssues())

            ' Return the requested rows.
            If acolDataRows IsNot Nothing Then
                For Each dr In acolDataRows
                    ' ImportRow copies each row's values and RowState into the new table, so edits
                    ' to the returned rows do not change dtTable.
                    dtControls.ImportRow(dr)
                Next
            End If

        Catch exc As System.Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw (New ApplicationException( _
                "clsDbSystemIssues.LookupDataTableFromTable: " _
                & "Error filtering data in table ""SystemIssues"": " _
                & exc.Message, exc))

        End Try

        ' Return the requested DataTable object.
        Return dtControls

    End Function


#Region "CommonParameters"

    ''' <summary>
    ''' Each builder below names its parameter "@" plus the exact column name, the form the Fill,
    ''' Delete and lookup methods turn back into a column. Each also sets SqlDbType explicitly
    ''' instead of letting it be inferred from the value.
    ''' </summary>
    Friend Shared Function ParamfldSystemIssuesID(ByVal lngfldSystemIssuesID As Long) As SqlParameter
        ParamfldSystemIssuesID = New SqlParameter()
        ParamfldSystemIssuesID.ParameterName = "@fldSystemIssuesID"
        ParamfldSystemIssuesID.SqlDbType = SqlDbType.BigInt
        ParamfldSystemIssuesID.Value = lngfldSystemIssuesID
        Return ParamfldSystemIssuesID
    End Function

    Friend Shared Function ParamfldSystemIssuesDate(ByVal dtfldSystemIssuesDate As Date) As SqlParameter
        ParamfldSystemIssuesDate = New SqlParameter()
        ParamfldSystemIssuesDate.ParameterName = "@fldSystemIssuesDate"
        ' SQL Server's DateTime type starts at the year 1753, so Date.MinValue or any earlier date
        ' fails when the command runs, not here.
        ParamfldSystemIssuesDate.SqlDbType = SqlDbType.DateTime
        ParamfldSystemIssuesDate.Value = dtfldSystemIssuesDate
        Return ParamfldSystemIssuesDate
    End Function

    Friend Shared Function ParamfldSystemIssuesRaisedBy(ByVal strfldSystemIssuesRaisedBy As String) As SqlParameter
        ParamfldSystemIssuesRaisedBy = New SqlParameter()
        ParamfldSystemIssuesRaisedBy.ParameterName = "@fldSystemIssuesRaisedBy"
        ' A Nothing argument leaves Value as Nothing, which SqlClient treats as a parameter not
        ' supplied, so the query fails when it runs.
        ParamfldSystemIssuesRaisedBy.SqlDbType = SqlDbType.VarChar
        ParamfldSystemIssuesRaisedBy.Value = strfldSystemIssuesRaisedBy
        Return ParamfldSystemIssuesRaisedBy
    End Function

    ''' <summary>
    ''' Meant for FillLike and FillLikeSort, whose LIKE branch applies to String values; through the
    ''' plain Fill the "%" characters would be compared literally with "=".
    ''' </summary>
    Friend Shared Function LikeParamfldSystemIssuesRaisedBy(ByVal strfldSystemIssuesRaisedBy As String) As SqlParameter
        LikeParamfldSystemIssuesRaisedBy = New SqlParameter()
        LikeParamfldSystemIssuesRaisedBy.ParameterName = "@fldSystemIssuesRaisedBy"
        LikeParamfldSystemIssuesRaisedBy.SqlDbType = SqlDbType.VarChar
        ' Wraps the text in "%" for a contains match and escapes the text's own percent signs,
        ' underscores and brackets as "[%]", "[_]" and "[[]" so they match literally. For
        ' example, "50%" becomes "%50[%]%". The argument must not be Nothing, or Replace
        ' throws. The parameter keeps the same name as ParamfldSystemIssuesRaisedBy, so
        ' FillLike and FillLikeSort find the column from it.
        LikeParamfldSystemIssuesRaisedBy.Value = "%" & EscapeLikeWildcards(strfldSystemIssuesRaisedBy) & "%"
        Return LikeParamfldSystemIssuesRaisedBy
    End Function

    ''' <summary>
    ''' Same naming rule as the other builders. VarChar sends the text as non-Unicode characters,
    ''' and a Nothing argument fails the same way as in ParamfldSystemIssuesRaisedBy.
    ''' </summary>
    Friend Shared Function ParamfldSystemIssuesDescription(ByVal strfldSystemIssuesDescription As String) As SqlParameter
        ParamfldSystemIssuesDescription = New SqlParameter()
        ParamfldSystemIssuesDescription.ParameterName = "@fldSystemIssuesDescription"
        ParamfldSystemIssuesDescription.SqlDbType = SqlDbType.VarChar
        ParamfldSystemIssuesDescription.Value = strfldSystemIssuesDescription
        Return ParamfldSystemIssuesDescription
    End Function

#End Region


End Class

' Reads rows of the BoningEntry SQL Server table into the typed clsDsBoningEntry data set, the
' clsDtBoningEntry table or a single clsDrBoningEntry row. Each query method selects the same
' seven columns and adds a WHERE clause in one of two ways: for one fldBoningEntryID, or built
' from the names of caller-supplied SqlParameters (equality, or LIKE for string values in the Like
' variants). It may then append an ORDER BY that must first pass IsSafeOrderBy, and it fills the
' result through a SqlDataAdapter. The connection-only methods run outside any transaction, while
' the others enlist the command in the caller's SqlTransaction, which SqlClient requires whenever
' that connection has a pending local transaction. Any failure other than a thread abort comes
' back as an ApplicationException with a prefixed message and the original error as
' InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbBoningEntry

    ''' <summary>
    ''' Whitelist for text spliced into ORDER BY, because a sort clause cannot be sent as a SQL
    ''' parameter. Column names, each with an optional ASC or DESC, are allowed.
    ''' "[fldBoningEntryDate] DESC, [fldOperatorCode]" passes; anything containing a quote,
    ''' semicolon, parenthesis or hyphen fails.
    ''' </summary>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Regex.IsMatch reports a match found anywhere in the input, so this works as a
        ' whole-string whitelist only as far as SortListPattern itself spans the full string. A
        ' Nothing argument makes IsMatch throw ArgumentNullException, which the callers' Catch
        ' blocks wrap in an ApplicationException like any other failure.
        Return Regex.IsMatch(strOrderBy, SortListPattern)
    End Function

    ''' <summary>
    ''' Returns a clsDsBoningEntry whose BoningEntry table holds the rows with the given
    ''' fldBoningEntryID, sorted by strOrderBy. It runs on the connection alone with no transaction,
    ''' so it cannot be used while that connection has a pending local transaction.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldBoningEntryID As Int64) As clsDsBoningEntry

        Try
            Dim strSelectStatement As String

            ' The sort text is checked before any SQL is built because it is concatenated into the
            ' statement rather than passed as a parameter. The exception thrown here is itself
            ' caught below and rewrapped, so the caller sees "Invalid sort order: ..." at the end
            ' of the outer message.
            If (Not IsSafeOrderBy(strOrderBy)) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Only the id travels as a parameter; strOrderBy goes in as text. With strOrderBy =
            ' "[fldBoningEntryDate] DESC" the statement ends "WHERE [fldBoningEntryID] =
            ' @fldBoningEntryID ORDER BY [fldBoningEntryDate] DESC".
            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry] " & _
                                    "WHERE [fldBoningEntryID] = @fldBoningEntryID " & _
                                    "ORDER BY " & strOrderBy


            Using scCommand As New SqlCommand(strSelectStatement, scConnection)

                ' Thirty seconds, the same limit every query in this file uses; a slower query
                ' surfaces as a SqlException, which the Catch below wraps.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value, so the Int64 argument is
                ' sent as bigint.
                scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                ' The adapter only runs the select command here; it is disposed on leaving the
                ' block, but the filled data set does not depend on it.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dsDataSet As New clsDsBoningEntry()

                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open. Rows go into the data set's
                    ' table named BoningEntry; when nothing matches, that table is empty rather
                    ' than Nothing.
                    sdaAdapter.Fill(dsDataSet, "BoningEntry")

                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command; the data set is not disposed and belongs to the caller.
                    Return dsDataSet

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not wrapped as an
            ' ApplicationException like the errors below.
            Throw

        Catch excError As Exception
            ' Every other error, including the sort-order rejection above, is wrapped with the
            ' original kept as InnerException, so the SQL Server detail stays available.
            Throw (New ApplicationException("clsDbBoningEntry.GetDataSet: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try


    End Function

    ''' <summary>
    ''' Same id lookup as GetDataSetSort without the ORDER BY, again outside any transaction; an id
    ''' that matches nothing yields a data set whose BoningEntry table has zero rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngfldBoningEntryID As Int64) As clsDsBoningEntry

        Try
            Dim strSelectStatement As String

            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry] " & _
                                    "WHERE [fldBoningEntryID] = @fldBoningEntryID"

            Using scCommand As New SqlCommand(strSelectStatement, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dsDataSet As New clsDsBoningEntry()

                    sdaAdapter.Fill(dsDataSet, "BoningEntry")

                    Return dsDataSet

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetRecord: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsBoningEntry

        Try
            Dim strSelectStatement As String
            Dim aliParameterList As New List(Of String)
            Dim scParameter As SqlParameter


            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry]"
            For Each scParameter In aspParams
                ' The parameter name doubles as the column name, so a name without the leading '@'
                ' is rejected before any SQL is sent. A Nothing element in the array fails here
                ' with a NullReferenceException, which the Catch wraps.
                If (scParameter.ParameterName.StartsWith("@")) Then
                    ' Trim removes every leading and trailing '@', leaving the bare column name.
                    ' For @fldOperatorCode and @fldBoningEntryStatusID the finished clause is "
                    ' WHERE [fldOperatorCode] = @fldOperatorCode AND [fldBoningEntryStatusID] =
                    ' @fldBoningEntryStatusID".
                    aliParameterList.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                        scParameter.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   scParameter.ParameterName)
                End If

            Next

            ' With an empty parameter array, no WHERE is added and the query returns the whole
            ' table.
            If (aliParameterList.Count > 0) Then
                strSelectStatement &= " WHERE " & Join(aliParameterList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectStatement, scConnection)

                scCommand.CommandTimeout = 30
                ' The same SqlParameter objects whose names built the WHERE text supply the
                ' values, so placeholders and parameters always agree. A SqlParameter already held
                ' by another command's collection makes AddRange throw ArgumentException, so each
                ' call needs parameter objects not used by an earlier command.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dsDataSet As New clsDsBoningEntry()

                    sdaAdapter.Fill(dsDataSet, "BoningEntry")

                    Return dsDataSet

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetRecord: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

    End Function
    ''' <summary>
    ''' Works like the parameter overload of GetRecord, except that a parameter whose Value is a
    ''' String is matched with LIKE. The caller therefore puts any % or _ wildcards in the value
    ''' itself; a string without wildcards matches as LIKE would an equal string. Non-string values
    ''' still use equality.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsBoningEntry

        Try
            Dim strSelectStatement As String
            Dim aliParameterList As New List(Of String)
            Dim scParameter As SqlParameter


            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry]"
            For Each scParameter In aspParams
                If (scParameter.ParameterName.StartsWith("@")) Then
                    ' The choice rests on the runtime type of Value, not on SqlDbType. A value of
                    ' "AB%" gives "[fldOperatorCode] LIKE @fldOperatorCode", while a value of 12
                    ' gives "[fldOperatorCode] = @fldOperatorCode".
                    If (TypeOf scParameter.Value Is String) Then
                        aliParameterList.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & _
                                             "] LIKE " & scParameter.ParameterName)
                    Else
                        aliParameterList.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & _
                                             "] = " & scParameter.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
            Next

            If (aliParameterList.Count > 0) Then
                strSelectStatement &= " WHERE " & Join(aliParameterList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectStatement, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dsDataSet As New clsDsBoningEntry()

                    sdaAdapter.Fill(dsDataSet, "BoningEntry")

                    Return dsDataSet

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetRecord: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

    End Function

    '
    'GetDataRow()
    '
    'The nex several functions retrieve ROWS from the BoningEntry table in the database.
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrBoningEntry

        ' Declared outside the Try so that a single Return after the Using blocks can hand it
        ' back; it stays Nothing when the table has no rows.
        Dim drDataRow As clsDrBoningEntry = Nothing


        Try
            Dim strSelectStatement As String

            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry]"
            ' The command is given the caller's transaction, which must belong to scConnection.
            ' Reads made between BeginTransaction and Commit therefore run inside that transaction
            ' and see its own uncommitted changes.
            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtDataTable As New clsDtBoningEntry()

                        sdaAdapter.Fill(dtDataTable)

                        ' Only the first row is returned. With no WHERE and no ORDER BY, which row
                        ' that is depends on the order in which the server returns them.
                        If (dtDataTable.Rows.Count > 0) Then
                            ' Rows(0) is typed as DataRow and is converted to clsDrBoningEntry on
                            ' assignment.
                            drDataRow = dtDataTable.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetDataRow: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

        ' Reached only after a successful read; Nothing here means the query returned no rows.
        Return drDataRow

    End Function


    ''' <summary>
    ''' Transaction-bound single-row read filtered by the equality WHERE built from parameter names,
    ''' as in GetRecord; it returns the first matching row or Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) _
                                      As clsDrBoningEntry

        Dim drDataRow As clsDrBoningEntry = Nothing

        Try
            Dim strSelectStatement As String
            Dim aliParameterList As New List(Of String)
            Dim scParameter As SqlParameter


            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                 "FROM [BoningEntry]"
            For Each scParameter In aspParams
                If (scParameter.ParameterName.StartsWith("@")) Then
                    aliParameterList.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
            Next
            If (aliParameterList.Count > 0) Then
                strSelectStatement &= " WHERE " & Join(aliParameterList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' These are the same objects whose names produced the WHERE terms above, so every
                ' placeholder has a value.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtDataTable As New clsDtBoningEntry()

                        sdaAdapter.Fill(dtDataTable)

                        ' When several rows match, only the first is kept, in server order, since
                        ' no ORDER BY is sent.
                        If (dtDataTable.Rows.Count > 0) Then
                            drDataRow = dtDataTable.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetDataRow: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Single-row counterpart of GetRecordLike inside the caller's transaction. String values are
    ''' matched with LIKE and others with equality, and the first row returned, or Nothing, is the
    ''' result.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                          As clsDrBoningEntry

        Dim drDataRow As clsDrBoningEntry = Nothing

        Try
            Dim strSelectStatement As String
            Dim aliParameterList As New List(Of String)
            Dim scParameter As SqlParameter


            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                 "FROM [BoningEntry]"
            For Each scParameter In aspParams
                If (scParameter.ParameterName.StartsWith("@")) Then
                    ' A value of Nothing or DBNull is not a String, so such a parameter takes the
                    ' equality branch.
                    If (TypeOf scParameter.Value Is String) Then
                        aliParameterList.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParameter.ParameterName)
                    Else
                        aliParameterList.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
            Next
            If (aliParameterList.Count > 0) Then
                strSelectStatement &= " WHERE " & Join(aliParameterList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtDataTable As New clsDtBoningEntry()

                        sdaAdapter.Fill(dtDataTable)

                        If (dtDataTable.Rows.Count > 0) Then
                            drDataRow = dtDataTable.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetDataRow: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Transaction-bound lookup by fldBoningEntryID that returns that row, or Nothing when the id
    ''' is absent.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBoningEntryID As Int64) As clsDrBoningEntry

        Dim drDataRow As clsDrBoningEntry = Nothing


        Try
            Dim strSelectStatement As String

            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry] " & _
                                    "WHERE [fldBoningEntryID] = @fldBoningEntryID"

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtDataTable As New clsDtBoningEntry()

                        ' Fill on a table rather than a data set needs no source-table name; the
                        ' selected columns land in the typed table's columns of the same names.
                        sdaAdapter.Fill(dtDataTable)

                        If (dtDataTable.Rows.Count > 0) Then
                            drDataRow = dtDataTable.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetDataRow: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

        Return drDataRow

    End Function


    '
    'GetDataTable()
    '
    'The next several functions retrieve DATA TABLES from the BoningEntry table in the database.
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtBoningEntry

        ' Returns every row of BoningEntry as a typed table, read inside the caller's transaction.
        Try
            Dim strSelectStatement As String

            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry]"
            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Unlike in the GetDataRow methods, the table is not in a Using block, because
                    ' it is the result and the caller owns it.
                    Dim dtDataTable As New clsDtBoningEntry()

                    sdaAdapter.Fill(dtDataTable)

                    ' An empty table, not Nothing, comes back when BoningEntry has no rows.
                    Return dtDataTable

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetDataTable: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

    End Function

    ''' <summary>
    ''' Whole-table read inside the caller's transaction, sorted by strOrderBy once it passes
    ''' validation. For "[fldOperatorCode], [fldBoningEntryDate] DESC" the statement ends "FROM
    ''' [BoningEntry] ORDER BY [fldOperatorCode], [fldBoningEntryDate] DESC".
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtBoningEntry

        Try
            Dim strSelectStatement As String

            If (Not IsSafeOrderBy(strOrderBy)) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry] ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dtDataTable As New clsDtBoningEntry()

                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetDataTable: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

    End Function

    ''' <summary>
    ''' Typed table of all rows matching every parameter by equality, read inside the caller's
    ''' transaction; an empty parameter array gives the whole table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtBoningEntry

        Try
            Dim strSelectStatement As String
            Dim aliParameterList As New List(Of String)
            Dim scParameter As SqlParameter


            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry]"
            For Each scParameter In aspParams
                If (scParameter.ParameterName.StartsWith("@")) Then
                    aliParameterList.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
            Next

            If (aliParameterList.Count > 0) Then
                strSelectStatement &= " WHERE " & Join(aliParameterList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dtDataTable As New clsDtBoningEntry()

                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetDataTable: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

    End Function

    ''' <summary>
    ''' Equality-filtered, sorted read. The WHERE text is built before the sort check, so when both
    ''' a parameter name and strOrderBy are bad, the parameter error is the one reported; in either
    ''' case no SQL has been sent.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtBoningEntry

        Try
            Dim strSelectStatement As String
            Dim aliParameterList As New List(Of String)
            Dim scParameter As SqlParameter


            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry]"
            For Each scParameter In aspParams
                If (scParameter.ParameterName.StartsWith("@")) Then
                    aliParameterList.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
            Next

            If (aliParameterList.Count > 0) Then
                strSelectStatement &= " WHERE " & Join(aliParameterList.ToArray, " AND ")
            End If

            ' The check still runs before the statement reaches the server, because the sort text
            ' is spliced in as raw SQL.
            If (Not IsSafeOrderBy(strOrderBy)) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' ORDER BY must follow WHERE, so it is appended last. For parameter @fldOperatorCode
            ' and sort "[fldBoningEntryDate]", the tail reads " WHERE [fldOperatorCode] =
            ' @fldOperatorCode ORDER BY [fldBoningEntryDate]".
            strSelectStatement &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dtDataTable As New clsDtBoningEntry()

                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetDataTable: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

    End Function

    ''' <summary>
    ''' Table counterpart of GetDataRowLike: it returns every row matching the mixed LIKE and
    ''' equality terms, not only the first.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtBoningEntry

        Try
            Dim strSelectStatement As String
            Dim aliParameterList As New List(Of String)
            Dim scParameter As SqlParameter


            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry]"
            For Each scParameter In aspParams
                If (scParameter.ParameterName.StartsWith("@")) Then
                    ' A string value with no wildcard still goes through LIKE, so a literal % or _
                    ' in the value acts as a wildcard.
                    If (TypeOf scParameter.Value Is String) Then
                        aliParameterList.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParameter.ParameterName)
                    Else
                        aliParameterList.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
            Next

            If (aliParameterList.Count > 0) Then
                strSelectStatement &= " WHERE " & Join(aliParameterList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dtDataTable As New clsDtBoningEntry()

                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetDataTable: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE-aware WHERE of GetDataTableLike with the validated ORDER BY of
    ''' GetDataTableSort, built in that order.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtBoningEntry

        Try
            Dim strSelectStatement As String
            Dim aliParameterList As New List(Of String)
            Dim scParameter As SqlParameter


            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry]"
            For Each scParameter In aspParams
                If (scParameter.ParameterName.StartsWith("@")) Then
                    If (TypeOf scParameter.Value Is String) Then
                        aliParameterList.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParameter.ParameterName)
                    Else
                        aliParameterList.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
            Next

            If (aliParameterList.Count > 0) Then
                strSelectStatement &= " WHERE " & Join(aliParameterList.ToArray, " AND ")
            End If

            If (Not IsSafeOrderBy(strOrderBy)) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' For a string @fldOperatorCode of "AB%" and the sort "[fldBoningEntryWeight] DESC",
            ' the tail reads " WHERE [fldOperatorCode] LIKE @fldOperatorCode ORDER BY
            ' [fldBoningEntryWeight] DESC".
            strSelectStatement &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dtDataTable As New clsDtBoningEntry()

                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw (New ApplicationException("clsDbBoningEntry.GetDataTable: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

    End Function


    ''' <summary>
    ''' Transaction-bound lookup by id that returns a typed table rather than a single row, so an
    ''' absent id gives an empty table instead of Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBoningEntryID As Int64) As clsDtBoningEntry

        Try
            Dim strSelectStatement As String

            strSelectStatement = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                                    "FROM [BoningEntry] " & _
                                    "WHERE [fldBoningEntryID] = @fldBoningEntryID"

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim dtDataTable As New clsDtBoningEntry()

                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable

                End Using

            End Using

        Catch mExcept As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            ' All the table-returning methods use this same message prefix; the InnerException
            ' carries the specific SQL error.
            Throw (New ApplicationException("clsDbBoningEntry.GetDataTable: Error " & _
                                            "retrieving data from table ""BoningEntry"": " & excError.Message, _
                                            excError))

        End Try

    End Function

End Class

' Reads rows of table [Size] into the typed containers clsDsSize, clsDtSize and clsDrSize, either
' the whole table, the rows for one lngfldSizeID, or rows matched by caller-supplied SqlParameter
' objects. Each method builds a SELECT of the four columns and adds a WHERE clause, either from
' the key or from the parameter names. Some methods append an ORDER BY that CheckSizeOrderBy has
' vetted. The command then runs through a SqlDataAdapter with a 30-second timeout. The "Like"
' variants compare string-valued parameters with LIKE instead of "=", and the GetDataRow variants
' keep only the first row filled, or return Nothing when there is none. Methods taking
' stTransaction run inside the caller's transaction, and every other exception except
' ThreadAbortException comes back as an ApplicationException that names the table and carries the
' original as its inner exception.
Partial Friend NotInheritable Class clsDbSize

    '---------------------------------------------------------------------
    Private Shared Function CheckSizeOrderBy(strOrderBy As String) As String
        ' Accept only columns of table [Size], each with an optional ASC or DESC

        Dim astrColumns() As String = {"fldSizeID", "fldSizeDescription", "fldSizeActive", "fldSizeValue"}

        ' If(strOrderBy, "") turns Nothing into "", and splitting "" gives one empty term whose
        ' zero words fail the check below. So a Nothing, empty or all-blank order throws instead
        ' of producing "ORDER BY " with nothing after it. A trailing comma, as in "fldSizeID,",
        ' likewise leaves an empty last term and throws.
        For Each strTerm As String In If(strOrderBy, "").Split(","c)
            ' Spaces and tabs both separate words and empty entries are dropped, so " fldSizeValue
            ' DESC" yields exactly two words however the caller spaced it.
            Dim astrWords() As String = strTerm.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' A term passes only as a bare column name or as a column name followed by ASC or DESC
            ' in any letter case. Three or more words, such as "fldSizeValue DESC X", fail here
            ' before the column is even looked at.
            Dim blnValid As Boolean = astrWords.Length = 1 OrElse
                (astrWords.Length = 2 AndAlso (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse
                                               String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)))
            If blnValid Then
                ' Square brackets are stripped before the lookup, so "[fldSizeID]" and "fldSizeID"
                ' are both accepted, and the name match ignores case.
                Dim strColumn As String = astrWords(0).TrimStart("["c).TrimEnd("]"c)
                blnValid = astrColumns.Any(Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            End If
            ' Worked example: "fldSizeValue DESC, [fldSizeID]" splits into "fldSizeValue DESC"
            ' (two words, DESC, known column) and " [fldSizeID]" (one word, known column once the
            ' brackets are removed), so both pass. "fldSizeWidth" would throw here, and the
            ' message repeats the whole order string.
            If Not blnValid Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The caller's text is returned unchanged rather than rebuilt from the parsed words, so
        ' the SQL keeps the exact spacing, brackets and case that were passed in.
        Return strOrderBy
    End Function
    '---------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(strOrderBy As String,
                                          scConnection As SqlClient.SqlConnection,
                                          lngfldSizeID As Long) As clsDsSize
        ' Return clsDsSize dataset from table [Size]

        Try

            ' CheckSizeOrderBy runs while this string is built, inside the Try, so an invalid
            ' order is wrapped by the generic catch below into a message like
            ' "clsDbSize.GetDataSet: Error retrieving data from table "Size": Invalid sort order:
            ' ...". The ORDER BY follows the WHERE, as SQL requires.
            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size] " &
            "WHERE " &
                "[fldSizeID] = @fldSizeID " &
            "ORDER BY " & CheckSizeOrderBy(strOrderBy)

            ' This command is created without a transaction, so it runs on the connection alone.
            ' This method, GetRecord and GetRecordLike are the reads here that take no
            ' stTransaction.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds and matches the limit every query in this class uses;
                ' a read that takes longer fails and is wrapped by the catch below.
                cmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so @fldSizeID is sent as bigint.
                cmCommand.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' The function name doubles as the result variable. The new clsDsSize must
                    ' exist before Fill can load rows into it.
                    GetDataSetSort = New clsDsSize()
                    ' Fill loads the rows into the DataSet table named "Size". If the connection
                    ' is closed, Fill opens it and closes it again afterwards; an already open
                    ' connection stays open.
                    daDataAdapter.Fill(GetDataSetSort, "Size")
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            ' The original exception is kept as InnerException and its message is copied into the
            ' new text, so callers see both the table name and the underlying SqlClient error.
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function
    '---------------------------------------------------------------------
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection,
                                     lngfldSizeID As Long) As clsDsSize
        ' Return clsDsSize dataset from table [Size]

        Try

            ' Filters on the key alone with no ORDER BY, so the order of any rows returned is left
            ' to the server.
            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size] " &
            "WHERE " &
                "[fldSizeID] = @fldSizeID"

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                ' The key is passed as a parameter, never concatenated into the SQL, so the text
                ' of the statement is the same for every lngfldSizeID.
                cmCommand.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    GetRecord = New clsDsSize()
                    ' When no row has this key the DataSet is still returned, with an empty "Size"
                    ' table, not Nothing.
                    daDataAdapter.Fill(GetRecord, "Size")
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetRecord: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function
    '---------------------------------------------------------------------
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSize
        ' Return clsDsSize dataset from table [Size]

        Try

            ' Collects one condition per parameter; the conditions are joined with AND once the
            ' loop ends.
            Dim lststrWHERE As New List(Of String)

            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size]"

            ' Validate the table parameters and build the SQL WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The parameter names at this point should have leading "@"
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' This check runs inside the Try, so this ApplicationException is caught by
                    ' the generic catch and wrapped again before it reaches the caller.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name is the parameter name with "@" trimmed from both ends and put in
                ' brackets: "@fldSizeActive" becomes "[fldSizeActive] = @fldSizeActive". A
                ' parameter therefore has to be named after a column of [Size].
                lststrWHERE.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With @fldSizeActive and @fldSizeValue this appends " WHERE [fldSizeActive] =
            ' @fldSizeActive AND [fldSizeValue] = @fldSizeValue". With no parameters no WHERE is
            ' added and every row of [Size] is returned.
            If lststrWHERE.Count > 0 Then strSQL &= " WHERE " & Join(lststrWHERE.ToArray, " AND ")

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are added, so the values, types and sizes
                ' set by the caller are what the server receives, under the names already written
                ' into the WHERE clause.
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    GetRecord = New clsDsSize()
                    ' Each call returns a fresh clsDsSize, which may hold zero rows if nothing
                    ' matched.
                    daDataAdapter.Fill(GetRecord, "Size")
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetRecord: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function
    '---------------------------------------------------------------------
    Friend Shared Function GetRecordLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSize
        ' Return clsDsSize dataset from table [Size]

        Try

            ' One condition per parameter is collected here, using LIKE or "=" depending on the
            ' value's type.
            Dim lststrWHERE As New List(Of String)

            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size]"

            ' Validate the table parameters and build the SQL WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The parameter names at this point should have leading "@"
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The test is on the runtime type of Value. A String goes through LIKE, so the
                ' caller supplies any wildcards: "Lar%" matches descriptions starting with "Lar",
                ' while a string with no wildcards matches much like equality. A Boolean, a number
                ' or DBNull.Value takes the "=" branch.
                If TypeOf spParam.Value Is String Then
                    lststrWHERE.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrWHERE.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Example: @fldSizeDescription = "Lar%" and @fldSizeActive = True give " WHERE
            ' [fldSizeDescription] LIKE @fldSizeDescription AND [fldSizeActive] = @fldSizeActive".
            If lststrWHERE.Count > 0 Then strSQL &= " WHERE " & Join(lststrWHERE.ToArray, " AND ")

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                ' The parameters keep the values the caller set, including any "%" or "_"
                ' wildcards in string values, which LIKE interprets.
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    GetRecordLike = New clsDsSize()
                    daDataAdapter.Fill(GetRecordLike, "Size")
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetRecord: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function
    '---------------------------------------------------------------------
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection,
                                      stTransaction As SqlClient.SqlTransaction) As clsDrSize
        ' Return clsDrSize row from table [Size]

        GetDataRow = Nothing

        ' The result was set to Nothing above. A query that fills no rows therefore falls through
        ' the Using blocks and returns Nothing, and callers must test for it.
        Try

            ' There is no WHERE or ORDER BY, so the whole table is read, and which row comes first
            ' is up to the server.
            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size]"

            ' Passing stTransaction enlists the command in the caller's transaction, so it sees
            ' that transaction's uncommitted changes. SqlClient rejects a command on a connection
            ' with a pending local transaction unless that transaction is supplied. Nothing may be
            ' passed when no transaction is open.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' All matching rows are filled into a new clsDtSize, and only the first is
                    ' handed back.
                    Using dtTable As New clsDtSize
                        daDataAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' Returning from inside the Using blocks ends the method at once; the
                            ' blocks still dispose the table, adapter and command on the way out.
                            Return dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetDataRow: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function
    '---------------------------------------------------------------------
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection,
                                      stTransaction As SqlClient.SqlTransaction,
                                      ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSize
        ' Return clsDrSize row from table [Size]

        GetDataRow = Nothing

        ' Returns the first row matching every parameter by equality, or Nothing when none match.
        Try

            Dim lststrWHERE As New List(Of String)

            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size]"

            ' Validate the table parameters and build the SQL WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The parameter names at this point should have leading "@"
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Same naming rule as the other parameter builders: "@fldSizeValue" yields
                ' "[fldSizeValue] = @fldSizeValue".
                lststrWHERE.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters the query has no WHERE, and the method returns whichever row of
            ' the whole table the server sends first.
            If lststrWHERE.Count > 0 Then strSQL &= " WHERE " & Join(lststrWHERE.ToArray, " AND ")

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The parameters are added after the SQL text is complete; their names must match
                ' the placeholders written into the WHERE clause above.
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    Using dtTable As New clsDtSize
                        daDataAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' Only row 0 is returned. If several rows match, for example two rows
                            ' sharing fldSizeValue, the rest are discarded and the choice is not
                            ' fixed by any ORDER BY.
                            Return dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetDataRow: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function

    '---------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(scConnection As SqlClient.SqlConnection,
                                           stTransaction As SqlClient.SqlTransaction,
                                           ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSize
        ' Return clsDrSize row from table [Size]

        GetDataRowLike = Nothing

        ' Like GetDataRow with parameters, except string values are matched with LIKE; the result
        ' is still only the first row filled, or Nothing.
        Try

            Dim lststrWHERE As New List(Of String)

            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size]"

            ' Validate the table parameters and build the SQL WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The parameter names at this point should have leading "@"
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A string value such as "%mm" selects LIKE, so more rows may match than under
                ' "="; the method still keeps only the first.
                If TypeOf spParam.Value Is String Then
                    lststrWHERE.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrWHERE.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' The joined conditions mix LIKE and "=" freely, for example "[fldSizeDescription]
            ' LIKE @fldSizeDescription AND [fldSizeID] = @fldSizeID".
            If lststrWHERE.Count > 0 Then strSQL &= " WHERE " & Join(lststrWHERE.ToArray, " AND ")

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    Using dtTable As New clsDtSize
                        daDataAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' The first filled row is returned, with no ordering to decide which
                            ' of several LIKE matches it is.
                            Return dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetDataRow: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function

    '---------------------------------------------------------------------
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection,
                                      stTransaction As SqlClient.SqlTransaction,
                                      lngfldSizeID As Long) As clsDrSize
        ' Return clsDrSize row from table [Size]

        GetDataRow = Nothing

        ' Fetches the row for one key inside the caller's transaction, returning Nothing when the
        ' key is absent.
        Try

            ' Filtering on fldSizeID narrows the result to the rows with that key; the method
            ' keeps at most the first of them.
            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size] " &
            "WHERE " &
                "[fldSizeID] = @fldSizeID"

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The Long key is sent as a bigint parameter, as in the other key-based reads.
                cmCommand.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    Using dtTable As New clsDtSize
                        daDataAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' When the key exists, its row is returned; otherwise execution falls
                            ' out of the Try and the initial Nothing is the result.
                            Return dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetDataRow: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function
    '---------------------------------------------------------------------
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection,
                                        stTransaction As SqlClient.SqlTransaction) As clsDtSize
        ' Return clsDtSize table from table [Size]

        Try

            ' Reads every row of [Size] unfiltered and unsorted into a new typed table, inside the
            ' caller's transaction.
            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size]"

            ' The transaction is passed for the same reason as in GetDataRow: the command must
            ' join any transaction open on the connection.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    GetDataTable = New clsDtSize()
                    ' Fill(DataTable) loads straight into the typed table rather than into a
                    ' DataSet, so no table name is needed. An empty [Size] yields an empty table,
                    ' not Nothing.
                    daDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function
    '---------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(strOrderBy As String,
                                            scConnection As SqlClient.SqlConnection,
                                            stTransaction As SqlClient.SqlTransaction) As clsDtSize
        ' Return clsDtSize table from table [Size]

        Try

            ' Here the ORDER BY follows FROM directly, because this overload has no filter. The
            ' order text is vetted by CheckSizeOrderBy while the string is built.
            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size] " &
            "ORDER BY " & CheckSizeOrderBy(strOrderBy)

            ' Runs in the caller's transaction like the other stTransaction reads; a Nothing
            ' transaction is allowed when none is open.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    GetDataTableSort = New clsDtSize()
                    ' The rows arrive in the order the vetted ORDER BY requests, e.g.
                    ' "fldSizeValue DESC" puts the largest value first.
                    daDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function

    '---------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection,
                                     ByVal stTransaction As SqlClient.SqlTransaction,
                                     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSize
        ' Return clsDtSize table from table [Size]

        Try

            ' The equality filter is built from the parameters exactly as in GetRecord; the result
            ' is a table instead of a DataSet.
            Dim lststrWHERE As New List(Of String)

            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size]"

            ' Validate the table parameters and build the SQL WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The parameter names at this point should have leading "@"
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each parameter contributes "[column] = @column", with the column taken from its
                ' name minus "@".
                lststrWHERE.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' No parameters means no WHERE, and the full table is returned.
            If lststrWHERE.Count > 0 Then strSQL &= " WHERE " & Join(lststrWHERE.ToArray, " AND ")

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    GetDataTable = New clsDtSize()
                    ' Every matching row is kept, unlike GetDataRow, which keeps only the first.
                    daDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function

    '---------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                         ByVal scConnection As SqlClient.SqlConnection,
                                         ByVal stTransaction As SqlClient.SqlTransaction,
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSize
        ' Return clsDtSize table from table [Size]

        Try

            Dim lststrWHERE As New List(Of String)

            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size]"

            ' Validate the table parameters and build the SQL WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The parameter names at this point should have leading "@"
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lststrWHERE.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' The WHERE has to be in place before the ORDER BY is appended on the next step, or
            ' the SQL would be invalid.
            If lststrWHERE.Count > 0 Then strSQL &= " WHERE " & Join(lststrWHERE.ToArray, " AND ")

            ' The leading space separates ORDER BY from "[Size]" or from the last condition. An
            ' invalid order throws inside the Try and is wrapped like any other failure.
            strSQL &= " ORDER BY " & CheckSizeOrderBy(strOrderBy)

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The parameters are attached only after both clauses are appended; the ORDER BY
                ' text holds no parameters of its own.
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    GetDataTableSort = New clsDtSize()
                    daDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function

    '---------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection,
                                     ByVal stTransaction As SqlClient.SqlTransaction,
                                     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSize
        ' Return clsDtSize table from table [Size]

        Try

            Dim lststrWHERE As New List(Of String)

            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size]"

            ' Validate the table parameters and build the SQL WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The parameter names at this point should have leading "@"
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' As in GetRecordLike, a String value selects LIKE with caller-supplied wildcards,
                ' and any other value, DBNull.Value included, selects "=".
                If TypeOf spParam.Value Is String Then
                    lststrWHERE.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrWHERE.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND, so a row must satisfy every LIKE and every equality
            ' to be returned.
            If lststrWHERE.Count > 0 Then strSQL &= " WHERE " & Join(lststrWHERE.ToArray, " AND ")

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    GetDataTableLike = New clsDtSize()
                    ' Returns all matching rows, in whatever order the server sends them.
                    daDataAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function
    '---------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String,
                                         ByVal scConnection As SqlClient.SqlConnection,
                                         ByVal stTransaction As SqlClient.SqlTransaction,
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSize
        ' Return clsDtSize table from table [Size]

        Try

            Dim lststrWHERE As New List(Of String)

            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size]"

            ' Validate the table parameters and build the SQL WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The parameter names at this point should have leading "@"
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The LIKE-or-"=" choice is made per parameter by the type of its value, as in the
                ' other "Like" methods.
                If TypeOf spParam.Value Is String Then
                    lststrWHERE.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrWHERE.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' The WHERE is completed first so the ORDER BY appended next lands after it.
            If lststrWHERE.Count > 0 Then strSQL &= " WHERE " & Join(lststrWHERE.ToArray, " AND ")

            ' Example: "fldSizeDescription" sorts the LIKE matches by description in ascending
            ' order, because no direction was given.
            strSQL &= " ORDER BY " & CheckSizeOrderBy(strOrderBy)

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    GetDataTableLikeSort = New clsDtSize()
                    daDataAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function
    '---------------------------------------------------------------------
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection,
                                        stTransaction As SqlClient.SqlTransaction,
                                        lngfldSizeID As Long) As clsDtSize
        ' Return clsDtSize table from table [Size]

        Try

            ' The WHERE on fldSizeID gives a table holding the rows with that key, or an empty
            ' table when there are none.
            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size] " &
            "WHERE " &
                "[fldSizeID] = @fldSizeID"

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The key travels as a bigint parameter, so the statement text does not change
                ' with its value.
                cmCommand.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    GetDataTable = New clsDtSize()
                    ' Unlike the key-based GetDataRow, an absent key gives an empty table rather
                    ' than Nothing.
                    daDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function
    '---------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(strOrderBy As String,
                                            scConnection As SqlClient.SqlConnection,
                                            stTransaction As SqlClient.SqlTransaction,
                                            lngfldSizeID As Long) As clsDtSize
        ' Return clsDtSize table from table [Size]

        Try

            ' Combines the key filter with a vetted ORDER BY. Because the filter is on fldSizeID,
            ' the sort only affects the order among rows sharing that key.
            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size] " &
            "WHERE " &
                "[fldSizeID] = @fldSizeID " &
            "ORDER BY " & CheckSizeOrderBy(strOrderBy)

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    GetDataTableSort = New clsDtSize()
                    daDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function
    '---------------------------------------------------------------------
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection,
                                      stTransaction As SqlClient.SqlTransaction) As clsDsSize
        ' Return clsDsSize dataset from table [Size]

        Try

            ' Reads the whole table into a new clsDsSize inside the caller's transaction;
            ' GetRecord offers the same DataSet shape filtered by key.
            Dim strSQL As String = "SELECT " &
                "[fldSizeID], " &
                "[fldSizeDescription], " &
                "[fldSizeActive], " &
                "[fldSizeValue] " &
            "FROM " &
                "[Size]"

            ' The transaction is passed so the read runs within the caller's transaction on this
            ' connection.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    GetDataSet = New clsDsSize()
                    ' The "Size" table name decides which table of clsDsSize receives the rows;
                    ' the other DataSet fills here use the same name.
                    daDataAdapter.Fill(GetDataSet, "Size")
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw ' Pass this cancel thread abort up the stack to allow code to cancel et al.
        Catch excError As Exception
            ' As in the other methods, failures other than ThreadAbortException are wrapped with
            ' the method and table named, and the original is kept as the inner exception.
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data" &
                " from table ""Size"": " & excError.Message, excError)
        End Try

    End Function

End Class

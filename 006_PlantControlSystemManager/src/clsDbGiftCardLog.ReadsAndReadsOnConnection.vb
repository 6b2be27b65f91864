' Reads rows of the GiftCardLog table into typed containers: a clsDtGiftCardLog table, a
' clsDsGiftCardLog data set, or a single clsDrGiftCardLog row. Every method starts from the same
' seven-column SELECT. It may add a WHERE clause, either on GiftCardLogID or built from
' caller-supplied SqlParameters whose names double as column names. It may also add an ORDER BY
' after the sort text is checked against SortListOrBlankPattern, and it runs the query through a
' SqlDataAdapter with a 30-second timeout. All methods except GetDataRow open and close their own
' connection from Connection.PcsConnectionString, while GetDataRow uses a connection owned by the
' caller. Any failure except a thread abort reaches the caller as an ApplicationException that
' carries the original error as its InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbGiftCardLog
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCardLog
        Try
            Dim aspParam As SqlParameter
            Dim aWhereFields As New List(Of String)
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            For Each aspParam In aspParams
                ' The column name is derived by stripping the '@', so a name without it is refused
                ' before any SQL is built. This exception is raised inside the Try, so the Catch
                ' below wraps it, and the caller sees an ApplicationException with this one as its
                ' inner exception.
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' Trim removes '@' from both ends, so "@Operation" becomes [Operation]. That
                    ' text is inserted between brackets as it stands, so it must name a real
                    ' column of GiftCardLog, or the query fails when it runs. A string value goes
                    ' to LIKE, so the caller supplies any wildcards; a value without wildcards
                    ' matches just as an equality test would.
                    aWhereFields.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + aspParam.ParameterName)
                    ' Skips the equality clause below, so a string parameter yields exactly one
                    ' condition instead of two.
                    Continue For
                End If
                aWhereFields.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next

            ' Conditions are joined with AND in the order the parameters were given, so a row must
            ' satisfy all of them.
            If aWhereFields.Count > 0 Then strSelect += " WHERE " + Join(aWhereFields.ToArray, " AND ")

            ' The sort text is appended to the SQL as is, so it is limited to column names, each
            ' with an optional ASC or DESC. "[TimestampUTC] DESC, [Operation]" passes, while
            ' quotes, semicolons, dashes and parentheses are rejected before any connection is
            ' opened.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression.")
            ' Trim(Nothing) returns "" in VB, so a null or blank sort leaves the query unsorted.
            ' The pattern check above has already run, so only validated text reaches the SQL.
            If Trim(strOrderBy) <> "" Then strSelect &= " ORDER BY " & strOrderBy

            ' The connection belongs to this method, and the Using block closes and disposes it
            ' even when Open or Fill throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30
                    ' The same parameter objects that produced the WHERE text are bound here, so
                    ' each placeholder in the SQL gets its value.
                    cmdView.Parameters.AddRange(aspParams)
                    Using daView As New SqlDataAdapter(cmdView)
                        ' The new table is assigned to the function's return variable before Fill,
                        ' and Fill adds one row per matching record. When nothing matches, the
                        ' caller gets an empty table, not Nothing.
                        GetDataTableLikeSort = New clsDtGiftCardLog
                        daView.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Every other failure, including the '@' check, the sort-text check, timeouts and SQL
            ' errors, becomes an ApplicationException whose message is prefixed with the table
            ' name and whose InnerException keeps the original.
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose GiftCardLogID equals the given value as a typed table, which is empty
    ''' when no row matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal guidGiftCardLogID As System.Guid) As clsDtGiftCardLog
        Try
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' The ID is referenced as a parameter placeholder rather than concatenated, so the
            ' Guid value never becomes part of the SQL text.
            strSelect = strSelect + " WHERE [GiftCardLogID] = " + "@GiftCardLogID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value, so a System.Guid is
                    ' sent as uniqueidentifier to match the key column.
                    cmdView.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)

                    Using daView As New SqlDataAdapter(cmdView)
                        GetDataTable = New clsDtGiftCardLog
                        daView.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetDataTable by ID, with an optional sort. The sort only changes the result
    ''' when more than one row carries the ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidGiftCardLogID As System.Guid) As clsDtGiftCardLog
        Try
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            strSelect = strSelect + " WHERE [GiftCardLogID] = " + "@GiftCardLogID"

            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression.")
            ' A null or blank sort adds no ORDER BY, as in GetDataTableLikeSort; any other text
            ' must already have passed the pattern check on the line above.
            If Trim(strOrderBy) <> "" Then strSelect = strSelect & " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30
                    cmdView.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)

                    Using daView As New SqlDataAdapter(cmdView)
                        GetDataTableSort = New clsDtGiftCardLog
                        daView.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the entire table, unfiltered and unsorted, into a new typed data set.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsGiftCardLog
        Try
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30

                    Using daView As New SqlDataAdapter(cmdView)
                        GetDataSet = New clsDsGiftCardLog
                        ' The table-name argument directs the rows into the "GiftCardLog" table of
                        ' the data set; the later data-set methods use the same name.
                        daView.Fill(GetDataSet, "GiftCardLog")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row into a new data set, sorted by strOrderBy when it is not blank. The sort
    ''' text is validated before the connection opens.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsGiftCardLog
        Try
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression.")
            ' A null or blank sort means no ORDER BY clause, so row order is left to the server.
            If Trim(strOrderBy) <> "" Then strSelect = strSelect & " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30

                    Using daView As New SqlDataAdapter(cmdView)
                        GetDataSetSort = New clsDsGiftCardLog
                        daView.Fill(GetDataSetSort, "GiftCardLog")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        Try
            Dim aspParam As SqlParameter
            Dim aWhereFields As New List(Of String)
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                ' The '@' is trimmed to form the bracketed column name, and the original name
                ' stays as the placeholder bound by AddRange below.
                aWhereFields.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next

            ' No parameters means no WHERE clause, so an empty ParamArray returns the whole table.
            If aWhereFields.Count > 0 Then strSelect += " WHERE " + Join(aWhereFields.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30
                    ' Binding the caller's own parameter objects keeps their declared types and
                    ' sizes, if set, for the query.
                    cmdView.Parameters.AddRange(aspParams)
                    Using daView As New SqlDataAdapter(cmdView)
                        GetDataSet = New clsDsGiftCardLog
                        daView.Fill(GetDataSet, "GiftCardLog")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filters from the parameters, followed by a sort. Unlike GetDataSetSort without
    ''' parameters, this one always appends an ORDER BY clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        Try
            Dim aspParam As SqlParameter
            Dim aWhereFields As New List(Of String)
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                aWhereFields.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next

            If aWhereFields.Count > 0 Then strSelect += " WHERE " + Join(aWhereFields.ToArray, " AND ")

            ' The check runs after the WHERE clause is built but still before the connection
            ' opens, so a rejected sort costs no round trip to the server.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression.")
            ' ORDER BY is appended unconditionally, and the validated text passes through
            ' OrderByTerm first. What the clause contains for a null or blank sort is therefore
            ' decided by OrderByTerm, not by a blank test here.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30
                    cmdView.Parameters.AddRange(aspParams)
                    Using daView As New SqlDataAdapter(cmdView)
                        GetDataSetSort = New clsDsGiftCardLog
                        daView.Fill(GetDataSetSort, "GiftCardLog")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters with LIKE for string values and = for others, as GetDataTableLikeSort does, but
    ''' returns a data set and applies no sort.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        Try
            Dim aspParam As SqlParameter
            Dim aWhereFields As New List(Of String)
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' A string parameter such as @Operation = "%Deduct%" becomes "[Operation] LIKE
                    ' @Operation", which matches any Operation containing "Deduct".
                    aWhereFields.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + aspParam.ParameterName)
                    Continue For
                End If
                aWhereFields.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next

            ' Conditions are combined with AND, so adding a parameter can only narrow the result.
            If aWhereFields.Count > 0 Then strSelect += " WHERE " + Join(aWhereFields.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30
                    cmdView.Parameters.AddRange(aspParams)
                    Using daView As New SqlDataAdapter(cmdView)
                        GetDataSetLike = New clsDsGiftCardLog
                        daView.Fill(GetDataSetLike, "GiftCardLog")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equality filtering as in GetDataSetLike, with a sort that, as in the parameter
    ''' version of GetDataSetSort, always adds an ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        Try
            Dim aspParam As SqlParameter
            Dim aWhereFields As New List(Of String)
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    aWhereFields.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + aspParam.ParameterName)
                    Continue For
                End If
                aWhereFields.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next

            If aWhereFields.Count > 0 Then strSelect += " WHERE " + Join(aWhereFields.ToArray, " AND ")

            ' Checking the sort text before the connection is opened means an invalid sort fails
            ' without touching the database; the Catch still wraps it in an ApplicationException.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression.")
            ' The clause is always appended, with OrderByTerm producing the term from the
            ' validated text.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30
                    cmdView.Parameters.AddRange(aspParams)
                    Using daView As New SqlDataAdapter(cmdView)
                        GetDataSetLikeSort = New clsDsGiftCardLog
                        daView.Fill(GetDataSetLikeSort, "GiftCardLog")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same ID lookup as GetDataTable by ID, but the rows go into the "GiftCardLog" table of a new
    ''' typed data set.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal guidGiftCardLogID As System.Guid) As clsDsGiftCardLog
        Try
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' Equality on GiftCardLogID only; the result holds every row with that ID, which may
            ' be none.
            strSelect = strSelect + " WHERE [GiftCardLogID] = " + "@GiftCardLogID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30
                    cmdView.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)

                    Using daView As New SqlDataAdapter(cmdView)
                        GetDataSet = New clsDsGiftCardLog
                        daView.Fill(GetDataSet, "GiftCardLog")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' ID lookup into a data set, with an ORDER BY that is always appended.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidGiftCardLogID As System.Guid) As clsDsGiftCardLog
        Try
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            strSelect = strSelect + " WHERE [GiftCardLogID] = " + "@GiftCardLogID"

            ' A null sort skips the pattern check, and what happens to it is then left to
            ' OrderByTerm on the next line.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression.")
            ' Unlike GetDataTableSort, this appends ORDER BY even for a blank sort and relies on
            ' OrderByTerm for the term.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30
                    cmdView.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)

                    Using daView As New SqlDataAdapter(cmdView)
                        GetDataSetSort = New clsDsGiftCardLog
                        daView.Fill(GetDataSetSort, "GiftCardLog")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet by ID. A missing ID gives a data set whose GiftCardLog
    ''' table has zero rows, not Nothing, so callers test the row count.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal guidGiftCardLogID As System.Guid) As clsDsGiftCardLog
        Try
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            strSelect = strSelect + " WHERE [GiftCardLogID] = " + "@GiftCardLogID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30
                    ' The Guid is bound by value, so the command text stays the same for every ID.
                    cmdView.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)

                    Using daView As New SqlDataAdapter(cmdView)
                        GetRecord = New clsDsGiftCardLog
                        daView.Fill(GetRecord, "GiftCardLog")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetRecord: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter built from the parameters, returned as a data set. Every matching row is
    ''' returned, not just one, and with no parameters that means the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        Try
            Dim aspParam As SqlParameter
            Dim aWhereFields As New List(Of String)
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                ' Each parameter contributes "[Name] = @Name"; string values are compared exactly
                ' here, with no wildcards.
                aWhereFields.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next

            If aWhereFields.Count > 0 Then strSelect += " WHERE " + Join(aWhereFields.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30
                    cmdView.Parameters.AddRange(aspParams)
                    Using daView As New SqlDataAdapter(cmdView)
                        GetRecord = New clsDsGiftCardLog
                        daView.Fill(GetRecord, "GiftCardLog")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetRecord: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The LIKE-or-equality form of GetRecord: string values become LIKE patterns, and other values
    ''' are matched with =.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        Try
            Dim aspParam As SqlParameter
            Dim aWhereFields As New List(Of String)
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' Only the runtime type of Value decides LIKE versus =. A number passed as a
                    ' string such as "5" is therefore compared with LIKE.
                    aWhereFields.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + aspParam.ParameterName)
                    Continue For
                End If
                aWhereFields.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + aspParam.ParameterName)
            Next

            ' A match needs every condition to hold, whatever mix of LIKE and = clauses was built.
            If aWhereFields.Count > 0 Then strSelect += " WHERE " + Join(aWhereFields.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdView As New SqlCommand(strSelect, scConnection)
                    cmdView.CommandTimeout = 30
                    cmdView.Parameters.AddRange(aspParams)
                    Using daView As New SqlDataAdapter(cmdView)
                        GetRecordLike = New clsDsGiftCardLog
                        daView.Fill(GetRecordLike, "GiftCardLog")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetRecord: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs on a connection the caller supplies and returns the first row read, or Nothing when the
    ''' table is empty. The connection is neither opened nor disposed here, so it stays owned by the
    ''' caller.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrGiftCardLog
        ' Nothing is the result unless a row is found below, so an empty table and a failed
        ' cast-free read both end as Nothing.
        GetDataRow = Nothing

        Try
            Dim strSelect As String

            strSelect = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            ' No Open call is made: SqlDataAdapter.Fill opens a closed connection and closes it
            ' again afterwards, and leaves an already open one open.
            Using cmdView As New SqlCommand(strSelect, scConnection)
                cmdView.CommandTimeout = 30
                Using daView As New SqlDataAdapter(cmdView)
                    Using dtView As New clsDtGiftCardLog
                        ' The whole table is read, because the query has no WHERE clause, even
                        ' though only one row is kept.
                        daView.Fill(dtView)
                        ' No ORDER BY is sent, so which row comes first is up to the server. The
                        ' row is cast to the typed row class before it is returned.
                        If dtView.Rows.Count > 0 Then GetDataRow = CType(dtView.Rows(0), clsDrGiftCardLog)
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors are wrapped with the same table-name prefix as the other reads; the caller's
            ' connection is left as it was.
            Throw New ApplicationException("clsDbGiftCardLog.GetDataRow: Error retrieving data from table ""GiftCardLog"": " + ex.Message, ex)
        End Try
    End Function

End Class

' Reads rows of the SystemIssuesState table into typed containers: a whole dataset, a single
' table, or just the first matching row. Every method builds a SELECT of the same three columns
' and narrows it in one of two ways: a WHERE built from the caller's SqlParameter objects, with
' each column named after its parameter minus the '@', or a fixed WHERE on the ID column. Sort
' variants append an ORDER BY only after CheckOrderByClause accepts the caller's text. Dataset and
' record methods run on a bare connection, while table and row methods also take a transaction
' that the command joins. Each method fills through an SqlDataAdapter and wraps any failure except
' a thread abort in an ApplicationException.
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbSystemIssuesState

    ''' <summary>
    ''' Guards the one piece of caller text that is pasted into SQL rather than passed as a
    ''' parameter, because ORDER BY cannot take a parameter for a column name. The text is returned
    ''' unchanged when accepted, so callers can concatenate the result directly.
    ''' </summary>
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' Accepts a comma-separated list of column names, each optionally in brackets, optionally
        ' dotted such as dbo.col, and optionally followed by ASC or DESC in any case. For example,
        ' "fldSystemIssuesStateDescription desc, [fldSystemIssuesStateID]" passes, while
        ' "fldSystemIssuesStateID + 1" fails on the '+'. Nothing is tested first by OrElse, so
        ' Regex.IsMatch never receives a null. An empty or all-blank string fails because at least
        ' one word character is required.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
            ' Every caller reaches this check inside its own Try, so the ArgumentException reaches
            ' them as the inner exception of the wrapping ApplicationException.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Returns a new clsDsSystemIssuesState whose SystemIssuesState table holds every row that
    ''' matches all the given parameters. A string value is matched with LIKE and any other value
    ''' with equality. Passing no parameters omits the WHERE, so the whole table is read.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsSystemIssuesState

        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState]"

            ' Create clause
            For Each spParam As SqlParameter In aspParams
                ' The column name is derived from the parameter name, so a name without '@' could
                ' not double as the SQL variable. The ApplicationException thrown here is caught
                ' below and wrapped a second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a value whose runtime type is String takes the LIKE branch. Wildcards in it
                ' such as % and _ therefore act as patterns: "@fldSystemIssuesStateDescription"
                ' holding "Stop%" matches every description starting with "Stop". DBNull takes the
                ' = branch, and under SQL Server's default ANSI_NULLS a comparison with NULL
                ' matches no row.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips '@' from both ends of the name, and the rest is placed inside
                    ' brackets as the column. For example, "@fldSystemIssuesStateActive" becomes
                    ' "[fldSystemIssuesStateActive] = @fldSystemIssuesStateActive" in the else
                    ' branch.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add Where
            If astrWhere.Count > 0 Then
                ' Conditions are ANDed, so two parameters give "WHERE [a] = @a AND [b] LIKE @b",
                ' and a row must satisfy both.
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' The command is not given a transaction. If the connection is closed,
            ' SqlDataAdapter.Fill opens it for the call and closes it again afterwards.
            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                ' The command timeout is 30 seconds. A timeout surfaces as a SqlException and is
                ' wrapped by the general handler.
                scSelect.CommandTimeout = 30
                ' The caller's own parameter objects are attached, and their names must match the
                ' @names written into the WHERE text above. SqlClient lets a parameter sit in only
                ' one command's collection at a time.
                scSelect.Parameters.AddRange(aspParams)

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    GetDataSetLike = New clsDsSystemIssuesState
                    ' Rows go into the dataset table named SystemIssuesState. If the dataset has
                    ' no table of that name, the adapter adds one.
                    sdaSystemIssuesStates.Fill(GetDataSetLike, "SystemIssuesState")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched so that it is not wrapped by the general
            ' handler below.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with a table label and the original text, and the
            ' original exception is kept as InnerException so the SqlException details stay
            ' reachable.
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Behaves like GetDataSetLike, with string values matched by LIKE, but also orders the result
    ''' by the caller's checked sort expression. The sort text comes first so that the ParamArray
    ''' can stay last.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsSystemIssuesState

        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState]"

            ' Create clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add Where
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' The ORDER BY is appended after the WHERE, matching SQL clause order. An invalid or
            ' null sort text throws before any command is created.
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddRange(aspParams)

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    GetDataSetLikeSort = New clsDsSystemIssuesState
                    sdaSystemIssuesStates.Fill(GetDataSetLikeSort, "SystemIssuesState")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fetches rows by ID into a new dataset. The ID is sent as a parameter, and no match leaves
    ''' the table empty rather than throwing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldSystemIssuesStateID As Long) As clsDsSystemIssuesState

        Try
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                scSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so the ID is sent as a
                ' bigint.
                scSelect.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    GetDataSet = New clsDsSystemIssuesState
                    sdaSystemIssuesStates.Fill(GetDataSet, "SystemIssuesState")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same ID lookup as GetDataSet with an ORDER BY added. The sort text is validated while the
    ''' SQL string is built, so a bad expression fails before any round trip to the database.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldSystemIssuesStateID As Long) As clsDsSystemIssuesState

        Try
            ' The checked sort text is concatenated straight after the fixed WHERE, giving "...
            ' WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID ORDER BY <sort>".
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID ORDER BY " & CheckOrderByClause(strOrderBy)

            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    GetDataSetSort = New clsDsSystemIssuesState
                    sdaSystemIssuesStates.Fill(GetDataSetSort, "SystemIssuesState")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(connection, ID) and returns a dataset, not a single row.
    ''' Only the label in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldSystemIssuesStateID As Long) As clsDsSystemIssuesState

        Try
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    GetRecord = New clsDsSystemIssuesState
                    sdaSystemIssuesStates.Fill(GetRecord, "SystemIssuesState")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetRecord: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Unlike the Like variants, every parameter is compared with equality, even a string one. A
    ''' value of "Stop%" therefore matches only the literal text "Stop%".
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsSystemIssuesState

        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState]"

            ' Create clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only: the column comes from the trimmed parameter name and the
                ' parameter supplies the value.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add Where
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddRange(aspParams)

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    GetRecord = New clsDsSystemIssuesState
                    sdaSystemIssuesStates.Fill(GetRecord, "SystemIssuesState")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetRecord: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a dataset. A string parameter is matched with LIKE and any other value with
    ''' equality, the same clause-building as GetDataSetLike.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsSystemIssuesState

        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState]"

            ' Create clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' A string value becomes a LIKE pattern, so the caller controls wildcard
                    ' matching through the value itself.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add Where
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddRange(aspParams)

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    GetRecordLike = New clsDsSystemIssuesState
                    sdaSystemIssuesStates.Fill(GetRecordLike, "SystemIssuesState")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetRecord: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Reads the whole table inside the given transaction and returns only its first row, or
    ''' Nothing when the table is empty. No ORDER BY is given, so which row comes first is left to
    ''' the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDrSystemIssuesState

        ' Setting the result to Nothing up front gives the no-rows case a defined return value
        ' when the If below does not fire.
        GetDataRow = Nothing

        Try
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState]"

            ' The transaction must belong to this connection. SqlClient also rejects a command
            ' that has no transaction on a connection with a pending local one.
            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scSelect.CommandTimeout = 30

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    Using dtSystemIssuesState As New clsDtSystemIssuesState
                        sdaSystemIssuesStates.Fill(dtSystemIssuesState)
                        ' The cast relies on clsDtSystemIssuesState producing rows of type
                        ' clsDrSystemIssuesState. A mismatch raises InvalidCastException, which
                        ' the handler below wraps.
                        If dtSystemIssuesState.Rows.Count > 0 Then GetDataRow = DirectCast(dtSystemIssuesState.Rows(0), clsDrSystemIssuesState)
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataRow: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters by equality on every parameter inside the transaction and returns the first matching
    ''' row or Nothing. With no parameters it behaves like the two-argument GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDrSystemIssuesState

        GetDataRow = Nothing
        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState]"
            ' Create clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strings are compared with = here too, unlike GetDataRowLike. Each column name is
                ' the parameter name with its '@' characters trimmed.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add Where
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' The transaction is passed in with the command so that the read sees rows written
            ' earlier in the same uncommitted transaction.
            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddRange(aspParams)

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    Using dtSystemIssuesState As New clsDtSystemIssuesState
                        sdaSystemIssuesStates.Fill(dtSystemIssuesState)
                        If dtSystemIssuesState.Rows.Count > 0 Then GetDataRow = DirectCast(dtSystemIssuesState.Rows(0), clsDrSystemIssuesState)
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataRow: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The transactional counterpart of GetRecordLike, but it keeps only the first row. A string
    ''' parameter becomes a LIKE pattern, so "%" alone matches any non-null value and the first such
    ''' row is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDrSystemIssuesState

        GetDataRowLike = Nothing
        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState]"

            ' Create clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' LIKE is chosen from the value's runtime type, not from the column, so a number
                ' sent as a string would also be compared with LIKE.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add Where
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddRange(aspParams)

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    Using dtSystemIssuesState As New clsDtSystemIssuesState
                        sdaSystemIssuesStates.Fill(dtSystemIssuesState)
                        ' Only row 0 is kept. Any further rows matched by the pattern are read
                        ' from the server and then discarded.
                        If dtSystemIssuesState.Rows.Count > 0 Then GetDataRowLike = DirectCast(dtSystemIssuesState.Rows(0), clsDrSystemIssuesState)
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataRow: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Looks up by ID within the transaction. When the ID is not present, the result stays Nothing
    ''' rather than an exception being raised.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldSystemIssuesStateID As Long) As clsDrSystemIssuesState

        GetDataRow = Nothing

        Try
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                ' The ID travels as a bigint parameter, so it never forms part of the SQL text.
                scSelect.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    Using dtSystemIssuesState As New clsDtSystemIssuesState
                        sdaSystemIssuesStates.Fill(dtSystemIssuesState)
                        If dtSystemIssuesState.Rows.Count > 0 Then GetDataRow = DirectCast(dtSystemIssuesState.Rows(0), clsDrSystemIssuesState)
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataRow: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns every row of the table in a new clsDtSystemIssuesState, read inside the given
    ''' transaction. The table is returned directly rather than inside a dataset.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDtSystemIssuesState

        Try
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState]"

            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scSelect.CommandTimeout = 30

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    GetDataTable = New clsDtSystemIssuesState
                    ' This Fill overload takes a DataTable, so no source-table name is needed.
                    sdaSystemIssuesStates.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads the whole table within the transaction, ordered by the caller's checked sort text. The
    ''' sort text precedes the connection so the signature matches the other Sort variants.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDtSystemIssuesState

        Try
            ' CheckOrderByClause runs as part of building this string, inside the Try, so a
            ' rejected sort is reported as a wrapped ApplicationException.
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState] ORDER BY " & CheckOrderByClause(strOrderBy)

            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scSelect.CommandTimeout = 30

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    GetDataTableSort = New clsDtSystemIssuesState
                    sdaSystemIssuesStates.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters the table by equality on every given parameter within the transaction. Passing none
    ''' returns all rows, the same as the two-argument GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDtSystemIssuesState

        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState]"

            ' Create clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality is used regardless of the value's type, so a string holding % is
                ' matched literally.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add Where
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddRange(aspParams)

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    GetDataTable = New clsDtSystemIssuesState
                    sdaSystemIssuesStates.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the equality filter with the checked ORDER BY inside the transaction. The WHERE
    ''' text is built before the sort text is validated, but both are built before the command
    ''' exists.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDtSystemIssuesState

        Try
            Dim astrWhere As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive]" & _
                " FROM [SystemIssuesState]"

            ' Create clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add Where
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' This is appended last so that the ORDER BY follows any WHERE. If the sort text is
            ' rejected, no command is created.
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using scSelect As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddRange(aspParams)

                Using sdaSystemIssuesStates As New System.Data.SqlClient.SqlDataAdapter(scSelect)
                    GetDataTableSort = New clsDtSystemIssuesState
                    ' The new table is assigned to the function result before Fill, but if Fill
                    ' throws, the handler rethrows, so no partly filled table reaches the caller.
                    sdaSystemIssuesStates.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try

    End Function

End Class

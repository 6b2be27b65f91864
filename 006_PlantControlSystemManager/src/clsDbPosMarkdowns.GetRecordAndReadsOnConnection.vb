' Reads rows of the PosMarkdowns table into typed data sets, data tables or a single typed data
' row. Every method selects the same five columns. Some append a WHERE clause built from the
' caller's parameters, where each parameter's name without its '@' is used as the column name, and
' some append ORDER BY followed by the text OrderByTerm returns for the caller's order string. A
' SqlDataAdapter then fills the result. GetRecord and GetRecordLike open and dispose their own
' connection, while the other methods run on a connection the caller owns. Failures other than a
' thread abort come back as an ApplicationException that carries the original error as its inner
' exception.
Partial Friend NotInheritable Class clsDbPosMarkdowns

#Region "Select Methods"
    ''' <summary>
    ''' Opens its own connection and returns a new clsDsPosMarkdowns whose PosMarkdowns table holds
    ''' the rows matching every parameter by equality. With no parameters the WHERE clause is left
    ''' out and the whole table is read.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosMarkdowns
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhere As New List(Of String)

            ' This column list is repeated in every method of this partial class and has to match
            ' the columns of clsDtPosMarkdowns. A column change therefore has to be made in each
            ' copy.
            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns]"

            ' Add filters and params
            For Each spParam In aspParams
                ' Check for valid parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The check runs inside the Try, so this exception is caught below and wrapped
                    ' again. The caller sees an ApplicationException whose inner exception holds
                    ' this message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to where clause
                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
            Next

            ' Add WHERE clause to SQL
            If lstrWhere.Count > 0 Then
                ' Parameters @POSMarkdownType and @POSMarkdownEnabled give " WHERE
                ' [POSMarkdownType] = @POSMarkdownType AND [POSMarkdownEnabled] =
                ' @POSMarkdownEnabled". Each column name comes from its parameter's name, so a
                ' misspelled name fails at the server as an invalid column.
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' The connection string is read from modGlobals for each call. The Using block
            ' disposes the connection even when Fill throws.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' The caller's SqlParameter objects are attached directly to this command. An
                ' ADO.NET parameter can sit in only one parameter collection, so each call needs
                ' parameter objects that are not already held by another command.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    '## Set Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Params
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' A fresh data set is created for each call, so the caller never receives
                        ' rows left over from an earlier call.
                        GetRecord = New clsDsPosMarkdowns
                        ' The second argument names the destination table. Under the adapter's
                        ' default schema handling, a name that does not match a table in
                        ' clsDsPosMarkdowns makes Fill add a new untyped table instead of filling
                        ' the typed one.
                        daAdapter.Fill(GetRecord, "PosMarkdowns") '<<< EDIT IF DATA TABLE NAME IS CHANGED >>>
                    End Using
                End Using
                ' The connection is closed explicitly here, and the Using block then disposes it
                ' as well.
                scConnection.Close()
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            ' This clause comes before the general Exception clause, so a thread abort is rethrown
            ' unchanged and is not turned into an ApplicationException.
            Throw
        Catch exc As Exception
            ' The original exception is kept as the inner exception. Its message is appended, so
            ' SQL errors and timeouts past the 30-second CommandTimeout stay readable.
            Throw New ApplicationException("clsDbPosMarkdowns.GetRecord: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetRecord, except that each parameter whose value is a String is compared with
    ''' LIKE, so the caller puts any wildcards in the value. Parameters with other value types still
    ''' compare with equality.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosMarkdowns
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns]"

            ' Add filters and params
            For Each spParam In aspParams
                ' Check for valid parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to where clause
                If TypeOf spParam.Value Is String Then
                    ' A parameter @POSMarkdownName with value "10%" gives "[POSMarkdownName] LIKE
                    ' @POSMarkdownName" and matches names starting with "10". A value with no % or
                    ' _ matches only the same text.
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, booleans and DBNull.Value are not String, so they use "=". Under
                    ' ANSI_NULLS an "=" against a DBNull parameter matches no rows.
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to SQL
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' The connection is owned by this call, like in GetRecord, so it is opened and
            ' disposed here.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    '## Set Timeout
                    scCommand.CommandTimeout = 30

                    ' Add Params
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsPosMarkdowns
                        daAdapter.Fill(GetRecordLike, "PosMarkdowns") '<<< EDIT IF DATA TABLE NAME IS CHANGED >>>
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' The message text is shared with GetRecord, so this error text alone does not tell
            ' which of the two methods failed.
            Throw New ApplicationException("clsDbPosMarkdowns.GetRecord: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the whole table as a typed row, or Nothing when the table is empty.
    ''' With no ORDER BY, which row comes first depends on the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDbPosMarkdowns.clsDrPosMarkdowns
        GetDataRow = Nothing
        Try
            Dim strSQL As String

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns]"

            ' The caller's connection is used as given. SqlDataAdapter.Fill opens it if it is
            ' closed and closes it again afterwards, but leaves an already open connection open.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtPosMarkdowns As New clsDtPosMarkdowns
                        ' Everything is read into a temporary typed table, and only the first row
                        ' is kept.
                        daAdapter.Fill(dtPosMarkdowns)
                        If dtPosMarkdowns.Rows.Count > 0 Then
                            ' The indexer returns a DataRow, which is converted to
                            ' clsDrPosMarkdowns. This works because the rows of clsDtPosMarkdowns
                            ' are created as that typed row.
                            GetDataRow = dtPosMarkdowns.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataRow: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Filters with equality on each parameter in the same way as GetRecord, but on the caller's
    ''' connection. It returns only the first matching row, or Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosMarkdowns.clsDrPosMarkdowns
        GetDataRow = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns]"

            ' Add filters and params
            For Each spParam In aspParams
                ' Check for valid parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This runs before any SQL is built or sent, so a badly named parameter never
                    ' reaches the server.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to where clause
                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
            Next

            ' Add WHERE clause to SQL
            If lstrWhere.Count > 0 Then
                ' With no parameters this overload reads the whole table and returns its first
                ' row, like the overload that takes only a connection.
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                ' Add Params
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtPosMarkdowns As New clsDtPosMarkdowns
                        daAdapter.Fill(dtPosMarkdowns)
                        If dtPosMarkdowns.Rows.Count > 0 Then
                            GetDataRow = dtPosMarkdowns.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataRow: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' A single-row form of GetRecordLike. String parameters use LIKE, others use "=", and the
    ''' first matching row or Nothing is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosMarkdowns.clsDrPosMarkdowns
        GetDataRowLike = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns]"

            ' Add filters and params
            For Each spParam In aspParams
                ' Check for valid parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to where clause
                If TypeOf spParam.Value Is String Then
                    ' Several rows can match a pattern, and only the first one returned by the
                    ' server is kept.
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to SQL
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                ' Add Params
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtPosMarkdowns As New clsDtPosMarkdowns
                        daAdapter.Fill(dtPosMarkdowns)
                        If dtPosMarkdowns.Rows.Count > 0 Then
                            GetDataRowLike = dtPosMarkdowns.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataRow: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Looks up a row by POSMarkdownID. It returns Nothing when no row has that ID, and the first
    ''' row if more than one does.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal intPOSMarkdownID As Integer) As clsDbPosMarkdowns.clsDrPosMarkdowns
        GetDataRow = Nothing
        Try
            Dim strSQL As String

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Integer argument. The parameter name
                ' has to match the @POSMarkdownID placeholder in the SQL text.
                scCommand.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtPosMarkdowns As New clsDtPosMarkdowns
                        daAdapter.Fill(dtPosMarkdowns)
                        If dtPosMarkdowns.Rows.Count > 0 Then
                            GetDataRow = dtPosMarkdowns.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataRow: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table in a new typed table on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtPosMarkdowns
        Try
            Dim strSQL As String

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtPosMarkdowns
                    ' If the table has no rows, the result is an empty clsDtPosMarkdowns, not
                    ' Nothing.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole table sorted by OrderByTerm's result for strOrderBy. Note that the order
    ''' string comes before the connection in the argument list, unlike the other overloads.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtPosMarkdowns
        Try
            Dim strSQL As String

            ' OrderByTerm's return value is concatenated straight into the SQL text. It is not
            ' passed as a parameter.
            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtPosMarkdowns
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter by equality. With no parameters it returns the
    ''' whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosMarkdowns
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns]"

            ' Add filters and params
            For Each spParam In aspParams
                ' Check for valid parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to where clause
                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
            Next

            ' Add WHERE clause to SQL
            If lstrWhere.Count > 0 Then
                ' The clauses are joined with AND, so adding a parameter can only narrow the
                ' result.
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                ' Add Params
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtPosMarkdowns
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Same as the filtered GetDataTable, with the sort from OrderByTerm added.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosMarkdowns
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns]"

            ' Add filters and params
            For Each spParam In aspParams
                ' Check for valid parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to where clause
                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
            Next

            ' Add WHERE clause to SQL
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' ORDER BY is appended after the optional WHERE clause, because SQL requires that
            ' order. It is present even when no parameters were given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                ' Add Params
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtPosMarkdowns
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows where string parameters match with LIKE and other parameters match with
    ''' "=".
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosMarkdowns
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns]"

            ' Add filters and params
            For Each spParam In aspParams
                ' Check for valid parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to where clause
                If TypeOf spParam.Value Is String Then
                    ' The value's type is checked at call time, so the same parameter name can
                    ' produce LIKE on one call and "=" on another.
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to SQL
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                ' Add Params
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtPosMarkdowns
                    daAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' The LIKE-style filter of GetDataTableLike, followed by ORDER BY from OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosMarkdowns
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstrWhere As New List(Of String)

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns]"

            ' Add filters and params
            For Each spParam In aspParams
                ' Check for valid parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to where clause
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to SQL
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' The sort is appended after the WHERE clause that mixes LIKE and "=".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                ' Add Params
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDtPosMarkdowns
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Returns a table holding each row whose POSMarkdownID equals the argument, which may be no
    ''' rows at all.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, intPOSMarkdownID As Integer) As clsDtPosMarkdowns
        Try
            Dim strSQL As String

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                ' The Integer argument is always bound, so this query always has its WHERE clause.
                scCommand.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtPosMarkdowns
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' The ID lookup of the overload above, with ORDER BY from OrderByTerm added after the WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, intPOSMarkdownID As Integer) As clsDtPosMarkdowns
        Try
            Dim strSQL As String

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                ' The parameter is bound after the SQL text is built. Only its name has to match
                ' the placeholder.
                scCommand.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtPosMarkdowns
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Fills a new clsDsPosMarkdowns with the whole table on the caller's connection, without
    ''' filters.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsPosMarkdowns
        Try
            Dim strSQL As String

            strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled]" & " " & _
                    "FROM [PosMarkdowns]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                '## Set Timeout
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPosMarkdowns
                    ' The table name given here must match the one GetRecord uses, so that both
                    ' methods fill the same typed table in clsDsPosMarkdowns.
                    daAdapter.Fill(GetDataSet, "PosMarkdowns")
                End Using
            End Using

        Catch saExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & exc.Message, exc)
        End Try
    End Function
#End Region

End Class

' Reads rows from the ReturnTemplates table (columns ReturnTemplateID and ReturnTemplateText)
' through a family of shared query helpers that differ only in how the WHERE and ORDER BY clauses
' are built and in what shape the result comes back. The first group opens its own connection from
' Connection.RalbetoConnectionString and fills a new clsRalbetoDsReturnTemplates data set. The
' second group takes a caller-supplied SqlConnection and returns either a
' clsRalbetoDtReturnTemplates table or just its first row as clsRalbetoDrReturnTemplates.
' Parameter-array overloads turn each SqlParameter name into both a column name and a placeholder,
' joined with AND. Sorted overloads append whatever CheckOrderBy returns after that.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend Class clsRalbetoDbReturnTemplates
    ''' <summary>
    ''' Gets records sorted based on the ORDER BY clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsReturnTemplates
        ' Runs the unfiltered SELECT with an ORDER BY, so the whole table comes back in the order
        ' named by the caller.
        Try
            ' The ORDER BY text is the return value of CheckOrderBy concatenated into the SQL, not
            ' a parameter. It is built inside the Try, so a failure in CheckOrderBy is wrapped
            ' like any database error.
            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Make connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection.
                scConnection.Open()
                ' Make command.
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Fifteen seconds per command; a slower query raises a SqlException, which the
                    ' general Catch below wraps.
                    cmdSql.CommandTimeout = 15
                    ' Make data adapter.
                    Using daData As New SqlDataAdapter(cmdSql)
                        ' Fill the data set.
                        GetDataSetSort = New clsRalbetoDsReturnTemplates
                        ' The adapter loads the result into the data set's table named
                        ' "ReturnTemplates", adding that table if the data set has none by that
                        ' name.
                        daData.Fill(GetDataSetSort, "ReturnTemplates")
                    End Using
                End Using
                ' Close connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as-is so that the general Catch below does not wrap it in
            ' an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException carrying the table name and the
            ' original message, with the original exception kept as InnerException for callers
            ' that need the SqlException details.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter. Each parameter name, minus its '@', is used as a column name. With no
    ''' parameters there is no WHERE clause, and every row is returned.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsReturnTemplates
        ' Validation throws inside this Try, so a bad parameter name reaches the caller wrapped in
        ' a second ApplicationException by the general Catch.
        Try
            ' One "[Column] = @Column" predicate per parameter, in the order the parameters were
            ' passed.
            Dim strWhere As New System.Collections.Generic.List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates]"

            ' The loop runs before any connection is opened, so a bad name fails without touching
            ' the database.
            For Each asp As SqlParameter In aspParams
                ' The name must start with '@'. It is reused verbatim as the SQL placeholder and
                ' must match the parameter name that the command binds.
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. For example, "@ReturnTemplateID"
                ' yields "[ReturnTemplateID] = @ReturnTemplateID", so a parameter's name must
                ' equal a real column of ReturnTemplates.
                strWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            ' The WHERE keyword is added only when at least one predicate exists, which keeps the
            ' no-parameter call valid SQL.
            If strWhere.Count > 0 Then
                ' Two parameters, @ReturnTemplateID and @ReturnTemplateText, give " WHERE
                ' [ReturnTemplateID] = @ReturnTemplateID AND [ReturnTemplateText] =
                ' @ReturnTemplateText".
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Make connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection.
                scConnection.Open()
                ' Make command.
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Same fifteen-second limit as the other queries. The caller's parameters are
                    ' attached next so that the placeholders written into the WHERE clause have
                    ' values.
                    cmdSql.CommandTimeout = 15
                    ' Add parameters.
                    cmdSql.Parameters.AddRange(aspParams)
                    ' Make data adapter.
                    Using daData As New SqlDataAdapter(cmdSql)
                        ' Fill the data set.
                        GetDataSet = New clsRalbetoDsReturnTemplates
                        ' Rows matching every predicate land in the "ReturnTemplates" table of the
                        ' new data set; no match leaves that table empty rather than returning
                        ' Nothing.
                        daData.Fill(GetDataSet, "ReturnTemplates")
                    End Using
                End Using
                ' Close connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps any other error, including the missing-'@' exception thrown above, with the
            ' original as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records filtered by the parameters and sorted based on the ORDER BY clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsReturnTemplates
        ' Combines the exact-match WHERE building of the parameter-array GetDataSet with a
        ' caller-chosen sort.
        Try
            ' Predicates collected here are AND-joined below.
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ' The base SELECT has no trailing space. The WHERE and ORDER BY fragments each supply
            ' their own leading space.
            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates]"

            ' Each parameter is checked and turned into a predicate before the SQL is complete.
            For Each asp As SqlParameter In aspParams
                ' A name without a leading '@' aborts the whole call before the connection is
                ' opened.
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Column name and placeholder both come from the parameter name, as in GetDataSet.
                strWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            ' With no parameters, this skips WHERE and the query sorts the whole table.
            If strWhere.Count > 0 Then
                ' AND semantics: a row must satisfy every predicate.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause in SQL, so it is appended only after the
            ' filter is complete. For example: " WHERE [ReturnTemplateID] = @ReturnTemplateID
            ' ORDER BY " followed by CheckOrderBy's result.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Make connection.
            Using scConnection As New System.Data.SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection.
                scConnection.Open()
                ' Make command.
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Fifteen-second command timeout.
                    cmdSql.CommandTimeout = 15
                    ' Add parameters.
                    cmdSql.Parameters.AddRange(aspParams)
                    ' Make data adapter.
                    Using daData As New SqlDataAdapter(cmdSql)
                        ' Fill the data set.
                        GetDataSetSort = New clsRalbetoDsReturnTemplates
                        ' Filtered, sorted rows fill the "ReturnTemplates" table of a new data
                        ' set.
                        daData.Fill(GetDataSetSort, "ReturnTemplates")
                    End Using
                End Using
                ' Close connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors, including the '@' check above, come back as one ApplicationException
            ' with the cause as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Pattern-match filter. String-valued parameters are compared with LIKE, so the caller
    ''' supplies any wildcards; all other values use equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsReturnTemplates
        ' Errors thrown during SQL building are wrapped by the Catch below.
        Try
            ' Mixed LIKE and = predicates, AND-joined.
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ' Same column list as every other query here, so the typed containers always receive
            ' the same two columns.
            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates]"

            ' The comparison operator is chosen per parameter from the runtime type of its Value.
            For Each asp As SqlParameter In aspParams
                ' Placeholders must carry the '@' prefix because they are written into the SQL
                ' exactly as named.
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Only a String value selects LIKE. A Nothing value fails the TypeOf test and
                ' falls to "=". A DBNull.Value does the same, and "= NULL" matches no rows under
                ' the server's default ANSI_NULLS setting.
                If TypeOf asp.Value Is String Then
                    ' For example, @ReturnTemplateText with value "Ret%" gives
                    ' "[ReturnTemplateText] LIKE @ReturnTemplateText" and matches text beginning
                    ' with "Ret". Without a wildcard, LIKE acts as equality under the column's
                    ' collation.
                    strWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    ' Numbers, dates and other non-string values use exact equality, for example
                    ' an Integer @ReturnTemplateID.
                    strWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            ' No parameters means no WHERE, so the whole table is returned.
            If strWhere.Count > 0 Then
                ' All predicates must hold for a row to be returned.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Make connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection.
                scConnection.Open()
                ' Make command.
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Fifteen-second command timeout.
                    cmdSql.CommandTimeout = 15
                    ' Add parameters.
                    cmdSql.Parameters.AddRange(aspParams)
                    ' Make data adapter.
                    Using daData As New SqlDataAdapter(cmdSql)
                        ' Fill the data set.
                        GetDataSetLike = New clsRalbetoDsReturnTemplates
                        ' Matching rows go into the "ReturnTemplates" table of the new data set.
                        daData.Fill(GetDataSetLike, "ReturnTemplates")
                    End Using
                End Using
                ' Close connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records filtered by the parameters (LIKE for strings) and sorted based on the ORDER BY clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsReturnTemplates
        ' The LIKE/= filter of GetDataSetLike followed by a caller-chosen ORDER BY.
        Try
            ' Predicates are joined with AND before the sort is appended.
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ' Base query; the fragments added below supply their own leading spaces.
            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates]"

            ' Parameters are validated and turned into predicates in the order given.
            For Each asp As SqlParameter In aspParams
                ' A name without a leading '@' stops the call before any database work.
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Runtime type decides the operator: String uses LIKE, and anything else,
                ' including Nothing, uses "=".
                If TypeOf asp.Value Is String Then
                    ' Wildcards such as '%' or '_' must already be in the string value; none are
                    ' added here.
                    strWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    ' Non-string values are matched exactly.
                    strWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            ' Without parameters the query is just the sorted whole table.
            If strWhere.Count > 0 Then
                ' AND-joined predicates form the WHERE clause.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Appended last, because ORDER BY must come after WHERE.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Make connection.
            Using scConnection As New System.Data.SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection.
                scConnection.Open()
                ' Make command.
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Fifteen-second command timeout.
                    cmdSql.CommandTimeout = 15
                    ' Add parameters.
                    cmdSql.Parameters.AddRange(aspParams)
                    ' Make data adapter.
                    Using daData As New SqlDataAdapter(cmdSql)
                        ' Fill the data set.
                        GetDataSetLikeSort = New clsRalbetoDsReturnTemplates
                        ' Results fill the "ReturnTemplates" table of a new data set.
                        daData.Fill(GetDataSetLikeSort, "ReturnTemplates")
                    End Using
                End Using
                ' Close connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up one ID with a fixed WHERE clause. The result is still a whole data set, whose table
    ''' is empty when the ID is absent.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intReturnTemplateID As Integer) As clsRalbetoDsReturnTemplates
        ' The SQL is constant here apart from the bound ID value.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates] " & _
                "WHERE [ReturnTemplateID] = @ReturnTemplateID"

            ' Make connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection.
                scConnection.Open()
                ' Make command.
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Fifteen-second command timeout.
                    cmdSql.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, so the ID is
                    ' sent as an int parameter.
                    cmdSql.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                    ' Make data adapter.
                    Using daData As New SqlDataAdapter(cmdSql)
                        ' Fill the data set.
                        GetDataSet = New clsRalbetoDsReturnTemplates
                        ' At most the rows whose ReturnTemplateID equals the argument are loaded.
                        daData.Fill(GetDataSet, "ReturnTemplates")
                    End Using
                End Using
                ' Close connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The ID lookup of GetDataSet(Integer), plus CheckOrderBy's clause after the fixed WHERE.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intReturnTemplateID As Integer) As clsRalbetoDsReturnTemplates
        ' CheckOrderBy is evaluated while the SQL string is being built, inside this Try.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates] " & _
                "WHERE [ReturnTemplateID] = @ReturnTemplateID " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Make connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection.
                scConnection.Open()
                ' Make command.
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Fifteen-second command timeout.
                    cmdSql.CommandTimeout = 15
                    ' Binds the ID as an int parameter.
                    cmdSql.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                    ' Make data adapter.
                    Using daData As New SqlDataAdapter(cmdSql)
                        ' Fill the data set.
                        GetDataSetSort = New clsRalbetoDsReturnTemplates
                        ' Matching rows, sorted, fill the "ReturnTemplates" table.
                        daData.Fill(GetDataSetSort, "ReturnTemplates")
                    End Using
                End Using
                ' Close connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(Integer); only the method name in the error message
    ''' differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intReturnTemplateID As Integer) As clsRalbetoDsReturnTemplates
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates] " & _
                "WHERE [ReturnTemplateID] = @ReturnTemplateID"

            ' Make connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection.
                scConnection.Open()
                ' Make command.
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Fifteen-second command timeout.
                    cmdSql.CommandTimeout = 15
                    ' Binds the ID as an int parameter.
                    cmdSql.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                    ' Make data adapter.
                    Using daData As New SqlDataAdapter(cmdSql)
                        ' Fill the data set.
                        GetRecord = New clsRalbetoDsReturnTemplates
                        ' The result is a data set, not a single row. Callers read the record from
                        ' its "ReturnTemplates" table, which is empty when the ID is not found.
                        daData.Fill(GetRecord, "ReturnTemplates")
                    End Using
                End Using
                ' Close connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wrapped errors name GetRecord in their message.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetRecord: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter with the same rules as the parameter-array GetDataSet, returned as a data
    ''' set.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsReturnTemplates
        ' The '@' check below throws inside this Try and is wrapped by its Catch.
        Try
            ' One "=" predicate per parameter.
            Dim strWhere As New System.Collections.Generic.List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates]"

            ' Predicates are built in parameter order.
            For Each asp As SqlParameter In aspParams
                ' Names must start with '@' to serve as placeholders.
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Column name is the parameter name with '@' trimmed.
                strWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            ' No parameters means no WHERE, so every row is returned.
            If strWhere.Count > 0 Then
                ' Every predicate must hold for a row to be returned.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Make connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection.
                scConnection.Open()
                ' Make command.
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Fifteen-second command timeout.
                    cmdSql.CommandTimeout = 15
                    ' Add parameters.
                    cmdSql.Parameters.AddRange(aspParams)
                    ' Make data adapter.
                    Using daData As New SqlDataAdapter(cmdSql)
                        ' Fill the data set.
                        GetRecord = New clsRalbetoDsReturnTemplates
                        ' Matching rows fill the "ReturnTemplates" table of a new data set.
                        daData.Fill(GetRecord, "ReturnTemplates")
                    End Using
                End Using
                ' Close connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with GetRecord in the message.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetRecord: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The LIKE-for-strings filter of GetDataSetLike, reported under GetRecord in error messages.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsReturnTemplates
        ' SQL building happens inside this Try, so validation errors are wrapped too.
        Try
            ' Predicates are AND-joined below.
            Dim strWhere As New System.Collections.Generic.List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates]"

            ' The operator is picked per parameter from its Value type.
            For Each asp As SqlParameter In aspParams
                ' Placeholders must carry '@'.
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' String values use LIKE; Nothing and other types use "=".
                If TypeOf asp.Value Is String Then
                    ' The caller's string value carries any wildcards.
                    strWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    ' Non-string values require an exact match.
                    strWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            ' No parameters means the whole table is returned.
            If strWhere.Count > 0 Then
                ' AND-joined WHERE clause.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Make connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection.
                scConnection.Open()
                ' Make command.
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Fifteen-second command timeout.
                    cmdSql.CommandTimeout = 15
                    ' Add parameters.
                    cmdSql.Parameters.AddRange(aspParams)
                    ' Make data adapter.
                    Using daData As New SqlDataAdapter(cmdSql)
                        ' Fill the data set.
                        GetRecordLike = New clsRalbetoDsReturnTemplates
                        ' Results fill the "ReturnTemplates" table.
                        daData.Fill(GetRecordLike, "ReturnTemplates")
                    End Using
                End Using
                ' Close connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetRecord: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the caller's connection instead of opening one. SqlDataAdapter.Fill opens a closed
    ''' connection and closes it again, and leaves an open one open, so either state works. The
    ''' method returns the first row of the unfiltered query, or Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDrReturnTemplates
        ' Stays Nothing unless at least one row is read.
        Dim drReturnTemplate As clsRalbetoDrReturnTemplates = Nothing
        ' The caller keeps ownership of scConnection. Nothing here disposes or closes it.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates]"

            ' Create the command.
            Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Fifteen-second command timeout.
                cmdSql.CommandTimeout = 15
                ' Create the data adapter.
                Using daData As New SqlDataAdapter(cmdSql)
                    ' Create data table.
                    Using dtDataTable As New clsRalbetoDtReturnTemplates
                        ' Fill the data table.
                        daData.Fill(dtDataTable)
                        ' Without an ORDER BY, which row comes first is up to the server; any
                        ' further rows are discarded.
                        If dtDataTable.Rows.Count > 0 Then
                            ' Only the first row is kept. The typed table itself is disposed when
                            ' its Using block ends.
                            drReturnTemplate = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataRow: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        ' Returned outside the Try, so an empty result gives Nothing rather than an exception.
        Return drReturnTemplate
    End Function

    ''' <summary>
    ''' Exact-match filter on the caller's connection. It returns only the first matching row, or
    ''' Nothing if none match.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrReturnTemplates
        ' Stays Nothing when no row matches.
        Dim drReturnTemplate As clsRalbetoDrReturnTemplates = Nothing
        ' The '@' check below throws inside this Try and is wrapped.
        Try
            ' One "=" predicate per parameter, AND-joined.
            Dim strWhere As New System.Collections.Generic.List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates]"

            ' Parameters become predicates in the order passed.
            For Each asp As SqlParameter In aspParams
                ' Names must start with '@' because they double as placeholders.
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' For example, "@ReturnTemplateID" gives "[ReturnTemplateID] = @ReturnTemplateID".
                strWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            ' No parameters means no WHERE, and the first row of the whole table is returned.
            If strWhere.Count > 0 Then
                ' Every predicate must hold for a row to be returned.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Create the command.
            Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Fifteen-second command timeout.
                cmdSql.CommandTimeout = 15
                ' Binds values to the placeholders written into the WHERE clause.
                cmdSql.Parameters.AddRange(aspParams)
                ' Create the data adapter.
                Using daData As New SqlDataAdapter(cmdSql)
                    ' Create data table.
                    Using dtDataTable As New clsRalbetoDtReturnTemplates
                        ' Fill the data table.
                        daData.Fill(dtDataTable)
                        ' Several matches are possible, and only the first is returned.
                        If dtDataTable.Rows.Count > 0 Then
                            ' The row taken from the filled table becomes the result.
                            drReturnTemplate = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataRow: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        ' Nothing when no row matched.
        Return drReturnTemplate
    End Function

    ''' <summary>
    ''' LIKE-for-strings filter on the caller's connection, returning the first match or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrReturnTemplates
        ' Stays Nothing when no row matches.
        Dim drReturnTemplate As clsRalbetoDrReturnTemplates = Nothing
        ' Validation and SQL errors are wrapped by the Catch below.
        Try
            ' Mixed LIKE and = predicates, AND-joined.
            Dim strWhere As New System.Collections.Generic.List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates]"

            ' The operator is chosen per parameter.
            For Each asp As SqlParameter In aspParams
                ' Placeholders must carry '@'.
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' String values use LIKE; Nothing and non-strings use "=".
                If TypeOf asp.Value Is String Then
                    ' Wildcards come from the caller's value.
                    strWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    ' Exact match for non-string values.
                    strWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            ' No parameters means the first row of the whole table.
            If strWhere.Count > 0 Then
                ' AND-joined WHERE clause.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Create the command.
            Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Fifteen-second command timeout.
                cmdSql.CommandTimeout = 15
                ' Binds the caller's values to the placeholders.
                cmdSql.Parameters.AddRange(aspParams)
                ' Create the data adapter.
                Using daData As New SqlDataAdapter(cmdSql)
                    ' Create data table.
                    Using dtDataTable As New clsRalbetoDtReturnTemplates
                        ' Fill the data table.
                        daData.Fill(dtDataTable)
                        ' A pattern can match many rows; only the first is kept.
                        If dtDataTable.Rows.Count > 0 Then
                            ' The first matching row becomes the result.
                            drReturnTemplate = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataRow: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        ' Nothing when the pattern matched no row.
        Return drReturnTemplate
    End Function

    ''' <summary>
    ''' ID lookup on the caller's connection. It returns the row for that ID, or Nothing when none
    ''' exists.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal intReturnTemplateID As Integer) As clsRalbetoDrReturnTemplates
        ' Stays Nothing if the ID is not found.
        Dim drReturnTemplate As clsRalbetoDrReturnTemplates = Nothing
        ' Database errors are wrapped by the Catch below.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates] " & _
                "WHERE [ReturnTemplateID] = @ReturnTemplateID"

            ' Runs on scConnection, which this method neither opens nor closes explicitly.
            Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Fifteen-second command timeout.
                cmdSql.CommandTimeout = 15
                ' Binds the ID as an int parameter.
                cmdSql.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                ' Fill manages the connection state as described for GetDataRow.
                Using daData As New SqlDataAdapter(cmdSql)
                    ' The typed table holds the rows only until the row is extracted.
                    Using dtDataTable As New clsRalbetoDtReturnTemplates
                        ' Loads every row with the given ID.
                        daData.Fill(dtDataTable)
                        ' Zero rows leaves the result as Nothing.
                        If dtDataTable.Rows.Count > 0 Then
                            ' The first row for the ID becomes the result.
                            drReturnTemplate = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataRow: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
        ' Nothing when the ID is absent.
        Return drReturnTemplate
    End Function

    ''' <summary>
    ''' Loads the whole table, unfiltered and unsorted, into a new typed data table using the
    ''' caller's connection. An empty table is returned when there are no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtReturnTemplates
        ' Errors here are wrapped with the original as InnerException.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[ReturnTemplateID], " & _
                    "[ReturnTemplateText] " & _
                "FROM [ReturnTemplates]"

            ' Uses scConnection as given; ownership stays with the caller.
            Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Fifteen-second command timeout.
                cmdSql.CommandTimeout = 15
                ' Fill opens and closes scConnection itself if it was closed.
                Using daData As New SqlDataAdapter(cmdSql)
                    ' The table is created before Fill, so a result with no rows still returns an
                    ' empty table instead of Nothing.
                    GetDataTable = New clsRalbetoDtReturnTemplates
                    ' Rows arrive in whatever order the server returns them.
                    daData.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & ex.Message, ex)
        End Try
    End Function

End Class

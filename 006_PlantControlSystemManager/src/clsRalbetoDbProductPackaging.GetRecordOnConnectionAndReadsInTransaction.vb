Partial Friend NotInheritable Class clsRalbetoDbProductPackaging

#Region "SELECT Function Variants"

    ''' <summary>
    ''' Gets a Dataset containing data from records matching the specified "LIKE" parameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of <c>SqlParameter</c>s used to construct the WHERE CLAUSE of the query.  If multiple parameters
    ''' are passed in, they will be treated as being combined with an "AND" (e.g. All specified parameters must
    ''' match exactly). The "LIKE" comparison is used instead of equals.  You can utilize % wildcards as needed.
    ''' </param>
    ''' <returns>Returns a <c>DataSet</c> object containing the data from the retrieved records.</returns>
    ''' <remarks>
    ''' SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]
    ''' If no parameters are passed in, all records will be returned.
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductPackaging

        ' Every failure except a thread abort leaves as an ApplicationException with the
        ' original in InnerException, so callers looking for a SqlException must check
        ' InnerException. A Nothing array, rather than an empty one, or a Nothing element in
        ' it, fails inside the loop and ends up wrapped the same way.
        Try

            Dim strSQL As String
            Dim astrParams As New List(Of String)

            'Do the Select.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"
            For Each parameter In aspParams
                ' The parameter name doubles as the column name. Stripping the @ gives the
                ' bracketed column, so "@ProductPackaging" must name a column of
                ' [ProductPackaging] exactly or the server rejects the query. Trim strips @
                ' from both ends, so "@Name@" also becomes [Name].
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                If TypeOf parameter.Value Is String Then
                    ' A String value turns this clause into LIKE, so % and _ in the value act
                    ' as wildcards and [ ] starts a character range. Every other value,
                    ' including Nothing and DBNull.Value, goes to the = branch below.
                    astrParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    ' Non-string values are compared exactly. With DBNull.Value this becomes
                    ' "= @Name", which matches no row under SQL Server's default ANSI_NULLS
                    ' setting, so NULL columns cannot be selected this way.
                    astrParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If astrParams.Count > 0 Then
                ' Clauses are joined with AND in array order. For example,
                ' "@ProductPackaging"="Box%" and "@ProductPackagingID"=3 give " WHERE
                ' [ProductPackaging] LIKE @ProductPackaging AND [ProductPackagingID] =
                ' @ProductPackagingID". With an empty array there is no WHERE and every row
                ' comes back.
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If

            ' This command carries no transaction, so scConnection must not have a local
            ' transaction pending. SqlClient refuses to run a command without that transaction
            ' while one is open on its connection.
            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection)
                ' A query still running after 15 seconds is cancelled with a SqlException,
                ' which the generic catch below wraps like any other failure.
                sccmdSelect.CommandTimeout = 15
                ' SqlClient lets a SqlParameter belong to only one parameter collection, and
                ' this collection is never cleared. The same SqlParameter objects therefore
                ' cannot be passed to a second call.
                sccmdSelect.Parameters.AddRange(aspParams)
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Dim dsReturnValue As New clsRalbetoDsProductPackaging
                    ' Fill opens a closed connection and closes it again afterwards, and
                    ' leaves an already open one open. The rows go into the data set table
                    ' named by FieldNameProductPackaging, and Fill adds that table if the data
                    ' set has none by that name.
                    sdapSelect.Fill(dsReturnValue, FieldNameProductPackaging)
                    Return dsReturnValue
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            ' The inner message is appended so the text alone shows the cause, and the
            ' original exception stays reachable as InnerException.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetRecord: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try

    End Function

#End Region

#Region "GetDataRow Function Variants, No Parameters"

    ''' <summary>
    ''' Retrieves a single <c>clsRalbetoDrProductPackaging</c> from the database.  If none exist, a null
    ''' reference is returned
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="stTransaction">The parent <see cref="SqlTransaction">SqlTransaction</see>.</param>
    ''' <returns>
    ''' Returns a <c>clsRalbetoDrProductPackaging</c> object filled with the values from
    ''' the first record retrieved, or a null reference if no records are found.
    ''' </returns>
    ''' <remarks>SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDbProductPackaging.clsRalbetoDrProductPackaging

        ' Stays Nothing when no row comes back, which is how callers detect "not found". The
        ' table and data set variants return an empty object instead.
        Dim drReturnValue As clsRalbetoDbProductPackaging.clsRalbetoDrProductPackaging = Nothing
        ' This overload applies no filter at all: it reads the whole table to keep just its
        ' first row.
        Try

            Dim strSQL As String

            'Do the Select.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            ' stTransaction must belong to scConnection, and the connection must be open while
            ' it is used. Nothing is accepted only when no local transaction is pending on the
            ' connection.
            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Using dtTable As New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
                        sdapSelect.Fill(dtTable)
                        ' With more than one row, the first is whichever the server sends
                        ' first. Without ORDER BY, SQL Server promises no order, so the row
                        ' picked among several is not fixed.
                        If dtTable.Rows.Count > 0 Then
                            drReturnValue = CType(dtTable.Rows(0), clsRalbetoDbProductPackaging.clsRalbetoDrProductPackaging)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataRow: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try

        Return drReturnValue

    End Function

#End Region

#Region "GetDataRow Function Variants, with Parameters"

    ''' <summary>
    ''' Retrieves a single <c>clsRalbetoDrProductPackaging</c> from the database.  If none exist, a null
    ''' reference is returned
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="stTransaction">The parent <see cref="SqlTransaction">SqlTransaction</see>.</param>
    ''' <param name="aspParams">
    ''' An array of <c>SqlParameter</c>s used to construct the WHERE CLAUSE of the query.  If multiple parameters
    ''' are passed in, they will be treated as being combined with an "AND" (e.g. All specified parameters must
    ''' match exactly.)
    ''' </param>
    ''' <returns>
    ''' Returns a <c>clsRalbetoDrProductPackaging</c> object filled with the values from
    ''' the first record retrieved, or a null reference if no records are found.
    ''' </returns>
    ''' <remarks>
    ''' SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]
    ''' If no parameters are passed in, all records will be returned.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductPackaging.clsRalbetoDrProductPackaging

        ' Nothing is returned when the filter matches no row, or when the table is empty and
        ' no parameters were given.
        Dim drReturnValue As clsRalbetoDbProductPackaging.clsRalbetoDrProductPackaging = Nothing

        Try

            Dim strSQL As String
            Dim astrParams As New List(Of String)

            'Do the Select.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"
            For Each parameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' Unlike the Like variants, every value here is compared with =, so a String
                ' holding % is matched literally, not as a pattern.
                astrParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                sccmdSelect.Parameters.AddRange(aspParams)
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Using dtTable As New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
                        sdapSelect.Fill(dtTable)
                        ' Several matches still yield one row; which one comes first is up to
                        ' the server, since the query has no ORDER BY.
                        If dtTable.Rows.Count > 0 Then
                            drReturnValue = CType(dtTable.Rows(0), clsRalbetoDbProductPackaging.clsRalbetoDrProductPackaging)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataRow: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try

        Return drReturnValue

    End Function

    ''' <summary>
    ''' Retrieves a single <c>clsRalbetoDrProductPackaging</c> from the database based on the provided
    ''' parameters.  If none exist, a null reference is returned.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="stTransaction">The parent <see cref="SqlTransaction">SqlTransaction</see>.</param>
    ''' <param name="aspParams">
    ''' An array of <c>SqlParameter</c>s used to construct the WHERE CLAUSE of the query.  If multiple parameters
    ''' are passed in, they will be treated as being combined with an "AND" (e.g. All specified parameters must
    ''' match exactly). The SQL "LIKE" comparison is used instead of "equals."
    ''' </param>
    ''' <returns>
    ''' Returns a <c>clsRalbetoDrProductPackaging</c> object filled with the values from
    ''' the first record retrieved, or a null reference if no records are found.
    ''' </returns>
    ''' <remarks>
    ''' SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]
    ''' If no parameters are passed in, all records will be returned.
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductPackaging.clsRalbetoDrProductPackaging

        ' Returns Nothing when no row matches. A pattern such as "B%" can match many rows, and
        ' only the first one the server sends is kept.
        Dim drReturnValue As clsRalbetoDbProductPackaging.clsRalbetoDrProductPackaging = Nothing

        Try

            Dim strSQL As String
            Dim astrParams As New List(Of String)

            'Do the Select.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"
            For Each parameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' The same split as in GetRecordLike: String values use LIKE and every other
                ' value uses =.
                If TypeOf parameter.Value Is String Then
                    astrParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    astrParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                ' The parameters are added after the SQL text is built, and each name in the
                ' text must match one of them or the server reports an undeclared variable.
                sccmdSelect.Parameters.AddRange(aspParams)
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Using dtTable As New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
                        sdapSelect.Fill(dtTable)
                        ' Several rows can match a LIKE pattern. Only the first one returned
                        ' is handed back, and the rest are dropped.
                        If dtTable.Rows.Count > 0 Then
                            drReturnValue = CType(dtTable.Rows(0), clsRalbetoDbProductPackaging.clsRalbetoDrProductPackaging)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataRow: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try

        Return drReturnValue

    End Function

    ''' <summary>
    ''' Retrieves a single <c>clsRalbetoDrProductPackaging</c> from the database.  If none exist, a null
    ''' reference is returned.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="stTransaction">The parent <see cref="SqlTransaction">SqlTransaction</see>.</param>
    ''' <param name="intProductPackagingID">
    ''' Specifies the value to search for in the [ProductPackagingID] column.
    ''' </param>
    ''' <returns>
    ''' Returns a <c>clsRalbetoDrProductPackaging</c> object filled with the values from
    ''' the first record retrieved, or a null reference if no records are found.
    ''' </returns>
    ''' <remarks>
    ''' SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] WHERE [ProductPackagingID] = @ProductPackagingID
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal intProductPackagingID As Integer) As clsRalbetoDbProductPackaging.clsRalbetoDrProductPackaging

        ' Nothing when no row has this ID.
        Dim drReturnValue As clsRalbetoDbProductPackaging.clsRalbetoDrProductPackaging = Nothing

        Try

            Dim strSQL As String

            'Do the Select.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]" & _
             " WHERE [ProductPackagingID] = @ProductPackagingID"

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                sccmdSelect.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Using dtTable As New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
                        sdapSelect.Fill(dtTable)
                        ' If several rows share this ID, only the first returned is kept.
                        If dtTable.Rows.Count > 0 Then
                            drReturnValue = CType(dtTable.Rows(0), clsRalbetoDbProductPackaging.clsRalbetoDrProductPackaging)
                        End If
                    End Using

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataRow: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try

        Return drReturnValue

    End Function

#End Region

#Region "GetDataTable Function Variants, No Parameters"

    ''' <summary>
    ''' Returns a <c>clsRalbetoDtProductPackaging</c> objected filled with the values from the
    ''' retrieved records.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="stTransaction">The parent <see cref="SqlTransaction">SqlTransaction</see>.</param>
    ''' <returns>
    ''' Returns a clsRalbetoDtProductPackaging object filled with the records
    ''' retrieved.
    ''' </returns>
    ''' <remarks>SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging

        ' Reads every row of the table with no filter and no order.
        Try

            'Do the Select.
            Dim strSQL As String
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    ' Returned even when no rows come back: an empty table, never Nothing.
                    Dim dtReturnValue As New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
                    sdapSelect.Fill(dtReturnValue)
                    Return dtReturnValue
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try

    End Function

    ''' <summary>
    ''' Returns a <c>clsRalbetoDtProductPackaging</c> objected filled with the values from the
    ''' retrieved records.
    ''' </summary>
    ''' <param name="strOrderBy">The name(s) of the column(s) by which the sort is performed.  Normally this is
    ''' the field name of the Primary Key field.  This value must be a reliable, non-changing value
    ''' or incorrect results may occur for edits on the values on which the table is being sorted.
    ''' Add "DESC" to the name of an appropriate field to sort it in descending order.
    ''' (Example: "FieldName DESC")  Multiple columns can also be specified (Example: "FieldName, FieldName2").
    ''' </param>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="stTransaction">The parent <see cref="SqlTransaction">SqlTransaction</see>.</param>
    ''' <returns>
    ''' Returns a clsRalbetoDtProductPackaging object filled with the records
    ''' retrieved.
    ''' </returns>
    ''' <remarks>SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging

        Try

            ' The ORDER BY text goes into the SQL text as given, so it must consist only of
            ' column names, each with an optional ASC or DESC. "[ProductPackaging] DESC,
            ' ProductPackagingID" passes. An empty string, quotes, parentheses, semicolons
            ' and hyphens fail. A Nothing value makes IsMatch throw, and that is wrapped
            ' below.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Do the Select.
            Dim strSQL As String
            ' Only the characters are checked here. An unknown column name fails when the
            ' server runs the query, and that error is wrapped below.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] ORDER BY " & strOrderBy

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Dim dtReturnValue As New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
                    ' The table keeps the row order the server sent, as set by strOrderBy.
                    sdapSelect.Fill(dtReturnValue)
                    Return dtReturnValue
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try

    End Function

#End Region

#Region "GetDataTable Function Variants, with Parameters"

    ''' <summary>
    ''' Returns a <c>clsRalbetoDtProductPackaging</c> objected filled with the values from the
    ''' retrieved records.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="aspParams">An array of <c>SqlParameters</c> used to construct the WHERE CLAUSE of the query.</param>
    ''' <returns>Returns a clsRalbetoDtProductPackaging object filled with the records
    ''' retrieved.
    ''' </returns>
    ''' <remarks>SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging

        ' An empty array means no WHERE clause and the whole table is returned.
        Try

            Dim strSQL As String
            Dim astrParams As New List(Of String)

            'Do the Select.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"
            For Each parameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' Always =, so String values are matched exactly, with % and _ taken
                ' literally.
                astrParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                sccmdSelect.Parameters.AddRange(aspParams)
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Dim dtReturnValue As New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
                    ' An empty table when nothing matches, never Nothing.
                    sdapSelect.Fill(dtReturnValue)
                    Return dtReturnValue
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <c>clsRalbetoDtProductPackaging</c> objected filled with the values from the
    ''' retrieved records.
    ''' </summary>
    ''' <param name="strOrderBy">The name(s) of the column(s) by which the sort is performed.  Normally this is
    ''' the field name of the Primary Key field.  This value must be a reliable, non-changing value
    ''' or incorrect results may occur for edits on the values on which the table is being sorted.
    ''' Add "DESC" to the name of an appropriate field to sort it in descending order.
    ''' (Example: "FieldName DESC")  Multiple columns can also be specified (Example: "FieldName, FieldName2").
    ''' </param>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="aspParams">An array of <c>SqlParameters</c> used to construct the WHERE CLAUSE of the query.</param>
    ''' <returns>Returns a clsRalbetoDtProductPackaging object filled with the records
    ''' retrieved.
    ''' </returns>
    ''' <remarks>SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] ORDER BY [strOrderBy]</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging

        Try

            Dim strSQL As String
            Dim astrParams As New List(Of String)

            'Do the Select.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"
            ' Parameter names are checked before the ORDER BY text, so the first error raised
            ' depends on this order.
            For Each parameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' Exact = only. Use GetDataTableLikeSort when a String value should be a
                ' pattern.
                astrParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If

            ' This check runs after the parameter loop, so a parameter missing its @ is
            ' reported before a bad ORDER BY text.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' ORDER BY has to follow WHERE in SQL, so this append must stay after the WHERE
            ' clause is built.
            strSQL &= " ORDER BY " & strOrderBy

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                sccmdSelect.Parameters.AddRange(aspParams)
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Dim dtReturnValue As New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
                    sdapSelect.Fill(dtReturnValue)
                    Return dtReturnValue
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try

    End Function

    ''' <summary>
    ''' Returns a <c>clsRalbetoDtProductPackaging</c> objected filled with the values from the
    ''' retrieved records based on the specified "LIKE" parameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="aspParams">An array of <c>SqlParameters</c> used to construct the WHERE CLAUSE of the query.</param>
    ''' <returns>Returns a clsRalbetoDtProductPackaging object filled with the records
    ''' retrieved.
    ''' </returns>
    ''' <remarks>SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging

        ' The LIKE rules follow the value's type, so an Integer parameter is always matched
        ' exactly even in this variant.
        Try

            Dim strSQL As String
            Dim astrParams As New List(Of String)

            'Do the Select.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"
            For Each parameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' String values use LIKE, all others use =, which is the same rule as
                ' GetRecordLike and GetDataRowLike.
                If TypeOf parameter.Value Is String Then
                    astrParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    astrParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next

            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                sccmdSelect.Parameters.AddRange(aspParams)
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Dim dtReturnValue As New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
                    ' An empty table when no pattern matches.
                    sdapSelect.Fill(dtReturnValue)
                    Return dtReturnValue
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try
    End Function

    ''' <summary>
    ''' Returns a <c>clsRalbetoDtProductPackaging</c> objected filled with the values from the
    ''' retrieved records based on the specified "LIKE" parameters.
    ''' </summary>
    ''' <param name="strOrderBy">The name(s) of the column(s) by which the sort is performed.  Normally this is
    ''' the field name of the Primary Key field.  This value must be a reliable, non-changing value
    ''' or incorrect results may occur for edits on the values on which the table is being sorted.
    ''' Add "DESC" to the name of an appropriate field to sort it in descending order.
    ''' (Example: "FieldName DESC")  Multiple columns can also be specified (Example: "FieldName, FieldName2").
    ''' </param>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="aspParams">An array of <c>SqlParameters</c> used to construct the WHERE CLAUSE of the query.</param>
    ''' <returns>Returns a clsRalbetoDtProductPackaging object filled with the records
    ''' retrieved.</returns>
    ''' <remarks>SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] ORDER BY [strOrderBy]</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging

        Try

            Dim strSQL As String
            Dim astrParams As New List(Of String)

            'Do the Select.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"
            ' Filtering follows the same LIKE and = rules as GetDataTableLike before any sort
            ' applies.
            For Each parameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                If TypeOf parameter.Value Is String Then
                    astrParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    astrParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next

            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If

            ' Same character check as the other sort variants. It runs after the WHERE clause
            ' is built, so a bad parameter name is reported first.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The rows sort after LIKE filtering, and the order applies to the whole filtered
            ' result.
            strSQL &= " ORDER BY " & strOrderBy

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                sccmdSelect.Parameters.AddRange(aspParams)
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Dim dtReturnValue As New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
                    sdapSelect.Fill(dtReturnValue)
                    Return dtReturnValue
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try
    End Function

    ''' <summary>
    ''' Returns a <c>clsRalbetoDtProductPackaging</c> objected filled with the values
    ''' from the retrieved records.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="stTransaction">The parent <see cref="SqlTransaction">SqlTransaction</see>.</param>
    ''' <param name="intProductPackagingID">
    ''' Specifies the value to search for in the [ProductPackagingID] column.
    ''' </param>
    ''' <returns>
    ''' Returns a clsRalbetoDtProductPackaging object filled with the records
    ''' retrieved.
    ''' </returns>
    ''' <remarks>
    ''' SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] WHERE [ProductPackagingID] = @ProductPackagingID
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal intProductPackagingID As Integer) As clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
        ' Returns every row whose ID equals intProductPackagingID, in a table that is empty
        ' when none match.
        Try

            Dim strSQL As String

            'Do the Select.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]" & _
             " WHERE [ProductPackagingID] = @ProductPackagingID"

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                ' The ID always goes in as a parameter, never as text in the SQL.
                sccmdSelect.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Dim dtReturnValue As New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
                    sdapSelect.Fill(dtReturnValue)
                    Return dtReturnValue
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try
    End Function

    ''' <summary>
    ''' Returns a <c>clsRalbetoDtProductPackaging</c> objected filled with the values
    ''' from the retrieved records.
    ''' </summary>
    ''' <param name="strOrderBy">The name(s) of the column(s) by which the sort is performed.  Normally this is
    ''' the field name of the Primary Key field.  This value must be a reliable, non-changing value
    ''' or incorrect results may occur for edits on the values on which the table is being sorted.
    ''' Add "DESC" to the name of an appropriate field to sort it in descending order.
    ''' (Example: "FieldName DESC")  Multiple columns can also be specified (Example: "FieldName, FieldName2").
    ''' </param>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="stTransaction">The parent <see cref="SqlTransaction">SqlTransaction</see>.</param>
    ''' <param name="intProductPackagingID">
    ''' Specifies the value to search for in the [ProductPackagingID] column.
    ''' </param>
    ''' <returns>
    ''' Returns a clsRalbetoDtProductPackaging object filled with the records
    ''' retrieved.
    ''' </returns>
    ''' <remarks>
    ''' SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] WHERE [ProductPackagingID] = @ProductPackagingID ORDER BY strOrderBy
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal intProductPackagingID As Integer) As clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
        ' An ID filter combined with a caller-supplied sort. The sort only matters if several
        ' rows share the ID.
        Try

            ' The check comes before any SQL is built, so a rejected ORDER BY text never
            ' reaches the server.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            Dim strSQL As String

            'Do the Select.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]" & _
             " WHERE [ProductPackagingID] = @ProductPackagingID" & _
             " ORDER BY " & strOrderBy

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                ' The ID is bound as a parameter while strOrderBy is text, which is why only
                ' strOrderBy goes through the character check above.
                sccmdSelect.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Dim dtReturnValue As New clsRalbetoDbProductPackaging.clsRalbetoDtProductPackaging
                    sdapSelect.Fill(dtReturnValue)
                    Return dtReturnValue
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try
    End Function

#End Region

#Region "GetDataSet Function Variants, No Parameters"

    ''' <summary>
    ''' Gets a Dataset containing a every record in the table.  If no records are found,
    ''' an "Empty" Dataset is returned. If you wish to have a "Row 0," use the <c>GetDataRow</c> Methods
    ''' instead.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="stTransaction">The parent <see cref="SqlTransaction">SqlTransaction</see>.</param>
    ''' <returns>Returns a <c>DataSet</c> object containing the data from the retrieved records.</returns>
    ''' <remarks>SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsProductPackaging

        ' Reads the whole table into the data set. No rows gives a data set with an empty
        ' ProductPackaging table, never Nothing.
        Try

            'Do the Select.
            Dim strSQL As String
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Dim dsReturnValue As New clsRalbetoDsProductPackaging
                    ' The table name passed to Fill decides which data set table receives the
                    ' rows.
                    sdapSelect.Fill(dsReturnValue, FieldNameProductPackaging)
                    Return dsReturnValue
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try
    End Function

    ''' <summary>
    ''' Gets a Dataset containing a every record in the table.  If no records are found,
    ''' an "Empty" Dataset is returned. If you wish to have a "Row 0," use the <c>GetDataRow</c> Methods
    ''' instead.
    ''' </summary>
    ''' <param name="strOrderBy">The name(s) of the column(s) by which the sort is performed.  Normally this is
    ''' the field name of the Primary Key field.  This value must be a reliable, non-changing value
    ''' or incorrect results may occur for edits on the values on which the table is being sorted.
    ''' Add "DESC" to the name of an appropriate field to sort it in descending order.
    ''' (Example: "FieldName DESC")  Multiple columns can also be specified (Example: "FieldName, FieldName2").
    ''' </param>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="stTransaction">The parent <see cref="SqlTransaction">SqlTransaction</see>.</param>
    ''' <returns>Returns a <c>DataSet</c> object containing the data from the retrieved records.</returns>
    ''' <remarks>SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] ORDER BY strOrderBy</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsProductPackaging

        ' Same result shape as GetDataSet, with the rows in the order given by strOrderBy.
        Try

            ' Same column-list check as the other sort variants. A failure here becomes the
            ' wrapped ApplicationException below, not an ArgumentException.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Do the Select.
            Dim strSQL As String
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]" & _
             " ORDER BY " & strOrderBy

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Dim dsReturnValue As New clsRalbetoDsProductPackaging
                    ' The rows go into the table named by FieldNameProductPackaging in the
                    ' server's sorted order.
                    sdapSelect.Fill(dsReturnValue, FieldNameProductPackaging)
                    Return dsReturnValue
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try
    End Function

#End Region

#Region "GetDataSet Function Variants, with Parameters"

    ''' <summary>
    ''' Gets a Dataset containing data from records matching the specified parameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <c>SqlConnection</c> to use to retrieve the record requested.
    ''' </param>
    ''' <param name="stTransaction">The parent <see cref="SqlTransaction">SqlTransaction</see>.</param>
    ''' <param name="aspParams">
    ''' An array of <c>SqlParameter</c>s used to construct the WHERE CLAUSE of the query.  If multiple parameters
    ''' are passed in, they will be treated as being combined with an "AND" (e.g. All specified parameters must
    ''' match exactly.)
    ''' </param>
    ''' <returns>Returns a <c>DataSet</c> object containing the data from the retrieved records.</returns>
    ''' <remarks>
    ''' SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]
    ''' If no parameters are passed in, all records will be returned.
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductPackaging

        ' Filters with exact = only, with no LIKE even for String values. An empty array
        ' returns the whole table.
        Try

            Dim strSQL As String
            Dim astrParams As New List(Of String)

            'Do the Select.
            strSQL = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"
            For Each parameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' Each name without its @ must be a column of [ProductPackaging], as in the
                ' other filtered variants.
                astrParams.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If astrParams.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If

            Using sccmdSelect As New SqlClient.SqlCommand(strSQL, _
             scConnection, stTransaction)
                sccmdSelect.CommandTimeout = 15
                sccmdSelect.Parameters.AddRange(aspParams)
                Using sdapSelect As New SqlClient.SqlDataAdapter(sccmdSelect)
                    Dim dsReturnValue As New clsRalbetoDsProductPackaging
                    ' Fills the same named table as the other data set methods, so callers
                    ' read it the same way whether or not a filter was given.
                    sdapSelect.Fill(dsReturnValue, FieldNameProductPackaging)
                    Return dsReturnValue
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            'Don't do anything, simply allow this exit.
            Throw

        Catch exGeneric As Exception

            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data" & _
             " from table ""ProductPackaging"": " & exGeneric.Message, exGeneric)

        End Try
    End Function

#End Region

End Class

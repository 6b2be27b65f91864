' Reads the ProductArea table over a SqlConnection that the caller supplies, and returns the rows
' as the typed row, table or data set classes clsRalbetoDrProductArea, clsRalbetoDtProductArea and
' clsRalbetoDsProductArea. Every reader selects the same four columns. They differ only in how the
' WHERE and ORDER BY text is built: with no filter, with a fixed ProductAreaID filter, or with one
' condition per SqlParameter, whose name minus the leading @ is taken as the column name. The Like
' variants compare string-valued parameters with LIKE instead of =, and each Sort variant first
' passes its ORDER BY text through CheckProductAreaOrderBy before adding it to the query. Each
' command gets a 15 second timeout and is filled through a SqlDataAdapter, and any failure other
' than a thread abort reaches the caller as an ApplicationException that carries the original
' exception as its InnerException.
Partial Friend NotInheritable Class clsRalbetoDbProductArea

    ' Returns a single row from the "ProductArea" table.  Returns Nothing if no row found.
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDrProductArea

        ' Stays Nothing when the query returns no rows, and that is what the caller then receives;
        ' an error never reaches the Return, because it leaves through the Catch instead.
        Dim drProductArea As clsRalbetoDrProductArea = Nothing

        ' ThreadAbortException has its own Catch ahead of the general one, so it is rethrown
        ' unchanged instead of being wrapped in an ApplicationException.
        Try

            ' Build the SQL string
            Const strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea]"

            ' The connection is not opened here. SqlDataAdapter.Fill opens it if it is closed and
            ' closes it again afterwards, while a connection that is already open is left open for
            ' the caller.
            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Timeout in seconds for this command; with no WHERE clause the whole table is
                ' read within this limit.
                sqlCommand.CommandTimeout = 15

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Using dtProductArea As New clsRalbetoDtProductArea
                        ' Fill loads every row of the table into the typed DataTable, even though
                        ' only the first one is kept below.
                        sqlAdapter.Fill(dtProductArea)

                        ' With no WHERE and no ORDER BY, the server decides which row comes first,
                        ' so this overload gives an unspecified row when the table holds more than
                        ' one.
                        If dtProductArea.Rows.Count > 0 Then drProductArea = CType(dtProductArea.Rows(0), clsRalbetoDrProductArea)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            ' The message names the method and the table and appends the inner message, and ex is
            ' kept as InnerException so the original SqlException and its stack stay reachable.
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataRow: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

        Return drProductArea

    End Function


    ' Returns a single row from the "ProductArea" table.  Returns Nothing if no row found.
    Friend Overloads Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProductArea

        ' Nothing unless a row matches. When aspParams is empty, no WHERE is added and the first
        ' row of the whole table comes back.
        Dim drProductArea As clsRalbetoDrProductArea = Nothing

        Try
            ' Build the WHERE clause
            Dim alWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build the SQL string
            Dim strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea]"

            ' A Nothing element in aspParams fails here with a NullReferenceException, which the
            ' Catch below turns into an ApplicationException.
            For Each spParam In aspParams
                ' The name must carry the @ because it is used twice: as the placeholder in the
                ' SQL text and, once stripped, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This exception is raised inside the Try, so the caller sees it wrapped in
                    ' the generic retrieval ApplicationException, with this text both in the outer
                    ' message and as the inner exception.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: a parameter named @ProductAreaActive gives "[ProductAreaActive] =
                ' @ProductAreaActive". Trim removes @ from both ends of the name, and the stripped
                ' name goes between brackets unchecked, so it has to be a real column of
                ' ProductArea or the server rejects the query.
                alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            ' The conditions are joined with AND, so every parameter must match; parameters @A and
            ' @B give "FROM [ProductArea] WHERE [A] = @A AND [B] = @B".
            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15
                ' The same parameter objects named in the WHERE text are attached here, so each
                ' placeholder gets its value; the order of aspParams only sets the order of the
                ' AND terms.
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Using dtProductArea As New clsRalbetoDtProductArea
                        sqlAdapter.Fill(dtProductArea)

                        ' Only the first matching row is returned and any further matches are
                        ' dropped; without ORDER BY, the server decides which match comes first.
                        If dtProductArea.Rows.Count > 0 Then drProductArea = CType(dtProductArea.Rows(0), clsRalbetoDrProductArea)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataRow: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

        Return drProductArea

    End Function

    ' Returns a single row from the "ProductArea" table.  Returns Nothing if no row found.
    Friend Overloads Shared Function GetDataRowLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProductArea

        ' Nothing when no row meets every condition.
        Dim drProductArea As clsRalbetoDrProductArea = Nothing

        Try
            ' Build the WHERE clause
            Dim alWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build the SQL string
            Dim strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Chosen per parameter. A String value selects LIKE, so % and _ inside the value
                ' act as wildcards; for example, @ProductAreaDescription = "Pack%" matches every
                ' description starting with Pack. Any other value type, including Integer, Boolean
                ' or DBNull, falls through to the equality test.
                If TypeOf (spParam.Value) Is String Then
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values keep the exact = comparison, the same as in the GetDataRow
                    ' parameter overload.
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' A mixed call joins both kinds. @ProductAreaDescription = "A%" with
            ' @ProductAreaActive = True gives "WHERE [ProductAreaDescription] LIKE
            ' @ProductAreaDescription AND [ProductAreaActive] = @ProductAreaActive".
            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15
                ' The parameter values are sent as they are; any wildcard must already be part of
                ' the string the caller passes, because none is added here.
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Using dtProductArea As New clsRalbetoDtProductArea
                        sqlAdapter.Fill(dtProductArea)

                        ' A pattern can match many rows, and only the first of them is kept.
                        If dtProductArea.Rows.Count > 0 Then drProductArea = CType(dtProductArea.Rows(0), clsRalbetoDrProductArea)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            ' Wraps any failure from the name check, the SQL execution or the cast to the typed
            ' row, and keeps the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataRow: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

        Return drProductArea

    End Function

    ' Returns a single row from the "ProductArea" table.  Returns Nothing if no row found.
    Friend Overloads Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal intProductAreaID As Integer) As clsRalbetoDrProductArea

        ' Nothing when no ProductArea row has this ID.
        Dim drProductArea As clsRalbetoDrProductArea = Nothing

        Try
            ' The filter is fixed text with a named placeholder, so the ID travels as a parameter
            ' value and the SQL string is the same on every call.
            Const strSQL As String = _
                "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                "FROM [ProductArea] " & _
                "WHERE [ProductAreaID] = @ProductAreaID"

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so the value is sent
                ' as an int parameter matching the placeholder in strSQL.
                sqlCommand.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Using dtProductArea As New clsRalbetoDtProductArea
                        sqlAdapter.Fill(dtProductArea)

                        ' At most the rows for this one ID come back, and the first one is taken.
                        If dtProductArea.Rows.Count > 0 Then drProductArea = CType(dtProductArea.Rows(0), clsRalbetoDrProductArea)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataRow: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

        Return drProductArea

    End Function


    ' Returns a DataTable filled with the rows from the "ProductArea" table.
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtProductArea

        Try
            ' Build the SQL string
            Const strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea]"

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    ' Unlike in the row readers, the table is not in a Using block, because it is
                    ' the return value and belongs to the caller from here on.
                    Dim dtProductArea As New clsRalbetoDtProductArea
                    sqlAdapter.Fill(dtProductArea)

                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command on the way out, and the table is left as it is. An empty table,
                    ' never Nothing, means there were no rows.
                    Return dtProductArea
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

    End Function

    ' Returns a DataTable filled with the rows from the "ProductArea" table.
    Friend Overloads Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtProductArea

        Try
            ' Runs before any SQL is built. An ORDER BY that fails the pattern raises an
            ' ArgumentException, which the Catch below wraps into an ApplicationException, and no
            ' query is sent.
            CheckProductAreaOrderBy(strOrderBy)

            ' Build the SQL string
            Dim strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea] " & _
                    "ORDER BY " & strOrderBy

            ' strOrderBy is pasted into the SQL text exactly as given; CheckProductAreaOrderBy is
            ' the only check it passes through.
            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Dim dtProductArea As New clsRalbetoDtProductArea
                    sqlAdapter.Fill(dtProductArea)

                    ' The rows come back in the order set by strOrderBy; for example,
                    ' "ProductAreaSortOrder, ProductAreaDescription DESC" sorts by sort order and
                    ' breaks ties by description, descending.
                    Return dtProductArea
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

    End Function

    ' Returns a DataTable filled with the rows from the "ProductArea" table.
    Friend Overloads Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductArea

        Try
            ' Build the WHERE clause
            Dim alWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build the SQL string
            Dim strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea]"

            ' Builds the WHERE the same way as the parameter overload of GetDataRow: each name
            ' must start with @, and without the @ it becomes the bracketed column compared with
            ' =.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            If alWhere.Count > 0 Then
                ' With no parameters, no WHERE is added, so every row of ProductArea is returned.
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Dim dtProductArea As New clsRalbetoDtProductArea
                    sqlAdapter.Fill(dtProductArea)

                    ' Every row matching all conditions is returned, not just the first.
                    Return dtProductArea
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

    End Function

    ' Returns a DataTable filled with the rows from the "ProductArea" table.
    Friend Overloads Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductArea

        Try
            ' Checked before the WHERE loop, so a bad ORDER BY is reported even when a parameter
            ' name is also wrong.
            CheckProductAreaOrderBy(strOrderBy)

            ' Build the WHERE clause
            Dim alWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build the SQL string
            Dim strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE, as SQL requires; with no parameters
            ' the text becomes "FROM [ProductArea] ORDER BY ..." directly.
            strSQL &= " ORDER BY " & strOrderBy

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Dim dtProductArea As New clsRalbetoDtProductArea
                    sqlAdapter.Fill(dtProductArea)

                    Return dtProductArea
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

    End Function

    ' Returns a DataTable filled with the rows from the "ProductArea" table.
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductArea

        Try
            ' Build the WHERE clause
            Dim alWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build the SQL string
            Dim strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values use LIKE and all other values use =, the same as in
                ' GetDataRowLike, but here every matching row is kept.
                If TypeOf (spParam.Value) Is String Then
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Dim dtProductArea As New clsRalbetoDtProductArea
                    sqlAdapter.Fill(dtProductArea)

                    ' Every row passing all conditions is returned, so a string parameter of just
                    ' "%" puts no limit on its column except that NULLs in it never match.
                    Return dtProductArea
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

    End Function

    ' Returns a DataTable filled with the rows from the "ProductArea" table.
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductArea

        Try
            ' The ORDER BY is checked before the pattern conditions are assembled.
            CheckProductAreaOrderBy(strOrderBy)

            ' Build the WHERE clause
            Dim alWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build the SQL string
            Dim strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf (spParam.Value) Is String Then
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If
            ' Added last, after the LIKE and = conditions, so the sort applies to the filtered
            ' rows only.
            strSQL &= " ORDER BY " & strOrderBy

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Dim dtProductArea As New clsRalbetoDtProductArea
                    sqlAdapter.Fill(dtProductArea)

                    Return dtProductArea
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

    End Function


    ' Returns a DataTable filled with the rows from the "ProductArea" table.
    Friend Overloads Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal intProductAreaID As Integer) As clsRalbetoDtProductArea

        Try
            ' Same fixed ID filter as the GetDataRow overload; only the return shape differs.
            Const strSQL As String = _
                "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                "FROM [ProductArea] " & _
                "WHERE [ProductAreaID] = @ProductAreaID"

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15
                sqlCommand.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Dim dtProductArea As New clsRalbetoDtProductArea
                    sqlAdapter.Fill(dtProductArea)

                    ' Holds zero rows when the ID is not found, instead of the Nothing that the
                    ' GetDataRow overload returns.
                    Return dtProductArea
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

    End Function

    ' Returns a DataTable filled with the rows from the "ProductArea" table.
    Friend Overloads Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal intProductAreaID As Integer) As clsRalbetoDtProductArea

        Try
            ' Validated even though the ID filter usually leaves few rows to sort.
            CheckProductAreaOrderBy(strOrderBy)

            ' The WHERE on ProductAreaID comes before ORDER BY. The ID still goes in as a
            ' parameter, while strOrderBy is concatenated into the text.
            Dim strSQL As String = _
                "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                "FROM [ProductArea] " & _
                "WHERE [ProductAreaID] = @ProductAreaID " & _
                "ORDER BY " & strOrderBy

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15
                sqlCommand.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Dim dtProductArea As New clsRalbetoDtProductArea
                    sqlAdapter.Fill(dtProductArea)

                    Return dtProductArea
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

    End Function


    ' Returns a DataSet filled with the rows from the "ProductArea" table.
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsProductArea

        Try
            ' Build the SQL string
            Const strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea]"

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    ' A new typed DataSet on every call, owned by the caller once it is returned.
                    Dim dsProductArea As New clsRalbetoDsProductArea
                    ' The table name argument sends the rows into the DataTable called
                    ' ProductArea; Fill creates a table of that name if the DataSet has none, and
                    ' adds to the existing one otherwise.
                    sqlAdapter.Fill(dsProductArea, "ProductArea")

                    Return dsProductArea
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

    End Function

    ' Returns a DataSet filled with the rows from the "ProductArea" table.
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsProductArea

        Try
            ' Same ORDER BY check as the table readers, done before the SQL is built.
            CheckProductAreaOrderBy(strOrderBy)

            ' Build the SQL string
            Dim strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea] " & _
                    "ORDER BY " & strOrderBy

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Dim dsProductArea As New clsRalbetoDsProductArea
                    ' The rows arrive in the ProductArea table of the DataSet, already sorted by
                    ' strOrderBy.
                    sqlAdapter.Fill(dsProductArea, "ProductArea")

                    Return dsProductArea
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

    End Function


    ' Returns a DataSet filled with the rows from the "ProductArea" table.
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductArea

        Try
            ' Build the WHERE clause
            Dim alWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build the SQL string
            Dim strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea]"

            ' Same WHERE building as GetDataTable with parameters: each name must start with @,
            ' and the conditions use = joined by AND.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name comes from the parameter name, so a misspelt name fails at the
                ' server rather than here.
                alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15
                ' Each placeholder written into strSQL above gets its value from the matching
                ' parameter object added here.
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Dim dsProductArea As New clsRalbetoDsProductArea
                    ' Only rows matching every parameter are loaded into the ProductArea table of
                    ' the new DataSet.
                    sqlAdapter.Fill(dsProductArea, "ProductArea")

                    Return dsProductArea
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

    End Function

    ' Returns a DataSet filled with the rows from the "ProductArea" table.
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductArea

        Try
            ' A bad ORDER BY stops the call before the parameter names are checked or any SQL is
            ' sent.
            CheckProductAreaOrderBy(strOrderBy)

            ' Build the WHERE clause
            Dim alWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build the SQL string
            Dim strSQL As String = _
                    "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] " & _
                    "FROM [ProductArea]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If
            ' Placed after the WHERE. With no parameters the query is the whole table in this
            ' order.
            strSQL &= " ORDER BY " & strOrderBy

            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 15
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                    Dim dsProductArea As New clsRalbetoDsProductArea
                    ' The rows land in the DataSet's ProductArea table, filtered and sorted.
                    sqlAdapter.Fill(dsProductArea, "ProductArea")

                    Return dsProductArea
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' do nothing, this often happens in a server-based application
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try

    End Function


    ' Accepts only a list of column names, each with an optional ASC or DESC.
    Private Shared Sub CheckProductAreaOrderBy(ByVal strOrderBy As String)
        ' Each item is an optional qualifier ending in a dot, then a name of letters, digits or
        ' underscores with optional brackets, then an optional ASC or DESC; items are separated by
        ' commas, and whitespace around them is allowed. Example: "[ProductAreaSortOrder] DESC,
        ' dbo.ProductAreaID" matches, while "ProductAreaID; x" and "LEN(ProductAreaDescription)"
        ' fail because ; and ( are outside the pattern.
        Const strPattern As String = "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$"

        ' Nothing is turned into an empty string so that IsMatch gets a value, and the empty
        ' string then fails because at least one name is required. IgnoreCase lets asc or Desc
        ' through as well.
        If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), strPattern, Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Names are not checked against the table, so a well-formed but unknown column passes
            ' here and fails at the server instead. Callers wrap this ArgumentException in their
            ' own ApplicationException.
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub


End Class

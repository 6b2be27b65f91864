Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductPackaging

#Region "DataTable"
    ''' <summary>
    ''' Returns the rows whose columns equal every given parameter value, in no guaranteed order.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDtProductPackaging
        ' Everything from building the SQL text to filling the table runs inside this Try. A bad
        ' parameter name, a SQL error and a connection failure therefore all leave the method as
        ' the same exception type. Because the method throws in those cases, no partly built table
        ' ever reaches the caller.
        Try
            Dim strSql As String
            ' Holds one predicate per parameter, in the order the caller passed them. That order
            ' sets the order of the AND terms in the WHERE clause but does not change which rows
            ' match.
            Dim listWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' The column list is fixed, so the returned table always has these two columns
            ' whatever filter is used. The FROM clause has no trailing space, which is why every
            ' part appended later starts with its own space.
            strSql = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging]"

            ' When the method is called with only a connection, the ParamArray is an empty array,
            ' the loop does not run and listWhere stays empty. Each name is checked before the
            ' command is created, so a bad name stops the call before any SQL reaches the server.
            For Each spParam In aspParams
                ' This exception is raised inside the Try, so the catch below wraps it in a second
                ' ApplicationException whose message carries the table error prefix.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' A name written without the sign, such as "ProductPackagingID", fails here.
                    ' The message quotes the rejected name so the caller can tell which argument
                    ' was at fault.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The column name comes from the parameter name with its '@' stripped, so a
                    ' parameter named "@ProductPackaging" yields "[ProductPackaging] =
                    ' @ProductPackaging". The name must therefore match a column of the table
                    ' exactly. Trim also removes any trailing '@'.
                    listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If listWhere.Count > 0 Then
                ' Filters are combined with AND. With no parameters there is no WHERE clause and
                ' every row is returned. For example, "@ProductPackagingID" = 3 and
                ' "@ProductPackaging" = "Box" give "WHERE [ProductPackagingID] =
                ' @ProductPackagingID AND [ProductPackaging] = @ProductPackaging".
                strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If

            ' The command is disposed when this block ends, but the connection passed in is not.
            ' The caller creates that connection and remains responsible for closing and disposing
            ' it.
            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Fifteen seconds, half the SqlCommand default of 30. A query that runs longer
                ' fails with a timeout that reaches the caller as an ApplicationException.
                scmdSelect.CommandTimeout = 15
                ' A SqlParameter can belong to only one command's parameter collection at a time,
                ' and disposing the command does not detach it. The same parameter objects
                ' therefore cannot be passed to a second call.
                scmdSelect.Parameters.AddRange(aspParams)
                ' The adapter receives the command as its SelectCommand and nothing else is set on
                ' it, so here it is used only to read rows.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    ' Assigning to the function name sets the return value. A new typed table is
                    ' created on every call, so rows from an earlier call are never mixed into
                    ' this result.
                    GetDataTable = New clsRalbetoDtProductPackaging
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already open connection is left open. A filter that matches nothing returns
                    ' an empty table rather than raising.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            ' The abort is rethrown unwrapped so it keeps its own type instead of becoming the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so a SqlException's number and
            ' stack trace stay reachable. Its message is also appended to the new text; a timeout,
            ' for example, reads as the table prefix followed by the provider's timeout message.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filter as GetDataTable with parameters, with the rows sorted by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDtProductPackaging
        ' Builds the same SELECT and WHERE text as the parameter overload of GetDataTable. The
        ' only difference is the ORDER BY added at the very end, which SQL requires to come after
        ' the WHERE clause.
        Try
            Dim strSql As String
            Dim listWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging]"

            ' The name check and the way each predicate is built are the same as in GetDataTable,
            ' so the same rule applies: each parameter name without its '@' must be a column of
            ' the table.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters the text becomes "SELECT ... FROM [ProductPackaging] ORDER BY
            ' ..." and every row is returned sorted. The leading space in " ORDER BY " keeps it
            ' apart from the table name or the last WHERE term.
            If listWhere.Count > 0 Then
                strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            ' strOrderBy is appended as written, so it must be a complete ORDER BY list such as
            ' "[ProductPackaging] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The command text is complete before the command is created. The names written into
            ' the WHERE text and the names added to the collection next both come from the same
            ' parameter objects, so they always match.
            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    GetDataTableSort = New clsRalbetoDtProductPackaging
                    ' The server does the sorting. Fill adds the rows in the order they arrive, so
                    ' the table's row order follows the ORDER BY.
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as GetDataTable with parameters, except that String values are matched as LIKE
    ''' patterns.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDtProductPackaging
        ' Builds the same text as GetDataTable with parameters, except for the operator chosen for
        ' each parameter. That choice depends on the runtime type of the parameter's Value, not on
        ' its SqlDbType.
        Try
            Dim strSql As String
            Dim listWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, "@ProductPackagingID" = 3 followed by "@ProductPackaging" =
                    ' "Pal%" gives "[ProductPackagingID] = @ProductPackagingID AND
                    ' [ProductPackaging] LIKE @ProductPackaging".
                    If TypeOf spParam.Value Is String Then
                        ' Only String values are matched with LIKE. The value is passed unchanged,
                        ' so the caller supplies any % or _ wildcards: "Box%" matches every name
                        ' starting with "Box", while "Box" behaves as an exact match. A Nothing or
                        ' DBNull value is not a String and takes the '=' branch.
                        listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Integer, date and other non-String values are compared with '='. A
                        ' numeric ID therefore cannot be pattern-matched through this method.
                        listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If listWhere.Count > 0 Then
                strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    GetDataTableLike = New clsRalbetoDtProductPackaging
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Pattern filter of GetDataTableLike combined with the strOrderBy sort of GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDtProductPackaging
        ' Combines the per-parameter choice between LIKE and '=' from GetDataTableLike with the
        ' trailing sort from GetDataTableSort. All WHERE terms are built before the sort term is
        ' added.
        Try
            Dim strSql As String
            Dim listWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' A DBNull value that reaches '=' is compared with NULL, which matches no
                        ' rows under the default ANSI_NULLS setting. Rows whose column is NULL
                        ' therefore cannot be selected this way.
                        listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If listWhere.Count > 0 Then
                strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            ' The ORDER BY only orders the rows that the LIKE and '=' terms let through; it never
            ' changes which rows come back.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    GetDataTableLikeSort = New clsRalbetoDtProductPackaging
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose ProductPackagingID equals the given value. An ID with no row gives an
    ''' empty table, not an error.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
     ByVal intProductPackagingID As Integer) As clsRalbetoDtProductPackaging

        ' Unlike the parameter overloads, this one has a fixed WHERE clause. There is no name
        ' check, and the ID is the only filter.
        Try
            ' The ID reaches the server as a parameter value, not as text, so the SQL string is
            ' the same for every ID.
            Dim strSql As String = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging] " & _
            "WHERE " & _
                "[ProductPackagingID] = @ProductPackagingID"

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                ' AddWithValue infers the type from the Integer argument, so the value is sent as
                ' SQL int.
                scmdSelect.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    ' Values such as 0 or a negative number are not rejected here. They are sent
                    ' as they are, and the result depends only on which rows hold that ID.
                    GetDataTable = New clsRalbetoDtProductPackaging
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' This message prefix is shared with the other GetDataTable overloads. The stack trace
            ' of the inner exception shows which call actually failed.
            Throw New System.ApplicationException( _
             "clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The ORDER BY follows the ID filter, and strOrderBy must be a complete sort list here as
    ''' well.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, ByVal intProductPackagingID As Integer) _
     As clsRalbetoDtProductPackaging
        ' Builds the ID-filtered query of the overload above, then appends the sort term inside
        ' the same string literal chain.
        Try
            ' The space after @ProductPackagingID separates it from ORDER BY. Without it the text
            ' would read "@ProductPackagingIDORDER BY", and the server would treat that as one
            ' undeclared variable name.
            Dim strSql As String = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging] " & _
            "WHERE " & _
                "[ProductPackagingID] = @ProductPackagingID " & _
             "ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                scmdSelect.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    GetDataTableSort = New clsRalbetoDtProductPackaging
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException( _
             "clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " _
             & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "DataSet"
    ''' <summary>
    ''' Returns the whole table, unfiltered and in no guaranteed order.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsProductPackaging
        ' The query has no WHERE clause and no parameters, so the command is sent with an empty
        ' Parameters collection.
        Try
            Dim strSql As String = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging]"

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    ' Each call creates a new typed dataset. Fill puts the rows into its table,
                    ' and the whole dataset is handed to the caller.
                    GetDataSet = New clsRalbetoDsProductPackaging
                    ' Fill writes into the dataset table named by FieldNameProductPackaging. If no
                    ' table of that name exists in the typed dataset, Fill adds a separate one, so
                    ' the constant must match the typed table's name.
                    sdaAdapter.Fill(GetDataSet, FieldNameProductPackaging)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException( _
             "clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole table, sorted by strOrderBy. The literal space keeps "ORDER BY" from running into the
    ''' table name.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) _
     As clsRalbetoDsProductPackaging
        Try
            Dim strSql As String = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging]" & " " & _
               "ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    GetDataSetSort = New clsRalbetoDsProductPackaging
                    sdaAdapter.Fill(GetDataSetSort, FieldNameProductPackaging)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException( _
             "clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTable with parameters; each parameter name must match a
    ''' column.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDsProductPackaging

        ' Builds the same WHERE text as GetDataTable with parameters. Only the target differs: a
        ' dataset whose table is selected by FieldNameProductPackaging.
        Try
            Dim strSql As String
            Dim listWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If listWhere.Count > 0 Then
                strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    GetDataSet = New clsRalbetoDsProductPackaging
                    ' Filling through the table name lets every dataset reader in this class place
                    ' its rows in the same dataset table, whatever filter produced them.
                    sdaAdapter.Fill(GetDataSet, FieldNameProductPackaging)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException( _
             "clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableSort with parameters.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDsProductPackaging

        ' Called with no parameters, this produces exactly the same SQL text as the overload that
        ' takes only strOrderBy and the connection. Each parameter added narrows the rows before
        ' the sort.
        Try
            Dim strSql As String
            Dim listWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If listWhere.Count > 0 Then
                strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            ' The sort term is added after the WHERE clause, or straight after the table name when
            ' listWhere is empty.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    GetDataSetSort = New clsRalbetoDsProductPackaging
                    sdaAdapter.Fill(GetDataSetSort, FieldNameProductPackaging)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException( _
             "clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableLike; wildcards come from the caller.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
        ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDsProductPackaging

        ' Called only with non-String values, this produces the same SQL as GetDataSet with
        ' parameters, because every term then uses '='.
        Try
            Dim strSql As String
            Dim listWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The type check looks at the value held when this method runs. The same
                    ' parameter object carrying "Box%" gets LIKE, while with an Integer value it
                    ' would get '='.
                    If TypeOf spParam.Value Is String Then
                        listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If listWhere.Count > 0 Then
                strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    GetDataSetLike = New clsRalbetoDsProductPackaging
                    sdaAdapter.Fill(GetDataSetLike, FieldNameProductPackaging)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException( _
             "clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableLikeSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDsProductPackaging

        ' Pattern filtering and sorting as in GetDataTableLikeSort, with the rows written into the
        ' dataset table named by FieldNameProductPackaging.
        Try
            Dim strSql As String
            Dim listWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, "@ProductPackaging" = "%Crate%" selects names that contain
                    ' "Crate" anywhere, because the wildcards in the value are passed through
                    ' unchanged.
                    If TypeOf spParam.Value Is String Then
                        listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If listWhere.Count > 0 Then
                strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    GetDataSetLikeSort = New clsRalbetoDsProductPackaging
                    sdaAdapter.Fill(GetDataSetLikeSort, FieldNameProductPackaging)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException( _
             "clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same query as GetDataTable by ID, filled into the dataset table named by
    ''' FieldNameProductPackaging.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
     ByVal intProductPackagingID As Integer) As clsRalbetoDsProductPackaging

        ' The WHERE text is fixed, so the only input that changes the query is the ID bound to
        ' @ProductPackagingID.
        Try
            Dim strSql As String = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging] " & _
            "WHERE " & _
                "[ProductPackagingID] = @ProductPackagingID"

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                scmdSelect.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    GetDataSet = New clsRalbetoDsProductPackaging
                    sdaAdapter.Fill(GetDataSet, FieldNameProductPackaging)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException( _
             "clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset version of GetDataTableSort by ID: a fixed ID filter, then the sort term, with the
    ''' rows filled into the table named by FieldNameProductPackaging. The sort only orders rows
    ''' that share the given ID.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, ByVal intProductPackagingID As Integer) _
     As clsRalbetoDsProductPackaging
        Try
            Dim strSql As String = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging] " & _
            "WHERE " & _
                "[ProductPackagingID] = @ProductPackagingID " & _
             "ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                scmdSelect.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    GetDataSetSort = New clsRalbetoDsProductPackaging
                    sdaAdapter.Fill(GetDataSetSort, FieldNameProductPackaging)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException( _
             "clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " _
             & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "Record"
    ''' <summary>
    ''' Same query as GetDataSet by ID. A missing ID gives a dataset whose table has no rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
     ByVal intProductPackagingID As Integer) As clsRalbetoDsProductPackaging

        ' The result is the typed dataset, not a single row. Callers read the row from the
        ' dataset's table and must handle the case where that table is empty.
        Try
            Dim strSql As String = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging] " & _
            "WHERE " & _
                "[ProductPackagingID] = @ProductPackagingID"

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                scmdSelect.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)

                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    ' A new dataset is created per call, so two GetRecord calls never share or
                    ' overwrite each other's rows.
                    GetRecord = New clsRalbetoDsProductPackaging
                    sdaAdapter.Fill(GetRecord, FieldNameProductPackaging)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException( _
             "clsRalbetoDbProductPackaging.GetRecord: Error retrieving data from table ""ProductPackaging"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Every row matching all parameters is returned, so more than one row can come back, and no
    ''' parameters return the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
        ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDsProductPackaging

        ' Every parameter is matched with '=' only. A String value such as "Box%" is therefore
        ' compared literally here, and '%' does not act as a wildcard the way it does in the Like
        ' methods.
        Try
            Dim strSql As String
            Dim listWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT " & _
                "[ProductPackagingID], " & _
                "[ProductPackaging] " & _
            "FROM [ProductPackaging]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If listWhere.Count > 0 Then
                strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If

            Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection)
                scmdSelect.CommandTimeout = 15
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                    GetRecord = New clsRalbetoDsProductPackaging
                    ' The rows go into the same dataset table name as in the other dataset
                    ' readers, so callers can read the output of either GetRecord overload in the
                    ' same way.
                    sdaAdapter.Fill(GetRecord, FieldNameProductPackaging)
                End Using
            End Using
        Catch thErr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException( _
             "clsRalbetoDbProductPackaging.GetRecord: Error retrieving data from table ""ProductPackaging"": " _
             & ex.Message, ex)
        End Try
    End Function
#End Region

End Class

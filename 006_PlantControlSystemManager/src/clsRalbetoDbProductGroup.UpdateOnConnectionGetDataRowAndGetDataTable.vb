' Reads and updates rows of the ProductGroup table through ADO.NET SqlClient, always with the
' three columns ProductGroupID, ProductGroupDescription and ProductGroupActive. The Update
' overloads run on a connection the caller supplies, optionally inside the caller's transaction,
' and never open or close it. Every GetDataRow and GetDataTable variant opens its own connection
' from Connection.RalbetoConnectionString, fills a typed clsRalbetoDtProductGroup and closes the
' connection again. The parameter-array overloads turn each SqlParameter's name, minus its '@',
' into a column name and bind the parameter itself for the value; SET items are joined with
' commas, WHERE items with AND, and the Like variants use LIKE for string values. Every failure
' except ThreadAbortException is rethrown as an ApplicationException that names the table and
' keeps the original as InnerException.
Partial Friend NotInheritable Class clsRalbetoDbProductGroup

#Region "Fields"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Updates only the columns named by aspParams for one ProductGroupID, on a connection the
    ''' caller has already opened and keeps ownership of. No transaction is set on the command, so
    ''' on a connection with a pending local transaction SqlClient refuses to execute it; the
    ''' transaction overload is for that case.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intProductGroupID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSql As String
        ' Each entry becomes one "[Column] = @Column" item of the SET list. With no parameters the
        ' list stays empty, the statement has nothing after SET, and the server's syntax error
        ' comes back as the wrapped ApplicationException.
        Dim lstParamSql As New List(Of String) 'To hold SQL code for params

        ' The '@' check below throws inside this Try, so the Catch at the end wraps it once more
        ' and its text appears after the "Error updating record" prefix.
        Try
            'Ensure that all params have leading "@" and add to list
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' TrimStart removes only leading '@' characters, so "@ProductGroupActive" becomes
                ' "[ProductGroupActive] = @ProductGroupActive". Only the value is bound; the name
                ' goes into the SQL text, so it has to be an actual column name of ProductGroup.
                lstParamSql.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            'Build SQL statement
            strSql = "UPDATE [" & "ProductGroup" & "] SET " _
             & String.Join(", ", lstParamSql.ToArray) _
             & " WHERE [" & clsRalbetoDbProductGroup.FieldNameProductGroupID & "] = @ProductGroupID"

            'Create a command object
            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
                ' CommandTimeout is in seconds; after 15 the command is cancelled and the timeout
                ' reaches the caller as the wrapped ApplicationException.
                cmdToExecute.CommandTimeout = 15
                ' The ID is bound under "@" plus the same FieldNameProductGroupID constant that
                ' names the WHERE column, so callers pass only the columns to change and not the
                ' ID.
                cmdToExecute.Parameters.Add("@" & clsRalbetoDbProductGroup.FieldNameProductGroupID, SqlDbType.Int).Value = intProductGroupID

                'Add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                'Execute command
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            ' ex.Message is copied into the new message and ex is kept as InnerException, so the
            ' original SqlException and its stack stay reachable.
            Throw New ApplicationException("clsRalbetoDbProductGroup.Update: Error updating record in table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes both editable columns of one row inside stTransaction. The transaction has to belong
    ''' to scConnection, and committing or rolling back is left to the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intProductGroupID As Integer, ByVal strProductGroupDescription As String, ByVal blnProductGroupActive As Boolean)
        Try
            ' Both columns are always written, so changing one of them needs the current value of
            ' the other; the parameter-array overloads change only the columns passed. The row
            ' count from ExecuteNonQuery is discarded, so an ID that matches no row completes
            ' without error.
            Dim strSql As String = "UPDATE [ProductGroup] SET" _
             & " [ProductGroupDescription] = @ProductGroupDescription," _
             & " [ProductGroupActive] = @ProductGroupActive" _
             & " WHERE [ProductGroupID] = @ProductGroupID"

            'Create a command object
            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Same 15-second limit as the other commands here.
                cmdToExecute.CommandTimeout = 15
                ' The types are set explicitly rather than inferred: Int for the key, VarChar for
                ' the description and Bit for the flag, where True is sent as 1 and False as 0.
                cmdToExecute.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = intProductGroupID
                cmdToExecute.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = strProductGroupDescription
                cmdToExecute.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = blnProductGroupActive

                'Execute command
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            ' Every Update overload uses the same message, so it does not tell which overload
            ' failed.
            Throw New ApplicationException("clsRalbetoDbProductGroup.Update: Error updating record in table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the key and both values from a typed row, such as one returned by GetDataRow, and
    ''' writes them back inside stTransaction, with the same two-column SET as the overload above.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDrProductGroup)
        Try
            Dim strSql As String = "UPDATE [ProductGroup] SET" _
             & " [ProductGroupDescription] = @ProductGroupDescription," _
             & " [ProductGroupActive] = @ProductGroupActive" _
             & " WHERE [ProductGroupID] = @ProductGroupID"

            'Create a command object
            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                ' The default row indexer reads the current version of each column. An ID that was
                ' edited in memory therefore picks the row that has the new ID, and a DBNull value
                ' is sent to the server as SQL NULL.
                cmdToExecute.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = drRow(FieldNameProductGroupID)
                cmdToExecute.Parameters.Add("@ProductGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductGroupDescription)
                cmdToExecute.Parameters.Add("@ProductGroupActive", SqlDbType.Bit).Value = drRow(FieldNameProductGroupActive)

                'Execute command
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Update: Error updating record in table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same dynamic SET list as the first overload, but the command is enlisted in stTransaction.
    ''' An empty aspParams fails on the server in the same way.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intProductGroupID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSql As String
        Dim lstParamSql As New List(Of String) 'To hold SQL code for params

        Try
            'Ensure that all params have leading "@" and add to list
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' This ApplicationException is wrapped again by the Catch below, as in the
                ' overload without a transaction.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: "@ProductGroupDescription" gives "[ProductGroupDescription] =
                ' @ProductGroupDescription".
                lstParamSql.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            'Build SQL statement
            strSql = "UPDATE [" & "ProductGroup" & "] SET " _
             & String.Join(", ", lstParamSql.ToArray) _
             & " WHERE [" & clsRalbetoDbProductGroup.FieldNameProductGroupID & "] = @ProductGroupID"

            'Create a command object
            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                ' The key parameter is added before the caller's parameters; the order in the
                ' collection does not matter to the SQL, which refers to parameters by name.
                cmdToExecute.Parameters.Add("@" & clsRalbetoDbProductGroup.FieldNameProductGroupID, SqlDbType.Int).Value = intProductGroupID

                'Add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                'Execute command
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception stays available as InnerException.
            Throw New ApplicationException("clsRalbetoDbProductGroup.Update: Error updating record in table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole table with no WHERE and keeps only its first row. Without ORDER BY the
    ''' server decides which row that is, and every row is transferred just to fill the table. An
    ''' empty table gives Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrProductGroup
        Dim drRow As clsRalbetoDrProductGroup = Nothing

        Try
            Dim strSql As String

            strSql = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            'Create connection
            Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Each call opens and closes its own connection, so it cannot join a transaction
                ' held by a caller of the Update overloads.
                cn.Open()

                'Create command
                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    ' A query running longer than 15 seconds is cancelled and surfaces as the
                    ' wrapped ApplicationException.
                    cm.CommandTimeout = 15

                    'Create data adapter
                    Using da As New SqlClient.SqlDataAdapter(cm)

                        'Create data table
                        Using dt As New clsRalbetoDtProductGroup
                            ' Fill loads the rows into the typed table, so each row can be cast to
                            ' clsRalbetoDrProductGroup below.
                            da.Fill(dt)

                            'Set record object
                            If dt.Rows.Count > 0 Then drRow = CType(dt.Rows(0), clsRalbetoDrProductGroup)
                        End Using
                    End Using
                End Using

                ' Dispose at End Using would close the connection as well; when an exception is
                ' thrown, only the Using closes it.
                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            ' The typed table and adapter have been disposed by the Using blocks before this wrap
            ' happens.
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataRow: Error retrieving data from table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try

        ' The result is Nothing when no row was found; callers must test for it before reading
        ' columns.
        Return drRow
    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProductGroup
        Dim drRow As clsRalbetoDrProductGroup = Nothing

        Try
            Dim strSql As String
            Dim lstParamSql As New List(Of String) 'To hold SQL code for params
            Dim spParam As SqlClient.SqlParameter

            strSql = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            'Build array of parameter SQL
            For Each spParam In aspParams
                ' The check throws inside the Try, so the caller sees it wrapped with the "Error
                ' retrieving data" prefix.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim strips '@' from both ends of the name, while the Update overloads strip
                ' only the leading one; for normal names such as "@ProductGroupID" both give
                ' "ProductGroupID".
                lstParamSql.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'Add SQL for WHERE clause
            If lstParamSql.Count > 0 Then strSql &= " WHERE " & Join(lstParamSql.ToArray, " AND ")

            'Create connection
            Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()

                'Create command
                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    'Add parameters
                    cm.Parameters.AddRange(aspParams)

                    'Create data adapter
                    Using da As New SqlClient.SqlDataAdapter(cm)

                        'Create data table
                        Using dt As New clsRalbetoDtProductGroup
                            ' A row must match every item because the items are joined with AND;
                            ' one item that matches nothing leaves the table empty and the result
                            ' Nothing.
                            da.Fill(dt)

                            'Set record object
                            If dt.Rows.Count > 0 Then drRow = CType(dt.Rows(0), clsRalbetoDrProductGroup)
                        End Using
                    End Using
                End Using

                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataRow: Error retrieving data from table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try

        Return drRow
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProductGroup
        Dim drRow As clsRalbetoDrProductGroup = Nothing

        Try
            Dim strSql As String
            Dim lstParamSql As New List(Of String) 'To hold SQL code for params
            Dim spParam As SqlClient.SqlParameter

            strSql = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            'Build array of parameter SQL
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. Nothing and DBNull.Value are not String, so they take "=", and under
                ' the default ANSI_NULLS setting "= NULL" matches no rows.
                If TypeOf (spParam.Value) Is String Then
                    ' Wildcard characters in the value, such as '%' and '_', are interpreted by
                    ' LIKE.
                    lstParamSql.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParamSql.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add SQL for WHERE clause
            If lstParamSql.Count > 0 Then strSql &= " WHERE " & Join(lstParamSql.ToArray, " AND ")

            'Create connection
            Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()

                'Create command
                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    'Add parameters
                    cm.Parameters.AddRange(aspParams)

                    'Create data adapter
                    Using da As New SqlClient.SqlDataAdapter(cm)

                        'Create data table
                        Using dt As New clsRalbetoDtProductGroup
                            da.Fill(dt)

                            'Set record object
                            If dt.Rows.Count > 0 Then drRow = CType(dt.Rows(0), clsRalbetoDrProductGroup)
                        End Using
                    End Using
                End Using

                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message says GetDataRow for this method as well.
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataRow: Error retrieving data from table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Looks up one row by its key. AddWithValue infers an Int parameter from the Integer argument;
    ''' if several rows share the ID, only the first filled row is returned, and a missing ID gives
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intProductGroupID As Integer) As clsRalbetoDrProductGroup
        Dim drRow As clsRalbetoDrProductGroup = Nothing

        Try
            Dim strSql As String

            ' The parameter name in this SQL has to match the literal "@ProductGroupID" added to
            ' the command below.
            strSql = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] WHERE [ProductGroupID] = @ProductGroupID"

            'Create connection
            Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()

                'Create command
                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    'Add parameters
                    cm.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

                    'Create data adapter
                    Using da As New SqlClient.SqlDataAdapter(cm)

                        'Create data table
                        Using dt As New clsRalbetoDtProductGroup
                            ' The connection is used only while Fill runs; the row returned
                            ' afterwards holds no connection.
                            da.Fill(dt)

                            'Set record object
                            If dt.Rows.Count > 0 Then drRow = CType(dt.Rows(0), clsRalbetoDrProductGroup)
                        End Using
                    End Using
                End Using

                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors from opening the connection and from Fill are wrapped the same way.
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataRow: Error retrieving data from table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Returns every row in the order the server sends them. The table is not in a Using because it
    ''' is handed to the caller, who then owns it.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtProductGroup
        Dim dt As clsRalbetoDtProductGroup

        Try
            Dim strSql As String

            strSql = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            'Create connection
            Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' A failure here leaves dt unassigned, but the Catch always throws, so the Return
                ' below is never reached without a filled table.
                cn.Open()

                'Create command
                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    ' Same 15-second limit as the other queries.
                    cm.CommandTimeout = 15

                    'Create data adapter
                    Using da As New SqlClient.SqlDataAdapter(cm)

                        'Create data table
                        dt = New clsRalbetoDtProductGroup

                        'Fill data table
                        da.Fill(dt)
                    End Using
                End Using

                ' Closing before the return leaves the caller with a disconnected table.
                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            ' The typed table created inside the Try is dropped when this is thrown; the caller
            ' gets no partial table.
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try

        ' When no rows exist this is an empty table, not Nothing, unlike GetDataRow.
        Return dt
    End Function

    ''' <summary>
    ''' strOrderBy is placed into the SQL exactly as given. It must be valid ORDER BY text such as
    ''' "[ProductGroupDescription] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtProductGroup
        ' Owned by the caller after return, as in GetDataTable.
        Dim dt As clsRalbetoDtProductGroup

        Try
            Dim strSql As String

            ' The sort is done by the server, so the row index order of the returned table follows
            ' ORDER BY; OrderByTerm's result is placed directly after it, with no WHERE in this
            ' overload.
            strSql = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] ORDER BY " & OrderByTerm(strOrderBy)

            'Create connection
            Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()

                'Create command
                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    ' Same 15-second limit; sorting a large table counts toward it.
                    cm.CommandTimeout = 15

                    'Create data adapter
                    Using da As New SqlClient.SqlDataAdapter(cm)

                        'Create data table
                        dt = New clsRalbetoDtProductGroup

                        'Fill data table
                        da.Fill(dt)
                    End Using
                End Using

                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every given parameter, ANDed as in GetDataRow with
    ''' parameters; with no parameters every row is returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductGroup
        Dim dt As clsRalbetoDtProductGroup

        Try
            Dim strSql As String
            Dim lstParamSql As New List(Of String) 'To hold SQL code for params
            Dim spParam As SqlClient.SqlParameter

            strSql = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            'Build array of parameter SQL
            For Each spParam In aspParams
                ' A name without '@' fails before any connection is opened.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Column name from the parameter name with '@' trimmed; only the value is bound.
                lstParamSql.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'Add SQL for WHERE clause
            If lstParamSql.Count > 0 Then strSql &= " WHERE " & Join(lstParamSql.ToArray, " AND ")

            'Create connection
            Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Opened only after the SQL text is complete, so name errors never open a
                ' connection.
                cn.Open()

                'Create command
                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    'Add parameters
                    cm.Parameters.AddRange(aspParams)

                    'Create data adapter
                    Using da As New SqlClient.SqlDataAdapter(cm)

                        'Create data table
                        dt = New clsRalbetoDtProductGroup

                        'Fill data table
                        da.Fill(dt)
                    End Using
                End Using

                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            ' Same wrapping as the other GetDataTable variants.
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Filters as GetDataTable with parameters, then sorts by strOrderBy. The same rule applies:
    ''' the ORDER BY text is used verbatim, and an empty one leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductGroup
        ' strOrderBy comes before aspParams because a ParamArray must be the last parameter in
        ' Visual Basic.
        Dim dt As clsRalbetoDtProductGroup

        Try
            Dim strSql As String
            Dim lstParamSql As New List(Of String) 'To hold SQL code for params
            Dim spParam As SqlClient.SqlParameter

            strSql = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            'Build array of parameter SQL
            For Each spParam In aspParams
                ' Rejected names are wrapped by the Catch below.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each parameter adds one equality condition on the column of the same name.
                lstParamSql.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'Add SQL for WHERE clause
            If lstParamSql.Count > 0 Then strSql &= " WHERE " & Join(lstParamSql.ToArray, " AND ")

            ' Appended only after the optional WHERE, because SQL requires ORDER BY to follow the
            ' WHERE clause.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create connection
            Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()

                'Create command
                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    ' The limit covers both filtering and sorting on the server.
                    cm.CommandTimeout = 15

                    'Add parameters
                    cm.Parameters.AddRange(aspParams)

                    'Create data adapter
                    Using da As New SqlClient.SqlDataAdapter(cm)

                        'Create data table
                        dt = New clsRalbetoDtProductGroup

                        'Fill data table
                        da.Fill(dt)
                    End Using
                End Using

                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message says GetDataTable for the sorted variant too.
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try

        Return dt
    End Function

    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductGroup
        Dim dt As clsRalbetoDtProductGroup

        Try
            Dim strSql As String
            Dim lstParamSql As New List(Of String) 'To hold SQL code for params
            Dim spParam As SqlClient.SqlParameter

            strSql = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            'Build array of parameter SQL
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' As in GetDataRowLike, the branch is chosen by Value's runtime type; Nothing and
                ' DBNull take "=".
                If TypeOf (spParam.Value) Is String Then
                    lstParamSql.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParamSql.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add SQL for WHERE clause
            If lstParamSql.Count > 0 Then strSql &= " WHERE " & Join(lstParamSql.ToArray, " AND ")

            'Create connection
            Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Opened only after the WHERE text has been built.
                cn.Open()

                'Create command
                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    'Add parameters
                    cm.Parameters.AddRange(aspParams)

                    'Create data adapter
                    Using da As New SqlClient.SqlDataAdapter(cm)

                        'Create data table
                        dt = New clsRalbetoDtProductGroup

                        'Fill data table
                        da.Fill(dt)
                    End Using
                End Using

                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataTableLike with a server-side sort; strOrderBy comes first
    ''' because the ParamArray has to be last.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductGroup
        Dim dt As clsRalbetoDtProductGroup

        Try
            Dim strSql As String
            Dim lstParamSql As New List(Of String) 'To hold SQL code for params
            Dim spParam As SqlClient.SqlParameter

            strSql = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            'Build array of parameter SQL
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values give LIKE, everything else "=", joined with AND.
                If TypeOf (spParam.Value) Is String Then
                    lstParamSql.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParamSql.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add SQL for WHERE clause
            If lstParamSql.Count > 0 Then strSql &= " WHERE " & Join(lstParamSql.ToArray, " AND ")

            ' Added after the WHERE so the statement stays valid whether or not any filter was
            ' built.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create connection
            Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()

                'Create command
                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    ' Same 15-second limit.
                    cm.CommandTimeout = 15

                    'Add parameters
                    cm.Parameters.AddRange(aspParams)

                    'Create data adapter
                    Using da As New SqlClient.SqlDataAdapter(cm)

                        'Create data table
                        dt = New clsRalbetoDtProductGroup

                        'Fill data table
                        da.Fill(dt)
                    End Using
                End Using

                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors reach the caller wrapped, with the SQL error as InnerException.
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Table form of the key lookup: zero rows when the ID does not exist, where
    ''' GetDataRow(Integer) returns Nothing instead.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intProductGroupID As Integer) As clsRalbetoDtProductGroup
        Dim dt As clsRalbetoDtProductGroup

        Try
            Dim strSql As String

            strSql = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] WHERE [ProductGroupID] = @ProductGroupID"

            'Create connection
            Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Each call opens its own connection, independent of any Update transaction.
                cn.Open()

                'Create command
                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    'Add parameters
                    cm.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

                    'Create data adapter
                    Using da As New SqlClient.SqlDataAdapter(cm)

                        'Create data table
                        dt = New clsRalbetoDtProductGroup

                        'Fill data table
                        da.Fill(dt)
                    End Using
                End Using

                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            'Ignore ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table """ & "ProductGroup" & """: " & ex.Message, ex)
        End Try

        ' The caller owns the returned table.
        Return dt
    End Function

#End Region

End Class

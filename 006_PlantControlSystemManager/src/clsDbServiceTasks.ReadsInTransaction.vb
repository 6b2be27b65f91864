' Reads the ServiceTasks table through a connection and optional transaction that the caller
' supplies, and returns the rows as a single typed row, a typed table or a typed data set. Every
' method selects the same ten columns, so all results have the same shape. The methods differ in
' how they filter and sort: no WHERE clause, a WHERE on the task ID, or one clause per
' SqlParameter (with '=' or, in the Like variants, LIKE for string values), and some add an ORDER
' BY built by OrderByTerm. In the parameter-driven variants the column name comes from the
' parameter name. Every failure except a thread abort is rethrown as an ApplicationException that
' keeps the original as its inner exception, and no method commits, rolls back or disposes the
' caller's connection or transaction.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbServiceTasks


    '''************************************************************************************************
    ''' <name>GetDataRow</name>
    ''' <summary>
    '''   Fetches the data row from the database. Uses command SELECT.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <param name="aspParams">
    '''   The asp parameters.
    ''' </param>
    ''' <returns>
    '''   The requested datarow.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataRow(scConnection As SqlConnection, _
                                      stTransaction As SqlTransaction, _
                                      ParamArray aspParams() As SqlParameter) As clsDrServiceTasks

        '*** Declarations
        Dim drReturned As clsDrServiceTasks
        ' Returns the first row that matches every parameter, or Nothing when no row matches. With
        ' no parameters the query has no WHERE clause, so the first row of the whole table comes
        ' back. There is no ORDER BY, and SQL Server then promises no order, so when several rows
        ' match, which one is returned is not fixed.
        Dim strSQL As String
        Dim aspParam As SqlParameter
        ' Holds one "[column] = @name" fragment per parameter; the fragments are joined with AND
        ' after the loop.
        Dim lstWhere As New List(Of String)

        '*** Default return value
        drReturned = Nothing

        ' The name checks below also run inside Try, so a bad parameter name reaches the caller
        ' wrapped by the general handler, not as the bare exception thrown in the loop.
        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                          "[fldServiceTasksID]" & _
                          ", [fldServiceTasksDescription]" & _
                          ", [fldServiceTasksSchedule]" & _
                          ", [fldServiceTasksExecuted]" & _
                          ", [fldServiceTasksActive]" & _
                          ", [fldServiceTasksDays]" & _
                          ", [fldServiceTasksTypeID]" & _
                          ", [fldServiceTasksPriority]" & _
                          ", [fldServiceTasksNote]" & _
                          ", [fldServiceTasksParameters]" & _
                        " FROM [ServiceTasks]"
            '*** WHERE clause
            For Each aspParam In aspParams
                ' The column name is derived from the parameter name, so a name without the
                ' leading '@', such as 'fldServiceTasksActive', is refused before any SQL is sent.
                ' A Nothing element in the array fails here on ParameterName and is wrapped like
                ' any other error.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name. For example,
                    ' '@fldServiceTasksTypeID' gives "[fldServiceTasksTypeID] =
                    ' @fldServiceTasksTypeID". A name that is not a column of ServiceTasks passes
                    ' this check, but the server then rejects the query with an invalid column
                    ' error, which is wrapped below.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Two parameters '@fldServiceTasksActive' and '@fldServiceTasksTypeID' give " WHERE
            ' [fldServiceTasksActive] = @fldServiceTasksActive AND [fldServiceTasksTypeID] =
            ' @fldServiceTasksTypeID". An empty array adds nothing and leaves the query
            ' unfiltered.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is 30 seconds, the same as SqlCommand's default. When it runs out, a
                ' SqlException is raised and then wrapped by the general handler.
                cmdToExecute.CommandTimeout = 30
                ' The caller's parameter objects are bound as they are, so their names match the
                ' placeholders built above by construction. ADO.NET lets a SqlParameter belong to
                ' only one parameter collection at a time, so these objects now belong to this
                ' command.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Fill opens the connection if it is closed and closes it again afterwards. When a
                ' transaction is passed, the connection is already open, and the command must
                ' carry that pending transaction or ADO.NET refuses to run it.
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' The temporary typed table is disposed when this block ends. Only its first
                    ' row is handed back.
                    Using dtbFilled As clsDtServiceTasks = New clsDtServiceTasks
                        daToFill.Fill(dtbFilled)
                        ' An empty result leaves drReturned at Nothing, so a missing row is
                        ' reported by the return value, not by an exception.
                        If dtbFilled.Rows.Count > 0 Then
                            drReturned = dtbFilled.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            ' ThreadAbortException is handled by the earlier clause because VB tests Catch clauses
            ' in order. Every other failure, including the ApplicationException for a bad
            ' parameter name, is wrapped here with the original kept as InnerException.
            Throw New ApplicationException("clsDbServiceTasks.GetDataRow: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        ' This line is reached only after a successful query, because both handlers rethrow.
        Return drReturned

    End Function


    '''************************************************************************************************
    ''' <name>GetDataRowLike</name>
    ''' <summary>
    '''   Fetches the data row from the database. Uses command SELECT.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <param name="aspParams">
    '''   The asp parameters.
    ''' </param>
    ''' <returns>
    '''   The requested datarow.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataRowLike(scConnection As SqlConnection, _
                                      stTransaction As SqlTransaction, _
                                      ParamArray aspParams() As SqlParameter) As clsDrServiceTasks

        '*** Declarations
        Dim drReturned As clsDrServiceTasks
        ' Works like the parameter-array GetDataRow, except that string-valued parameters are
        ' compared with LIKE. It returns the first matching row, or Nothing when no row matches.
        Dim strSQL As String
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)

        '*** Default return value
        drReturned = Nothing

        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                          "[fldServiceTasksID]" & _
                          ", [fldServiceTasksDescription]" & _
                          ", [fldServiceTasksSchedule]" & _
                          ", [fldServiceTasksExecuted]" & _
                          ", [fldServiceTasksActive]" & _
                          ", [fldServiceTasksDays]" & _
                          ", [fldServiceTasksTypeID]" & _
                          ", [fldServiceTasksPriority]" & _
                          ", [fldServiceTasksNote]" & _
                          ", [fldServiceTasksParameters]" & _
                        " FROM [ServiceTasks]"
            '*** WHERE clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' The operator is chosen by the runtime type of Value. A String gets LIKE, so
                    ' the caller can embed the % and _ wildcards, while numbers, dates and
                    ' booleans get '='. A Nothing or DBNull value is not a String, so it also gets
                    ' '='.
                    If TypeOf aspParam.Value Is String Then
                        ' For example, '@fldServiceTasksDescription' with the value 'Backup%'
                        ' gives "[fldServiceTasksDescription] LIKE @fldServiceTasksDescription"
                        ' and matches descriptions that begin with 'Backup'. A string without
                        ' wildcards acts much like an equality test.
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            ' LIKE and '=' fragments are joined the same way, for example " WHERE
            ' [fldServiceTasksDescription] LIKE @fldServiceTasksDescription AND
            ' [fldServiceTasksActive] = @fldServiceTasksActive".
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' String values are sent exactly as given, and nothing escapes their wildcard
                ' characters. A literal % or _ in a value therefore acts as a wildcard.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Using dtbFilled As clsDtServiceTasks = New clsDtServiceTasks
                        daToFill.Fill(dtbFilled)
                        If dtbFilled.Rows.Count > 0 Then
                            ' Only the first match is kept. With a pattern, several rows may
                            ' match, and without ORDER BY it is not fixed which of them comes
                            ' first.
                            drReturned = dtbFilled.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            ' Errors are wrapped the same way as in the other readers; the inner exception keeps
            ' the server's error.
            Throw New ApplicationException("clsDbServiceTasks.GetDataRow: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        Return drReturned

    End Function


    '''************************************************************************************************
    ''' <name>GetDataRow</name>
    ''' <summary>
    '''   Fetches the data row from the database. Uses command SELECT.
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <returns>
    '''   The requested datarow.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataRow(scConnection As SqlConnection, _
                                          stTransaction As SqlTransaction, _
                                          lngfldServiceTasksID As Long) As clsDrServiceTasks

        '*** Declarations
        Dim drReturned As clsDrServiceTasks
        ' Looks a task up by its ID. The method builds the parameter itself, so it needs no name
        ' checks. It returns the row, or Nothing when the ID is not present.
        Dim strSQL As String

        '*** Default return value
        drReturned = Nothing

        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                          "[fldServiceTasksID]" & _
                          ", [fldServiceTasksDescription]" & _
                          ", [fldServiceTasksSchedule]" & _
                          ", [fldServiceTasksExecuted]" & _
                          ", [fldServiceTasksActive]" & _
                          ", [fldServiceTasksDays]" & _
                          ", [fldServiceTasksTypeID]" & _
                          ", [fldServiceTasksPriority]" & _
                          ", [fldServiceTasksNote]" & _
                          ", [fldServiceTasksParameters]" & _
                        " FROM [ServiceTasks]" & _
                        " WHERE [fldServiceTasksID] = @fldServiceTasksID"

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.BigInt from the Long argument. The name must stay
                ' identical to the '@fldServiceTasksID' placeholder in the SQL text above.
                cmdToExecute.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Using dtbFilled As clsDtServiceTasks = New clsDtServiceTasks
                        daToFill.Fill(dtbFilled)
                        ' Zero rows yields Nothing. If more than one row carried the ID, only the
                        ' first would be returned.
                        If dtbFilled.Rows.Count > 0 Then
                            drReturned = dtbFilled.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            ' A failed lookup is rethrown as an ApplicationException that names the table and
            ' keeps the original error as InnerException.
            Throw New ApplicationException("clsDbServiceTasks.GetDataRow: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        Return drReturned

    End Function


    '''************************************************************************************************
    ''' <name>GetDataTable</name>
    ''' <summary>
    '''   Fills a datatable. Uses command "SELECT".
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <returns>
    '''   The filled datatable.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataTable(scConnection As SqlConnection, _
                                        stTransaction As SqlTransaction) As clsDtServiceTasks

        '*** Declarations
        Dim strSQL As String
        ' Returns every row of ServiceTasks in a new typed table, in whatever order the server
        ' delivers them. An empty ServiceTasks table gives a table with no rows, not Nothing.
        Dim tblReturned As clsDtServiceTasks

        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                        "[fldServiceTasksID]" & _
                        ", [fldServiceTasksDescription]" & _
                        ", [fldServiceTasksSchedule]" & _
                        ", [fldServiceTasksExecuted]" & _
                        ", [fldServiceTasksActive]" & _
                        ", [fldServiceTasksDays]" & _
                        ", [fldServiceTasksTypeID]" & _
                        ", [fldServiceTasksPriority]" & _
                        ", [fldServiceTasksNote]" & _
                        ", [fldServiceTasksParameters]" & _
                    " FROM [ServiceTasks]"

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' The table is created inside the Using block but is not part of it. It is not
                    ' disposed here because it is the return value and passes to the caller.
                    tblReturned = New clsDtServiceTasks
                    ' Fill maps the result columns to the table's columns by name and, by default,
                    ' adds any column the table lacks. Keeping the same column list in every
                    ' method therefore fills the same columns each time.
                    daToFill.Fill(tblReturned)
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        ' Reached only after Fill succeeded, so tblReturned is always assigned at this point.
        Return tblReturned

    End Function

    '''************************************************************************************************
    ''' <name>GetDataTableSort</name>
    ''' <summary>
    '''   Fills a datatable. Uses command "SELECT".
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   The sort parameter
    ''' </param>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <returns>
    '''   The filled datatable.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            scConnection As SqlConnection, _
                                            stTransaction As SqlTransaction) As clsDtServiceTasks

        '*** Declarations
        Dim strSQL As String
        ' Same as the unfiltered GetDataTable plus an ORDER BY. The text from OrderByTerm is
        ' concatenated into the SQL, not bound as a parameter, so it must form a valid ordering
        ' for this table; otherwise the query fails and is wrapped below.
        Dim tblReturned As clsDtServiceTasks

        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                        "[fldServiceTasksID]" & _
                        ", [fldServiceTasksDescription]" & _
                        ", [fldServiceTasksSchedule]" & _
                        ", [fldServiceTasksExecuted]" & _
                        ", [fldServiceTasksActive]" & _
                        ", [fldServiceTasksDays]" & _
                        ", [fldServiceTasksTypeID]" & _
                        ", [fldServiceTasksPriority]" & _
                        ", [fldServiceTasksNote]" & _
                        ", [fldServiceTasksParameters]" & _
                    " FROM [ServiceTasks] ORDER BY " & OrderByTerm(strOrderBy)

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    tblReturned = New clsDtServiceTasks
                    ' Fill adds rows in the order the server returns them, so the table's row
                    ' order follows the ORDER BY.
                    daToFill.Fill(tblReturned)
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            ' Sorting errors, such as an unknown column in the ordering, arrive here as
            ' SqlException and are wrapped with the same message prefix as the unsorted reader.
            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        Return tblReturned

    End Function

    '''************************************************************************************************
    ''' <name>GetDataTable</name>
    ''' <summary>
    '''   Fills a datatable. Uses command "SELECT".
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <param name="aspParams">
    '''   The parameters to use in the query.
    ''' </param>
    ''' <returns>
    '''   The filled datatable.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataTable(scConnection As SqlConnection, _
                                        stTransaction As SqlTransaction, _
                                        ParamArray aspParams() As SqlParameter) As clsDtServiceTasks

        '*** Declarations
        Dim strSQL As String
        ' Returns all rows that match every parameter with '='. An empty parameter array gives the
        ' whole table. A call with no parameter arguments binds to the overload without
        ' ParamArray, because VB prefers a candidate that needs no ParamArray expansion; both
        ' build the same query.
        Dim tblReturned As clsDtServiceTasks
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)

        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                        "[fldServiceTasksID]" & _
                        ", [fldServiceTasksDescription]" & _
                        ", [fldServiceTasksSchedule]" & _
                        ", [fldServiceTasksExecuted]" & _
                        ", [fldServiceTasksActive]" & _
                        ", [fldServiceTasksDays]" & _
                        ", [fldServiceTasksTypeID]" & _
                        ", [fldServiceTasksPriority]" & _
                        ", [fldServiceTasksNote]" & _
                        ", [fldServiceTasksParameters]" & _
                    " FROM [ServiceTasks]"
            '*** WHERE clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' As in GetDataRow, the bracketed column is the parameter name with its '@'
                    ' removed.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Each extra parameter narrows the result, because the fragments are joined with AND,
            ' never OR.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' If two parameters share a name, the batch sent to the server declares that
                ' variable twice, and the server rejects it.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    tblReturned = New clsDtServiceTasks
                    ' When no row matches, an empty table is returned, not Nothing.
                    daToFill.Fill(tblReturned)
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        Return tblReturned

    End Function

    '''************************************************************************************************
    ''' <name>GetDataTableSort</name>
    ''' <summary>
    '''   Fills a datatable. Uses command "SELECT".
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   The sort parameter
    ''' </param>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <param name="aspParams">
    '''   The parameters to use in the query.
    ''' </param>
    ''' <returns>
    '''   The filled datatable.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            scConnection As SqlConnection, _
                                            stTransaction As SqlTransaction, _
                                            ParamArray aspParams() As SqlParameter) As clsDtServiceTasks

        '*** Declarations
        Dim strSQL As String
        ' Combines the '=' filter of the parameter-array GetDataTable with the ordering of
        ' GetDataTableSort. With an empty parameter array it produces the same SQL as the
        ' unfiltered sorted overload.
        Dim tblReturned As clsDtServiceTasks
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)

        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                        "[fldServiceTasksID]" & _
                        ", [fldServiceTasksDescription]" & _
                        ", [fldServiceTasksSchedule]" & _
                        ", [fldServiceTasksExecuted]" & _
                        ", [fldServiceTasksActive]" & _
                        ", [fldServiceTasksDays]" & _
                        ", [fldServiceTasksTypeID]" & _
                        ", [fldServiceTasksPriority]" & _
                        ", [fldServiceTasksNote]" & _
                        ", [fldServiceTasksParameters]" & _
                    " FROM [ServiceTasks]"
            '*** WHERE clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Example: '@fldServiceTasksPriority' adds "[fldServiceTasksPriority] =
                    ' @fldServiceTasksPriority", and the ORDER BY text is appended after all such
                    ' fragments.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY must come after the WHERE clause, so it is appended last. strOrderBy is
            ' inserted as given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Only the WHERE placeholders are bound; the ORDER BY text carries no parameters.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    tblReturned = New clsDtServiceTasks
                    ' Rows arrive already filtered and sorted by the server; the table itself
                    ' applies no sort.
                    daToFill.Fill(tblReturned)
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        Return tblReturned

    End Function

    '''************************************************************************************************
    ''' <name>GetDataTableLike</name>
    ''' <summary>
    '''   Fills a datatable. Uses command "SELECT".
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <param name="aspParams">
    '''   The parameters to use in the query.
    ''' </param>
    ''' <returns>
    '''   The filled datatable.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataTableLike(scConnection As SqlConnection, _
                                        stTransaction As SqlTransaction, _
                                        ParamArray aspParams() As SqlParameter) As clsDtServiceTasks

        '*** Declarations
        Dim strSQL As String
        ' Returns every row that matches all parameters, using LIKE for string values and '=' for
        ' the rest, as GetDataRowLike does. Unlike GetDataRowLike, it keeps all matches, not just
        ' the first.
        Dim tblReturned As clsDtServiceTasks
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)

        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                        "[fldServiceTasksID]" & _
                        ", [fldServiceTasksDescription]" & _
                        ", [fldServiceTasksSchedule]" & _
                        ", [fldServiceTasksExecuted]" & _
                        ", [fldServiceTasksActive]" & _
                        ", [fldServiceTasksDays]" & _
                        ", [fldServiceTasksTypeID]" & _
                        ", [fldServiceTasksPriority]" & _
                        ", [fldServiceTasksNote]" & _
                        ", [fldServiceTasksParameters]" & _
                    " FROM [ServiceTasks]"
            '*** WHERE clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' The operator is decided separately for each parameter, so one call can mix
                    ' patterns and exact values.
                    If TypeOf aspParam.Value Is String Then
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            ' With no parameters no WHERE is added, and every row of the table is returned.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    tblReturned = New clsDtServiceTasks
                    ' When the pattern matches nothing, an empty table comes back, not Nothing.
                    daToFill.Fill(tblReturned)
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        Return tblReturned

    End Function

    '''************************************************************************************************
    ''' <name>GetDataTableLikeSort</name>
    ''' <summary>
    '''   Fills a datatable. Uses command "SELECT".
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   The sort parameter
    ''' </param>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <param name="aspParams">
    '''   The parameters to use in the query.
    ''' </param>
    ''' <returns>
    '''   The filled datatable.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                            scConnection As SqlConnection, _
                                            stTransaction As SqlTransaction, _
                                            ParamArray aspParams() As SqlParameter) As clsDtServiceTasks

        '*** Declarations
        Dim strSQL As String
        ' Applies the pattern filtering of GetDataTableLike and then the ordering from
        ' OrderByTerm.
        Dim tblReturned As clsDtServiceTasks
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)

        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                        "[fldServiceTasksID]" & _
                        ", [fldServiceTasksDescription]" & _
                        ", [fldServiceTasksSchedule]" & _
                        ", [fldServiceTasksExecuted]" & _
                        ", [fldServiceTasksActive]" & _
                        ", [fldServiceTasksDays]" & _
                        ", [fldServiceTasksTypeID]" & _
                        ", [fldServiceTasksPriority]" & _
                        ", [fldServiceTasksNote]" & _
                        ", [fldServiceTasksParameters]" & _
                    " FROM [ServiceTasks]"
            '*** WHERE clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' String values become LIKE fragments and all other values become '='
                    ' fragments, exactly as in GetDataTableLike.
                    If TypeOf aspParam.Value Is String Then
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The ORDER BY is added whether or not there are parameters, so a call without filters
            ' still returns sorted rows: "SELECT … FROM [ServiceTasks] ORDER BY …".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    tblReturned = New clsDtServiceTasks
                    ' The table's row order follows the sort, and its contents follow the LIKE and
                    ' '=' filter.
                    daToFill.Fill(tblReturned)
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        Return tblReturned

    End Function

    '''************************************************************************************************
    ''' <name>GetDataTable</name>
    ''' <summary>
    '''   Fills a datatable. Uses command "SELECT".
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <returns>
    '''   The filled datatable.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataTable(scConnection As SqlConnection, _
                                        stTransaction As SqlTransaction, lngfldServiceTasksID As Long) As clsDtServiceTasks

        '*** Declarations
        Dim strSQL As String
        ' Returns a table with the rows that have the given task ID, or no rows when the ID is
        ' absent. Unlike GetDataRow by ID, it returns an empty table, not Nothing, when nothing
        ' matches.
        Dim tblReturned As clsDtServiceTasks

        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                        "[fldServiceTasksID]" & _
                        ", [fldServiceTasksDescription]" & _
                        ", [fldServiceTasksSchedule]" & _
                        ", [fldServiceTasksExecuted]" & _
                        ", [fldServiceTasksActive]" & _
                        ", [fldServiceTasksDays]" & _
                        ", [fldServiceTasksTypeID]" & _
                        ", [fldServiceTasksPriority]" & _
                        ", [fldServiceTasksNote]" & _
                        ", [fldServiceTasksParameters]" & _
                    " FROM [ServiceTasks]" & _
                    " WHERE [fldServiceTasksID] = @fldServiceTasksID"

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The Long argument is bound as BigInt, and the name must match the placeholder in
                ' the WHERE text.
                cmdToExecute.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    tblReturned = New clsDtServiceTasks
                    ' The table holds the matching rows; any further processing is left to the
                    ' caller.
                    daToFill.Fill(tblReturned)
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        Return tblReturned

    End Function

    '''************************************************************************************************
    ''' <name>GetDataTableSort</name>
    ''' <summary>
    '''   Fills a datatable. Uses command "SELECT".
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   The sort parameter
    ''' </param>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <returns>
    '''   The filled datatable.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            scConnection As SqlConnection, _
                                            stTransaction As SqlTransaction, lngfldServiceTasksID As Long) _
                                            As clsDtServiceTasks

        '*** Declarations
        Dim strSQL As String
        ' An ID lookup with an ORDER BY. When only one row has the ID, the sort changes nothing
        ' visible, but the text from OrderByTerm must still form a valid clause or the query
        ' fails.
        Dim tblReturned As clsDtServiceTasks

        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                        "[fldServiceTasksID]" & _
                        ", [fldServiceTasksDescription]" & _
                        ", [fldServiceTasksSchedule]" & _
                        ", [fldServiceTasksExecuted]" & _
                        ", [fldServiceTasksActive]" & _
                        ", [fldServiceTasksDays]" & _
                        ", [fldServiceTasksTypeID]" & _
                        ", [fldServiceTasksPriority]" & _
                        ", [fldServiceTasksNote]" & _
                        ", [fldServiceTasksParameters]" & _
                    " FROM [ServiceTasks]" & _
                    " WHERE [fldServiceTasksID] = @fldServiceTasksID ORDER BY " & OrderByTerm(strOrderBy)

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The ID is bound here; the ordering text was already concatenated into strSQL.
                cmdToExecute.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    tblReturned = New clsDtServiceTasks
                    daToFill.Fill(tblReturned)
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        Return tblReturned

    End Function

    '''************************************************************************************************
    ''' <name>GetDataSet</name>
    ''' <summary>
    '''   Fills a Dataset. Uses command "SELECT".
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <returns>
    '''   The filled dataset.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataSet(scConnection As SqlConnection, _
                                      stTransaction As SqlTransaction) As clsDsServiceTasks

        '*** Declarations
        Dim strSQL As String
        ' Returns all rows inside a new typed data set instead of a bare table, for callers that
        ' work with the set as a container.
        Dim setReturned As clsDsServiceTasks

        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                        "[fldServiceTasksID]" & _
                        ", [fldServiceTasksDescription]" & _
                        ", [fldServiceTasksSchedule]" & _
                        ", [fldServiceTasksExecuted]" & _
                        ", [fldServiceTasksActive]" & _
                        ", [fldServiceTasksDays]" & _
                        ", [fldServiceTasksTypeID]" & _
                        ", [fldServiceTasksPriority]" & _
                        ", [fldServiceTasksNote]" & _
                        ", [fldServiceTasksParameters]" & _
                    " FROM [ServiceTasks]"

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    setReturned = New clsDsServiceTasks
                    ' The rows go into the set's table named 'ServiceTasks'. Fill uses that table
                    ' when the set already defines one by that name and creates it otherwise.
                    daToFill.Fill(setReturned, "ServiceTasks")
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            ' Failures are wrapped with a message that names GetDataSet and the table.
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        Return setReturned

    End Function

    '''************************************************************************************************
    ''' <name>GetDataSetSort</name>
    ''' <summary>
    '''   Fills a Dataset. Uses command "SELECT".
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   The sort parameter
    ''' </param>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <returns>
    '''   The filled dataset.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          scConnection As SqlConnection, _
                                          stTransaction As SqlTransaction) As clsDsServiceTasks

        '*** Declarations
        Dim strSQL As String
        ' Fills a new data set with all rows sorted by strOrderBy. An empty sort list leaves the
        ' rows unsorted; a malformed one makes the query fail with an ApplicationException.
        Dim setReturned As clsDsServiceTasks

        ' Builds the same sorted, unfiltered query as GetDataTableSort but fills a data set
        ' instead of a table.
        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                        "[fldServiceTasksID]" & _
                        ", [fldServiceTasksDescription]" & _
                        ", [fldServiceTasksSchedule]" & _
                        ", [fldServiceTasksExecuted]" & _
                        ", [fldServiceTasksActive]" & _
                        ", [fldServiceTasksDays]" & _
                        ", [fldServiceTasksTypeID]" & _
                        ", [fldServiceTasksPriority]" & _
                        ", [fldServiceTasksNote]" & _
                        ", [fldServiceTasksParameters]" & _
                    " FROM [ServiceTasks] ORDER BY " & OrderByTerm(strOrderBy)

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    setReturned = New clsDsServiceTasks
                    ' The sorted rows go into the set's 'ServiceTasks' table in server order.
                    daToFill.Fill(setReturned, "ServiceTasks")
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        Return setReturned

    End Function

    '''************************************************************************************************
    ''' <name>GetDataSet</name>
    ''' <summary>
    '''   Fills a Dataset. Uses command "SELECT".
    ''' </summary>
    ''' <param name="scConnection">
    '''   The connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''   The transaction.
    ''' </param>
    ''' <param name="aspParams">
    '''   The parameters to use in the query.
    ''' </param>
    ''' <returns>
    '''   The filled dataset.
    ''' </returns>
    '''************************************************************************************************
    Friend Shared Function GetDataSet(scConnection As SqlConnection, _
                                      stTransaction As SqlTransaction, _
                                      ParamArray aspParams() As SqlParameter) As clsDsServiceTasks

        '*** Declarations
        Dim strSQL As String
        ' The filtered counterpart of GetDataSet: one '=' clause per parameter, named after the
        ' column and joined with AND.
        Dim setReturned As clsDsServiceTasks
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)

        Try
            '***
            '*** Compose SQL
            '***
            strSQL = "SELECT " & _
                        "[fldServiceTasksID]" & _
                        ", [fldServiceTasksDescription]" & _
                        ", [fldServiceTasksSchedule]" & _
                        ", [fldServiceTasksExecuted]" & _
                        ", [fldServiceTasksActive]" & _
                        ", [fldServiceTasksDays]" & _
                        ", [fldServiceTasksTypeID]" & _
                        ", [fldServiceTasksPriority]" & _
                        ", [fldServiceTasksNote]" & _
                        ", [fldServiceTasksParameters]" & _
                    " FROM [ServiceTasks]"
            '*** WHERE clause
            For Each aspParam In aspParams
                ' The '@' rule applies here as in the other parameter-array readers; a violation
                ' is wrapped by the general handler below.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Example: '@fldServiceTasksActive' becomes "[fldServiceTasksActive] =
                    ' @fldServiceTasksActive".
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            '*** Execute SQL
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The same parameter objects that named the columns also supply the values, so
                ' names and values cannot drift apart.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    setReturned = New clsDsServiceTasks
                    ' When nothing matches, the set's ServiceTasks table holds no rows, but the
                    ' set itself is still returned.
                    daToFill.Fill(setReturned, "ServiceTasks")
                End Using
            End Using

        Catch exn As ThreadAbortException
            '*** Propagate this exception, not to be caught.
            Throw

        Catch exn As Exception
            ' Wrapped like the other readers, with the original exception kept as InnerException.
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving " & _
                                           "data from table ""ServiceTasks"": " & exn.Message, exn)

        End Try

        Return setReturned

    End Function

End Class

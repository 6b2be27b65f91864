' Reads rows of the PosReceiptOptions table (ReceiptName, ReceiptOptionName,
' ReceiptOptionSortOrder, ReceiptOptionValue) over a connection the caller supplies. It returns
' them either in the typed table clsDtPosReceiptOptions or in the typed set
' clsDsPosReceiptOptions. Every method takes the same path: build the SELECT text, optionally add
' a WHERE clause (built from parameter names, or from the two fixed key columns) and an ORDER BY
' built by OrderByTerm, then let a SqlDataAdapter fill a newly created result object. Nothing is
' shared between calls, and the connection stays the caller's. Every failure except a thread abort
' reaches the caller as an ApplicationException whose InnerException is the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosReceiptOptions

#Region "Methods - Get"

    ''' <summary>
    ''' Reads every row with no filter and no sort. Fill opens the connection if it is closed and
    ''' closes it again afterwards, and leaves an already open connection open, so callers may pass
    ''' either state.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtPosReceiptOptions

        Try
            ' The adapter matches result columns to the typed table's columns by name, so this
            ' column list is kept the same in every query this class builds.
            Dim strCmd As String =
                "SELECT " &
                    "[ReceiptName], " &
                    "[ReceiptOptionName], " &
                    "[ReceiptOptionSortOrder], " &
                    "[ReceiptOptionValue] " &
                "FROM [PosReceiptOptions]"

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                ' The value is in seconds. When it runs out, SqlClient raises a SqlException,
                ' which the general Catch below wraps.
                scmdSelect.CommandTimeout = 30

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' The function name serves as the return variable. A new table is created on
                    ' every call, so rows from earlier calls never mix in. If Fill throws, control
                    ' leaves the method, so a half-filled table is never handed back.
                    GetDataTable = New clsDtPosReceiptOptions
                    sdaSelect.Fill(GetDataTable)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' This handler comes before the general one so that a thread abort propagates
            ' unchanged instead of being turned into an ApplicationException. Throw without an
            ' argument keeps the original stack trace.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException, so a caller catching
            ' ApplicationException can still reach the SqlException details. Its message is also
            ' copied into the text for logs that print only the outer message.
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Does the same unfiltered read as the first GetDataTable, with a sort added. The ORDER BY
    ''' term comes from OrderByTerm applied to strOrderBy and is placed last in the statement.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtPosReceiptOptions

        Try
            Dim strCmd As String =
                "SELECT " &
                    "[ReceiptName], " &
                    "[ReceiptOptionName], " &
                    "[ReceiptOptionSortOrder], " &
                    "[ReceiptOptionValue] " &
                "FROM [PosReceiptOptions] " &
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                ' Uses the same 30 second limit as the unsorted read. Sorting a large table on the
                ' server can take longer than returning it unsorted.
                scmdSelect.CommandTimeout = 30

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' Fill appends rows in the order the server sends them. The ORDER BY is
                    ' therefore what gives the returned table its row order; the DataTable does
                    ' not sort anything itself.
                    GetDataTableSort = New clsDtPosReceiptOptions
                    sdaSelect.Fill(GetDataTableSort)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Lets a thread abort pass through untouched, as in the other methods.
            Throw

        Catch ex As Exception
            ' The database error text is carried both in the message and as the inner exception.
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataTable containing data
    ''' from the "PosReceiptOptions" SQL Server table
    ''' using the specified WHERE filter.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <param name="aspParams">An array of valid SqlClient.SqlParameter objects for the WHERE filter.</param>
    ''' <returns>clsDtPosReceiptOptions - a strongly-typed DataTable object.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                  As clsDtPosReceiptOptions

        ' Builds the filter entirely from the parameters. Each parameter name, minus its '@', is
        ' used as a column name and compared with '='. Calling with no parameters gives an empty
        ' ParamArray, so the result is the same unfiltered table the first overload returns.
        Try
            Dim strCmd As String
            Dim eParam As SqlClient.SqlParameter

            ' Holds one predicate per parameter, in the order the parameters were passed. They are
            ' joined into the WHERE clause after the loop.
            Dim lstWhere As New List(Of String)

            strCmd = _
                "SELECT " & _
                    "[ReceiptName], " & _
                    "[ReceiptOptionName], " & _
                    "[ReceiptOptionSortOrder], " & _
                    "[ReceiptOptionValue] " & _
                "FROM [PosReceiptOptions]"

            ' Every parameter is checked and turned into a predicate before any command object
            ' exists, so a bad name stops the call before anything is sent to the server.
            For Each eParam In aspParams
                ' The name serves both as the placeholder in the text and as the source of the
                ' column name, so it must start with '@'. This ApplicationException is caught by
                ' the general Catch of this same method and wrapped again, so the caller finds it
                ' as the InnerException.
                If Not eParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & eParam.ParameterName)
                End If

                ' For example, a parameter named "@ReceiptName" produces "[ReceiptName] =
                ' @ReceiptName". The parameter name must therefore equal the column name after the
                ' '@' is removed.
                lstWhere.Add("[" & eParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & eParam.ParameterName)
            Next
            ' With "@ReceiptName" and "@ReceiptOptionName", the text ends "FROM
            ' [PosReceiptOptions] WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] =
            ' @ReceiptOptionName". All conditions must hold, since there is no OR form. The count
            ' check keeps a bare " WHERE " out of the text when no parameters were given.
            If lstWhere.Count > 0 Then
                strCmd &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30
                ' The caller's own parameter objects are attached, so their values travel apart
                ' from the SQL text. AddRange throws an ArgumentException if a parameter already
                ' belongs to another SqlParameterCollection.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTable = New clsDtPosReceiptOptions
                    ' The typed table receives only the rows that satisfy every predicate. An
                    ' empty table means no row matched.
                    sdaSelect.Fill(GetDataTable)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Keeps a thread abort distinct from ordinary query failures.
            Throw

        Catch ex As Exception
            ' A missing '@' ends up here as well, wrapped a second time around the validation
            ' exception.
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataTable containing data
    ''' from the "PosReceiptOptions" SQL Server table
    ''' using the specified WHERE filter.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <param name="aspParams">An array of valid SqlClient.SqlParameter objects for the WHERE filter.</param>
    ''' <returns>clsDtPosReceiptOptions - a strongly-typed DataTable object.</returns>
    Friend Shared Overloads Function GetDataTableSort(strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                  As clsDtPosReceiptOptions

        ' Combines the equality filter of the previous overload with the sorting of
        ' GetDataTableSort. strOrderBy comes first in the signature because a ParamArray must be
        ' the last parameter.
        Try
            Dim strCmd As String
            Dim eParam As SqlClient.SqlParameter

            Dim lstWhere As New List(Of String)

            strCmd = _
                "SELECT " & _
                    "[ReceiptName], " & _
                    "[ReceiptOptionName], " & _
                    "[ReceiptOptionSortOrder], " & _
                    "[ReceiptOptionValue] " & _
                "FROM [PosReceiptOptions]"

            ' Each parameter is validated and turned into a predicate exactly as in the unsorted
            ' filtered overload.
            For Each eParam In aspParams
                If Not eParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & eParam.ParameterName)
                End If

                ' For example, "@ReceiptOptionName" produces "[ReceiptOptionName] =
                ' @ReceiptOptionName".
                lstWhere.Add("[" & eParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & eParam.ParameterName)
            Next
            ' When no parameters are passed, the text goes straight from the FROM clause to the
            ' ORDER BY appended next.
            If lstWhere.Count > 0 Then
                strCmd &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY has to follow WHERE in the statement, so it is appended only after the
            ' filter is in place. strOrderBy goes into the text as given.
            strCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30
                ' The parameters are attached only after the text is complete. Their names must
                ' match the placeholders written into it by the loop.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTableSort = New clsDtPosReceiptOptions
                    ' Rows arrive already filtered on the server and sorted by the OrderByTerm
                    ' result.
                    sdaSelect.Fill(GetDataTableSort)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Passes a thread abort on unchanged.
            Throw

        Catch ex As Exception
            ' Wraps every other failure, including a bad sort term rejected by the server, with
            ' the original as InnerException.
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataTable containing data
    ''' from the "PosReceiptOptions" SQL Server table
    ''' using the specified WHERE filter.
    ''' 
    ''' NOTE: LIKE is used instead of the equal (=) operator for string parameters.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <param name="aspParams">An array of valid SqlClient.SqlParameter objects for the WHERE filter.</param>
    ''' <returns>clsDtPosReceiptOptions - a strongly-typed DataTable object.</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                  As clsDtPosReceiptOptions

        ' String-valued parameters are compared with LIKE, so '%' and '_' in the value act as
        ' wildcards. For example, a value "Line%" on "@ReceiptName" matches every receipt name
        ' that begins with "Line". Values of other types keep '='.
        Try
            Dim strCmd As String
            Dim eParam As SqlClient.SqlParameter

            Dim lstWhere As New List(Of String)

            strCmd = _
                "SELECT " & _
                    "[ReceiptName], " & _
                    "[ReceiptOptionName], " & _
                    "[ReceiptOptionSortOrder], " & _
                    "[ReceiptOptionValue] " & _
                "FROM [PosReceiptOptions]"

            For Each eParam In aspParams
                ' A name without the leading '@' is rejected before the type check, exactly as in
                ' the equality overloads.
                If Not eParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & eParam.ParameterName)
                End If
                ' The test looks at the runtime type of Value. A DBNull.Value is not a String, so
                ' it gets '='. Under SQL's default null handling, '=' never matches NULL, so such
                ' a filter returns an empty table.
                If TypeOf eParam.Value Is String Then
                    ' For example, "@ReceiptOptionName" with a string value produces
                    ' "[ReceiptOptionName] LIKE @ReceiptOptionName". A string with no wildcard
                    ' characters then matches much as '=' would.
                    lstWhere.Add("[" & eParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & eParam.ParameterName)
                Else
                    ' A numeric value on "@ReceiptOptionSortOrder" produces
                    ' "[ReceiptOptionSortOrder] = @ReceiptOptionSortOrder", so mixed filters can
                    ' combine LIKE and '=' in one WHERE clause.
                    lstWhere.Add("[" & eParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & eParam.ParameterName)
                End If
            Next
            ' Predicates are still combined with AND, so a row must satisfy every pattern and
            ' every equality.
            If lstWhere.Count > 0 Then
                strCmd &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30
                ' Wildcards stay inside the parameter values and are interpreted by the server
                ' only through LIKE; the SQL text itself holds only placeholders.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTableLike = New clsDtPosReceiptOptions
                    ' The result holds every row matching all patterns. A broad pattern such as
                    ' "%" on a string column keeps every row whose value there is not NULL.
                    sdaSelect.Fill(GetDataTableLike)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrows a thread abort without wrapping it.
            Throw

        Catch ex As Exception
            ' Wraps the failure, keeping the original as InnerException.
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataTable containing data
    ''' from the "PosReceiptOptions" SQL Server table
    ''' using the specified WHERE filter.
    ''' 
    ''' NOTE: LIKE is used instead of the equal (=) operator for string parameters.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <param name="aspParams">An array of valid SqlClient.SqlParameter objects for the WHERE filter.</param>
    ''' <returns>clsDtPosReceiptOptions - a strongly-typed DataTable object.</returns>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                  As clsDtPosReceiptOptions

        ' Adds the OrderByTerm sort after the LIKE-or-equality filter of GetDataTableLike.
        ' strOrderBy comes first because the ParamArray must be last.
        Try
            Dim strCmd As String
            Dim eParam As SqlClient.SqlParameter

            Dim lstWhere As New List(Of String)

            strCmd = _
                "SELECT " & _
                    "[ReceiptName], " & _
                    "[ReceiptOptionName], " & _
                    "[ReceiptOptionSortOrder], " & _
                    "[ReceiptOptionValue] " & _
                "FROM [PosReceiptOptions]"

            For Each eParam In aspParams
                If Not eParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & eParam.ParameterName)
                End If
                ' The same rule applies as in the unsorted LIKE variant: only values whose runtime
                ' type is String get LIKE.
                If TypeOf eParam.Value Is String Then
                    lstWhere.Add("[" & eParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & eParam.ParameterName)
                Else
                    lstWhere.Add("[" & eParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & eParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strCmd &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The sort is appended after the optional WHERE, so it is present whether or not any
            ' parameters were given.
            strCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTableLikeSort = New clsDtPosReceiptOptions
                    ' Rows come back filtered by the mixed predicates and ordered by the sort
                    ' term.
                    sdaSelect.Fill(GetDataTableLikeSort)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Lets a thread abort pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataTable containing data
    ''' from the "PosReceiptOptions" SQL Server table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <param name="strReceiptName">String value for column ReceiptName.</param>
    ''' <param name="strReceiptOptionName">String value for column ReceiptOptionName.</param>
    ''' <returns>clsDtPosReceiptOptions - a strongly-typed DataTable object.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDtPosReceiptOptions

        ' Looks up rows by two fixed keys compared with '=', so wildcard characters in the
        ' arguments are matched literally. AddWithValue infers the SQL type from the .NET String.
        ' If either argument is Nothing, the parameter has no value, SqlClient reports it as not
        ' supplied, and the failure ends in the general Catch.
        Try
            Dim strCmd As String =
                "SELECT " &
                    "[ReceiptName], " &
                    "[ReceiptOptionName], " &
                    "[ReceiptOptionSortOrder], " &
                    "[ReceiptOptionValue] " &
                "FROM [PosReceiptOptions] " &
                "WHERE [ReceiptName] = @ReceiptName " &
                "AND [ReceiptOptionName] = @ReceiptOptionName"

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30
                ' The placeholder names here must match the ones hard-coded in the WHERE text
                ' above. Renaming one without the other breaks the query.
                scmdSelect.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                scmdSelect.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTable = New clsDtPosReceiptOptions
                    ' The table holds every row that has both key values, or no rows when there is
                    ' no match.
                    sdaSelect.Fill(GetDataTable)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Passes a thread abort on unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataTable containing data
    ''' from the "PosReceiptOptions" SQL Server table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <param name="strReceiptName">String value for column ReceiptName.</param>
    ''' <param name="strReceiptOptionName">String value for column ReceiptOptionName.</param>
    ''' <returns>clsDtPosReceiptOptions - a strongly-typed DataTable object.</returns>
    Friend Shared Overloads Function GetDataTableSort(strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDtPosReceiptOptions

        ' Combines the two-key lookup with the OrderByTerm sort. Because both key columns are
        ' fixed to single values, the order only matters when several rows share the same pair.
        Try
            Dim strCmd As String =
                "SELECT " &
                    "[ReceiptName], " &
                    "[ReceiptOptionName], " &
                    "[ReceiptOptionSortOrder], " &
                    "[ReceiptOptionValue] " &
                "FROM [PosReceiptOptions] " &
                "WHERE [ReceiptName] = @ReceiptName " &
                "AND [ReceiptOptionName] = @ReceiptOptionName " &
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30
                ' The parameters are attached after the full text, sort included, has been built.
                scmdSelect.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                scmdSelect.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTableSort = New clsDtPosReceiptOptions
                    ' Fill appends the rows in the sorted order the server returns.
                    sdaSelect.Fill(GetDataTableSort)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrows a thread abort without wrapping it.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataSet containing data
    ''' from the "PosReceiptOptions" SQL Server table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <returns>clsDsPosReceiptOptions - a strongly-typed DataSet object.</returns>
    Friend Shared Overloads Function GetDataSet( _
        ByVal scConnection As SqlClient.SqlConnection) _
        As clsDsPosReceiptOptions

        ' Runs the same unfiltered query as the first GetDataTable, but returns the rows inside a
        ' typed DataSet rather than a bare typed table.
        Try
            Dim strCmd As String =
                "SELECT " &
                    "[ReceiptName], " &
                    "[ReceiptOptionName], " &
                    "[ReceiptOptionSortOrder], " &
                    "[ReceiptOptionValue] " &
                 "FROM [PosReceiptOptions]"

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataSet = New clsDsPosReceiptOptions
                    ' Passing a table name sends the rows into the DataSet table called
                    ' "PosReceiptOptions", and Fill creates that table if the DataSet does not
                    ' already have it. Callers read the rows from that table name.
                    sdaSelect.Fill(GetDataSet, "PosReceiptOptions")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Lets a thread abort pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataSet containing data
    ''' from the "PosReceiptOptions" SQL Server table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <returns>clsDsPosReceiptOptions - a strongly-typed DataSet object.</returns>
    Friend Shared Overloads Function GetDataSetSort( _
        strOrderBy As String,
        ByVal scConnection As SqlClient.SqlConnection) _
        As clsDsPosReceiptOptions

        ' Reads the same rows as GetDataSet, with the ORDER BY term from OrderByTerm added at the
        ' end of the statement.
        Try
            Dim strCmd As String =
                "SELECT " &
                    "[ReceiptName], " &
                    "[ReceiptOptionName], " &
                    "[ReceiptOptionSortOrder], " &
                    "[ReceiptOptionValue] " &
                 "FROM [PosReceiptOptions] " &
                 "ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataSetSort = New clsDsPosReceiptOptions
                    ' Sorted rows land in the "PosReceiptOptions" table of the new DataSet, in
                    ' server order.
                    sdaSelect.Fill(GetDataSetSort, "PosReceiptOptions")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrows a thread abort without wrapping it.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataSet containing data
    ''' from the "PosReceiptOptions" SQL Server table
    ''' using the specified WHERE filter.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <param name="aspParams">An array of valid SqlClient.SqlParameter objects for the WHERE filter.</param>
    ''' <returns>clsDsPosReceiptOptions - a strongly-typed DataSet object.</returns>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                      As clsDsPosReceiptOptions

        ' Builds the same equality filter from parameter names as the matching GetDataTable
        ' overload, but fills a typed DataSet.
        Try
            Dim strCmd As String
            Dim eParam As SqlClient.SqlParameter

            Dim lstWhere As New List(Of String)

            strCmd = _
                "SELECT " & _
                    "[ReceiptName], " & _
                    "[ReceiptOptionName], " & _
                    "[ReceiptOptionSortOrder], " & _
                    "[ReceiptOptionValue] " & _
                "FROM [PosReceiptOptions]"

            ' Every parameter is checked before anything is sent to the server. One bad name
            ' rejects the whole call.
            For Each eParam In aspParams
                If Not eParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & eParam.ParameterName)
                End If

                ' For example, "@ReceiptName" produces "[ReceiptName] = @ReceiptName". The part
                ' after '@' has to be a real column of PosReceiptOptions.
                lstWhere.Add("[" & eParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & eParam.ParameterName)
            Next
            ' With no parameters, no WHERE is added and every row is returned.
            If lstWhere.Count > 0 Then
                strCmd &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30
                ' The caller's parameter objects supply the values behind the placeholders written
                ' by the loop.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataSet = New clsDsPosReceiptOptions
                    ' Matching rows go into the DataSet table named "PosReceiptOptions".
                    sdaSelect.Fill(GetDataSet, "PosReceiptOptions")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Passes a thread abort on unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataSet containing data
    ''' from the "PosReceiptOptions" SQL Server table
    ''' using the specified WHERE filter.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <param name="aspParams">An array of valid SqlClient.SqlParameter objects for the WHERE filter.</param>
    ''' <returns>clsDsPosReceiptOptions - a strongly-typed DataSet object.</returns>
    Friend Shared Overloads Function GetDataSetSort(strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                    As clsDsPosReceiptOptions

        ' Applies the equality filter from parameter names and then the OrderByTerm sort,
        ' returning a typed DataSet. strOrderBy comes first so that the ParamArray can be last.
        Try
            Dim strCmd As String
            Dim eParam As SqlClient.SqlParameter

            Dim lstWhere As New List(Of String)

            strCmd = _
                "SELECT " & _
                    "[ReceiptName], " & _
                    "[ReceiptOptionName], " & _
                    "[ReceiptOptionSortOrder], " & _
                    "[ReceiptOptionValue] " & _
                "FROM [PosReceiptOptions]"

            ' Validates each name and builds each predicate exactly as in the unsorted DataSet
            ' overload.
            For Each eParam In aspParams
                If Not eParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & eParam.ParameterName)
                End If

                ' For example, "@ReceiptOptionName" produces "[ReceiptOptionName] =
                ' @ReceiptOptionName".
                lstWhere.Add("[" & eParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & eParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strCmd &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The ORDER BY is appended after the optional WHERE, as the statement order requires.
            strCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataSetSort = New clsDsPosReceiptOptions
                    ' Filtered, sorted rows go into the "PosReceiptOptions" table of the new
                    ' DataSet.
                    sdaSelect.Fill(GetDataSetSort, "PosReceiptOptions")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrows a thread abort without wrapping it.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataSet containing data
    ''' from the "PosReceiptOptions" SQL Server table
    ''' using the specified WHERE filter.
    ''' 
    ''' NOTE: LIKE is used instead of the equal (=) operator for string parameters.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <param name="aspParams">An array of valid SqlClient.SqlParameter objects for the WHERE filter.</param>
    ''' <returns>clsDsPosReceiptOptions - a strongly-typed DataSet object.</returns>
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                          As clsDsPosReceiptOptions

        ' Returns a typed DataSet, using LIKE for string values and '=' for all other values, so
        ' '%' and '_' in string values act as wildcards.
        Try
            Dim strCmd As String
            Dim eParam As SqlClient.SqlParameter

            Dim lstWhere As New List(Of String)

            strCmd = _
                "SELECT " & _
                    "[ReceiptName], " & _
                    "[ReceiptOptionName], " & _
                    "[ReceiptOptionSortOrder], " & _
                    "[ReceiptOptionValue] " & _
                "FROM [PosReceiptOptions]"

            For Each eParam In aspParams
                If Not eParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & eParam.ParameterName)
                End If
                ' Chooses LIKE only when Value is a String at run time. A DBNull or numeric value
                ' falls through to '='.
                If TypeOf eParam.Value Is String Then
                    lstWhere.Add("[" & eParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & eParam.ParameterName)
                Else
                    ' For example, a numeric value on "@ReceiptOptionSortOrder" produces
                    ' "[ReceiptOptionSortOrder] = @ReceiptOptionSortOrder".
                    lstWhere.Add("[" & eParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & eParam.ParameterName)
                End If
            Next
            ' Patterns and equalities are joined with AND, so a row must satisfy all of them.
            If lstWhere.Count > 0 Then
                strCmd &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30
                ' The patterns travel as parameter values rather than as part of the SQL text.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataSetLike = New clsDsPosReceiptOptions
                    ' Matching rows go into the DataSet table named "PosReceiptOptions".
                    sdaSelect.Fill(GetDataSetLike, "PosReceiptOptions")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Passes a thread abort on unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataSet containing data
    ''' from the "PosReceiptOptions" SQL Server table
    ''' using the specified WHERE filter.
    ''' 
    ''' NOTE: LIKE is used instead of the equal (=) operator for string parameters.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <param name="aspParams">An array of valid SqlClient.SqlParameter objects for the WHERE filter.</param>
    ''' <returns>clsDsPosReceiptOptions - a strongly-typed DataSet object.</returns>
    Friend Shared Overloads Function GetDataSetLikeSort(strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                          As clsDsPosReceiptOptions

        ' Combines the LIKE-for-strings filter with the OrderByTerm sort and returns a typed
        ' DataSet. strOrderBy precedes the ParamArray as the language requires.
        Try
            Dim strCmd As String
            Dim eParam As SqlClient.SqlParameter

            Dim lstWhere As New List(Of String)

            strCmd = _
                "SELECT " & _
                    "[ReceiptName], " & _
                    "[ReceiptOptionName], " & _
                    "[ReceiptOptionSortOrder], " & _
                    "[ReceiptOptionValue] " & _
                "FROM [PosReceiptOptions]"

            For Each eParam In aspParams
                If Not eParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & eParam.ParameterName)
                End If
                ' The same runtime-type test decides between LIKE and '=' for each parameter.
                If TypeOf eParam.Value Is String Then
                    lstWhere.Add("[" & eParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & eParam.ParameterName)
                Else
                    lstWhere.Add("[" & eParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & eParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strCmd &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The sort is added whether or not any filter was built, so calling with no parameters
            ' returns the whole table sorted.
            strCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataSetLikeSort = New clsDsPosReceiptOptions
                    ' Rows arrive filtered and sorted in the "PosReceiptOptions" table of the new
                    ' DataSet.
                    sdaSelect.Fill(GetDataSetLikeSort, "PosReceiptOptions")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrows a thread abort without wrapping it.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataSet containing data
    ''' from the "PosReceiptOptions" SQL Server table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <param name="strReceiptName">String value for column ReceiptName.</param>
    ''' <param name="strReceiptOptionName">String value for column ReceiptOptionName.</param>
    ''' <returns>clsDsPosReceiptOptions - a strongly-typed DataSet object.</returns>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDsPosReceiptOptions

        ' Looks up rows by the two fixed keys with plain '=', returning them in a typed DataSet. A
        ' Nothing argument leaves its parameter without a value, which SqlClient rejects, and the
        ' failure ends up wrapped by the general Catch.
        Try
            Dim strCmd As String =
                "SELECT " &
                    "[ReceiptName], " &
                    "[ReceiptOptionName], " &
                    "[ReceiptOptionSortOrder], " &
                    "[ReceiptOptionValue] " &
                "FROM [PosReceiptOptions] " &
                "WHERE [ReceiptName] = @ReceiptName " &
                "AND [ReceiptOptionName] = @ReceiptOptionName"

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30
                ' The names given here must match the "@ReceiptName" and "@ReceiptOptionName"
                ' placeholders in the WHERE text.
                scmdSelect.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                scmdSelect.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataSet = New clsDsPosReceiptOptions
                    ' Rows with both key values go into the DataSet table named
                    ' "PosReceiptOptions"; that table is empty when nothing matches.
                    sdaSelect.Fill(GetDataSet, "PosReceiptOptions")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Passes a thread abort on unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns a strongly-typed DataSet containing data
    ''' from the "PosReceiptOptions" SQL Server table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlClient.SqlConnection object.</param>
    ''' <param name="strReceiptName">String value for column ReceiptName.</param>
    ''' <param name="strReceiptOptionName">String value for column ReceiptOptionName.</param>
    ''' <returns>clsDsPosReceiptOptions - a strongly-typed DataSet object.</returns>
    Friend Shared Overloads Function GetDataSetSort(strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDsPosReceiptOptions

        ' Combines the two-key lookup with the OrderByTerm sort and returns a typed DataSet. The
        ' sort affects the result only when several rows share both keys.
        Try
            Dim strCmd As String =
                "SELECT " &
                    "[ReceiptName], " &
                    "[ReceiptOptionName], " &
                    "[ReceiptOptionSortOrder], " &
                    "[ReceiptOptionValue] " &
                "FROM [PosReceiptOptions] " &
                "WHERE [ReceiptName] = @ReceiptName " &
                "AND [ReceiptOptionName] = @ReceiptOptionName " &
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdSelect As New SqlClient.SqlCommand(strCmd, scConnection)
                scmdSelect.CommandTimeout = 30
                ' Both key values are bound after the text, sort included, is complete.
                scmdSelect.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                scmdSelect.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataSetSort = New clsDsPosReceiptOptions
                    ' Sorted matches go into the "PosReceiptOptions" table of the new DataSet.
                    sdaSelect.Fill(GetDataSetSort, "PosReceiptOptions")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrows a thread abort without wrapping it, like every other method in this class.
            Throw

        Catch ex As Exception
            ' Every other failure comes back as an ApplicationException with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " &
                    ex.Message, ex)
        End Try

    End Function
#End Region

End Class

' Reads rows of the OrderTemplates table over a SqlConnection supplied by the caller and returns
' them as one typed row, a typed data table or a typed data set. Every query selects the same four
' columns. The filtered overloads build a WHERE clause from the names of the SqlParameters passed
' in and join the conditions with AND, and the Like variants compare string values with LIKE. The
' Sort variants append ORDER BY with whatever term OrderByTerm returns. Each method fills through
' a SqlDataAdapter with a 15-second command timeout. Each one rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException that keeps the original as
' InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplates

#Region "'GetDataRow'"

    ''' <summary>
    ''' Returns the first OrderTemplates row that matches every supplied parameter as an equality
    ''' test, or Nothing when no row matches. With no parameters the query has no filter, so the
    ''' result is just the first row the server returns from the whole table. Without ORDER BY,
    ''' which row that is has no guaranteed order.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrderTemplates
        Dim drItem As clsRalbetoDrOrderTemplates = Nothing
        Try
            'Build sql string
            Dim strSql As String
            ' Holds one condition string per parameter. When aspParams is empty this list stays
            ' empty, and that leaves out the WHERE keyword entirely.
            Dim asWhere As New List(Of String)
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"


            'Build sql where clause
            For Each spParam As SqlParameter In aspParams
                ' Column names are taken from parameter names, so each name must carry the leading
                ' '@' that SQL Server requires for a parameter. This throw happens inside the Try,
                ' so the outer catch wraps it in a second ApplicationException and callers see
                ' this one as its InnerException.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so "@CompanyID" yields "[CompanyID]
                ' = @CompanyID". The parameter name must therefore match a column name exactly.
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' For example, the parameters @CompanyID and @OrderTemplateActive give " WHERE
            ' [CompanyID] = @CompanyID AND [OrderTemplateActive] = @OrderTemplateActive", so a row
            ' must meet every condition.
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            'Get data into data table
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                ' CommandTimeout is in seconds. A query that runs longer than 15 seconds fails
                ' with a SqlException, which the general catch below wraps.
                cmdCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached here, so their names and
                ' values are exactly what the WHERE text refers to.
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    Using dtTable As New clsRalbetoDtOrderTemplates
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. A connection that is already open is left open, so the
                        ' caller controls its lifetime.
                        daAdapter.Fill(dtTable)

                        'Get first data row
                        If dtTable.Rows.Count > 0 Then
                            ' Only row 0 is kept and any further matches are ignored. It is read
                            ' from the typed table as a clsRalbetoDrOrderTemplates.
                            drItem = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            ' The new message names the method and the table and appends the inner message. The
            ' original exception stays attached as InnerException, which keeps its stack trace.
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataRow: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
        ' Nothing at this point means the query matched no rows. Errors never reach this line
        ' because both catch blocks throw.
        Return drItem
    End Function

    ''' <summary>
    ''' Works like the parameter overload of GetDataRow, except that string-valued parameters are
    ''' matched with LIKE, so the caller puts any wildcards in the value itself. Returns the first
    ''' matching row or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrderTemplates
        Dim drItem As clsRalbetoDrOrderTemplates = Nothing
        Try
            'Build sql string
            Dim strSql As String
            Dim asWhere As New List(Of String)
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"


            'Build sql where clause
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test looks at the runtime type of Value, not at DbType. A parameter whose
                ' Value is Nothing or DBNull is not a String, so it takes the equality branch.
                If TypeOf spParam.Value Is String Then
                    ' For example, @OrderTemplateDescription with the value "Mix%" gives
                    ' "[OrderTemplateDescription] LIKE @OrderTemplateDescription" and matches
                    ' every description that starts with "Mix". A value with no % or _ acts much
                    ' like an equality test.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A non-string value, such as an Integer CompanyID of 7, gives "[CompanyID] =
                    ' @CompanyID", the same test that GetDataRow uses.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            'Get data into data table
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    Using dtTable As New clsRalbetoDtOrderTemplates
                        daAdapter.Fill(dtTable)

                        'Get first data row
                        If dtTable.Rows.Count > 0 Then
                            drItem = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataRow: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
        Return drItem
    End Function

    ''' <summary>
    ''' Finds a row by OrderTemplateID with a fixed WHERE clause instead of building one. Passing an
    ''' Integer as the second argument selects this overload, because the ParamArray overload
    ''' accepts only SqlParameter values.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer) As clsRalbetoDrOrderTemplates
        Dim drItem As clsRalbetoDrOrderTemplates = Nothing
        Try

            'See comment on overload above
            Dim strSql As String
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID"

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so the value is sent
                ' as int and compared directly with the column.
                cmdCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    Using dtTable As New clsRalbetoDtOrderTemplates
                        daAdapter.Fill(dtTable)

                        ' If several rows share the ID, only the first one returned is kept. If
                        ' none do, the method returns Nothing.
                        If dtTable.Rows.Count > 0 Then
                            drItem = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataRow: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
        Return drItem
    End Function

#End Region

#Region "'GetDataTable'"

    ''' <summary>
    ''' Returns every row of OrderTemplates in a new typed table. A call with only a connection
    ''' resolves to this overload rather than the ParamArray one, and both produce the same
    ''' unfiltered query.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtOrderTemplates

        Try
            Dim strSql As String
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    ' Assigning to the function name sets the return value. The table is not
                    ' disposed here because it goes to the caller.
                    GetDataTable = New clsRalbetoDtOrderTemplates
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row, sorted by the term that OrderByTerm derives from strOrderBy. That term is
    ''' concatenated into the SQL text as it is, not passed as a parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtOrderTemplates

        Try
            Dim strSql As String
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTableSort = New clsRalbetoDtOrderTemplates
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal the supplied parameters, using the same WHERE rules as
    ''' GetDataRow. An empty parameter list returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplates

        Try

            'Build sql string
            Dim strSql As String
            Dim asWhere As New List(Of String)
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'Build sql where clause
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            'Get data into data table
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                ' The parameters are added after the SQL text is complete, so each name in the
                ' text has a matching parameter when Fill runs.
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTable = New clsRalbetoDtOrderTemplates
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplates

        Try

            'Build sql string
            Dim strSql As String
            Dim asWhere As New List(Of String)
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'Build sql where clause
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            'Add sort
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Get data into data table
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTableSort = New clsRalbetoDtOrderTemplates
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows that match the parameters as a table, comparing string values with LIKE and
    ''' other values with equality, as GetDataRowLike does.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplates

        Try

            'Build sql string
            Dim strSql As String
            Dim asWhere As New List(Of String)
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'Build sql where clause
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each string gets its own LIKE condition, and all conditions are joined with AND,
                ' so a row must match every pattern.
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            'Get data into data table
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTableLike = New clsRalbetoDtOrderTemplates
                    daAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Adds sorting to the LIKE filter by appending the ORDER BY term after the WHERE clause. With
    ''' no parameters this becomes a sorted query over the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplates

        Try

            'Build sql string
            Dim strSql As String
            Dim asWhere As New List(Of String)
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'Build sql where clause
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            'Add sort
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Get data into data table
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTableLikeSort = New clsRalbetoDtOrderTemplates
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows with the given OrderTemplateID as a table rather than a single row. An ID
    ''' with no match gives an empty table instead of Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer) As clsRalbetoDtOrderTemplates

        Try

            'See comment on overload above
            Dim strSql As String
            ' The ID always goes in as the parameter @OrderTemplateID and is never written into
            ' the SQL text.
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID"

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTable = New clsRalbetoDtOrderTemplates
                    ' Fill adds the matching rows to the new table. If no row has the ID, the
                    ' table comes back empty.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same ID lookup with the sort term appended after the fixed WHERE clause. The sort
    ''' changes the result only when more than one row shares the ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer) As clsRalbetoDtOrderTemplates

        Try

            'See comment on overload above
            Dim strSql As String
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTableSort = New clsRalbetoDtOrderTemplates
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "'GetDataSet'"

    ''' <summary>
    ''' Loads the whole table into a new typed data set instead of a standalone table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsOrderTemplates

        Try
            Dim strSql As String
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSet = New clsRalbetoDsOrderTemplates
                    ' The second argument is the source table name, so the rows go into the data
                    ' set's table called "OrderTemplates". Fill creates that table if the data set
                    ' has none by that name.
                    daAdapter.Fill(GetDataSet, "OrderTemplates")
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Sorted form of GetDataSet. The rows are added to "OrderTemplates" in the order the server
    ''' returns them.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsOrderTemplates

        Try
            Dim strSql As String
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSetSort = New clsRalbetoDsOrderTemplates
                    daAdapter.Fill(GetDataSetSort, "OrderTemplates")
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of the equality-filtered query, with the same '@' rule and conditions joined
    ''' by AND. With no parameters it returns every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplates

        Try

            'Build sql string
            Dim strSql As String
            Dim asWhere As New List(Of String)
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'Build sql where clause
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            'Get data into data set
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSet = New clsRalbetoDsOrderTemplates
                    ' The filtered rows go into the data set under "OrderTemplates". The data set
                    ' is not disposed here because it goes to the caller.
                    daAdapter.Fill(GetDataSet, "OrderTemplates")
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filtered and sorted data set. It applies the same WHERE rules as GetDataSet, then ORDER BY
    ''' from OrderByTerm, then fills "OrderTemplates".
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplates

        Try

            'Build sql string
            Dim strSql As String
            Dim asWhere As New List(Of String)
            strSql = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'Build sql where clause
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            'Add sort
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Get data into data set
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSetSort = New clsRalbetoDsOrderTemplates
                    ' A failure during Fill throws through the catch blocks, so the caller never
                    ' receives a partly filled data set.
                    daAdapter.Fill(GetDataSetSort, "OrderTemplates")
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            'Do not log the abort
            'Somewhere up the stack a Response.Redirect was called
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & ex.Message, ex)
        End Try
    End Function
#End Region


End Class

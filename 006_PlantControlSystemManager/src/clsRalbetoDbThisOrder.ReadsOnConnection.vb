Partial Friend NotInheritable Class clsRalbetoDbThisOrder

#Region "Getting ThisOrder Records"

    ''' <summary>
    ''' Gets a strongly-typed DataTable of all records from the "ThisOrder" table.  Table
    ''' columns match class properties, including data types.
    ''' </summary>
    ''' <param name="scConnection">The SqlClient.SqlConnection to use to get the records.
    ''' The connection must already be opened and remain open until this function returns
    ''' the resulting DataTable.</param>
    ''' <returns>A clsRalbetoDtThisOrder object.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtThisOrder

        ' Builds "SELECT ... FROM [ThisOrder]" and adds one equality test for each parameter,
        ' joined with AND. With no parameters, every row is returned. Each parameter name, minus
        ' its leading "@", must be a column of ThisOrder. For example, "@bfqty" becomes "[bfqty] =
        ' @bfqty".
        Dim stSql As String                                 ' SELECT statement
        Dim asWheres As List(Of String)                     ' WHERE clauses
        Dim spParam As System.Data.SqlClient.SqlParameter   ' A single query parameter

        Try

            'Initialize.
            asWheres = New List(Of String)

            'Build and execute an embedded SELECT statement here.
            stSql = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], " & _
                "[tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], " & _
                "[dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], " & _
                "[saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], " & _
                "[thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], " & _
                "[dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], " & _
                "[birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            'If parameters exist, then add them to the WHERE clause to limit the records returned.
            For Each spParam In aspParams

                'Check that the parameter name matches up with the associated field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This exception is raised inside the Try, so the general handler below
                    ' catches it. Callers receive it wrapped in a second ApplicationException, and
                    ' this text appears after the outer message.
                    Throw New System.ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)
                End If

                'Append the parameter to the WHERE clause.
                asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)

            Next

            'Append any WHERE clauses to the embedded SELECT statement.
            If asWheres.Count > 0 Then
                ' With parameters "@bfqty" and "@plucodes", the text ends "WHERE [bfqty] = @bfqty
                ' AND [plucodes] = @plucodes". The Count test keeps an empty list from leaving a
                ' bare WHERE, which the server would reject.
                stSql = stSql & " WHERE " & Join(asWheres.ToArray, " AND ")
            End If

            'Execute the embedded SELECT statement and return the results.
            Using scCommand As New System.Data.SqlClient.SqlCommand(stSql, scConnection)
                ' The timeout is in seconds. If the query runs longer, SqlClient raises a
                ' SqlException, and the handler below wraps it.
                scCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached to this command. A
                ' SqlParameter can belong to only one parameter collection at a time. Objects
                ' already added to another command, including one from an earlier call here, raise
                ' an ArgumentException, so build fresh parameters for each call.
                scCommand.Parameters.AddRange(aspParams)
                Using scAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsRalbetoDtThisOrder()
                    ' Fill maps result columns onto clsRalbetoDtThisOrder by name. A column name in
                    ' the SELECT list that the typed table lacks is added as an extra column
                    ' instead of filling a typed one. Fill leaves an already open connection open,
                    ' so closing it remains the caller's job.
                    scAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is not wrapped like the errors below and
            ' callers still see a ThreadAbortException.
            Throw
        Catch ex As System.Exception
            ' Every other failure, including a bad parameter name, a timeout or a missing column,
            ' comes back as an ApplicationException. The original exception is kept as
            ' InnerException.
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder""" & _
                ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a strongly-typed DataTable of all records from the "ThisOrder" table with sorting 
    ''' control.  Table columns match class properties, including data types.
    ''' </summary>
    ''' <param name="strOrderBy">Contains the ORDER BY clause(s) to sort the returned rows.</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to use to get the records.
    ''' The connection must already be opened and remain open until this function returns 
    ''' the resulting DataTable.</param>
    ''' <returns>A clsRalbetoDtThisOrder object.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                    ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                    As clsRalbetoDtThisOrder

        ' Works like GetDataTable, but strOrderBy is appended after the WHERE clause. It goes into
        ' the SQL text exactly as given, so it must hold only the sort list, for example "[bfqty]
        ' DESC, [plucodes]", without the words ORDER BY.
        Dim stSql As String                                 ' SELECT statement
        Dim asWheres As List(Of String)                     ' WHERE clauses
        Dim spParam As System.Data.SqlClient.SqlParameter   ' A single query parameter

        Try

            'Initialize.
            asWheres = New List(Of String)

            'Build and execute an embedded SELECT statement here.
            stSql = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], " & _
                "[tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], " & _
                "[dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], " & _
                "[saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], " & _
                "[thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], " & _
                "[dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], " & _
                "[birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            'If parameters exist, then add them to the WHERE clause to limit the records returned.
            For Each spParam In aspParams

                'Check that the parameter name matches up with the associated field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)
                End If

                'Append the parameter to the WHERE clause.
                asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)

            Next

            'Append any WHERE clauses to the embedded SELECT statement.
            If asWheres.Count > 0 Then
                ' The WHERE clause must be complete before the sort list is appended, because SQL
                ' requires ORDER BY to follow WHERE.
                stSql = stSql & " WHERE " & Join(asWheres.ToArray, " AND ")
            End If

            'Add the ORDER BY statement.
            stSql = stSql & " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the embedded SELECT statement and return the results.
            Using scCommand As New System.Data.SqlClient.SqlCommand(stSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using scAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsRalbetoDtThisOrder()
                    scAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder""" & _
                ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a strongly-typed DataTable of all records from the "ThisOrder" table with
    ''' "LIKE" comparisons instead of "=".  Table columns match class
    ''' properties, including data types.
    ''' </summary>
    ''' <param name="scConnection">The SqlClient.SqlConnection to use to get the records.
    ''' The connection must already be opened and remain open until this function returns
    ''' the resulting DataTable.</param>
    ''' <returns>A clsRalbetoDtThisOrder object.</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtThisOrder

        ' Works like GetDataTable, except that String values are compared with LIKE, so the caller
        ' supplies any wildcards. For example, "@bfcomment" with value "%late%" matches every
        ' comment containing "late". A string without wildcards behaves as an exact match. Values
        ' that are not strings, including Nothing and DBNull, still use "=".
        Dim stSql As String                                 ' SELECT statement
        Dim asWheres As List(Of String)                     ' WHERE clauses
        Dim spParam As System.Data.SqlClient.SqlParameter   ' A single query parameter

        Try

            'Initialize.
            asWheres = New List(Of String)

            'Build and execute an embedded SELECT statement here.
            stSql = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], " & _
                "[tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], " & _
                "[dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], " & _
                "[saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], " & _
                "[thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], " & _
                "[dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], " & _
                "[birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            'If parameters exist, then add them to the WHERE clause to limit the records returned.
            For Each spParam In aspParams

                'Check that the parameter name matches up with the associated field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)
                End If

                'Append the parameter to the WHERE clause, handling the string case with wildcards.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes every "@" from both ends of the name, so "@@bfcomment" also
                    ' maps to [bfcomment]. The test looks at the .NET type of Value, not at
                    ' DbType. A SqlString value is not a String, so it gets "=" rather than LIKE.
                    asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    ' DBNull.Value lands here. Under the default ANSI_NULLS setting, "[col] =
                    ' NULL" is never true, so such a parameter matches no rows.
                    asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If

            Next

            'Append any WHERE clauses to the embedded SELECT statement.
            If asWheres.Count > 0 Then
                stSql = stSql & " WHERE " & Join(asWheres.ToArray, " AND ")
            End If

            'Execute the embedded SELECT statement and return the results.
            Using scCommand As New System.Data.SqlClient.SqlCommand(stSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using scAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsRalbetoDtThisOrder()
                    scAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder""" & _
                ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a strongly-typed DataTable of all records from the "ThisOrder" table with
    ''' "LIKE" comparisons (instead of "=") plus sorting control.  Table columns match class 
    ''' properties, including data types.
    ''' </summary>
    ''' <param name="strOrderBy">Contains the ORDER BY clause(s) to sort the returned rows.</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to use to get the records.
    ''' The connection must already be opened and remain open until this function returns
    ''' the resulting DataTable.</param>
    ''' <returns>A clsRalbetoDtThisOrder object.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                    ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                    As clsRalbetoDtThisOrder

        ' Combines the LIKE matching of GetDataTableLike with the trailing sort of
        ' GetDataTableSort. The WHERE clause is built first, then " ORDER BY " and strOrderBy are
        ' added, in that order.
        Dim stSql As String                                 ' SELECT statement
        Dim asWheres As List(Of String)                     ' WHERE clauses
        Dim spParam As System.Data.SqlClient.SqlParameter   ' A single query parameter

        Try

            'Initialize.
            asWheres = New List(Of String)

            'Build and execute an embedded SELECT statement here.
            stSql = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], " & _
                "[tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], " & _
                "[dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], " & _
                "[saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], " & _
                "[thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], " & _
                "[dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], " & _
                "[birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            'If parameters exist, then add them to the WHERE clause to limit the records returned.
            For Each spParam In aspParams

                'Check that the parameter name matches up with the associated field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)
                End If

                'Append the parameter to the WHERE clause, handling the string case with wildcards.
                If TypeOf spParam.Value Is String Then
                    ' In a LIKE pattern, "%", "_" and "[" act as wildcards. To match them
                    ' literally, the caller must bracket them, for example "10[%]" to find the
                    ' text "10%".
                    asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If

            Next

            'Append any WHERE clauses to the embedded SELECT statement.
            If asWheres.Count > 0 Then
                ' Example: a String "@bfcomment" and an Integer "@bfqty" give "WHERE [bfcomment]
                ' LIKE @bfcomment AND [bfqty] = @bfqty".
                stSql = stSql & " WHERE " & Join(asWheres.ToArray, " AND ")
            End If

            'Add the ORDER BY statement.
            stSql = stSql & " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the embedded SELECT statement and return the results.
            Using scCommand As New System.Data.SqlClient.SqlCommand(stSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using scAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsRalbetoDtThisOrder()
                    scAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder""" & _
                ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a strongly-typed DataSet of all records from the "ThisOrder" table.  Table
    ''' columns match class properties, including data types.
    ''' </summary>
    ''' <param name="scConnection">The SqlClient.SqlConnection to use to get the records.
    ''' The connection must already be opened and remain open until this function returns
    ''' the resulting DataSet.</param>
    ''' <returns>A clsRalbetoDsThisOrder object.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection) _
        As clsRalbetoDsThisOrder

        ' Returns every row with no filter and no sort. Unlike the ParamArray overloads, this one
        ' attaches no parameters to the command.
        Dim stSql As String                                 ' SELECT statement

        Try

            'Build and execute an embedded SELECT statement here.
            stSql = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], " & _
                "[tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], " & _
                "[dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], " & _
                "[saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], " & _
                "[thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], " & _
                "[dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], " & _
                "[birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            Using scCommand As New System.Data.SqlClient.SqlCommand(stSql, scConnection)
                scCommand.CommandTimeout = 15
                Using scAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsRalbetoDsThisOrder()
                    ' Rows go into the data set table named "ThisOrder". If clsRalbetoDsThisOrder held
                    ' no table by that name, Fill would add a new untyped table instead. This name
                    ' must therefore match the typed table's name.
                    scAdapter.Fill(GetDataSet, "ThisOrder")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder""" & _
                ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a strongly-typed DataSet of all records from the "ThisOrder" table with
    ''' sorting control.  Table columns match class properties, including data types.
    ''' </summary>
    ''' <param name="strOrderBy">Contains the ORDER BY clause(s) to sort the returned rows.
    ''' Do not include the words "ORDER BY" in this parameter.</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to use to get the records.
    ''' The connection must already be opened and remain open until this function returns
    ''' the resulting DataSet.</param>
    ''' <returns>A clsRalbetoDsThisOrder object.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection) _
        As clsRalbetoDsThisOrder

        ' There is no WHERE clause here, so the sort list follows FROM [ThisOrder] directly. For
        ' example, strOrderBy "[plucodes]" gives "... FROM [ThisOrder] ORDER BY [plucodes]".
        Dim stSql As String                                 ' SELECT statement

        Try

            'Build and execute an embedded SELECT statement here.
            stSql = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], " & _
                "[tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], " & _
                "[dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], " & _
                "[saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], " & _
                "[thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], " & _
                "[dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], " & _
                "[birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder] ORDER BY " & OrderByTerm(strOrderBy)

            ' No parameters are attached, so the statement must not contain any "@" names.
            Using scCommand As New System.Data.SqlClient.SqlCommand(stSql, scConnection)
                scCommand.CommandTimeout = 15
                Using scAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsRalbetoDsThisOrder()
                    scAdapter.Fill(GetDataSetSort, "ThisOrder")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder""" & _
                ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a strongly-typed DataSet of all records from the "ThisOrder" table matched
    ''' against the key fields provided.  Table columns match class properties, 
    ''' including data types.
    ''' </summary>
    ''' <param name="scConnection">The SqlClient.SqlConnection to use to get the records.
    ''' The connection must already be opened and remain open until this function returns
    ''' the resulting DataSet.</param>
    ''' <returns>A clsRalbetoDsThisOrder object.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsThisOrder

        ' This GetDataSet overload filters with "=" on each parameter. With an empty ParamArray,
        ' it runs the same unfiltered query as the connection-only overload. Passing Nothing
        ' explicitly as the array makes the For Each fail, and the resulting
        ' NullReferenceException comes back wrapped in an ApplicationException.
        Dim stSql As String                                 ' SELECT statement
        Dim asWheres As List(Of String)                     ' WHERE clauses
        Dim spParam As System.Data.SqlClient.SqlParameter   ' A single query parameter

        Try

            'Initialize.
            asWheres = New List(Of String)

            'Build and execute an embedded SELECT statement here.
            stSql = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], " & _
                "[tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], " & _
                "[dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], " & _
                "[saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], " & _
                "[thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], " & _
                "[dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], " & _
                "[birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            'If parameters exist, then add them to the WHERE clause to limit the records returned.
            For Each spParam In aspParams

                'Check that the parameter name matches up with the associated field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)
                End If

                'Append the parameter to the WHERE clause.
                asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)

            Next

            'Add the WHERE statement/clauses, if any.
            If asWheres.Count > 0 Then
                ' The conditions are joined with AND, so each added parameter can only narrow the
                ' result, never widen it.
                stSql = stSql & " WHERE " & Join(asWheres.ToArray, " AND ")
            End If

            'Execute the embedded SELECT statement and return the results.
            Using scCommand As New System.Data.SqlClient.SqlCommand(stSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using scAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsRalbetoDsThisOrder()
                    ' As in the connection-only overload, "ThisOrder" must match the typed data
                    ' set's table name so that rows fill the typed table.
                    scAdapter.Fill(GetDataSet, "ThisOrder")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder""" & _
                ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a strongly-typed DataSet of all records from the "ThisOrder" table matched
    ''' against the key fields provided.  Table columns match class properties, 
    ''' including data types.  Sorting is also controllable.
    ''' </summary>
    ''' <param name="strOrderBy">Contains the ORDER BY clause(s) to sort the returned rows.
    ''' Do not include the words "ORDER BY" in this parameter.</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to use to get the records.
    ''' The connection must already be opened and remain open until this function returns
    ''' the resulting DataSet.</param>
    ''' <returns>A clsRalbetoDsThisOrder object.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                    ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                    As clsRalbetoDsThisOrder

        ' Filters with "=" on each parameter, then sorts by strOrderBy. The WHERE clause is added
        ' before the sort list, and strOrderBy must omit the words ORDER BY.
        Dim stSql As String                                 ' SELECT statement
        Dim asWheres As List(Of String)                     ' WHERE clauses
        Dim spParam As System.Data.SqlClient.SqlParameter   ' A single query parameter

        Try

            'Initialize.
            asWheres = New List(Of String)

            'Build and execute an embedded SELECT statement here.
            stSql = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], " & _
                "[tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], " & _
                "[dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], " & _
                "[saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], " & _
                "[thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], " & _
                "[dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], " & _
                "[birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            'If parameters exist, then add them to the WHERE clause to limit the records returned.
            For Each spParam In aspParams

                'Check that the parameter name matches up with the associated field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)
                End If

                'Append the parameter to the WHERE clause.
                asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)

            Next

            'Add the WHERE statement/clauses, if any.
            If asWheres.Count > 0 Then
                stSql = stSql & " WHERE " & Join(asWheres.ToArray, " AND ")
            End If

            'Add the ORDER BY statement.
            stSql = stSql & " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the embedded SELECT statement and return the results.
            Using scCommand As New System.Data.SqlClient.SqlCommand(stSql, scConnection)
                scCommand.CommandTimeout = 15
                ' As in GetDataTable, each SqlParameter can sit in only one command's collection,
                ' so pass new parameter objects on every call.
                scCommand.Parameters.AddRange(aspParams)
                Using scAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsRalbetoDsThisOrder()
                    scAdapter.Fill(GetDataSetSort, "ThisOrder")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder""" & _
                ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a strongly-typed DataSet of all records from the "ThisOrder" table matched
    ''' against the key fields provided using "LIKE" comparisons instead of "=".  
    ''' Table columns match class properties, including data types.
    ''' </summary>
    ''' <param name="scConnection">The SqlClient.SqlConnection to use to get the records.
    ''' The connection must already be opened and remain open until this function returns
    ''' the resulting DataSet.</param>
    ''' <returns>A clsRalbetoDsThisOrder object.</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsThisOrder

        ' Returns a data set in which String parameter values are LIKE patterns and all other
        ' values are compared with "=". An empty ParamArray returns every row.
        Dim stSql As String                                 ' SELECT statement
        Dim asWheres As List(Of String)                     ' WHERE clauses
        Dim spParam As System.Data.SqlClient.SqlParameter   ' A single query parameter

        Try

            'Initialize.
            asWheres = New List(Of String)

            'Build and execute an embedded SELECT statement here.
            stSql = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], " & _
                "[tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], " & _
                "[dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], " & _
                "[saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], " & _
                "[thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], " & _
                "[dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], " & _
                "[birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            'If parameters exist, then add them to the WHERE clause to limit the records returned.
            For Each spParam In aspParams

                'Check that the parameter name matches up with the associated field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)
                End If

                'Append the parameter to the WHERE clause, handling the string case with wildcards.
                If TypeOf spParam.Value Is String Then
                    ' For example, "@plucodes" with value "12%" keeps rows whose plucodes start
                    ' with "12". With "12" alone, only an exact "12" is kept.
                    asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    ' Nothing, DBNull and non-string values take this branch. A DBNull value
                    ' matches no rows under the default ANSI_NULLS setting.
                    asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If

            Next

            'Append any WHERE clauses to the embedded SELECT statement.
            If asWheres.Count > 0 Then
                stSql = stSql & " WHERE " & Join(asWheres.ToArray, " AND ")
            End If

            'Execute the embedded SELECT statement and return the results.
            Using scCommand As New System.Data.SqlClient.SqlCommand(stSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using scAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsRalbetoDsThisOrder()
                    scAdapter.Fill(GetDataSetLike, "ThisOrder")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder""" & _
                ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a strongly-typed DataSet of all records from the "ThisOrder" table matched
    ''' against the key fields provided using "LIKE" comparisons instead of "=".  
    ''' Table columns match class properties, including data types.  Sorting is also
    ''' controllable.
    ''' </summary>
    ''' <param name="strOrderBy">Contains the ORDER BY clause(s) to sort the returned rows.
    ''' Do not include the words "ORDER BY" in this parameter.</param>
    ''' <param name="scConnection">The SqlClient.SqlConnection to use to get the records.
    ''' The connection must already be opened and remain open until this function returns
    ''' the resulting DataSet.</param>
    ''' <returns>A clsRalbetoDsThisOrder object.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
                        As clsRalbetoDsThisOrder

        ' Combines the LIKE matching of GetDataSetLike with sorting. The WHERE clause comes first,
        ' then the sort list, which is inserted verbatim and must omit the words ORDER BY.
        Dim stSql As String                                 ' SELECT statement
        Dim asWheres As List(Of String)                     ' WHERE clauses
        Dim spParam As System.Data.SqlClient.SqlParameter   ' A single query parameter

        Try

            'Initialize.
            asWheres = New List(Of String)

            'Build and execute an embedded SELECT statement here.
            stSql = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], " & _
                "[tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], " & _
                "[dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], " & _
                "[saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], " & _
                "[thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], " & _
                "[dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], " & _
                "[birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            'If parameters exist, then add them to the WHERE clause to limit the records returned.
            For Each spParam In aspParams

                'Check that the parameter name matches up with the associated field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)
                End If

                'Append the parameter to the WHERE clause, handling the string case with wildcards.
                If TypeOf spParam.Value Is String Then
                    asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If

            Next

            'Append any WHERE clauses to the embedded SELECT statement.
            If asWheres.Count > 0 Then
                ' Example: a String "@bfcomment" and strOrderBy "[bfqty]" give "... WHERE
                ' [bfcomment] LIKE @bfcomment ORDER BY [bfqty]".
                stSql = stSql & " WHERE " & Join(asWheres.ToArray, " AND ")
            End If

            'Add the ORDER BY statement.
            stSql = stSql & " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the embedded SELECT statement and return the results.
            Using scCommand As New System.Data.SqlClient.SqlCommand(stSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using scAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsRalbetoDsThisOrder()
                    scAdapter.Fill(GetDataSetLikeSort, "ThisOrder")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder""" & _
                ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the records of the "ThisOrder" table in a strongly-typed DataSet.
    ''' </summary>
    ''' <param name="scConnection">The SqlClient.SqlConnection to use to get the records.</param>
    ''' <returns>An instance of clsRalbetoDsThisOrder. The record is accessed through
    ''' the appropriate member of the dataset, such as its first table and first row:
    ''' "dsResult.Tables(0).Rows(0)"</returns>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection) _
        As clsRalbetoDsThisOrder

        ' Despite the name, this returns every row of ThisOrder, because no filter is applied.
        ' When the table is empty, the filled table has no rows, so "Rows(0)" as shown in the
        ' summary throws; check Rows.Count first.
        Dim stSql As String                                 ' SELECT statement

        Try

            'Build and execute an embedded SELECT statement here.
            stSql = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], " & _
                "[tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], " & _
                "[dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], " & _
                "[saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], " & _
                "[thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], " & _
                "[dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], " & _
                "[birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            Using scCommand As New System.Data.SqlClient.SqlCommand(stSql, scConnection)
                scCommand.CommandTimeout = 15
                Using scAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsRalbetoDsThisOrder()
                    ' If ThisOrder holds several rows, all of them are loaded. "Rows(0)" then
                    ' gives whichever row the server returned first, since no ORDER BY is given.
                    scAdapter.Fill(GetRecord, "ThisOrder")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.GetRecord: Error retrieving data from table ""ThisOrder""" & _
                ": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the records of the "ThisOrder" table that match the key fields provided,
    ''' in a strongly-typed DataSet.
    ''' </summary>
    ''' <param name="scConnection">The SqlClient.SqlConnection to use to get the records.</param>
    ''' <returns>An instance of clsRalbetoDsThisOrder. The record is accessed through
    ''' the appropriate member of the dataset, such as its first table and first row:
    ''' "dsResult.Tables(0).Rows(0)"</returns>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsThisOrder

        ' Returns every row that matches all the parameters with "=", which may be none or more
        ' than one, not a single record. Callers reading "Rows(0)" must first check that a row
        ' exists.
        Dim stSql As String                                 ' SELECT statement
        Dim asWheres As List(Of String)                     ' WHERE clauses
        Dim spParam As System.Data.SqlClient.SqlParameter   ' A single query parameter

        Try

            'Initialize.
            asWheres = New List(Of String)

            'Build and execute an embedded SELECT statement here.
            stSql = _
                "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], " & _
                "[tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], " & _
                "[dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], " & _
                "[saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], " & _
                "[thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], " & _
                "[dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], " & _
                "[birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] " & _
                "FROM [ThisOrder]"

            'If parameters exist, then add them to the WHERE clause to limit the records returned.
            For Each spParam In aspParams

                'Check that the parameter name matches up with the associated field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading " & _
                        "'@'. Parameter: " & spParam.ParameterName)
                End If

                'Append the parameter to the WHERE clause.
                asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)

            Next

            'Add the WHERE statement/clauses, if any.
            If asWheres.Count > 0 Then
                ' Example: "@plucodes" alone gives "WHERE [plucodes] = @plucodes". No parameters
                ' gives the unfiltered query, the same as the connection-only GetRecord.
                stSql = stSql & " WHERE " & Join(asWheres.ToArray, " AND ")
            End If

            'Execute the embedded SELECT statement and return the results.
            Using scCommand As New System.Data.SqlClient.SqlCommand(stSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using scAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsRalbetoDsThisOrder()
                    ' Fill leaves an already open connection open. The caller still owns the
                    ' connection and must close it after this returns.
                    scAdapter.Fill(GetRecord, "ThisOrder")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.GetRecord: Error retrieving data from table ""ThisOrder""" & _
                ": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class

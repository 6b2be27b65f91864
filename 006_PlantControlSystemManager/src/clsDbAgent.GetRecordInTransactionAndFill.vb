Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbAgent
    ''' <summary>
    ''' This works like FillLike but on the caller's connection and transaction. It returns a new
    ''' clsDsAgent instead of filling one that is passed in. Every failure, including the @ check,
    ''' leaves as an ApplicationException with the original as InnerException.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsAgent
        '*******************************************************************************
        'Purpose:   This function returns the matching data in the database table.
        'Accepts:   A SqlConnection.
        '           A SqlTransaction.
        '           An array of SqlParameter objects.
        'Returns:   A clsDsAgent
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try

            'Create a parameterized SELECT statement with named parameters.
            Dim strSQL As String
            Dim aliConditionals As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            ' Each parameter becomes one condition, and all conditions are joined with AND. With
            ' no parameters there is no WHERE, and every agent is returned. A name that is not an
            ' Agent column fails only when the query runs, as a SQL error wrapped below.
            For Each sparam In aspParams

                'Make sure parameter prefixed by @ symbol, otherwise throw error.
                If Not sparam.ParameterName.StartsWith("@"c) Then
                    ' Without the leading @, the name would be written into the SQL as a bare
                    ' identifier. The condition would then compare the column with itself instead
                    ' of with the parameter value.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                End If

                'Create ParamName LIKE @ParamName or ParamName = @ParamName conditional with parameter.
                'If parameter is a string, wrap column name in square brackets
                'to escape string values containing square brackets and use LIKE operator.
                'If parameter is of a different datatype, wrap square brackets around
                'column name to escape column names containing square brackets and use
                'equals operator to allow for primary keys.
                If TypeOf (sparam.Value) Is String Then
                    ' The column name is the parameter name with the @ removed. For example
                    ' "@fldAgentName" with Value "Smi%" gives [fldAgentName] LIKE @fldAgentName
                    ' and matches names starting with Smi. The caller supplies any wildcards, and
                    ' %, _ and [ inside the value are read as pattern characters.
                    aliConditionals.Add("[" & sparam.ParameterName.Trim("@"c) & "]" & " LIKE " & sparam.ParameterName)
                Else
                    ' The choice of operator follows the runtime type of Value, not the
                    ' parameter's SqlDbType. DBNull.Value takes this branch too; with ANSI_NULLS
                    ' on, a comparison with NULL is never true, so such a condition matches no
                    ' rows.
                    aliConditionals.Add("[" & sparam.ParameterName.Trim("@"c) & "]" & " = " & sparam.ParameterName)
                End If

            Next

            'Append WHERE clause to SQL string to implement search condition(s).
            If aliConditionals.Count > 0 Then strSQL &= " WHERE " & Join(aliConditionals.ToArray, " AND ")

            ' This method runs on the caller's connection and never disposes it. The adapter opens
            ' a closed connection for the Fill and closes it again, and leaves an open one open.
            ' When the connection holds an open local transaction, stTransaction must be that
            ' transaction, or SqlClient refuses to run the command.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' CommandTimeout is in seconds. A query that runs past 30 seconds fails with a
                ' SqlException, which is rethrown as an ApplicationException.
                scCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one SqlParameterCollection, and these stay
                ' attached to this command after the call. Passing the same SqlParameter objects
                ' to another call throws, so build new ones each time.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    'Fill data set.
                    Dim dsDataSet As New clsDsAgent
                    ' A search with no match gives an empty Agent table, not Nothing. The caller
                    ' owns the returned data set.
                    sdaDataAdapter.Fill(dsDataSet, "Agent")
                    Return dsDataSet

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' An abort is rethrown as it is, so the general handler below does not report it as a
            ' data error.
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.GetRecord: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Loads every agent on a connection of its own, built from Connection.PcsConnectionString.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)
        '*******************************************************************************
        'Purpose:   This function loads the data table.
        'Accepts:   A data set.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            Dim strSql As String = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            'Create connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create command.
                Using sCommand As New SqlCommand(strSql, scConnection)
                    sCommand.CommandTimeout = 30

                    'Create adapter.
                    Using daAdapter As New SqlDataAdapter(sCommand)
                        ' Rows go into the table named "Agent" in dsDataSet, which is added if
                        ' missing. If that table already holds rows, the new ones are appended, or
                        ' replace rows with the same key when the table has a primary key. Clear
                        ' it first for a fresh load.
                        daAdapter.Fill(dsDataSet, "Agent")
                    End Using
                End Using
                ' If Fill throws, this line is skipped, but End Using still closes and disposes
                ' the connection.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Same load as Fill, ordered by strOrderBy, for example "fldAgentName, fldAgentCode DESC".
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)
        '*******************************************************************************
        'Purpose:   This function loads the data table.
        'Accepts:   A data set, a string for an ORDER BY clause.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            ' This check must stay ahead of the concatenation below.
            ValidateAgentOrderBy(strOrderBy)

            Dim strSql As String = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] ORDER BY " & strOrderBy

            'Create connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create command.
                Using sCommand As New SqlCommand(strSql, scConnection)
                    sCommand.CommandTimeout = 30

                    'Create adapter.
                    Using daAdapter As New SqlDataAdapter(sCommand)
                        daAdapter.Fill(dsDataSet, "Agent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As SqlParameter)
        '*******************************************************************************
        'Purpose:   This function selectively loads the data table.
        'Accepts:   A data set, an array of parameters.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            'Create a parameterized SELECT statement with named parameters.
            Dim strSQL As String
            Dim aliWhereConditionalsEquals As New List(Of String)

            'String.
            strSQL = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            ' The column name is taken from the parameter name, so each name must be an Agent
            ' column prefixed with @.
            For Each sparam In aspParams
                'Make sure parameter prefixed by @ symbol, otherwise throw error.
                If Not sparam.ParameterName.StartsWith("@"c) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                'Create ParamName = @ParamName conditional with parameter.
                'Wrap square brackets around column name to escape
                'column names containing square brackets and use equals
                'operator to allow for primary keys.
                aliWhereConditionalsEquals.Add("[" & sparam.ParameterName.Trim("@"c) _
                                                & "]" & " = " & sparam.ParameterName)
            Next

            ' With no parameters no WHERE is added, and every agent is loaded.
            If aliWhereConditionalsEquals.Count > 0 Then
                strSQL &= " WHERE " & Join(aliWhereConditionalsEquals.ToArray, " AND ")
            End If

            'Create connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create command.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' These SqlParameter objects become tied to this command, and reusing them in
                    ' another call throws.
                    scCommand.Parameters.AddRange(aspParams)

                    'Create adapter.
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        'Fill data set.
                        daAdapter.Fill(dsDataSet, "Agent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Exact-match filter as in the Fill overload above, with the result ordered by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        '*******************************************************************************
        'Purpose:   This function selectively loads the data table.
        'Accepts:   A data set, a string for an ORDER BY clause, an array of parameters.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            ' This check must come before strOrderBy is appended below.
            ValidateAgentOrderBy(strOrderBy)

            'Create a parameterized SELECT statement with named parameters.
            Dim strSQL As String
            Dim aliWhereConditionalsEquals As New List(Of String)

            'String.
            strSQL = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            For Each sparam In aspParams
                'Make sure parameter prefixed by @ symbol, otherwise throw error.
                If Not sparam.ParameterName.StartsWith("@"c) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                'Create ParamName = @ParamName conditional with parameter.
                'Wrap square brackets around column name to escape
                'column names containing square brackets and use equals
                'operator to allow for primary keys.
                aliWhereConditionalsEquals.Add("[" & sparam.ParameterName.Trim("@"c) _
                                                & "]" & " = " & sparam.ParameterName)
            Next

            If aliWhereConditionalsEquals.Count > 0 Then
                strSQL &= " WHERE " & Join(aliWhereConditionalsEquals.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the WHERE clause because T-SQL requires it to follow
            ' WHERE.
            strSQL &= " ORDER BY " & strOrderBy

            'Create connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create command.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    'Create adapter.
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        'Fill data set.
                        daAdapter.Fill(dsDataSet, "Agent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Sub

    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As SqlParameter)
        '*******************************************************************************
        'Purpose:   This function selectively loads the data table.
        'Accepts:   A data set, an array of parameters.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            'Create a parameterized SELECT statement with named parameters.
            Dim strSQL As String
            ' As in GetRecordLike, the operator for each condition depends on the type of the
            ' parameter's Value.
            Dim aliConditionals As New List(Of String)

            strSQL = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            For Each sparam In aspParams

                'Make sure parameter prefixed by @ symbol, otherwise throw error.
                If Not sparam.ParameterName.StartsWith("@"c) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                End If

                'Create ParamName LIKE @ParamName or ParamName = @ParamName conditional with parameter.
                'If parameter is a string, wrap column name in square brackets
                'to escape string values containing square brackets and use LIKE operator.
                'If parameter is of a different datatype, wrap square brackets around
                'column name to escape column names containing square brackets and use
                'equals operator to allow for primary keys.
                If TypeOf (sparam.Value) Is String Then
                    aliConditionals.Add("[" & sparam.ParameterName.Trim("@"c) & "]" & " LIKE " & sparam.ParameterName)
                Else
                    aliConditionals.Add("[" & sparam.ParameterName.Trim("@"c) & "]" & " = " & sparam.ParameterName)
                End If

            Next

            'Append WHERE clause to SQL string to implement search condition(s).
            If aliConditionals.Count > 0 Then strSQL &= " WHERE " & Join(aliConditionals.ToArray, " AND ")

            'Create connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create command.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    'Create adapter.
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        'Fill data set.
                        daAdapter.Fill(dsDataSet, "Agent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Same filter as FillLike, with the result ordered by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        '*******************************************************************************
        'Purpose:   This function selectively loads the data table.
        'Accepts:   A data set, a string for an ORDER BY clause, an array of parameters.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            ' This check must come before strOrderBy is appended below.
            ValidateAgentOrderBy(strOrderBy)

            'Create a parameterized SELECT statement with named parameters.
            Dim strSQL As String
            Dim aliConditionals As New List(Of String)

            strSQL = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            For Each sparam In aspParams

                'Make sure parameter prefixed by @ symbol, otherwise throw error.
                If Not sparam.ParameterName.StartsWith("@"c) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                End If

                'Create ParamName LIKE @ParamName or ParamName = @ParamName conditional with parameter.
                'If parameter is a string, wrap column name in square brackets
                'to escape string values containing square brackets and use LIKE operator.
                'If parameter is of a different datatype, wrap square brackets around
                'column name to escape column names containing square brackets and use
                'equals operator to allow for primary keys.
                If TypeOf (sparam.Value) Is String Then
                    aliConditionals.Add("[" & sparam.ParameterName.Trim("@"c) & "]" & " LIKE " & sparam.ParameterName)
                Else
                    aliConditionals.Add("[" & sparam.ParameterName.Trim("@"c) & "]" & " = " & sparam.ParameterName)
                End If

            Next

            'Append WHERE clause to SQL string to implement search condition(s).
            If aliConditionals.Count > 0 Then strSQL &= " WHERE " & Join(aliConditionals.ToArray, " AND ")

            ' ORDER BY is appended only after the optional WHERE clause, which T-SQL requires.
            strSQL &= " ORDER BY " & strOrderBy

            'Create connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create command.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    'Create adapter.
                    Using daAdapter As New SqlDataAdapter(scCommand)

                        'Fill data set.
                        daAdapter.Fill(dsDataSet, "Agent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Sub

    'By Primary Key
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal lngfldAgentID As Long)
        '*******************************************************************************
        'Purpose:   This function loads the data table.
        'Accepts:   A data set, a long integer.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            Dim strSql As String = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID"

            'Create connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create command.
                Using sCommand As New SqlCommand(strSql, scConnection)
                    sCommand.CommandTimeout = 30
                    ' AddWithValue infers bigint from the Long argument. An ID with no row adds
                    ' nothing to the Agent table.
                    sCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                    'Create adapter.
                    Using daAdapter As New SqlDataAdapter(sCommand)
                        daAdapter.Fill(dsDataSet, "Agent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Filters by the ID as the overload above does, then orders the result by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal lngfldAgentID As Long)
        '*******************************************************************************
        'Purpose:   This function loads the data table.
        'Accepts:   A data set, a string for an ORDER BY clause, a long integer.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            ' This check must come before strOrderBy is appended below.
            ValidateAgentOrderBy(strOrderBy)

            Dim strSql As String = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID ORDER BY " & strOrderBy

            'Create connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                'Create command.
                Using sCommand As New SqlCommand(strSql, scConnection)
                    sCommand.CommandTimeout = 30
                    sCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                    'Create adapter.
                    Using daAdapter As New SqlDataAdapter(sCommand)
                        daAdapter.Fill(dsDataSet, "Agent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Sub

    'SQL connection object for companion queries
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection)
        '*******************************************************************************
        'Purpose:   This function loads the data table.
        'Accepts:   A data set, a SqlConnection.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            ' This method runs on the caller's connection and never disposes it. The adapter opens
            ' a closed connection for the Fill and closes it again, and leaves an open one open.
            ' This command carries no transaction, so it cannot run on a connection with an open
            ' local transaction.
            Dim strSql As String = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            'Create command.
            Using sCommand As New SqlCommand(strSql, scConnection)
                sCommand.CommandTimeout = 30

                'Create adapter.
                Using daAdapter As New SqlDataAdapter(sCommand)
                    daAdapter.Fill(dsDataSet, "Agent")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Same as the connection overload of Fill, ordered by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        '*******************************************************************************
        'Purpose:   This function loads the data table.
        'Accepts:   A data set, a string for an ORDER BY clause, a SqlConnection.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            ' This check must come before strOrderBy is appended below.
            ValidateAgentOrderBy(strOrderBy)

            Dim strSql As String = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] ORDER BY " & strOrderBy

            'Create command.
            Using sCommand As New SqlCommand(strSql, scConnection)
                sCommand.CommandTimeout = 30

                'Create adapter.
                Using daAdapter As New SqlDataAdapter(sCommand)
                    daAdapter.Fill(dsDataSet, "Agent")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' This is an exact-match filter on the caller's connection, which is left as it was found.
    ''' Each SqlParameter object can be used in only one call.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        '*******************************************************************************
        'Purpose:   This function selectively loads the data table.
        'Accepts:   A data set, a SqlConnection, an array of parameters.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            'Create a parameterized SELECT statement with named parameters.
            Dim strSQL As String
            Dim aliWhereConditionalsEquals As New List(Of String)

            'String.
            strSQL = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            ' Each parameter name, without its @, must be an Agent column. All conditions are
            ' joined with AND.
            For Each sparam In aspParams
                'Make sure parameter prefixed by @ symbol, otherwise throw error.
                If Not sparam.ParameterName.StartsWith("@"c) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                'Create ParamName = @ParamName conditional with parameter.
                'Wrap square brackets around column name to escape
                'column names containing square brackets and use equals
                'operator to allow for primary keys.
                aliWhereConditionalsEquals.Add("[" & sparam.ParameterName.Trim("@"c) _
                                                & "]" & " = " & sparam.ParameterName)
            Next

            ' With no parameters every agent is loaded.
            If aliWhereConditionalsEquals.Count > 0 Then
                strSQL &= " WHERE " & Join(aliWhereConditionalsEquals.ToArray, " AND ")
            End If

            'Create command.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                'Create adapter.
                Using daAdapter As New SqlDataAdapter(scCommand)

                    'Fill data set.
                    daAdapter.Fill(dsDataSet, "Agent")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Exact-match filter on the caller's connection, ordered by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        '*******************************************************************************
        'Purpose:   This function selectively loads the data table.
        'Accepts:   A data set, a string for an ORDER BY clause, a SqlConnection,
        '           an array of parameters.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            ' This check must come before strOrderBy is appended below.
            ValidateAgentOrderBy(strOrderBy)

            'Create a parameterized SELECT statement with named parameters.
            Dim strSQL As String
            Dim aliWhereConditionalsEquals As New List(Of String)

            'String.
            strSQL = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            For Each sparam In aspParams
                'Make sure parameter prefixed by @ symbol, otherwise throw error.
                If Not sparam.ParameterName.StartsWith("@"c) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                'Create ParamName = @ParamName conditional with parameter.
                'Wrap square brackets around column name to escape
                'column names containing square brackets and use equals
                'operator to allow for primary keys.
                aliWhereConditionalsEquals.Add("[" & sparam.ParameterName.Trim("@"c) _
                                                & "]" & " = " & sparam.ParameterName)
            Next

            If aliWhereConditionalsEquals.Count > 0 Then
                strSQL &= " WHERE " & Join(aliWhereConditionalsEquals.ToArray, " AND ")
            End If

            ' ORDER BY follows the optional WHERE clause, as T-SQL requires.
            strSQL &= " ORDER BY " & strOrderBy

            'Create command.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                'Create adapter.
                Using daAdapter As New SqlDataAdapter(scCommand)

                    'Fill data set.
                    daAdapter.Fill(dsDataSet, "Agent")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Same as FillLike, but on the caller's connection, which is neither opened nor disposed by
    ''' this method itself. It carries no transaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        '*******************************************************************************
        'Purpose:   This function selectively loads the data table.
        'Accepts:   A data set, a SqlConnection, an array of parameters.
        'Notes:     If this function encounters an exception, it will throw an 
        '               ApplicationException.
        '*******************************************************************************
        Try
            'Create a parameterized SELECT statement with named parameters.
            Dim strSQL As String
            Dim aliConditionals As New List(Of String)

            strSQL = _
                "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            For Each sparam In aspParams

                'Make sure parameter prefixed by @ symbol, otherwise throw error.
                If Not sparam.ParameterName.StartsWith("@"c) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                End If

                'Create ParamName LIKE @ParamName or ParamName = @ParamName conditional with parameter.
                'If parameter is a string, wrap column name in square brackets
                'to escape string values containing square brackets and use LIKE operator.
                'If parameter is of a different datatype, wrap square brackets around
                'column name to escape column names containing square brackets and use
                'equals operator to allow for primary keys.
                If TypeOf (sparam.Value) Is String Then
                    ' The caller supplies the wildcards, and %, _ and [ inside the value are read
                    ' as pattern characters.
                    aliConditionals.Add("[" & sparam.ParameterName.Trim("@"c) & "]" & " LIKE " & sparam.ParameterName)
                Else
                    ' Values other than strings are compared with =, and DBNull.Value matches no
                    ' rows under ANSI_NULLS.
                    aliConditionals.Add("[" & sparam.ParameterName.Trim("@"c) & "]" & " = " & sparam.ParameterName)
                End If

            Next

            'Append WHERE clause to SQL string to implement search condition(s).
            If aliConditionals.Count > 0 Then strSQL &= " WHERE " & Join(aliConditionals.ToArray, " AND ")

            'Create command.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' These SqlParameter objects become tied to this command, and reusing them in
                ' another call throws.
                scCommand.Parameters.AddRange(aspParams)

                'Create adapter.
                Using daAdapter As New SqlDataAdapter(scCommand)

                    'Fill data set.
                    daAdapter.Fill(dsDataSet, "Agent")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'Let the user know what went wrong.
            Throw New ApplicationException("clsDbAgent.Fill: Error retrieving data from " & _
                                           "table ""Agent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' strOrderBy goes into the SQL as raw text, because a column list cannot be sent as a
    ''' SqlParameter. This check therefore has to run before any caller appends it. Each
    ''' comma-separated term must be one name, optionally in brackets and optionally qualified by
    ''' one prefix, then an optional ASC or DESC. For example "[fldAgentName] DESC, fldAgentCode"
    ''' passes, while "LEN(fldAgentName)" or "fldAgentName; x" fails.
    ''' </summary>
    Private Shared Sub ValidateAgentOrderBy(ByVal strOrderBy As String)
        'Allow only a list of column names, each optionally followed by ASC or DESC.
        Dim strTerm As String = "\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*"
        ' Nothing, the empty string and a string of only spaces all fail, because each term needs
        ' at least one word character. The callers run this inside their Try, so the
        ' ArgumentException reaches their caller wrapped in an ApplicationException.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^" & strTerm & "(," & strTerm & ")*$", RegexOptions.IgnoreCase) Then
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

End Class

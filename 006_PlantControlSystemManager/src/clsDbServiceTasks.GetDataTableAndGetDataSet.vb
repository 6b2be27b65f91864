' Reads rows of the ServiceTasks table into a typed DataTable (clsDtServiceTasks) or a typed
' DataSet (clsDsServiceTasks). Every method builds a SELECT of the same ten columns and may add a
' WHERE clause, built from the names of the caller's SqlParameter objects, and an ORDER BY clause,
' built by GetOrderByClause. It then opens its own connection from Connection.PcsConnectionString
' and fills a new result object through a SqlDataAdapter. The "Like" variants compare string
' values with LIKE instead of "=". Any failure except a thread abort reaches the caller as an
' ApplicationException that wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbServiceTasks

#Region "Methods"

    ''' <summary>
    ''' Returns every row of ServiceTasks in the order given by strOrderBy. Because of VB overload
    ''' resolution, a call with only a string comes here and not to the ParamArray overload; both
    ''' build the same query when no parameters are passed.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtServiceTasks
        Try
            Dim strSQLCommand As String = _
                "SELECT " & _
                "[fldServiceTasksID], " & _
                "[fldServiceTasksDescription], " & _
                "[fldServiceTasksSchedule], " & _
                "[fldServiceTasksExecuted], " & _
                "[fldServiceTasksActive], " & _
                "[fldServiceTasksDays], " & _
                "[fldServiceTasksTypeID], " & _
                "[fldServiceTasksPriority], " & _
                "[fldServiceTasksNote], " & _
                "[fldServiceTasksParameters] " & _
                "FROM [ServiceTasks] "
            ' GetOrderByClause runs inside the Try, so a rejected or null sort string is re-thrown
            ' wrapped in this method's ApplicationException. No query is sent in that case.
            strSQLCommand += "ORDER BY " & GetOrderByClause(strOrderBy)

            ' A fresh connection is opened for each call. The Using blocks dispose the adapter,
            ' command and connection even when Fill throws, so no connection is left open on the
            ' error path.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    ' The limit is in seconds. A query that runs longer raises a SqlException,
                    ' which the generic Catch below wraps.
                    sqlCommand.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' A new table is created on every call, so rows from earlier calls never
                        ' mix in. Fill matches the result columns to the table's columns by name.
                        GetDataTableSort = New clsDtServiceTasks
                        sqlDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                ' The connection was opened before Fill, so Fill leaves it open. This Close ends
                ' it before the Using block disposes it.
                sqlConnection.Close()
            End Using
            ' Returns the table assigned to the function-name variable above.
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are passed on unchanged, so they are not turned into the data-access
            ' error below.
            Throw
        Catch ex As Exception
            ' The original exception becomes InnerException, and its message is appended to the
            ' text. All table-returning methods here share this same "GetDataTable" prefix.
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTable( _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasks
        Try
            Dim strSQLCommand As String
            Dim strWhere As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = _
                "SELECT " & _
                "[fldServiceTasksID], " & _
                "[fldServiceTasksDescription], " & _
                "[fldServiceTasksSchedule], " & _
                "[fldServiceTasksExecuted], " & _
                "[fldServiceTasksActive], " & _
                "[fldServiceTasksDays], " & _
                "[fldServiceTasksTypeID], " & _
                "[fldServiceTasksPriority], " & _
                "[fldServiceTasksNote], " & _
                "[fldServiceTasksParameters] " & _
                "FROM [ServiceTasks]"

            ' The names are checked and turned into conditions before any connection is opened, so
            ' a bad name fails without touching the database.
            For Each sqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    ' This exception is raised inside the Try, so the caller receives it wrapped
                    ' in the outer ApplicationException, with this message appended.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. The column text is taken from the
                ' name as is, so the name must match one of the ten selected columns, or SQL
                ' Server rejects the query.
                strWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
            Next
            ' With no parameters, the list stays empty, no WHERE is added, and the whole table is
            ' returned.
            If strWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every parameter to be
                ' returned.
                strSQLCommand += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The same parameter objects supply the values for the @name placeholders
                    ' written into the WHERE text above.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTable = New clsDtServiceTasks
                        sqlDataAdapter.Fill(GetDataTable)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable(ParamArray) with the ordering of
    ''' GetDataTableSort. With no parameters, it returns the same result as the one-argument
    ''' overload.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasks
        Try
            Dim strSQLCommand As String
            Dim strWhere As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = _
                "SELECT " & _
                "[fldServiceTasksID], " & _
                "[fldServiceTasksDescription], " & _
                "[fldServiceTasksSchedule], " & _
                "[fldServiceTasksExecuted], " & _
                "[fldServiceTasksActive], " & _
                "[fldServiceTasksDays], " & _
                "[fldServiceTasksTypeID], " & _
                "[fldServiceTasksPriority], " & _
                "[fldServiceTasksNote], " & _
                "[fldServiceTasksParameters] " & _
                "FROM [ServiceTasks]"

            For Each sqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                End If
                strWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQLCommand += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' ORDER BY must come after WHERE, so it is appended only once the filter is complete.
            strSQLCommand += " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTableSort = New clsDtServiceTasks
                        sqlDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetDataTable(ParamArray), except that parameters holding a String value are
    ''' compared with LIKE. The caller therefore controls the pattern through wildcards in the
    ''' value.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasks
        Try
            Dim strSQLCommand As String
            Dim strWhere As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = _
                "SELECT " & _
                "[fldServiceTasksID], " & _
                "[fldServiceTasksDescription], " & _
                "[fldServiceTasksSchedule], " & _
                "[fldServiceTasksExecuted], " & _
                "[fldServiceTasksActive], " & _
                "[fldServiceTasksDays], " & _
                "[fldServiceTasksTypeID], " & _
                "[fldServiceTasksPriority], " & _
                "[fldServiceTasksNote], " & _
                "[fldServiceTasksParameters] " & _
                "FROM [ServiceTasks]"

            For Each sqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                End If
                ' The operator is chosen from the runtime type of Value. For example, "%pump%"
                ' gives [col] LIKE @col, a value without wildcards matches only whole strings, and
                ' an Int64 or Boolean value falls through to "=".
                If TypeOf sqlParameter.Value Is String Then
                    strWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)
                Else
                    ' Values that are not strings, including a DBNull value, are compared with
                    ' "=".
                    strWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQLCommand += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTableLike = New clsDtServiceTasks
                        sqlDataAdapter.Fill(GetDataTableLike)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE or "=" filter of GetDataTableLike with the ordering from GetOrderByClause,
    ''' and appends ORDER BY after the WHERE text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasks
        Try
            Dim strSQLCommand As String
            Dim strWhere As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = _
                "SELECT " & _
                "[fldServiceTasksID], " & _
                "[fldServiceTasksDescription], " & _
                "[fldServiceTasksSchedule], " & _
                "[fldServiceTasksExecuted], " & _
                "[fldServiceTasksActive], " & _
                "[fldServiceTasksDays], " & _
                "[fldServiceTasksTypeID], " & _
                "[fldServiceTasksPriority], " & _
                "[fldServiceTasksNote], " & _
                "[fldServiceTasksParameters] " & _
                "FROM [ServiceTasks]"

            For Each sqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                End If
                If TypeOf sqlParameter.Value Is String Then
                    strWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)
                Else
                    strWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQLCommand += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' The sort is validated only after the WHERE conditions are built. A bad sort string
            ' still fails before the connection is opened.
            strSQLCommand += " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTableLikeSort = New clsDtServiceTasks
                        sqlDataAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose fldServiceTasksID equals the given value, or an empty table if none
    ''' match. With one Int64 argument, overload resolution picks this method over the ParamArray
    ''' overload.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal lngfldServiceTasksID As Int64) As clsDtServiceTasks
        Try
            Dim strSQLCommand As String
            strSQLCommand = _
                "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                "FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Int64 argument, so the value is
                    ' sent as bigint under the placeholder name used in the command text.
                    sqlCommand.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTable = New clsDtServiceTasks
                        sqlDataAdapter.Fill(GetDataTable)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters by ID like GetDataTable(Int64) and orders the result with a validated sort string.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal lngfldServiceTasksID As Int64) As clsDtServiceTasks
        Try
            Dim strSQLCommand As String
            ' GetOrderByClause is evaluated while this string is built. An invalid sort therefore
            ' throws here, inside the Try, before any connection is opened.
            strSQLCommand = _
                "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                "FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID " & _
                "ORDER BY " & GetOrderByClause(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTableSort = New clsDtServiceTasks
                        sqlDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows of ServiceTasks inside a new typed DataSet instead of a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsServiceTasks
        Try
            Dim strSQLCommand As String
            strSQLCommand = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                "FROM [ServiceTasks]"

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSet = New clsDsServiceTasks
                        ' The rows go into the DataSet table named "ServiceTasks". If the DataSet
                        ' does not already define that table, Fill creates it.
                        sqlDataAdapter.Fill(GetDataSet, "ServiceTasks")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The DataSet methods share this "GetDataSet" prefix, while the table methods use
            ' "GetDataTable".
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows in a DataSet, ordered by the validated sort string. Invalid sort input
    ''' throws before the connection is opened.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsServiceTasks
        Try
            Dim strSQLCommand As String
            strSQLCommand = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters] " & _
                "FROM [ServiceTasks]" & " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetSort = New clsDsServiceTasks
                        sqlDataAdapter.Fill(GetDataSetSort, "ServiceTasks")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The DataSet counterpart of GetDataTable(ParamArray). Each parameter name without its '@'
    ''' becomes a column tested for equality, and multiple conditions are joined with AND.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsServiceTasks
        Try
            Dim strSQLCommand As String
            Dim strWhere As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = _
                "SELECT " & _
                "[fldServiceTasksID], " & _
                "[fldServiceTasksDescription], " & _
                "[fldServiceTasksSchedule], " & _
                "[fldServiceTasksExecuted], " & _
                "[fldServiceTasksActive], " & _
                "[fldServiceTasksDays], " & _
                "[fldServiceTasksTypeID], " & _
                "[fldServiceTasksPriority], " & _
                "[fldServiceTasksNote], " & _
                "[fldServiceTasksParameters] " & _
                "FROM [ServiceTasks]"

            For Each sqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                End If
                strWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQLCommand += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The parameters whose names were turned into placeholders are attached here
                    ' to supply their values.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSet = New clsDsServiceTasks
                        sqlDataAdapter.Fill(GetDataSet, "ServiceTasks")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The DataSet counterpart of GetDataTableSort(String, ParamArray). It filters by equality on
    ''' each parameter, then orders the rows.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsServiceTasks
        Try
            Dim strSQLCommand As String
            Dim strWhere As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = _
                "SELECT " & _
                "[fldServiceTasksID], " & _
                "[fldServiceTasksDescription], " & _
                "[fldServiceTasksSchedule], " & _
                "[fldServiceTasksExecuted], " & _
                "[fldServiceTasksActive], " & _
                "[fldServiceTasksDays], " & _
                "[fldServiceTasksTypeID], " & _
                "[fldServiceTasksPriority], " & _
                "[fldServiceTasksNote], " & _
                "[fldServiceTasksParameters] " & _
                "FROM [ServiceTasks]"

            For Each sqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                End If
                strWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQLCommand += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' Appended last, so the clause reads FROM, WHERE, ORDER BY.
            strSQLCommand += " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetSort = New clsDsServiceTasks
                        sqlDataAdapter.Fill(GetDataSetSort, "ServiceTasks")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The DataSet counterpart of GetDataTableLike. String-valued parameters use LIKE, and all
    ''' others use "=".
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsServiceTasks
        Try
            Dim strSQLCommand As String
            Dim strWhere As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = _
                "SELECT " & _
                "[fldServiceTasksID], " & _
                "[fldServiceTasksDescription], " & _
                "[fldServiceTasksSchedule], " & _
                "[fldServiceTasksExecuted], " & _
                "[fldServiceTasksActive], " & _
                "[fldServiceTasksDays], " & _
                "[fldServiceTasksTypeID], " & _
                "[fldServiceTasksPriority], " & _
                "[fldServiceTasksNote], " & _
                "[fldServiceTasksParameters] " & _
                "FROM [ServiceTasks]"

            For Each sqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                End If
                ' For example, a description parameter with value "Filter%" matches every
                ' description starting with "Filter", and a Boolean active flag still needs an
                ' exact match.
                If TypeOf sqlParameter.Value Is String Then
                    strWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)
                Else
                    strWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQLCommand += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetLike = New clsDsServiceTasks
                        sqlDataAdapter.Fill(GetDataSetLike, "ServiceTasks")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The DataSet counterpart of GetDataTableLikeSort. It combines the LIKE or "=" filter with
    ''' validated ordering.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsServiceTasks
        Try
            Dim strSQLCommand As String
            Dim strWhere As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = _
                "SELECT " & _
                "[fldServiceTasksID], " & _
                "[fldServiceTasksDescription], " & _
                "[fldServiceTasksSchedule], " & _
                "[fldServiceTasksExecuted], " & _
                "[fldServiceTasksActive], " & _
                "[fldServiceTasksDays], " & _
                "[fldServiceTasksTypeID], " & _
                "[fldServiceTasksPriority], " & _
                "[fldServiceTasksNote], " & _
                "[fldServiceTasksParameters] " & _
                "FROM [ServiceTasks]"

            For Each sqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                End If
                If TypeOf sqlParameter.Value Is String Then
                    strWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)
                Else
                    strWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQLCommand += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' The sort clause is built only after all filter conditions are in place.
            strSQLCommand += " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQLCommand, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetLikeSort = New clsDsServiceTasks
                        sqlDataAdapter.Fill(GetDataSetLikeSort, "ServiceTasks")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
            Exit Function

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Turns a caller's sort text into an ORDER BY list that contains only known column names and
    ''' ASC or DESC. For example, "fldservicetaskspriority desc, [fldServiceTasksID]" becomes
    ''' "[fldServiceTasksPriority] DESC, [fldServiceTasksID]". Any other input throws an
    ''' ApplicationException instead of being passed into the SQL text.
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        ' These are the only accepted sort columns. They are the same ten columns that every query
        ' above selects.
        Dim astrColumns() As String = { _
            "fldServiceTasksID", "fldServiceTasksDescription", "fldServiceTasksSchedule", _
            "fldServiceTasksExecuted", "fldServiceTasksActive", "fldServiceTasksDays", _
            "fldServiceTasksTypeID", "fldServiceTasksPriority", "fldServiceTasksNote", _
            "fldServiceTasksParameters"}
        Dim lstItems As New List(Of String)
        ' Each comma-separated item is handled on its own. An empty string, or a trailing comma as
        ' in "fldServiceTasksID,", produces an empty item that fails the part-count check. A null
        ' strOrderBy fails at Split, and the caller's Catch wraps that error.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Spaces, tabs and line breaks all separate the column from the direction. Repeated
            ' separators collapse, because empty entries are dropped.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' An item must be a column alone or a column plus one direction. For example,
            ' "fldServiceTasksID ASC extra" has three parts and is rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strColumn As String = astrParts(0)
            ' Square brackets are removed only when both are present. For example,
            ' "[fldServiceTasksNote]" becomes fldServiceTasksNote, while a lone "[" stays as is
            ' and then fails the column lookup.
            If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            Dim strItemSql As String = Nothing
            For Each strKnown As String In astrColumns
                ' The comparison ignores case. The output always uses the spelling from the known
                ' list, re-wrapped in brackets, and never the caller's text.
                If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then
                    strItemSql = "[" & strKnown & "]"
                    Exit For
                End If
            Next
            ' A name that matches none of the ten columns stops the whole sort, even if the other
            ' items are valid.
            If strItemSql Is Nothing Then
                Throw New System.ApplicationException("Invalid sort column: " & strColumn)
            End If
            If astrParts.Length = 2 Then
                ' The direction is upper-cased, so "desc", "Desc" and "DESC" all yield DESC.
                ' Without a direction, SQL Server sorts ascending.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New System.ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
                strItemSql &= " " & strDirection
            End If
            lstItems.Add(strItemSql)
        Next
        ' The items keep the caller's order, so the first item is the primary sort key. Duplicate
        ' columns are passed through unchanged.
        Return String.Join(", ", lstItems)
    End Function

#End Region

End Class

' Reads rows of the EmployeePosition table from SQL Server into typed table, data set and row
' objects, and every query selects the same three columns. Each method builds one SELECT and runs
' it with a 15-second timeout, filling a new typed container through a SqlDataAdapter. All methods
' except GetDataRow open their own connection from Connection.RalbetoConnectionString, while
' GetDataRow uses the caller's connection. A filter comes either from a single EmployeePositionID
' or from a ParamArray of SqlParameters whose names, without the '@', become column names joined
' with AND; the Like variants test String values with LIKE and other values with =. Sort variants
' append the result of OrderByTerm after ORDER BY, and any failure other than a thread abort is
' rethrown as an ApplicationException.
Partial Friend NotInheritable Class clsRalbetoDbEmployeePosition

#Region "GetDataTable"
    ''' <summary>
    ''' Returns a typed table filtered by any number of column parameters and sorted by strOrderBy.
    ''' A String value is matched with LIKE, so the caller supplies any wildcards in the value
    ''' itself; other values are matched with =. With no parameters there is no WHERE clause and the
    ''' whole table comes back sorted.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtEmployeePosition
        Try
            ' Collects one condition per parameter, in the order the parameters were passed, to be
            ' joined with AND below.
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The column name is taken from the parameter name, so every parameter must start
                ' with '@' for the SQL placeholder to match the parameter. A single bad name stops
                ' the whole call before any connection is opened.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The LIKE or = choice depends on the runtime type of Value, not on DbType.
                    ' Nothing, DBNull.Value and numeric or Boolean values all take the = branch.
                    If TypeOf (spParam.Value) Is String Then
                        ' Trim removes '@' from both ends. For example, "@EmployeePosition" with
                        ' Value "Cash%" becomes "[EmployeePosition] LIKE @EmployeePosition", so
                        ' the column name and the placeholder stay tied to the same parameter.
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & spParam.ParameterName)
                    Else
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
                    End If
                End If
            Next spParam
            ' Two parameters, @EmployeePosition="A%" and @EmployeePositionIsAllowPriceChange=True,
            ' produce " WHERE [EmployeePosition] LIKE @EmployeePosition AND
            ' [EmployeePositionIsAllowPriceChange] = @EmployeePositionIsAllowPriceChange".
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' strOrderBy is appended as SQL text, not as a parameter, so it must be an ORDER BY
            ' list the server accepts, such as "[EmployeePosition] DESC".
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Each call opens and disposes its own connection, so no connection state is shared
            ' between calls. If Fill throws, the Using blocks still dispose the adapter, the
            ' command and the connection before the catch wraps the error.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' The timeout is in seconds. Queries that run longer than 15 seconds fail with
                    ' a SqlException, which the catch below wraps.
                    scCommand.CommandTimeout = 15
                    ' The caller's parameter objects are added to this command as they are. A
                    ' SqlParameter can belong to only one parameter collection, so callers should
                    ' build new parameter objects for each call instead of reusing ones already
                    ' added to another command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dtTable As New clsRalbetoDtEmployeePosition
                        ' Fill loads the result rows into the typed table. When nothing matches,
                        ' the method returns an empty table, not Nothing.
                        sdaAdapter.Fill(dtTable)
                        GetDataTableLikeSort = dtTable
                    End Using
                End Using
                ' The explicit Close is followed by disposal at End Using. Either one releases the
                ' connection back to the pool.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Every other error is wrapped with a message naming the method group and the table.
            ' The original exception is kept as InnerException, so the SqlException details are
            ' still available.
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose EmployeePositionID equals the given value as a typed table. An ID
    ''' with no row gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intEmployeePositionID As Int32) As clsRalbetoDtEmployeePosition
        Try
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Int32 argument, so the ID is sent
                    ' as an int parameter and is never placed in the SQL text.
                    scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dtTable As New clsRalbetoDtEmployeePosition
                        ' Fill adds the rows to a new table on each call, so the caller gets a
                        ' fresh object that is not shared with any earlier result.
                        sdaAdapter.Fill(dtTable)
                        GetDataTable = dtTable
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as GetDataTable by ID, but the matching rows are returned in the order set by
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intEmployeePositionID As Int32) As clsRalbetoDtEmployeePosition
        Try
            ' Only the ID is parameterised here; the ORDER BY text comes from OrderByTerm and is
            ' part of the SQL string itself.
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dtTable As New clsRalbetoDtEmployeePosition
                        sdaAdapter.Fill(dtTable)
                        GetDataTableSort = dtTable
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Returns every row of EmployeePosition in a typed data set, with no filter and no explicit
    ''' order, so the row order is whatever the server returns.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsEmployeePosition
        Try
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsEmployeePosition
                        ' Fill with a table name puts the rows into the DataTable of that name
                        ' inside the typed data set, and creates that table if the data set lacks
                        ' it. Callers should read the rows from the table named by
                        ' FieldNameEmployeePosition.
                        sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
                        GetDataSet = dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns all rows in a typed data set, sorted by strOrderBy, with no WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsEmployeePosition
        Try
            ' Because there is no filter, the ORDER BY term is appended straight after the FROM
            ' clause.
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsEmployeePosition
                        sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
                        GetDataSetSort = dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Returns a typed data set filtered by exact equality on each parameter's column. Unlike the
    ''' Like variants, String values are matched with = here, so "%" in a value is compared as an
    ''' ordinary character.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsEmployeePosition
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Every condition uses =, whatever the value's type; for example,
                    ' "@EmployeePosition" gives "[EmployeePosition] = @EmployeePosition". A Value
                    ' of DBNull.Value gives "= NULL", which matches no rows under SQL comparison
                    ' rules.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
                End If
            Next spParam
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The parameters used to build the WHERE text are the same objects added here,
                    ' so each placeholder in the SQL has a matching parameter.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsEmployeePosition
                        sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
                        GetDataSet = dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the exact-match filter of the ParamArray GetDataSet with an ORDER BY from
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsEmployeePosition
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
                End If
            Next spParam
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ORDER BY has to come after the WHERE clause, so it is appended only once the WHERE
            ' text is complete.
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsEmployeePosition
                        sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
                        GetDataSetSort = dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Returns a typed data set in which String parameters are matched with LIKE and all other
    ''' parameters with =, with no explicit order.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsEmployeePosition
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The test is the same as in GetDataTableLikeSort. A String value of "42"
                    ' still takes the LIKE branch, even when its column is numeric.
                    If TypeOf (spParam.Value) Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & spParam.ParameterName)
                    Else
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
                    End If
                End If
            Next spParam
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsEmployeePosition
                        sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
                        GetDataSetLike = dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed data set filtered as in GetDataSetLike and sorted by strOrderBy. This is the
    ''' data set counterpart of GetDataTableLikeSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsEmployeePosition
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf (spParam.Value) Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & spParam.ParameterName)
                    Else
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
                    End If
                End If
            Next spParam
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' The sort term is added after any WHERE clause, or directly after FROM when no
            ' parameters were passed.
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsEmployeePosition
                        sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
                        GetDataSetLikeSort = dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Returns the rows matching one EmployeePositionID in a typed data set, inside the table named
    ''' by FieldNameEmployeePosition.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intEmployeePositionID As Int32) As clsRalbetoDsEmployeePosition
        Try
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsEmployeePosition
                        sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
                        GetDataSet = dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows matching one EmployeePositionID in a typed data set, ordered by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intEmployeePositionID As Int32) As clsRalbetoDsEmployeePosition
        Try
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsEmployeePosition
                        sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
                        GetDataSetSort = dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetRecord"
    ''' <summary>
    ''' Runs the same query as GetDataSet by ID and returns a typed data set. The set is empty, not
    ''' Nothing, when the ID has no row, so callers must check the row count.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intEmployeePositionID As Int32) As clsRalbetoDsEmployeePosition
        Try
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsEmployeePosition
                        sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
                        GetRecord = dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetRecord: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed data set matched by exact equality on each parameter's column. Nothing
    ''' limits the result to one row, so several rows come back when several match.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsEmployeePosition
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
                End If
            Next spParam
            ' With an empty ParamArray the query has no WHERE clause, and every row of the table
            ' is returned.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsEmployeePosition
                        sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
                        GetRecord = dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetRecord: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed data set in which String parameters are matched with LIKE and other
    ''' parameters with =. A pattern can therefore match many rows.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsEmployeePosition
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf (spParam.Value) Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " LIKE " & spParam.ParameterName)
                    Else
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & " = " & spParam.ParameterName)
                    End If
                End If
            Next spParam
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsEmployeePosition
                        sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
                        GetRecordLike = dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetRecord: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataRow"
    ''' <summary>
    ''' Returns the first row of EmployeePosition read through the caller's connection, or Nothing
    ''' when the table is empty. The query has no WHERE and no ORDER BY, so which row comes first is
    ''' up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDrEmployeePosition
        ' Starts as Nothing so that an empty result leaves the function returning Nothing.
        GetDataRow = Nothing
        Try
            Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            ' The caller owns the connection and this method neither opens nor disposes it.
            ' SqlDataAdapter.Fill opens a closed connection itself and closes it again afterwards,
            ' and leaves an open one open.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New clsRalbetoDtEmployeePosition
                        ' All rows of the table are loaded, even though only the first one is
                        ' returned.
                        sdaAdapter.Fill(dtTable)
                        ' This check avoids indexing Rows(0) on an empty result, which would
                        ' throw.
                        If dtTable.Rows.Count > 0 Then
                            ' The cast works because the rows of the typed table are created as
                            ' the typed row class.
                            GetDataRow = CType(dtTable.Rows(0), clsRalbetoDrEmployeePosition)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' As in the other methods, a thread abort passes through unwrapped, and every other
            ' error becomes an ApplicationException with the original exception as InnerException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataRow: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
        End Try
    End Function
#End Region

End Class

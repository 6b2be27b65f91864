' Builds SELECT statements over the five columns of the PoDGpsData table and loads the results
' into a caller's DataSet under the table name "PoDGpsData". The overloads vary in three ways.
' Rows can be unfiltered, filtered by one GpsDataID, or filtered by SqlParameters whose names also
' serve as column names. A sort can be added after CheckOrderByPoDGpsData approves it, with
' OrderByTerm producing the ORDER BY text. The method either opens its own connection from
' modGlobals.Connection.RalbetoConnectionString or runs on a caller's connection and, optionally,
' transaction. Each Fill method reports any failure other than a thread abort as an
' ApplicationException wrapping the original error.
Partial Friend NotInheritable Class clsRalbetoDbPoDGpsData

#Region "Methods"

    ''' <summary>
    ''' Rejects a sort expression that holds anything but column names, brackets, commas, periods and spaces.
    ''' </summary>
    ''' <param name="strOrderBy">Column(s) to sort by.</param>
    Private Shared Sub CheckOrderByPoDGpsData(ByVal strOrderBy As String)
        ' A Nothing sort expression skips the pattern test, so it reaches OrderByTerm unchecked.
        ' Any other string, including an empty one, must match SortListOrBlankPattern or the call
        ' stops here.
        If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The callers invoke this inside their own Try blocks, so the caller receives it
            ' wrapped. The final message reads "clsRalbetoDbPoDGpsData.Fill: Error retrieving data
            ' from table "PoDGpsData": Invalid sort expression: " followed by the rejected text.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="aspParams">Parameters to restrict which rows are returned.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Collects one condition per parameter. The conditions are joined only after the loop,
            ' so a WHERE keyword is added only when at least one exists.
            Dim lstParamCols As New List(Of String)
            ' The column list is fixed. When the adapter has to create the DataTable, its columns
            ' come out in this order.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam In aspParams
                ' The parameter name doubles as the column name. The leading '@' is needed both
                ' for SQL Server to read it as a parameter and for the name-to-column mapping
                ' below. A missing '@' stops the build before any connection is opened.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, so "@DeviceID" becomes "[DeviceID] =
                ' @DeviceID". The brackets let a column name that is a reserved word still parse.
                lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' An empty ParamArray leaves the list empty, so the statement has no WHERE and returns
            ' every row of the table.
            If lstParamCols.Count > 0 Then
                ' With @DeviceID and @TimestampUTC the statement ends "WHERE [DeviceID] =
                ' @DeviceID AND [TimestampUTC] = @TimestampUTC". All conditions must hold for a
                ' row to be returned.
                strSql &= " WHERE " & Join(lstParamCols.ToArray, " AND ")
            End If
            ' This overload owns its connection: it opens and disposes it within the call. As a
            ' result, no transaction of the caller can take part in the query.
            Using scSqlConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scSqlConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSql, scSqlConnection)
                    ' The timeout is in seconds. A query that runs longer raises an SqlException,
                    ' which the general handler below wraps.
                    scmCommand.CommandTimeout = 15
                    ' AddRange attaches these same SqlParameter objects to this command. SqlClient
                    ' refuses a parameter already held by another command's collection, so callers
                    ' should pass fresh parameter objects on each call.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' Fill creates the "PoDGpsData" table in the DataSet if absent, otherwise
                        ' adds to it. Existing rows stay, and rows matching a primary key, if the
                        ' table has one, are refreshed. Callers wanting only this result must
                        ' clear the table first.
                        sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                    End Using
                End Using
                ' End Using also closes the connection, which covers the path where Fill throws
                ' and this line is skipped.
                scSqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrowing a thread abort unchanged keeps the general handler below from wrapping
            ' it, so a thread shutdown is not reported as a data error.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException. Every overload in this file uses
            ' the same "Fill" prefix, so the stack trace, not the message, shows which one failed.
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="strOrderBy">Column(s) to sort by.</param>
    ''' <param name="aspParams">Parameters to restrict which rows are returned.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Validation runs before any SQL is built or connection opened, so a bad sort
            ' expression fails without touching the database.
            CheckOrderByPoDGpsData(strOrderBy)
            Dim lstParamCols As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Conditions are built exactly as in the unsorted overload, so a given parameter
                ' set selects the same rows. Only their order changes.
                lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParamCols.Count > 0 Then
                strSql &= " WHERE " & Join(lstParamCols.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE in SQL, so it is appended last. Its text is whatever
            ' OrderByTerm returns for the expression checked above.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scSqlConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scSqlConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSql, scSqlConnection)
                    scmCommand.CommandTimeout = 15
                    ' Only the WHERE conditions reference parameters. The ORDER BY text is part of
                    ' the SQL string itself, not a parameter.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                    End Using
                End Using
                scSqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="aspParams">Parameters to restrict which rows are returned.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstParamCols As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice is made per parameter from the runtime type of Value. A String value
                ' such as "GPS%" on @DeviceID gives "[DeviceID] LIKE @DeviceID", so the caller
                ' supplies any % or _ wildcards. A string without wildcards matches like equality.
                If TypeOf spParam.Value Is String Then
                    lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Any value that is not a String takes the equality form, for example an
                    ' Int32, a DateTime, Nothing or DBNull.
                    lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParamCols.Count > 0 Then
                ' Mixed conditions join with AND, e.g. "[DeviceID] LIKE @DeviceID AND [GpsDataID]
                ' = @GpsDataID".
                strSql &= " WHERE " & Join(lstParamCols.ToArray, " AND ")
            End If
            Using scSqlConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scSqlConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSql, scSqlConnection)
                    scmCommand.CommandTimeout = 15
                    ' The LIKE or = choice changes only the SQL text. The parameters are sent with
                    ' the values the caller set.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                    End Using
                End Using
                scSqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="strOrderBy">Column(s) to sort by.</param>
    ''' <param name="aspParams">Parameters to restrict which rows are returned.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Checked before the loop, so an invalid sort is reported even when a parameter name
            ' would also have failed.
            CheckOrderByPoDGpsData(strOrderBy)
            Dim lstParamCols As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in FillLike, a String value gets LIKE and anything else gets "=". Sorting
                ' does not affect which rows match.
                If TypeOf spParam.Value Is String Then
                    lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParamCols.Count > 0 Then
                strSql &= " WHERE " & Join(lstParamCols.ToArray, " AND ")
            End If
            ' The sort applies to the combined LIKE and equality result, after all conditions are
            ' joined.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scSqlConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scSqlConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSql, scSqlConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                    End Using
                End Using
                scSqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="intGpsDataID">Key field of the row to return.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intGpsDataID As Int32)
        Try
            ' The key filter is written into the SQL text, so no column name is derived from a
            ' parameter name in this overload.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID"
            Using scSqlConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scSqlConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSql, scSqlConnection)
                    scmCommand.CommandTimeout = 15
                    ' AddWithValue infers an int SQL type from the Int32 argument. An ID that
                    ' matches nothing adds no rows and raises no error.
                    scmCommand.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                    End Using
                End Using
                scSqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="strOrderBy">Column(s) to sort by.</param>
    ''' <param name="intGpsDataID">Key field of the row to return.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intGpsDataID As Int32)
        Try
            ' The sort text is validated even though the filter is a single key value.
            CheckOrderByPoDGpsData(strOrderBy)
            ' ORDER BY comes straight after the fixed key condition, and the key value is still
            ' sent as the @GpsDataID parameter.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID ORDER BY " & OrderByTerm(strOrderBy)
            Using scSqlConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scSqlConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSql, scSqlConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                    End Using
                End Using
                scSqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            ' Uses the caller's connection and never disposes it. If the connection is closed,
            ' SqlDataAdapter.Fill opens it for this call and closes it again; if it is open, it
            ' stays open.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' With no WHERE clause, every row of the table is loaded into the DataSet.
                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="strOrderBy">Column(s) to sort by.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        Try
            ' The check comes first, so a rejected sort leaves the caller's connection untouched.
            CheckOrderByPoDGpsData(strOrderBy)
            ' Unfiltered, so the ORDER BY applies to the whole table.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="aspParams">Parameters to restrict which rows are returned.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstParamCols As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParamCols.Count > 0 Then
                strSql &= " WHERE " & Join(lstParamCols.ToArray, " AND ")
            End If
            ' No transaction is set on this command. If the caller has begun a transaction on
            ' scConnection, SqlClient rejects the command, so the transaction overloads must be
            ' used then.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                ' The caller's parameters go onto this command; the connection stays owned by the
                ' caller.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="strOrderBy">Column(s) to sort by.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="aspParams">Parameters to restrict which rows are returned.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Sort validation precedes parameter-name validation. A call with both faults
            ' therefore reports the sort expression.
            CheckOrderByPoDGpsData(strOrderBy)
            Dim lstParamCols As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParamCols.Count > 0 Then
                strSql &= " WHERE " & Join(lstParamCols.ToArray, " AND ")
            End If
            ' ORDER BY follows the joined conditions, or directly follows the table name when no
            ' parameters were given.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="aspParams">Parameters to restrict which rows are returned.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstParamCols As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The String test looks at the value set at call time. A parameter created with
                ' only a type and no value is not a String, so it gets "=".
                If TypeOf spParam.Value Is String Then
                    lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParamCols.Count > 0 Then
                strSql &= " WHERE " & Join(lstParamCols.ToArray, " AND ")
            End If
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' The adapter runs the query on the caller's connection state. After this call
                    ' the connection is in the same open or closed state as before.
                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="strOrderBy">Column(s) to sort by.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="aspParams">Parameters to restrict which rows are returned.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Validation happens before the command is created on the caller's connection.
            CheckOrderByPoDGpsData(strOrderBy)
            Dim lstParamCols As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParamCols.Count > 0 Then
                strSql &= " WHERE " & Join(lstParamCols.ToArray, " AND ")
            End If
            ' The finished statement holds the LIKE and equality conditions and then the sort
            ' text, in that order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="intGpsDataID">Key field of the row to return.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal intGpsDataID As Int32)
        Try
            ' Same fixed key query as the self-connecting overload, but run on the caller's
            ' connection. It must not have a pending transaction.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                ' The key is always a parameter, never pasted into the SQL text.
                scmCommand.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="strOrderBy">Column(s) to sort by.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="intGpsDataID">Key field of the row to return.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intGpsDataID As Int32)
        Try
            ' Rejects a bad sort before the command is built on the caller's connection.
            CheckOrderByPoDGpsData(strOrderBy)
            ' With a key filter and a sort, the statement ends "WHERE [GpsDataID] = @GpsDataID
            ' ORDER BY " followed by OrderByTerm's result.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            ' Passing the transaction lets the SELECT run inside it and see that transaction's
            ' uncommitted changes. The transaction must belong to scConnection, or SqlClient
            ' refuses to run the command.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Loads every row visible within the transaction, and commits or rolls back
                    ' nothing. Ending the transaction remains the caller's job.
                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="strOrderBy">Column(s) to sort by.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            ' Checked before the command joins the caller's transaction. A rejected sort therefore
            ' sends nothing to the server.
            CheckOrderByPoDGpsData(strOrderBy)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] ORDER BY " & OrderByTerm(strOrderBy)
            ' The command joins the caller's transaction, so the sorted read sees that
            ' transaction's changes too.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data from table "PoDGpsData" that match the parameters.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to hold the returned data.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <param name="aspParams">Parameters to restrict which rows are returned.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstParamCols As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam In aspParams
                ' The same leading-'@' rule applies here. The throw happens before anything is
                ' sent within the caller's transaction.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParamCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParamCols.Count > 0 Then
                ' Conditions join with AND exactly as in the other equality overloads.
                strSql &= " WHERE " & Join(lstParamCols.ToArray, " AND ")
            End If
            ' Connection and transaction come from the caller, and neither is closed, committed or
            ' disposed here.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' As in the other overloads, the caller's parameter objects are attached to this
                ' command. They should not be reused in another command.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Rows read inside the transaction are added to the DataSet. If the caller
                    ' later rolls back, rows already loaded stay in the DataSet.
                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A failure here does not roll back the caller's transaction. The caller decides what
            ' to do with it after catching the wrapped exception.
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class

' Reads rows of the PoDGpsData table into clsRalbetoDtPoDGpsData tables or into the "PoDGpsData"
' table of a clsRalbetoDsPoDGpsData data set, always selecting the same five columns. Most methods
' run on a connection and transaction the caller supplies. Fill and FillSort instead open their
' own connection from modGlobals.Connection.RalbetoConnectionString. The ParamArray variants turn
' each SqlParameter's name into both a column name and a placeholder, joined with AND. The Sort
' variants pass the order text to CheckOrderBy and then append it after ORDER BY. Every failure
' except ThreadAbortException is rethrown as an ApplicationException that keeps the original as
' its inner exception.
Partial Friend NotInheritable Class clsRalbetoDbPoDGpsData


#Region "Selects"

    ''' <summary>
    ''' Create a new data table of a similar table that satisfies the parameters.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsRalbetoDtPoDGpsData

        ' The parameter checks below throw inside this Try, so the Catch wraps their exceptions
        ' too. For example, a parameter named "DeviceID" reaches the caller as
        ' "clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table "PoDGpsData":
        ' Parameter name missing leading '@'. Parameter: DeviceID", with the first exception as
        ' InnerException.
        Try
            ' Holds one WHERE fragment per parameter, in the order the parameters were passed.
            Dim astrConditions As New List(Of String)
            ' The column list is the same in every method here, so each returned table has the
            ' same shape whichever overload filled it.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            ' An empty ParamArray adds no conditions and no WHERE clause, so the query returns
            ' every row of the table.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name serves twice: as the placeholder as it stands, and with the '@'
                ' stripped as the column name. A name without '@' would not bind to its
                ' placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not IsSafeParameterName(spParam.ParameterName) Then
                    ' The name is joined into the SQL text itself, not only bound as a value. It
                    ' is checked against IsSafeParameterName's pattern before any text is built,
                    ' so a failing name stops the call before a query is sent.
                    Throw New ApplicationException( _
                            "Invalid parameter name. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' A String value selects LIKE, so wildcards inside the value take effect. For
                    ' example, "@DeviceID" with value "AB%" becomes "[DeviceID] LIKE @DeviceID"
                    ' and matches every DeviceID starting with AB. Trim removes all leading and
                    ' trailing '@' characters, so "@@X" yields column [X].
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    ' Any value that is not a String takes this branch, including numbers, dates
                    ' and DBNull. For example, "@GpsDataID" with value 42 becomes "[GpsDataID] =
                    ' @GpsDataID".
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            ' With parameters "@DeviceID" ("AB%") and "@GpsDataID" (42), this appends " WHERE
            ' [DeviceID] LIKE @DeviceID AND [GpsDataID] = @GpsDataID". Every condition must hold
            ' for a row to be returned.
            If astrConditions.Count > 0 Then strSql &= " WHERE " & Join(astrConditions.ToArray, " AND ")

            ' stTransaction must be Nothing or belong to scConnection. While the connection has a
            ' pending transaction, SqlCommand refuses to run unless that transaction is set on the
            ' command.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the Catch below wraps.
                scmCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects are added to this command as they are, so each
                ' placeholder written into strSql has a matching bound value.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbl As New clsRalbetoDtPoDGpsData

                    ' Fill adds one row per result row. When nothing matches, the table comes back
                    ' empty, not Nothing.
                    sdaAdapter.Fill(dtbl)

                    Return dtbl
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, so it is not wrapped as an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The message prefix makes the table easy to find in logs, and the original exception
            ' is kept as InnerException for its details.
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Create a new data table of a similar table that satisfies the parameters and is sorted.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtPoDGpsData

        ' Follows the same steps as GetDataTableLike: String values use LIKE and other values use
        ' "=". The ORDER BY clause is added only after the WHERE clause is complete.
        Try
            Dim astrConditions As New List(Of String)
            Dim strSql As String = _
                    "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not IsSafeParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException( _
                            "Invalid parameter name. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If astrConditions.Count > 0 Then strSql &= " WHERE " & Join(astrConditions.ToArray, " AND ")
            ' strOrderBy is joined into the SQL text unparameterised, so it goes through
            ' CheckOrderBy first. Any exception CheckOrderBy raises is wrapped by the Catch below.
            CheckOrderBy(strOrderBy)
            ' ORDER BY has to follow WHERE. For example, strOrderBy "[TimestampUTC] DESC" with one
            ' "@DeviceID" parameter yields "... WHERE [DeviceID] LIKE @DeviceID ORDER BY
            ' [TimestampUTC] DESC".
            strSql &= " ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbl As New clsRalbetoDtPoDGpsData

                    sdaAdapter.Fill(dtbl)

                    Return dtbl
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Create a new data table for the table [PoDGpsData],
    ''' with the record(s) that contain the given parameters.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intGpsDataID As Integer) As _
                clsRalbetoDtPoDGpsData

        Try
            ' The only condition is a fixed placeholder literal, so the name checks used by the
            ' ParamArray overloads are not needed here.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]" _
                     & " WHERE [GpsDataID] = @GpsDataID"

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument. An ID with no
                ' matching row returns an empty table.
                scmCommand.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbl As New clsRalbetoDtPoDGpsData

                    sdaAdapter.Fill(dtbl)

                    Return dtbl
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Create a new data table for the table [PoDGpsData],
    ''' with the record(s) that contain the given parameters and sorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intGpsDataID As Integer) As _
                clsRalbetoDtPoDGpsData

        Try
            ' The order text is checked before the SQL string is built. Any exception CheckOrderBy
            ' raises is wrapped by the Catch below, like a query failure.
            CheckOrderBy(strOrderBy)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]" _
                     & " WHERE [GpsDataID] = @GpsDataID ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbl As New clsRalbetoDtPoDGpsData

                    sdaAdapter.Fill(dtbl)

                    Return dtbl
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Create a new data set of a table
    ''' which contains all of the records.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As _
                clsRalbetoDsPoDGpsData

        Try
            ' There is no WHERE clause, so the whole table is read into memory in a single Fill.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsPoDGpsData

                    ' The rows go into the data set's table named "PoDGpsData". If the data set
                    ' has no table of that name, the adapter creates one.
                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")

                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Create a new data set of a table
    ''' which contains all of the records and is sorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As _
                clsRalbetoDsPoDGpsData

        Try
            ' Checks the order text before it is appended to the full-table query. An empty result
            ' leaves the "PoDGpsData" table with no rows.
            CheckOrderBy(strOrderBy)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsPoDGpsData

                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")

                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Create a new data set of a table which
    ''' satisfies the given parameters.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As _
                clsRalbetoDsPoDGpsData

        Try
            Dim astrConditions As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not IsSafeParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException( _
                            "Invalid parameter name. Parameter: " & spParam.ParameterName)
                Else
                    ' This overload has no LIKE branch: String values are also compared with "=".
                    ' A value "AB%" therefore matches only a DeviceID that is literally "AB%". Use
                    ' GetDataSetLike when wildcards are needed.
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If astrConditions.Count > 0 Then strSql &= " WHERE " & Join(astrConditions.ToArray, " AND ")

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsPoDGpsData

                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")

                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Create a new data set of a table which
    ''' satisfies the given parameters and is sorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As _
                clsRalbetoDsPoDGpsData

        Try
            Dim astrConditions As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not IsSafeParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException( _
                            "Invalid parameter name. Parameter: " & spParam.ParameterName)
                Else
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If astrConditions.Count > 0 Then strSql &= " WHERE " & Join(astrConditions.ToArray, " AND ")
            ' Same equality-only conditions as the ParamArray GetDataSet. The order text is
            ' checked before it is appended after the WHERE clause.
            CheckOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsPoDGpsData

                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")

                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Create a new data set of a table which
    ''' are like the give parameters.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As _
                clsRalbetoDsPoDGpsData

        Try
            Dim astrConditions As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not IsSafeParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException( _
                            "Invalid parameter name. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' String values select LIKE here, unlike the ParamArray GetDataSet. The same
                    ' parameter list can therefore return more rows through this method.
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If astrConditions.Count > 0 Then strSql &= " WHERE " & Join(astrConditions.ToArray, " AND ")

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsPoDGpsData

                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")

                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Create a new data set of a table which
    ''' are like the give parameters and is sorted.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As _
                clsRalbetoDsPoDGpsData

        Try
            Dim astrConditions As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not IsSafeParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException( _
                            "Invalid parameter name. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If astrConditions.Count > 0 Then strSql &= " WHERE " & Join(astrConditions.ToArray, " AND ")
            ' Applies LIKE to String values and "=" to others, then appends the checked order
            ' text.
            CheckOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsPoDGpsData

                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")

                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Create a new data set of a table
    ''' with the record(s) that contain the given parameters.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intGpsDataID As Integer) As _
                clsRalbetoDsPoDGpsData

        Try
            ' Runs the same single-key query as GetDataTable(Integer) but fills the data set's
            ' "PoDGpsData" table instead.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]" _
                     & " WHERE [GpsDataID] = @GpsDataID"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsPoDGpsData

                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")

                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Create a new data set of a table where the
    ''' paramters give are unique.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intGpsDataID As Integer) As _
                clsRalbetoDsPoDGpsData

        Try
            ' Runs the same query as GetDataSet(Integer); only the error message prefix differs.
            ' All matching rows are returned in the data set, and the row count is not checked
            ' here.
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]" _
                     & " WHERE [GpsDataID] = @GpsDataID"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsPoDGpsData

                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")

                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetRecord: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Create a new data set of a table which
    ''' satisfies the given parameters and unique.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As _
                clsRalbetoDsPoDGpsData

        Try
            Dim astrConditions As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not IsSafeParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException( _
                            "Invalid parameter name. Parameter: " & spParam.ParameterName)
                Else
                    ' Every parameter here becomes an "=" condition, whatever its value type. The
                    ' rows are returned in a data set with no check on how many matched.
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If astrConditions.Count > 0 Then strSql &= " WHERE " & Join(astrConditions.ToArray, " AND ")

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsPoDGpsData

                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")

                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetRecord: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Create a new data set of a table where the
    ''' paramters give are unique
    ''' and is like the give parameters.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As _
                clsRalbetoDsPoDGpsData

        Try
            Dim astrConditions As New List(Of String)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not IsSafeParameterName(spParam.ParameterName) Then
                    Throw New ApplicationException( _
                            "Invalid parameter name. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' String values use LIKE, so a wildcard value can return several rows even
                    ' though the method fills a record-style data set.
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If astrConditions.Count > 0 Then strSql &= " WHERE " & Join(astrConditions.ToArray, " AND ")

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsPoDGpsData

                    sdaAdapter.Fill(dsDataSet, "PoDGpsData")

                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.GetRecord: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Fills"

    ''' <summary>
    ''' The data set from the table records.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' This opens its own connection from modGlobals.Connection.RalbetoConnectionString and uses no
        ' transaction, so it runs outside any caller transaction. Rows are added to the caller's
        ' data set without clearing the table first. Where the table has a primary key, an
        ' incoming row with an existing key replaces that row's values.
        Try
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"
            ' The connection opened here is disposed at End Using, so it is closed on every exit
            ' path, including an exception raised by Fill.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' Rows are added to the "PoDGpsData" table of whatever DataSet the caller
                        ' passes, not only to a clsRalbetoDsPoDGpsData.
                        sdaAdapter.Fill(dsDataSet, "PoDGpsData")

                    End Using
                End Using
                ' End Using would also close the connection; this explicit Close leaves the
                ' outcome unchanged.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' The data set from the table records and aorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try
            ' The order text is checked before the connection is opened, so an exception from
            ' CheckOrderBy is raised without opening a connection.
            CheckOrderBy(strOrderBy)
            Dim strSql As String = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] ORDER BY " & strOrderBy
            ' Like Fill, this opens its own connection and runs with no transaction, so it runs
            ' outside any transaction the caller has open.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' Rows arrive in the order given by strOrderBy. When the target table
                        ' already holds rows, the new ones are merged into it rather than
                        ' replacing it, so the combined order is not guaranteed.
                        sdaAdapter.Fill(dsDataSet, "PoDGpsData")

                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbPoDGpsData.Fill: Error retrieving data from table " & _
                    """PoDGpsData"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Checks"

    ''' <summary>
    ''' True when the parameter name is a plain SQL parameter identifier.
    ''' </summary>
    Private Shared Function IsSafeParameterName(ByVal strParameterName As String) As Boolean
        ' The pattern requires a leading '@' followed by one or more word characters, '@', '$' or
        ' '#', and nothing else. "@DeviceID" and "@Device_2" pass. "@Device ID", "@" and "@x]"
        ' fail, so spaces, brackets and punctuation never reach the SQL text.
        Return Text.RegularExpressions.Regex.IsMatch(strParameterName, "^@[\w@$#]+$")
    End Function

#End Region

End Class

' Loads rows from the five listed columns of the PoDDevice table into a DataSet table named
' "PoDDevice" through a family of shared overloads that differ only in filtering, sorting and
' where the connection comes from. Overloads without a connection argument open and dispose their
' own connection from Connection.RalbetoConnectionString; the others run on the caller's
' SqlConnection, optionally inside the caller's SqlTransaction. Filters come from a fixed DeviceID
' value or from a ParamArray of SqlParameters whose names, minus the '@', are used as column
' names. The Like variants turn String values into LIKE tests, and the Sort variants append
' OrderByTerm's result after any WHERE clause. Every method rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException that keeps the original as
' InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPoDDevice
    ''' <summary>
    ''' Loads PoDDevice rows into the "PoDDevice" table of dsDataSet, using a connection opened from
    ''' Connection.RalbetoConnectionString. Each SqlParameter adds one filter: a String value becomes a
    ''' LIKE pattern and any other value an exact match. All filters are joined with AND.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        ' The Try covers the whole body, including the '@' check below, so a misnamed parameter
        ' reaches the caller as an ApplicationException nested inside the one built in the last
        ' Catch.
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice]"
            ' Holds one condition per parameter, in the order the caller passed them; the
            ' conditions are joined only after every name has passed the '@' check.
            Dim aList As New List(Of String)
            For Each asp As SqlParameter In aspParams
                ' Without the leading '@' the text after LIKE or = would be read by SQL Server as
                ' a column name rather than a parameter, so such names are rejected before any SQL
                ' runs.
                If (Not asp.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Only a value whose runtime type is String takes LIKE; Nothing, DBNull.Value,
                ' numbers and dates fall to the = branch. Example: @DeviceName = "Pump%" gives
                ' "[DeviceName] LIKE @DeviceName", while @DeviceID = 7 gives "[DeviceID] =
                ' @DeviceID". Any % or _ wildcards must be inside the caller's value.
                If (TypeOf asp.Value Is String) Then
                    ' Trim removes '@' from both ends of the name, so "@DeviceName" becomes the
                    ' column "[DeviceName]", while the untrimmed name stays as the placeholder
                    ' bound to the same SqlParameter.
                    aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
                Else
                    aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
                End If
            Next
            ' With an empty ParamArray no WHERE is added and every row of the table is loaded.
            If (aList.Count > 0) Then
                ' The two example filters above join to " WHERE [DeviceName] LIKE @DeviceName AND
                ' [DeviceID] = @DeviceID"; WHERE must be appended before ORDER BY, which SQL
                ' requires to come last.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' strOrderBy is inserted as SQL text, so it must be a complete ORDER BY list such as
            ' "[DeviceName] ASC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' This overload owns its connection: it is opened here and disposed at the end of the
            ' Using block, even when Fill throws.
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' The query is abandoned after 15 seconds, and the resulting SqlException
                    ' leaves through the generic Catch below.
                    scCommand.CommandTimeout = 15
                    ' The same SqlParameter objects that produced the WHERE text are bound here,
                    ' so each placeholder has exactly one matching value. A SqlParameter can
                    ' belong to only one parameter collection at a time, so callers should pass
                    ' objects not attached to another command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Fill appends rows to an existing "PoDDevice" table or creates it from
                        ' the result columns; if that table already has a primary key, incoming
                        ' rows with a matching key update the existing rows instead of being
                        ' added.
                        sdaAdapter.Fill(dsDataSet, "PoDDevice")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is so that the generic Catch below does not turn
            ' a thread abort into an ApplicationException.
            Throw
        Catch exExcept As Exception
            ' The original exception is kept as InnerException and its message is copied into the
            ' new one; the prefix text is the same in every method of this file.
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Loads only the rows whose DeviceID equals intDeviceID, on a connection opened from
    ''' Connection.RalbetoConnectionString and disposed afterwards; no rows are added when no device
    ''' has that ID.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intDeviceID As Integer)
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice] " & _
                "WHERE [DeviceID] = @DeviceID"
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, so @DeviceID is
                    ' sent as an int.
                    scCommand.Parameters.AddWithValue("@DeviceID", intDeviceID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "PoDDevice")
                    End Using
                End Using
                ' Close runs only on the success path; if Fill throws, disposal at End Using still
                ' closes the connection.
                scConnection.Close()
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Same single-device lookup as the Fill above, with an ORDER BY built from
    ''' OrderByTerm(strOrderBy) placed after the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intDeviceID As Integer)
        Try
            ' The literal pieces end in spaces ("[PoDDevice] ", "@DeviceID ") so the concatenated
            ' clauses stay separated, giving "... WHERE [DeviceID] = @DeviceID ORDER BY ...".
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice] " & _
                "WHERE [DeviceID] = @DeviceID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@DeviceID", intDeviceID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "PoDDevice")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row without a filter on the caller's connection, which this method neither opens
    ''' nor disposes. SqlDataAdapter.Fill opens a closed connection and closes it again afterwards,
    ''' and leaves an already open one open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice]"
            ' If scConnection has a pending local transaction, a command created without that
            ' transaction fails when it runs, so callers inside a transaction need the
            ' SqlTransaction overloads further down.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Unfiltered load on the caller's connection, sorted by OrderByTerm(strOrderBy); with no
    ''' WHERE, the ORDER BY follows the FROM clause directly.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice]"
            Dim aList As New List(Of String)
            For Each asp As SqlParameter In aspParams
                If (Not asp.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Example: @DeviceName = "Pump%" here matches only a device named exactly "Pump%",
                ' because = does not treat % as a wildcard.
                aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
            Next
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' Parameters are bound after the SQL text is final; both the WHERE text and the
                ' collection come from the same aspParams array, which keeps names and values
                ' paired.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match filter as in the Fill above, followed by an ORDER BY from OrderByTerm; an empty
    ''' aspParams sorts the whole table.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice]"
            Dim aList As New List(Of String)
            For Each asp As SqlParameter In aspParams
                If (Not asp.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
            Next
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' Appended only after the optional WHERE, so the statement reads SELECT ... FROM ...
            ' [WHERE ...] ORDER BY ... in every case.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of the LIKE filter: String values become LIKE tests and all others
    ''' exact matches, joined with AND, with no sort.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice]"
            Dim aList As New List(Of String)
            For Each asp As SqlParameter In aspParams
                If (Not asp.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' The type is checked for each parameter separately, so one call can mix LIKE and
                ' = conditions.
                If (TypeOf asp.Value Is String) Then
                    aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
                Else
                    aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
                End If
            Next
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of FillLikeSort: the same LIKE or = rule for each parameter, then the
    ''' ORDER BY term after the WHERE.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice]"
            Dim aList As New List(Of String)
            For Each asp As SqlParameter In aspParams
                If (Not asp.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                If (TypeOf asp.Value Is String) Then
                    aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
                Else
                    aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
                End If
            Next
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Single-device lookup on the caller's connection; the connection is left for the caller to
    ''' close or dispose.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intDeviceID As Integer)
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice] " & _
                "WHERE [DeviceID] = @DeviceID"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeviceID", intDeviceID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Single-device lookup on the caller's connection, sorted by OrderByTerm(strOrderBy) after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal intDeviceID As Integer)
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice] " & _
                "WHERE [DeviceID] = @DeviceID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeviceID", intDeviceID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Unfiltered load inside the caller's transaction. scConnection must be the connection that
    ''' stTransaction belongs to; a mismatch raises an exception when the command runs, and that
    ''' exception is wrapped like any other failure.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice]"
            ' Giving the command stTransaction lets the SELECT run on a connection with a pending
            ' transaction and see the changes already made inside that transaction.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted, unfiltered load inside the caller's transaction; the ORDER BY follows FROM directly.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match filter inside the caller's transaction; each parameter's trimmed name is the
    ''' column and its full name the placeholder.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice]"
            Dim aList As New List(Of String)
            For Each asp As SqlParameter In aspParams
                If (Not asp.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Example: a single @DeviceID = 7 gives " WHERE [DeviceID] = @DeviceID".
                aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
            Next
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The command is disposed at End Using, but the connection and transaction stay with
            ' the caller, so commit or rollback remains the caller's job.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match filter plus ORDER BY, run inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice]"
            Dim aList As New List(Of String)
            For Each asp As SqlParameter In aspParams
                If (Not asp.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
            Next
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-capable filter inside the caller's transaction, unsorted.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice]"
            Dim aList As New List(Of String)
            For Each asp As SqlParameter In aspParams
                If (Not asp.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Example: @DeviceName = "%Pump%" yields "[DeviceName] LIKE @DeviceName", while a
                ' numeric @DeviceID yields "[DeviceID] = @DeviceID".
                If (TypeOf asp.Value Is String) Then
                    aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
                Else
                    aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
                End If
            Next
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction-bound form of FillLikeSort: the String/LIKE rule for each filter, then the ORDER
    ''' BY from OrderByTerm(strOrderBy).
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] " & _
                "FROM [PoDDevice]"
            Dim aList As New List(Of String)
            For Each asp As SqlParameter In aspParams
                If (Not asp.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                If (TypeOf asp.Value Is String) Then
                    aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & asp.ParameterName)
                Else
                    aList.Add("[" & asp.ParameterName.Trim(New Char() {"@"c}) & "] = " & asp.ParameterName)
                End If
            Next
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' Sorting is added after the filter text and before the command is built; reversing
            ' these steps would put ORDER BY ahead of WHERE.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PoDDevice")
                End Using
            End Using
        Catch exExcept As System.Threading.ThreadAbortException
            Throw
        Catch exExcept As Exception
            ' Wrapping keeps the inner exception, so the SqlException, or the ApplicationException
            ' from the '@' check, is still reachable through InnerException.
            Throw New ApplicationException("clsRalbetoDbPoDDevice.Fill: Error retrieving data from table ""PoDDevice"": " & exExcept.Message, exExcept)
        End Try
    End Sub

End Class

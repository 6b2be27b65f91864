' Reads the PoDDevice table with ADO.NET, where each method builds one SELECT of the same five
' columns, runs it through a SqlDataAdapter with a 15-second timeout, and returns a new typed
' dataset, a typed table, or only the first typed row. The GetRecord group runs on the bare
' connection and fills a dataset under the table name "PoDDevice". The GetDataRow and GetDataTable
' groups also enlist the command in the caller's transaction, so that transaction must belong to
' the connection passed with it. Filters come either from one DeviceID or from SqlParameters whose
' names, without the "@", become the column names compared. Sort text is checked against
' SortListPattern before it is appended, and any failure other than ThreadAbortException reaches
' the caller wrapped in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbPoDDevice

#Region " Database Query Methods "

    ''' <summary>
    ''' Returns every PoDDevice row with the given DeviceID, ordered by the caller's text, in a new
    ''' typed dataset. If nothing matches, the dataset's PoDDevice table comes back empty rather
    ''' than Nothing.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                          ByVal intDeviceID As Integer) As clsRalbetoDsPoDDevice
        Dim dsData As clsRalbetoDsPoDDevice

        Try
            Dim strSQL As String

            ' The sort text is spliced into the SQL, so it may hold only column names, each with
            ' an optional ASC or DESC. "[DeviceName] DESC, [DeviceID]" passes, while text with a
            ' semicolon, quote, hyphen or parenthesis is rejected, and so is an empty string.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' This throw sits inside the Try, so the general Catch below wraps it a second
                ' time, and the caller sees the outer error-retrieving message with this one as
                ' the inner exception.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The WHERE clause comes before ORDER BY because SQL requires that order. Only the
            ' sort text is spliced in, while the DeviceID travels as a parameter.
            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] " & _
                     "WHERE [DeviceID] = @DeviceID" & _
                     " ORDER BY " & strOrderBy
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' After 15 seconds without a result, the query fails with a SqlException, which
                ' the general Catch turns into an ApplicationException.
                scCommand.CommandTimeout = 15

                ' AddWithValue infers the SQL type from the Integer argument, so the value is sent
                ' as an int parameter and never becomes part of the statement text.
                scCommand.Parameters.AddWithValue("@DeviceID", intDeviceID)

                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ' The dataset is created only inside the adapter block, so a failure before
                    ' Fill means no partly built dataset is returned, because the exception leaves
                    ' the method instead.
                    dsData = New clsRalbetoDsPoDDevice
                    ' Fill writes the rows into the dataset's table named "PoDDevice". If the
                    ' connection is closed, Fill opens it and closes it again afterwards; an open
                    ' connection is left open.
                    daDataAdapter.Fill(dsData, "PoDDevice")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on with its own type instead of being wrapped like the
            ' other errors below.
            Throw
        Catch Ex As Exception
            ' The original exception is kept as InnerException, so the SQL Server error number and
            ' stack stay reachable while the message adds the table name.
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try
        Return dsData
    End Function

    ''' <summary>
    ''' Fetches the rows for one DeviceID on the bare connection, with no transaction and no sort. A
    ''' DeviceID that matches nothing gives a dataset whose PoDDevice table has zero rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intDeviceID As Integer) As clsRalbetoDsPoDDevice
        Dim dsData As clsRalbetoDsPoDDevice

        Try
            Dim strSQL As String

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] " & _
                     "WHERE [DeviceID] = @DeviceID"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' The ID is bound as a parameter, so @DeviceID in the text is matched by name to
                ' this entry.
                scCommand.Parameters.AddWithValue("@DeviceID", intDeviceID)

                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dsData = New clsRalbetoDsPoDDevice
                    daDataAdapter.Fill(dsData, "PoDDevice")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetRecord: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try
        Return dsData
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDDevice
        Dim dsData As clsRalbetoDsPoDDevice

        Try
            Dim strSQL As String
            Dim strWhereClause As String
            Dim lstrConditions As List(Of String) = New List(Of String)

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"

            For Each spParam As SqlParameter In aspParams
                ' The parameter name does double duty as the column name and the placeholder, so
                ' it must start with "@". Otherwise the condition would refer to a placeholder
                ' that SQL Server cannot bind.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends, so "@DeviceID" becomes the column [DeviceID].
                ' The column name is not checked here, so an unknown one fails on the server and
                ' arrives wrapped by the Catch below.
                lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next ' spParam
            ' With an empty parameter list the count stays zero, so the statement keeps no WHERE
            ' clause and returns the whole table.
            If lstrConditions.Count > 0 Then
                ' The conditions are joined with AND, so a row must satisfy every parameter to be
                ' returned.
                strWhereClause = Join(lstrConditions.ToArray, " AND ")
                strSQL = strSQL & " WHERE " & strWhereClause
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' The same parameter objects that named the conditions supply the values, so each
                ' placeholder in the WHERE text finds its match by name.
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dsData = New clsRalbetoDsPoDDevice
                    daDataAdapter.Fill(dsData, "PoDDevice")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetRecord: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try
        Return dsData
    End Function

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDDevice
        Dim dsData As clsRalbetoDsPoDDevice

        Try
            Dim strSQL As String
            Dim strWhereClause As String
            Dim lstrConditions As List(Of String) = New List(Of String)

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. Strings use LIKE, so any % or _
                ' in the caller's value acts as a wildcard; no wildcard is added here. Numbers,
                ' dates and Nothing values fall through to equality.
                If TypeOf spParam.Value Is String Then
                    lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next ' spParam
            If lstrConditions.Count > 0 Then
                strWhereClause = Join(lstrConditions.ToArray, " AND ")
                strSQL = strSQL & " WHERE " & strWhereClause
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dsData = New clsRalbetoDsPoDDevice
                    daDataAdapter.Fill(dsData, "PoDDevice")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetRecord: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try
        Return dsData
    End Function

    ''' <summary>
    ''' Reads the whole table inside the caller's transaction and returns only its first row, or
    ''' Nothing when the table is empty. With no ORDER BY, the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrPoDDevice
        Dim drData As clsRalbetoDrPoDDevice = Nothing

        Try
            Dim strSQL As String

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            ' Passing the transaction lets this read see uncommitted changes made earlier in the
            ' same transaction. A command on a connection with an open transaction must be given
            ' it, or execution fails.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ' The typed table only lives for this block, and the caller receives one of
                    ' its rows rather than the table itself.
                    Using dtData As clsRalbetoDtPoDDevice = New clsRalbetoDtPoDDevice
                        daDataAdapter.Fill(dtData)
                        ' An empty result leaves drData as Nothing, so callers must test for
                        ' Nothing before using the row.
                        If dtData.Rows.Count > 0 Then
                            ' The cast relies on the typed table producing rows of the typed row
                            ' class when Fill adds them.
                            drData = CType(dtData.Rows(0), clsRalbetoDrPoDDevice)
                        End If ' If dtData.Rows.Count > 0 Then
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataRow: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try

        Return drData
    End Function

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPoDDevice
        Dim drData As clsRalbetoDrPoDDevice = Nothing

        Try
            Dim strSQL As String
            Dim strWhereClause As String
            Dim lstrConditions As List(Of String) = New List(Of String)

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each condition has the form "[Column] = @Column", built from one parameter name,
                ' as in the GetRecord overload above.
                lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next ' spParam
            If lstrConditions.Count > 0 Then
                strWhereClause = Join(lstrConditions.ToArray, " AND ")
                strSQL = strSQL & " WHERE " & strWhereClause
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The parameters are attached only after the text is complete; binding by name
                ' makes their order irrelevant.
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dtData As clsRalbetoDtPoDDevice = New clsRalbetoDtPoDDevice
                        daDataAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' When several rows match, only the first is kept and the rest are
                            ' dropped when the table is disposed.
                            drData = CType(dtData.Rows(0), clsRalbetoDrPoDDevice)
                        End If ' If dtData.Rows.Count > 0 Then
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataRow: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try

        Return drData
    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPoDDevice
        Dim drData As clsRalbetoDrPoDDevice = Nothing

        Try
            Dim strSQL As String
            Dim strWhereClause As String
            Dim lstrConditions As List(Of String) = New List(Of String)

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetRecordLike, only String values become LIKE comparisons, and every other
                ' value type uses equality.
                If TypeOf spParam.Value Is String Then
                    lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next ' spParam
            If lstrConditions.Count > 0 Then
                strWhereClause = Join(lstrConditions.ToArray, " AND ")
                strSQL = strSQL & " WHERE " & strWhereClause
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dtData As clsRalbetoDtPoDDevice = New clsRalbetoDtPoDDevice
                        daDataAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsRalbetoDrPoDDevice)
                        End If ' If dtData.Rows.Count > 0 Then
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataRow: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try

        Return drData
    End Function

    ''' <summary>
    ''' Returns the row for one DeviceID inside the transaction, or Nothing if there is none. If
    ''' several rows share the ID, the first one the server returns is used.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeviceID As Integer) As clsRalbetoDrPoDDevice
        Dim drData As clsRalbetoDrPoDDevice = Nothing

        Try
            Dim strSQL As String

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]" & _
                                 " WHERE [DeviceID] = @DeviceID"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The ID is sent as an int parameter, so the statement text stays the same for
                ' every ID.
                scCommand.Parameters.AddWithValue("@DeviceID", intDeviceID)
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dtData As clsRalbetoDtPoDDevice = New clsRalbetoDtPoDDevice
                        daDataAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsRalbetoDrPoDDevice)
                        End If ' If dtData.Rows.Count > 0 Then
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataRow: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try

        Return drData
    End Function

    ''' <summary>
    ''' Loads the entire PoDDevice table, unfiltered and unsorted, into a new typed table inside the
    ''' caller's transaction. An empty table gives a table with zero rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtPoDDevice
        Dim dtData As clsRalbetoDtPoDDevice

        Try
            Dim strSQL As String

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dtData = New clsRalbetoDtPoDDevice
                    ' Fill with no table name fills the typed table itself, using the column
                    ' mappings the adapter derives from the result set.
                    daDataAdapter.Fill(dtData)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Loads the whole table inside the transaction, ordered by the caller's sort text. The text
    ''' must pass SortListPattern, so "[DeviceName] DESC" is accepted and an empty string is
    ''' rejected.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction) As clsRalbetoDtPoDDevice
        Dim dtData As clsRalbetoDtPoDDevice

        Try
            Dim strSQL As String

            ' The sort text is checked before any command is built, so rejected text never reaches
            ' the server.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]" & _
                     " ORDER BY " & strOrderBy
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dtData = New clsRalbetoDtPoDDevice
                    daDataAdapter.Fill(dtData)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Returns every row that matches all the given parameters by equality, inside the transaction.
    ''' With no parameters, it returns the whole table, just like the two-argument GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDDevice
        Dim dtData As clsRalbetoDtPoDDevice

        Try
            Dim strSQL As String
            Dim strWhereClause As String
            Dim lstrConditions As List(Of String) = New List(Of String)

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next ' spParam
            If lstrConditions.Count > 0 Then
                strWhereClause = Join(lstrConditions.ToArray, " AND ")
                strSQL = strSQL & " WHERE " & strWhereClause
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Each name used in the WHERE text is bound here to the same parameter object's
                ' value.
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dtData = New clsRalbetoDtPoDDevice
                    daDataAdapter.Fill(dtData)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try

        Return dtData
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDDevice
        Dim dtData As clsRalbetoDtPoDDevice

        Try
            Dim strSQL As String
            Dim strWhereClause As String
            Dim lstrConditions As List(Of String) = New List(Of String)

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next ' spParam
            If lstrConditions.Count > 0 Then
                strWhereClause = Join(lstrConditions.ToArray, " AND ")
                strSQL = strSQL & " WHERE " & strWhereClause
            End If
            ' The sort text is checked after the parameter names, so when both are bad, the caller
            ' sees the missing "@" error first.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' ORDER BY is appended after the optional WHERE clause so the statement stays in valid
            ' SQL order whether or not any parameters were given.
            strSQL = strSQL & " ORDER BY " & strOrderBy
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dtData = New clsRalbetoDtPoDDevice
                    daDataAdapter.Fill(dtData)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try

        Return dtData
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDDevice
        Dim dtData As clsRalbetoDtPoDDevice

        Try
            Dim strSQL As String
            Dim strWhereClause As String
            Dim lstrConditions As List(Of String) = New List(Of String)

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The LIKE-or-equals choice is made separately for each parameter, so one query
                ' can mix patterns and exact matches joined by AND.
                If TypeOf spParam.Value Is String Then
                    lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next ' spParam
            If lstrConditions.Count > 0 Then
                strWhereClause = Join(lstrConditions.ToArray, " AND ")
                strSQL = strSQL & " WHERE " & strWhereClause
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dtData = New clsRalbetoDtPoDDevice
                    daDataAdapter.Fill(dtData)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try

        Return dtData
    End Function

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDDevice
        Dim dtData As clsRalbetoDtPoDDevice

        Try
            Dim strSQL As String
            Dim strWhereClause As String
            Dim lstrConditions As List(Of String) = New List(Of String)

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next ' spParam
            If lstrConditions.Count > 0 Then
                strWhereClause = Join(lstrConditions.ToArray, " AND ")
                strSQL = strSQL & " WHERE " & strWhereClause
            End If
            ' As in GetDataTableSort, the sort is checked only after the conditions are built and
            ' before any SQL runs.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSQL = strSQL & " ORDER BY " & strOrderBy
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dtData = New clsRalbetoDtPoDDevice
                    daDataAdapter.Fill(dtData)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Returns all rows for one DeviceID in a table rather than a single row, inside the
    ''' transaction. This makes zero or several matches visible to the caller through Rows.Count.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeviceID As Integer) As clsRalbetoDtPoDDevice
        Dim dtData As clsRalbetoDtPoDDevice

        Try
            Dim strSQL As String

            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]" & _
                     " WHERE [DeviceID] = @DeviceID"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The ID goes in as a typed int parameter, as in the other DeviceID overloads.
                scCommand.Parameters.AddWithValue("@DeviceID", intDeviceID)
                Using daDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dtData = New clsRalbetoDtPoDDevice
                    ' A missing ID yields an empty table, and the typed table is returned to the
                    ' caller instead of being disposed here.
                    daDataAdapter.Fill(dtData)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & Ex.Message, Ex)
        End Try

        Return dtData
    End Function

#End Region ' " Database Query Methods "

End Class

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPoDGpsData

#Region " Data Constants "

#Region "PoDGpsData"

    ' Field name constants for table "PoDGpsData"

#End Region

#End Region

#Region " Create "

#End Region

#Region " Update "

    ''' <summary>
    ''' Updates only the columns named by aspParams on the record with intGpsDataID. The connection
    ''' is opened and closed here, so the change commits on its own and cannot join a caller's
    ''' transaction. No error is raised when no record has that ID. An SqlParameter can belong to
    ''' only one parameter collection, so pass new parameter objects on every call.
    ''' </summary>
    Friend Shared Sub Update(ByVal intGpsDataID As Int32, ByVal ParamArray aspParams() As SqlParameter)

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.Update"

        Dim strSql As String
        Dim lstSqlParams As List(Of String)

        ' Created SQL parameters manually by removing any leading "@" character

        lstSqlParams = New List(Of String)

        Try

            ' Each parameter name without its leading "@" becomes the column to set. For example,
            ' "@Latitude" gives "[Latitude] = @Latitude". The name after "@" must match a column
            ' of PoDGpsData exactly.
            For Each spParam As SqlParameter In aspParams

                ' Exceptions have to be generated to indicate a failure as a granular error handler may catch and handle
                ' the exception otherwise (if a standard message box is used it would only be displayed once)
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    ' Without the "@" the text would read "[Latitude] = Latitude", which sets the
                    ' column to its own value and changes nothing. This exception is caught below
                    ' and rewrapped with the method name.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstSqlParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' An empty parameter list leaves nothing after SET, so the statement fails in SQL
            ' Server. "@GpsDataID" is added below for the WHERE clause, so callers must not pass
            ' that name again among the parameters.
            strSql = "UPDATE [PoDGpsData] SET " & String.Join(", ", lstSqlParams.ToArray()) & " WHERE [GpsDataID] = @GpsDataID"

            ' Create a new connection to the database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection
                cnDatabase.Open()

                ' Create a new command for the specified statement type and the specified parameters
                Using cmdDatabase As New SqlCommand(strSql, cnDatabase)

                    ' Enforce a 15 second timeout
                    cmdDatabase.CommandTimeout = 15

                    ' Set the specific parameter
                    cmdDatabase.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = intGpsDataID

                    ' Add the set of parameters
                    cmdDatabase.Parameters.AddRange(aspParams)

                    ' Execute the command
                    cmdDatabase.ExecuteNonQuery()

                End Using

                ' Close the connection (it may have already been closed as part of a Using or other parent statement)
                cnDatabase.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' A thread abort is passed on unwrapped so it keeps its type. Every other failure,
            ' including the "@" check above, is wrapped with the method name.
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

    End Sub

    ''' <summary>
    ''' Updates every column of one record on the caller's connection, which must already be open
    ''' and is left open. It cannot be used while that connection has a pending transaction, since
    ''' the command carries none; use the overloads taking stTransaction then. Zero affected rows is
    ''' not reported.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intGpsDataID As Int32, ByVal intDeviceID As Int32, ByVal dtTimestampUTC As DateTime, ByVal decLongitude As Decimal, ByVal decLatitude As Decimal)

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.Update"

        Dim strSql As String

        Try

            strSql = "UPDATE [PoDGpsData] SET [DeviceID] = @DeviceID, [TimestampUTC] = @TimestampUTC, [Longitude] = @Longitude, [Latitude] = @Latitude WHERE [GpsDataID] = @GpsDataID"

            ' Create a new command for the specified statement type and the specified parameters
            Using cmdDatabase As New SqlCommand(strSql, scConnection)

                ' Enforce a 15 second timeout
                cmdDatabase.CommandTimeout = 15

                ' Set the specific parameter
                cmdDatabase.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = intGpsDataID
                cmdDatabase.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
                ' DateTime2 accepts the full DateTime range. The value is stored as given, with no
                ' conversion to UTC here.
                cmdDatabase.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
                cmdDatabase.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
                cmdDatabase.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude

                ' Execute the command
                cmdDatabase.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

    End Sub

    ''' <summary>
    ''' Writes the row's values over the record whose GpsDataID is in the row. A DBNull field writes
    ''' NULL, and a row edited in memory is written as it stands. The row's own state is not changed
    ''' by this call.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrPoDGpsData)

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.Update"

        Dim strSql As String

        Try

            strSql = "UPDATE [PoDGpsData] SET [DeviceID] = @DeviceID, [TimestampUTC] = @TimestampUTC, [Longitude] = @Longitude, [Latitude] = @Latitude WHERE [GpsDataID] = @GpsDataID"

            ' Create a new command for the specified statement type and the specified parameters
            Using cmdDatabase As New SqlCommand(strSql, scConnection)

                ' Enforce a 15 second timeout
                cmdDatabase.CommandTimeout = 15

                ' Set the specific parameter
                cmdDatabase.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = drRow(FieldNameGpsDataID)
                cmdDatabase.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)
                cmdDatabase.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
                cmdDatabase.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = drRow(FieldNameLongitude)
                cmdDatabase.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = drRow(FieldNameLatitude)

                ' Execute the command
                cmdDatabase.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

    End Sub

    ''' <summary>
    ''' Works as the first overload, but on the caller's open connection, which is left open. It
    ''' cannot be used while that connection has a pending transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intGpsDataID As Int32, ByVal ParamArray aspParams() As SqlParameter)

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.Update"

        Dim strSql As String
        Dim lstSqlParams As List(Of String)

        ' Created SQL parameters manually by removing any leading "@" character

        lstSqlParams = New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams

                ' Exceptions have to be generated to indicate a failure as a granular error handler may catch and handle
                ' the exception otherwise (if a standard message box is used it would only be displayed once)
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstSqlParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            strSql = "UPDATE [PoDGpsData] SET " & String.Join(", ", lstSqlParams.ToArray()) & " WHERE [GpsDataID] = @GpsDataID"

            ' Create a new command for the specified statement type and the specified parameters
            Using cmdDatabase As New SqlCommand(strSql, scConnection)

                ' Enforce a 15 second timeout
                cmdDatabase.CommandTimeout = 15

                ' Set the specific parameter
                cmdDatabase.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = intGpsDataID

                ' Add the set of parameters
                cmdDatabase.Parameters.AddRange(aspParams)

                ' Execute the command
                cmdDatabase.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

    End Sub

#Region "Transaction"

    ''' <summary>
    ''' stTransaction must belong to scConnection. The update lasts only if the caller commits, and
    ''' a rollback undoes it.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGpsDataID As Int32, ByVal intDeviceID As Int32, ByVal dtTimestampUTC As DateTime, ByVal decLongitude As Decimal, ByVal decLatitude As Decimal)

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.Update"

        Dim strSql As String

        Try

            strSql = "UPDATE [PoDGpsData] SET [DeviceID] = @DeviceID, [TimestampUTC] = @TimestampUTC, [Longitude] = @Longitude, [Latitude] = @Latitude WHERE [GpsDataID] = @GpsDataID"

            ' Create a new command for the specified statement type and the specified parameters
            Using cmdDatabase As New SqlCommand(strSql, scConnection, stTransaction)

                ' Enforce a 15 second timeout
                cmdDatabase.CommandTimeout = 15

                ' Set the specific parameter
                cmdDatabase.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = intGpsDataID
                cmdDatabase.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
                cmdDatabase.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
                cmdDatabase.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
                cmdDatabase.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude

                ' Execute the command
                cmdDatabase.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

    End Sub

    ''' <summary>
    ''' Transaction form of the row overload. The key is read from the row, so the record updated is
    ''' the one whose GpsDataID matches the row's value.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrPoDGpsData)

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.Update"

        Dim strSql As String

        Try

            strSql = "UPDATE [PoDGpsData] SET [DeviceID] = @DeviceID, [TimestampUTC] = @TimestampUTC, [Longitude] = @Longitude, [Latitude] = @Latitude WHERE [GpsDataID] = @GpsDataID"

            ' Create a new command for the specified statement type and the specified parameters
            Using cmdDatabase As New SqlCommand(strSql, scConnection, stTransaction)

                ' Enforce a 15 second timeout
                cmdDatabase.CommandTimeout = 15

                ' Set the specific parameter
                cmdDatabase.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = drRow(FieldNameGpsDataID)
                cmdDatabase.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)
                cmdDatabase.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
                cmdDatabase.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = drRow(FieldNameLongitude)
                cmdDatabase.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = drRow(FieldNameLatitude)

                ' Execute the command
                cmdDatabase.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

    End Sub

    ''' <summary>
    ''' Transaction form of the named-parameter overload. The same naming rules apply, and the
    ''' parameter objects must not already belong to another command.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGpsDataID As Int32, ByVal ParamArray aspParams() As SqlParameter)

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.Update"

        Dim strSql As String
        Dim lstSqlParams As List(Of String)

        ' Created SQL parameters manually by removing any leading "@" character

        lstSqlParams = New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams

                ' Exceptions have to be generated to indicate a failure as a granular error handler may catch and handle
                ' the exception otherwise (if a standard message box is used it would only be displayed once)
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstSqlParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            strSql = "UPDATE [PoDGpsData] SET " & String.Join(", ", lstSqlParams.ToArray()) & " WHERE [GpsDataID] = @GpsDataID"

            ' Create a new command for the specified statement type and the specified parameters
            Using cmdDatabase As New SqlCommand(strSql, scConnection, stTransaction)

                ' Enforce a 15 second timeout
                cmdDatabase.CommandTimeout = 15

                ' Set the specific parameter
                cmdDatabase.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = intGpsDataID

                ' Add the set of parameters
                cmdDatabase.Parameters.AddRange(aspParams)

                ' Execute the command
                cmdDatabase.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

    End Sub

#End Region

#End Region

#Region " Retrieve Data "

#Region "PoDGpsData"

#Region " Get Data Row "

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when it is empty. With no ORDER BY,
    ''' which row comes first is up to SQL Server, and every row is loaded to get it.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrPoDGpsData

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.GetDataRow"

        Dim strSql As String
        Dim drData As clsRalbetoDrPoDGpsData = Nothing

        Try

            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Create a new connection to the database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection
                cnDatabase.Open()

                ' Create a new command for the specified statement type and the specified parameters
                Using cmdDatabase As New SqlCommand(strSql, cnDatabase)

                    ' Enforce a 15 second timeout
                    cmdDatabase.CommandTimeout = 15

                    ' Create a new adapter to populate a new table with the results
                    Using daData As New SqlDataAdapter(cmdDatabase)

                        ' Create a new table to hold the data
                        Using dtData As New clsRalbetoDtPoDGpsData

                            ' Retrieve all relevant records
                            daData.Fill(dtData)

                            ' Return the first row from the table
                            If (dtData.Rows.Count > 0) Then
                                drData = CType(dtData.Rows(0), clsRalbetoDrPoDGpsData)
                            End If

                        End Using

                    End Using

                End Using

                ' Close the connection (it may have already been closed as part of a Using or other parent statement)
                cnDatabase.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

        ' Return any found data
        Return drData

    End Function

    ''' <summary>
    ''' Returns the first record matching every parameter with "=", joined by AND, or Nothing when
    ''' none match. With no parameters there is no WHERE, and the first row of the whole table comes
    ''' back. A DBNull value never matches, since "= NULL" is not true under the default ANSI_NULLS
    ''' setting.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPoDGpsData

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.GetDataRow"

        Dim strSql As String
        Dim drData As clsRalbetoDrPoDGpsData = Nothing
        Dim lstSqlParams As List(Of String)

        Try

            lstSqlParams = New List(Of String)

            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Add any SqlParameters passed in and set an "=" within the WHERE statement
            For Each spParam As SqlParameter In aspParams

                ' Exceptions have to be generated to indicate a failure as a granular error handler may catch and handle
                ' the exception otherwise (if a standard message box is used it would only be displayed once)
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    ' Without the "@", "[DeviceID] = DeviceID" would compare the column with
                    ' itself and match every non-null row.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes "@" from both ends of the name, not just the start.
                lstSqlParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add any WHERE
            If (lstSqlParams.Count > 0) Then
                strSql &= " WHERE " & Join(lstSqlParams.ToArray(), " AND ")
            End If

            ' Create a new connection to the database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection
                cnDatabase.Open()

                ' Create a new command for the specified statement type and the specified parameters
                Using cmdDatabase As New SqlCommand(strSql, cnDatabase)

                    ' Enforce a 15 second timeout
                    cmdDatabase.CommandTimeout = 15

                    ' Add the parameters for the WHERE clause (if there is a WHERE condition)
                    cmdDatabase.Parameters.AddRange(aspParams)

                    ' Create a new adapter to populate a new table with the results
                    Using daData As New SqlDataAdapter(cmdDatabase)

                        ' Create a new table to hold the data
                        Using dtData As New clsRalbetoDtPoDGpsData

                            ' Retrieve all relevant records
                            daData.Fill(dtData)

                            ' Return the first row from the table
                            If (dtData.Rows.Count > 0) Then
                                drData = CType(dtData.Rows(0), clsRalbetoDrPoDGpsData)
                            End If

                        End Using

                    End Using

                End Using

                ' Close the connection (it may have already been closed as part of a Using or other parent statement)
                cnDatabase.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

        ' Return any found data
        Return drData

    End Function

    ''' <summary>
    ''' Works like GetDataRow, but a parameter whose Value is a String is matched with LIKE, so the
    ''' caller supplies any % or _ wildcards. Any other value, including Nothing, uses "=".
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPoDGpsData

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.GetDataRow"

        Dim strSql As String
        Dim drData As clsRalbetoDrPoDGpsData = Nothing
        Dim lstSqlParams As List(Of String)

        Try

            lstSqlParams = New List(Of String)

            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Add any SqlParameters passed in and set a "=" or "LIKE" within the WHERE statement (depending on the data type)
            For Each spParam As SqlParameter In aspParams

                ' Exceptions have to be generated to indicate a failure as a granular error handler may catch and handle
                ' the exception otherwise (if a standard message box is used it would only be displayed once)
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The test is on the runtime type of Value, not on the parameter's SqlDbType.
                If (TypeOf spParam.Value Is String) Then
                    lstSqlParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstSqlParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' Add any WHERE
            If (lstSqlParams.Count > 0) Then
                strSql &= " WHERE " & Join(lstSqlParams.ToArray(), " AND ")
            End If

            ' Create a new connection to the database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection
                cnDatabase.Open()

                ' Create a new command for the specified statement type and the specified parameters
                Using cmdDatabase As New SqlCommand(strSql, cnDatabase)

                    ' Enforce a 15 second timeout
                    cmdDatabase.CommandTimeout = 15

                    ' Add the parameters for the WHERE clause (if there is a WHERE condition)
                    cmdDatabase.Parameters.AddRange(aspParams)

                    ' Create a new adapter to populate a new table with the results
                    Using daData As New SqlDataAdapter(cmdDatabase)

                        ' Create a new table to hold the data
                        Using dtData As New clsRalbetoDtPoDGpsData

                            ' Retrieve all relevant records
                            daData.Fill(dtData)

                            ' Return the first row from the table
                            If (dtData.Rows.Count > 0) Then
                                drData = CType(dtData.Rows(0), clsRalbetoDrPoDGpsData)
                            End If

                        End Using

                    End Using

                End Using

                ' Close the connection (it may have already been closed as part of a Using or other parent statement)
                cnDatabase.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

        ' Return any found data
        Return drData

    End Function

    ''' <summary>
    ''' Returns the record with this key, or Nothing when there is none. AddWithValue types the
    ''' parameter as Int from the Int32 argument.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intGpsDataID As Int32) As clsRalbetoDrPoDGpsData

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.GetDataRow"

        Dim strSql As String
        Dim drData As clsRalbetoDrPoDGpsData = Nothing

        Try

            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID"

            ' Create a new connection to the database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection
                cnDatabase.Open()

                ' Create a new command for the specified statement type and the specified parameters
                Using cmdDatabase As New SqlCommand(strSql, cnDatabase)

                    ' Enforce a 15 second timeout
                    cmdDatabase.CommandTimeout = 15

                    ' Set the specific parameter
                    cmdDatabase.Parameters.AddWithValue("@GpsDataID", intGpsDataID)

                    ' Create a new adapter to populate a new table with the results
                    Using daData As New SqlDataAdapter(cmdDatabase)

                        ' Create a new table to hold the data
                        Using dtData As New clsRalbetoDtPoDGpsData

                            ' Retrieve all relevant records
                            daData.Fill(dtData)

                            ' Return the first row from the table
                            If (dtData.Rows.Count > 0) Then
                                drData = CType(dtData.Rows(0), clsRalbetoDrPoDGpsData)
                            End If

                        End Using

                    End Using

                End Using

                ' Close the connection (it may have already been closed as part of a Using or other parent statement)
                cnDatabase.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

        ' Return any found data
        Return drData

    End Function

#End Region

#Region " Get Data Table "

    ''' <summary>
    ''' Returns every record, unsorted. An empty table comes back rather than Nothing, and the
    ''' caller owns and should dispose it.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtPoDGpsData

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.GetDataTable"

        Dim strSql As String
        ' Unlike the row functions, this table is not in a Using block, because it is handed to
        ' the caller.
        Dim dtData As clsRalbetoDtPoDGpsData

        Try

            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Create a new connection to the database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection
                cnDatabase.Open()

                ' Create a new command for the specified statement type and the specified parameters
                Using cmdDatabase As New SqlCommand(strSql, cnDatabase)

                    ' Enforce a 15 second timeout
                    cmdDatabase.CommandTimeout = 15

                    ' Create a new adapter to populate a new table with the results
                    Using daData As New SqlDataAdapter(cmdDatabase)

                        ' Create a new table to hold the data
                        dtData = New clsRalbetoDtPoDGpsData

                        ' Retrieve all relevant records
                        daData.Fill(dtData)

                    End Using

                End Using

                ' Close the connection (it may have already been closed as part of a Using or other parent statement)
                cnDatabase.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

        ' Return any found data
        Return dtData

    End Function

    ''' <summary>
    ''' strOrderBy goes into the SQL text as written, so it is checked first. Only column names of
    ''' this table get through, each optionally bracketed and followed by ASC or DESC. For example,
    ''' "TimestampUTC DESC, [DeviceID]" is accepted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtPoDGpsData

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.GetDataTable"

        Dim strSql As String
        Dim dtData As clsRalbetoDtPoDGpsData

        Try

            ' Only accept known columns (with an optional direction) in the sort order
            If (Not IsValidOrderBy(strOrderBy)) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Any change to IsValidOrderBy changes what can reach this statement text.
            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] ORDER BY " & strOrderBy

            ' Create a new connection to the database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection
                cnDatabase.Open()

                ' Create a new command for the specified statement type and the specified parameters
                Using cmdDatabase As New SqlCommand(strSql, cnDatabase)

                    ' Enforce a 15 second timeout
                    cmdDatabase.CommandTimeout = 15

                    ' Create a new adapter to populate a new table with the results
                    Using daData As New SqlDataAdapter(cmdDatabase)

                        ' Create a new table to hold the data
                        dtData = New clsRalbetoDtPoDGpsData

                        ' Retrieve all relevant records
                        daData.Fill(dtData)

                    End Using

                End Using

                ' Close the connection (it may have already been closed as part of a Using or other parent statement)
                cnDatabase.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

        ' Return any found data
        Return dtData

    End Function

    ''' <summary>
    ''' Returns all records matching every parameter with "=", joined by AND; no parameters returns
    ''' the whole table. The same "@" and DBNull rules apply as for GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDGpsData

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.GetDataTable"

        Dim strSql As String
        Dim dtData As clsRalbetoDtPoDGpsData
        Dim lstSqlParams As List(Of String)

        Try

            lstSqlParams = New List(Of String)

            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Add any SqlParameters passed in and set an "=" within the WHERE statement
            For Each spParam As SqlParameter In aspParams

                ' Exceptions have to be generated to indicate a failure as a granular error handler may catch and handle
                ' the exception otherwise (if a standard message box is used it would only be displayed once)
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstSqlParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add any WHERE
            If (lstSqlParams.Count > 0) Then
                strSql &= " WHERE " & Join(lstSqlParams.ToArray(), " AND ")
            End If

            ' Create a new connection to the database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection
                cnDatabase.Open()

                ' Create a new command for the specified statement type and the specified parameters
                Using cmdDatabase As New SqlCommand(strSql, cnDatabase)

                    ' Enforce a 15 second timeout
                    cmdDatabase.CommandTimeout = 15

                    ' Add the parameters for the WHERE clause (if there is a WHERE condition)
                    cmdDatabase.Parameters.AddRange(aspParams)

                    ' Create a new adapter to populate a new table with the results
                    Using daData As New SqlDataAdapter(cmdDatabase)

                        ' Create a new table to hold the data
                        dtData = New clsRalbetoDtPoDGpsData

                        ' Retrieve all relevant records
                        daData.Fill(dtData)

                    End Using

                End Using

                ' Close the connection (it may have already been closed as part of a Using or other parent statement)
                cnDatabase.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

        ' Return any found data
        Return dtData

    End Function

    ''' <summary>
    ''' Filters as GetDataTable does, then sorts by strOrderBy. The sort order is validated after
    ''' the WHERE clause is built and before it is appended.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDGpsData

        Const THIS_METHOD_NAME As String = "clsRalbetoDbPoDGpsData.GetDataTable"

        Dim strSql As String
        Dim dtData As clsRalbetoDtPoDGpsData
        Dim lstSqlParams As List(Of String)

        Try

            lstSqlParams = New List(Of String)

            strSql = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Add any SqlParameters passed in and set an "=" within the WHERE statement
            For Each spParam As SqlParameter In aspParams

                ' Exceptions have to be generated to indicate a failure as a granular error handler may catch and handle
                ' the exception otherwise (if a standard message box is used it would only be displayed once)
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstSqlParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add any WHERE
            If (lstSqlParams.Count > 0) Then
                strSql &= " WHERE " & Join(lstSqlParams.ToArray(), " AND ")
            End If

            ' Only accept known columns (with an optional direction) in the sort order
            If (Not IsValidOrderBy(strOrderBy)) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Add any ORDER BY
            strSql &= " ORDER BY " & strOrderBy

            ' Create a new connection to the database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection
                cnDatabase.Open()

                ' Create a new command for the specified statement type and the specified parameters
                Using cmdDatabase As New SqlCommand(strSql, cnDatabase)

                    ' Enforce a 15 second timeout
                    cmdDatabase.CommandTimeout = 15

                    ' Add the parameters for the WHERE clause (if there is a WHERE condition)
                    cmdDatabase.Parameters.AddRange(aspParams)

                    ' Create a new adapter to populate a new table with the results
                    Using daData As New SqlDataAdapter(cmdDatabase)

                        ' Create a new table to hold the data
                        dtData = New clsRalbetoDtPoDGpsData

                        ' Retrieve all relevant records
                        daData.Fill(dtData)

                    End Using

                End Using

                ' Close the connection (it may have already been closed as part of a Using or other parent statement)
                cnDatabase.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exOther As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PoDGpsData"": " & exOther.Message, exOther)

        End Try

        ' Return any found data
        Return dtData

    End Function

    ' Checks that a sort order only lists columns of the table, each with an optional ASC or DESC
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean

        ' A column missing from this list cannot be sorted on, so a new column needs its constant
        ' added here.
        Dim astrFields() As String = {FieldNameGpsDataID, FieldNameDeviceID, FieldNameTimestampUTC, FieldNameLongitude, FieldNameLatitude}

        ' Nothing, "" and whitespace are refused, so GetDataTableSort never produces an empty
        ' ORDER BY.
        If (String.IsNullOrWhiteSpace(strOrderBy)) Then
            Return False
        End If

        ' A trailing or doubled comma gives an empty term, which has no words and is refused, so
        ' "DeviceID," fails.
        For Each strTerm As String In strOrderBy.Split(","c)

            ' Only spaces and tabs separate words; a line break stays inside a word and makes it
            ' fail the name match.
            Dim astrWords() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)

            ' Three or more words are refused, so "Latitude DESC NULLS" fails.
            If (astrWords.Length < 1 OrElse astrWords.Length > 2) Then
                Return False
            End If

            Dim strField As String = astrWords(0)

            ' Brackets are stripped only when both are present and something is inside.
            ' "[DeviceID]" becomes "DeviceID", while "[DeviceID" and "[]" stay as they are and
            ' fail.
            If (strField.StartsWith("[") AndAlso strField.EndsWith("]") AndAlso strField.Length > 2) Then
                strField = strField.Substring(1, strField.Length - 2)
            End If

            ' Names compare without regard to case, so "deviceid asc" passes.
            If (Not astrFields.Any(Function(strName) String.Equals(strName, strField, StringComparison.OrdinalIgnoreCase))) Then
                Return False
            End If

            ' The direction word is compared case-insensitively too; anything but ASC or DESC
            ' fails.
            If (astrWords.Length = 2 AndAlso
                Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) AndAlso
                Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                Return False
            End If

        Next

        Return True

    End Function

#End Region

#End Region

#End Region

End Class

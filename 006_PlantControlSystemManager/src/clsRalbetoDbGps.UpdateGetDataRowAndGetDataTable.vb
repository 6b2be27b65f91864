' Reads and updates rows of the SQL Server table Gps through parameterized ADO.NET commands,
' mapping its six columns GpsID, DeviceName, EmployeeID, TimeStampUTC, Latitude and Longitude onto
' the typed classes clsRalbetoDrGps and clsRalbetoDtGps. Update overloads fall into three groups
' by connection handling: ones that open and close their own connection from
' Connection.RalbetoConnectionString, ones that run on a caller's open connection, and ones that
' also enlist in a caller's transaction. The first group takes a typed row or a ParamArray of
' SqlParameters naming only the columns to change; the other two also accept every column value as
' separate arguments. The read functions fill a new typed table and return either that table or
' its first row. Every member lets ThreadAbortException pass unchanged and wraps any other failure
' in an ApplicationException that keeps the original as InnerException.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbGps
    ' This class provides functions for reading and updating the database table "Gps".

    ' RecordUpdate - accepts clsRalbetoDrGps parameter, uses trapped error handling
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDbGps.clsRalbetoDrGps)
        ' Whole-row update on a private connection. Every non-key column is overwritten with the
        ' row's current values, matched on GpsID. Values come from drRow.Item, so a DBNull in the
        ' row is sent to the server as SQL NULL.
        Try
            ' GpsID appears only in the WHERE clause, so the key itself cannot be changed through
            ' this statement.
            Const strSQL As String = "UPDATE [Gps] " & _
                    "SET [DeviceName] = @DeviceName, [EmployeeID] = @EmployeeID, [TimeStampUTC] = @TimeStampUTC, " & _
                    "[Latitude] = @Latitude, [Longitude] = @Longitude " & _
                    "WHERE [GpsID] = @GpsID"
            ' The Using block disposes the connection even when the command throws; the explicit
            ' Close below runs only on success.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    With scCommand
                        ' The timeout is in seconds; a longer wait raises a SqlException, which
                        ' the catch below wraps.
                        .CommandTimeout = 15
                        ' Each parameter gets an explicit SqlDbType, so the server type is fixed
                        ' rather than inferred from the boxed value held in the row.
                        .Parameters.Add("@GpsID", SqlDbType.Int).Value = drRow.Item(FieldNameGpsID)
                        .Parameters.Add("@DeviceName", SqlDbType.VarChar).Value = drRow.Item(FieldNameDeviceName)
                        .Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                        .Parameters.Add("@TimeStampUTC", SqlDbType.DateTime).Value = drRow.Item(FieldNameTimeStampUTC)
                        .Parameters.Add("@Latitude", SqlDbType.Float).Value = drRow.Item(FieldNameLatitude)
                        .Parameters.Add("@Longitude", SqlDbType.Float).Value = drRow.Item(FieldNameLongitude)
                        ' The affected-row count is not checked, so a GpsID that matches no row
                        ' completes without error.
                        .ExecuteNonQuery()
                    End With
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is so that an aborting thread is not disguised
            ' as an ApplicationException by the general catch below.
            Throw
        Catch ex As Exception
            ' Other failures are rethrown with the method and table name prefixed, and the
            ' original exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbGps.Update: Error updating record in table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ' RecordUpdate - accepts parameters for the columns to update, uses trapped error handling
    Friend Shared Sub Update(ByVal intGpsID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Partial update: only the columns named by the passed parameters are written. Each
        ' parameter name serves as both column name and placeholder; for example, @Latitude and
        ' @Longitude produce SET [Latitude] = @Latitude, [Longitude] = @Longitude WHERE [GpsID] =
        ' @GpsID.
        Try
            Dim aryFields As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' The leading @ is required because the name is reused verbatim as the SQL
                ' placeholder. This throw happens before any connection is opened and, being
                ' inside the Try, reaches the caller wrapped by the catch below.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is taken from the parameter name, so it must match a real Gps
                ' column exactly; it is bracketed but not otherwise checked.
                aryFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' At least one parameter must be passed for the SET list to contain an assignment.
            Dim strSQL As String = "UPDATE [Gps] " & _
                    "SET " & String.Join(", ", aryFields.ToArray()) & " WHERE [GpsID] = @GpsID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    With scCommand
                        .CommandTimeout = 15
                        ' @GpsID is added here from intGpsID, so callers pass only the columns to
                        ' change and must not include @GpsID themselves.
                        .Parameters.Add("@GpsID", SqlDbType.Int).Value = intGpsID
                        ' The caller's own SqlParameter objects are attached, so their declared
                        ' types and values are used exactly as given.
                        .Parameters.AddRange(aspParams)
                        .ExecuteNonQuery()
                    End With
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Update: Error updating record in table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ' RecordUpdate - accepts an active SqlConnection and every column value, uses trapped error handling
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
            ByVal intGpsID As Integer, _
            ByVal strDeviceName As String, _
            ByVal intEmployeeID As Integer, _
            ByVal dtTimeStampUTC As DateTime, _
            ByVal dblLatitude As Double, _
            ByVal dblLongitude As Double)
        ' Performs the same full-row UPDATE as the row-based overload, but takes its values from
        ' typed arguments and runs on the caller's connection. That connection must already be
        ' open. It is neither opened nor closed here, so its lifetime stays with the caller and
        ' several updates can share it.
        Try
            Const strSQL As String = "UPDATE [Gps] " & _
                    "SET [DeviceName] = @DeviceName, [EmployeeID] = @EmployeeID, [TimeStampUTC] = @TimeStampUTC, " & _
                    "[Latitude] = @Latitude, [Longitude] = @Longitude " & _
                    "WHERE [GpsID] = @GpsID"
            ' Only the command is disposed at the end of this block; the caller's connection
            ' remains open.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                With scCommand
                    .CommandTimeout = 15
                    .Parameters.Add("@GpsID", SqlDbType.Int).Value = intGpsID
                    .Parameters.Add("@DeviceName", SqlDbType.VarChar).Value = strDeviceName
                    .Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    .Parameters.Add("@TimeStampUTC", SqlDbType.DateTime).Value = dtTimeStampUTC
                    .Parameters.Add("@Latitude", SqlDbType.Float).Value = dblLatitude
                    .Parameters.Add("@Longitude", SqlDbType.Float).Value = dblLongitude
                    .ExecuteNonQuery()
                End With
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Update: Error updating record in table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ' RecordUpdate - accepts an active SqlConnection and clsRalbetoDrGps parameter, uses trapped error handling
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
            ByVal drRow As clsRalbetoDbGps.clsRalbetoDrGps)
        ' Row-based update on a caller-supplied open connection. The SQL and column mapping match
        ' the private-connection row overload, and the connection is left open afterwards.
        Try
            Const strSQL As String = "UPDATE [Gps] " & _
                    "SET [DeviceName] = @DeviceName, [EmployeeID] = @EmployeeID, [TimeStampUTC] = @TimeStampUTC, " & _
                    "[Latitude] = @Latitude, [Longitude] = @Longitude " & _
                    "WHERE [GpsID] = @GpsID"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                With scCommand
                    .CommandTimeout = 15
                    .Parameters.Add("@GpsID", SqlDbType.Int).Value = drRow.Item(FieldNameGpsID)
                    .Parameters.Add("@DeviceName", SqlDbType.VarChar).Value = drRow.Item(FieldNameDeviceName)
                    .Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                    .Parameters.Add("@TimeStampUTC", SqlDbType.DateTime).Value = drRow.Item(FieldNameTimeStampUTC)
                    .Parameters.Add("@Latitude", SqlDbType.Float).Value = drRow.Item(FieldNameLatitude)
                    .Parameters.Add("@Longitude", SqlDbType.Float).Value = drRow.Item(FieldNameLongitude)
                    .ExecuteNonQuery()
                End With
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Update: Error updating record in table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ' RecordUpdate - accepts an active SqlConnection and parameters for the columns to update, uses trapped error handling
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
            ByVal intGpsID As Integer, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Partial update on a caller-supplied open connection. The SET list is built from the
        ' parameter names exactly as in the private-connection ParamArray overload, and @GpsID is
        ' added by this method.
        Try
            Dim aryFields As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [Gps] " & _
                    "SET " & String.Join(", ", aryFields.ToArray()) & " WHERE [GpsID] = @GpsID"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                With scCommand
                    .CommandTimeout = 15
                    .Parameters.Add("@GpsID", SqlDbType.Int).Value = intGpsID
                    .Parameters.AddRange(aspParams)
                    .ExecuteNonQuery()
                End With
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Update: Error updating record in table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ' RecordUpdate - accepts an active SqlConnection and SqlTransaction, and every column value, uses trapped error handling
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal intGpsID As Integer, _
            ByVal strDeviceName As String, _
            ByVal intEmployeeID As Integer, _
            ByVal dtTimeStampUTC As DateTime, _
            ByVal dblLatitude As Double, _
            ByVal dblLongitude As Double)
        ' Full-row update inside the caller's transaction. The connection must be open and must be
        ' the one stTransaction was begun on. The change becomes permanent only when the caller
        ' commits and is undone by a rollback.
        Try
            Const strSQL As String = "UPDATE [Gps] " & _
                    "SET [DeviceName] = @DeviceName, [EmployeeID] = @EmployeeID, [TimeStampUTC] = @TimeStampUTC, " & _
                    "[Latitude] = @Latitude, [Longitude] = @Longitude " & _
                    "WHERE [GpsID] = @GpsID"
            ' Passing the transaction enlists the command in it; SqlClient rejects a command
            ' without it on a connection that has a pending local transaction.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .CommandTimeout = 15
                    .Parameters.Add("@GpsID", SqlDbType.Int).Value = intGpsID
                    .Parameters.Add("@DeviceName", SqlDbType.VarChar).Value = strDeviceName
                    .Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    .Parameters.Add("@TimeStampUTC", SqlDbType.DateTime).Value = dtTimeStampUTC
                    .Parameters.Add("@Latitude", SqlDbType.Float).Value = dblLatitude
                    .Parameters.Add("@Longitude", SqlDbType.Float).Value = dblLongitude
                    .ExecuteNonQuery()
                End With
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapping the error does not roll back the transaction; whether to roll back is left
            ' to the caller, who owns stTransaction.
            Throw New ApplicationException("clsRalbetoDbGps.Update: Error updating record in table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ' RecordUpdate - accepts an active SqlConnection, SqlTransaction, and clsRalbetoDrGps parameter, uses trapped error handling
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsRalbetoDbGps.clsRalbetoDrGps)
        ' Row-based update inside the caller's transaction, using the same column mapping and
        ' parameter types as the other row overloads.
        Try
            Const strSQL As String = "UPDATE [Gps] " & _
                    "SET [DeviceName] = @DeviceName, [EmployeeID] = @EmployeeID, [TimeStampUTC] = @TimeStampUTC, " & _
                    "[Latitude] = @Latitude, [Longitude] = @Longitude " & _
                    "WHERE [GpsID] = @GpsID"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .CommandTimeout = 15
                    .Parameters.Add("@GpsID", SqlDbType.Int).Value = drRow.Item(FieldNameGpsID)
                    .Parameters.Add("@DeviceName", SqlDbType.VarChar).Value = drRow.Item(FieldNameDeviceName)
                    .Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                    .Parameters.Add("@TimeStampUTC", SqlDbType.DateTime).Value = drRow.Item(FieldNameTimeStampUTC)
                    .Parameters.Add("@Latitude", SqlDbType.Float).Value = drRow.Item(FieldNameLatitude)
                    .Parameters.Add("@Longitude", SqlDbType.Float).Value = drRow.Item(FieldNameLongitude)
                    .ExecuteNonQuery()
                End With
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Update: Error updating record in table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ' RecordUpdate - accepts an active SqlConnection, SqlTransaction and parameters for the columns to update, uses trapped error handling
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal intGpsID As Integer, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Partial update inside the caller's transaction. The SET list comes from the parameter
        ' names, and @GpsID is bound separately from intGpsID.
        Try
            Dim aryFields As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [Gps] " & _
                    "SET " & String.Join(", ", aryFields.ToArray()) & " WHERE [GpsID] = @GpsID"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .CommandTimeout = 15
                    .Parameters.Add("@GpsID", SqlDbType.Int).Value = intGpsID
                    .Parameters.AddRange(aspParams)
                    .ExecuteNonQuery()
                End With
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Update: Error updating record in table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ' Get DataRow - uses SELECT without WHERE; returns the first clsRalbetoDrGps found. Uses trapped error handling
    Friend Shared Function GetDataRow() As clsRalbetoDbGps.clsRalbetoDrGps
        ' Returns the first row of an unfiltered SELECT, or Nothing when the table is empty. With
        ' no ORDER BY, the server decides which row comes first.
        Dim drRow As clsRalbetoDbGps.clsRalbetoDrGps = Nothing
        Try
            Const strSQL As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        Using dtTable As clsRalbetoDtGps = New clsRalbetoDtGps
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' DirectCast requires the typed table's rows to be clsRalbetoDrGps
                                ' instances; any other row type raises InvalidCastException, which
                                ' the catch wraps.
                                drRow = DirectCast(dtTable.Rows(0), clsRalbetoDbGps.clsRalbetoDrGps)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.GetDataRow: Error retrieving data from table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
        ' drRow stays Nothing when no row was read, so callers must test for Nothing before using
        ' the result.
        Return drRow
    End Function

    ' Get DataRow - accepts parameters for columns to include in SELECT WHERE, uses trapped error handling.
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbGps.clsRalbetoDrGps
        ' Returns the first row whose columns equal all of the given parameter values, or Nothing
        ' when none match. The conditions are joined with AND; for example, @EmployeeID = 7 and
        ' @DeviceName = 'Unit1' give WHERE [EmployeeID] = @EmployeeID AND [DeviceName] =
        ' @DeviceName.
        Dim drRow As clsRalbetoDbGps.clsRalbetoDrGps = Nothing
        Try
            Dim aryWhere As New List(Of String)
            Const strSQLStart As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
            Dim strSQL As String = strSQLStart
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips @ from both ends of the name to form the column name, which is
                ' bracketed but not checked against the table's columns.
                aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE clause is added, so the call behaves like the
            ' parameterless GetDataRow.
            If aryWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The caller's parameters are bound unchanged, so their declared types decide
                    ' how each comparison is typed on the server.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        Using dtTable As clsRalbetoDtGps = New clsRalbetoDtGps
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRow = DirectCast(dtTable.Rows(0), clsRalbetoDbGps.clsRalbetoDrGps)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.GetDataRow: Error retrieving data from table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
        Return drRow
    End Function

    ' Get DataRow Like - Accepts parameters for columns to include in SELECT WHERE, uses trapped error handling.
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbGps.clsRalbetoDrGps
        ' Works like GetDataRow with parameters, except that string-valued parameters are compared
        ' with LIKE, so the caller puts any wildcards into the value itself. For example,
        ' @DeviceName = 'Unit%' with @EmployeeID = 7 gives WHERE [DeviceName] LIKE @DeviceName AND
        ' [EmployeeID] = @EmployeeID.
        Dim drRow As clsRalbetoDbGps.clsRalbetoDrGps = Nothing
        Try
            Dim aryWhere As New List(Of String)
            Const strSQLStart As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
            Dim strSQL As String = strSQLStart
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Note: spParam.Value cannot be null when used in a WHERE LIKE comparison, but 
                ' may be null when used in a WHERE = comparison
                If TypeOf spParam.Value Is String Then
                    ' The test looks at the runtime type of Value, not at SqlDbType. A Value of
                    ' Nothing or DBNull is not a String, so it takes the = branch below.
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        Using dtTable As clsRalbetoDtGps = New clsRalbetoDtGps
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRow = DirectCast(dtTable.Rows(0), clsRalbetoDbGps.clsRalbetoDrGps)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.GetDataRow: Error retrieving data from table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
        Return drRow
    End Function

    ' Get DataRow - uses SELECT on Primary Key; returns a populated clsRalbetoDrGps, using trapped error handling.
    Friend Shared Function GetDataRow(ByVal intGpsID As Integer) As clsRalbetoDbGps.clsRalbetoDrGps
        ' Primary-key lookup: returns the row with this GpsID, or Nothing when no such row exists.
        Dim drRow As clsRalbetoDbGps.clsRalbetoDrGps = Nothing
        Try
            Const strSQL As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] WHERE [GpsID] = @GpsID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the parameter type from the Integer argument, which
                    ' gives an int parameter like the explicitly typed @GpsID used by the update
                    ' members.
                    scCommand.Parameters.AddWithValue("@GpsID", intGpsID)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        Using dtTable As clsRalbetoDtGps = New clsRalbetoDtGps
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRow = DirectCast(dtTable.Rows(0), clsRalbetoDbGps.clsRalbetoDrGps)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.GetDataRow: Error retrieving data from table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
        ' Nothing here means the key was not found; database errors surface instead as an
        ' ApplicationException.
        Return drRow
    End Function

    ' Get All Records in Table - accepts no parameters, uses trapped error handling.
    Friend Shared Function GetDataTable() As clsRalbetoDbGps.clsRalbetoDtGps
        ' Returns every row of Gps in a new typed table. An empty table yields a table with zero
        ' rows, not Nothing.
        Dim dtTable As clsRalbetoDbGps.clsRalbetoDtGps
        Try
            Const strSQL As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' The table is created inside the Using chain but is not disposed, because
                        ' it is handed to the caller, who owns it from here on.
                        dtTable = New clsRalbetoDtGps
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
        ' dtTable is always assigned when this line is reached, because any failure before the
        ' assignment leaves through the catch with an exception.
        Return dtTable
    End Function

    ' Get All Records in Table - accepts column names to ORDER BY, uses trapped error handling.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDbGps.clsRalbetoDtGps
        ' Returns all rows sorted by strOrderBy. The text is inserted into the SQL as written, so
        ' it is first checked against a pattern that allows only a comma-separated list of the six
        ' column names. Each name may be bracketed and followed by ASC or DESC, in any letter
        ' case.
        Dim dtTable As clsRalbetoDbGps.clsRalbetoDtGps
        Try
            ' Only known columns, optionally bracketed and followed by ASC or DESC, may be used for sorting.
            Const strColumnPattern As String = "\s*\[?(GpsID|DeviceName|EmployeeID|TimeStampUTC|Latitude|Longitude)\]?(\s+(ASC|DESC))?\s*"
            ' The ^ and $ anchors force the whole string to match, not just a part of it. For
            ' example, 'latitude DESC, [GpsID]' passes, while an empty string, an unknown column
            ' or extra text after a name is rejected.
            If Not Regex.IsMatch(strOrderBy, "^" & strColumnPattern & "(," & strColumnPattern & ")*$", RegexOptions.IgnoreCase) Then
                ' This throw is inside the Try, so the caller receives it wrapped in a second
                ' ApplicationException, with this one as InnerException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            Dim strSQL As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps] ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        dtTable = New clsRalbetoDtGps
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ' Get DataTable - accepts a list of parameters for columns to include in SELECT WHERE, uses trapped error handling.
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbGps.clsRalbetoDtGps
        ' Returns every row whose columns equal all of the given parameter values, joined with
        ' AND. With no parameters no WHERE clause is added and the whole table is returned.
        Dim dtTable As clsRalbetoDbGps.clsRalbetoDtGps

        Try
            Dim aryWhere As New List(Of String)
            Const strSQLStart As String = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude] FROM [Gps]"
            Dim strSQL As String = strSQLStart
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Unlike GetDataRowLike, string values are compared with = here, so % and _ in a
                ' value are matched literally.
                aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        dtTable = New clsRalbetoDtGps
                        ' The filled table goes back to the caller undisposed; when nothing
                        ' matches, it is an empty table rather than Nothing.
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table " & Chr(34) & "Gps" & Chr(34) & ": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

End Class

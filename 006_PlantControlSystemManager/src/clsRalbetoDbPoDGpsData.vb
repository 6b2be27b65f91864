' Writes GPS fixes to the PoDGpsData table through parameterised ADO.NET commands, either as
' inserts or as updates keyed by GpsDataID. Each insert comes in three forms: one opens and closes
' its own connection from Connection.RalbetoConnectionString, one runs on an open connection the
' caller supplies, and one also joins a transaction the caller supplies. Auto-key inserts let the
' database assign GpsDataID and read it back with SELECT @@Identity on the same connection.
' Manual-key inserts write a GpsDataID the caller chooses, taken from arguments or from a
' clsRalbetoDrPoDGpsData row. Every failure except a thread abort is rethrown as an
' ApplicationException that names the method and table and keeps the original error as its inner
' exception.
Option Explicit On
Option Infer Off
Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPoDGpsData

#Region "Field Definitions"

   ''' <summary>
   ''' Column-name and SqlDbType pairs for the table. The row-based overloads use the name constants
   ''' as keys into the clsRalbetoDrPoDGpsData row. Every command here passes literal SqlDbType
   ''' values instead of these type constants, so a type change must be made both here and in the
   ''' Parameters.Add calls.
   ''' </summary>
   Public Const FieldNameGpsDataID As String = "GpsDataID"
   ''' <summary>
   ''' GpsDataID is an Int identity column. Auto-key inserts leave it out and read the generated
   ''' value back, while manual-key inserts and both Update methods supply it explicitly.
   ''' </summary>
   Public Const FieldTypeGpsDataID As SqlDbType = SqlDbType.Int

   Public Const FieldNameDeviceID As String = "DeviceID"
   Public Const FieldTypeDeviceID As SqlDbType = SqlDbType.Int

   Public Const FieldNameTimestampUTC As String = "TimestampUTC"
   ''' <summary>
   ''' DateTime2 keeps the full .NET DateTime range and fractional precision. Nothing here converts
   ''' time zones or checks DateTime.Kind, so the value is stored exactly as it is passed.
   ''' </summary>
   Public Const FieldTypeTimestampUTC As SqlDbType = SqlDbType.DateTime2

   Public Const FieldNameLongitude As String = "Longitude"
   ''' <summary>
   ''' Longitude and Latitude go out as Decimal parameters with no explicit precision or scale, so
   ''' the value's own digits are sent and the column definition decides any rounding on storage.
   ''' </summary>
   Public Const FieldTypeLongitude As SqlDbType = SqlDbType.Decimal

   Public Const FieldNameLatitude As String = "Latitude"
   Public Const FieldTypeLatitude As SqlDbType = SqlDbType.Decimal

#End Region

#Region "Method [Insert*] Definitions"

   Friend Overloads Shared Function Insert(intDeviceID As Integer, dtTimestampUTC As DateTime, decLongitude As Decimal, decLatitude As Decimal) As Integer

      Try

         Dim strSqlInsert As String = "INSERT INTO [PoDGpsData] ([DeviceID], [TimestampUTC], [Longitude], [Latitude])" & _
                                      " VALUES (@DeviceID, @TimestampUTC, @Longitude, @Latitude)"

         'CommandTimeout extended to 15 for initial RALBETO transmission which was taking longer than 5 seconds.
         Using cnInsert As New SqlConnection(Connection.RalbetoConnectionString)

            ' Opened explicitly because ExecuteNonQuery and ExecuteScalar throw on a closed
            ' connection. The Using block still disposes the connection when a command fails.
            cnInsert.Open()

            Using cmdInsert As New SqlCommand(strSqlInsert, cnInsert)
               cmdInsert.CommandTimeout = 15

               cmdInsert.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
               cmdInsert.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
               cmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
               cmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude

               ' The rows-affected count is ignored. A constraint or conversion failure surfaces
               ' as a SqlException and is wrapped below.
               cmdInsert.ExecuteNonQuery()
            End Using

            ' Must run after the INSERT in the same session. If the insert was assigned 42,
            ' ExecuteScalar returns the numeric value 42 boxed as a Decimal.
            Using cmdInsert As New SqlCommand("SELECT @@Identity", cnInsert)
               cmdInsert.CommandTimeout = 15

               ' CInt turns the boxed Decimal into an Integer, so 42D becomes 42. Assigning to the
               ' function name sets the return value without leaving the Using block early.
               Insert = CInt(cmdInsert.ExecuteScalar())
            End Using

            ' Dispose at End Using would also close the connection, and on an exception only
            ' Dispose runs.
            cnInsert.Close()

         End Using

      Catch ex As Threading.ThreadAbortException

         ' Rethrown unchanged so that an aborting thread is not reported as an
         ' ApplicationException. This is the only exception type that escapes unwrapped.
         Throw

      Catch ex As Exception

         ' Every other failure, including connection, timeout and SQL errors, becomes an
         ' ApplicationException. Its message puts the method name and table in front of the
         ' original message, and the original stays available as InnerException for callers that
         ' need the SqlException details.
         Throw New ApplicationException("clsRalbetoDbPoDGpsData.Insert: Error inserting record to table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Function

   ''' <summary>
   ''' Inserts one fix with a GpsDataID chosen by the caller, on a new connection. IDENTITY_INSERT
   ''' is switched on and back off within the same batch so that the explicit key is accepted. SQL
   ''' Server allows IDENTITY_INSERT to be on for only one table per session at a time.
   ''' </summary>
   Friend Overloads Shared Sub Insert(intGpsDataID As Integer,
                                      intDeviceID As Integer, dtTimestampUTC As DateTime, decLongitude As Decimal, decLatitude As Decimal)

      Try

         Dim strSqlInsert As String = "SET IDENTITY_INSERT [PoDGpsData] ON; INSERT INTO [PoDGpsData] ([GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude])" & _
                                      " VALUES (@GpsDataID, @DeviceID, @TimestampUTC, @Longitude, @Latitude); SET IDENTITY_INSERT [PoDGpsData] OFF"

         'CommandTimeout extended to 15 for initial RALBETO transmission which was taking longer than 5 seconds.
         Using cnInsert As New SqlConnection(Connection.RalbetoConnectionString)

            cnInsert.Open()

            Using cmdInsert As New SqlCommand(strSqlInsert, cnInsert)
               cmdInsert.CommandTimeout = 15

               cmdInsert.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = intGpsDataID
               cmdInsert.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
               cmdInsert.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
               cmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
               cmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude

               ' Nothing is returned or read back, because the caller already knows the key it
               ' supplied.
               cmdInsert.ExecuteNonQuery()
            End Using

            cnInsert.Close()

         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsRalbetoDbPoDGpsData.Insert: Error inserting record to table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Sub

   ''' <summary>
   ''' Works like the auto-key value Insert, but reads the four values from the row by their
   ''' field-name constants. It writes the generated key back into the row's GpsDataID field instead
   ''' of returning it, so the caller's row object is modified.
   ''' </summary>
   Friend Overloads Shared Sub InsertAutoKeys(drRow As clsRalbetoDrPoDGpsData)

      Try

         Dim strSqlInsert As String = "INSERT INTO [PoDGpsData] ([DeviceID], [TimestampUTC], [Longitude], [Latitude])" & _
                                      " VALUES (@DeviceID, @TimestampUTC, @Longitude, @Latitude)"

         'CommandTimeout extended to 15 for initial RALBETO transmission which was taking longer than 5 seconds.
         Using cnInsert As New SqlConnection(Connection.RalbetoConnectionString)

            cnInsert.Open()

            Using cmdInsert As New SqlCommand(strSqlInsert, cnInsert)
               cmdInsert.CommandTimeout = 15

               ' Row values are passed through as Object with no conversion. A field holding
               ' DBNull.Value sends NULL, and a value that does not fit the declared SqlDbType
               ' fails when the command executes and is wrapped below.
               cmdInsert.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)
               cmdInsert.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
               cmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = drRow(FieldNameLongitude)
               cmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = drRow(FieldNameLatitude)

               cmdInsert.ExecuteNonQuery()
            End Using

            Using cmdInsert As New SqlCommand("SELECT @@Identity", cnInsert)
               cmdInsert.CommandTimeout = 15

               ' The scalar is stored exactly as returned, a boxed Decimal from @@Identity,
               ' instead of passing through CInt as in Insert. Any conversion to the field's type
               ' is left to the row's indexer.
               drRow(FieldNameGpsDataID) = cmdInsert.ExecuteScalar()
            End Using

            cnInsert.Close()

         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsRalbetoDbPoDGpsData.InsertAutoKeys: Error inserting record to table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Sub

   ''' <summary>
   ''' Row-based twin of the manual-key Insert. Every field, including GpsDataID, comes from the
   ''' row, and the same IDENTITY_INSERT ON/OFF batch lets the explicit key through. The row is only
   ''' read, never changed.
   ''' </summary>
   Friend Overloads Shared Sub InsertManualKeys(drRow As clsRalbetoDrPoDGpsData)

      Try

         Dim strSqlInsert As String = "SET IDENTITY_INSERT [PoDGpsData] ON; INSERT INTO [PoDGpsData] ([GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude])" & _
                                      " VALUES (@GpsDataID, @DeviceID, @TimestampUTC, @Longitude, @Latitude); SET IDENTITY_INSERT [PoDGpsData] OFF"

         'CommandTimeout extended to 15 for initial RALBETO transmission which was taking longer than 5 seconds.
         Using cnInsert As New SqlConnection(Connection.RalbetoConnectionString)

            cnInsert.Open()

            Using cmdInsert As New SqlCommand(strSqlInsert, cnInsert)
               cmdInsert.CommandTimeout = 15

               ' GpsDataID must already be set in the row, because it is sent as the explicit
               ' identity value.
               cmdInsert.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = drRow(FieldNameGpsDataID)
               cmdInsert.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)
               cmdInsert.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
               cmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = drRow(FieldNameLongitude)
               cmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = drRow(FieldNameLatitude)

               cmdInsert.ExecuteNonQuery()
            End Using

            cnInsert.Close()

         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsRalbetoDbPoDGpsData.Insert: Error inserting record to table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Sub

   ''' <summary>
   ''' Auto-key insert on a connection the caller owns. The connection must already be open and is
   ''' neither opened nor closed here, so several inserts can share it. This form cannot be used
   ''' while the connection has a local transaction pending, because SqlCommand then requires that
   ''' transaction to be set on the command.
   ''' </summary>
   Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection,
                                           intDeviceID As Integer, dtTimestampUTC As DateTime, decLongitude As Decimal, decLatitude As Decimal) As Integer

      Try

         Dim strSqlInsert As String = "INSERT INTO [PoDGpsData] ([DeviceID], [TimestampUTC], [Longitude], [Latitude])" & _
                                      " VALUES (@DeviceID, @TimestampUTC, @Longitude, @Latitude)"

         'CommandTimeout extended to 15 for initial RALBETO transmission which was taking longer than 5 seconds.
         Using cmdInsert As New SqlCommand(strSqlInsert, scConnection)
            cmdInsert.CommandTimeout = 15

            cmdInsert.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
            cmdInsert.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
            cmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
            cmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude

            ' Runs first. If it throws, the identity query below never runs, so an @@Identity
            ' value left over from an earlier insert is never returned.
            cmdInsert.ExecuteNonQuery()
         End Using

         ' Uses the same connection as the INSERT, so @@Identity reports the value that insert
         ' generated, not one from another session.
         Using cmdInsert As New SqlCommand("SELECT @@Identity", scConnection)
            cmdInsert.CommandTimeout = 15

            Insert = CInt(cmdInsert.ExecuteScalar())
         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsRalbetoDbPoDGpsData.Insert: Error inserting record to table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Function

   ''' <summary>
   ''' Explicit-key insert on the caller's open connection. This batch has no SET IDENTITY_INSERT,
   ''' so the caller's session must already have IDENTITY_INSERT ON for PoDGpsData or the explicit
   ''' GpsDataID is rejected.
   ''' </summary>
   Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection,
                                      intGpsDataID As Integer, intDeviceID As Integer, dtTimestampUTC As DateTime, decLongitude As Decimal, decLatitude As Decimal)

      Try

         Dim strSqlInsert As String = "INSERT INTO [PoDGpsData] ([GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude])" & _
                                      " VALUES (@GpsDataID, @DeviceID, @TimestampUTC, @Longitude, @Latitude)"

         'CommandTimeout extended to 15 for initial RALBETO transmission which was taking longer than 5 seconds.
         Using cmdInsert As New SqlCommand(strSqlInsert, scConnection)
            cmdInsert.CommandTimeout = 15

            cmdInsert.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = intGpsDataID
            cmdInsert.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
            cmdInsert.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
            cmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
            cmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude

            cmdInsert.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsRalbetoDbPoDGpsData.Insert: Error inserting record to table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Sub

   ''' <summary>
   ''' Auto-key row insert on the caller's open connection. As in the self-connecting form, the
   ''' generated key is written back into the row's GpsDataID field and nothing is returned.
   ''' </summary>
   Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection,
                                              drRow As clsRalbetoDrPoDGpsData)

      Try

         Dim strSqlInsert As String = "INSERT INTO [PoDGpsData] ([DeviceID], [TimestampUTC], [Longitude], [Latitude])" & _
                                      " VALUES (@DeviceID, @TimestampUTC, @Longitude, @Latitude)"

         'CommandTimeout extended to 15 for initial RALBETO transmission which was taking longer than 5 seconds.
         Using cmdInsert As New SqlCommand(strSqlInsert, scConnection)
            cmdInsert.CommandTimeout = 15

            cmdInsert.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)
            cmdInsert.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
            cmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = drRow(FieldNameLongitude)
            cmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = drRow(FieldNameLatitude)

            cmdInsert.ExecuteNonQuery()
         End Using

         Using cmdInsert As New SqlCommand("SELECT @@Identity", scConnection)
            cmdInsert.CommandTimeout = 15

            drRow(FieldNameGpsDataID) = cmdInsert.ExecuteScalar()
         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsRalbetoDbPoDGpsData.InsertAutoKeys: Error inserting record to table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Sub

   ''' <summary>
   ''' Explicit-key row insert on the caller's connection. As with the value-based form on a
   ''' supplied connection, IDENTITY_INSERT is not set here and must already be on in that session.
   ''' </summary>
   Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection,
                                                drRow As clsRalbetoDrPoDGpsData)

      Try

         Dim strSqlInsert As String = "INSERT INTO [PoDGpsData] ([GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude])" & _
                                      " VALUES (@GpsDataID, @DeviceID, @TimestampUTC, @Longitude, @Latitude)"

         'CommandTimeout extended to 15 for initial RALBETO transmission which was taking longer than 5 seconds.
         Using cmdInsert As New SqlCommand(strSqlInsert, scConnection)
            cmdInsert.CommandTimeout = 15

            cmdInsert.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = drRow(FieldNameGpsDataID)
            cmdInsert.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)
            cmdInsert.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
            cmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = drRow(FieldNameLongitude)
            cmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = drRow(FieldNameLatitude)

            cmdInsert.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsRalbetoDbPoDGpsData.Insert: Error inserting record to table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Sub

   Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                           intDeviceID As Integer, dtTimestampUTC As DateTime, decLongitude As Decimal, decLatitude As Decimal) As Integer

      Try

         Dim strSqlInsert As String = "INSERT INTO [PoDGpsData] ([DeviceID], [TimestampUTC], [Longitude], [Latitude])" & _
                                      " VALUES (@DeviceID, @TimestampUTC, @Longitude, @Latitude)"

         'CommandTimeout extended to 15 for initial RALBETO transmission which was taking longer than 5 seconds.
         Using cmdInsert As New SqlCommand(strSqlInsert, scConnection, stTransaction)
            cmdInsert.CommandTimeout = 15

            cmdInsert.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
            cmdInsert.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
            cmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
            cmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude

            cmdInsert.ExecuteNonQuery()
         End Using

         Using cmdInsert As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
            cmdInsert.CommandTimeout = 15

            Insert = CInt(cmdInsert.ExecuteScalar())
         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsRalbetoDbPoDGpsData.Insert: Error inserting record to table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Function

   ''' <summary>
   ''' Explicit-key insert inside the caller's transaction. The caller's session must have
   ''' IDENTITY_INSERT ON for PoDGpsData, and the write becomes permanent only when the caller
   ''' commits.
   ''' </summary>
   Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                      intGpsDataID As Integer, intDeviceID As Integer, dtTimestampUTC As DateTime, decLongitude As Decimal, decLatitude As Decimal)

      Try

         Dim strSqlInsert As String = "INSERT INTO [PoDGpsData] ([GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude])" & _
                                      " VALUES (@GpsDataID, @DeviceID, @TimestampUTC, @Longitude, @Latitude)"

         'CommandTimeout extended to 15 for initial RALBETO transmission which was taking longer than 5 seconds.
         Using cmdInsert As New SqlCommand(strSqlInsert, scConnection, stTransaction)
            cmdInsert.CommandTimeout = 15

            cmdInsert.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = intGpsDataID
            cmdInsert.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
            cmdInsert.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
            cmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
            cmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude

            cmdInsert.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsRalbetoDbPoDGpsData.Insert: Error inserting record to table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Sub

   ''' <summary>
   ''' Row-based auto-key insert inside the caller's transaction. The row receives the generated key
   ''' at once, so after a rollback it holds a GpsDataID that does not exist in the table.
   ''' </summary>
   Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                              drRow As clsRalbetoDrPoDGpsData)

      Try

         Dim strSqlInsert As String = "INSERT INTO [PoDGpsData] ([DeviceID], [TimestampUTC], [Longitude], [Latitude])" & _
                                      " VALUES (@DeviceID, @TimestampUTC, @Longitude, @Latitude)"

         'CommandTimeout extended to 15 for initial RALBETO transmission which was taking longer than 5 seconds.
         Using cmdInsert As New SqlCommand(strSqlInsert, scConnection, stTransaction)
            cmdInsert.CommandTimeout = 15

            cmdInsert.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)
            cmdInsert.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
            cmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = drRow(FieldNameLongitude)
            cmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = drRow(FieldNameLatitude)

            cmdInsert.ExecuteNonQuery()
         End Using

         Using cmdInsert As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
            cmdInsert.CommandTimeout = 15

            drRow(FieldNameGpsDataID) = cmdInsert.ExecuteScalar()
         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsRalbetoDbPoDGpsData.InsertAutoKeys: Error inserting record to table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Sub

   ''' <summary>
   ''' Row-based explicit-key insert inside the caller's transaction, with the same IDENTITY_INSERT
   ''' precondition as the other manual-key forms on a supplied connection. The row is only read.
   ''' </summary>
   Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                                drRow As clsRalbetoDrPoDGpsData)

      Try

         Dim strSqlInsert As String = "INSERT INTO [PoDGpsData] ([GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude])" & _
                                      " VALUES (@GpsDataID, @DeviceID, @TimestampUTC, @Longitude, @Latitude)"

         'CommandTimeout extended to 15 for initial RALBETO transmission which was taking longer than 5 seconds.
         Using cmdInsert As New SqlCommand(strSqlInsert, scConnection, stTransaction)
            cmdInsert.CommandTimeout = 15

            cmdInsert.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = drRow(FieldNameGpsDataID)
            cmdInsert.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)
            cmdInsert.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
            cmdInsert.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = drRow(FieldNameLongitude)
            cmdInsert.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = drRow(FieldNameLatitude)

            cmdInsert.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsRalbetoDbPoDGpsData.Insert: Error inserting record to table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Sub

#End Region

#Region "Method [Update*] Definitions"

   ''' <summary>
   ''' Overwrites the four data columns of the record whose GpsDataID matches, on a new connection.
   ''' GpsDataID is used only in the WHERE clause and is never changed. Update has no form that
   ''' takes a supplied connection or transaction, so it cannot join a caller's SqlTransaction.
   ''' </summary>
   Friend Shared Sub Update(intGpsDataID As Integer,
                                      intDeviceID As Integer, dtTimestampUTC As DateTime, decLongitude As Decimal, decLatitude As Decimal)

      Try

         ' Every non-key column is set, so a caller who wants to change one value must still pass
         ' the current values of the others. For example, Update(7, 3, t, 10.5D, 48.2D) rewrites
         ' all four columns of record 7.
         Dim strSqlUpdate As String = "UPDATE [PoDGpsData] SET " & _
                                              "[DeviceID] = @DeviceID, " & _
                                              "[TimestampUTC] = @TimestampUTC, " & _
                                              "[Longitude] = @Longitude, " & _
                                              "[Latitude] = @Latitude" & _
                                           " WHERE [GpsDataID] = @GpsDataID"

         Using cnUpdate As New SqlConnection(Connection.RalbetoConnectionString)
            cnUpdate.Open()

            Using cmdUpdate As New SqlCommand(strSqlUpdate, cnUpdate)
               cmdUpdate.CommandTimeout = 15

               'Executing command as: UPDATE TABLE SET (...field list...) WHERE [GpsDataID] = @GpsDataID
               cmdUpdate.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = intGpsDataID
               cmdUpdate.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
               cmdUpdate.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
               cmdUpdate.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = decLongitude
               cmdUpdate.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = decLatitude

               ' The affected-row count is discarded. A GpsDataID with no matching record updates
               ' 0 rows and returns normally without an error.
               cmdUpdate.ExecuteNonQuery()
            End Using

            cnUpdate.Close()
         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         Throw New ApplicationException("clsRalbetoDbPoDGpsData.Update: Error updating record in table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Sub

   ''' <summary>
   ''' Row-based Update that reads all five values from the row through the field-name constants,
   ''' including the key used in WHERE. Changing the row's GpsDataID therefore sends the update to a
   ''' different record instead of renaming the key.
   ''' </summary>
   Friend Shared Sub Update(drRow As clsRalbetoDrPoDGpsData)

      Try

         Dim strSqlUpdate As String = "UPDATE [PoDGpsData] SET " & _
                                              "[DeviceID] = @DeviceID, " & _
                                              "[TimestampUTC] = @TimestampUTC, " & _
                                              "[Longitude] = @Longitude, " & _
                                              "[Latitude] = @Latitude" & _
                                           " WHERE [GpsDataID] = @GpsDataID"

         Using cnUpdate As New SqlConnection(Connection.RalbetoConnectionString)
            cnUpdate.Open()

            Using cmdUpdate As New SqlCommand(strSqlUpdate, cnUpdate)
               cmdUpdate.CommandTimeout = 15

               'Executing command as: UPDATE TABLE SET (...field list...) WHERE [GpsDataID] = @GpsDataID
               cmdUpdate.Parameters.Add("@GpsDataID", SqlDbType.Int).Value = drRow(FieldNameGpsDataID)
               cmdUpdate.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)
               cmdUpdate.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
               cmdUpdate.Parameters.Add("@Longitude", SqlDbType.Decimal).Value = drRow(FieldNameLongitude)
               cmdUpdate.Parameters.Add("@Latitude", SqlDbType.Decimal).Value = drRow(FieldNameLatitude)

               ' As in the value-based Update, a key that matches no record is not reported.
               cmdUpdate.ExecuteNonQuery()
            End Using

            cnUpdate.Close()
         End Using

      Catch ex As Threading.ThreadAbortException

         Throw

      Catch ex As Exception

         ' Both Update overloads share this message text, so the message alone does not tell which
         ' one failed.
         Throw New ApplicationException("clsRalbetoDbPoDGpsData.Update: Error updating record in table ""PoDGpsData"": " & ex.Message, ex)

      End Try

   End Sub

#End Region

End Class

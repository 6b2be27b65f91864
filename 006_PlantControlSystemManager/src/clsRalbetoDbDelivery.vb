' Writes rows of the Delivery table in a SQL Server database: inserts, with the key either made by
' the server or given by the caller, and updates that find the row by DeliveryID. Each operation
' has variants that open their own connection from modGlobals.Connection.RalbetoConnectionString,
' that reuse an open SqlConnection from the caller, or that also run inside the caller's
' SqlTransaction. Values come either as separate arguments or from a clsRalbetoDrDelivery row,
' read through the FieldName constants. Where the server makes the key, a second command on the
' same connection reads it back with SELECT @@Identity. Any failure other than a thread abort
' reaches the caller as an ApplicationException that names the method and keeps the original
' exception as its inner exception.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDelivery

#Region " Fields "

	''' <summary>
	''' Column names of the Delivery table. The row-based methods use them as keys into
	''' clsRalbetoDrDelivery, so renaming a column means changing the string here and also the
	''' bracketed name in every SQL text below.
	''' </summary>
	Public Const FieldNameDeliveryID As String = "DeliveryID"
	''' <summary>
	''' Each FieldType constant gives the SqlDbType of the column named just above it. The
	''' parameters below write the same types out literally, so a change to a column type has to be
	''' made in both places.
	''' </summary>
	Public Const FieldTypeDeliveryID As SqlDbType = System.Data.SqlDbType.Int

	Public Const FieldNameVehicleID As String = "VehicleID"
	Public Const FieldTypeVehicleID As SqlDbType = System.Data.SqlDbType.Int

	Public Const FieldNameEmployeeID As String = "EmployeeID"
	Public Const FieldTypeEmployeeID As SqlDbType = System.Data.SqlDbType.Int

	Public Const FieldNameDeliveryDate As String = "DeliveryDate"
	''' <summary>
	''' The column is sent as SqlDbType.DateTime, whose range begins far above Date.MinValue, so
	''' passing a default Date makes the insert or update fail when it runs.
	''' </summary>
	Public Const FieldTypeDeliveryDate As SqlDbType = System.Data.SqlDbType.DateTime

	Public Const FieldNameDeliveryInactive As String = "DeliveryInactive"
	''' <summary>
	''' Sent as Bit, so True reaches the server as 1 and False as 0.
	''' </summary>
	Public Const FieldTypeDeliveryInactive As SqlDbType = System.Data.SqlDbType.Bit

#End Region

#Region " Insert Methods "

    Friend Shared Function Insert( _
     ByVal intVehicleID As Integer, _
     ByVal intEmployeeID As Integer, _
     ByVal dtDeliveryDate As Date, _
     ByVal blnDeliveryInactive As Boolean) As Integer

        ' DeliveryID is left out of the column list so the server supplies it; that value is then
        ' read back as the new key.
        Const strSqlInsert As String = _
         "INSERT INTO [Delivery] ([VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive]) " & _
           "VALUES (@VehicleID, @EmployeeID, @DeliveryDate, @DeliveryInactive)"

        Try
            ' Insert the record and get the new AutoKey value.
            Using objConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection must be open before either command runs. Both commands share it
                ' because @@Identity only reports identity values created in the same session.
                objConnection.Open()

                Using scInsert As New SqlCommand(strSqlInsert, objConnection)
                    ' CommandTimeout is counted in seconds. A command still running after 15
                    ' seconds fails with a SqlException, which the catch below wraps.
                    scInsert.CommandTimeout = 15

                    ' Set the parameter values.
                    scInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
                    scInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    scInsert.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = dtDeliveryDate
                    scInsert.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = blnDeliveryInactive

                    ' Execute the query.
                    scInsert.ExecuteNonQuery()
                End Using

                ' Get the new AutoKey value.
                Using scIdentity As New SqlCommand("SELECT @@Identity", objConnection)
                    ' The identity read gets the same 15 second limit as the insert.
                    scIdentity.CommandTimeout = 15

                    ' If no identity value was created in this session, ExecuteScalar returns
                    ' DBNull and CInt throws, so the caller receives the ApplicationException
                    ' below.
                    Insert = CInt(scIdentity.ExecuteScalar())
                End Using

                ' Using disposes the connection even when a command throws, so this explicit Close
                ' matters only on the success path.
                objConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrowing a thread abort here keeps it out of the general catch, so it is never
            ' wrapped into an ApplicationException.
            Throw

        Catch ex As Exception
            ' Every other failure is wrapped. The original message goes into the text and the
            ' exception itself becomes InnerException, so callers can still reach the SqlException
            ' details.
            Throw New ApplicationException("clsRalbetoDbDelivery.Insert: Error inserting record to table ""Delivery"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Inserts with a key supplied by the caller, with IDENTITY_INSERT switched on around the
    ''' insert. A DeliveryID that already exists makes the server reject the row.
    ''' </summary>
    Friend Shared Sub Insert( _
     ByVal intDeliveryID As Integer, _
     ByVal intVehicleID As Integer, _
     ByVal intEmployeeID As Integer, _
     ByVal dtDeliveryDate As Date, _
     ByVal blnDeliveryInactive As Boolean)

        ' SQL Server allows IDENTITY_INSERT to be on for only one table per session, and the
        ' setting lasts for the session. The batch therefore switches it on, inserts and switches
        ' it off again, all in one command on this connection.
        Const strSqlInsert As String = _
         "SET IDENTITY_INSERT [Delivery] ON; INSERT INTO [Delivery] ([DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive]) " & _
           "VALUES (@DeliveryID, @VehicleID, @EmployeeID, @DeliveryDate, @DeliveryInactive); SET IDENTITY_INSERT [Delivery] OFF"

        Try
            ' Insert the record.
            Using objConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                objConnection.Open()

                Using scInsert As New SqlCommand(strSqlInsert, objConnection)
                    scInsert.CommandTimeout = 15

                    ' Set the parameter values.
                    scInsert.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                    scInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
                    scInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    scInsert.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = dtDeliveryDate
                    scInsert.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = blnDeliveryInactive

                    ' Execute the query.
                    scInsert.ExecuteNonQuery()
                End Using

                objConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Insert: Error inserting record to table ""Delivery"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the values held in drRow on a connection of its own. The key the server generated is
    ''' written back into the row's DeliveryID field instead of being returned.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrDelivery)

        Const strSqlInsert As String = _
         "INSERT INTO [Delivery] ([VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive]) " & _
           "VALUES (@VehicleID, @EmployeeID, @DeliveryDate, @DeliveryInactive)"

        Try
            ' Insert the record and get the new AutoKey value.
            Using objConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                objConnection.Open()

                Using scInsert As New SqlCommand(strSqlInsert, objConnection)
                    scInsert.CommandTimeout = 15

                    ' Set the parameter values.
                    scInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                    ' Row values are passed to the parameters as objects. A DBNull held in the row
                    ' reaches the server as SQL NULL. A value that cannot be converted to the
                    ' parameter's type fails only when the command runs.
                    scInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                    scInsert.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryDate)
                    scInsert.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = drRow(FieldNameDeliveryInactive)

                    ' Execute the query.
                    scInsert.ExecuteNonQuery()
                End Using

                ' Get the new AutoKey value.
                Using scIdentity As New SqlCommand("SELECT @@Identity", objConnection)
                    scIdentity.CommandTimeout = 15

                    ' The object from ExecuteScalar is handed to the row as it is, without the
                    ' CInt used by the Insert functions.
                    drRow(FieldNameDeliveryID) = scIdentity.ExecuteScalar()
                End Using

                objConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.InsertAutoKeys: Error inserting record to table ""Delivery"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts drRow together with its own DeliveryID, on a connection of its own, using the same
    ''' IDENTITY_INSERT batch as the caller-keyed Insert. The row itself is not changed.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrDelivery)

        Const strSqlInsert As String = _
         "SET IDENTITY_INSERT [Delivery] ON; INSERT INTO [Delivery] ([DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive]) " & _
           "VALUES (@DeliveryID, @VehicleID, @EmployeeID, @DeliveryDate, @DeliveryInactive); SET IDENTITY_INSERT [Delivery] OFF"

        Try
            ' Insert the record.
            Using objConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                objConnection.Open()

                Using scInsert As New SqlCommand(strSqlInsert, objConnection)
                    scInsert.CommandTimeout = 15

                    ' Set the parameter values.
                    scInsert.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
                    ' The DeliveryID parameter is taken from the row, so the row must already hold
                    ' the key to be stored.
                    scInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                    scInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                    scInsert.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryDate)
                    scInsert.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = drRow(FieldNameDeliveryInactive)

                    ' Execute the query.
                    scInsert.ExecuteNonQuery()
                End Using

                objConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Insert: Error inserting record to table ""Delivery"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Function Insert( _
     ByVal scConnection As SqlConnection, _
     ByVal intVehicleID As Integer, _
     ByVal intEmployeeID As Integer, _
     ByVal dtDeliveryDate As Date, _
     ByVal blnDeliveryInactive As Boolean) As Integer

        Const strSqlInsert As String = _
         "INSERT INTO [Delivery] ([VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive]) " & _
           "VALUES (@VehicleID, @EmployeeID, @DeliveryDate, @DeliveryInactive)"

        Try
            ' Insert the record and get the new AutoKey value.
            Using scInsert As New SqlCommand(strSqlInsert, scConnection)
                ' The same 15 second limit applies as in the self-connecting variants.
                scInsert.CommandTimeout = 15

                ' Set the parameter values.
                scInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
                scInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                scInsert.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = dtDeliveryDate
                scInsert.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = blnDeliveryInactive

                ' Execute the query.
                scInsert.ExecuteNonQuery()
            End Using

            ' Get the new AutoKey value.
            Using scIdentity As New SqlCommand("SELECT @@Identity", scConnection)
                scIdentity.CommandTimeout = 15

                ' The returned Integer is the new DeliveryID; the caller's connection is left as
                ' it was found.
                Insert = CInt(scIdentity.ExecuteScalar())
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Insert: Error inserting record to table ""Delivery"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Inserts a row with a caller-supplied DeliveryID on the caller's open connection. Elsewhere
    ''' in this class, inserting an explicit DeliveryID is wrapped in IDENTITY_INSERT ON and OFF.
    ''' This text holds only the INSERT, so the setting must already be on for Delivery in the
    ''' caller's session.
    ''' </summary>
    Friend Shared Sub Insert( _
     ByVal scConnection As SqlConnection, _
     ByVal intDeliveryID As Integer, _
     ByVal intVehicleID As Integer, _
     ByVal intEmployeeID As Integer, _
     ByVal dtDeliveryDate As Date, _
     ByVal blnDeliveryInactive As Boolean)

        ' There is no IDENTITY_INSERT statement here; the caller decides whether the session has
        ' it switched on.
        Const strSqlInsert As String = _
         "INSERT INTO [Delivery] ([DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive]) " & _
           "VALUES (@DeliveryID, @VehicleID, @EmployeeID, @DeliveryDate, @DeliveryInactive)"

        Try
            ' Insert the record.
            Using scInsert As New SqlCommand(strSqlInsert, scConnection)
                scInsert.CommandTimeout = 15

                ' Set the parameter values.
                scInsert.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                scInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
                scInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                scInsert.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = dtDeliveryDate
                scInsert.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = blnDeliveryInactive

                ' Execute the query.
                scInsert.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Insert: Error inserting record to table ""Delivery"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts drRow on the caller's open connection and writes the generated key back into the
    ''' row. The connection's state is not touched.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
     ByVal scConnection As SqlConnection, _
     ByVal drRow As clsRalbetoDrDelivery)

        Const strSqlInsert As String = _
         "INSERT INTO [Delivery] ([VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive]) " & _
           "VALUES (@VehicleID, @EmployeeID, @DeliveryDate, @DeliveryInactive)"

        Try
            ' Insert the record and get the new AutoKey value.
            Using scInsert As New SqlCommand(strSqlInsert, scConnection)
                scInsert.CommandTimeout = 15

                ' Set the parameter values.
                scInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                scInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                scInsert.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryDate)
                scInsert.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = drRow(FieldNameDeliveryInactive)

                ' Execute the query.
                scInsert.ExecuteNonQuery()
            End Using

            ' Get the new AutoKey value.
            Using scIdentity As New SqlCommand("SELECT @@Identity", scConnection)
                scIdentity.CommandTimeout = 15

                ' After this line the row carries the server's key, so later updates through
                ' Update(drRow) address the new record.
                drRow(FieldNameDeliveryID) = scIdentity.ExecuteScalar()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.InsertAutoKeys: Error inserting record to table ""Delivery"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts drRow with its own DeliveryID on the caller's open connection. As with the
    ''' caller-keyed Insert on a shared connection, no IDENTITY_INSERT statements are sent, so the
    ''' caller's session must already permit an explicit key.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
     ByVal scConnection As SqlConnection, _
     ByVal drRow As clsRalbetoDrDelivery)

        Const strSqlInsert As String = _
         "INSERT INTO [Delivery] ([DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive]) " & _
           "VALUES (@DeliveryID, @VehicleID, @EmployeeID, @DeliveryDate, @DeliveryInactive)"

        Try
            ' Insert the record.
            Using scInsert As New SqlCommand(strSqlInsert, scConnection)
                scInsert.CommandTimeout = 15

                ' Set the parameter values.
                scInsert.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
                scInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                scInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                scInsert.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryDate)
                scInsert.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = drRow(FieldNameDeliveryInactive)

                ' Execute the query.
                scInsert.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Insert: Error inserting record to table ""Delivery"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Function Insert( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal intVehicleID As Integer, _
     ByVal intEmployeeID As Integer, _
     ByVal dtDeliveryDate As Date, _
     ByVal blnDeliveryInactive As Boolean) As Integer

        Const strSqlInsert As String = _
         "INSERT INTO [Delivery] ([VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive]) " & _
           "VALUES (@VehicleID, @EmployeeID, @DeliveryDate, @DeliveryInactive)"

        Try
            ' Insert the record and get the new AutoKey value.
            Using scInsert As New SqlCommand(strSqlInsert, scConnection, stTransaction)
                scInsert.CommandTimeout = 15

                ' Set the parameter values.
                scInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
                scInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                scInsert.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = dtDeliveryDate
                scInsert.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = blnDeliveryInactive

                ' Execute the query.
                scInsert.ExecuteNonQuery()
            End Using

            ' Get the new AutoKey value.
            Using scIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scIdentity.CommandTimeout = 15

                ' The key is returned before the caller commits. After a rollback the caller still
                ' holds this number, although the row is gone.
                Insert = CInt(scIdentity.ExecuteScalar())
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Insert: Error inserting record to table ""Delivery"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Inserts a caller-keyed row inside the caller's transaction. The same IDENTITY_INSERT
    ''' precondition applies as for the shared-connection variant, and the row only becomes
    ''' permanent when the caller commits.
    ''' </summary>
    Friend Shared Sub Insert( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal intDeliveryID As Integer, _
     ByVal intVehicleID As Integer, _
     ByVal intEmployeeID As Integer, _
     ByVal dtDeliveryDate As Date, _
     ByVal blnDeliveryInactive As Boolean)

        Const strSqlInsert As String = _
         "INSERT INTO [Delivery] ([DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive]) " & _
           "VALUES (@DeliveryID, @VehicleID, @EmployeeID, @DeliveryDate, @DeliveryInactive)"

        Try
            ' Insert the record.
            Using scInsert As New SqlCommand(strSqlInsert, scConnection, stTransaction)
                scInsert.CommandTimeout = 15

                ' Set the parameter values.
                scInsert.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                scInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
                scInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                scInsert.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = dtDeliveryDate
                scInsert.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = blnDeliveryInactive

                ' Execute the query.
                scInsert.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Insert: Error inserting record to table ""Delivery"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts drRow inside the caller's transaction and writes the generated key into the row. If
    ''' the caller later rolls back, the row in memory keeps the key of the insert that was undone.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal drRow As clsRalbetoDrDelivery)

        Const strSqlInsert As String = _
         "INSERT INTO [Delivery] ([VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive]) " & _
           "VALUES (@VehicleID, @EmployeeID, @DeliveryDate, @DeliveryInactive)"

        Try
            ' Insert the record and get the new AutoKey value.
            Using scInsert As New SqlCommand(strSqlInsert, scConnection, stTransaction)
                scInsert.CommandTimeout = 15

                ' Set the parameter values.
                scInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                scInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                scInsert.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryDate)
                scInsert.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = drRow(FieldNameDeliveryInactive)

                ' Execute the query.
                scInsert.ExecuteNonQuery()
            End Using

            ' Get the new AutoKey value.
            Using scIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scIdentity.CommandTimeout = 15

                ' The identity read is enlisted in the same transaction, so it sees the insert
                ' that has not yet been committed.
                drRow(FieldNameDeliveryID) = scIdentity.ExecuteScalar()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.InsertAutoKeys: Error inserting record to table ""Delivery"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts drRow with its own DeliveryID inside the caller's transaction. As in the other
    ''' shared-connection manual-key variants, the explicit key requires IDENTITY_INSERT to already
    ''' be on for Delivery in that session.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal drRow As clsRalbetoDrDelivery)

        Const strSqlInsert As String = _
         "INSERT INTO [Delivery] ([DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive]) " & _
           "VALUES (@DeliveryID, @VehicleID, @EmployeeID, @DeliveryDate, @DeliveryInactive)"

        Try
            ' Insert the record.
            Using scInsert As New SqlCommand(strSqlInsert, scConnection, stTransaction)
                scInsert.CommandTimeout = 15

                ' Set the parameter values.
                scInsert.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
                scInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                scInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                scInsert.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryDate)
                scInsert.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = drRow(FieldNameDeliveryInactive)

                ' Execute the query.
                scInsert.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Insert: Error inserting record to table ""Delivery"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Update Methods "

    ''' <summary>
    ''' Overwrites the four non-key columns of the row whose DeliveryID matches, on a connection of
    ''' its own. The affected-row count from ExecuteNonQuery is discarded, so an ID with no matching
    ''' row finishes without error and changes nothing.
    ''' </summary>
    Friend Shared Sub Update( _
     ByVal intDeliveryID As Integer, _
     ByVal intVehicleID As Integer, _
     ByVal intEmployeeID As Integer, _
     ByVal dtDeliveryDate As Date, _
     ByVal blnDeliveryInactive As Boolean)

        ' Every column except the key is written, whether or not it changed. A caller must
        ' therefore pass the current values for the columns it does not intend to change.
        Const strSqlUpdate As String = _
         "UPDATE [Delivery] SET " & _
           "[VehicleID] = @VehicleID, [EmployeeID] = @EmployeeID, [DeliveryDate] = @DeliveryDate, [DeliveryInactive] = @DeliveryInactive " & _
           "WHERE [DeliveryID] = @DeliveryID"

        Try
            ' Update the record.
            Using objConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                objConnection.Open()

                Using scUpdate As New SqlCommand(strSqlUpdate, objConnection)
                    scUpdate.CommandTimeout = 15

                    ' Set the parameter values.
                    scUpdate.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                    scUpdate.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
                    scUpdate.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    scUpdate.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = dtDeliveryDate
                    scUpdate.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = blnDeliveryInactive

                    ' Execute the query.
                    scUpdate.ExecuteNonQuery()
                End Using

                ' Using disposes the connection even when the update throws; this Close runs only
                ' on success.
                objConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The wrapped message names Update, which tells update failures apart from insert
            ' failures in logs.
            Throw New ApplicationException("clsRalbetoDbDelivery.Update: Error updating record in table ""Delivery"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Performs the same full-row update, taking the key and all values from drRow. The row's
    ''' DeliveryID chooses the record and is itself never changed.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrDelivery)

        Const strSqlUpdate As String = _
         "UPDATE [Delivery] SET " & _
           "[VehicleID] = @VehicleID, [EmployeeID] = @EmployeeID, [DeliveryDate] = @DeliveryDate, [DeliveryInactive] = @DeliveryInactive " & _
           "WHERE [DeliveryID] = @DeliveryID"

        Try
            ' Update the record.
            Using objConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                objConnection.Open()

                Using scUpdate As New SqlCommand(strSqlUpdate, objConnection)
                    scUpdate.CommandTimeout = 15

                    ' Set the parameter values.
                    scUpdate.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
                    ' A DBNull in the row writes NULL to that column, in the same way as the
                    ' row-based inserts.
                    scUpdate.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
                    scUpdate.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                    scUpdate.Parameters.Add("@DeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryDate)
                    scUpdate.Parameters.Add("@DeliveryInactive", SqlDbType.Bit).Value = drRow(FieldNameDeliveryInactive)

                    ' Execute the query.
                    scUpdate.ExecuteNonQuery()
                End Using

                objConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' As in the other methods, the original exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbDelivery.Update: Error updating record in table ""Delivery"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class

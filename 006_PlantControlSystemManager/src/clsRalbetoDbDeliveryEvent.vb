' Writes rows into the DeliveryEvent table of a SQL Server database through parameterized INSERT
' statements. Most routines open their own connection from Connection.RalbetoConnectionString,
' while the last Insert overload runs on an open connection the caller supplies. Auto-key routines
' let the server create DeliveryEventID and read it back with SELECT @@Identity on the same
' connection. Manual-key routines wrap the insert in SET IDENTITY_INSERT ON and OFF so that an
' explicit DeliveryEventID can be stored. Values come either from typed arguments or from a
' clsRalbetoDrDeliveryEvent row indexed by the field-name constants.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEvent

#Region "Constant Variables"
	''' <summary>
	''' Each DeliveryEvent column has a name constant and a type constant. InsertAutoKeys and
	''' InsertManualKeys index the row with the name constants, and each name with an @ prefix is
	''' its SQL parameter name. The insert routines hard-code the SqlDbType in Parameters.Add
	''' instead of reading these type constants, so a type changed here must also be changed there.
	''' </summary>
	Public Const FieldNameDeliveryEventID As String = "DeliveryEventID"
	Public Const FieldTypeDeliveryEventID As SqlDbType = SqlDbType.Int
	Public Const FieldNameDeliveryID As String = "DeliveryID"
	Public Const FieldTypeDeliveryID As SqlDbType = SqlDbType.Int
	Public Const FieldNameOrderID As String = "OrderID"
	Public Const FieldTypeOrderID As SqlDbType = SqlDbType.Int
	Public Const FieldNameDeliveryAcceptPerson As String = "DeliveryAcceptPerson"
	Public Const FieldTypeDeliveryAcceptPerson As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameDeliveryAcceptSignature As String = "DeliveryAcceptSignature"
	''' <summary>
	''' Image holds the signature as raw bytes, and the Byte array or row value is passed through
	''' unchanged.
	''' </summary>
	Public Const FieldTypeDeliveryAcceptSignature As SqlDbType = SqlDbType.Image
	Public Const FieldNamePaymentType As String = "PaymentType"
	Public Const FieldTypePaymentType As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamePaymentAmount As String = "PaymentAmount"
	''' <summary>
	''' Money keeps four decimal places, so any further digits in the Decimal argument are not
	''' stored as given.
	''' </summary>
	Public Const FieldTypePaymentAmount As SqlDbType = SqlDbType.Money
	Public Const FieldNameDeliveryAcceptTimestamp As String = "DeliveryAcceptTimestamp"
	Public Const FieldTypeDeliveryAcceptTimestamp As SqlDbType = SqlDbType.DateTime
	Public Const FieldNameDeliverEmployeeID As String = "DeliverEmployeeID"
	Public Const FieldTypeDeliverEmployeeID As SqlDbType = SqlDbType.Int
	Public Const FieldNameDeliveredCartonCount As String = "DeliveredCartonCount"
	Public Const FieldTypeDeliveredCartonCount As SqlDbType = SqlDbType.Int
	Public Const FieldNameDeliveredHookCount As String = "DeliveredHookCount"
	Public Const FieldTypeDeliveredHookCount As SqlDbType = SqlDbType.Int
	Public Const FieldNameHooksUsed As String = "HooksUsed"
	Public Const FieldTypeHooksUsed As SqlDbType = SqlDbType.Int
	Public Const FieldNameHooksReturned As String = "HooksReturned"
	Public Const FieldTypeHooksReturned As SqlDbType = SqlDbType.Int
	Public Const FieldNameGpsLongitude As String = "GpsLongitude"
	''' <summary>
	''' The GPS parameters set no precision or scale, so the server converts each value to the
	''' column's own definition.
	''' </summary>
	Public Const FieldTypeGpsLongitude As SqlDbType = SqlDbType.Decimal
	Public Const FieldNameGpsLatitude As String = "GpsLatitude"
	Public Const FieldTypeGpsLatitude As SqlDbType = SqlDbType.Decimal
	Public Const FieldNameDeviceID As String = "DeviceID"
	Public Const FieldTypeDeviceID As SqlDbType = SqlDbType.Int

#End Region


	Friend Shared Function Insert( _
			ByVal intDeliveryID As Integer, _
			ByVal intOrderID As Integer, _
			ByVal strDeliveryAcceptPerson As String, _
			ByVal abytDeliveryAcceptSignature() As Byte, _
			ByVal strPaymentType As String, _
			ByVal decPaymentAmount As Decimal, _
			ByVal dtDeliveryAcceptTimestamp As Date, _
			ByVal intDeliverEmployeeID As Integer, _
			ByVal intDeliveredCartonCount As Integer, _
			ByVal intDeliveredHookCount As Integer, _
			ByVal intHooksUsed As Nullable(Of Integer), _
			ByVal intHooksReturned As Nullable(Of Integer), _
			ByVal decGpsLongitude As Nullable(Of Decimal), _
			ByVal decGpsLatitude As Nullable(Of Decimal), _
			ByVal intDeviceID As Nullable(Of Integer) _
			) As Integer
		' Opening the connection, inserting and reading the key all sit in one Try, so connection
		' failures, timeouts and SQL errors all reach the wrapping catch below.
		Try
			' DeliveryEventID is left out because the server fills it. The column list and the
			' VALUES list must stay in the same order, and each @name here needs a matching
			' Parameters.Add below.
			Const strSql As String = "INSERT INTO [DeliveryEvent] ([DeliveryID], " & _
				"[OrderID], " & _
				"[DeliveryAcceptPerson], " & _
				"[DeliveryAcceptSignature], " & _
				"[PaymentType], " & _
				"[PaymentAmount], " & _
				"[DeliveryAcceptTimestamp], " & _
				"[DeliverEmployeeID], " & _
				"[DeliveredCartonCount], " & _
				"[DeliveredHookCount], " & _
				"[HooksUsed], " & _
				"[HooksReturned], " & _
				"[GpsLongitude], " & _
				"[GpsLatitude], " & _
				"[DeviceID]" & _
				") VALUES (@DeliveryID, " & _
				"@OrderID, " & _
				"@DeliveryAcceptPerson, " & _
				"@DeliveryAcceptSignature, " & _
				"@PaymentType, " & _
				"@PaymentAmount, " & _
				"@DeliveryAcceptTimestamp, " & _
				"@DeliverEmployeeID, " & _
				"@DeliveredCartonCount, " & _
				"@DeliveredHookCount, " & _
				"@HooksUsed, " & _
				"@HooksReturned, " & _
				"@GpsLongitude, " & _
				"@GpsLatitude, " & _
				"@DeviceID" & _
				")"

			' Each call creates and disposes its own connection, so the insert and the identity
			' read share one session that ends with the call.
			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				'Insert the record and get the auto number if this is an Autokey table.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					' Each command waits at most fifteen seconds, against the SqlCommand default
					' of thirty. A timeout raises an exception that the catch below wraps.
					scCommand.CommandTimeout = 15
					' Non-nullable arguments are bound as given, without any check for Nothing.
					scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
					scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
					' No size is set on the VarChar parameter, so its length follows the string
					' that is passed.
					scCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = strDeliveryAcceptPerson
					scCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = abytDeliveryAcceptSignature
					scCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = strPaymentType
					scCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = decPaymentAmount
					scCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = dtDeliveryAcceptTimestamp
					scCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = intDeliverEmployeeID
					scCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = intDeliveredCartonCount
					scCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = intDeliveredHookCount
					' An empty Nullable is stored as SQL NULL through DBNull.Value, and a value
					' such as 3 is boxed and stored as 3. The next four nullable arguments follow
					' the same pattern.
					If intHooksUsed Is Nothing Then
						scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = intHooksUsed
					End If
					If intHooksReturned Is Nothing Then
						scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = intHooksReturned
					End If
					If decGpsLongitude Is Nothing Then
						scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = decGpsLongitude
					End If
					If decGpsLatitude Is Nothing Then
						scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = decGpsLatitude
					End If
					If intDeviceID Is Nothing Then
						scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
					End If

					' The insert must finish before the identity query runs, because @@Identity
					' reports the last identity value created in this session.
					scCommand.ExecuteNonQuery()
				End Using
				' The identity query reuses the same open connection because @@Identity is scoped
				' to the session. A new connection would not see the value just created.
				Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 15
					Insert = CInt(scCommand.ExecuteScalar)
				End Using
				scConnection.Close()
			End Using

		Catch thrdException As System.Threading.ThreadAbortException
			' A ThreadAbortException is rethrown unchanged so the general catch below cannot hide
			' a thread abort inside an ApplicationException.
			Throw
		Catch excError As Exception
			' Any other failure is wrapped with the table name and the original message. The
			' original exception becomes InnerException, so callers can still reach the
			' SqlException details.
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Insert: Error inserting record to table ""DeliveryEvent"": " & excError.Message, excError)
		End Try
	End Function


	''' <summary>
	''' Inserts one row with a DeliveryEventID supplied by the caller instead of a server-generated
	''' one, so nothing is returned. Nullable arguments become SQL NULL in the same way as in the
	''' auto-key Insert above.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal intDeliveryEventID As Integer, _
			ByVal intDeliveryID As Integer, _
			ByVal intOrderID As Integer, _
			ByVal strDeliveryAcceptPerson As String, _
			ByVal abytDeliveryAcceptSignature() As Byte, _
			ByVal strPaymentType As String, _
			ByVal decPaymentAmount As Decimal, _
			ByVal dtDeliveryAcceptTimestamp As Date, _
			ByVal intDeliverEmployeeID As Integer, _
			ByVal intDeliveredCartonCount As Integer, _
			ByVal intDeliveredHookCount As Integer, _
			ByVal intHooksUsed As Nullable(Of Integer), _
			ByVal intHooksReturned As Nullable(Of Integer), _
			ByVal decGpsLongitude As Nullable(Of Decimal), _
			ByVal decGpsLatitude As Nullable(Of Decimal), _
			ByVal intDeviceID As Nullable(Of Integer) _
			)
		Try
			' IDENTITY_INSERT must be ON before an explicit DeliveryEventID can be inserted, and
			' SQL Server allows it ON for only one table per session at a time. The batch
			' therefore turns it OFF again at the end. All three statements are in one command, so
			' they share the session and run in order.
			Const strSql As String = "SET IDENTITY_INSERT [DeliveryEvent] ON; INSERT INTO [DeliveryEvent] ([DeliveryEventID], " & _
				"[DeliveryID], " & _
				"[OrderID], " & _
				"[DeliveryAcceptPerson], " & _
				"[DeliveryAcceptSignature], " & _
				"[PaymentType], " & _
				"[PaymentAmount], " & _
				"[DeliveryAcceptTimestamp], " & _
				"[DeliverEmployeeID], " & _
				"[DeliveredCartonCount], " & _
				"[DeliveredHookCount], " & _
				"[HooksUsed], " & _
				"[HooksReturned], " & _
				"[GpsLongitude], " & _
				"[GpsLatitude], " & _
				"[DeviceID]" & _
				") VALUES (@DeliveryEventID, " & _
				"@DeliveryID, " & _
				"@OrderID, " & _
				"@DeliveryAcceptPerson, " & _
				"@DeliveryAcceptSignature, " & _
				"@PaymentType, " & _
				"@PaymentAmount, " & _
				"@DeliveryAcceptTimestamp, " & _
				"@DeliverEmployeeID, " & _
				"@DeliveredCartonCount, " & _
				"@DeliveredHookCount, " & _
				"@HooksUsed, " & _
				"@HooksReturned, " & _
				"@GpsLongitude, " & _
				"@GpsLatitude, " & _
				"@DeviceID" & _
				"); SET IDENTITY_INSERT [DeliveryEvent] OFF"

			' The connection exists only for this call, so the IDENTITY_INSERT setting does not
			' reach any other session.
			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				'Insert the record
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					' The explicit key is bound to @DeliveryEventID, the first entry in the VALUES
					' list.
					scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = intDeliveryEventID
					scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
					scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
					scCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = strDeliveryAcceptPerson
					scCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = abytDeliveryAcceptSignature
					scCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = strPaymentType
					scCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = decPaymentAmount
					scCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = dtDeliveryAcceptTimestamp
					scCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = intDeliverEmployeeID
					scCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = intDeliveredCartonCount
					scCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = intDeliveredHookCount
					If intHooksUsed Is Nothing Then
						scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = intHooksUsed
					End If
					If intHooksReturned Is Nothing Then
						scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = intHooksReturned
					End If
					If decGpsLongitude Is Nothing Then
						scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = decGpsLongitude
					End If
					If decGpsLatitude Is Nothing Then
						scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = decGpsLatitude
					End If
					If intDeviceID Is Nothing Then
						scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
					End If

					' No identity read follows, because the caller already knows the key.
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch thrdException As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Insert: Error inserting record to table ""DeliveryEvent"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Inserts the values held in drRow and writes the server-generated DeliveryEventID back into
	''' that same row, so the caller finds the new key on the object it passed in. Values are read
	''' by column name and bound as they are. A DBNull in the row is therefore stored as NULL
	''' without the Nothing checks that the typed overloads use.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrDeliveryEvent)
		Try
			Const strSql As String = "INSERT INTO [DeliveryEvent] ([DeliveryID], " & _
				"[OrderID], " & _
				"[DeliveryAcceptPerson], " & _
				"[DeliveryAcceptSignature], " & _
				"[PaymentType], " & _
				"[PaymentAmount], " & _
				"[DeliveryAcceptTimestamp], " & _
				"[DeliverEmployeeID], " & _
				"[DeliveredCartonCount], " & _
				"[DeliveredHookCount], " & _
				"[HooksUsed], " & _
				"[HooksReturned], " & _
				"[GpsLongitude], " & _
				"[GpsLatitude], " & _
				"[DeviceID]" & _
				") VALUES (@DeliveryID, " & _
				"@OrderID, " & _
				"@DeliveryAcceptPerson, " & _
				"@DeliveryAcceptSignature, " & _
				"@PaymentType, " & _
				"@PaymentAmount, " & _
				"@DeliveryAcceptTimestamp, " & _
				"@DeliverEmployeeID, " & _
				"@DeliveredCartonCount, " & _
				"@DeliveredHookCount, " & _
				"@HooksUsed, " & _
				"@HooksReturned, " & _
				"@GpsLongitude, " & _
				"@GpsLatitude, " & _
				"@DeviceID" & _
				")"

			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				'Insert the record and get the auto number if this is an Autokey table.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					' Each lookup uses a FieldName constant, so renaming a constant or a column
					' changes which row value is bound here.
					scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
					scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
					scCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = drRow(FieldNameDeliveryAcceptPerson)
					scCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = drRow(FieldNameDeliveryAcceptSignature)
					scCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = drRow(FieldNamePaymentType)
					scCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = drRow(FieldNamePaymentAmount)
					scCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryAcceptTimestamp)
					scCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = drRow(FieldNameDeliverEmployeeID)
					scCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = drRow(FieldNameDeliveredCartonCount)
					scCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = drRow(FieldNameDeliveredHookCount)
					' Nullable columns are bound straight from the row. The row itself must hold
					' DBNull for a missing value.
					scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = drRow(FieldNameHooksUsed)
					scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = drRow(FieldNameHooksReturned)
					scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = drRow(FieldNameGpsLongitude)
					scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = drRow(FieldNameGpsLatitude)
					scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)

					scCommand.ExecuteNonQuery()
				End Using
				' The identity read uses the same connection right after the insert, for the
				' session reason given in the first Insert.
				Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 15
					' The result is stored without CInt, so the row receives the Decimal that
					' @@Identity returns. Any conversion then depends on how the row handles that
					' column.
					drRow(FieldNameDeliveryEventID) = scCommand.ExecuteScalar
				End Using
				scConnection.Close()
			End Using

		Catch thrdException As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.InsertAutoKeys: Error inserting record to table ""DeliveryEvent"": " & excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Inserts drRow as it stands, including its DeliveryEventID, using the same IDENTITY_INSERT
	''' batch as the explicit-key Insert. The row is not modified.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrDeliveryEvent)

		Try
			Const strSql As String = "SET IDENTITY_INSERT [DeliveryEvent] ON; INSERT INTO [DeliveryEvent] ([DeliveryEventID], " & _
				"[DeliveryID], " & _
				"[OrderID], " & _
				"[DeliveryAcceptPerson], " & _
				"[DeliveryAcceptSignature], " & _
				"[PaymentType], " & _
				"[PaymentAmount], " & _
				"[DeliveryAcceptTimestamp], " & _
				"[DeliverEmployeeID], " & _
				"[DeliveredCartonCount], " & _
				"[DeliveredHookCount], " & _
				"[HooksUsed], " & _
				"[HooksReturned], " & _
				"[GpsLongitude], " & _
				"[GpsLatitude], " & _
				"[DeviceID]" & _
				") VALUES (@DeliveryEventID, " & _
				"@DeliveryID, " & _
				"@OrderID, " & _
				"@DeliveryAcceptPerson, " & _
				"@DeliveryAcceptSignature, " & _
				"@PaymentType, " & _
				"@PaymentAmount, " & _
				"@DeliveryAcceptTimestamp, " & _
				"@DeliverEmployeeID, " & _
				"@DeliveredCartonCount, " & _
				"@DeliveredHookCount, " & _
				"@HooksUsed, " & _
				"@HooksReturned, " & _
				"@GpsLongitude, " & _
				"@GpsLatitude, " & _
				"@DeviceID" & _
				"); SET IDENTITY_INSERT [DeliveryEvent] OFF"

			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				'Insert the record
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					' The key is taken from the row, so the caller must set DeliveryEventID before
					' calling.
					scCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = drRow(FieldNameDeliveryEventID)
					scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
					scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
					scCommand.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = drRow(FieldNameDeliveryAcceptPerson)
					scCommand.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = drRow(FieldNameDeliveryAcceptSignature)
					scCommand.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = drRow(FieldNamePaymentType)
					scCommand.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = drRow(FieldNamePaymentAmount)
					scCommand.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = drRow(FieldNameDeliveryAcceptTimestamp)
					scCommand.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = drRow(FieldNameDeliverEmployeeID)
					scCommand.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = drRow(FieldNameDeliveredCartonCount)
					scCommand.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = drRow(FieldNameDeliveredHookCount)
					scCommand.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = drRow(FieldNameHooksUsed)
					scCommand.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = drRow(FieldNameHooksReturned)
					scCommand.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = drRow(FieldNameGpsLongitude)
					scCommand.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = drRow(FieldNameGpsLatitude)
					scCommand.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(FieldNameDeviceID)

					' Because the batch switches IDENTITY_INSERT on and off inside one command on
					' a private connection, the setting cannot leak into later work.
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch thrdException As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Insert: Error inserting record to table ""DeliveryEvent"": " & excError.Message, excError)
		End Try
	End Sub


	''' <summary>
	''' Performs the same auto-key insert as the first Insert, but on a connection the caller owns.
	''' The connection must already be open, and it is neither opened, closed nor disposed here, so
	''' several commands can share one session. The new DeliveryEventID is returned as in the first
	''' overload.
	''' </summary>
	Friend Shared Function Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal intDeliveryID As Integer, _
			ByVal intOrderID As Integer, _
			ByVal strDeliveryAcceptPerson As String, _
			ByVal abytDeliveryAcceptSignature() As Byte, _
			ByVal strPaymentType As String, _
			ByVal decPaymentAmount As Decimal, _
			ByVal dtDeliveryAcceptTimestamp As Date, _
			ByVal intDeliverEmployeeID As Integer, _
			ByVal intDeliveredCartonCount As Integer, _
			ByVal intDeliveredHookCount As Integer, _
			ByVal intHooksUsed As Nullable(Of Integer), _
			ByVal intHooksReturned As Nullable(Of Integer), _
			ByVal decGpsLongitude As Nullable(Of Decimal), _
			ByVal decGpsLatitude As Nullable(Of Decimal), _
			ByVal intDeviceID As Nullable(Of Integer) _
			) As Integer
		Try
			Const strSql As String = "INSERT INTO [DeliveryEvent] ([DeliveryID], " & _
				"[OrderID], " & _
				"[DeliveryAcceptPerson], " & _
				"[DeliveryAcceptSignature], " & _
				"[PaymentType], " & _
				"[PaymentAmount], " & _
				"[DeliveryAcceptTimestamp], " & _
				"[DeliverEmployeeID], " & _
				"[DeliveredCartonCount], " & _
				"[DeliveredHookCount], " & _
				"[HooksUsed], " & _
				"[HooksReturned], " & _
				"[GpsLongitude], " & _
				"[GpsLatitude], " & _
				"[DeviceID]" & _
				") VALUES (@DeliveryID, " & _
				"@OrderID, " & _
				"@DeliveryAcceptPerson, " & _
				"@DeliveryAcceptSignature, " & _
				"@PaymentType, " & _
				"@PaymentAmount, " & _
				"@DeliveryAcceptTimestamp, " & _
				"@DeliverEmployeeID, " & _
				"@DeliveredCartonCount, " & _
				"@DeliveredHookCount, " & _
				"@HooksUsed, " & _
				"@HooksReturned, " & _
				"@GpsLongitude, " & _
				"@GpsLatitude, " & _
				"@DeviceID" & _
				")"

			'Insert the record and get the auto number if this is an Autokey table.
			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
				' The fifteen-second limit applies to this command only and leaves the caller's
				' connection settings untouched.
				cmdDb.CommandTimeout = 15
				cmdDb.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
				cmdDb.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
				cmdDb.Parameters.Add("@DeliveryAcceptPerson", SqlDbType.VarChar).Value = strDeliveryAcceptPerson
				cmdDb.Parameters.Add("@DeliveryAcceptSignature", SqlDbType.Image).Value = abytDeliveryAcceptSignature
				cmdDb.Parameters.Add("@PaymentType", SqlDbType.VarChar).Value = strPaymentType
				cmdDb.Parameters.Add("@PaymentAmount", SqlDbType.Money).Value = decPaymentAmount
				cmdDb.Parameters.Add("@DeliveryAcceptTimestamp", SqlDbType.DateTime).Value = dtDeliveryAcceptTimestamp
				cmdDb.Parameters.Add("@DeliverEmployeeID", SqlDbType.Int).Value = intDeliverEmployeeID
				cmdDb.Parameters.Add("@DeliveredCartonCount", SqlDbType.Int).Value = intDeliveredCartonCount
				cmdDb.Parameters.Add("@DeliveredHookCount", SqlDbType.Int).Value = intDeliveredHookCount
				' An empty Nullable becomes SQL NULL here as well, through the same DBNull.Value
				' pattern.
				If intHooksUsed Is Nothing Then
					cmdDb.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@HooksUsed", SqlDbType.Int).Value = intHooksUsed
				End If
				If intHooksReturned Is Nothing Then
					cmdDb.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@HooksReturned", SqlDbType.Int).Value = intHooksReturned
				End If
				If decGpsLongitude Is Nothing Then
					cmdDb.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@GpsLongitude", SqlDbType.Decimal).Value = decGpsLongitude
				End If
				If decGpsLatitude Is Nothing Then
					cmdDb.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@GpsLatitude", SqlDbType.Decimal).Value = decGpsLatitude
				End If
				If intDeviceID Is Nothing Then
					cmdDb.Parameters.Add("@DeviceID", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID
				End If

				' The identity query must follow this insert with no other command in between on
				' scConnection. Otherwise @@Identity could report a value created by that other
				' command.
				cmdDb.ExecuteNonQuery()
			End Using
			' The identity query reuses the caller's connection, because a different connection
			' would be a different session and would not see this insert's identity value.
			Using cmdDb As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				cmdDb.CommandTimeout = 15
				Insert = CInt(cmdDb.ExecuteScalar)
			End Using

		Catch thrdException As System.Threading.ThreadAbortException
			' Thread aborts pass through unchanged, as in the other routines.
			Throw
		Catch excError As Exception
			' Errors are wrapped as in the other overloads. The caller's connection stays open
			' after a failure, and the caller decides what to do with it.
			Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Insert: Error inserting record to table ""DeliveryEvent"": " & excError.Message, excError)
		End Try
	End Function

End Class

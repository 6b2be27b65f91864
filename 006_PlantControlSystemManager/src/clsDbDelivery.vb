' Writes single rows into the SQL Server table [Delivery] through parameterised INSERT statements,
' using three families of overloads. One family opens and closes its own connection from
' modGlobals.Connection.PcsConnectionString, one runs on a connection the caller has already
' opened, and one also enlists in the caller's SqlTransaction. Auto-key methods let the database
' assign fldDeliveryID and read it back with SELECT @@Identity on the same connection, while
' manual-key methods write a caller-chosen fldDeliveryID. Values come either as typed arguments or
' from a clsDrDelivery row read through the FieldName constants, and any failure other than
' ThreadAbortException surfaces as an ApplicationException wrapping the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDelivery

	''' <summary>
	''' Each FieldName/FieldType pair names a [Delivery] column and its SqlDbType. The row-based
	''' methods use the FieldName constants as keys when reading from and writing to a
	''' clsDrDelivery, so they must match that row's column names exactly.
	''' </summary>
	Public Const FieldNamefldDeliveryID As String = "fldDeliveryID"
	''' <summary>
	''' BigInt maps to Int64, which is why the ID and customer arguments are Int64 and why the
	''' identity read back is converted to Long.
	''' </summary>
	Public Const FieldTypefldDeliveryID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNamefldDeliveryTruckRegNo As String = "fldDeliveryTruckRegNo"
	Public Const FieldTypefldDeliveryTruckRegNo As SqlDbType = SqlDbType.VarChar

	Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
	''' <summary>
	''' SmallInt holds -32768 to 32767, the same range as the Int16 operator-code argument, so the
	''' typed overloads cannot pass an out-of-range operator code.
	''' </summary>
	Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt

	Public Const FieldNamefldCustomerID As String = "fldCustomerID"
	Public Const FieldTypefldCustomerID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNamefldDeliveryNote As String = "fldDeliveryNote"
	''' <summary>
	''' The VarChar parameters are added without a size, so SqlClient sizes them from the value
	''' passed and the length check against the column is left to the server.
	''' </summary>
	Public Const FieldTypefldDeliveryNote As SqlDbType = SqlDbType.VarChar

	Public Const FieldNamefldDeliveryDespatchDate As String = "fldDeliveryDespatchDate"
	''' <summary>
	''' SqlDbType.DateTime limits despatch dates to the SQL Server datetime range, so
	''' DateTime.MinValue or an unset DateTime raises an overflow error before the insert runs.
	''' </summary>
	Public Const FieldTypefldDeliveryDespatchDate As SqlDbType = SqlDbType.DateTime

	'******************************************************************
	'To insert record in table Delivery without Transaction Control
	'******************************************************************

	Friend Shared Function Insert( _
		ByVal strfldDeliveryTruckRegNo As String, _
		ByVal shtfldOperatorCode As Int16, _
		ByVal lngfldCustomerID As Int64, _
		ByVal strfldDeliveryNote As String, _
		ByVal dtfldDeliveryDespatchDate As DateTime) _
		As Long
		' fldDeliveryID is left out so the database assigns it. SqlClient matches parameters by
		' name, so the order of the Parameters.Add calls below does not have to follow this column
		' list.
		Const strCommandText As String = "INSERT INTO [Delivery] ([fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate]) " & _
			"VALUES (@fldDeliveryTruckRegNo, @fldOperatorCode, @fldCustomerID, @fldDeliveryNote, @fldDeliveryDespatchDate)"

		' Every path that fails to assign this throws, so the Return at the end is reached only
		' with the value read from @@Identity.
		Dim lngIdentity As Long

		Try
			' A new connection is opened for each call and disposed at End Using, so each call is
			' its own autocommitted session. For the same reason, the identity has to be read
			' before this block ends.
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strCommandText, scConnection)
					' The timeout is thirty seconds per command, and the identity query sets its
					' own, so one call can wait up to 30 s on each of its two commands.
					scCommand.CommandTimeout = 30

					' A parameter whose Value is Nothing is treated by SqlClient as not supplied
					' and the command fails, so Nothing is swapped for DBNull.Value to store SQL
					' NULL. An empty string is not Nothing and is stored as an empty value.
					If strfldDeliveryTruckRegNo Is Nothing Then
						scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = strfldDeliveryTruckRegNo
					End If
					' Value types cannot be Nothing, so the typed overloads always send real
					' values for operator code, customer ID and despatch date, and never NULL.
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
					scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
					If strfldDeliveryNote Is Nothing Then
						scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = strfldDeliveryNote
					End If
					scCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = dtfldDeliveryDespatchDate
					' The rows-affected count is ignored. A constraint or foreign-key violation
					' raises a SqlException, which the Catch below wraps.
					scCommand.ExecuteNonQuery()
				End Using

				' @@Identity is scoped to the session, so this separate command must run on the
				' same open connection straight after the INSERT. Another identity insert on this
				' connection in between would change the value it returns.
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30
					' SQL Server returns @@IDENTITY as numeric(38,0), which arrives as Decimal, so
					' CType converts it to Long. For example, a new key of 1042 arrives as 1042D
					' and is returned as 1042L.
					lngIdentity = CType(scCommand.ExecuteScalar(), Long)
				End Using

				' On an exception this line is skipped, but End Using still disposes and closes
				' the connection.
				scConnection.Close()
			End Using
		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			' Any other error, including connection, timeout and cast failures, is wrapped so the
			' message names the method and table. InnerException keeps the original exception for
			' inspection.
			Throw New ApplicationException("clsDbDelivery.Insert: Error inserting record to table ""Delivery"": " & exError.Message, exError)
		End Try

		Return lngIdentity
	End Function

	''' <summary>
	''' In this manual-key overload the caller supplies fldDeliveryID and nothing is returned.
	''' </summary>
	Friend Shared Sub Insert( _
		ByVal lngfldDeliveryID As Int64, _
		ByVal strfldDeliveryTruckRegNo As String, _
		ByVal shtfldOperatorCode As Int16, _
		ByVal lngfldCustomerID As Int64, _
		ByVal strfldDeliveryNote As String, _
		ByVal dtfldDeliveryDespatchDate As DateTime)
		' IDENTITY_INSERT is a per-session setting, so it is switched on and off inside the same
		' batch as the INSERT on this method's own session. Explicit values go into an identity
		' column only while it is ON, and only one table per session can have it ON at a time.
		Const strCommandText As String = "SET IDENTITY_INSERT [Delivery] ON; INSERT INTO [Delivery] ([fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate]) " & _
			"VALUES (@fldDeliveryID, @fldDeliveryTruckRegNo, @fldOperatorCode, @fldCustomerID, @fldDeliveryNote, @fldDeliveryDespatchDate); SET IDENTITY_INSERT [Delivery] OFF"

		Try
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strCommandText, scConnection)
					scCommand.CommandTimeout = 30

					' The given ID is written as-is. If it is above the current identity value,
					' SQL Server moves the seed forward: with an increment of 1, inserting 5000
					' after 1042 makes the next auto key 5001.
					scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
					If strfldDeliveryTruckRegNo Is Nothing Then
						scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = strfldDeliveryTruckRegNo
					End If
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
					scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
					If strfldDeliveryNote Is Nothing Then
						scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = strfldDeliveryNote
					End If
					scCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = dtfldDeliveryDespatchDate
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbDelivery.Insert: Error inserting record to table ""Delivery"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' This row-based auto-key insert reads the five non-key values from drRow by column name. It
	''' then writes the generated key back into drRow's fldDeliveryID, updating the caller's row
	''' object in place.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrDelivery)
		Const strCommandText As String = "INSERT INTO [Delivery] ([fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate]) " & _
			"VALUES (@fldDeliveryTruckRegNo, @fldOperatorCode, @fldCustomerID, @fldDeliveryNote, @fldDeliveryDespatchDate)"

		Try
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strCommandText, scConnection)
					scCommand.CommandTimeout = 30

					' Whatever drRow returns for each name is passed through unchanged, without
					' the Nothing checks of the typed overloads. A DBNull held in the row
					' therefore becomes SQL NULL, and a value of the wrong type fails when the
					' command executes.
					scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryTruckRegNo)
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
					scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
					scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryNote)
					scCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDespatchDate)
					scCommand.ExecuteNonQuery()
				End Using

				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30
					' The raw ExecuteScalar result, a Decimal from numeric(38,0), is stored
					' without conversion, so the row receives the Decimal form of the new key.
					drRow(FieldNamefldDeliveryID) = scCommand.ExecuteScalar()
				End Using

				scConnection.Close()
			End Using
		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbDelivery.InsertAutoKeys: Error inserting record to table ""Delivery"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' This row-based manual-key insert takes the key from drRow's fldDeliveryID instead of
	''' generating one, using the same IDENTITY_INSERT batch as the typed manual overload.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrDelivery)
		Const strCommandText As String = "SET IDENTITY_INSERT [Delivery] ON; INSERT INTO [Delivery] ([fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate]) " & _
			"VALUES (@fldDeliveryID, @fldDeliveryTruckRegNo, @fldOperatorCode, @fldCustomerID, @fldDeliveryNote, @fldDeliveryDespatchDate); SET IDENTITY_INSERT [Delivery] OFF"

		Try
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strCommandText, scConnection)
					scCommand.CommandTimeout = 30

					scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = drRow(FieldNamefldDeliveryID)
					scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryTruckRegNo)
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
					scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
					scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryNote)
					scCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDespatchDate)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbDelivery.Insert: Error inserting record to table ""Delivery"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' scConnection must already be open. This overload neither opens nor closes it, so the caller
	''' owns its lifetime and can run several inserts in one session.
	''' </summary>
	Friend Shared Function Insert( _
		ByVal scConnection As SqlConnection, _
		ByVal strfldDeliveryTruckRegNo As String, _
		ByVal shtfldOperatorCode As Int16, _
		ByVal lngfldCustomerID As Int64, _
		ByVal strfldDeliveryNote As String, _
		ByVal dtfldDeliveryDespatchDate As DateTime) _
		As Long
		Const strCommandText As String = "INSERT INTO [Delivery] ([fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate]) " & _
			"VALUES (@fldDeliveryTruckRegNo, @fldOperatorCode, @fldCustomerID, @fldDeliveryNote, @fldDeliveryDespatchDate)"

		Dim lngIdentity As Long

		Try
			' No transaction is attached, so SqlClient throws InvalidOperationException if
			' scConnection has a pending SqlTransaction. In that case the transaction overloads
			' must be used.
			Using scCommand As New SqlCommand(strCommandText, scConnection)
				scCommand.CommandTimeout = 30

				If strfldDeliveryTruckRegNo Is Nothing Then
					scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = strfldDeliveryTruckRegNo
				End If
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
				If strfldDeliveryNote Is Nothing Then
					scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = strfldDeliveryNote
				End If
				scCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = dtfldDeliveryDespatchDate
				scCommand.ExecuteNonQuery()
			End Using

			' The session belongs to the caller, so any identity-generating insert between the
			' INSERT above and this query would change @@Identity. Here the two run back to back.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				lngIdentity = CType(scCommand.ExecuteScalar(), Long)
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbDelivery.Insert: Error inserting record to table ""Delivery"": " & exError.Message, exError)
		End Try

		Return lngIdentity
	End Function

	Friend Shared Sub Insert( _
		ByVal scConnection As SqlConnection, _
		ByVal lngfldDeliveryID As Int64, _
		ByVal strfldDeliveryTruckRegNo As String, _
		ByVal shtfldOperatorCode As Int16, _
		ByVal lngfldCustomerID As Int64, _
		ByVal strfldDeliveryNote As String, _
		ByVal dtfldDeliveryDespatchDate As DateTime)
		' Unlike the self-connecting manual overload, this batch sends no SET IDENTITY_INSERT. If
		' fldDeliveryID is an identity column, the caller must already have set IDENTITY_INSERT
		' [Delivery] ON on scConnection, or the insert fails.
		Const strCommandText As String = "INSERT INTO [Delivery] ([fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate]) " & _
			"VALUES (@fldDeliveryID, @fldDeliveryTruckRegNo, @fldOperatorCode, @fldCustomerID, @fldDeliveryNote, @fldDeliveryDespatchDate)"

		Try
			Using scCommand As New SqlCommand(strCommandText, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
				If strfldDeliveryTruckRegNo Is Nothing Then
					scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = strfldDeliveryTruckRegNo
				End If
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
				If strfldDeliveryNote Is Nothing Then
					scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = strfldDeliveryNote
				End If
				scCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = dtfldDeliveryDespatchDate
				scCommand.ExecuteNonQuery()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbDelivery.Insert: Error inserting record to table ""Delivery"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' This works like the self-connecting InsertAutoKeys but on the caller's open connection,
	''' which stays open afterwards. drRow gets the new key only if both commands succeed.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrDelivery)
		Const strCommandText As String = "INSERT INTO [Delivery] ([fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate]) " & _
			"VALUES (@fldDeliveryTruckRegNo, @fldOperatorCode, @fldCustomerID, @fldDeliveryNote, @fldDeliveryDespatchDate)"

		Try
			Using scCommand As New SqlCommand(strCommandText, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryTruckRegNo)
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
				scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
				scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryNote)
				scCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDespatchDate)
				scCommand.ExecuteNonQuery()
			End Using

			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				drRow(FieldNamefldDeliveryID) = scCommand.ExecuteScalar()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbDelivery.InsertAutoKeys: Error inserting record to table ""Delivery"": " & exError.Message, exError)
		End Try
	End Sub

	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrDelivery)
		' As in the typed caller-connection manual overload, no IDENTITY_INSERT switch is sent, so
		' the caller must have enabled it on this session if the key column is an identity.
		Const strCommandText As String = "INSERT INTO [Delivery] ([fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate]) " & _
			"VALUES (@fldDeliveryID, @fldDeliveryTruckRegNo, @fldOperatorCode, @fldCustomerID, @fldDeliveryNote, @fldDeliveryDespatchDate)"

		Try
			Using scCommand As New SqlCommand(strCommandText, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = drRow(FieldNamefldDeliveryID)
				scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryTruckRegNo)
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
				scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
				scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryNote)
				scCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDespatchDate)
				scCommand.ExecuteNonQuery()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbDelivery.Insert: Error inserting record to table ""Delivery"": " & exError.Message, exError)
		End Try
	End Sub

	'****************************************************************
	'To insert record in table Delivery with Transaction Control
	'****************************************************************

	Friend Shared Function Insert( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal strfldDeliveryTruckRegNo As String, _
		ByVal shtfldOperatorCode As Int16, _
		ByVal lngfldCustomerID As Int64, _
		ByVal strfldDeliveryNote As String, _
		ByVal dtfldDeliveryDespatchDate As DateTime) _
		As Long
		' Both commands are built with stTransaction, which SqlClient requires for every command
		' on a connection that has a pending local transaction. The row persists only when the
		' caller commits; a rollback removes it, but the identity value already handed out stays
		' consumed.
		Const strCommandText As String = "INSERT INTO [Delivery] ([fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate]) " & _
			"VALUES (@fldDeliveryTruckRegNo, @fldOperatorCode, @fldCustomerID, @fldDeliveryNote, @fldDeliveryDespatchDate)"

		Dim lngIdentity As Long

		Try
			Using scCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				If strfldDeliveryTruckRegNo Is Nothing Then
					scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = strfldDeliveryTruckRegNo
				End If
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
				If strfldDeliveryNote Is Nothing Then
					scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = strfldDeliveryNote
				End If
				scCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = dtfldDeliveryDespatchDate
				scCommand.ExecuteNonQuery()
			End Using

			' The identity query must carry the transaction too. It returns the new key before
			' commit because the insert is visible within its own session.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				lngIdentity = CType(scCommand.ExecuteScalar(), Long)
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbDelivery.Insert: Error inserting record to table ""Delivery"": " & exError.Message, exError)
		End Try

		Return lngIdentity
	End Function

	Friend Shared Sub Insert( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal lngfldDeliveryID As Int64, _
		ByVal strfldDeliveryTruckRegNo As String, _
		ByVal shtfldOperatorCode As Int16, _
		ByVal lngfldCustomerID As Int64, _
		ByVal strfldDeliveryNote As String, _
		ByVal dtfldDeliveryDespatchDate As DateTime)
		' No IDENTITY_INSERT switch is sent here either. If the key column is an identity, an
		' explicit ID needs that setting ON for [Delivery] in the caller's session.
		Const strCommandText As String = "INSERT INTO [Delivery] ([fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate]) " & _
			"VALUES (@fldDeliveryID, @fldDeliveryTruckRegNo, @fldOperatorCode, @fldCustomerID, @fldDeliveryNote, @fldDeliveryDespatchDate)"

		Try
			Using scCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
				If strfldDeliveryTruckRegNo Is Nothing Then
					scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = strfldDeliveryTruckRegNo
				End If
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
				If strfldDeliveryNote Is Nothing Then
					scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = strfldDeliveryNote
				End If
				scCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = dtfldDeliveryDespatchDate
				' This method never commits or rolls back itself, so after a failure the
				' transaction is left for the caller to roll back.
				scCommand.ExecuteNonQuery()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbDelivery.Insert: Error inserting record to table ""Delivery"": " & exError.Message, exError)
		End Try
	End Sub

End Class

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbEmployee

    ''' <summary>
    ''' Each column of the Employee table has a name constant and a type constant. InsertAutoKeys
    ''' and InsertManualKeys look up row values through the name constants. The type constants hold
    ''' the same SqlDbType values that every method here passes to Parameters.Add for those columns.
    ''' </summary>
    Public Const FieldNameEmployeeID As String = "EmployeeID"
	Public Const FieldTypeEmployeeID As SqlDbType = SqlDbType.Int
	Public Const FieldNameEmployeeFirstName As String = "EmployeeFirstName"
	Public Const FieldTypeEmployeeFirstName As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameEmployeeLastName As String = "EmployeeLastName"
	Public Const FieldTypeEmployeeLastName As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameEmployeePhone As String = "EmployeePhone"
	Public Const FieldTypeEmployeePhone As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameEmployeePositionID As String = "EmployeePositionID"
	Public Const FieldTypeEmployeePositionID As SqlDbType = SqlDbType.Int
	Public Const FieldNameEmployeeNote As String = "EmployeeNote"
	Public Const FieldTypeEmployeeNote As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameEmployeeInactive As String = "EmployeeInactive"
	Public Const FieldTypeEmployeeInactive As SqlDbType = SqlDbType.Bit
	Public Const FieldNameEmployeeDomainUser As String = "EmployeeDomainUser"
	Public Const FieldTypeEmployeeDomainUser As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameEmployeeMaster As String = "EmployeeMaster"
	Public Const FieldTypeEmployeeMaster As SqlDbType = SqlDbType.Bit
	Public Const FieldNameSecurityLevelID As String = "SecurityLevelID"
	Public Const FieldTypeSecurityLevelID As SqlDbType = SqlDbType.Int
	''' <summary>
	''' The password hash and salt are binary columns typed Image. The plain password column further
	''' down is NVarChar, unlike the VarChar text columns.
	''' </summary>
	Public Const FieldNameEmployeePasswordHash As String = "EmployeePasswordHash"
	Public Const FieldTypeEmployeePasswordHash As SqlDbType = SqlDbType.Image
	Public Const FieldNameEmployeePasswordSalt As String = "EmployeePasswordSalt"
	Public Const FieldTypeEmployeePasswordSalt As SqlDbType = SqlDbType.Image
	Public Const FieldNameEmployeeCode As String = "EmployeeCode"
	Public Const FieldTypeEmployeeCode As SqlDbType = SqlDbType.Int
	Public Const FieldNameEmployeePassword As String = "EmployeePassword"
	Public Const FieldTypeEmployeePassword As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' This overload inserts one Employee row without an EmployeeID, so the server generates the
    ''' key, and it returns that new key as an Integer. It opens and closes its own connection. The
    ''' nullable and reference parameters from strEmployeeDomainUser onward are written as SQL NULL
    ''' when they have no value. Any failure except a thread abort reaches the caller as an
    ''' ApplicationException.
    ''' </summary>
    Friend Overloads Shared Function Insert(ByVal strEmployeeFirstName As String, ByVal strEmployeeLastName As String, ByVal strEmployeePhone As String, ByVal intEmployeePositionID As Integer, ByVal strEmployeeNote As String, ByVal blnEmployeeInactive As Boolean, ByVal strEmployeeDomainUser As String, ByVal blnEmployeeMaster As System.Nullable(Of Boolean), ByVal intSecurityLevelID As System.Nullable(Of Integer), ByVal abytEmployeePasswordHash As Byte(), ByVal abytEmployeePasswordSalt As Byte(), ByVal intEmployeeCode As System.Nullable(Of Integer), ByVal strEmployeePassword As String) As Integer

		Try
			' EmployeeID is left out of both the column list and the VALUES list, so the identity
			' column supplies the key. The second statement below reads that key back.
			Const strSQL As String = "INSERT INTO [Employee] " & _
				"([EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword]) " & _
				"VALUES (@EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeePositionID, @EmployeeNote, @EmployeeInactive, @EmployeeDomainUser, @EmployeeMaster, @SecurityLevelID, @EmployeePasswordHash, @EmployeePasswordSalt, @EmployeeCode, @EmployeePassword)"

			' A new connection is made from Connection.RalbetoConnectionString for each call. The
			' insert and the @@Identity read both run inside this one Using block, so they share
			' one session. That is why the read-back sees this insert's key.
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				'insert record
				Using scCommand As New SqlCommand(strSQL, scConnection)
					' Each command may run for at most 15 seconds before SqlClient raises a
					' timeout. The timeout is then wrapped by the general Catch below.
					scCommand.CommandTimeout = 15 			

					' The first six values are bound as given, with no Nothing-to-DBNull mapping.
					' Only the parameters from EmployeeDomainUser onward get that check.
					scCommand.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = strEmployeeFirstName
					scCommand.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = strEmployeeLastName
					scCommand.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = strEmployeePhone
					scCommand.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID
					scCommand.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = strEmployeeNote
					scCommand.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = blnEmployeeInactive

					' A Nothing string is replaced with DBNull.Value because ADO.NET sends SQL
					' NULL only for DBNull, not for a null reference.
					If strEmployeeDomainUser Is Nothing Then
						scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = strEmployeeDomainUser
					End If				

					' When a Nullable(Of Boolean) has no value, the column gets NULL. When it has
					' a value, the Nullable is boxed to its Boolean, so True or False reaches the
					' Bit column.
					If Not blnEmployeeMaster.HasValue Then
						scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = blnEmployeeMaster
					End If				

					If Not intSecurityLevelID.HasValue Then
						scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
					End If				

					' Only a Nothing array becomes NULL. An empty Byte() array is not Nothing, so
					' it is stored as zero-length binary, not as NULL.
					If abytEmployeePasswordHash Is Nothing Then
						scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = abytEmployeePasswordHash
					End If				

					If abytEmployeePasswordSalt Is Nothing Then
						scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = abytEmployeePasswordSalt
					End If				

					' The employee code follows the same rule as the other Nullable parameters: no
					' value gives NULL, otherwise the Integer is stored.
					If Not intEmployeeCode.HasValue Then
						scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = intEmployeeCode
					End If				

					If strEmployeePassword Is Nothing Then
						scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = strEmployeePassword
					End If				

					' The affected-row count that ExecuteNonQuery returns is not checked. Success
					' is judged only by the absence of an exception.
					scCommand.ExecuteNonQuery()
				End Using

				're-read auto-generated key value
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					' The identity read gets the same 15-second limit as the insert.
					scCommand.CommandTimeout = 15 			

					' SQL Server returns @@Identity as numeric(38,0), so ExecuteScalar yields a
					' Decimal, such as 42D, and CInt turns it into 42. If @@Identity is NULL, CInt
					' of DBNull throws, and that error is wrapped below.
					Insert = CInt(scCommand.ExecuteScalar)
				End Using

				' Closing here ends the session before the Using block disposes the connection.
				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, so it is not wrapped by the general handler
			' that follows.
			Throw

		Catch ex As Exception
			' Every other failure, from opening the connection, running the insert or converting
			' the key, becomes an ApplicationException. Its message names the method and table and
			' appends the original message, and the original exception is kept as InnerException.
			Throw New ApplicationException("clsRalbetoDbEmployee.Insert: Error inserting record to table ""Employee"": " + ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' This overload inserts a row with a key chosen by the caller, not one generated by the
	''' server, so it returns nothing. In every other respect it binds and maps values exactly like
	''' the Function overload above.
	''' </summary>
	Friend Overloads Shared Sub Insert(intEmployeeID As Integer, strEmployeeFirstName As String, strEmployeeLastName As String, strEmployeePhone As String, intEmployeePositionID As Integer, strEmployeeNote As String, blnEmployeeInactive As Boolean, strEmployeeDomainUser As String, blnEmployeeMaster As System.Nullable(Of Boolean), intSecurityLevelID As System.Nullable(Of Integer), abytEmployeePasswordHash As Byte(), abytEmployeePasswordSalt As Byte(), intEmployeeCode As System.Nullable(Of Integer), strEmployeePassword As String)

		Try
			' SET IDENTITY_INSERT ON is needed before an explicit value can be written to the
			' identity column. The setting applies to the session, so it is switched on and off in
			' the same batch and on the same connection as the INSERT.
			Const strSQL As String = "SET IDENTITY_INSERT [Employee] ON; INSERT INTO [Employee] ([EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword]) VALUES (@EmployeeID, @EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeePositionID, @EmployeeNote, @EmployeeInactive, @EmployeeDomainUser, @EmployeeMaster, @SecurityLevelID, @EmployeePasswordHash, @EmployeePasswordSalt, @EmployeeCode, @EmployeePassword); SET IDENTITY_INSERT [Employee] OFF"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				'insert record
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15 			

					' The supplied key is bound first. This is the one parameter the auto-key
					' overload does not send.
					scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
					scCommand.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = strEmployeeFirstName
					scCommand.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = strEmployeeLastName
					scCommand.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = strEmployeePhone
					scCommand.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID
					scCommand.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = strEmployeeNote
					scCommand.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = blnEmployeeInactive

					If strEmployeeDomainUser Is Nothing Then
						scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = strEmployeeDomainUser
					End If				

					If Not blnEmployeeMaster.HasValue Then
						scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = blnEmployeeMaster
					End If				

					If Not intSecurityLevelID.HasValue Then
						scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
					End If				

					If abytEmployeePasswordHash Is Nothing Then
						scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = abytEmployeePasswordHash
					End If				

					If abytEmployeePasswordSalt Is Nothing Then
						scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = abytEmployeePasswordSalt
					End If				

					If Not intEmployeeCode.HasValue Then
						scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = intEmployeeCode
					End If				

					If strEmployeePassword Is Nothing Then
						scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = System.DBNull.Value
					Else
						scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = strEmployeePassword
					End If				

					' Nothing is read back after this statement, because the key was given by the
					' caller.
					scCommand.ExecuteNonQuery()

				End Using
				
				' The connection closes right after the single batch, so the IDENTITY_INSERT
				' setting goes no further than this call.
				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Insert: Error inserting record to table ""Employee"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' This method inserts the values held in drRow and lets the server generate EmployeeID, then
	''' stores the new key back into the same row object. Each value is read from the row by its
	''' FieldName constant and passed through without conversion. A column that should become NULL
	''' must therefore already hold DBNull.Value in the row, since there are no Nothing checks here.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDbEmployee.clsRalbetoDrEmployee)

		Try
			Const strSQL As String = "INSERT INTO [Employee] " & _
				"([EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword]) " & _
				"VALUES (@EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeePositionID, @EmployeeNote, @EmployeeInactive, @EmployeeDomainUser, @EmployeeMaster, @SecurityLevelID, @EmployeePasswordHash, @EmployeePasswordSalt, @EmployeeCode, @EmployeePassword)"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				'insert record
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15 			

					scCommand.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeFirstName)
					scCommand.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeLastName)
					scCommand.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = drRow(FieldNameEmployeePhone)
					scCommand.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = drRow(FieldNameEmployeePositionID)
					scCommand.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeNote)
					scCommand.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = drRow(FieldNameEmployeeInactive)
					' These columns are nullable in the parameter overloads. Here they rely on the
					' row to supply DBNull.Value for NULL.
					scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeDomainUser)
					scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = drRow(FieldNameEmployeeMaster)
					scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)
					scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = drRow(FieldNameEmployeePasswordHash)
					scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = drRow(FieldNameEmployeePasswordSalt)
					scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = drRow(FieldNameEmployeeCode)
					scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = drRow(FieldNameEmployeePassword)

					' The row's own EmployeeID is not sent, whatever value it currently holds. The
					' server-generated key replaces it below.
					scCommand.ExecuteNonQuery()

				End Using

				're-read auto-generated key value
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 15 			

					' Unlike Insert, the scalar is stored without CInt. The row receives the raw
					' @@Identity value, and any conversion to the column's type is left to the
					' row's indexer.
					drRow(FieldNameEmployeeID) = scCommand.ExecuteScalar
				End Using

				' The read-back happened on this same open connection before it closes, so it
				' returns the key from the insert above.
				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.InsertAutoKeys: Error inserting record to table ""Employee"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' This method writes drRow to the table together with the EmployeeID already stored in the
	''' row. It uses the same IDENTITY_INSERT batch as the explicit-key Insert overload, so the
	''' row's key must be set before the call. Nothing is written back to the row.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbEmployee.clsRalbetoDrEmployee)

		Try
			Const strSQL As String = "SET IDENTITY_INSERT [Employee] ON; INSERT INTO [Employee] ([EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword]) VALUES (@EmployeeID, @EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeePositionID, @EmployeeNote, @EmployeeInactive, @EmployeeDomainUser, @EmployeeMaster, @SecurityLevelID, @EmployeePasswordHash, @EmployeePasswordSalt, @EmployeeCode, @EmployeePassword); SET IDENTITY_INSERT [Employee] OFF"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				'insert record
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15 			

					' The row's EmployeeID is sent as the explicit key. This is the only column
					' InsertAutoKeys leaves out.
					scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
					scCommand.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeFirstName)
					scCommand.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeLastName)
					scCommand.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = drRow(FieldNameEmployeePhone)
					scCommand.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = drRow(FieldNameEmployeePositionID)
					scCommand.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeNote)
					scCommand.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = drRow(FieldNameEmployeeInactive)
					scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeDomainUser)
					scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = drRow(FieldNameEmployeeMaster)
					scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)
					scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = drRow(FieldNameEmployeePasswordHash)
					scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = drRow(FieldNameEmployeePasswordSalt)
					scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = drRow(FieldNameEmployeeCode)
					scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = drRow(FieldNameEmployeePassword)

					' The whole batch of three statements runs in this one call, so
					' IDENTITY_INSERT is on only for the duration of this insert.
					scCommand.ExecuteNonQuery()

				End Using

				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Insert: Error inserting record to table ""Employee"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' This overload does the same work as the first Insert but uses a connection supplied by the
	''' caller. It neither opens nor closes that connection, so the caller must pass it already open
	''' and stays responsible for disposing it. The identity read-back runs on the same connection,
	''' so it returns this insert's key.
	''' </summary>
	Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strEmployeeFirstName As String, ByVal strEmployeeLastName As String, ByVal strEmployeePhone As String, ByVal intEmployeePositionID As Integer, ByVal strEmployeeNote As String, ByVal blnEmployeeInactive As Boolean, ByVal strEmployeeDomainUser As String, ByVal blnEmployeeMaster As System.Nullable(Of Boolean), ByVal intSecurityLevelID As System.Nullable(Of Integer), ByVal abytEmployeePasswordHash As Byte(), ByVal abytEmployeePasswordSalt As Byte(), ByVal intEmployeeCode As System.Nullable(Of Integer), ByVal strEmployeePassword As String) As Integer

		Try
			Const strSQL As String = "INSERT INTO [Employee] " & _
				"([EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword]) " & _
				"VALUES (@EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeePositionID, @EmployeeNote, @EmployeeInactive, @EmployeeDomainUser, @EmployeeMaster, @SecurityLevelID, @EmployeePasswordHash, @EmployeePasswordSalt, @EmployeeCode, @EmployeePassword)"

			'insert record
			Using scCommand As New SqlCommand(strSQL, scConnection)
				' The Using block disposes only the command. The caller's connection is left open
				' after the method returns.
				scCommand.CommandTimeout = 15 			

				scCommand.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = strEmployeeFirstName
				scCommand.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = strEmployeeLastName
				scCommand.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = strEmployeePhone
				scCommand.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID
				scCommand.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = strEmployeeNote
				scCommand.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = blnEmployeeInactive

				If strEmployeeDomainUser Is Nothing Then
					scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = strEmployeeDomainUser
				End If				

				If Not blnEmployeeMaster.HasValue Then
					scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = blnEmployeeMaster
				End If				

				If Not intSecurityLevelID.HasValue Then
					scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
				End If				

				If abytEmployeePasswordHash Is Nothing Then
					scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = abytEmployeePasswordHash
				End If				

				If abytEmployeePasswordSalt Is Nothing Then
					scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = abytEmployeePasswordSalt
				End If				

				If Not intEmployeeCode.HasValue Then
					scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = intEmployeeCode
				End If				

				If strEmployeePassword Is Nothing Then
					scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = strEmployeePassword
				End If				

				' The insert must finish on the caller's connection before the identity read
				' below, because @@Identity reports the last identity value produced in that
				' session.
				scCommand.ExecuteNonQuery()
			End Using

			're-read auto-generated key value
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				' The same 15-second limit applies to reading back the generated key.
				scCommand.CommandTimeout = 15 			

				' As in the first overload, the Decimal from @@Identity is converted with CInt,
				' and a NULL result makes CInt throw. The error is wrapped by the general Catch
				' below.
				Insert = CInt(scCommand.ExecuteScalar)
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort passes through unwrapped here as well, so callers sharing the
			' connection see the original exception type.
			Throw

		Catch ex As Exception
			' Other errors are wrapped with the method and table name. Because this overload never
			' closes the connection, it stays open for the caller even after a failure.
			Throw New ApplicationException("clsRalbetoDbEmployee.Insert: Error inserting record to table ""Employee"": " + ex.Message, ex)
		End Try
	End Function

End Class

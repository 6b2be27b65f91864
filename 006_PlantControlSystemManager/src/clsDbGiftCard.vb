' Writes single rows into the [GiftCard] table with parameterized INSERT statements, in overloads
' that differ by who owns the connection and by how the key is set. The first group opens and
' closes its own connection from modGlobals.Connection.PcsConnectionString, the second runs on a
' connection the caller has already opened, and the third also runs inside the caller's
' transaction. Auto-key variants leave out GiftCardID and then read the generated value with
' SELECT @@Identity on the same connection, either returning it or writing it into the row.
' Explicit-key variants send GiftCardID themselves. Every failure other than a thread abort is
' rethrown as an ApplicationException that names the table and carries the inner exception.
#If DebugVersion And DebugTrace Then
#Const DebugThis = True
#End If

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGiftCard

	''' <summary>
	''' Column types of [GiftCard] as SqlDbType values; the parameters below state the same types
	''' directly, so a change to a column type has to be made in both places.
	''' </summary>
	Public Const FieldTypeGiftCardID = SqlDbType.Int
	Public Const FieldTypeCode = SqlDbType.VarChar
	Public Const FieldTypeCreated = SqlDbType.DateTime2
	Public Const FieldTypeActivated = SqlDbType.DateTime2
	Public Const FieldTypeInitialValue = SqlDbType.Decimal
	Public Const FieldTypeCurrentValue = SqlDbType.Decimal
	Public Const FieldTypeActive = SqlDbType.Bit

	'================================================================================
	' Insert without being in a transaction:
	'		Insert this record and return the new key value.
	'================================================================================
	Friend Shared Function Insert(ByVal strCode As String, ByVal dtCreated As DateTime, ByVal dtActivated As Nullable(Of DateTime), ByVal decInitialValue As Nullable(Of Decimal), ByVal decCurrentValue As Nullable(Of Decimal), ByVal blnActive As Boolean) As Integer
		' Auto-key insert on a connection of its own: it runs the INSERT without GiftCardID, then
		' asks the same connection for @@Identity and returns that as the new key. The connection
		' is opened and disposed here, so nothing the caller holds is touched.
		Try
			' Initialize.
			Dim intGiftCardID As Integer

			' Build INSERT statement.
			Dim strSQL As String
			strSQL = "INSERT INTO [GiftCard] ([Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active])" & _
			 " VALUES (@Code, @Created, @Activated, @InitialValue, @CurrentValue, @Active)"

			' Define Connection to database.
			Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection.
				cnDb.Open()

				' Define command to insert the record.
				Using cmdDb As New SqlCommand(strSQL, cnDb)
					' Timeout in seconds, set per command; the identity query below sets its own.
					cmdDb.CommandTimeout = 30

					' Add the parameters.
					With cmdDb.Parameters
						' No Size is set, so SqlClient sizes the VarChar parameter from the length
						' of the string.
						.Add("@Code", SqlDbType.VarChar).Value = strCode
						.Add("@Created", SqlDbType.DateTime2).Value = dtCreated
						' A Nullable(Of DateTime) without a value tests as Nothing. It is sent as
						' DBNull.Value because SqlClient treats a parameter whose Value is Nothing
						' as not supplied, and the command then fails. For example, no dtActivated
						' stores NULL in [Activated], while a set value is sent as its DateTime.
						If dtActivated Is Nothing Then
							.Add("@Activated", SqlDbType.DateTime2).Value = DBNull.Value
						Else
							.Add("@Activated", SqlDbType.DateTime2).Value = dtActivated
						End If
						' The same mapping applies to both money columns: no value gives NULL, and
						' a value such as 25.00 is sent as a Decimal whose precision and scale
						' SqlClient takes from the value, since none are set here.
						If decInitialValue Is Nothing Then
							.Add("@InitialValue", SqlDbType.Decimal).Value = DBNull.Value
						Else
							.Add("@InitialValue", SqlDbType.Decimal).Value = decInitialValue
						End If
						If decCurrentValue Is Nothing Then
							.Add("@CurrentValue", SqlDbType.Decimal).Value = DBNull.Value
						Else
							.Add("@CurrentValue", SqlDbType.Decimal).Value = decCurrentValue
						End If
						.Add("@Active", SqlDbType.Bit).Value = blnActive
					End With

					' Execute query.
					cmdDb.ExecuteNonQuery()
				End Using

				' Retrieve the key value.
				Using cmdDb As New SqlCommand("SELECT @@Identity", cnDb)
					cmdDb.CommandTimeout = 30
					' @@Identity is scoped to the session, so it must be read on cnDb after the
					' insert and before the connection closes. It returns the last identity made
					' in the session in any scope, including one made by a trigger. It comes back
					' as a decimal and CType narrows it to Integer. If the session has made no
					' identity value, the result is DBNull and the cast throws, which the Catch
					' below wraps.
					intGiftCardID = CType(cmdDb.ExecuteScalar, Integer)
				End Using

				' Close connection.
				cnDb.Close()
			End Using

			' Return results.
			Insert = intGiftCardID

		Catch ex As Threading.ThreadAbortException
			' Rethrown unchanged so that a thread abort keeps its own type instead of being
			' wrapped in the ApplicationException of the next Catch.
			Throw

		Catch ex As Exception
			' Some error occurred.
			Throw New ApplicationException("clsDbGiftCard.Insert: Error inserting record to table ""GiftCard"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Explicit-key insert on its own connection. One batch turns IDENTITY_INSERT on for
	''' [GiftCard], inserts the caller's intGiftCardID, and turns it off again, so the setting lives
	''' only in this short-lived session. Nothing is returned, because the caller already knows the
	''' key.
	''' </summary>
	Friend Shared Sub Insert(ByVal intGiftCardID As Integer, ByVal strCode As String, ByVal dtCreated As DateTime, ByVal dtActivated As Nullable(Of DateTime), ByVal decInitialValue As Nullable(Of Decimal), ByVal decCurrentValue As Nullable(Of Decimal), ByVal blnActive As Boolean)
		Try
			' Build the INSERT statement.
			Const strSQL As String = "SET IDENTITY_INSERT [GiftCard] ON; INSERT INTO [GiftCard] ([GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active])" & _
			 " VALUES (@GiftCardID, @Code, @Created, @Activated, @InitialValue, @CurrentValue, @Active); SET IDENTITY_INSERT [GiftCard] OFF"

			' Define Connection to database.
			Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection.
				cnDb.Open()

				' Define command to insert the record.
				Using cmdDb As New SqlCommand(strSQL, cnDb)
					cmdDb.CommandTimeout = 30

					' Add the parameters.
					With cmdDb.Parameters
						' With IDENTITY_INSERT on, SQL Server accepts an explicit value only when
						' the column is named in the column list, which the statement above does.
						.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
						.Add("@Code", SqlDbType.VarChar).Value = strCode
						.Add("@Created", SqlDbType.DateTime2).Value = dtCreated
						If dtActivated Is Nothing Then
							.Add("@Activated", SqlDbType.DateTime2).Value = DBNull.Value
						Else
							.Add("@Activated", SqlDbType.DateTime2).Value = dtActivated
						End If
						If decInitialValue Is Nothing Then
							.Add("@InitialValue", SqlDbType.Decimal).Value = DBNull.Value
						Else
							.Add("@InitialValue", SqlDbType.Decimal).Value = decInitialValue
						End If
						If decCurrentValue Is Nothing Then
							.Add("@CurrentValue", SqlDbType.Decimal).Value = DBNull.Value
						Else
							.Add("@CurrentValue", SqlDbType.Decimal).Value = decCurrentValue
						End If
						.Add("@Active", SqlDbType.Bit).Value = blnActive
					End With

					' Execute query.
					cmdDb.ExecuteNonQuery()
				End Using

				' Close connection.
				cnDb.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Some error occurred.
			Throw New ApplicationException("clsDbGiftCard.Insert: Error inserting record to table ""GiftCard"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Row-based auto-key insert on its own connection. It reads the six non-key fields from drRow
	''' by their FieldName constants and inserts them. It then writes the generated key back into
	''' drRow's GiftCardID field, so the caller's row object is changed in place.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrGiftCard)
		Try
			' Build the INSERT statement.
			Const strSQL As String = "INSERT INTO [GiftCard] ([Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active])" & _
			 " VALUES (@Code, @Created, @Activated, @InitialValue, @CurrentValue, @Active)"

			' Use this connection to the database.
			Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection.
				cnDb.Open()

				' Define command to insert the record.
				Using cmdDb As New SqlCommand(strSQL, cnDb)
					cmdDb.CommandTimeout = 30

					' Add the parameters.
					With cmdDb.Parameters
						' Row values are passed through as stored, without the Nothing-to-DBNull
						' mapping the scalar overloads do. A missing value must already be
						' DBNull.Value in the row, or the parameter counts as not supplied.
						.Add("@Code", SqlDbType.VarChar).Value = drRow.Item(FieldNameCode)
						.Add("@Created", SqlDbType.DateTime2).Value = drRow.Item(FieldNameCreated)
						.Add("@Activated", SqlDbType.DateTime2).Value = drRow.Item(FieldNameActivated)
						.Add("@InitialValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameInitialValue)
						.Add("@CurrentValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameCurrentValue)
						.Add("@Active", SqlDbType.Bit).Value = drRow.Item(FieldNameActive)
					End With

					' Execute query.
					cmdDb.ExecuteNonQuery()
				End Using

				' Retrieve the key values.
				Using cmdDb As New SqlCommand("SELECT @@Identity", cnDb)
					cmdDb.CommandTimeout = 30
					' The scalar from @@Identity is stored as returned, a decimal, without the
					' Integer conversion done in Insert; any conversion is left to the row's Item
					' setter.
					drRow.Item(FieldNameGiftCardID) = cmdDb.ExecuteScalar
				End Using

				' Close connection.
				cnDb.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Some error occurred.
			Throw New ApplicationException("clsDbGiftCard.InsertAutoKeys: Error inserting record to table ""GiftCard"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Row-based explicit-key insert on its own connection, wrapped in IDENTITY_INSERT ON and OFF
	''' like the keyed Insert above. The key is read from drRow's GiftCardID field, so the row must
	''' already carry it; drRow itself is not changed.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrGiftCard)
		Try
			' Build the INSERT statement.
			Const strSQL As String = "SET IDENTITY_INSERT [GiftCard] ON; INSERT INTO [GiftCard] ([GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active])" & _
			 " VALUES (@GiftCardID, @Code, @Created, @Activated, @InitialValue, @CurrentValue, @Active); SET IDENTITY_INSERT [GiftCard] OFF"

			' Use this connection to the database.
			Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection.
				cnDb.Open()

				' Define command to insert the record.
				Using cmdDb As New SqlCommand(strSQL, cnDb)
					cmdDb.CommandTimeout = 30

					' Add the parameters.
					With cmdDb.Parameters
						' The key field is passed as stored, like the other fields; since the
						' parameter is typed Int, the field must hold an integer value.
						.Add("@GiftCardID", SqlDbType.Int).Value = drRow.Item(FieldNameGiftCardID)
						.Add("@Code", SqlDbType.VarChar).Value = drRow.Item(FieldNameCode)
						.Add("@Created", SqlDbType.DateTime2).Value = drRow.Item(FieldNameCreated)
						.Add("@Activated", SqlDbType.DateTime2).Value = drRow.Item(FieldNameActivated)
						.Add("@InitialValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameInitialValue)
						.Add("@CurrentValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameCurrentValue)
						.Add("@Active", SqlDbType.Bit).Value = drRow.Item(FieldNameActive)
					End With

					' Execute query.
					cmdDb.ExecuteNonQuery()
				End Using

				' Close connection.
				cnDb.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Some error occurred.
			Throw New ApplicationException("clsDbGiftCard.Insert: Error inserting record to table ""GiftCard"": " & ex.Message, ex)
		End Try
	End Sub
	'================================================================================
	' Insert within an existing sql connection but not within a transaction block:
	'		Insert this record and return the new key value.
	'================================================================================
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strCode As String, ByVal dtCreated As DateTime, ByVal dtActivated As Nullable(Of DateTime), ByVal decInitialValue As Nullable(Of Decimal), ByVal decCurrentValue As Nullable(Of Decimal), ByVal blnActive As Boolean) As Integer
		' Auto-key insert on a connection the caller owns and must already have opened; it is left
		' open and is not disposed here. Because the caller may run other statements on that
		' connection, @@Identity has to be read straight after this insert, as below, or it would
		' report a later identity value.
		Try
			' Initialize.
			Dim intGiftCardID As Integer

			' Build INSERT statement.
			Dim strSQL As String
			strSQL = "INSERT INTO [GiftCard] ([Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active])" & _
			 " VALUES (@Code, @Created, @Activated, @InitialValue, @CurrentValue, @Active)"

			' Define command to insert the record.
			Using cmdDb As New SqlCommand(strSQL, scConnection)
				cmdDb.CommandTimeout = 30

				' Add the parameters.
				With cmdDb.Parameters
					.Add("@Code", SqlDbType.VarChar).Value = strCode
					.Add("@Created", SqlDbType.DateTime2).Value = dtCreated
					If dtActivated Is Nothing Then
						.Add("@Activated", SqlDbType.DateTime2).Value = DBNull.Value
					Else
						.Add("@Activated", SqlDbType.DateTime2).Value = dtActivated
					End If
					If decInitialValue Is Nothing Then
						.Add("@InitialValue", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@InitialValue", SqlDbType.Decimal).Value = decInitialValue
					End If
					If decCurrentValue Is Nothing Then
						.Add("@CurrentValue", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@CurrentValue", SqlDbType.Decimal).Value = decCurrentValue
					End If
					.Add("@Active", SqlDbType.Bit).Value = blnActive
				End With

				' Execute query.
				cmdDb.ExecuteNonQuery()
			End Using

			' Retrieve the key value.
			Using cmdDb As New SqlCommand("SELECT @@Identity", scConnection)
				cmdDb.CommandTimeout = 30
				' Both commands use scConnection, so the identity query sees the same session as
				' the INSERT. Neither command is given a transaction, so this overload cannot run
				' while a transaction is pending on the connection; SqlClient rejects such
				' commands, and the transaction overloads exist for that case.
				intGiftCardID = CType(cmdDb.ExecuteScalar, Integer)
			End Using

			' Return results.
			Insert = intGiftCardID

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Some error occurred.
			Throw New ApplicationException("clsDbGiftCard.Insert: Error inserting record to table ""GiftCard"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Explicit-key insert on the caller's connection. Unlike the self-connected keyed Insert, this
	''' statement does not turn IDENTITY_INSERT on. The caller must run SET IDENTITY_INSERT
	''' [GiftCard] ON on scConnection first and turn it off afterwards, and SQL Server allows only
	''' one table per session to have it on at a time.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intGiftCardID As Integer, ByVal strCode As String, ByVal dtCreated As DateTime, ByVal dtActivated As Nullable(Of DateTime), ByVal decInitialValue As Nullable(Of Decimal), ByVal decCurrentValue As Nullable(Of Decimal), ByVal blnActive As Boolean)
		Try
			' Build the INSERT statement.
			Const strSQL As String = "INSERT INTO [GiftCard] ([GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active])" & _
			 " VALUES (@GiftCardID, @Code, @Created, @Activated, @InitialValue, @CurrentValue, @Active)"

			' Define command to insert the record.
			Using cmdDb As New SqlCommand(strSQL, scConnection)
				cmdDb.CommandTimeout = 30

				' Add the parameters.
				With cmdDb.Parameters
					.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
					.Add("@Code", SqlDbType.VarChar).Value = strCode
					.Add("@Created", SqlDbType.DateTime2).Value = dtCreated
					If dtActivated Is Nothing Then
						.Add("@Activated", SqlDbType.DateTime2).Value = DBNull.Value
					Else
						.Add("@Activated", SqlDbType.DateTime2).Value = dtActivated
					End If
					If decInitialValue Is Nothing Then
						.Add("@InitialValue", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@InitialValue", SqlDbType.Decimal).Value = decInitialValue
					End If
					If decCurrentValue Is Nothing Then
						.Add("@CurrentValue", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@CurrentValue", SqlDbType.Decimal).Value = decCurrentValue
					End If
					.Add("@Active", SqlDbType.Bit).Value = blnActive
				End With

				' Execute query.
				cmdDb.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Some error occurred.
			Throw New ApplicationException("clsDbGiftCard.Insert: Error inserting record to table ""GiftCard"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Row-based auto-key insert on the caller's connection; the new key is written back into
	''' drRow, and the connection stays open for the caller.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrGiftCard)
		Try
			' Build the INSERT statement.
			Const strSQL As String = "INSERT INTO [GiftCard] ([Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active])" & _
			 " VALUES (@Code, @Created, @Activated, @InitialValue, @CurrentValue, @Active)"

			' Define command to insert the record.
			Using cmdDb As New SqlCommand(strSQL, scConnection)
				cmdDb.CommandTimeout = 30

				' Add the parameters.
				With cmdDb.Parameters
					.Add("@Code", SqlDbType.VarChar).Value = drRow.Item(FieldNameCode)
					.Add("@Created", SqlDbType.DateTime2).Value = drRow.Item(FieldNameCreated)
					.Add("@Activated", SqlDbType.DateTime2).Value = drRow.Item(FieldNameActivated)
					.Add("@InitialValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameInitialValue)
					.Add("@CurrentValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameCurrentValue)
					.Add("@Active", SqlDbType.Bit).Value = drRow.Item(FieldNameActive)
				End With

				' Execute query.
				cmdDb.ExecuteNonQuery()
			End Using

			' Retrieve the key value.
			Using cmdDb As New SqlCommand("SELECT @@Identity", scConnection)
				cmdDb.CommandTimeout = 30
				' Runs on scConnection so that @@Identity sees the insert just made; the value is
				' stored unconverted, as in the self-connected InsertAutoKeys.
				drRow.Item(FieldNameGiftCardID) = cmdDb.ExecuteScalar
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Some error occurred.
			Throw New ApplicationException("clsDbGiftCard.InsertAutoKeys: Error inserting record to table ""GiftCard"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Row-based explicit-key insert on the caller's connection. As with the keyed Insert on
	''' scConnection, IDENTITY_INSERT is not switched here and must already be on for [GiftCard] in
	''' that session.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrGiftCard)
		Try
			' Build the INSERT statement.
			Const strSQL As String = "INSERT INTO [GiftCard] ([GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active])" & _
			 " VALUES (@GiftCardID, @Code, @Created, @Activated, @InitialValue, @CurrentValue, @Active)"

			' Define command to insert the record.
			Using cmdDb As New SqlCommand(strSQL, scConnection)
				cmdDb.CommandTimeout = 30

				' Add the parameters.
				With cmdDb.Parameters
					.Add("@GiftCardID", SqlDbType.Int).Value = drRow.Item(FieldNameGiftCardID)
					.Add("@Code", SqlDbType.VarChar).Value = drRow.Item(FieldNameCode)
					.Add("@Created", SqlDbType.DateTime2).Value = drRow.Item(FieldNameCreated)
					.Add("@Activated", SqlDbType.DateTime2).Value = drRow.Item(FieldNameActivated)
					.Add("@InitialValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameInitialValue)
					.Add("@CurrentValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameCurrentValue)
					.Add("@Active", SqlDbType.Bit).Value = drRow.Item(FieldNameActive)
				End With

				' Execute query.
				cmdDb.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Some error occurred.
			Throw New ApplicationException("clsDbGiftCard.Insert: Error inserting record to table ""GiftCard"": " & ex.Message, ex)
		End Try
	End Sub
	'================================================================================
	' Insert within an existing sql connection and within a transaction block:
	'		Insert this record and return the new key value.
	'================================================================================
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strCode As String, ByVal dtCreated As DateTime, ByVal dtActivated As Nullable(Of DateTime), ByVal decInitialValue As Nullable(Of Decimal), ByVal decCurrentValue As Nullable(Of Decimal), ByVal blnActive As Boolean) As Integer
		' Auto-key insert inside the caller's transaction: the INSERT and the identity query are
		' both bound to stTransaction. The returned key belongs to a row that is kept only if the
		' caller commits. After a rollback the row is gone, and SQL Server does not reuse the
		' identity value it consumed.
		Try
			' Initialize.
			Dim intGiftCardID As Integer

			' Build INSERT statement.
			Dim strSQL As String
			strSQL = "INSERT INTO [GiftCard] ([Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active])" & _
			 " VALUES (@Code, @Created, @Activated, @InitialValue, @CurrentValue, @Active)"

			' Define command to insert the records.
			Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30

				' Add the parameters.
				With cmdDb.Parameters
					.Add("@Code", SqlDbType.VarChar).Value = strCode
					.Add("@Created", SqlDbType.DateTime2).Value = dtCreated
					If dtActivated Is Nothing Then
						.Add("@Activated", SqlDbType.DateTime2).Value = DBNull.Value
					Else
						.Add("@Activated", SqlDbType.DateTime2).Value = dtActivated
					End If
					If decInitialValue Is Nothing Then
						.Add("@InitialValue", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@InitialValue", SqlDbType.Decimal).Value = decInitialValue
					End If
					If decCurrentValue Is Nothing Then
						.Add("@CurrentValue", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@CurrentValue", SqlDbType.Decimal).Value = decCurrentValue
					End If
					.Add("@Active", SqlDbType.Bit).Value = blnActive
				End With

				' Execute query.
				cmdDb.ExecuteNonQuery()
			End Using

			' Retrieve the key value.
			Using cmdDb As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				' The identity query has to carry stTransaction too; it sees the uncommitted
				' insert because it runs in the same session and transaction.
				intGiftCardID = CType(cmdDb.ExecuteScalar, Integer)
			End Using

			' Return results.
			Insert = intGiftCardID

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Some error occurred.
			Throw New ApplicationException("clsDbGiftCard.Insert: Error inserting record to table ""GiftCard"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Explicit-key insert inside the caller's transaction; IDENTITY_INSERT must already be on for
	''' [GiftCard] in the session, as for the other caller-connection keyed overloads. Errors are
	''' wrapped, but the code here neither commits nor rolls back, so the caller decides how the
	''' transaction ends.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGiftCardID As Integer, ByVal strCode As String, ByVal dtCreated As DateTime, ByVal dtActivated As Nullable(Of DateTime), ByVal decInitialValue As Nullable(Of Decimal), ByVal decCurrentValue As Nullable(Of Decimal), ByVal blnActive As Boolean)
		Try
			' Build the INSERT statement.
			Const strSQL As String = "INSERT INTO [GiftCard] ([GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active])" & _
			 " VALUES (@GiftCardID, @Code, @Created, @Activated, @InitialValue, @CurrentValue, @Active)"

			' Define command to insert the record.
			Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30

				' Add the parameters.
				With cmdDb.Parameters
					.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
					.Add("@Code", SqlDbType.VarChar).Value = strCode
					.Add("@Created", SqlDbType.DateTime2).Value = dtCreated
					If dtActivated Is Nothing Then
						.Add("@Activated", SqlDbType.DateTime2).Value = DBNull.Value
					Else
						.Add("@Activated", SqlDbType.DateTime2).Value = dtActivated
					End If
					If decInitialValue Is Nothing Then
						.Add("@InitialValue", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@InitialValue", SqlDbType.Decimal).Value = decInitialValue
					End If
					If decCurrentValue Is Nothing Then
						.Add("@CurrentValue", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Add("@CurrentValue", SqlDbType.Decimal).Value = decCurrentValue
					End If
					' Boolean goes to the Bit column as 1 for True and 0 for False.
					.Add("@Active", SqlDbType.Bit).Value = blnActive
				End With

				' Execute query.
				cmdDb.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Some error occurred.
			Throw New ApplicationException("clsDbGiftCard.Insert: Error inserting record to table ""GiftCard"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Row-based auto-key insert inside the caller's transaction. The generated key is written into
	''' drRow at once, before the caller commits, so after a rollback drRow still holds a key for a
	''' row that was not kept.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrGiftCard)
		Try
			' Build the INSERT statement.
			Const strSQL As String = "INSERT INTO [GiftCard] ([Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active])" & _
			 " VALUES (@Code, @Created, @Activated, @InitialValue, @CurrentValue, @Active)"

			' Define command to insert the record.
			Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30

				' Add the parameters.
				With cmdDb.Parameters
					.Add("@Code", SqlDbType.VarChar).Value = drRow.Item(FieldNameCode)
					.Add("@Created", SqlDbType.DateTime2).Value = drRow.Item(FieldNameCreated)
					.Add("@Activated", SqlDbType.DateTime2).Value = drRow.Item(FieldNameActivated)
					.Add("@InitialValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameInitialValue)
					.Add("@CurrentValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameCurrentValue)
					.Add("@Active", SqlDbType.Bit).Value = drRow.Item(FieldNameActive)
				End With

				' Execute query.
				cmdDb.ExecuteNonQuery()
			End Using

			' Retrieve the key value.
			Using cmdDb As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				' Must use the same connection and transaction as the insert above for @@Identity
				' to report its value; it is stored unconverted, as in the other InsertAutoKeys
				' overloads.
				drRow.Item(FieldNameGiftCardID) = cmdDb.ExecuteScalar
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort passes through unwrapped here as well, and the transaction is left
			' for the caller to end.
			Throw

		Catch ex As Exception
			' Some error occurred.
			Throw New ApplicationException("clsDbGiftCard.InsertAutoKeys: Error inserting record to table ""GiftCard"": " & ex.Message, ex)
		End Try
	End Sub

End Class

' Reads and writes rows of the SQL Server [Log] table through parameterized commands. Each insert
' and update comes in up to three forms: one that opens its own connection from
' Connection.PcsConnectionString, one that runs on a caller's connection, and one that also
' enlists a caller's transaction. Auto-key inserts let the server assign fldLogID and then read it
' back with SELECT @@Identity on the same connection. Manual-key inserts write a caller-chosen
' fldLogID. Every failure except a thread abort is rethrown as an ApplicationException whose
' message starts with the method's name and keeps the original exception as InnerException.
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLog
	Public Const FieldNamefldLogID As String = "fldLogID"
	Public Const FieldTypefldLogID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldLogDateTime As String = "fldLogDateTime"
	Public Const FieldTypefldLogDateTime As SqlDbType = SqlDbType.DateTime
	Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
	Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt
	Public Const FieldNamefldLogDescription As String = "fldLogDescription"
	Public Const FieldTypefldLogDescription As SqlDbType = SqlDbType.NVarChar
	Public Const FieldNamefldLogTypeID As String = "fldLogTypeID"
	Public Const FieldTypefldLogTypeID As SqlDbType = SqlDbType.BigInt

#Region "Constructor"
	''' <summary>
	''' Empty constructor; the insert and update methods below are Shared, so callers use them
	''' without creating an instance.
	''' </summary>
	Public Sub New()
	End Sub
#End Region

#Region "Database Methods"
#Region "Insert Methods"
	'This method should be private, because it doesn't set all the 
	' necessary fields for the auto-increment keys.
	'This should expose better ways to create the record.
	Friend Shared Function Insert( _
			ByVal dtfldLogDateTime As DateTime, _
			ByVal shtfldOperatorCode As Short, _
			ByVal strfldLogDescription As String, _
			ByVal lngfldLogTypeID As Long _
			) As Long
		' Prefix for the wrapped error message, so a caught ApplicationException shows which data
		' method failed.
		Const strDbMethod As String = "clsDbLog.Insert"

		Try
			Const strInsertCommand As String = "INSERT INTO [Log] ([fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID]) VALUES (@fldLogDateTime, @fldOperatorCode, @fldLogDescription, @fldLogTypeID)"
			Dim lngAutoIncrement As Long

			' This overload owns its connection: it opens one per call and the Using block
			' disposes it even when a command throws, so nothing stays open after an exception.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strInsertCommand, scConnection)
					scCommand.CommandTimeout = 30 ' Seconds

					scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode

					' A parameter whose Value is Nothing is not sent to SQL Server as NULL, so a
					' missing description is mapped to DBNull.Value to store a real NULL in
					' fldLogDescription; an empty string is not Nothing and is stored as an empty
					' string.
					If strfldLogDescription Is Nothing Then
						scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = strfldLogDescription
					End If

					scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID

					' Runs the INSERT without fldLogID, so the server assigns the identity value
					' that the next command reads.
					scCommand.ExecuteNonQuery()
				End Using
				' @@Identity is scoped to the session, so it must run on the same open connection
				' right after the INSERT; on a new connection it would not see this row's key. It
				' returns the last identity made in the session by any scope, including one made
				' by a trigger fired by this insert.
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30 ' Seconds
					' ExecuteScalar returns @@Identity as a Decimal, for example 42D, and CLng
					' turns it into the Long 42 that the function returns.
					lngAutoIncrement = CLng(scCommand.ExecuteScalar())
				End Using
				scConnection.Close()
			End Using

			Return lngAutoIncrement
		Catch err As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it is not wrapped in an ApplicationException
			' like the ordinary database errors below.
			Throw

		Catch ex As Exception
			' Wraps any other failure, such as a failed Open, a timeout or a constraint violation,
			' adding the method name and table to the message and keeping the original as
			' InnerException for callers that need the SqlException details.
			Throw New ApplicationException(strDbMethod & ": Error inserting record to table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Function

	Friend Shared Sub Insert( _
			ByVal lngfldLogID As Long, _
			ByVal dtfldLogDateTime As DateTime, _
			ByVal shtfldOperatorCode As Short, _
			ByVal strfldLogDescription As String, _
			ByVal lngfldLogTypeID As Long _
			)
		Const strDbMethod As String = "clsDbLog.Insert"

		Try
			' A single batch turns IDENTITY_INSERT on, inserts the caller's fldLogID and turns it
			' off again, all in one session. SQL Server rejects an explicit value for an identity
			' column unless the setting is on for that session. If the INSERT fails, for example
			' on a duplicate key, the error surfaces through the Catch below.
			Const strInsertCommand As String = "SET IDENTITY_INSERT [Log] ON; INSERT INTO [Log] ([fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID]) VALUES (@fldLogID, @fldLogDateTime, @fldOperatorCode, @fldLogDescription, @fldLogTypeID); SET IDENTITY_INSERT [Log] OFF"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strInsertCommand, scConnection)
					scCommand.CommandTimeout = 30 ' Seconds

					' The caller supplies the key, so nothing is read back and the method returns
					' no value.
					scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
					scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode

					If strfldLogDescription Is Nothing Then
						scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = strfldLogDescription
					End If

					scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID

					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch err As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(strDbMethod & ": Error inserting record to table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Sub
	'This method should be private, because it doesn't set all the 
	' necessary fields for the manual keys.
	'This should expose better ways to create the record.
	Friend Shared Sub InsertAutoKeys( _
			ByVal drRow As clsDbLog.clsDrLog _
			)
		' Row-based form: takes its values from a clsDrLog row instead of separate arguments and
		' writes the generated key back into that row.
		Const strDbMethod As String = "clsDbLog.InsertAutoKeys"

		Try
			Const strInsertCommand As String = "INSERT INTO [Log] ([fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID]) VALUES (@fldLogDateTime, @fldOperatorCode, @fldLogDescription, @fldLogTypeID)"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strInsertCommand, scConnection)
					scCommand.CommandTimeout = 30 ' Seconds

					' Values are passed from the row as they are, with no Nothing-to-DBNull
					' mapping as in the argument overloads, so each field of the row must already
					' hold a value that the parameter's SqlDbType accepts.
					scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldLogDateTime)
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
					scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = drRow(FieldNamefldLogDescription)
					scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)

					scCommand.ExecuteNonQuery()
				End Using
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30 ' Seconds
					' The generated key is stored into the row's fldLogID field as ExecuteScalar
					' returns it, without the CLng conversion the Function overloads use. After
					' the call the row carries the key the database assigned.
					drRow(FieldNamefldLogID) = scCommand.ExecuteScalar()
				End Using
				scConnection.Close()
			End Using
		Catch err As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(strDbMethod & ": Error inserting record to table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Sub
	'This method should be private, because it doesn't set all the 
	' necessary fields for the auto-increment keys.
	'This should expose better ways to create the record.
	Friend Shared Sub InsertManualKeys( _
			ByVal drRow As clsDbLog.clsDrLog _
			)
		Const strDbMethod As String = "clsDbLog.Insert"

		Try
			' Same IDENTITY_INSERT ON / INSERT / OFF batch as the argument overload, with the
			' explicit key taken from the row's fldLogID field.
			Const strInsertCommand As String = "SET IDENTITY_INSERT [Log] ON; INSERT INTO [Log] ([fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID]) VALUES (@fldLogID, @fldLogDateTime, @fldOperatorCode, @fldLogDescription, @fldLogTypeID); SET IDENTITY_INSERT [Log] OFF"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strInsertCommand, scConnection)
					scCommand.CommandTimeout = 30 ' Seconds

					' The row's fldLogID must already hold the wanted key, since the INSERT sends
					' it as the explicit identity value.
					scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogID)
					scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldLogDateTime)
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
					scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = drRow(FieldNamefldLogDescription)
					scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)

					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch err As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(strDbMethod & ": Error inserting record to table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Sub

	'This method should be private, because it doesn't set all the 
	' necessary fields for the auto-increment keys.
	'This should expose better ways to create the record.
	Friend Shared Function Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal dtfldLogDateTime As DateTime, _
			ByVal shtfldOperatorCode As Short, _
			ByVal strfldLogDescription As String, _
			ByVal lngfldLogTypeID As Long _
			) As Long
		Const strDbMethod As String = "clsDbLog.Insert"

		Try
			Const strInsertCommand As String = "INSERT INTO [Log] ([fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID]) VALUES (@fldLogDateTime, @fldOperatorCode, @fldLogDescription, @fldLogTypeID)"
			Dim lngAutoIncrement As Long

			' This overload uses the caller's connection as given. It neither opens nor closes it,
			' so the connection must already be open, and it stays open after the call, including
			' after an error.
			Using scCommand As New SqlCommand(strInsertCommand, scConnection)
				scCommand.CommandTimeout = 30 ' Seconds

				scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode

				If strfldLogDescription Is Nothing Then
					scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = strfldLogDescription
				End If

				scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID

				scCommand.ExecuteNonQuery()
			End Using
			' Because the caller keeps the connection, anything the caller ran earlier on it
			' shares this session. The identity read here is still the one from the INSERT just
			' above, since nothing runs between the two commands.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30 ' Seconds
				lngAutoIncrement = CLng(scCommand.ExecuteScalar())
			End Using

			Return lngAutoIncrement
		Catch err As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(strDbMethod & ": Error inserting record to table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Function

	Friend Shared Sub Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal lngfldLogID As Long, _
			ByVal dtfldLogDateTime As DateTime, _
			ByVal shtfldOperatorCode As Short, _
			ByVal strfldLogDescription As String, _
			ByVal lngfldLogTypeID As Long _
			)
		Const strDbMethod As String = "clsDbLog.Insert"

		Try
			' Unlike the own-connection manual-key overload, this statement does not switch
			' IDENTITY_INSERT on. An explicit fldLogID is accepted only if the caller has already
			' enabled IDENTITY_INSERT for [Log] in this connection's session.
			Const strInsertCommand As String = "INSERT INTO [Log] ([fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID]) VALUES (@fldLogID, @fldLogDateTime, @fldOperatorCode, @fldLogDescription, @fldLogTypeID)"

			Using scCommand As New SqlCommand(strInsertCommand, scConnection)
				scCommand.CommandTimeout = 30 ' Seconds

				scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
				scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode

				If strfldLogDescription Is Nothing Then
					scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = strfldLogDescription
				End If

				scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID

				scCommand.ExecuteNonQuery()
			End Using
		Catch err As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(strDbMethod & ": Error inserting record to table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Sub
	'This method should be private, because it doesn't set all the 
	' necessary fields for the manual keys.
	'This should expose better ways to create the record.
	Friend Shared Sub InsertAutoKeys( _
			ByVal scConnection As SqlConnection, _
			ByVal drRow As clsDbLog.clsDrLog _
			)
		Const strDbMethod As String = "clsDbLog.InsertAutoKeys"

		Try
			Const strInsertCommand As String = "INSERT INTO [Log] ([fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID]) VALUES (@fldLogDateTime, @fldOperatorCode, @fldLogDescription, @fldLogTypeID)"

			' Caller-connection, row-based auto-key insert: same two steps as the own-connection
			' version, INSERT and then @@Identity on the same session, without opening or closing
			' the connection.
			Using scCommand As New SqlCommand(strInsertCommand, scConnection)
				scCommand.CommandTimeout = 30 ' Seconds

				scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldLogDateTime)
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
				scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = drRow(FieldNamefldLogDescription)
				scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)

				scCommand.ExecuteNonQuery()
			End Using
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30 ' Seconds
				' Writes the generated key into the caller's row so the row and the database row
				' now share the same fldLogID.
				drRow(FieldNamefldLogID) = scCommand.ExecuteScalar()
			End Using
		Catch err As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(strDbMethod & ": Error inserting record to table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Sub
	'This method should be private, because it doesn't set all the 
	' necessary fields for the auto-increment keys.
	'This should expose better ways to create the record.
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlConnection, _
			ByVal drRow As clsDbLog.clsDrLog _
			)
		Const strDbMethod As String = "clsDbLog.Insert"

		Try
			' As in the argument overload on a caller connection, IDENTITY_INSERT must already be
			' on for [Log] in this session for the row's explicit fldLogID to be accepted.
			Const strInsertCommand As String = "INSERT INTO [Log] ([fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID]) VALUES (@fldLogID, @fldLogDateTime, @fldOperatorCode, @fldLogDescription, @fldLogTypeID)"

			Using scCommand As New SqlCommand(strInsertCommand, scConnection)
				scCommand.CommandTimeout = 30 ' Seconds

				scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogID)
				scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldLogDateTime)
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
				scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = drRow(FieldNamefldLogDescription)
				scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)

				scCommand.ExecuteNonQuery()
			End Using
		Catch err As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(strDbMethod & ": Error inserting record to table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Sub

	'This method should be private, because it doesn't set all the 
	' necessary fields for the auto-increment keys.
	'This should expose better ways to create the record.
	Friend Shared Function Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal dtfldLogDateTime As DateTime, _
			ByVal shtfldOperatorCode As Short, _
			ByVal strfldLogDescription As String, _
			ByVal lngfldLogTypeID As Long _
			) As Long
		Const strDbMethod As String = "clsDbLog.Insert"

		Try
			Const strInsertCommand As String = "INSERT INTO [Log] ([fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID]) VALUES (@fldLogDateTime, @fldOperatorCode, @fldLogDescription, @fldLogTypeID)"
			Dim lngAutoIncrement As Long

			' When the connection has a pending local transaction, SqlCommand requires that
			' transaction to be set on every command. Both this INSERT and the identity query
			' below are created with stTransaction for that reason.
			Using scCommand As New SqlCommand(strInsertCommand, scConnection, stTransaction)
				scCommand.CommandTimeout = 30 ' Seconds

				scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode

				If strfldLogDescription Is Nothing Then
					scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = strfldLogDescription
				End If

				scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID

				scCommand.ExecuteNonQuery()
			End Using
			' The identity query runs in the same transaction, so it returns the key of the row
			' just inserted, even though that row is not yet committed.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30 ' Seconds
				lngAutoIncrement = CLng(scCommand.ExecuteScalar())
			End Using

			' The returned key belongs to an uncommitted row. If the caller rolls back, no row
			' with this key remains, so it should be used only after the transaction commits.
			Return lngAutoIncrement
		Catch err As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(strDbMethod & ": Error inserting record to table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Function

	Friend Shared Sub Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal lngfldLogID As Long, _
			ByVal dtfldLogDateTime As DateTime, _
			ByVal shtfldOperatorCode As Short, _
			ByVal strfldLogDescription As String, _
			ByVal lngfldLogTypeID As Long _
			)
		Const strDbMethod As String = "clsDbLog.Insert"

		Try
			Const strInsertCommand As String = "INSERT INTO [Log] ([fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID]) VALUES (@fldLogID, @fldLogDateTime, @fldOperatorCode, @fldLogDescription, @fldLogTypeID)"

			' Explicit-key insert inside the caller's transaction. The row becomes permanent only
			' when the caller commits, and IDENTITY_INSERT must already be on in the session.
			Using scCommand As New SqlCommand(strInsertCommand, scConnection, stTransaction)
				scCommand.CommandTimeout = 30 ' Seconds

				scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
				scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode

				If strfldLogDescription Is Nothing Then
					scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = strfldLogDescription
				End If

				scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID

				scCommand.ExecuteNonQuery()
			End Using
		Catch err As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(strDbMethod & ": Error inserting record to table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Sub
	'This method should be private, because it doesn't set all the 
	' necessary fields for the manual keys.
	'This should expose better ways to create the record.
	Friend Shared Sub InsertAutoKeys( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal drRow As clsDbLog.clsDrLog _
			)
		Const strDbMethod As String = "clsDbLog.InsertAutoKeys"

		Try
			Const strInsertCommand As String = "INSERT INTO [Log] ([fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID]) VALUES (@fldLogDateTime, @fldOperatorCode, @fldLogDescription, @fldLogTypeID)"

			' Row-based auto-key insert enlisted in the caller's transaction. Both the INSERT and
			' the @@Identity read run under stTransaction.
			Using scCommand As New SqlCommand(strInsertCommand, scConnection, stTransaction)
				scCommand.CommandTimeout = 30 ' Seconds

				scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldLogDateTime)
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
				scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = drRow(FieldNamefldLogDescription)
				scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)

				scCommand.ExecuteNonQuery()
			End Using
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30 ' Seconds
				' The key written into the row is valid only while the transaction stands; after a
				' rollback the row still holds a key that no longer exists in [Log].
				drRow(FieldNamefldLogID) = scCommand.ExecuteScalar()
			End Using
		Catch err As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(strDbMethod & ": Error inserting record to table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Sub
	'This method should be private, because it doesn't set all the 
	' necessary fields for the auto-increment keys.
	'This should expose better ways to create the record.
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal drRow As clsDbLog.clsDrLog _
			)
		Const strDbMethod As String = "clsDbLog.Insert"

		Try
			Const strInsertCommand As String = "INSERT INTO [Log] ([fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID]) VALUES (@fldLogID, @fldLogDateTime, @fldOperatorCode, @fldLogDescription, @fldLogTypeID)"

			Using scCommand As New SqlCommand(strInsertCommand, scConnection, stTransaction)
				scCommand.CommandTimeout = 30 ' Seconds

				' Every value, including the explicit key, comes from the row unchanged and is
				' sent inside the caller's transaction.
				scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogID)
				scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldLogDateTime)
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
				scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = drRow(FieldNamefldLogDescription)
				scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)

				scCommand.ExecuteNonQuery()
			End Using
		Catch err As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(strDbMethod & ": Error inserting record to table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Sub

#End Region

#Region "Update Methods"
	Friend Shared Sub Update( _
			ByVal lngfldLogID As Long, _
			ByVal dtfldLogDateTime As DateTime, _
			ByVal shtfldOperatorCode As Short, _
			ByVal strfldLogDescription As String, _
			ByVal lngfldLogTypeID As Long _
			)
		Const strDbMethod As String = "clsDbLog.Update"

		Try
			' Overwrites all four data columns of the row whose fldLogID matches. The key itself
			' is only used to find the row and is never changed.
			Const strUpdateCommand As String = "UPDATE [Log] SET [fldLogDateTime] = @fldLogDateTime, [fldOperatorCode] = @fldOperatorCode, [fldLogDescription] = @fldLogDescription, [fldLogTypeID] = @fldLogTypeID WHERE [fldLogID] = @fldLogID"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strUpdateCommand, scConnection)
					scCommand.CommandTimeout = 30 ' Seconds

					scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
					scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode

					' Same Nothing-to-DBNull mapping as the inserts, so passing Nothing clears
					' fldLogDescription to NULL instead of leaving the old text.
					If strfldLogDescription Is Nothing Then
						scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = strfldLogDescription
					End If

					scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID

					' The affected-row count from ExecuteNonQuery is not checked. An fldLogID that
					' matches no row changes nothing and raises no error.
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch err As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Unlike the inserts, the wrapped message says "updating" rather than "inserting", so
			' callers can tell which operation on [Log] failed.
			Throw New ApplicationException(strDbMethod & ": Error updating record in table ""Log"": " & ex.Message, ex)

		Finally
		End Try
	End Sub
#End Region
#End Region

End Class

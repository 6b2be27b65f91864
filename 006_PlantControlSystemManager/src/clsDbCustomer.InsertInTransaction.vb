' Adds rows to the Customer table through an open SqlConnection and a caller-supplied
' SqlTransaction, so every statement here joins the caller's unit of work and commits or rolls
' back with it. Two overloads of Insert take each column as a separate argument, while
' InsertAutoKeys and InsertManualKeys read the same columns from a clsDrCustomer row. The auto-key
' paths leave out fldCustomerID, run the INSERT, then query @@Identity on the same connection and
' transaction to learn the generated key; the manual-key paths send fldCustomerID themselves and
' read nothing back. Every method wraps failures in ApplicationException except
' ThreadAbortException, which passes through untouched.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomer

#Region "Database field names"
	' -------------------------------------------------------------------
	' Database field names
	' -------------------------------------------------------------------
#End Region ' Database field names

#Region "Insert row"
	' -------------------------------------------------------------------
	' Insert row with all parameters except the primary key,
	'  return new auto generated primary key value.
	' -------------------------------------------------------------------
	Friend Shared Function Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal strfldCustomerCode As String, _
			ByVal strfldCustomerName As String, _
			ByVal strfldCustomerAddress As String, _
			ByVal strfldCustomerCity As String, _
			ByVal strfldCustomerState As String, _
			ByVal strfldCustomerPostcode As String, _
			ByVal strfldCustomerTel As String, _
			ByVal strfldCustomerFax As String, _
			ByVal strfldCustomerEmail As String, _
			ByVal strfldCustomerWeb As String, _
			ByVal strfldCustomerABN As String, _
			ByVal strfldCustomerContact1 As String, _
			ByVal strfldCustomerContact2 As String, _
			ByVal blnfldCustomerActive As Nullable(Of Boolean), _
			ByVal lngfldCustomerPoints As Nullable(Of Long)) _
			As Long

		' The caller owns the connection and the transaction: it must open the connection and
		' begin the transaction first, then commit, roll back and close afterwards, because
		' nothing here does any of those. Two commands run in order, the INSERT and then the
		' identity query. Both must use the same connection and transaction, because @@Identity is
		' scoped to the session and SqlClient rejects a command that leaves out the connection's
		' pending transaction.
		Try

			' fldCustomerID is left out so the server generates it. The column list and the VALUES
			' list must stay in the same order, and each placeholder name must match a parameter
			' added below, because SqlClient binds parameters by name, not by position.
			Dim strInsertQuery As String = _
					"INSERT INTO [Customer] (" & _
					"[fldCustomerCode], " & _
					"[fldCustomerName], " & _
					"[fldCustomerAddress], " & _
					"[fldCustomerCity], " & _
					"[fldCustomerState], " & _
					"[fldCustomerPostcode], " & _
					"[fldCustomerTel], " & _
					"[fldCustomerFax], " & _
					"[fldCustomerEmail], " & _
					"[fldCustomerWeb], " & _
					"[fldCustomerABN], " & _
					"[fldCustomerContact1], " & _
					"[fldCustomerContact2], " & _
					"[fldCustomerActive], " & _
					"[fldCustomerPoints]" & _
					") VALUES (" & _
					"@fldCustomerCode, " & _
					"@fldCustomerName, " & _
					"@fldCustomerAddress, " & _
					"@fldCustomerCity, " & _
					"@fldCustomerState, " & _
					"@fldCustomerPostcode, " & _
					"@fldCustomerTel, " & _
					"@fldCustomerFax, " & _
					"@fldCustomerEmail, " & _
					"@fldCustomerWeb, " & _
					"@fldCustomerABN, " & _
					"@fldCustomerContact1, " & _
					"@fldCustomerContact2, " & _
					"@fldCustomerActive, " & _
					"@fldCustomerPoints" & _
					")" ' End of statement
	
			' Using disposes the command even when ExecuteNonQuery throws, before control reaches
			' the Catch blocks.
			Using cmdToExecute As SqlCommand = New SqlCommand(strInsertQuery, scConnection, stTransaction)
				' Each command waits up to 30 seconds before SqlClient gives up and throws, and
				' that error lands in the general Catch below.
				cmdToExecute.CommandTimeout = 30
	
				' Add parameters.
				cmdToExecute.Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = strfldCustomerCode
				' Code and Name, unlike the other text fields, are assigned with no Nothing check,
				' so Nothing is not turned into DBNull. SqlClient treats a parameter whose Value
				' is Nothing as not supplied, so the INSERT then fails and surfaces as the wrapped
				' ApplicationException.
				cmdToExecute.Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = strfldCustomerName
				' Each optional text argument maps Nothing to DBNull.Value so the column gets SQL
				' NULL; an empty string is not Nothing and is stored as an empty string.
				If strfldCustomerAddress Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = strfldCustomerAddress
				End If
				If strfldCustomerCity Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = strfldCustomerCity
				End If
				If strfldCustomerState Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = strfldCustomerState
				End If
				If strfldCustomerPostcode Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = strfldCustomerPostcode
				End If
				If strfldCustomerTel Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = strfldCustomerTel
				End If
				If strfldCustomerFax Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = strfldCustomerFax
				End If
				If strfldCustomerEmail Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = strfldCustomerEmail
				End If
				If strfldCustomerWeb Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = strfldCustomerWeb
				End If
				If strfldCustomerABN Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = strfldCustomerABN
				End If
				If strfldCustomerContact1 Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = strfldCustomerContact1
				End If
				If strfldCustomerContact2 Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = strfldCustomerContact2
				End If
				' A Nullable(Of Boolean) without a value compares equal to Nothing, so an unset
				' flag becomes NULL; True is sent as bit 1 and False as bit 0.
				If blnfldCustomerActive Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = blnfldCustomerActive
				End If
				' The points count follows the same rule: Nothing becomes NULL, while a value such
				' as 250 is sent as BigInt 250.
				If lngfldCustomerPoints Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = lngfldCustomerPoints
				End If
	
				' Execute query.
				cmdToExecute.ExecuteNonQuery()
	
			End Using ' cmdToExecute (Auto dispose)
	
			' @@Identity returns the last identity value generated in this session, so it has to
			' run right after the INSERT and on the same connection and transaction. SQL Server
			' returns it as a numeric value, which ExecuteScalar hands back as a Decimal, and CLng
			' converts it: for example 42D becomes 42L, which is the function's result. If no
			' identity was generated in the session, the result is DBNull and CLng throws.
			Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
	
				' Execute query.
				Insert = CLng(cmdToExecute.ExecuteScalar)
	
			End Using ' cmdToExecute (Auto dispose)
	
		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so that thread aborts are not reported as
			' data errors.
			Throw
		Catch ex As Exception
			' Every other failure, such as a closed connection, a constraint violation or a
			' timeout, is wrapped with the method and table name put before the original message.
			' The original exception stays available as InnerException.
			Throw New ApplicationException("clsDbCustomer.Insert: " & _
					"Error inserting record to table ""Customer"": " & ex.Message, ex)
		End Try

	End Function

	' -------------------------------------------------------------------
	' Insert row with all parameters, without returning primary key.
	' (Auto-insert triggers not supported, and may cause problems.)
	' -------------------------------------------------------------------
	Friend Shared Sub Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal lngfldCustomerID As Long, _
			ByVal strfldCustomerCode As String, _
			ByVal strfldCustomerName As String, _
			ByVal strfldCustomerAddress As String, _
			ByVal strfldCustomerCity As String, _
			ByVal strfldCustomerState As String, _
			ByVal strfldCustomerPostcode As String, _
			ByVal strfldCustomerTel As String, _
			ByVal strfldCustomerFax As String, _
			ByVal strfldCustomerEmail As String, _
			ByVal strfldCustomerWeb As String, _
			ByVal strfldCustomerABN As String, _
			ByVal strfldCustomerContact1 As String, _
			ByVal strfldCustomerContact2 As String, _
			ByVal blnfldCustomerActive As Nullable(Of Boolean), _
			ByVal lngfldCustomerPoints As Nullable(Of Long))

		' In this overload the caller supplies fldCustomerID and nothing is read back. Any
		' rejection by the server, such as a key that already exists, makes the INSERT fail, and
		' the error is wrapped below. Like the auto-key overload, it runs inside the caller's
		' transaction and leaves commit and rollback to the caller.
		Try

			' This is the same statement as the auto-key version, with fldCustomerID added as the
			' first column and the first placeholder; keep both lists aligned when adding a
			' column.
			Dim strInsertQuery As String = _
					"INSERT INTO [Customer] (" & _
					"[fldCustomerID], " & _
					"[fldCustomerCode], " & _
					"[fldCustomerName], " & _
					"[fldCustomerAddress], " & _
					"[fldCustomerCity], " & _
					"[fldCustomerState], " & _
					"[fldCustomerPostcode], " & _
					"[fldCustomerTel], " & _
					"[fldCustomerFax], " & _
					"[fldCustomerEmail], " & _
					"[fldCustomerWeb], " & _
					"[fldCustomerABN], " & _
					"[fldCustomerContact1], " & _
					"[fldCustomerContact2], " & _
					"[fldCustomerActive], " & _
					"[fldCustomerPoints]" & _
					") VALUES (" & _
					"@fldCustomerID, " & _
					"@fldCustomerCode, " & _
					"@fldCustomerName, " & _
					"@fldCustomerAddress, " & _
					"@fldCustomerCity, " & _
					"@fldCustomerState, " & _
					"@fldCustomerPostcode, " & _
					"@fldCustomerTel, " & _
					"@fldCustomerFax, " & _
					"@fldCustomerEmail, " & _
					"@fldCustomerWeb, " & _
					"@fldCustomerABN, " & _
					"@fldCustomerContact1, " & _
					"@fldCustomerContact2, " & _
					"@fldCustomerActive, " & _
					"@fldCustomerPoints" & _
					")" ' End of statement
	
			' One command is enough here, because the key is already known and no identity query
			' follows.
			Using cmdToExecute As SqlCommand = New SqlCommand(strInsertQuery, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
	
				' Add parameters.
				cmdToExecute.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
				cmdToExecute.Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = strfldCustomerCode
				cmdToExecute.Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = strfldCustomerName
				' From here on each field follows the same pattern as the auto-key overload:
				' Nothing becomes DBNull.Value and so SQL NULL, and any other value is sent as it
				' is.
				If strfldCustomerAddress Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = strfldCustomerAddress
				End If
				If strfldCustomerCity Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = strfldCustomerCity
				End If
				If strfldCustomerState Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = strfldCustomerState
				End If
				If strfldCustomerPostcode Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = strfldCustomerPostcode
				End If
				If strfldCustomerTel Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = strfldCustomerTel
				End If
				If strfldCustomerFax Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = strfldCustomerFax
				End If
				If strfldCustomerEmail Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = strfldCustomerEmail
				End If
				If strfldCustomerWeb Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = strfldCustomerWeb
				End If
				If strfldCustomerABN Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = strfldCustomerABN
				End If
				If strfldCustomerContact1 Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = strfldCustomerContact1
				End If
				If strfldCustomerContact2 Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = strfldCustomerContact2
				End If
				If blnfldCustomerActive Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = blnfldCustomerActive
				End If
				If lngfldCustomerPoints Is Nothing Then
					cmdToExecute.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = lngfldCustomerPoints
				End If
	
				' Execute query.
				cmdToExecute.ExecuteNonQuery()
	
			End Using ' cmdToExecute (Auto dispose)
	
		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts pass through unwrapped, as in the auto-key overload.
			Throw
		Catch ex As Exception
			' Other failures, including a duplicate fldCustomerID, are wrapped, and the original
			' is kept as InnerException.
			Throw New ApplicationException("clsDbCustomer.Insert: " & _
					"Error inserting record to table ""Customer"": " & ex.Message, ex)
		End Try

	End Sub

#Region "Insert from data row"

	' -------------------------------------------------------------------
	'  Insert from data row, with auto primary key.
	' -------------------------------------------------------------------
	Friend Shared Sub InsertAutoKeys( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal drRow As clsDbCustomer.clsDrCustomer)

		' Values are read from drRow by field-name constant, and the generated key is written back
		' into the row's fldCustomerID column, so after a successful call the caller's row carries
		' its new key. The row is changed at once even though the caller may still roll the
		' transaction back, in which case the row holds a key that was never committed.
		Try

			' This is the same column list as the argument-based auto-key Insert; fldCustomerID is
			' left out so the server assigns it.
			Dim strInsertQuery As String = _
					"INSERT INTO [Customer] (" & _
					"[fldCustomerCode], " & _
					"[fldCustomerName], " & _
					"[fldCustomerAddress], " & _
					"[fldCustomerCity], " & _
					"[fldCustomerState], " & _
					"[fldCustomerPostcode], " & _
					"[fldCustomerTel], " & _
					"[fldCustomerFax], " & _
					"[fldCustomerEmail], " & _
					"[fldCustomerWeb], " & _
					"[fldCustomerABN], " & _
					"[fldCustomerContact1], " & _
					"[fldCustomerContact2], " & _
					"[fldCustomerActive], " & _
					"[fldCustomerPoints]" & _
					") VALUES (" & _
					"@fldCustomerCode, " & _
					"@fldCustomerName, " & _
					"@fldCustomerAddress, " & _
					"@fldCustomerCity, " & _
					"@fldCustomerState, " & _
					"@fldCustomerPostcode, " & _
					"@fldCustomerTel, " & _
					"@fldCustomerFax, " & _
					"@fldCustomerEmail, " & _
					"@fldCustomerWeb, " & _
					"@fldCustomerABN, " & _
					"@fldCustomerContact1, " & _
					"@fldCustomerContact2, " & _
					"@fldCustomerActive, " & _
					"@fldCustomerPoints" & _
					")" ' End of statement
	
			Using cmdToExecute As SqlCommand = New SqlCommand(strInsertQuery, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
	
				' Add parameters.
				cmdToExecute.Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerCode)
				' Row values are passed straight through, with no Nothing checks: a DBNull stored
				' in the row becomes SQL NULL, and every other object goes to SqlClient as it is.
				cmdToExecute.Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerName)
				cmdToExecute.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerAddress)
				cmdToExecute.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerCity)
				cmdToExecute.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerState)
				cmdToExecute.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerPostcode)
				cmdToExecute.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerTel)
				cmdToExecute.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerFax)
				cmdToExecute.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerEmail)
				cmdToExecute.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerWeb)
				cmdToExecute.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerABN)
				cmdToExecute.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerContact1)
				cmdToExecute.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerContact2)
				' The Bit and BigInt parameters receive whatever object the row holds. SqlClient
				' converts it to the declared type when the command runs, and a value it cannot
				' convert makes the call fail with the wrapped exception.
				cmdToExecute.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = drRow(FieldNamefldCustomerActive)
				cmdToExecute.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerPoints)
	
				' Execute query.
				cmdToExecute.ExecuteNonQuery()
	
			End Using ' cmdToExecute (Auto dispose)
	
			' This must run after the INSERT, in the same session, for @@Identity to return this
			' row's key. The object from ExecuteScalar, a Decimal or DBNull if no identity was
			' generated, is stored in the row without the CLng conversion the function form uses.
			Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
	
				' Execute query.
				drRow(FieldNamefldCustomerID) = cmdToExecute.ExecuteScalar
	
			End Using ' cmdToExecute (Auto dispose)
	
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The message names InsertAutoKeys, and the original exception stays as
			' InnerException.
			Throw New ApplicationException("clsDbCustomer.InsertAutoKeys: " & _
					"Error inserting record to table ""Customer"": " & ex.Message, ex)
		End Try

	End Sub

	' -------------------------------------------------------------------
	'  Insert from data row, specifying primary key, without returning primary key.
	'  (No auto-update triggers allowed.)
	' -------------------------------------------------------------------
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal drRow As clsDbCustomer.clsDrCustomer)

		' The key comes from the row's own fldCustomerID value, and nothing is written back to
		' drRow, so the row is left unchanged whether the call succeeds or fails. The caller must
		' set that key before calling; a DBNull key is sent as NULL, and the server's response to
		' that decides the outcome.
		Try

			' This is the same statement text as the argument-based manual-key Insert; keep all
			' four statements in step when the table gains a column.
			Dim strInsertQuery As String = _
					"INSERT INTO [Customer] (" & _
					"[fldCustomerID], " & _
					"[fldCustomerCode], " & _
					"[fldCustomerName], " & _
					"[fldCustomerAddress], " & _
					"[fldCustomerCity], " & _
					"[fldCustomerState], " & _
					"[fldCustomerPostcode], " & _
					"[fldCustomerTel], " & _
					"[fldCustomerFax], " & _
					"[fldCustomerEmail], " & _
					"[fldCustomerWeb], " & _
					"[fldCustomerABN], " & _
					"[fldCustomerContact1], " & _
					"[fldCustomerContact2], " & _
					"[fldCustomerActive], " & _
					"[fldCustomerPoints]" & _
					") VALUES (" & _
					"@fldCustomerID, " & _
					"@fldCustomerCode, " & _
					"@fldCustomerName, " & _
					"@fldCustomerAddress, " & _
					"@fldCustomerCity, " & _
					"@fldCustomerState, " & _
					"@fldCustomerPostcode, " & _
					"@fldCustomerTel, " & _
					"@fldCustomerFax, " & _
					"@fldCustomerEmail, " & _
					"@fldCustomerWeb, " & _
					"@fldCustomerABN, " & _
					"@fldCustomerContact1, " & _
					"@fldCustomerContact2, " & _
					"@fldCustomerActive, " & _
					"@fldCustomerPoints" & _
					")" ' End of statement
	
			' A single command is enough, because the key came from the row and no identity query
			' is needed.
			Using cmdToExecute As SqlCommand = New SqlCommand(strInsertQuery, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
	
				' Add parameters.
				cmdToExecute.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
				' Each remaining field copies the row value unchanged, so DBNull in the row
				' becomes SQL NULL and no Nothing mapping is applied.
				cmdToExecute.Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerCode)
				cmdToExecute.Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerName)
				cmdToExecute.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerAddress)
				cmdToExecute.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerCity)
				cmdToExecute.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerState)
				cmdToExecute.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerPostcode)
				cmdToExecute.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerTel)
				cmdToExecute.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerFax)
				cmdToExecute.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerEmail)
				cmdToExecute.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerWeb)
				cmdToExecute.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerABN)
				cmdToExecute.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerContact1)
				cmdToExecute.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerContact2)
				cmdToExecute.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = drRow(FieldNamefldCustomerActive)
				cmdToExecute.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerPoints)
	
				' Execute query.
				cmdToExecute.ExecuteNonQuery()
	
			End Using ' cmdToExecute (Auto dispose)
	
		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts pass through unwrapped.
			Throw
		Catch ex As Exception
			' Other failures are wrapped with the table name added to the message, and the
			' original is kept as InnerException.
			Throw New ApplicationException("clsDbCustomer.Insert: " & _
					"Error inserting record to table ""Customer"": " & ex.Message, ex)
		End Try

	End Sub

#End Region ' Insert from data row

#End Region ' Insert row

End Class ' clsDbCustomer

' Writes rows of the ProductionEvents table in SQL Server through parameterized INSERT and UPDATE
' commands, in three families of overloads: ones that open and close their own connection from
' Connection.PcsConnectionString, ones that run on a connection the caller passes in, and ones
' that also enlist a caller's SqlTransaction. Within each family, the identity-generated inserts
' read the new key with SELECT @@Identity on the same connection straight after the insert, and
' the explicit-key inserts send fldProductionEventID themselves. The row-based variants read each
' value from a clsDrProductionEvents item keyed by the FieldName constants, and the AutoKeys forms
' write the new key back into that row. Every method rethrows ThreadAbortException unchanged and
' wraps any other exception in an ApplicationException whose message starts with the method label.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductionEvents

	''' <summary>
	''' Each column has a name constant paired with the SqlDbType it is bound with; the row-based
	''' overloads use the name constants as the item keys on clsDrProductionEvents, so renaming a
	''' column means changing the constant and the SQL text together.
	''' </summary>
	Public Const FieldNamefldProductionEventID As String = "fldProductionEventID"
	''' <summary>
	''' BigInt is bound from a VB Long, so keys range over the full 64-bit signed range.
	''' </summary>
	Public Const FieldTypefldProductionEventID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldProductionEventDate As String = "fldProductionEventDate"
	''' <summary>
	''' SqlDbType.DateTime accepts a narrower range than VB Date, so a default or uninitialized Date
	''' is out of range and makes the command fail.
	''' </summary>
	Public Const FieldTypefldProductionEventDate As SqlDbType = SqlDbType.DateTime
	Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
	''' <summary>
	''' SmallInt matches a VB Short, so operator codes lie within -32768 to 32767.
	''' </summary>
	Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt
	Public Const FieldNamefldProductionEventNote As String = "fldProductionEventNote"
	''' <summary>
	''' VarChar is bound without a size, so the parameter length is taken from the value each time;
	''' the text is sent as single-byte characters.
	''' </summary>
	Public Const FieldTypefldProductionEventNote As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldProductionEventAcknowledged As String = "fldProductionEventAcknowledged"
	''' <summary>
	''' Bit carries the Boolean as 1 for True and 0 for False.
	''' </summary>
	Public Const FieldTypefldProductionEventAcknowledged As SqlDbType = SqlDbType.Bit

	''' <summary>
	''' Inserts a record to the table.
	''' </summary>
	''' <returns>Database identity value of the new record.</returns>
	''' <remarks>Uses <see cref="Connection.PcsConnectionString"/> to open the database connection.</remarks>
	Friend Shared Function Insert( _
	ByVal dtfldProductionEventDate As Date, _
	ByVal shtfldOperatorCode As Short, _
	ByVal strfldProductionEventNote As String, _
	ByVal blnfldProductionEventAcknowledged As Boolean _
	) As Long
		' Self-contained form: one connection is opened for the insert and the identity read and
		' is closed before the value is returned.
		Try
			' The ID column is left out, so the server generates the key and the two following
			' commands must share one session to read it back.
			Dim strSql As String = "INSERT INTO [ProductionEvents] " & _
			"([fldProductionEventDate], " & _
			"[fldOperatorCode], " & _
			"[fldProductionEventNote], " & _
			"[fldProductionEventAcknowledged]) " & _
			"VALUES (@fldProductionEventDate, " & _
			"@fldOperatorCode, " & _
			"@fldProductionEventNote, " & _
			"@fldProductionEventAcknowledged)"
			' The connection is created and owned here, so any open transaction a caller holds
			' elsewhere does not cover this insert.
			Using cnInsert As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnInsert.Open()
				Using cmInsert As New SqlCommand(strSql, cnInsert)
					' 30 seconds per command; a slower server raises a SqlException, which reaches
					' the caller wrapped in an ApplicationException.
					cmInsert.CommandTimeout = 30
					' Parameter names must match the @names in strSql exactly; SqlClient binds by
					' name, so the order of the Add calls does not matter.
					cmInsert.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = dtfldProductionEventDate
					cmInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
					' A Nothing note is not turned into DBNull here, and ADO.NET does not send a
					' parameter whose Value is Nothing, so the statement then fails as missing
					' @fldProductionEventNote.
					cmInsert.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = strfldProductionEventNote
					cmInsert.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = blnfldProductionEventAcknowledged
					cmInsert.ExecuteNonQuery()
				End Using
				' @@Identity reports the last identity value generated in this session, which is
				' why it runs on cnInsert right after the INSERT rather than on a new connection.
				Using cmIdentity As New SqlClient.SqlCommand("SELECT @@Identity", cnInsert)
					cmIdentity.CommandTimeout = 30
					' ExecuteScalar returns the server's numeric value, which CLng turns into
					' Long; for example a server value of 1045 becomes 1045L. If no identity was
					' generated the result is DBNull, CLng throws, and the caller gets an
					' ApplicationException.
					Insert = CLng(cmIdentity.ExecuteScalar)
				End Using
				cnInsert.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is passed on as it is, so it is never reported as a database error.
			Throw
		Catch ex As Exception
			' The inner exception is kept and its text appended, giving for example
			' "clsDbProductionEvents.Insert: Error inserting record to table "ProductionEvents":
			' Timeout expired".
			Throw New ApplicationException("clsDbProductionEvents.Insert: Error inserting record to table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Inserts a record to the table.
	''' </summary>
	''' <remarks>Uses <see cref="Connection.PcsConnectionString"/> to open the database connection.</remarks>
	Friend Shared Sub Insert( _
	ByVal lngfldProductionEventID As Long, _
	ByVal dtfldProductionEventDate As Date, _
	ByVal shtfldOperatorCode As Short, _
	ByVal strfldProductionEventNote As String, _
	ByVal blnfldProductionEventAcknowledged As Boolean _
	)
		Try
			' IDENTITY_INSERT is switched ON and OFF in the same batch as the INSERT, so the
			' explicit fldProductionEventID is accepted only for this one statement on this
			' private connection.
			Dim strSql As String = "SET IDENTITY_INSERT [ProductionEvents] ON; INSERT INTO [ProductionEvents] " & _
			"([fldProductionEventID], " & _
			"[fldProductionEventDate], " & _
			"[fldOperatorCode], " & _
			"[fldProductionEventNote], " & _
			"[fldProductionEventAcknowledged]) " & _
			"VALUES (@fldProductionEventID, " & _
			"@fldProductionEventDate, " & _
			"@fldOperatorCode, " & _
			"@fldProductionEventNote, " & _
			"@fldProductionEventAcknowledged); SET IDENTITY_INSERT [ProductionEvents] OFF"
			' Opening a private connection keeps the IDENTITY_INSERT setting inside a session that
			' is closed once the statement finishes.
			Using cnInsert As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnInsert.Open()
				Using cmInsert As New SqlCommand(strSql, cnInsert)
					cmInsert.CommandTimeout = 30
					' The caller supplies the key, so no identity read follows and nothing is
					' returned.
					cmInsert.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = lngfldProductionEventID
					cmInsert.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = dtfldProductionEventDate
					cmInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
					cmInsert.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = strfldProductionEventNote
					cmInsert.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = blnfldProductionEventAcknowledged
					cmInsert.ExecuteNonQuery()
				End Using
				' The Using block would also close the connection; this explicit Close only runs
				' on the success path.
				cnInsert.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Insert: Error inserting record to table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Inserts a record to the table.
	''' </summary>
	''' <remarks>Uses <see cref="Connection.PcsConnectionString"/> to open the database connection.</remarks>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As PlantControlSystemManager.clsDbProductionEvents.clsDrProductionEvents)
		' Same insert as the self-connecting Insert function, but the values come from drRow and
		' the generated key is stored back into drRow instead of being returned.
		Try
			Dim strSql As String = "INSERT INTO [ProductionEvents] " & _
			"([fldProductionEventDate], " & _
			"[fldOperatorCode], " & _
			"[fldProductionEventNote], " & _
			"[fldProductionEventAcknowledged]) " & _
			"VALUES (@fldProductionEventDate, " & _
			"@fldOperatorCode, " & _
			"@fldProductionEventNote, " & _
			"@fldProductionEventAcknowledged)"
			Using cnInsert As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnInsert.Open()
				Using cmInsert As New SqlCommand(strSql, cnInsert)
					cmInsert.CommandTimeout = 30
					' Row items are passed through unchanged, so a DBNull item is stored as NULL,
					' and a value that cannot convert to the bound SqlDbType fails when the
					' command runs.
					cmInsert.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventDate)
					cmInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(clsDbProductionEvents.FieldNamefldOperatorCode)
					cmInsert.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventNote)
					cmInsert.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventAcknowledged)
					cmInsert.ExecuteNonQuery()
				End Using
				Using cmIdentity As New SqlClient.SqlCommand("SELECT @@Identity", cnInsert)
					cmIdentity.CommandTimeout = 30
					' The raw scalar is assigned without CLng, so converting the server's numeric
					' identity to the ID item's type is left to the row.
					drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventID) = cmIdentity.ExecuteScalar
				End Using
				cnInsert.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.InsertAutoKeys: Error inserting record to table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Inserts a record to the table.
	''' </summary>
	''' <remarks>Uses <see cref="Connection.PcsConnectionString"/> to open the database connection.</remarks>
	Friend Shared Sub InsertManualKeys(ByVal drRow As PlantControlSystemManager.clsDbProductionEvents.clsDrProductionEvents)
		Try
			' Row-driven counterpart of the explicit-key Insert: the key is read from drRow's ID
			' item, under the same IDENTITY_INSERT ON and OFF batch.
			Dim strSql As String = "SET IDENTITY_INSERT [ProductionEvents] ON; INSERT INTO [ProductionEvents] " & _
			"([fldProductionEventID], " & _
			"[fldProductionEventDate], " & _
			"[fldOperatorCode], " & _
			"[fldProductionEventNote], " & _
			"[fldProductionEventAcknowledged]) " & _
			"VALUES (@fldProductionEventID, " & _
			"@fldProductionEventDate, " & _
			"@fldOperatorCode, " & _
			"@fldProductionEventNote, " & _
			"@fldProductionEventAcknowledged); SET IDENTITY_INSERT [ProductionEvents] OFF"
			Using cnInsert As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnInsert.Open()
				Using cmInsert As New SqlCommand(strSql, cnInsert)
					cmInsert.CommandTimeout = 30
					' A DBNull or missing key in drRow is sent as is, and the server then decides
					' whether the row is accepted.
					cmInsert.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventID)
					cmInsert.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventDate)
					cmInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(clsDbProductionEvents.FieldNamefldOperatorCode)
					cmInsert.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventNote)
					cmInsert.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventAcknowledged)
					cmInsert.ExecuteNonQuery()
				End Using
				cnInsert.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Insert: Error inserting record to table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Inserts a record to the table.
	''' </summary>
	''' <returns>Database identity value of the new record.</returns>
	Friend Shared Function Insert( _
	ByVal scConnection As SqlClient.SqlConnection, _
	ByVal dtfldProductionEventDate As Date, _
	ByVal shtfldOperatorCode As Short, _
	ByVal strfldProductionEventNote As String, _
	ByVal blnfldProductionEventAcknowledged As Boolean _
	) As Long
		' The caller owns scConnection: it must already be open, and it is neither opened nor
		' closed here, so several inserts can share one session.
		Try
			Dim strSql As String = "INSERT INTO [ProductionEvents] " & _
			"([fldProductionEventDate], " & _
			"[fldOperatorCode], " & _
			"[fldProductionEventNote], " & _
			"[fldProductionEventAcknowledged]) " & _
			"VALUES (@fldProductionEventDate, " & _
			"@fldOperatorCode, " & _
			"@fldProductionEventNote, " & _
			"@fldProductionEventAcknowledged)"
			' The command is created without a transaction, so if the caller has a transaction
			' pending on this connection SqlClient rejects it; the transactional overloads cover
			' that case.
			Using cmInsert As New SqlCommand(strSql, scConnection)
				cmInsert.CommandTimeout = 30
				cmInsert.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = dtfldProductionEventDate
				cmInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				cmInsert.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = strfldProductionEventNote
				cmInsert.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = blnfldProductionEventAcknowledged
				cmInsert.ExecuteNonQuery()
			End Using
			' The identity read relies on scConnection still being the session that ran the
			' INSERT, with no other identity-generating statement in between.
			Using cmIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				cmIdentity.CommandTimeout = 30
				' Same conversion as the self-connecting form: CLng of the returned numeric, or an
				' ApplicationException when the result is DBNull.
				Insert = CLng(cmIdentity.ExecuteScalar)
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Insert: Error inserting record to table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Inserts a record to the table.
	''' </summary>
	Friend Shared Sub Insert( _
	ByVal scConnection As SqlClient.SqlConnection, _
	ByVal lngfldProductionEventID As Long, _
	ByVal dtfldProductionEventDate As Date, _
	ByVal shtfldOperatorCode As Short, _
	ByVal strfldProductionEventNote As String, _
	ByVal blnfldProductionEventAcknowledged As Boolean _
	)
		Try
			' Unlike the self-connecting explicit-key Insert, this text has no SET
			' IDENTITY_INSERT, so the caller's session must already allow explicit values in
			' fldProductionEventID for the insert to succeed.
			Dim strSql As String = "INSERT INTO [ProductionEvents] " & _
			"([fldProductionEventID], " & _
			"[fldProductionEventDate], " & _
			"[fldOperatorCode], " & _
			"[fldProductionEventNote], " & _
			"[fldProductionEventAcknowledged]) " & _
			"VALUES (@fldProductionEventID, " & _
			"@fldProductionEventDate, " & _
			"@fldOperatorCode, " & _
			"@fldProductionEventNote, " & _
			"@fldProductionEventAcknowledged)"
			' Runs on the caller's open connection; no identity read follows because the key is
			' supplied.
			Using cmInsert As New SqlCommand(strSql, scConnection)
				cmInsert.CommandTimeout = 30
				cmInsert.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = lngfldProductionEventID
				cmInsert.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = dtfldProductionEventDate
				cmInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				cmInsert.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = strfldProductionEventNote
				cmInsert.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = blnfldProductionEventAcknowledged
				cmInsert.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Insert: Error inserting record to table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Inserts a record to the table.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	ByVal scConnection As SqlClient.SqlConnection, _
	ByVal drRow As PlantControlSystemManager.clsDbProductionEvents.clsDrProductionEvents _
	)
		Try
			' Caller-connection version of the row-driven auto-key insert; scConnection must be
			' open, and the same session is used for the identity read.
			Dim strSql As String = "INSERT INTO [ProductionEvents] " & _
			"([fldProductionEventDate], " & _
			"[fldOperatorCode], " & _
			"[fldProductionEventNote], " & _
			"[fldProductionEventAcknowledged]) " & _
			"VALUES (@fldProductionEventDate, " & _
			"@fldOperatorCode, " & _
			"@fldProductionEventNote, " & _
			"@fldProductionEventAcknowledged)"
			' As in the other row-based overloads, each value comes from drRow by its FieldName
			' constant.
			Using cmInsert As New SqlCommand(strSql, scConnection)
				cmInsert.CommandTimeout = 30
				cmInsert.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventDate)
				cmInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(clsDbProductionEvents.FieldNamefldOperatorCode)
				cmInsert.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventNote)
				cmInsert.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventAcknowledged)
				cmInsert.ExecuteNonQuery()
			End Using
			Using cmIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				cmIdentity.CommandTimeout = 30
				' Writing the key into drRow is the only output, so callers read the new ID from
				' the row after the call.
				drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventID) = cmIdentity.ExecuteScalar
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.InsertAutoKeys: Error inserting record to table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Inserts a record to the table.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	ByVal scConnection As SqlClient.SqlConnection, _
	ByVal drRow As PlantControlSystemManager.clsDbProductionEvents.clsDrProductionEvents _
	)
		Try
			' This text has no SET IDENTITY_INSERT either; explicit keys from drRow need the
			' caller's session to permit them.
			Dim strSql As String = "INSERT INTO [ProductionEvents] " & _
			"([fldProductionEventID], " & _
			"[fldProductionEventDate], " & _
			"[fldOperatorCode], " & _
			"[fldProductionEventNote], " & _
			"[fldProductionEventAcknowledged]) " & _
			"VALUES (@fldProductionEventID, " & _
			"@fldProductionEventDate, " & _
			"@fldOperatorCode, " & _
			"@fldProductionEventNote, " & _
			"@fldProductionEventAcknowledged)"
			Using cmInsert As New SqlCommand(strSql, scConnection)
				cmInsert.CommandTimeout = 30
				' The key comes from drRow's ID item rather than a parameter, so the row must hold
				' the intended ID before the call.
				cmInsert.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventID)
				cmInsert.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventDate)
				cmInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(clsDbProductionEvents.FieldNamefldOperatorCode)
				cmInsert.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventNote)
				cmInsert.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventAcknowledged)
				cmInsert.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Insert: Error inserting record to table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Inserts a record to the table.
	''' </summary>
	''' <returns>Database identity value of the new record.</returns>
	Friend Shared Function Insert( _
	ByVal scConnection As SqlClient.SqlConnection, _
	ByVal stTransaction As SqlClient.SqlTransaction, _
	ByVal dtfldProductionEventDate As Date, _
	ByVal shtfldOperatorCode As Short, _
	ByVal strfldProductionEventNote As String, _
	ByVal blnfldProductionEventAcknowledged As Boolean _
	) As Long
		' Transactional form: both the insert and the identity read are enlisted in stTransaction,
		' so the row is only kept if the caller commits.
		Try
			Dim strSql As String = "INSERT INTO [ProductionEvents] " & _
			"([fldProductionEventDate], " & _
			"[fldOperatorCode], " & _
			"[fldProductionEventNote], " & _
			"[fldProductionEventAcknowledged]) " & _
			"VALUES (@fldProductionEventDate, " & _
			"@fldOperatorCode, " & _
			"@fldProductionEventNote, " & _
			"@fldProductionEventAcknowledged)"
			' Passing stTransaction is required whenever the connection has an active transaction,
			' since SqlClient refuses a command on that connection without it.
			Using cmInsert As New SqlCommand(strSql, scConnection, stTransaction)
				cmInsert.CommandTimeout = 30
				cmInsert.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = dtfldProductionEventDate
				cmInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				cmInsert.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = strfldProductionEventNote
				cmInsert.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = blnfldProductionEventAcknowledged
				cmInsert.ExecuteNonQuery()
			End Using
			' The identity read shares the transaction and the session, so it sees the value
			' generated by the INSERT just above.
			Using cmIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmIdentity.CommandTimeout = 30
				' If the caller later rolls back, the Long returned here identifies a row that no
				' longer exists.
				Insert = CLng(cmIdentity.ExecuteScalar)
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Insert: Error inserting record to table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Inserts a record to the table.
	''' </summary>
	Friend Shared Sub Insert( _
	ByVal scConnection As SqlClient.SqlConnection, _
	ByVal stTransaction As SqlClient.SqlTransaction, _
	ByVal lngfldProductionEventID As Long, _
	ByVal dtfldProductionEventDate As Date, _
	ByVal shtfldOperatorCode As Short, _
	ByVal strfldProductionEventNote As String, _
	ByVal blnfldProductionEventAcknowledged As Boolean _
	)
		Try
			' Explicit-key insert inside the caller's transaction; as with the other
			' caller-connection explicit-key overloads, no IDENTITY_INSERT switching is done here.
			Dim strSql As String = "INSERT INTO [ProductionEvents] " & _
			"([fldProductionEventID], " & _
			"[fldProductionEventDate], " & _
			"[fldOperatorCode], " & _
			"[fldProductionEventNote], " & _
			"[fldProductionEventAcknowledged]) " & _
			"VALUES (@fldProductionEventID, " & _
			"@fldProductionEventDate, " & _
			"@fldOperatorCode, " & _
			"@fldProductionEventNote, " & _
			"@fldProductionEventAcknowledged)"
			' Enlisting in stTransaction ties this insert to the caller's commit or rollback.
			Using cmInsert As New SqlCommand(strSql, scConnection, stTransaction)
				cmInsert.CommandTimeout = 30
				cmInsert.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = lngfldProductionEventID
				cmInsert.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = dtfldProductionEventDate
				cmInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				cmInsert.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = strfldProductionEventNote
				cmInsert.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = blnfldProductionEventAcknowledged
				cmInsert.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Insert: Error inserting record to table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Inserts a record to the table.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	ByVal scConnection As SqlClient.SqlConnection, _
	ByVal stTransaction As SqlClient.SqlTransaction, _
	ByVal drRow As PlantControlSystemManager.clsDbProductionEvents.clsDrProductionEvents _
	)
		Try
			' Transactional row-driven auto-key insert: drRow supplies the values and receives the
			' generated key.
			Dim strSql As String = "INSERT INTO [ProductionEvents] " & _
			"([fldProductionEventDate], " & _
			"[fldOperatorCode], " & _
			"[fldProductionEventNote], " & _
			"[fldProductionEventAcknowledged]) " & _
			"VALUES (@fldProductionEventDate, " & _
			"@fldOperatorCode, " & _
			"@fldProductionEventNote, " & _
			"@fldProductionEventAcknowledged)"
			' Both commands take stTransaction, and the order matters: the identity read must
			' follow the insert within the same transaction and session.
			Using cmInsert As New SqlCommand(strSql, scConnection, stTransaction)
				cmInsert.CommandTimeout = 30
				cmInsert.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventDate)
				cmInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(clsDbProductionEvents.FieldNamefldOperatorCode)
				cmInsert.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventNote)
				cmInsert.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventAcknowledged)
				cmInsert.ExecuteNonQuery()
			End Using
			' The row is updated even though the transaction may still be rolled back, so drRow
			' can then hold a key that was never committed.
			Using cmIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmIdentity.CommandTimeout = 30
				' The raw scalar is stored in the ID item with no conversion here, as in the other
				' AutoKeys overloads.
				drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventID) = cmIdentity.ExecuteScalar
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.InsertAutoKeys: Error inserting record to table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Inserts a record to the table.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	ByVal scConnection As SqlClient.SqlConnection, _
	ByVal stTransaction As SqlClient.SqlTransaction, _
	ByVal drRow As PlantControlSystemManager.clsDbProductionEvents.clsDrProductionEvents _
	)
		Try
			' Transactional row-driven explicit-key insert; the key is taken from drRow and the
			' session must permit explicit identity values.
			Dim strSql As String = "INSERT INTO [ProductionEvents] " & _
			"([fldProductionEventID], " & _
			"[fldProductionEventDate], " & _
			"[fldOperatorCode], " & _
			"[fldProductionEventNote], " & _
			"[fldProductionEventAcknowledged]) " & _
			"VALUES (@fldProductionEventID, " & _
			"@fldProductionEventDate, " & _
			"@fldOperatorCode, " & _
			"@fldProductionEventNote, " & _
			"@fldProductionEventAcknowledged)"
			' Enlisted in stTransaction, so the caller decides through commit or rollback whether
			' this row persists.
			Using cmInsert As New SqlCommand(strSql, scConnection, stTransaction)
				cmInsert.CommandTimeout = 30
				cmInsert.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventID)
				cmInsert.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventDate)
				cmInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(clsDbProductionEvents.FieldNamefldOperatorCode)
				cmInsert.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventNote)
				cmInsert.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = drRow.Item(clsDbProductionEvents.FieldNamefldProductionEventAcknowledged)
				cmInsert.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Insert: Error inserting record to table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Updates a record in the table.
	''' </summary>
	''' <remarks>Uses <see cref="Connection.PcsConnectionString"/> to open the database connection.</remarks>
	Friend Shared Sub Update( _
	ByVal lngfldProductionEventID As Long, _
	ByVal dtfldProductionEventDate As Date, _
	ByVal shtfldOperatorCode As Short, _
	ByVal strfldProductionEventNote As String, _
	ByVal blnfldProductionEventAcknowledged As Boolean _
	)
		' Overwrites all four data columns of the row whose key equals lngfldProductionEventID, on
		' a connection opened just for this call.
		Try
			' Every non-key column is set, so callers must pass the current values of any field
			' they do not mean to change.
			Dim strSql As String = "UPDATE [ProductionEvents] SET " & _
			"[fldProductionEventDate] = @fldProductionEventDate, " & _
			"[fldOperatorCode] = @fldOperatorCode, " & _
			"[fldProductionEventNote] = @fldProductionEventNote, " & _
			"[fldProductionEventAcknowledged] = @fldProductionEventAcknowledged " & _
			"WHERE [fldProductionEventID] = @fldProductionEventID"
			' The connection is private, so this update is outside any transaction the caller
			' holds on another connection.
			Using cnUpdate As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnUpdate.Open()
				Using cmUpdate As New SqlCommand(strSql, cnUpdate)
					cmUpdate.CommandTimeout = 30
					cmUpdate.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = lngfldProductionEventID
					cmUpdate.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = dtfldProductionEventDate
					cmUpdate.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
					cmUpdate.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = strfldProductionEventNote
					cmUpdate.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = blnfldProductionEventAcknowledged
					' The affected-row count is discarded, so an ID that matches no row finishes
					' without an error and without changing anything.
					cmUpdate.ExecuteNonQuery()
				End Using
				cnUpdate.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The label reads "Update", which tells update failures apart from insert failures in
			' logged messages.
			Throw New ApplicationException("clsDbProductionEvents.Update: Error updating record in table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

End Class

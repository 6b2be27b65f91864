' Writes rows to the ServiceTasks table with parameterized INSERT and UPDATE statements. The
' insert methods either send a key value taken from the caller or the row, or leave the key to the
' database and read it back with SELECT @@Identity. They run on a caller-supplied connection that
' must already be open, optionally inside the caller's transaction, and leave opening and closing
' to the caller. The update methods instead open and close their own connection from
' Connection.PcsConnectionString, so they never join a transaction the caller holds. Every failure
' except a thread abort is rethrown as an ApplicationException that keeps the original exception
' as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbServiceTasks

	''' <summary>
	''' Inserts a row together with its own key value on the caller's open connection, without
	''' setting a transaction on the command. SqlClient refuses to run a command without its
	''' Transaction set while the connection has a pending local transaction, so use this overload
	''' only when none is open; otherwise use the overload that takes a SqlTransaction.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbServiceTasks.clsDrServiceTasks)
		Dim strSQL As String
		Try
			' The column list includes the key column, so the caller decides the ID. If that
			' column is an identity column, SQL Server rejects an explicit value unless
			' IDENTITY_INSERT is on for the table in this session.
			strSQL = "INSERT INTO [ServiceTasks] ([fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], " & _
				"[fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters]) " & _
				"VALUES (@fldServiceTasksID, @fldServiceTasksDescription, @fldServiceTasksSchedule, @fldServiceTasksExecuted, @fldServiceTasksActive, @fldServiceTasksDays, " & _
				"@fldServiceTasksTypeID, @fldServiceTasksPriority, @fldServiceTasksNote, @fldServiceTasksParameters)"
			' The Using block disposes only the command; the connection stays open and remains the
			' caller's to close.
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSQL
				cmdToExecute.CommandType = CommandType.Text
				' Thirty seconds per command; a lock wait or slow server beyond that raises a
				' timeout, which ends up wrapped by the catch below.
				cmdToExecute.CommandTimeout = 30
				' Row-based overloads do no Nothing check: each parameter gets exactly what the
				' row indexer returns for that field, so a missing value must already be DBNull in
				' the row for the column to receive NULL.
				cmdToExecute.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksID)
                ' VarChar parameters are added without a size, so SqlClient infers the size from
                ' the length of each value at execution time.
                cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksDescription)
                cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = drRow(FieldNamefldServiceTasksSchedule)
                cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = drRow(FieldNamefldServiceTasksExecuted)
                cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = drRow(FieldNamefldServiceTasksActive)
                cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksDays)
                cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksTypeID)
                cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = drRow(FieldNamefldServiceTasksPriority)
                cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksNote)
                cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksParameters)
                cmdToExecute.ExecuteNonQuery()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			' The original exception, such as a SqlException for a constraint violation, stays
			' reachable through InnerException. The message prefix is the same as in the Insert
			' overloads, so the stack trace rather than the text shows which method failed.
			Throw New System.ApplicationException("clsDbServiceTasks.Insert: Error inserting record to table ""ServiceTasks"": " & Ex.Message, Ex)
		End Try
	End Sub


	''' <summary>
	''' Inserts a row without a key and returns the key the database generated for it. The
	''' connection must be open; stTransaction may be Nothing only when no local transaction is
	''' pending on that connection. Both the insert and the key lookup run on the same connection
	''' and transaction.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldServiceTasksDescription As String, ByVal dtfldServiceTasksSchedule As DateTime, ByVal dtfldServiceTasksExecuted As DateTime, ByVal blnfldServiceTasksActive As Boolean, ByVal strfldServiceTasksDays As String, ByVal lngfldServiceTasksTypeID As Long, ByVal intfldServiceTasksPriority As Integer, ByVal strfldServiceTasksNote As String, ByVal strfldServiceTasksParameters As String) As Long
		Dim strSQL As String
		Try
			' The key column is left out so that the database supplies its value.
			strSQL = "INSERT INTO [ServiceTasks] ([fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], " & _
				"[fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters]) " & _
				"VALUES (@fldServiceTasksDescription, @fldServiceTasksSchedule, @fldServiceTasksExecuted, @fldServiceTasksActive, @fldServiceTasksDays, " & _
				"@fldServiceTasksTypeID, @fldServiceTasksPriority, @fldServiceTasksNote, @fldServiceTasksParameters)"
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				' Both commands in this method must carry the same transaction, because SqlClient
				' requires every command on a connection with a pending transaction to reference
				' it.
				cmdToExecute.Transaction = stTransaction
				cmdToExecute.CommandText = strSQL
				cmdToExecute.CommandType = CommandType.Text
				cmdToExecute.CommandTimeout = 30
                ' Unlike the optional strings below, the description is not mapped to DBNull. A
                ' Nothing value leaves this parameter with no value, and SqlClient then reports it
                ' as not supplied, so callers must pass a string.
                cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = strfldServiceTasksDescription
                ' SQL Server datetime starts at 1 January 1753, so a DateTime earlier than that,
                ' such as an uninitialized DateTime.MinValue in year 1, fails here instead of
                ' being stored.
                cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = dtfldServiceTasksSchedule
                cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = dtfldServiceTasksExecuted
                cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = blnfldServiceTasksActive
                ' Only Nothing becomes NULL in the column; any other string, including an empty
                ' one, is stored exactly as given. The same rule applies to the note and parameter
                ' fields below.
                If strfldServiceTasksDays Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = strfldServiceTasksDays
                End If
                cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = lngfldServiceTasksTypeID
                cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = intfldServiceTasksPriority
                If strfldServiceTasksNote Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = strfldServiceTasksNote
                End If
                If strfldServiceTasksParameters Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = strfldServiceTasksParameters
                End If
                ' The insert must finish before the identity query, since @@Identity reports the
                ' last identity value generated in the session.
                cmdToExecute.ExecuteNonQuery()
			End Using
			' The identity is read on the same connection, and therefore the same session, as the
			' insert. A new connection would be a different session with no identity value of its
			' own. @@Identity also covers inserts made by triggers in any scope, so a trigger that
			' writes to another identity table would change the value returned.
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.Transaction = stTransaction
				cmdToExecute.CommandText = "SELECT @@Identity"
				cmdToExecute.CommandType = CommandType.Text
				cmdToExecute.CommandTimeout = 30

				' SQL Server returns @@Identity as a numeric value, which arrives as a Decimal;
				' for example Decimal 42 converts to the Long 42. If no identity was generated,
				' the result is DBNull, the conversion throws, and the catch below wraps the
				' error.
				Return CType(cmdToExecute.ExecuteScalar(), Long)
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbServiceTasks.Insert: Error inserting record to table ""ServiceTasks"": " & Ex.Message, Ex)
		End Try
	End Function


	''' <summary>
	''' Inserts a row with a caller-chosen key inside the caller's transaction and returns nothing.
	''' Nullable strings are mapped to DBNull exactly as in the overload above that returns the
	''' generated key.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldServiceTasksID As Long, ByVal strfldServiceTasksDescription As String, ByVal dtfldServiceTasksSchedule As DateTime, ByVal dtfldServiceTasksExecuted As DateTime, ByVal blnfldServiceTasksActive As Boolean, ByVal strfldServiceTasksDays As String, ByVal lngfldServiceTasksTypeID As Long, ByVal intfldServiceTasksPriority As Integer, ByVal strfldServiceTasksNote As String, ByVal strfldServiceTasksParameters As String)
		Dim strSQL As String
		Try
			strSQL = "INSERT INTO [ServiceTasks] ([fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], " & _
				"[fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters]) " & _
				"VALUES (@fldServiceTasksID, @fldServiceTasksDescription, @fldServiceTasksSchedule, @fldServiceTasksExecuted, @fldServiceTasksActive, @fldServiceTasksDays, " & _
				"@fldServiceTasksTypeID, @fldServiceTasksPriority, @fldServiceTasksNote, @fldServiceTasksParameters)"
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.Transaction = stTransaction
				cmdToExecute.CommandText = strSQL
				cmdToExecute.CommandType = CommandType.Text
				cmdToExecute.CommandTimeout = 30
                ' The key is sent as given. If the column is unique, an ID that already exists
                ' makes the database reject the insert, which surfaces as the wrapped exception.
                cmdToExecute.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = lngfldServiceTasksID
                cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = strfldServiceTasksDescription
                cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = dtfldServiceTasksSchedule
                cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = dtfldServiceTasksExecuted
                cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = blnfldServiceTasksActive
                If strfldServiceTasksDays Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = strfldServiceTasksDays
                End If
                cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = lngfldServiceTasksTypeID
                cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = intfldServiceTasksPriority
                If strfldServiceTasksNote Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = strfldServiceTasksNote
                End If
                If strfldServiceTasksParameters Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = strfldServiceTasksParameters
                End If
                cmdToExecute.ExecuteNonQuery()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbServiceTasks.Insert: Error inserting record to table ""ServiceTasks"": " & Ex.Message, Ex)
		End Try
	End Sub


	''' <summary>
	''' Inserts the row's values without its key, then writes the generated key back into the row's
	''' ID field. The caller's row object is therefore modified, and it holds the database key only
	''' if both statements succeed.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbServiceTasks.clsDrServiceTasks)
		Dim strSQL As String
		Try
			strSQL = "INSERT INTO [ServiceTasks] ([fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], " & _
				"[fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters]) " & _
				"VALUES (@fldServiceTasksDescription, @fldServiceTasksSchedule, @fldServiceTasksExecuted, @fldServiceTasksActive, @fldServiceTasksDays, " & _
				"@fldServiceTasksTypeID, @fldServiceTasksPriority, @fldServiceTasksNote, @fldServiceTasksParameters)"
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.Transaction = stTransaction
				cmdToExecute.CommandText = strSQL
				cmdToExecute.CommandType = CommandType.Text
				cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksDescription)
                cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = drRow(FieldNamefldServiceTasksSchedule)
                cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = drRow(FieldNamefldServiceTasksExecuted)
                cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = drRow(FieldNamefldServiceTasksActive)
                cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksDays)
                cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksTypeID)
                cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = drRow(FieldNamefldServiceTasksPriority)
                cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksNote)
                cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksParameters)
                cmdToExecute.ExecuteNonQuery()
			End Using
			' This runs on the same connection and transaction as the insert for the same
			' per-session reason as in the Insert function; a separate connection would not see
			' this session's identity value.
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.Transaction = stTransaction
				cmdToExecute.CommandText = "SELECT @@Identity"
				cmdToExecute.CommandType = CommandType.Text
				cmdToExecute.CommandTimeout = 30

				' The raw ExecuteScalar result, a Decimal or DBNull, is assigned as-is. Any
				' conversion to the ID field's type is left to the row's indexer.
				drRow(FieldNamefldServiceTasksID) = cmdToExecute.ExecuteScalar()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbServiceTasks.InsertAutoKeys: Error inserting record to table ""ServiceTasks"": " & Ex.Message, Ex)
		End Try
	End Sub


	''' <summary>
	''' Same insert as the first InsertManualKeys, but the command joins the caller's transaction.
	''' The row must already hold a key value, and the connection must be open.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbServiceTasks.clsDrServiceTasks)
		Dim strSQL As String
		Try
			strSQL = "INSERT INTO [ServiceTasks] ([fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], " & _
				"[fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters]) " & _
				"VALUES (@fldServiceTasksID, @fldServiceTasksDescription, @fldServiceTasksSchedule, @fldServiceTasksExecuted, @fldServiceTasksActive, @fldServiceTasksDays, " & _
				"@fldServiceTasksTypeID, @fldServiceTasksPriority, @fldServiceTasksNote, @fldServiceTasksParameters)"
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.Transaction = stTransaction
				cmdToExecute.CommandText = strSQL
				cmdToExecute.CommandType = CommandType.Text
				cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksID)
                cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksDescription)
                cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = drRow(FieldNamefldServiceTasksSchedule)
                cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = drRow(FieldNamefldServiceTasksExecuted)
                cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = drRow(FieldNamefldServiceTasksActive)
                cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksDays)
                cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksTypeID)
                cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = drRow(FieldNamefldServiceTasksPriority)
                cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksNote)
                cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksParameters)
                cmdToExecute.ExecuteNonQuery()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbServiceTasks.Insert: Error inserting record to table ""ServiceTasks"": " & Ex.Message, Ex)
		End Try
	End Sub


	''' <summary>
	''' Overwrites every non-key column of the row whose ID matches, on a fresh connection of its
	''' own, so the change commits independently of any caller transaction. The affected row count
	''' is ignored: an ID with no matching row updates nothing and raises no error.
	''' </summary>
	Friend Shared Sub Update(ByVal lngfldServiceTasksID As Long, ByVal strfldServiceTasksDescription As String, ByVal dtfldServiceTasksSchedule As DateTime, ByVal dtfldServiceTasksExecuted As DateTime, ByVal blnfldServiceTasksActive As Boolean, ByVal strfldServiceTasksDays As String, ByVal lngfldServiceTasksTypeID As Long, ByVal intfldServiceTasksPriority As Integer, ByVal strfldServiceTasksNote As String, ByVal strfldServiceTasksParameters As String)
		Dim strSQL As String
		Try
			' All nine data columns are always set, so any field a caller leaves at a default
			' value overwrites the stored value. Use the ParamArray overload to change only some
			' of the columns.
			strSQL = "UPDATE [ServiceTasks] " & _
				"SET " & _
				"[fldServiceTasksDescription] = @fldServiceTasksDescription, " & _
				"[fldServiceTasksSchedule] = @fldServiceTasksSchedule, " & _
				"[fldServiceTasksExecuted] = @fldServiceTasksExecuted, " & _
				"[fldServiceTasksActive] = @fldServiceTasksActive, " & _
				"[fldServiceTasksDays] = @fldServiceTasksDays, " & _
				"[fldServiceTasksTypeID] = @fldServiceTasksTypeID, " & _
				"[fldServiceTasksPriority] = @fldServiceTasksPriority, " & _
				"[fldServiceTasksNote] = @fldServiceTasksNote, " & _
				"[fldServiceTasksParameters] = @fldServiceTasksParameters " & _
				"WHERE [fldServiceTasksID] = @fldServiceTasksID"
			' The connection is created, opened and disposed within this call, so it cannot see
			' rows inserted by an uncommitted transaction on another connection, and it may block
			' on their locks until the command timeout expires.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
					cmdToExecute.CommandText = strSQL
					cmdToExecute.CommandType = CommandType.Text
					cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = lngfldServiceTasksID
                    ' As in the Insert methods, a Nothing description leaves this parameter
                    ' without a value and the update fails, while the three optional strings below
                    ' become NULL.
                    cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = strfldServiceTasksDescription
                    cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = dtfldServiceTasksSchedule
                    cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = dtfldServiceTasksExecuted
                    cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = blnfldServiceTasksActive
                    If strfldServiceTasksDays Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = strfldServiceTasksDays
                    End If
                    cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = lngfldServiceTasksTypeID
                    cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = intfldServiceTasksPriority
                    If strfldServiceTasksNote Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = strfldServiceTasksNote
                    End If
                    If strfldServiceTasksParameters Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = strfldServiceTasksParameters
                    End If
                    cmdToExecute.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbServiceTasks.Update: Error updating record in table ""ServiceTasks"": " & Ex.Message, Ex)
		End Try
	End Sub


	''' <summary>
	''' Writes all of the row's non-key values to the database row that has the same ID, using its
	''' own connection. The row's key field selects the target and is not changed itself.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDbServiceTasks.clsDrServiceTasks)
		Dim strSQL As String
		Try
			strSQL = "UPDATE [ServiceTasks] " & _
				"SET " & _
				"[fldServiceTasksDescription] = @fldServiceTasksDescription, " & _
				"[fldServiceTasksSchedule] = @fldServiceTasksSchedule, " & _
				"[fldServiceTasksExecuted] = @fldServiceTasksExecuted, " & _
				"[fldServiceTasksActive] = @fldServiceTasksActive, " & _
				"[fldServiceTasksDays] = @fldServiceTasksDays, " & _
				"[fldServiceTasksTypeID] = @fldServiceTasksTypeID, " & _
				"[fldServiceTasksPriority] = @fldServiceTasksPriority, " & _
				"[fldServiceTasksNote] = @fldServiceTasksNote, " & _
				"[fldServiceTasksParameters] = @fldServiceTasksParameters " & _
				"WHERE [fldServiceTasksID] = @fldServiceTasksID"
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
					cmdToExecute.CommandText = strSQL
					cmdToExecute.CommandType = CommandType.Text
					cmdToExecute.CommandTimeout = 30
                    ' The row's key value is placed in the WHERE clause; if it matches no row,
                    ' nothing is updated and no error is raised.
                    cmdToExecute.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksID)
                    cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksDescription)
                    cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = drRow(FieldNamefldServiceTasksSchedule)
                    cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = drRow(FieldNamefldServiceTasksExecuted)
                    cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = drRow(FieldNamefldServiceTasksActive)
                    ' Values go to the parameters exactly as the row holds them, so NULL is stored
                    ' only where the row already contains DBNull.
                    cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksDays)
                    cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksTypeID)
                    cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = drRow(FieldNamefldServiceTasksPriority)
                    cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksNote)
                    cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksParameters)
                    cmdToExecute.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbServiceTasks.Update: Error updating record in table ""ServiceTasks"": " & Ex.Message, Ex)
		End Try
	End Sub


	''' <summary>
	''' Updates only the columns named by the supplied parameters for one ID. Each parameter's name,
	''' minus the '@', is used as the column name, so the caller must set each parameter's name,
	''' type and value.
	''' </summary>
	Friend Shared Sub Update(ByVal lngfldServiceTasksID As Long, ByVal ParamArray aspParams() As SqlParameter)
		Dim strSQL As String
		Dim strUpdateFields As New List(Of String)
		Try
			' At least one parameter is needed: with none, the SET list is empty, the statement is
			' not valid SQL, and the database error is wrapped below.
			For Each cpParam As SqlParameter In aspParams
				' This check runs inside the Try, so the ApplicationException it throws is itself
				' wrapped in the outer ApplicationException below.
				If cpParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cpParam.ParameterName)
				End If
				' Builds each assignment from the parameter name. For example,
				' "@fldServiceTasksPriority" becomes "[fldServiceTasksPriority] =
				' @fldServiceTasksPriority". TrimStart removes every leading '@', not just the
				' first.
				strUpdateFields.Add("[" & cpParam.ParameterName.TrimStart("@"c) & "] = " & cpParam.ParameterName)
			Next
			' The WHERE clause depends on @fldServiceTasksID, which is added separately below.
			' Passing a parameter with that name, or passing the same name twice, declares the
			' variable twice in the batch, and SQL Server rejects it.
			strSQL = "UPDATE [ServiceTasks] " & _
				"SET " & String.Join(", ", strUpdateFields.ToArray) & " " & _
				"WHERE [fldServiceTasksID] = @fldServiceTasksID"
			' Like the other updates, this uses its own connection and ignores the affected row
			' count, so an unknown ID passes silently.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
					cmdToExecute.CommandText = strSQL
					cmdToExecute.CommandType = CommandType.Text
					cmdToExecute.CommandTimeout = 30
                    ' The key parameter is added first; the caller's parameters follow and fill
                    ' the SET list in the order they were given.
                    cmdToExecute.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = lngfldServiceTasksID
					' AddRange adds the caller's own SqlParameter objects to this command. A
					' SqlParameter can belong to only one parameter collection, so build new
					' parameter objects for each call instead of reusing them.
					cmdToExecute.Parameters.AddRange(aspParams)
					cmdToExecute.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			' Errors from building the statement, from the '@' check, and from executing it all
			' leave the method through this one wrapper, which keeps the cause as InnerException.
			Throw New System.ApplicationException("clsDbServiceTasks.Update: Error updating record in table ""ServiceTasks"": " & Ex.Message, Ex)
		End Try
	End Sub

End Class

' Reads and writes DeltaUpdates records through parameterized SQL Server commands; each record
' holds a table name, a primary key and an operation code. Insert, InsertAutoKeys and
' InsertManualKeys each come in three forms: one opens its own connection from
' Connection.RalbetoConnectionString, one uses a connection the caller supplies, and one also
' takes a transaction. Auto-key forms let the server generate DeltaID and read it back with SELECT
' @@Identity on the same connection. Manual-key forms send DeltaID explicitly. Update overloads
' rewrite the record found by DeltaID.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeltaUpdates
#Region "Class Constants"
	''' <summary>
	''' Column names used both in the SQL text and as indexers into clsRalbetoDrDeltaUpdates rows by
	''' the data-row overloads. Each FieldType constant pairs with its name and matches the
	''' SqlDbType the methods give that column's parameter.
	''' </summary>
	Public Const FieldNameDeltaID As String = "DeltaID"
	Public Const FieldTypeDeltaID As SqlDbType = SqlDbType.Int
	Public Const FieldNameUpdatedTable As String = "UpdatedTable"
	Public Const FieldTypeUpdatedTable As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamePrimaryKey As String = "PrimaryKey"
	Public Const FieldTypePrimaryKey As SqlDbType = SqlDbType.Int
	Public Const FieldNameOperation As String = "Operation"
	Public Const FieldTypeOperation As SqlDbType = SqlDbType.Int
#End Region
	
#Region "Methods - Do Not Modify!"
#Region "Method Insert - Returns the ID of the Inserted Record"
	Friend Shared Function Insert(ByVal strUpdatedTable As String, ByVal intPrimaryKey As Integer, ByVal intOperation As Integer) As Integer
		Try
			Const strSql As String = "INSERT INTO [DeltaUpdates] ([UpdatedTable], [PrimaryKey], [Operation])" & _
									" VALUES (@UpdatedTable, @PrimaryKey, @Operation)"
			Using cnDb As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnDb.Open()
				Using cmdDb As SqlCommand = New SqlCommand(strSql, cnDb)
					' The timeout is in seconds and set per command, so the INSERT and the
					' identity read each get their own 15 seconds.
					cmdDb.CommandTimeout = 15
					cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = strUpdatedTable
					cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = intPrimaryKey
					cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = intOperation
					cmdDb.ExecuteNonQuery()
				End Using
				Using cmdDb As New SqlCommand("SELECT @@Identity", cnDb)
					cmdDb.CommandTimeout = 15
					' @@Identity comes back as a numeric value, so CType narrows it to Integer. If
					' the session has no identity value, the scalar is DBNull and the cast throws,
					' which surfaces as the wrapped ApplicationException below.
					Insert = CType(cmdDb.ExecuteScalar, Integer)
				End Using
				' Disposal at the end of the Using block also closes the connection, including
				' when an exception skips this line.
				cnDb.Close()
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			' Any other failure is rethrown as an ApplicationException that names the method and
			' table and keeps the original error as InnerException. ThreadAbortException is caught
			' first so it passes through unwrapped.
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Insert: Error inserting record to table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Function
#End Region

#Region "Method Insert (with DeltaID parameter)"
	''' <summary>
	''' Stores a caller-chosen DeltaID instead of a server-generated one. Nothing is read back.
	''' </summary>
	Friend Shared Sub Insert(ByVal intDeltaID As Integer, ByVal strUpdatedTable As String, ByVal intPrimaryKey As Integer, ByVal intOperation As Integer)
		Try
			' IDENTITY_INSERT is switched on and off within one batch on this private connection.
			' The explicit DeltaID is accepted for this single statement, and the setting is not
			' left enabled for later commands in the batch.
			Const strSql As String = "SET IDENTITY_INSERT [DeltaUpdates] ON; INSERT INTO [DeltaUpdates] ([DeltaID], [UpdatedTable], [PrimaryKey], [Operation])" & _
									" VALUES (@DeltaID, @UpdatedTable, @PrimaryKey, @Operation); SET IDENTITY_INSERT [DeltaUpdates] OFF"
			Using cnDb As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnDb.Open()
				Using cmdDb As SqlCommand = New SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 15
					cmdDb.Parameters.Add("@DeltaID", SqlDbType.Int).Value = intDeltaID
					cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = strUpdatedTable
					cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = intPrimaryKey
					cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = intOperation
					cmdDb.ExecuteNonQuery()
				End Using
				cnDb.Close()
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Insert: Error inserting record to table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Method InsertAutoKeys - Returns the AutoNum Key Values to the Data Row"
	''' <summary>
	''' Takes UpdatedTable, PrimaryKey and Operation from the row. The generated ID is written into
	''' the row's DeltaID column rather than returned, so the caller sees the new key through its
	''' own row reference.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrDeltaUpdates)
		Try
			Const strSql As String = "INSERT INTO [DeltaUpdates] ([UpdatedTable], [PrimaryKey], [Operation])" & _
									" VALUES (@UpdatedTable, @PrimaryKey, @Operation)"
			Using cnDb As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnDb.Open()
				Using cmdDb As SqlCommand = New SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 15
					cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = drRow(FieldNameUpdatedTable)
					cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = drRow(FieldNamePrimaryKey)
					cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = drRow(FieldNameOperation)
					cmdDb.ExecuteNonQuery()
				End Using
				Using cmdDb As New SqlCommand("SELECT @@Identity", cnDb)
					cmdDb.CommandTimeout = 15
					' The scalar is stored in the row as returned, without the Integer cast that
					' the returning Insert applies.
					drRow(FieldNameDeltaID) = cmdDb.ExecuteScalar
				End Using
				cnDb.Close()
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.InsertAutoKeys: Error inserting record to table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Method InsertManualKeys - Returns Nothing"
	''' <summary>
	''' Inserts the row with its own DeltaID value, using the same IDENTITY_INSERT ON/OFF batch as
	''' the explicit-ID Insert. Nothing is read back into the row.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrDeltaUpdates)
		Try
			Const strSql As String = "SET IDENTITY_INSERT [DeltaUpdates] ON; INSERT INTO [DeltaUpdates] ([DeltaID], [UpdatedTable], [PrimaryKey], [Operation])" & _
									" VALUES (@DeltaID, @UpdatedTable, @PrimaryKey, @Operation); SET IDENTITY_INSERT [DeltaUpdates] OFF"
			Using cnDb As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnDb.Open()
				Using cmdDb As SqlCommand = New SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 15
					cmdDb.Parameters.Add("@DeltaID", SqlDbType.Int).Value = drRow(FieldNameDeltaID)
					cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = drRow(FieldNameUpdatedTable)
					cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = drRow(FieldNamePrimaryKey)
					cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = drRow(FieldNameOperation)
					cmdDb.ExecuteNonQuery()
				End Using
				cnDb.Close()
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Insert: Error inserting record to table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Method Insert - Insert Using a User-Defined Connection - Returns the ID of the Inserted Record"
	''' <summary>
	''' The caller owns the connection. It must already be open, and it is neither opened nor closed
	''' here, so several calls can share one session. No transaction is attached, so a connection
	''' with a pending local transaction must use the transaction overload instead.
	''' </summary>
	Friend Shared Function Insert( _
			ByVal scConnection As SqlConnection _
			, ByVal strUpdatedTable As String _
			, ByVal intPrimaryKey As Integer _
			, ByVal intOperation As Integer _
			) As Integer
		Try
			Const strSql As String = "INSERT INTO [DeltaUpdates] ([UpdatedTable], [PrimaryKey], [Operation])" & _
									" VALUES (@UpdatedTable, @PrimaryKey, @Operation)"
			Using cmdDb As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 15
				cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = strUpdatedTable
				cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = intPrimaryKey
				cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = intOperation
				cmdDb.ExecuteNonQuery()
			End Using
			' Runs on the caller's connection, so @@Identity reports the last identity value
			' generated in that session by the preceding INSERT.
			Using cmdDb As New SqlCommand("SELECT @@Identity", scConnection)
				cmdDb.CommandTimeout = 15
				Insert = CType(cmdDb.ExecuteScalar, Integer)
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Insert: Error inserting record to table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Function
#End Region

#Region "Method Insert (with DeltaID parameter) - Insert Using a User-Defined Connection"
	''' <summary>
	''' Sends an explicit DeltaID on the caller's connection. Unlike the self-connecting overload,
	''' no IDENTITY_INSERT statement is sent here. Whether an explicit DeltaID is accepted therefore
	''' depends on the IDENTITY_INSERT state of the supplied connection's session.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal scConnection As SqlConnection _
			, ByVal intDeltaID As Integer _
			, ByVal strUpdatedTable As String _
			, ByVal intPrimaryKey As Integer _
			, ByVal intOperation As Integer _
			)
		Try
			Const strSql As String = "INSERT INTO [DeltaUpdates] ([DeltaID], [UpdatedTable], [PrimaryKey], [Operation])" & _
									" VALUES (@DeltaID, @UpdatedTable, @PrimaryKey, @Operation)"
			Using cmdDb As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 15
				cmdDb.Parameters.Add("@DeltaID", SqlDbType.Int).Value = intDeltaID
				cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = strUpdatedTable
				cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = intPrimaryKey
				cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = intOperation
				cmdDb.ExecuteNonQuery()
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Insert: Error inserting record to table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Method InsertAutoKeys - Insert with User-Defined Connection - Returns the AutoNum Key Values to the Data Row"
	''' <summary>
	''' Counterpart of InsertAutoKeys for a caller-supplied open connection. It runs the same two
	''' commands in the same order and writes the identity into the row's DeltaID column.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
			ByVal scConnection As SqlConnection _
			, ByVal drRow As clsRalbetoDrDeltaUpdates _
			)
		Try
			Const strSql As String = "INSERT INTO [DeltaUpdates] ([UpdatedTable], [PrimaryKey], [Operation])" & _
									" VALUES (@UpdatedTable, @PrimaryKey, @Operation)"
			Using cmdDb As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 15
				cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = drRow(FieldNameUpdatedTable)
				cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = drRow(FieldNamePrimaryKey)
				cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = drRow(FieldNameOperation)
				cmdDb.ExecuteNonQuery()
			End Using
			Using cmdDb As New SqlCommand("SELECT @@Identity", scConnection)
				cmdDb.CommandTimeout = 15
				' The raw scalar goes straight into the row, as in the self-connecting
				' InsertAutoKeys.
				drRow(FieldNameDeltaID) = cmdDb.ExecuteScalar
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.InsertAutoKeys: Error inserting record to table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Method InsertManualKeys - Insert with User-Defined Connection - Returns Nothing"
	''' <summary>
	''' Sends the row's own DeltaID on the caller's connection. As with the explicit-ID overload
	''' above, no IDENTITY_INSERT statement is issued here.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlConnection _
			, ByVal drRow As clsRalbetoDrDeltaUpdates _
			)
		Try
			Const strSql As String = "INSERT INTO [DeltaUpdates] ([DeltaID], [UpdatedTable], [PrimaryKey], [Operation])" & _
									" VALUES (@DeltaID, @UpdatedTable, @PrimaryKey, @Operation)"
			Using cmdDb As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 15
				cmdDb.Parameters.Add("@DeltaID", SqlDbType.Int).Value = drRow(FieldNameDeltaID)
				cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = drRow(FieldNameUpdatedTable)
				cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = drRow(FieldNamePrimaryKey)
				cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = drRow(FieldNameOperation)
				cmdDb.ExecuteNonQuery()
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Insert: Error inserting record to table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Method Insert - Insert Using a User-Defined Connection and Transaction - Returns the ID of the Inserted Record"
	''' <summary>
	''' Both commands carry stTransaction. SqlClient refuses to run a command on a connection with a
	''' pending local transaction unless the command is enlisted in it. Enlisting also keeps the
	''' insert and its identity read in one unit of work, so a rollback by the caller removes the
	''' row.
	''' </summary>
	Friend Shared Function Insert( _
			ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal strUpdatedTable As String _
			, ByVal intPrimaryKey As Integer _
			, ByVal intOperation As Integer _
			) As Integer
		Try
			Const strSql As String = "INSERT INTO [DeltaUpdates] ([UpdatedTable], [PrimaryKey], [Operation])" & _
									" VALUES (@UpdatedTable, @PrimaryKey, @Operation)"
			Using cmdDb As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 15
				cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = strUpdatedTable
				cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = intPrimaryKey
				cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = intOperation
				cmdDb.ExecuteNonQuery()
			End Using
			' The identity read must be enlisted too. Otherwise it would fail on a connection
			' whose transaction is still pending.
			Using cmdDb As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdDb.CommandTimeout = 15
				Insert = CType(cmdDb.ExecuteScalar, Integer)
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Insert: Error inserting record to table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Function
#End Region

#Region "Method Insert (with DeltaID parameter) - Insert Using a User-Defined Connection and Transaction"
	''' <summary>
	''' Explicit-DeltaID insert inside the caller's transaction. The row becomes permanent only when
	''' the caller commits, and no IDENTITY_INSERT statement is sent.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal intDeltaID As Integer _
			, ByVal strUpdatedTable As String _
			, ByVal intPrimaryKey As Integer _
			, ByVal intOperation As Integer _
			)
		Try
			Const strSql As String = "INSERT INTO [DeltaUpdates] ([DeltaID], [UpdatedTable], [PrimaryKey], [Operation])" & _
									" VALUES (@DeltaID, @UpdatedTable, @PrimaryKey, @Operation)"
			Using cmdDb As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 15
				cmdDb.Parameters.Add("@DeltaID", SqlDbType.Int).Value = intDeltaID
				cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = strUpdatedTable
				cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = intPrimaryKey
				cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = intOperation
				cmdDb.ExecuteNonQuery()
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Insert: Error inserting record to table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Method InsertAutoKeys - Insert with User-Defined Connection and Transaction - Returns the AutoNum Key Values to the Data Row"
	''' <summary>
	''' Transaction form of InsertAutoKeys. If the caller later rolls back, the DeltaID already
	''' written into the row refers to no stored record.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
			ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal drRow As clsRalbetoDrDeltaUpdates _
			)
		Try
			Const strSql As String = "INSERT INTO [DeltaUpdates] ([UpdatedTable], [PrimaryKey], [Operation])" & _
									" VALUES (@UpdatedTable, @PrimaryKey, @Operation)"
			Using cmdDb As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 15
				cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = drRow(FieldNameUpdatedTable)
				cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = drRow(FieldNamePrimaryKey)
				cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = drRow(FieldNameOperation)
				cmdDb.ExecuteNonQuery()
			End Using
			Using cmdDb As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdDb.CommandTimeout = 15
				' The value is assigned to the row before the caller commits. The row reflects the
				' key as soon as this call returns, independent of the transaction's outcome.
				drRow(FieldNameDeltaID) = cmdDb.ExecuteScalar
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.InsertAutoKeys: Error inserting record to table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Method InsertManualKeys - Insert with User-Defined Connection and Transaction - Returns Nothing"
	''' <summary>
	''' Inserts the row's values, including its DeltaID, inside the caller's transaction. Nothing is
	''' read back.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal drRow As clsRalbetoDrDeltaUpdates _
			)
		Try
			Const strSql As String = "INSERT INTO [DeltaUpdates] ([DeltaID], [UpdatedTable], [PrimaryKey], [Operation])" & _
									" VALUES (@DeltaID, @UpdatedTable, @PrimaryKey, @Operation)"
			Using cmdDb As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 15
				cmdDb.Parameters.Add("@DeltaID", SqlDbType.Int).Value = drRow(FieldNameDeltaID)
				cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = drRow(FieldNameUpdatedTable)
				cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = drRow(FieldNamePrimaryKey)
				cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = drRow(FieldNameOperation)
				cmdDb.ExecuteNonQuery()
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Insert: Error inserting record to table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Method Update"
	''' <summary>
	''' Overwrites all three data columns of the record whose DeltaID equals intDeltaID. The
	''' affected-row count from ExecuteNonQuery is ignored, so an ID that matches no record
	''' completes without error.
	''' </summary>
	Friend Shared Sub Update( _
			 ByVal intDeltaID As Integer _
			, ByVal strUpdatedTable As String _
			, ByVal intPrimaryKey As Integer _
			, ByVal intOperation As Integer _
			)
		Try
			Const strSql As String = "UPDATE [DeltaUpdates] SET" & _
									" [UpdatedTable] = @UpdatedTable" & _
									", [PrimaryKey] = @PrimaryKey" & _
									", [Operation] = @Operation" & _
									" WHERE [DeltaID] = @DeltaID"
			Using cnDb As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnDb.Open()
				Using cmdDb As SqlCommand = New SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 15
					cmdDb.Parameters.Add("@DeltaID", SqlDbType.Int).Value = intDeltaID
					cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = strUpdatedTable
					cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = intPrimaryKey
					cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = intOperation
					cmdDb.ExecuteNonQuery()
				End Using
				cnDb.Close()
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Update: Error updating record in table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Method Update with a Data Row parameter"
	''' <summary>
	''' Same full UPDATE, with every value taken from the row's columns, including the DeltaID used
	''' in the WHERE clause.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsRalbetoDrDeltaUpdates)
		Try
			Const strSql As String = "UPDATE [DeltaUpdates] SET" & _
									" [UpdatedTable] = @UpdatedTable" & _
									", [PrimaryKey] = @PrimaryKey" & _
									", [Operation] = @Operation" & _
									" WHERE [DeltaID] = @DeltaID"
			Using cnDb As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnDb.Open()
				Using cmdDb As SqlCommand = New SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 15
					cmdDb.Parameters.Add("@DeltaID", SqlDbType.Int).Value = drRow(FieldNameDeltaID)
					cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = drRow(FieldNameUpdatedTable)
					cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = drRow(FieldNamePrimaryKey)
					cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = drRow(FieldNameOperation)
					cmdDb.ExecuteNonQuery()
				End Using
				cnDb.Close()
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Update: Error updating record in table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Method Update specifying some column parameters"
	Friend Shared Sub Update(ByVal intDeltaID As Integer, ByVal ParamArray aspParams() As SqlParameter)
		Dim strSql As String
		Dim lststrColumnUpdates As New List(Of String)()
		Dim spParam As SqlParameter
		
		Try
			For Each spParam In aspParams
				' A name without '@' could not match its own placeholder in the generated SQL.
				' This exception is raised inside the Try, so the Catch below wraps it a second
				' time before it reaches the caller.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' TrimStart removes every leading '@', not just one, so the column name is the
				' rest of the parameter name. The full parameter name stays as the placeholder.
				lststrColumnUpdates.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With an empty ParamArray, the SET list is empty and the statement reads "SET
			' WHERE". The server rejects it, and that error returns as the wrapped
			' ApplicationException.
			strSql = "UPDATE [DeltaUpdates] SET " & String.Join(", ", lststrColumnUpdates.ToArray()) & " WHERE [DeltaID] = @DeltaID"
			Using cnDb As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
				cnDb.Open()
				Using cmdDb As SqlCommand = New SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 15
					' The key parameter is added first under the fixed name @DeltaID, which the
					' WHERE clause above refers to.
					cmdDb.Parameters.Add("@DeltaID", SqlDbType.Int).Value = intDeltaID
					' The supplied SqlParameter objects themselves are added to this command, each
					' bringing its own type and value. Their names must match the placeholders
					' built in the loop.
					cmdDb.Parameters.AddRange(aspParams)
					cmdDb.ExecuteNonQuery()
				End Using
				cnDb.Close()
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Update: Error updating record in table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Method Update - Using a Supplied Connection"
	''' <summary>
	''' Full update on a caller-supplied connection, which must be open and stays open afterwards.
	''' No transaction is attached, so it cannot run on a connection that has a pending local
	''' transaction.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection _
			, ByVal intDeltaID As Integer _
			, ByVal strUpdatedTable As String _
			, ByVal intPrimaryKey As Integer _
			, ByVal intOperation As Integer _
			)
		Try
			Const strSql As String = "UPDATE [DeltaUpdates] SET" & _
									" [UpdatedTable] = @UpdatedTable" & _
									", [PrimaryKey] = @PrimaryKey" & _
									", [Operation] = @Operation" & _
									" WHERE [DeltaID] = @DeltaID"
			Using cmdDb As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 15
				cmdDb.Parameters.Add("@DeltaID", SqlDbType.Int).Value = intDeltaID
				cmdDb.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = strUpdatedTable
				cmdDb.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = intPrimaryKey
				cmdDb.Parameters.Add("@Operation", SqlDbType.Int).Value = intOperation
				' As in the other Update overloads, zero matched rows is not treated as an error.
				cmdDb.ExecuteNonQuery()
			End Using
			
		Catch exThread As System.Threading.ThreadAbortException
			' Ignore ThreadAbort exception
			Throw
			
		Catch ex As Exception
			' Failures are wrapped in the same way as every other method, with the original error
			' kept as InnerException.
			Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Update: Error updating record in table ""DeltaUpdates"": " & ex.Message, ex)
		End Try
	End Sub
#End Region
#End Region
End Class

' Writes rows to the SQL Server BatchFile table with parameterised commands: one Update and twelve
' insert variants. The inserts come in three connection modes: the method opens its own connection
' from Connection.PcsConnectionString, it reuses the caller's open connection, or it reuses the
' caller's connection and transaction. They also come in two key modes. With auto keys the
' database assigns fldBatchFileID and the method reads it back with SELECT @@Identity on the same
' connection; with manual keys the caller supplies fldBatchFileID. Each insert combination exists
' with scalar arguments and with a clsDrBatchFile row. Every method wraps failures in an
' ApplicationException but lets ThreadAbortException pass unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchFile

	'BatchFile table constants
	Public Const FieldNamefldBatchFileID As String = "fldBatchFileID"
	''' <summary>
	''' Each FieldName constant pairs with a FieldType constant holding the SqlDbType of that
	''' column; the row-based methods read and write clsDrBatchFile by these FieldName strings, so
	''' renaming one changes which row value those methods use.
	''' </summary>
	Public Const FieldTypefldBatchFileID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNamefldBatchID As String = "fldBatchID"
	Public Const FieldTypefldBatchID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNamefldBatchFileName As String = "fldBatchFileName"
	Public Const FieldTypefldBatchFileName As SqlDbType = SqlDbType.VarChar

	Public Const FieldNamefldBatchFileActive As String = "fldBatchFileActive"
	Public Const FieldTypefldBatchFileActive As SqlDbType = SqlDbType.Bit

	Public Const FieldNamefldBatchFileDescription As String = "fldBatchFileDescription"
	Public Const FieldTypefldBatchFileDescription As SqlDbType = SqlDbType.VarChar

	''' <summary>
	''' Insert record in BatchFile table
	''' </summary>
	Friend Shared Function Insert(ByVal lngfldBatchID As Long, ByVal strfldBatchFileName As String, ByVal blnfldBatchFileActive As Boolean, ByVal strfldBatchFileDescription As String) As Long

		' The insert and the identity read are two separate autocommitted commands, so if the
		' insert succeeds but the key read fails, the row stays stored while the caller receives
		' an ApplicationException instead of the key.
		Try 
			Dim strInsertCmd As String = "INSERT INTO [BatchFile] ([fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription]) VALUES (@fldBatchID, @fldBatchFileName, @fldBatchFileActive, @fldBatchFileDescription)"
			Dim lngfldBatchFileID As Long

			' A new connection is opened per call; Using disposes it even when a command throws,
			' so the explicit Close further down runs only on the success path.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				'Copy value in parametre to the field in record
				Using cmdToExecute As New SqlCommand(strInsertCmd, scConnection)
					' CommandTimeout is in seconds; a command still running after 30 s fails with
					' a SqlException, which the catch below wraps.
					cmdToExecute.CommandTimeout = 30
					' Parameters are typed explicitly; the VarChar parameters get no size, so
					' ADO.NET infers their length from each value at execution.
					cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
					cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = strfldBatchFileName
					cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = blnfldBatchFileActive
					cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = strfldBatchFileDescription
					' The affected-row count is ignored; a rejected insert surfaces only as an
					' exception.
					cmdToExecute.ExecuteNonQuery()
				End Using

				'return ID of inserted record
				Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
					' @@Identity is scoped to the connection, so this read must run on the same
					' open connection directly after the insert; on a fresh connection it would
					' not see the new key.
					cmdToExecute.CommandTimeout = 30

					' ExecuteScalar returns @@Identity as a numeric (Decimal) value that CLng
					' narrows to Long, e.g. a new key of 1234 comes back as Decimal 1234 and is
					' returned as 1234L; if no identity was produced the result is DBNull and CLng
					' throws, which the catch wraps.
					lngfldBatchFileID = CLng(cmdToExecute.ExecuteScalar())
				End Using

				scConnection.Close()
			End Using

			Return lngfldBatchFileID

		Catch ex As Threading.ThreadAbortException
			' ThreadAbortException is rethrown as is, so an aborting thread is not reported as a
			' database error.
			Throw
		Catch ex As Exception
			' Any other failure is wrapped with a class-and-method prefix plus the original
			' message, and the original stays available as InnerException.
			Throw New ApplicationException("clsDbBatchFile.Insert: Error inserting record to table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Insert record in BatchFile table
	''' </summary>
	Friend Shared Sub Insert(ByVal lngfldBatchFileID As Long, ByVal lngfldBatchID As Long, ByVal strfldBatchFileName As String, ByVal blnfldBatchFileActive As Boolean, ByVal strfldBatchFileDescription As String)

		Try 
			' The caller supplies fldBatchFileID. IDENTITY_INSERT is switched on for BatchFile
			' around the insert, so the identity column takes it.
			Dim strInsertCmd As String = "SET IDENTITY_INSERT [BatchFile] ON; INSERT INTO [BatchFile] ([fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription]) VALUES (@fldBatchFileID, @fldBatchID, @fldBatchFileName, @fldBatchFileActive, @fldBatchFileDescription); SET IDENTITY_INSERT [BatchFile] OFF"

			' IDENTITY_INSERT is a session setting, so it is sent in the same command text, on the
			' same connection, as the insert it must cover.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				'Copy value in parametre to the field in record
				Using cmdToExecute As New SqlCommand(strInsertCmd, scConnection)
					cmdToExecute.CommandTimeout = 30
					' The caller's key is sent unchanged and nothing is read back, because the
					' caller already holds the ID.
					cmdToExecute.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = lngfldBatchFileID
					cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
					cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = strfldBatchFileName
					cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = blnfldBatchFileActive
					cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = strfldBatchFileDescription
					cmdToExecute.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchFile.Insert: Error inserting record to table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Insert record in BatchFile table
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrBatchFile)

		' Same flow as the scalar auto-key Insert, but the values come from the row by the
		' FieldName constants and the generated key is written back into the row instead of
		' returned.
		Try 
			Dim strInsertCmd As String = "INSERT INTO [BatchFile] ([fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription]) VALUES (@fldBatchID, @fldBatchFileName, @fldBatchFileActive, @fldBatchFileDescription)"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				'Copy value in parametre to the field in record
				Using cmdToExecute As New SqlCommand(strInsertCmd, scConnection)
					cmdToExecute.CommandTimeout = 30
					' Row values are passed as Object; the SqlDbType given here decides how
					' ADO.NET converts them when the command executes.
					cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
					cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileName)
					cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchFileActive)
					cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileDescription)
					cmdToExecute.ExecuteNonQuery()
				End Using

				'return ID of inserted record
				Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
					cmdToExecute.CommandTimeout = 30

					' The scalar is assigned to the row without CLng, so the row receives the
					' value exactly as ExecuteScalar returned it.
					drRow(FieldNamefldBatchFileID) = cmdToExecute.ExecuteScalar()
				End Using

				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchFile.InsertAutoKeys: Error inserting record to table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Insert record in BatchFile table
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrBatchFile)

		Try 
			' Like the scalar manual-key Insert, this batch switches IDENTITY_INSERT on and off
			' around the insert so the row's own fldBatchFileID is accepted.
			Dim strInsertCmd As String = "SET IDENTITY_INSERT [BatchFile] ON; INSERT INTO [BatchFile] ([fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription]) VALUES (@fldBatchFileID, @fldBatchID, @fldBatchFileName, @fldBatchFileActive, @fldBatchFileDescription); SET IDENTITY_INSERT [BatchFile] OFF"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				'Copy value in parametre to the field in record
				Using cmdToExecute As New SqlCommand(strInsertCmd, scConnection)
					cmdToExecute.CommandTimeout = 30
					' The key is read from the row, so the caller must set fldBatchFileID before
					' calling; nothing is written back afterwards.
					cmdToExecute.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchFileID)
					cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
					cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileName)
					cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchFileActive)
					cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileDescription)
					cmdToExecute.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchFile.Insert: Error inserting record to table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Insert record in BatchFile table using existing open connection
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal lngfldBatchID As Long, ByVal strfldBatchFileName As String, ByVal blnfldBatchFileActive As Boolean, ByVal strfldBatchFileDescription As String) As Long

		' This overload neither opens nor closes scConnection: the caller must pass an open
		' connection, which stays open afterwards, while the commands themselves are still
		' disposed here.
		Try 
			Dim strInsertCmd As String = "INSERT INTO [BatchFile] ([fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription]) VALUES (@fldBatchID, @fldBatchFileName, @fldBatchFileActive, @fldBatchFileDescription)"
			Dim lngfldBatchFileID As Long

			'Copy value in parametre to the field in record
			Using cmdToExecute As New SqlCommand(strInsertCmd, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
				cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = strfldBatchFileName
				cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = blnfldBatchFileActive
				cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = strfldBatchFileDescription
				cmdToExecute.ExecuteNonQuery()
			End Using

			'return ID of inserted record
			Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
				cmdToExecute.CommandTimeout = 30

				' The key read is valid only because it follows the insert on the same shared
				' connection; any other insert run on scConnection between the two commands would
				' change what @@Identity returns.
				lngfldBatchFileID = CLng(cmdToExecute.ExecuteScalar())
			End Using

			' The Long key is returned to the caller, who keeps ownership of the connection.
			Return lngfldBatchFileID

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchFile.Insert: Error inserting record to table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Insert record in BatchFile table using existing open connection
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldBatchFileID As Long, ByVal lngfldBatchID As Long, ByVal strfldBatchFileName As String, ByVal blnfldBatchFileActive As Boolean, ByVal strfldBatchFileDescription As String)

		Try 
			' Unlike the self-connecting manual-key overload, this command does not switch
			' IDENTITY_INSERT, so the session on scConnection must already allow explicit values
			' for fldBatchFileID.
			Dim strInsertCmd As String = "INSERT INTO [BatchFile] ([fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription]) VALUES (@fldBatchFileID, @fldBatchID, @fldBatchFileName, @fldBatchFileActive, @fldBatchFileDescription)"

			'Copy value in parametre to the field in record
			Using cmdToExecute As New SqlCommand(strInsertCmd, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = lngfldBatchFileID
				cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
				cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = strfldBatchFileName
				cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = blnfldBatchFileActive
				cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = strfldBatchFileDescription
				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchFile.Insert: Error inserting record to table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Insert record in BatchFile table using existing open connection
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrBatchFile)

		Try 
			' Row-based counterpart of the open-connection auto-key Insert: the new key lands in
			' the row's fldBatchFileID instead of being returned.
			Dim strInsertCmd As String = "INSERT INTO [BatchFile] ([fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription]) VALUES (@fldBatchID, @fldBatchFileName, @fldBatchFileActive, @fldBatchFileDescription)"

			'Copy value in parametre to the field in record
			Using cmdToExecute As New SqlCommand(strInsertCmd, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
				cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileName)
				cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchFileActive)
				cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileDescription)
				cmdToExecute.ExecuteNonQuery()
			End Using

			'return ID of inserted record
			Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
				cmdToExecute.CommandTimeout = 30

				' As with the other row variants, the ExecuteScalar result is stored without
				' conversion.
				drRow(FieldNamefldBatchFileID) = cmdToExecute.ExecuteScalar()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchFile.InsertAutoKeys: Error inserting record to table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Insert record in BatchFile table using existing open connection
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrBatchFile)

		Try 
			' As with the scalar open-connection manual insert, IDENTITY_INSERT is not switched
			' here, so the caller's session must already permit it; the key comes from the row.
			Dim strInsertCmd As String = "INSERT INTO [BatchFile] ([fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription]) VALUES (@fldBatchFileID, @fldBatchID, @fldBatchFileName, @fldBatchFileActive, @fldBatchFileDescription)"

			'Copy value in parametre to the field in record
			Using cmdToExecute As New SqlCommand(strInsertCmd, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchFileID)
				cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
				cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileName)
				cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchFileActive)
				cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileDescription)
				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchFile.Insert: Error inserting record to table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Insert record in BatchFile table using existing open connection and transaction
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchID As Long, ByVal strfldBatchFileName As String, ByVal blnfldBatchFileActive As Boolean, ByVal strfldBatchFileDescription As String) As Long

		Try 
			' Transactional auto-key insert: both commands below are enlisted in stTransaction, so
			' the new row becomes permanent only when the caller commits.
			Dim strInsertCmd As String = "INSERT INTO [BatchFile] ([fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription]) VALUES (@fldBatchID, @fldBatchFileName, @fldBatchFileActive, @fldBatchFileDescription)"
			Dim lngfldBatchFileID As Long

			'Copy value in parametre to the field in record
			Using cmdToExecute As New SqlCommand(strInsertCmd, scConnection, stTransaction)
				' The transaction is passed to each command; SqlClient rejects a command on a
				' connection with a pending local transaction unless the command is given that
				' transaction.
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
				cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = strfldBatchFileName
				cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = blnfldBatchFileActive
				cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = strfldBatchFileDescription
				cmdToExecute.ExecuteNonQuery()
			End Using

			'return ID of inserted record
			Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				' The identity read runs inside the same transaction; if the caller later rolls
				' back, the returned key no longer refers to a stored row.
				cmdToExecute.CommandTimeout = 30

				lngfldBatchFileID = CLng(cmdToExecute.ExecuteScalar())
			End Using

			Return lngfldBatchFileID

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchFile.Insert: Error inserting record to table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Insert record in BatchFile table using existing open connection and transaction
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchFileID As Long, ByVal lngfldBatchID As Long, ByVal strfldBatchFileName As String, ByVal blnfldBatchFileActive As Boolean, ByVal strfldBatchFileDescription As String)

		Try 
			' Transactional manual-key insert: IDENTITY_INSERT is not switched here, so the
			' caller's session must already allow explicit fldBatchFileID values, and the row
			' commits or rolls back with stTransaction.
			Dim strInsertCmd As String = "INSERT INTO [BatchFile] ([fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription]) VALUES (@fldBatchFileID, @fldBatchID, @fldBatchFileName, @fldBatchFileActive, @fldBatchFileDescription)"

			'Copy value in parametre to the field in record
			Using cmdToExecute As New SqlCommand(strInsertCmd, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = lngfldBatchFileID
				cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
				cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = strfldBatchFileName
				cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = blnfldBatchFileActive
				cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = strfldBatchFileDescription
				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchFile.Insert: Error inserting record to table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Insert record in BatchFile table using existing open connection and transaction
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrBatchFile)

		Try 
			' Row-based transactional auto-key insert; the key is written into the row straight
			' away, before the caller decides whether to commit.
			Dim strInsertCmd As String = "INSERT INTO [BatchFile] ([fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription]) VALUES (@fldBatchID, @fldBatchFileName, @fldBatchFileActive, @fldBatchFileDescription)"

			'Copy value in parametre to the field in record
			Using cmdToExecute As New SqlCommand(strInsertCmd, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
				cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileName)
				cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchFileActive)
				cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileDescription)
				cmdToExecute.ExecuteNonQuery()
			End Using

			'return ID of inserted record
			Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				drRow(FieldNamefldBatchFileID) = cmdToExecute.ExecuteScalar()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchFile.InsertAutoKeys: Error inserting record to table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Insert record in BatchFile table using existing open connection and transaction
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrBatchFile)

		Try 
			' The row must already hold fldBatchFileID; the insert joins stTransaction and nothing
			' is written back into the row.
			Dim strInsertCmd As String = "INSERT INTO [BatchFile] ([fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription]) VALUES (@fldBatchFileID, @fldBatchID, @fldBatchFileName, @fldBatchFileActive, @fldBatchFileDescription)"

			'Copy value in parametre to the field in record
			Using cmdToExecute As New SqlCommand(strInsertCmd, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchFileID)
				cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
				cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileName)
				cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchFileActive)
				cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileDescription)
				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchFile.Insert: Error inserting record to table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Update record in BatchFile table 
	''' </summary>
	Friend Shared Sub Update(ByVal lngfldBatchFileID As Long, ByVal lngfldBatchID As Long, ByVal strfldBatchFileName As String, ByVal blnfldBatchFileActive As Boolean, ByVal strfldBatchFileDescription As String)

		Try 
			' All four data columns are overwritten from the arguments, and only rows whose
			' fldBatchFileID equals the given ID are affected.
			Dim strUpdateCmd As String = "UPDATE [BatchFile] SET [fldBatchID] = @fldBatchID, [fldBatchFileName] = @fldBatchFileName, [fldBatchFileActive] = @fldBatchFileActive, [fldBatchFileDescription] = @fldBatchFileDescription WHERE [fldBatchFileID] = @fldBatchFileID"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				'Copy value in parametre to the field in record
				Using cmdToExecute As New SqlCommand(strUpdateCmd, scConnection)
					' The update uses its own connection and the same 30-second timeout as the
					' self-connecting inserts.
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = lngfldBatchFileID
					cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
					cmdToExecute.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = strfldBatchFileName
					cmdToExecute.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = blnfldBatchFileActive
					cmdToExecute.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = strfldBatchFileDescription
					' The affected-row count is discarded, so an ID that matches no row completes
					' without error and changes nothing.
					cmdToExecute.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Failures are wrapped like the inserts, with an Update prefix and the original
			' exception kept as InnerException.
			Throw New ApplicationException("clsDbBatchFile.Update: Error updating record in table ""BatchFile"": " & ex.Message, ex)
		End Try
	End Sub

End Class

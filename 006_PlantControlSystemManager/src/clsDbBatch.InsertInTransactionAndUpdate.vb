' Writes rows of the Batch table in SQL Server through parameterised INSERT and UPDATE statements.
' The two insert routines run on a connection and transaction the caller supplies and opened.
' InsertAutoKeys lets the server assign fldBatchID and then reads it back into the row.
' InsertManualKeys sends the row's own ID. The Update overloads differ in where values come from:
' typed arguments, a clsDrBatch row, or a parameter list the caller builds. Most open their own
' connection from modGlobals.Connection.PcsConnectionString, and one uses a connection passed in.
' Every routine uses a 30-second command timeout and rethrows ThreadAbortException unchanged. Any
' other failure is wrapped in an ApplicationException that names the method and table and keeps
' the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatch

#Region " Constants "

#End Region

#Region " Public Methods "

	''' <summary>
	''' Inserts drRow and then fills its fldBatchID with the identity the server generated. Both
	''' steps must run on the same open connection and transaction. The caller owns that
	''' transaction, so it decides whether to commit or roll back after a failure.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsDrBatch)
		Try
			' fldBatchID is left out of the column list because the server assigns it. It is read
			' back after the insert.
			Dim strCommand As String = "INSERT INTO [Batch] ([fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads]) VALUES (@fldBatchNo, @fldBatchDate, @fldBatchDescription, @fldBatchComment, @fldBatchService, @fldSpecieCode, @fldBatchCount, @fldBatchWeight, @fldBatchProcessed, @fldBatchFreight, @fldBatchLocationID, @fldBatchColour, @fldBatchActive, @fldBatchOperator, @fldBatchOverheads)"
			' The command is enlisted in stTransaction because SqlClient refuses to run a command
			' on a connection that has a pending local transaction unless the command carries that
			' transaction. This method never opens scConnection, so the caller must pass it open.
			Using cmdToExecute = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
			cmdToExecute.CommandTimeout = 30
			' Each value is taken from drRow and sent unchanged. Null handling therefore depends
			' on what the row holds for each field, not on checks here as in the typed Update
			' overloads.
			cmdToExecute.Parameters.Add("@fldBatchNo", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchNo)
			cmdToExecute.Parameters.Add("@fldBatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchDate)
			cmdToExecute.Parameters.Add("@fldBatchDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchDescription)
			cmdToExecute.Parameters.Add("@fldBatchComment", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchComment)
			cmdToExecute.Parameters.Add("@fldBatchService", SqlDbType.Bit).Value = drRow(FieldNamefldBatchService)
			cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
			cmdToExecute.Parameters.Add("@fldBatchCount", SqlDbType.Int).Value = drRow(FieldNamefldBatchCount)
			cmdToExecute.Parameters.Add("@fldBatchWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchWeight)
			cmdToExecute.Parameters.Add("@fldBatchProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldBatchProcessed)
			cmdToExecute.Parameters.Add("@fldBatchFreight", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchFreight)
			cmdToExecute.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchLocationID)
			cmdToExecute.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = drRow(FieldNamefldBatchColour)
			cmdToExecute.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchActive)
			cmdToExecute.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchOperator)
			cmdToExecute.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchOverheads)
			cmdToExecute.ExecuteNonQuery()
			End Using

			' @@Identity returns the last identity value produced in this session. This query must
			' therefore run on the same connection right after the insert, before anything else
			' inserts on that connection. It also needs the same transaction, for the
			' pending-transaction rule above.
			Using cmdToExecute As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' The key is written back into the caller's row object. After a successful return,
				' drRow carries the new ID without another query.
				drRow(FieldNamefldBatchID) = cmdToExecute.ExecuteScalar()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The message prefix and the inner exception let the caller see the failing method and
			' the server's own error text together.
			Throw New System.ApplicationException("clsDbBatch.InsertAutoKeys: Error inserting record to table ""Batch"": " & ex.Message, ex)
		End Try

	End Sub
	''' <summary>
	''' Inserts drRow with the fldBatchID it already holds. Unlike InsertAutoKeys, it reads nothing
	''' back. It keeps the same preconditions: an open scConnection and a transaction owned by the
	''' caller.
	''' </summary>
	Friend Shared Sub InsertManualKeys(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsDrBatch)
		Try
			Dim strCommand As String = "INSERT INTO [Batch] ([fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads]) VALUES (@fldBatchID, @fldBatchNo, @fldBatchDate, @fldBatchDescription, @fldBatchComment, @fldBatchService, @fldSpecieCode, @fldBatchCount, @fldBatchWeight, @fldBatchProcessed, @fldBatchFreight, @fldBatchLocationID, @fldBatchColour, @fldBatchActive, @fldBatchOperator, @fldBatchOverheads)"
			Using cmdToExecute = New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
			cmdToExecute.CommandTimeout = 30
			' The ID comes from the row rather than the server, so the caller must set it before
			' calling.
			cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
			cmdToExecute.Parameters.Add("@fldBatchNo", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchNo)
			cmdToExecute.Parameters.Add("@fldBatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchDate)
			cmdToExecute.Parameters.Add("@fldBatchDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchDescription)
			cmdToExecute.Parameters.Add("@fldBatchComment", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchComment)
			cmdToExecute.Parameters.Add("@fldBatchService", SqlDbType.Bit).Value = drRow(FieldNamefldBatchService)
			cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
			cmdToExecute.Parameters.Add("@fldBatchCount", SqlDbType.Int).Value = drRow(FieldNamefldBatchCount)
			cmdToExecute.Parameters.Add("@fldBatchWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchWeight)
			cmdToExecute.Parameters.Add("@fldBatchProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldBatchProcessed)
			cmdToExecute.Parameters.Add("@fldBatchFreight", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchFreight)
			cmdToExecute.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchLocationID)
			cmdToExecute.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = drRow(FieldNamefldBatchColour)
			cmdToExecute.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchActive)
			cmdToExecute.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchOperator)
			cmdToExecute.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchOverheads)
			cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Failures are wrapped the same way as in InsertAutoKeys, with this message prefix, so
			' callers can handle both insert paths alike.
			Throw New System.ApplicationException("clsDbBatch.Insert: Error inserting record to table ""Batch"": " & ex.Message, ex)
		End Try

	End Sub
	''' <summary>
	''' Updates every column of the row whose fldBatchID matches, using typed arguments. It opens
	''' and closes its own connection, so the change is committed on its own and is not part of any
	''' caller's transaction.
	''' </summary>
	Friend Shared Sub Update(lngfldBatchID As Long, lngfldBatchNo As Long, dtfldBatchDate As Date, strfldBatchDescription As String, strfldBatchComment As String, blnfldBatchService As Boolean, shtfldSpecieCode As Short, intfldBatchCount As Integer, decfldBatchWeight As Decimal, blnfldBatchProcessed As Boolean, decfldBatchFreight As Decimal, lngfldBatchLocationID As Long?, intfldBatchColour As Integer?, blnfldBatchActive As Boolean?, strfldBatchOperator As String, decfldBatchOverheads As Decimal?)
		Try
			Dim strUpdate As String = "UPDATE [Batch] SET [fldBatchNo] = @fldBatchNo, [fldBatchDate] = @fldBatchDate, [fldBatchDescription] = @fldBatchDescription, [fldBatchComment] = @fldBatchComment, [fldBatchService] = @fldBatchService, [fldSpecieCode] = @fldSpecieCode, [fldBatchCount] = @fldBatchCount, [fldBatchWeight] = @fldBatchWeight, " & "[fldBatchProcessed] = @fldBatchProcessed, [fldBatchFreight] = @fldBatchFreight, [fldBatchLocationID] = @fldBatchLocationID, [fldBatchColour] = @fldBatchColour, [fldBatchActive] = @fldBatchActive, [fldBatchOperator] = @fldBatchOperator, [fldBatchOverheads] = @fldBatchOverheads WHERE [fldBatchID] = @fldBatchID"

			' The Using block disposes the connection even when ExecuteNonQuery throws, so a
			' failed update does not leave it open.
			Using Connection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				Connection.Open()
				Using Command As New SqlClient.SqlCommand(strUpdate, Connection)
				Command.CommandTimeout = 30
				Command.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
				Command.Parameters.Add("@fldBatchNo", SqlDbType.BigInt).Value = lngfldBatchNo
				Command.Parameters.Add("@fldBatchDate", SqlDbType.DateTime).Value = dtfldBatchDate
				' Description and comment are assigned without a Nothing check. Callers should
				' pass strings here, because only the Nullable arguments and the operator string
				' are mapped to DBNull.
				Command.Parameters.Add("@fldBatchDescription", SqlDbType.VarChar).Value = strfldBatchDescription
				Command.Parameters.Add("@fldBatchComment", SqlDbType.VarChar).Value = strfldBatchComment
				Command.Parameters.Add("@fldBatchService", SqlDbType.Bit).Value = blnfldBatchService
				Command.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
				Command.Parameters.Add("@fldBatchCount", SqlDbType.Int).Value = intfldBatchCount
				Command.Parameters.Add("@fldBatchWeight", SqlDbType.Money).Value = decfldBatchWeight
				Command.Parameters.Add("@fldBatchProcessed", SqlDbType.Bit).Value = blnfldBatchProcessed
				Command.Parameters.Add("@fldBatchFreight", SqlDbType.Decimal).Value = decfldBatchFreight
				' A Nullable argument without a value becomes DBNull.Value, which the server
				' stores as NULL. For example, lngfldBatchLocationID = Nothing sets the column to
				' NULL, while a value of 5 stores 5.
				If lngfldBatchLocationID.HasValue = False Then
					Command.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = System.DBNull.Value
				Else
					Command.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
				End If
				If intfldBatchColour.HasValue = False Then
					Command.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = System.DBNull.Value
				Else
					Command.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = intfldBatchColour
				End If
				If blnfldBatchActive.HasValue = False Then
					Command.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					Command.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = blnfldBatchActive
				End If
				' The operator is a reference-type String, so it is tested with Is Nothing rather
				' than HasValue. An empty string is stored as an empty string, not as NULL.
				If strfldBatchOperator Is Nothing Then
					Command.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					Command.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = strfldBatchOperator
				End If
				If decfldBatchOverheads.HasValue = False Then
					Command.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = System.DBNull.Value
				Else
					Command.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = decfldBatchOverheads
				End If
				' The affected-row count is discarded. If no row has lngfldBatchID, nothing
				' changes and no error is raised.
				Command.ExecuteNonQuery()
				End Using
				Connection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatch.Update: Error updating record in table ""Batch"": " & ex.Message, ex)
		End Try

	End Sub
	''' <summary>
	''' Updates the stored row with every column taken from drRow, matched by drRow's fldBatchID. It
	''' runs on its own connection and is committed independently, like the typed overload.
	''' </summary>
	Friend Shared Sub Update(drRow As clsDrBatch)
		Try
			Dim strUpdate As String = "UPDATE [Batch] SET [fldBatchNo] = @fldBatchNo, [fldBatchDate] = @fldBatchDate, [fldBatchDescription] = @fldBatchDescription, [fldBatchComment] = @fldBatchComment, [fldBatchService] = @fldBatchService, [fldSpecieCode] = @fldSpecieCode, [fldBatchCount] = @fldBatchCount, [fldBatchWeight] = @fldBatchWeight, " & "[fldBatchProcessed] = @fldBatchProcessed, [fldBatchFreight] = @fldBatchFreight, [fldBatchLocationID] = @fldBatchLocationID, [fldBatchColour] = @fldBatchColour, [fldBatchActive] = @fldBatchActive, [fldBatchOperator] = @fldBatchOperator, [fldBatchOverheads] = @fldBatchOverheads WHERE [fldBatchID] = @fldBatchID"

			Using Connection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				Connection.Open()
				Using Command As New SqlClient.SqlCommand(strUpdate, Connection)
				Command.CommandTimeout = 30
				' As in InsertAutoKeys, row values are passed through unchanged, with no
				' Nullable-to-DBNull mapping here.
				Command.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
				Command.Parameters.Add("@fldBatchNo", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchNo)
				Command.Parameters.Add("@fldBatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchDate)
				Command.Parameters.Add("@fldBatchDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchDescription)
				Command.Parameters.Add("@fldBatchComment", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchComment)
				Command.Parameters.Add("@fldBatchService", SqlDbType.Bit).Value = drRow(FieldNamefldBatchService)
				Command.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
				Command.Parameters.Add("@fldBatchCount", SqlDbType.Int).Value = drRow(FieldNamefldBatchCount)
				Command.Parameters.Add("@fldBatchWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchWeight)
				Command.Parameters.Add("@fldBatchProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldBatchProcessed)
				Command.Parameters.Add("@fldBatchFreight", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchFreight)
				Command.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchLocationID)
				Command.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = drRow(FieldNamefldBatchColour)
				Command.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchActive)
				Command.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchOperator)
				Command.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchOverheads)
				Command.ExecuteNonQuery()
				End Using
				Connection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatch.Update: Error updating record in table ""Batch"": " & ex.Message, ex)
		End Try

	End Sub
	''' <summary>
	''' Updates only the columns named by aspParams in the row with fldBatchID = lngfldBatchID. Each
	''' parameter name, without its leading '@', must equal a column name of Batch.
	''' </summary>
	Friend Shared Sub Update(lngfldBatchID As Long, ParamArray aspParams As SqlClient.SqlParameter())
		Try
			Dim lstFields As New Generic.List(Of String)
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The name check runs before any connection is opened. A missing '@' therefore
				' fails fast, and the resulting exception is wrapped by the outer catch like any
				' other error.
				If spParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Each parameter becomes one assignment. For example, "@fldBatchCount" becomes
				' "[fldBatchCount] = @fldBatchCount". TrimStart strips every leading '@', not just
				' one.
				lstFields.Add("[" & spParam.ParameterName.TrimStart(CChar("@")) & "]" & " = " & spParam.ParameterName)
			Next
			' With two parameters, such as @fldBatchCount and @fldBatchProcessed, the statement
			' reads: UPDATE [Batch] SET [fldBatchCount] = @fldBatchCount, [fldBatchProcessed] =
			' @fldBatchProcessed WHERE [fldBatchID] = @fldBatchID. With no parameters the SET list
			' is empty, and the server rejects the statement.
			Dim strUpdate As String = "UPDATE [Batch] SET " & String.Join(", ", lstFields.ToArray) & " WHERE [fldBatchID] = @fldBatchID"

			Using Connection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				Connection.Open()
				Using Command As New SqlClient.SqlCommand(strUpdate, Connection)
				Command.CommandTimeout = 30
				' The key parameter is added by this method. The caller's list should therefore
				' not contain a parameter named @fldBatchID as well.
				Command.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
				' SqlClient lets a SqlParameter belong to only one parameter collection. Parameter
				' objects already attached to another command make AddRange throw, and that error
				' is wrapped below.
				Command.Parameters.AddRange(aspParams)
				Command.ExecuteNonQuery()
				End Using
				Connection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatch.Update: Error updating record in table ""Batch"": " & ex.Message, ex)
		End Try

	End Sub
	''' <summary>
	''' Same typed update as the first overload, but run on scConnection. The caller must pass an
	''' open connection, and it stays open afterwards. No transaction is set on the command, so the
	''' connection must not have a pending local transaction.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, lngfldBatchID As Long, lngfldBatchNo As Long, dtfldBatchDate As Date, strfldBatchDescription As String, strfldBatchComment As String, blnfldBatchService As Boolean, shtfldSpecieCode As Short, intfldBatchCount As Integer, decfldBatchWeight As Decimal, blnfldBatchProcessed As Boolean, decfldBatchFreight As Decimal, lngfldBatchLocationID As Long?, intfldBatchColour As Integer?, blnfldBatchActive As Boolean?, strfldBatchOperator As String, decfldBatchOverheads As Decimal?)
		Try
			Dim strUpdate As String = "UPDATE [Batch] SET [fldBatchNo] = @fldBatchNo, [fldBatchDate] = @fldBatchDate, [fldBatchDescription] = @fldBatchDescription, [fldBatchComment] = @fldBatchComment, [fldBatchService] = @fldBatchService, [fldSpecieCode] = @fldSpecieCode, [fldBatchCount] = @fldBatchCount, [fldBatchWeight] = @fldBatchWeight, " & "[fldBatchProcessed] = @fldBatchProcessed, [fldBatchFreight] = @fldBatchFreight, [fldBatchLocationID] = @fldBatchLocationID, [fldBatchColour] = @fldBatchColour, [fldBatchActive] = @fldBatchActive, [fldBatchOperator] = @fldBatchOperator, [fldBatchOverheads] = @fldBatchOverheads WHERE [fldBatchID] = @fldBatchID"

			' Only the command is disposed here. The caller keeps ownership of scConnection and
			' must close it.
			Using Command As New SqlClient.SqlCommand(strUpdate, scConnection)
			Command.CommandTimeout = 30
			Command.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
			Command.Parameters.Add("@fldBatchNo", SqlDbType.BigInt).Value = lngfldBatchNo
			Command.Parameters.Add("@fldBatchDate", SqlDbType.DateTime).Value = dtfldBatchDate
			Command.Parameters.Add("@fldBatchDescription", SqlDbType.VarChar).Value = strfldBatchDescription
			Command.Parameters.Add("@fldBatchComment", SqlDbType.VarChar).Value = strfldBatchComment
			Command.Parameters.Add("@fldBatchService", SqlDbType.Bit).Value = blnfldBatchService
			Command.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
			Command.Parameters.Add("@fldBatchCount", SqlDbType.Int).Value = intfldBatchCount
			Command.Parameters.Add("@fldBatchWeight", SqlDbType.Money).Value = decfldBatchWeight
			Command.Parameters.Add("@fldBatchProcessed", SqlDbType.Bit).Value = blnfldBatchProcessed
			Command.Parameters.Add("@fldBatchFreight", SqlDbType.Decimal).Value = decfldBatchFreight
			' Null mapping matches the first typed overload. A Nullable argument without a value,
			' or a Nothing operator string, stores NULL.
			If lngfldBatchLocationID.HasValue = False Then
				Command.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = System.DBNull.Value
			Else
				Command.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
			End If
			If intfldBatchColour.HasValue = False Then
				Command.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = System.DBNull.Value
			Else
				Command.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = intfldBatchColour
			End If
			If blnfldBatchActive.HasValue = False Then
				Command.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = System.DBNull.Value
			Else
				Command.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = blnfldBatchActive
			End If
			If strfldBatchOperator Is Nothing Then
				Command.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = System.DBNull.Value
			Else
				Command.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = strfldBatchOperator
			End If
			If decfldBatchOverheads.HasValue = False Then
				Command.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = System.DBNull.Value
			Else
				Command.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = decfldBatchOverheads
			End If
			' As in the other updates, the row count is ignored. An unknown ID silently updates
			' nothing.
			Command.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatch.Update: Error updating record in table ""Batch"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

End Class

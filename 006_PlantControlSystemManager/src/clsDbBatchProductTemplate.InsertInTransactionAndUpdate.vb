' Writes rows of the BatchProductTemplate table on SQL Server through parameterized INSERT and
' UPDATE statements, taking values either as separate arguments or from a
' clsDrBatchProductTemplate row, looked up by the FieldName constants. Every insert method runs on
' a connection and transaction that the caller has opened and still owns, so several inserts can
' commit or roll back together. The auto-key inserts then read the new identity back on that same
' connection and transaction. The update overloads either open and close their own connection from
' modGlobals.Connection.PcsConnectionString, or run on a caller's open connection with no
' transaction. Every method rethrows ThreadAbortException unchanged and wraps any other failure in
' an ApplicationException that names the method.
Partial Friend NotInheritable Class clsDbBatchProductTemplate

#Region "Field name constants"

#End Region

#Region "Insertion"

	''' <summary>
	''' Inserts row into table "BatchProductTemplate". Returns new record identity value.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal strfldBatchProductTemplateName As String, ByVal blnfldBatchProductTemplateActive As Boolean, ByVal strfldBatchProductTemplateProductCode As String, ByVal intBatchProductTemplateButtonOrder As System.Nullable(Of Int32), ByVal decBatchProductTemplateTotal As System.Nullable(Of Decimal), ByVal decBatchProductTemplatePerKilo As System.Nullable(Of Decimal)) As Int64
		' The key column is left out of the column list so the server generates it, and the second
		' command below reads that value back.
		Const strSQL As String = "INSERT INTO [BatchProductTemplate] ([fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]) VALUES (@fldBatchProductTemplateName, @fldBatchProductTemplateActive, @fldBatchProductTemplateProductCode, @BatchProductTemplateButtonOrder, @BatchProductTemplateTotal, @BatchProductTemplatePerKilo)"

		Try
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' Each command gets a 30-second limit; going past it raises a SqlException, which
				' is wrapped below like any other error.
				scCommand.CommandTimeout = 30

				' Strings are bound as given; only the three nullable arguments are mapped to
				' DBNull, so these are never turned into DBNull here.
				scCommand.Parameters.Add("@fldBatchProductTemplateName", System.Data.SqlDbType.VarChar).Value = strfldBatchProductTemplateName
				scCommand.Parameters.Add("@fldBatchProductTemplateActive", System.Data.SqlDbType.Bit).Value = blnfldBatchProductTemplateActive
				scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", System.Data.SqlDbType.VarChar).Value = strfldBatchProductTemplateProductCode
				' A Nullable without a value must be sent as DBNull.Value; a Nothing button order
				' inserts NULL, while 3 inserts 3.
				If Not intBatchProductTemplateButtonOrder.HasValue Then
					scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", System.Data.SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", System.Data.SqlDbType.Int).Value = intBatchProductTemplateButtonOrder
				End If
				If Not decBatchProductTemplateTotal.HasValue Then
					scCommand.Parameters.Add("@BatchProductTemplateTotal", System.Data.SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@BatchProductTemplateTotal", System.Data.SqlDbType.Decimal).Value = decBatchProductTemplateTotal
				End If
				If Not decBatchProductTemplatePerKilo.HasValue Then
					scCommand.Parameters.Add("@BatchProductTemplatePerKilo", System.Data.SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@BatchProductTemplatePerKilo", System.Data.SqlDbType.Decimal).Value = decBatchProductTemplatePerKilo
				End If

				' The command is enlisted in stTransaction, so this row is committed or rolled
				' back with the rest of the caller's work, not on its own.
				scCommand.ExecuteNonQuery()
			End Using

			' @@Identity reports the last identity generated in the session, so it is read on the
			' same connection and transaction straight after the insert; another insert in between
			' would change the value it returns.
			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' ExecuteScalar returns an object, and CLng converts it to Int64; if no identity
				' was produced, the result is DBNull, CLng throws, and that failure is wrapped
				' below.
				Return CLng(scCommand.ExecuteScalar)
			End Using
		Catch exp As Threading.ThreadAbortException
			' Rethrown untouched so that an aborting thread is not reported as a database error.
			Throw
		Catch exp As System.Exception
			' Any other failure, whether a SQL error or the cast above, becomes an
			' ApplicationException whose message names the method and table, with the original
			' exception kept as InnerException; nothing is rolled back here.
			Throw New System.ApplicationException("clsDbBatchProductTemplate.Insert: Error inserting record to table ""BatchProductTemplate"": " & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Inserts row into table "BatchProductTemplate". 
	''' It's used primarily for archive purposes.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldBatchProductTemplateID As Int64, ByVal strfldBatchProductTemplateName As String, ByVal blnfldBatchProductTemplateActive As Boolean, ByVal strfldBatchProductTemplateProductCode As String, ByVal intBatchProductTemplateButtonOrder As System.Nullable(Of Int32), ByVal decBatchProductTemplateTotal As System.Nullable(Of Decimal), ByVal decBatchProductTemplatePerKilo As System.Nullable(Of Decimal))
		' The caller supplies the key in lngfldBatchProductTemplateID, so the key is in the column
		' list and nothing is read back afterwards.
		Const strSQL As String = "INSERT INTO [BatchProductTemplate] ([fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]) VALUES (@fldBatchProductTemplateID, @fldBatchProductTemplateName, @fldBatchProductTemplateActive, @fldBatchProductTemplateProductCode, @BatchProductTemplateButtonOrder, @BatchProductTemplateTotal, @BatchProductTemplatePerKilo)"

		Try
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' The key is bound as BigInt to match its Int64 argument.
				scCommand.Parameters.Add("@fldBatchProductTemplateID", System.Data.SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
				scCommand.Parameters.Add("@fldBatchProductTemplateName", System.Data.SqlDbType.VarChar).Value = strfldBatchProductTemplateName
				scCommand.Parameters.Add("@fldBatchProductTemplateActive", System.Data.SqlDbType.Bit).Value = blnfldBatchProductTemplateActive
				scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", System.Data.SqlDbType.VarChar).Value = strfldBatchProductTemplateProductCode
				' Same Nullable-to-DBNull mapping as the identity-returning Insert.
				If Not intBatchProductTemplateButtonOrder.HasValue Then
					scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", System.Data.SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", System.Data.SqlDbType.Int).Value = intBatchProductTemplateButtonOrder
				End If
				If Not decBatchProductTemplateTotal.HasValue Then
					scCommand.Parameters.Add("@BatchProductTemplateTotal", System.Data.SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@BatchProductTemplateTotal", System.Data.SqlDbType.Decimal).Value = decBatchProductTemplateTotal
				End If
				If Not decBatchProductTemplatePerKilo.HasValue Then
					scCommand.Parameters.Add("@BatchProductTemplatePerKilo", System.Data.SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@BatchProductTemplatePerKilo", System.Data.SqlDbType.Decimal).Value = decBatchProductTemplatePerKilo
				End If

				' Any rejection of the row by the server surfaces here and is wrapped below;
				' undoing the work is left to the caller's transaction.
				scCommand.ExecuteNonQuery()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplate.Insert: Error inserting record to table ""BatchProductTemplate"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Inserts row into table "BatchProductTemplate". Stores new record identity value in the row.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal drRow As clsDbBatchProductTemplate.clsDrBatchProductTemplate)
		' This is the same statement as the identity-returning Insert; here the values come from
		' drRow, and the generated key is written back into it.
		Const strSQL As String = "INSERT INTO [BatchProductTemplate] ([fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]) VALUES (@fldBatchProductTemplateName, @fldBatchProductTemplateActive, @fldBatchProductTemplateProductCode, @BatchProductTemplateButtonOrder, @BatchProductTemplateTotal, @BatchProductTemplatePerKilo)"

		Try
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' Values are copied from the row as stored, with no HasValue check, so a column
				' meant to be NULL must already hold DBNull in drRow.
				scCommand.Parameters.Add("@fldBatchProductTemplateName", System.Data.SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateName)
				scCommand.Parameters.Add("@fldBatchProductTemplateActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNamefldBatchProductTemplateActive)
				scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", System.Data.SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateProductCode)
				scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", System.Data.SqlDbType.Int).Value = drRow(FieldNameBatchProductTemplateButtonOrder)
				scCommand.Parameters.Add("@BatchProductTemplateTotal", System.Data.SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateTotal)
				scCommand.Parameters.Add("@BatchProductTemplatePerKilo", System.Data.SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplatePerKilo)

				' The insert joins the caller's transaction, so it is committed or rolled back
				' with that transaction.
				scCommand.ExecuteNonQuery()
			End Using

			' This runs on the same connection and transaction immediately after the insert, so it
			' reports the identity of this row.
			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' The raw ExecuteScalar object is stored in the row's key field without the CLng
				' conversion that Insert uses; afterwards drRow carries the generated key, which
				' the row-based Update overloads use in their WHERE clause.
				drRow(FieldNamefldBatchProductTemplateID) = scCommand.ExecuteScalar
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			' Wrapped with this method's name; if the failure happens after the insert, the row
			' stays in the transaction until the caller rolls back.
			Throw New System.ApplicationException("clsDbBatchProductTemplate.InsertAutoKeys: Error inserting record to table ""BatchProductTemplate"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Inserts row into table "BatchProductTemplate". 
	''' It's used primarily for archive purposes.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal drRow As clsDbBatchProductTemplate.clsDrBatchProductTemplate)
		' Counterpart of InsertAutoKeys for a row whose key is already set: the key is read from
		' drRow and sent with the other columns, and drRow itself is not changed.
		Const strSQL As String = "INSERT INTO [BatchProductTemplate] ([fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]) VALUES (@fldBatchProductTemplateID, @fldBatchProductTemplateName, @fldBatchProductTemplateActive, @fldBatchProductTemplateProductCode, @BatchProductTemplateButtonOrder, @BatchProductTemplateTotal, @BatchProductTemplatePerKilo)"

		Try
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' The key field of drRow must already hold the value to store; it is bound as
				' BigInt.
				scCommand.Parameters.Add("@fldBatchProductTemplateID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateID)
				scCommand.Parameters.Add("@fldBatchProductTemplateName", System.Data.SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateName)
				scCommand.Parameters.Add("@fldBatchProductTemplateActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNamefldBatchProductTemplateActive)
				scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", System.Data.SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateProductCode)
				scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", System.Data.SqlDbType.Int).Value = drRow(FieldNameBatchProductTemplateButtonOrder)
				scCommand.Parameters.Add("@BatchProductTemplateTotal", System.Data.SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateTotal)
				scCommand.Parameters.Add("@BatchProductTemplatePerKilo", System.Data.SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplatePerKilo)

				' Nothing is read back, so the stored key is whatever value the caller put in
				' drRow.
				scCommand.ExecuteNonQuery()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplate.Insert: Error inserting record to table ""BatchProductTemplate"": " & exp.Message, exp)
		End Try
	End Sub

#End Region

#Region "Updating"

	''' <summary>
	''' Updates record in table "BatchProductTemplate".
	''' </summary>
	Friend Shared Sub Update(ByVal lngfldBatchProductTemplateID As Int64, ByVal strfldBatchProductTemplateName As String, ByVal blnfldBatchProductTemplateActive As Boolean, ByVal strfldBatchProductTemplateProductCode As String, ByVal intBatchProductTemplateButtonOrder As System.Nullable(Of Int32), ByVal decBatchProductTemplateTotal As System.Nullable(Of Decimal), ByVal decBatchProductTemplatePerKilo As System.Nullable(Of Decimal))
		' Every non-key column is overwritten, so callers must pass the current values of fields
		' they do not mean to change; the ParamArray overload changes only the columns it is
		' given.
		Const strSQL As String = "UPDATE [BatchProductTemplate] SET [fldBatchProductTemplateName] = @fldBatchProductTemplateName, [fldBatchProductTemplateActive] = @fldBatchProductTemplateActive, [fldBatchProductTemplateProductCode] = @fldBatchProductTemplateProductCode, [BatchProductTemplateButtonOrder] = @BatchProductTemplateButtonOrder, [BatchProductTemplateTotal] = @BatchProductTemplateTotal, [BatchProductTemplatePerKilo] = @BatchProductTemplatePerKilo WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

		Try
			' Each call opens and closes a new connection and uses no transaction, so the update
			' commits on its own and cannot join a caller's insert transaction.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30

					' The key is used only in the WHERE clause; if no row has it, ExecuteNonQuery
					' affects zero rows, and since the count is ignored, no error is raised.
					scCommand.Parameters.Add("@fldBatchProductTemplateID", System.Data.SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
					scCommand.Parameters.Add("@fldBatchProductTemplateName", System.Data.SqlDbType.VarChar).Value = strfldBatchProductTemplateName
					scCommand.Parameters.Add("@fldBatchProductTemplateActive", System.Data.SqlDbType.Bit).Value = blnfldBatchProductTemplateActive
					scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", System.Data.SqlDbType.VarChar).Value = strfldBatchProductTemplateProductCode
					' Same Nullable-to-DBNull mapping as the inserts, so passing Nothing clears
					' the column to NULL rather than keeping its old value.
					If Not intBatchProductTemplateButtonOrder.HasValue Then
						scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", System.Data.SqlDbType.Int).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", System.Data.SqlDbType.Int).Value = intBatchProductTemplateButtonOrder
					End If
					If Not decBatchProductTemplateTotal.HasValue Then
						scCommand.Parameters.Add("@BatchProductTemplateTotal", System.Data.SqlDbType.Decimal).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@BatchProductTemplateTotal", System.Data.SqlDbType.Decimal).Value = decBatchProductTemplateTotal
					End If
					If Not decBatchProductTemplatePerKilo.HasValue Then
						scCommand.Parameters.Add("@BatchProductTemplatePerKilo", System.Data.SqlDbType.Decimal).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@BatchProductTemplatePerKilo", System.Data.SqlDbType.Decimal).Value = decBatchProductTemplatePerKilo
					End If

					scCommand.ExecuteNonQuery()
				End Using

				' Closes the connection before the Using block disposes it; Dispose also closes it
				' when an exception skips this line.
				scConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			' Failures to open the connection are wrapped the same way as failures of the
			' statement itself.
			Throw New System.ApplicationException("clsDbBatchProductTemplate.Update: Error updating record in table ""BatchProductTemplate"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Updates record in table "BatchProductTemplate".
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDbBatchProductTemplate.clsDrBatchProductTemplate)
		' Row-based form of the previous overload: every column, including the key used in the
		' WHERE clause, is read from drRow.
		Const strSQL As String = "UPDATE [BatchProductTemplate] SET [fldBatchProductTemplateName] = @fldBatchProductTemplateName, [fldBatchProductTemplateActive] = @fldBatchProductTemplateActive, [fldBatchProductTemplateProductCode] = @fldBatchProductTemplateProductCode, [BatchProductTemplateButtonOrder] = @BatchProductTemplateButtonOrder, [BatchProductTemplateTotal] = @BatchProductTemplateTotal, [BatchProductTemplatePerKilo] = @BatchProductTemplatePerKilo WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

		Try
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30

					' The row's key field selects the record, so it must hold the stored key, for
					' example the value InsertAutoKeys wrote back.
					scCommand.Parameters.Add("@fldBatchProductTemplateID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateID)
					scCommand.Parameters.Add("@fldBatchProductTemplateName", System.Data.SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateName)
					scCommand.Parameters.Add("@fldBatchProductTemplateActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNamefldBatchProductTemplateActive)
					scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", System.Data.SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateProductCode)
					' Values are passed from the row unchanged, so NULL columns must already hold
					' DBNull in drRow, as with the row-based inserts.
					scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", System.Data.SqlDbType.Int).Value = drRow(FieldNameBatchProductTemplateButtonOrder)
					scCommand.Parameters.Add("@BatchProductTemplateTotal", System.Data.SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateTotal)
					scCommand.Parameters.Add("@BatchProductTemplatePerKilo", System.Data.SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplatePerKilo)

					' An update that matches no row, because of an unknown key, is not reported.
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplate.Update: Error updating record in table ""BatchProductTemplate"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Updates a record in table "BatchProductTemplate".
	''' </summary>
	Friend Shared Sub Update(ByVal lngfldBatchProductTemplateID As Int64, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		' The statement is built at run time from the parameter names, so unlike the other
		' overloads it cannot be a constant.
		Dim strSQL As String
		Dim strUpdates As New System.Collections.Generic.List(Of String)

		Try
			' Construct SQL Update statement
			For Each spParam As SqlClient.SqlParameter In aspParams
				' A name without a leading '@' throws inside the Try, so the caller receives it
				' rewrapped as "clsDbBatchProductTemplate.Update: Error updating record in table
				' ... Parameter name missing leading '@'...".
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The column name is the parameter name without its leading '@', so parameter
				' names must match column names exactly; for example, '@BatchProductTemplateTotal'
				' yields '[BatchProductTemplateTotal] = @BatchProductTemplateTotal'.
				strUpdates.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With parameters @fldBatchProductTemplateActive and @BatchProductTemplatePerKilo, the
			' SET list becomes "[fldBatchProductTemplateActive] = @fldBatchProductTemplateActive,
			' [BatchProductTemplatePerKilo] = @BatchProductTemplatePerKilo". With no parameters,
			' the SET list is empty, the server rejects the statement, and the error is wrapped
			' below.
			strSQL = "UPDATE [BatchProductTemplate] SET " & String.Join(", ", strUpdates.ToArray()) & " WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30

					' Add key
					scCommand.Parameters.Add("@fldBatchProductTemplateID", System.Data.SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
					' The caller's SqlParameter objects are added as they are, keeping their own
					' types and values. A SqlParameter can belong to only one parameter collection
					' at a time, so these must not already be attached to another command. A NULL
					' must be given as DBNull.Value in the parameter.
					scCommand.Parameters.AddRange(aspParams)

					' Only the listed columns change; every other column keeps its stored value.
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplate.Update: Error updating record in table ""BatchProductTemplate"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Updates a record in table "BatchProductTemplate".
	''' </summary>
	''' <remarks>Uses current open connection.</remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchProductTemplateID As Int64, ByVal strfldBatchProductTemplateName As String, ByVal blnfldBatchProductTemplateActive As Boolean, ByVal strfldBatchProductTemplateProductCode As String, ByVal intBatchProductTemplateButtonOrder As System.Nullable(Of Int32), ByVal decBatchProductTemplateTotal As System.Nullable(Of Decimal), ByVal decBatchProductTemplatePerKilo As System.Nullable(Of Decimal))
		' Runs on the caller's connection, which must already be open; the connection is neither
		' opened nor closed here, and no transaction is set on the command.
		Const strSQL As String = "UPDATE [BatchProductTemplate] SET [fldBatchProductTemplateName] = @fldBatchProductTemplateName, [fldBatchProductTemplateActive] = @fldBatchProductTemplateActive, [fldBatchProductTemplateProductCode] = @fldBatchProductTemplateProductCode, [BatchProductTemplateButtonOrder] = @BatchProductTemplateButtonOrder, [BatchProductTemplateTotal] = @BatchProductTemplateTotal, [BatchProductTemplatePerKilo] = @BatchProductTemplatePerKilo WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

		Try
			' With no transaction assigned, SqlClient rejects the command if the connection has a
			' pending local transaction, so this overload cannot be used on a connection whose
			' inserts are still uncommitted.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldBatchProductTemplateID", System.Data.SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
				scCommand.Parameters.Add("@fldBatchProductTemplateName", System.Data.SqlDbType.VarChar).Value = strfldBatchProductTemplateName
				scCommand.Parameters.Add("@fldBatchProductTemplateActive", System.Data.SqlDbType.Bit).Value = blnfldBatchProductTemplateActive
				scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", System.Data.SqlDbType.VarChar).Value = strfldBatchProductTemplateProductCode
				' Nothing becomes DBNull and clears the column, as in the other argument-based
				' overloads.
				If Not intBatchProductTemplateButtonOrder.HasValue Then
					scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", System.Data.SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", System.Data.SqlDbType.Int).Value = intBatchProductTemplateButtonOrder
				End If
				If Not decBatchProductTemplateTotal.HasValue Then
					scCommand.Parameters.Add("@BatchProductTemplateTotal", System.Data.SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@BatchProductTemplateTotal", System.Data.SqlDbType.Decimal).Value = decBatchProductTemplateTotal
				End If
				If Not decBatchProductTemplatePerKilo.HasValue Then
					scCommand.Parameters.Add("@BatchProductTemplatePerKilo", System.Data.SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@BatchProductTemplatePerKilo", System.Data.SqlDbType.Decimal).Value = decBatchProductTemplatePerKilo
				End If

				' The affected-row count is discarded, so an unknown key passes without an error.
				scCommand.ExecuteNonQuery()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			' The caller's connection stays open after a failure; closing it remains the caller's
			' job.
			Throw New System.ApplicationException("clsDbBatchProductTemplate.Update: Error updating record in table ""BatchProductTemplate"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Updates record in table "BatchProductTemplate".
	''' </summary>
	''' <remarks>Uses current open connection.</remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbBatchProductTemplate.clsDrBatchProductTemplate)
		' Row-based variant on the caller's open connection; the same rules about opening the
		' connection and pending transactions apply as for the previous overload.
		Const strSQL As String = "UPDATE [BatchProductTemplate] SET [fldBatchProductTemplateName] = @fldBatchProductTemplateName, [fldBatchProductTemplateActive] = @fldBatchProductTemplateActive, [fldBatchProductTemplateProductCode] = @fldBatchProductTemplateProductCode, [BatchProductTemplateButtonOrder] = @BatchProductTemplateButtonOrder, [BatchProductTemplateTotal] = @BatchProductTemplateTotal, [BatchProductTemplatePerKilo] = @BatchProductTemplatePerKilo WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

		Try
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30

				' The key from drRow selects the record, and the other values are sent as stored,
				' so NULL columns must already hold DBNull.
				scCommand.Parameters.Add("@fldBatchProductTemplateID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateID)
				scCommand.Parameters.Add("@fldBatchProductTemplateName", System.Data.SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateName)
				scCommand.Parameters.Add("@fldBatchProductTemplateActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNamefldBatchProductTemplateActive)
				scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", System.Data.SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateProductCode)
				scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", System.Data.SqlDbType.Int).Value = drRow(FieldNameBatchProductTemplateButtonOrder)
				scCommand.Parameters.Add("@BatchProductTemplateTotal", System.Data.SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateTotal)
				scCommand.Parameters.Add("@BatchProductTemplatePerKilo", System.Data.SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplatePerKilo)

				scCommand.ExecuteNonQuery()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			' As with the other overloads that take a connection, the connection is left open for
			' the caller even when the update fails.
			Throw New System.ApplicationException("clsDbBatchProductTemplate.Update: Error updating record in table ""BatchProductTemplate"": " & exp.Message, exp)
		End Try
	End Sub

#End Region

End Class

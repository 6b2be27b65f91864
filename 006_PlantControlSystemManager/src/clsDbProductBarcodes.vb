' Writes rows to the ProductBarcodes SQL Server table using parameterized INSERT and UPDATE
' statements. Each operation comes in overloads that differ in who owns the connection: one opens
' and disposes its own connection from Connection.PcsConnectionString, one runs on an open
' connection the caller supplies, and one also enlists the caller's transaction. Values arrive
' either as separate arguments or from a clsDrProductBarcodes row, read by the field-name
' constants. A row is located by fldProductCode together with fldProductAltBarcodes. Any failure
' other than a thread abort is rethrown as an ApplicationException that keeps the original as its
' inner exception.
Partial Friend NotInheritable Class clsDbProductBarcodes

	''' <summary>
	''' Each column has a name constant paired with a SqlDbType constant. The name constants are
	''' also the keys the row-based overloads pass to drRow.Item. The SQL text below spells the
	''' column names out separately, so renaming a column means changing both the constant and every
	''' query string.
	''' </summary>
	Public Const FieldNamefldProductCode As String = "fldProductCode"
	Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldProductAltBarcodes As String = "fldProductAltBarcodes"
	''' <summary>
	''' BigInt corresponds to the VB Long taken by the argument overloads, so a barcode keeps the
	''' full 64-bit range. Together with fldProductCode, this column forms the key in every UPDATE's
	''' WHERE clause.
	''' </summary>
	Public Const FieldTypefldProductAltBarcodes As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldProductAltSupplier As String = "fldProductAltSupplier"
	Public Const FieldTypefldProductAltSupplier As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldProductAltSupplierCode As String = "fldProductAltSupplierCode"
	''' <summary>
	''' Only this column is NVarChar. The other two text columns are sent as VarChar.
	''' </summary>
	Public Const FieldTypefldProductAltSupplierCode As SqlDbType = SqlDbType.NVarChar

	''' <summary>
	''' Inserts one row on a connection this method opens itself, so the insert commits on its own,
	''' outside any caller transaction. A server-side rejection, such as a constraint violation,
	''' surfaces as the wrapped ApplicationException below.
	''' </summary>
	Friend Shared Sub Insert(ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long, ByVal strfldProductAltSupplier As String, ByVal strfldProductAltSupplierCode As String)

		Try
			' The column list and the VALUES placeholders pair up by position, so their order must
			' match. The placeholder names must match the names given to Parameters.Add below.
			Const SQL_QUERY As String = "INSERT INTO [ProductBarcodes] ([fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode]) VALUES (@fldProductCode, @fldProductAltBarcodes, @fldProductAltSupplier, @fldProductAltSupplierCode)"

			Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlClient.SqlCommand(SQL_QUERY, sqlConnection)
					' The command may run for 30 seconds before SqlClient stops it with a timeout
					' error, which the Catch then wraps.
					sqlCommand.CommandTimeout = 30

					sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
					sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = lngfldProductAltBarcodes
					sqlCommand.Parameters.Add("@fldProductAltSupplier", SqlDbType.VarChar).Value = strfldProductAltSupplier
					' A Nothing supplier code is stored as SQL NULL through DBNull. The other
					' strings are passed as given. SqlClient reports a parameter whose Value is
					' Nothing as not supplied, so the product code and supplier must be set.
					If strfldProductAltSupplierCode Is Nothing Then
						sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = strfldProductAltSupplierCode
					End If
					sqlCommand.ExecuteNonQuery()
				End Using
				' Close runs only on success. On failure, disposal at the end of the Using block
				' still closes the connection.
				sqlConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it is never wrapped in an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' Any other failure is wrapped, with the original kept as InnerException and its
			' message appended, so callers need catch only one exception type.
			Throw New ApplicationException("clsDbProductBarcodes.Insert: Error inserting record to table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Performs the same insert as the argument overload, but reads every value from drRow through
	''' the field-name constants. There is no Nothing-to-DBNull step here, so whatever the row
	''' returns for the supplier code is passed straight through.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrProductBarcodes)

		Try
			Const SQL_QUERY As String = "INSERT INTO [ProductBarcodes] ([fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode]) VALUES (@fldProductCode, @fldProductAltBarcodes, @fldProductAltSupplier, @fldProductAltSupplierCode)"

			Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlClient.SqlCommand(SQL_QUERY, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Each value is converted to the declared SqlDbType when the command executes.
					' A row value that cannot be converted fails at ExecuteNonQuery and ends up in
					' the Catch.
					sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
					sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductAltBarcodes)
					sqlCommand.Parameters.Add("@fldProductAltSupplier", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductAltSupplier)
					sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldProductAltSupplierCode)
					sqlCommand.ExecuteNonQuery()
				End Using
				sqlConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Insert: Error inserting record to table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Runs on the caller's connection, which must already be open; this method neither opens nor
	''' closes it, so several calls can share one connection. SqlClient refuses a command without a
	''' Transaction on a connection that has a pending local transaction, so use the transaction
	''' overload in that case.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long, ByVal strfldProductAltSupplier As String, ByVal strfldProductAltSupplierCode As String)

		Try
			Const SQL_QUERY As String = "INSERT INTO [ProductBarcodes] ([fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode]) VALUES (@fldProductCode, @fldProductAltBarcodes, @fldProductAltSupplier, @fldProductAltSupplierCode)"

			' Only the command is disposed here. The connection stays open and remains the
			' caller's to close.
			Using sqlCommand As New SqlClient.SqlCommand(SQL_QUERY, scConnection)
				sqlCommand.CommandTimeout = 30

				sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = lngfldProductAltBarcodes
				sqlCommand.Parameters.Add("@fldProductAltSupplier", SqlDbType.VarChar).Value = strfldProductAltSupplier
				If strfldProductAltSupplierCode Is Nothing Then
					sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = strfldProductAltSupplierCode
				End If
				sqlCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Insert: Error inserting record to table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Row-based insert on the caller's open connection. As with the other row-based forms, values
	''' go to the server exactly as drRow.Item returns them.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrProductBarcodes)

		Try
			Const SQL_QUERY As String = "INSERT INTO [ProductBarcodes] ([fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode]) VALUES (@fldProductCode, @fldProductAltBarcodes, @fldProductAltSupplier, @fldProductAltSupplierCode)"

			Using sqlCommand As New SqlClient.SqlCommand(SQL_QUERY, scConnection)
				sqlCommand.CommandTimeout = 30

				sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
				sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductAltBarcodes)
				sqlCommand.Parameters.Add("@fldProductAltSupplier", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductAltSupplier)
				sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldProductAltSupplierCode)
				sqlCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Insert: Error inserting record to table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Enlists the insert in the caller's transaction. The row becomes permanent only when the
	''' caller commits, and a rollback removes it. The transaction must belong to scConnection.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long, ByVal strfldProductAltSupplier As String, ByVal strfldProductAltSupplierCode As String)

		Try
			Const SQL_QUERY As String = "INSERT INTO [ProductBarcodes] ([fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode]) VALUES (@fldProductCode, @fldProductAltBarcodes, @fldProductAltSupplier, @fldProductAltSupplierCode)"

			' Passing stTransaction ties the command to that transaction. SqlClient rejects the
			' command if the transaction is not the one active on scConnection.
			Using sqlCommand As New SqlClient.SqlCommand(SQL_QUERY, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30

				sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = lngfldProductAltBarcodes
				sqlCommand.Parameters.Add("@fldProductAltSupplier", SqlDbType.VarChar).Value = strfldProductAltSupplier
				If strfldProductAltSupplierCode Is Nothing Then
					sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = strfldProductAltSupplierCode
				End If
				sqlCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Insert: Error inserting record to table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Row-based insert inside the caller's transaction. Commit or rollback is left entirely to the
	''' caller.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrProductBarcodes)

		Try
			Const SQL_QUERY As String = "INSERT INTO [ProductBarcodes] ([fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode]) VALUES (@fldProductCode, @fldProductAltBarcodes, @fldProductAltSupplier, @fldProductAltSupplierCode)"

			Using sqlCommand As New SqlClient.SqlCommand(SQL_QUERY, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30

				sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
				sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductAltBarcodes)
				sqlCommand.Parameters.Add("@fldProductAltSupplier", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductAltSupplier)
				sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldProductAltSupplierCode)
				sqlCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Insert: Error inserting record to table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates the row matched by product code plus alternate barcode, rewriting only the supplier
	''' and supplier code; the two key columns are never changed. The affected-row count from
	''' ExecuteNonQuery is discarded, so a key that matches no row completes without error.
	''' </summary>
	Friend Shared Sub Update(ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long, ByVal strfldProductAltSupplier As String, ByVal strfldProductAltSupplierCode As String)

		Try
			' For example, Update("P1", 5012345678900, "S1", Nothing) sets fldProductAltSupplier
			' to 'S1' and fldProductAltSupplierCode to NULL where fldProductCode = 'P1' and
			' fldProductAltBarcodes = 5012345678900. All other rows are left untouched.
			Const SQL_QUERY As String = "UPDATE [ProductBarcodes] SET [fldProductAltSupplier] = @fldProductAltSupplier, [fldProductAltSupplierCode] = @fldProductAltSupplierCode WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

			Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlClient.SqlCommand(SQL_QUERY, sqlConnection)
					sqlCommand.CommandTimeout = 30

					sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
					sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = lngfldProductAltBarcodes
					sqlCommand.Parameters.Add("@fldProductAltSupplier", SqlDbType.VarChar).Value = strfldProductAltSupplier
					' Same NULL mapping as in Insert: only the supplier code may be Nothing.
					If strfldProductAltSupplierCode Is Nothing Then
						sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = strfldProductAltSupplierCode
					End If
					sqlCommand.ExecuteNonQuery()
				End Using
				sqlConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Update: Error updating record in table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Takes the key from whatever drRow.Item currently returns for the code and barcode fields.
	''' Those values must therefore identify the stored row, or nothing is updated.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDrProductBarcodes)

		Try
			Const SQL_QUERY As String = "UPDATE [ProductBarcodes] SET [fldProductAltSupplier] = @fldProductAltSupplier, [fldProductAltSupplierCode] = @fldProductAltSupplierCode WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

			Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlClient.SqlCommand(SQL_QUERY, sqlConnection)
					sqlCommand.CommandTimeout = 30

					sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
					sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductAltBarcodes)
					sqlCommand.Parameters.Add("@fldProductAltSupplier", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductAltSupplier)
					sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldProductAltSupplierCode)
					sqlCommand.ExecuteNonQuery()
				End Using
				sqlConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Update: Error updating record in table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' This overload accepts the parameters as keys
	''' then one or more SqlParams that represent the "set" clause.
	''' DO NOT Incluse the word "SET" in your params, and params should not be qualified.
	''' Example: USP_UPDATE_PCS_TABLE("sdfsdf", 1, _
	'''            New SqlParameter("@dblRate", 999.99), _
	'''            New SqlParameter("@fldDescription", "Hello World"))
	''' </summary>
	Friend Shared Sub Update(ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' Holds the UPDATE text, which is assembled at run time because the SET list depends on
		' which parameters the caller passes.
		Dim strSQLQueryTemplate As String
		Dim lstrFields As New List(Of String)

		Try
			' Each parameter name must start with "@" and supplies both the column and the
			' placeholder. A name without "@" throws before any connection is opened, and that
			' exception is itself wrapped by the Catch below.
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				' For example, "@fldProductAltSupplier" becomes "[fldProductAltSupplier] =
				' @fldProductAltSupplier". TrimStart strips every leading '@', not just the first
				' one.
				lstrFields.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
			Next
			' Two parameters, @fldProductAltSupplier and @fldProductAltSupplierCode, yield "UPDATE
			' [ProductBarcodes] SET [fldProductAltSupplier] = @fldProductAltSupplier,
			' [fldProductAltSupplierCode] = @fldProductAltSupplierCode WHERE …". With no
			' parameters the SET list is empty and execution raises an error that the Catch wraps.
			' Caller names must differ from the two key parameters added below.
			strSQLQueryTemplate = "UPDATE [ProductBarcodes] SET " & String.Join(", ", lstrFields.ToArray()) & " WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

			Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlClient.SqlCommand(strSQLQueryTemplate, sqlConnection)
					sqlCommand.CommandTimeout = 30

					sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
					sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = lngfldProductAltBarcodes
					' AddRange attaches the caller's own SqlParameter objects, whose types come
					' from those objects rather than from the constants above. A SqlParameter can
					' belong to only one collection at a time, so these instances cannot be added
					' to another command while this one holds them.
					sqlCommand.Parameters.AddRange(aspParams)

					sqlCommand.ExecuteNonQuery()
				End Using
				sqlConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Update: Error updating record in table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fixed-column update on the caller's open connection. It runs without a transaction, so it
	''' must not be used while that connection has one pending.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long, ByVal strfldProductAltSupplier As String, ByVal strfldProductAltSupplierCode As String)

		Try
			Const SQL_QUERY As String = "UPDATE [ProductBarcodes] SET [fldProductAltSupplier] = @fldProductAltSupplier, [fldProductAltSupplierCode] = @fldProductAltSupplierCode WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

			Using sqlCommand As New SqlClient.SqlCommand(SQL_QUERY, scConnection)
				sqlCommand.CommandTimeout = 30

				sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = lngfldProductAltBarcodes
				sqlCommand.Parameters.Add("@fldProductAltSupplier", SqlDbType.VarChar).Value = strfldProductAltSupplier
				If strfldProductAltSupplierCode Is Nothing Then
					sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = strfldProductAltSupplierCode
				End If
				sqlCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Update: Error updating record in table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Row-based update on the caller's connection. Key and new values all come from drRow.Item.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrProductBarcodes)

		Try
			Const SQL_QUERY As String = "UPDATE [ProductBarcodes] SET [fldProductAltSupplier] = @fldProductAltSupplier, [fldProductAltSupplierCode] = @fldProductAltSupplierCode WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

			Using sqlCommand As New SqlClient.SqlCommand(SQL_QUERY, scConnection)
				sqlCommand.CommandTimeout = 30

				sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
				sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductAltBarcodes)
				sqlCommand.Parameters.Add("@fldProductAltSupplier", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductAltSupplier)
				sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldProductAltSupplierCode)
				sqlCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Update: Error updating record in table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' This overload accepts the parameters as keys
	''' then one or more SqlParams that represent the "set" clause.
	''' DO NOT Incluse the word "SET" in your params, and params should not be qualified.
	''' Example: USP_UPDATE_PCS_TABLE("sdfsdf", 1, _
	'''            New SqlParameter("@dblRate", 999.99), _
	'''            New SqlParameter("@fldDescription", "Hello World"))
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' Builds the same SET list as the self-connecting ParamArray form, but runs on the
		' caller's open connection without a transaction.
		Dim strSQLQueryTemplate As String
		Dim lstrFields As New List(Of String)

		Try
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				lstrFields.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
			Next
			' The WHERE clause always uses the two key parameters, so the caller's parameters can
			' only change columns, never choose rows.
			strSQLQueryTemplate = "UPDATE [ProductBarcodes] SET " & String.Join(", ", lstrFields.ToArray()) & " WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

			Using sqlCommand As New SqlClient.SqlCommand(strSQLQueryTemplate, scConnection)
				sqlCommand.CommandTimeout = 30

				sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = lngfldProductAltBarcodes
				' Caller parameters are added after the key parameters. The server matches them by
				' name, so the order does not matter.
				sqlCommand.Parameters.AddRange(aspParams)

				sqlCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Update: Error updating record in table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fixed-column update inside the caller's transaction. The change is visible to other sessions
	''' only after the caller commits, subject to their isolation level.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long, ByVal strfldProductAltSupplier As String, ByVal strfldProductAltSupplierCode As String)

		Try
			Const SQL_QUERY As String = "UPDATE [ProductBarcodes] SET [fldProductAltSupplier] = @fldProductAltSupplier, [fldProductAltSupplierCode] = @fldProductAltSupplierCode WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

			Using sqlCommand As New SqlClient.SqlCommand(SQL_QUERY, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30

				sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = lngfldProductAltBarcodes
				sqlCommand.Parameters.Add("@fldProductAltSupplier", SqlDbType.VarChar).Value = strfldProductAltSupplier
				If strfldProductAltSupplierCode Is Nothing Then
					sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = strfldProductAltSupplierCode
				End If
				sqlCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Update: Error updating record in table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Row-based update inside the caller's transaction. This is the form to use when several row
	''' changes must commit or roll back together.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrProductBarcodes)

		Try
			Const SQL_QUERY As String = "UPDATE [ProductBarcodes] SET [fldProductAltSupplier] = @fldProductAltSupplier, [fldProductAltSupplierCode] = @fldProductAltSupplierCode WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

			Using sqlCommand As New SqlClient.SqlCommand(SQL_QUERY, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30

				sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
				sqlCommand.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductAltBarcodes)
				sqlCommand.Parameters.Add("@fldProductAltSupplier", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductAltSupplier)
				sqlCommand.Parameters.Add("@fldProductAltSupplierCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldProductAltSupplierCode)
				sqlCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductBarcodes.Update: Error updating record in table ""ProductBarcodes"": " & ex.Message, ex)
		End Try

	End Sub


End Class

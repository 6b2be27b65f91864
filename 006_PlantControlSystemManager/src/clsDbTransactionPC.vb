' Writes rows of the TransactionPC table with parameterized INSERT and UPDATE statements, and uses
' fldTransactionPC as the key in every UPDATE's WHERE clause. Most operations come in three forms.
' One opens and closes its own connection from Connection.PcsConnectionString. One runs on a
' connection the caller has already opened. One also enlists the command in the caller's
' SqlTransaction. Values come either as separate arguments, where a Nullable Boolean with no value
' becomes DBNull, or from a clsDrTransactionPC row read through the column-name constants. Any
' failure other than a thread abort is rethrown as an ApplicationException that carries the method
' and table name and keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbTransactionPC
	''' <summary>
	''' Each column has a name constant and a SqlDbType constant. The methods below use the name
	''' constants as keys into clsDrTransactionPC rows, and the SqlDbType values match the parameter
	''' types the methods declare.
	''' </summary>
	Public Const FieldNamefldTransactionPC As String = "fldTransactionPC"

	Public Const FieldTypefldTransactionPC As SqlDbType = SqlDbType.VarChar

	Public Const FieldNamefldTransactionPCName As String = "fldTransactionPCName"

	Public Const FieldTypefldTransactionPCName As SqlDbType = SqlDbType.VarChar

	Public Const FieldNamefldTransactionPCActive As String = "fldTransactionPCActive"

	Public Const FieldTypefldTransactionPCActive As SqlDbType = SqlDbType.Bit

	Public Const FieldNamefldTransactionPCIsRequestPC As String = "fldTransactionPCIsRequestPC"

	Public Const FieldTypefldTransactionPCIsRequestPC As SqlDbType = SqlDbType.Bit

	''' <summary>
	''' Self-contained insert: it opens a fresh connection, runs one INSERT and closes the
	''' connection, so the row is committed on its own with no transaction shared with other calls.
	''' Only the last argument is nullable; the two strings and the Active flag are bound exactly as
	''' given.
	''' </summary>
	Friend Shared Sub Insert(ByVal strfldTransactionPC As String, ByVal strfldTransactionPCName As String, ByVal blnfldTransactionPCActive As Boolean, ByVal blnfldTransactionPCIsRequestPC As System.Nullable(Of Boolean))
		Try
			Dim strSql As String = "INSERT INTO [TransactionPC] ([fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]) VALUES (@fldTransactionPC, @fldTransactionPCName, @fldTransactionPCActive, @fldTransactionPCIsRequestPC)"

			Using cnInsert As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnInsert.Open()
				Using cmdInsert As New SqlClient.SqlCommand(strSql, cnInsert)
					' Thirty seconds is the timeout every command in this class uses. A statement
					' blocked longer than that, for example by a lock, fails with a timeout that
					' reaches the caller wrapped in an ApplicationException.
					cmdInsert.CommandTimeout = 30

					cmdInsert.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC

					cmdInsert.Parameters.Add("@fldTransactionPCName", SqlDbType.VarChar).Value = strfldTransactionPCName

					cmdInsert.Parameters.Add("@fldTransactionPCActive", SqlDbType.Bit).Value = blnfldTransactionPCActive

					' A Nullable(Of Boolean) with no value compares as Nothing here. It is sent as
					' DBNull.Value because ADO.NET writes SQL NULL only for DBNull, not for
					' Nothing. For example, passing Nothing stores NULL in
					' fldTransactionPCIsRequestPC, while passing False stores 0.
					If blnfldTransactionPCIsRequestPC Is Nothing Then
						cmdInsert.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = blnfldTransactionPCIsRequestPC
					End If

					cmdInsert.ExecuteNonQuery()
				End Using
				' Close is called explicitly before the Using block disposes the connection.
				' Disposing would also close it, so the connection is released even when
				' ExecuteNonQuery throws and this line is skipped.
				cnInsert.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			' A thread abort is rethrown untouched so that it is not wrapped into an
			' ApplicationException like every other failure.
			Throw
		Catch exp As System.Exception
			' Wrapping adds context without losing detail. For example, a primary-key violation on
			' fldTransactionPC surfaces with the message prefixed by the method and table name,
			' and the original SqlException is kept as InnerException for inspection.
			Throw New System.ApplicationException("clsDbTransactionPC.Insert: Error inserting record to table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Row-based insert on its own connection. Each value is taken from drRow through the FieldName
	''' constants and bound as-is, with none of the Nothing-to-DBNull handling of Insert. A NULL for
	''' fldTransactionPCIsRequestPC must therefore already appear as DBNull in what the row returns.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbTransactionPC.clsDrTransactionPC)
		Try
			Dim strSql As String = "INSERT INTO [TransactionPC] ([fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]) VALUES (@fldTransactionPC, @fldTransactionPCName, @fldTransactionPCActive, @fldTransactionPCIsRequestPC)"

			Using cnInsert As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnInsert.Open()
				Using cmdInsert As New SqlClient.SqlCommand(strSql, cnInsert)
					cmdInsert.CommandTimeout = 30

					' The key column comes from the row too, so the row must hold the
					' fldTransactionPC value the new record should get.
					cmdInsert.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPC)

					cmdInsert.Parameters.Add("@fldTransactionPCName", SqlDbType.VarChar).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCName)

					cmdInsert.Parameters.Add("@fldTransactionPCActive", SqlDbType.Bit).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCActive)

					' The value is passed straight through to a Bit parameter. Whatever the row
					' yields must be convertible to a SQL bit, or DBNull, when the command
					' executes.
					cmdInsert.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCIsRequestPC)

					cmdInsert.ExecuteNonQuery()
				End Using
				cnInsert.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Insert: Error inserting record to table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' The caller owns the connection: it must already be open, and it is neither opened, closed
	''' nor disposed here, so several calls can share it. If that connection has a pending local
	''' transaction, SqlClient refuses to run a command that is not enlisted in it; use the
	''' transaction overload in that case.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldTransactionPC As String, ByVal strfldTransactionPCName As String, ByVal blnfldTransactionPCActive As Boolean, ByVal blnfldTransactionPCIsRequestPC As System.Nullable(Of Boolean))
		Try
			Dim strSql As String = "INSERT INTO [TransactionPC] ([fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]) VALUES (@fldTransactionPC, @fldTransactionPCName, @fldTransactionPCActive, @fldTransactionPCIsRequestPC)"

			' Only the command is disposed at the end of this block; scConnection stays open for
			' the caller.
			Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection)
				cmdInsert.CommandTimeout = 30

				cmdInsert.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC

				cmdInsert.Parameters.Add("@fldTransactionPCName", SqlDbType.VarChar).Value = strfldTransactionPCName

				cmdInsert.Parameters.Add("@fldTransactionPCActive", SqlDbType.Bit).Value = blnfldTransactionPCActive

				If blnfldTransactionPCIsRequestPC Is Nothing Then
					cmdInsert.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdInsert.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = blnfldTransactionPCIsRequestPC
				End If

				cmdInsert.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Insert: Error inserting record to table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Row-based insert on the caller's open connection. It reads the values from drRow as
	''' InsertManualKeys above does and leaves the connection open afterwards.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbTransactionPC.clsDrTransactionPC)
		Try
			Dim strSql As String = "INSERT INTO [TransactionPC] ([fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]) VALUES (@fldTransactionPC, @fldTransactionPCName, @fldTransactionPCActive, @fldTransactionPCIsRequestPC)"

			Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection)
				cmdInsert.CommandTimeout = 30

				cmdInsert.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPC)

				cmdInsert.Parameters.Add("@fldTransactionPCName", SqlDbType.VarChar).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCName)

				cmdInsert.Parameters.Add("@fldTransactionPCActive", SqlDbType.Bit).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCActive)

				cmdInsert.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCIsRequestPC)

				cmdInsert.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Insert: Error inserting record to table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' The command joins stTransaction, so the inserted row becomes permanent only when the caller
	''' commits. On an exception the wrapped error propagates and the caller decides whether to roll
	''' back. stTransaction must belong to scConnection.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldTransactionPC As String, ByVal strfldTransactionPCName As String, ByVal blnfldTransactionPCActive As Boolean, ByVal blnfldTransactionPCIsRequestPC As System.Nullable(Of Boolean))
		Try
			Dim strSql As String = "INSERT INTO [TransactionPC] ([fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]) VALUES (@fldTransactionPC, @fldTransactionPCName, @fldTransactionPCActive, @fldTransactionPCIsRequestPC)"

			' Passing the transaction to the SqlCommand constructor is what enlists the command in
			' it.
			Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30

				cmdInsert.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC

				cmdInsert.Parameters.Add("@fldTransactionPCName", SqlDbType.VarChar).Value = strfldTransactionPCName

				cmdInsert.Parameters.Add("@fldTransactionPCActive", SqlDbType.Bit).Value = blnfldTransactionPCActive

				If blnfldTransactionPCIsRequestPC Is Nothing Then
					cmdInsert.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdInsert.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = blnfldTransactionPCIsRequestPC
				End If

				cmdInsert.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Insert: Error inserting record to table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Row-based insert inside the caller's transaction. The values come from drRow by column name,
	''' and commit or rollback is left to the caller.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbTransactionPC.clsDrTransactionPC)
		Try
			Dim strSql As String = "INSERT INTO [TransactionPC] ([fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]) VALUES (@fldTransactionPC, @fldTransactionPCName, @fldTransactionPCActive, @fldTransactionPCIsRequestPC)"

			Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30

				cmdInsert.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPC)

				cmdInsert.Parameters.Add("@fldTransactionPCName", SqlDbType.VarChar).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCName)

				cmdInsert.Parameters.Add("@fldTransactionPCActive", SqlDbType.Bit).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCActive)

				cmdInsert.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCIsRequestPC)

				cmdInsert.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Insert: Error inserting record to table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Self-contained update of one record located by fldTransactionPC. The key appears only in the
	''' WHERE clause, so it cannot be changed through this method. If no row has that key,
	''' ExecuteNonQuery affects zero rows; the count is discarded and the call completes without
	''' error.
	''' </summary>
	Friend Shared Sub Update(ByVal strfldTransactionPC As String, ByVal strfldTransactionPCName As String, ByVal blnfldTransactionPCActive As Boolean, ByVal blnfldTransactionPCIsRequestPC As System.Nullable(Of Boolean))
		Try
			' The SET list names the three non-key columns, so all of them are overwritten,
			' including IsRequestPC, which becomes NULL when the argument has no value.
			Dim strSql As String = "UPDATE [TransactionPC] SET [fldTransactionPCName] = @fldTransactionPCName, [fldTransactionPCActive] = @fldTransactionPCActive, [fldTransactionPCIsRequestPC] = @fldTransactionPCIsRequestPC WHERE [fldTransactionPC] = @fldTransactionPC"

			Using cnUpdate As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnUpdate.Open()
				Using cmdUpdate As New SqlClient.SqlCommand(strSql, cnUpdate)
					cmdUpdate.CommandTimeout = 30

					cmdUpdate.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC

					cmdUpdate.Parameters.Add("@fldTransactionPCName", SqlDbType.VarChar).Value = strfldTransactionPCName

					cmdUpdate.Parameters.Add("@fldTransactionPCActive", SqlDbType.Bit).Value = blnfldTransactionPCActive

					If blnfldTransactionPCIsRequestPC Is Nothing Then
						cmdUpdate.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdUpdate.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = blnfldTransactionPCIsRequestPC
					End If

					' The affected-row count returned here is not checked, so zero or several
					' matching rows are treated the same as one.
					cmdUpdate.ExecuteNonQuery()
				End Using
				cnUpdate.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Update: Error updating record in table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Update on its own connection, with every value and the key read from drRow by the
	''' column-name constants. Values are bound without DBNull conversion, as in the row-based
	''' inserts.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDbTransactionPC.clsDrTransactionPC)
		Try
			Dim strSql As String = "UPDATE [TransactionPC] SET [fldTransactionPCName] = @fldTransactionPCName, [fldTransactionPCActive] = @fldTransactionPCActive, [fldTransactionPCIsRequestPC] = @fldTransactionPCIsRequestPC WHERE [fldTransactionPC] = @fldTransactionPC"

			Using cnUpdate As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnUpdate.Open()
				Using cmdUpdate As New SqlClient.SqlCommand(strSql, cnUpdate)
					cmdUpdate.CommandTimeout = 30

					cmdUpdate.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPC)

					cmdUpdate.Parameters.Add("@fldTransactionPCName", SqlDbType.VarChar).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCName)

					cmdUpdate.Parameters.Add("@fldTransactionPCActive", SqlDbType.Bit).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCActive)

					cmdUpdate.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCIsRequestPC)

					cmdUpdate.ExecuteNonQuery()
				End Using
				cnUpdate.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Update: Error updating record in table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	Friend Shared Sub Update(ByVal strfldTransactionPC As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Remember to maintain the matching pair of brackets around field names in the built sql query
		Dim strSql As String
		Dim strFields As New List(Of String)

		Try
			For Each spParam As SqlClient.SqlParameter In aspParams
				' This exception is raised inside the Try, so the general Catch below wraps it
				' again with the Update prefix before the caller sees it.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Column names are built into the SQL text from the parameter names, while the
				' values stay bound as parameters. The brackets quote each name, and TrimStart
				' removes every leading '@', not just one.
				strFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' With an empty parameter array the SET list is empty, the statement becomes "SET
			' WHERE ...", and SQL Server rejects it; the error arrives wrapped in an
			' ApplicationException.
			strSql = "UPDATE [TransactionPC] SET " & String.Join(", ", strFields.ToArray()) & " WHERE [fldTransactionPC] = @fldTransactionPC"

			Using cnUpdate As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnUpdate.Open()
				Using cmdUpdate As New SqlClient.SqlCommand(strSql, cnUpdate)
					cmdUpdate.CommandTimeout = 30

					' Assign parameter to query
					cmdUpdate.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC

					' Assign each specific parameter
					cmdUpdate.Parameters.AddRange(aspParams)

					' By now the caller's SqlParameter objects belong to this command's
					' collection. SqlClient rejects a parameter that is already in another
					' collection, so callers need new parameter objects for every call.
					cmdUpdate.ExecuteNonQuery()
				End Using
				cnUpdate.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Update: Error updating record in table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Update on the caller's already open connection, which stays open afterwards. It sets the
	''' same three columns as the self-contained Update, with the same DBNull mapping.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldTransactionPC As String, ByVal strfldTransactionPCName As String, ByVal blnfldTransactionPCActive As Boolean, ByVal blnfldTransactionPCIsRequestPC As System.Nullable(Of Boolean))
		Try
			Dim strSql As String = "UPDATE [TransactionPC] SET [fldTransactionPCName] = @fldTransactionPCName, [fldTransactionPCActive] = @fldTransactionPCActive, [fldTransactionPCIsRequestPC] = @fldTransactionPCIsRequestPC WHERE [fldTransactionPC] = @fldTransactionPC"

			Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)
				cmdUpdate.CommandTimeout = 30

				cmdUpdate.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC

				cmdUpdate.Parameters.Add("@fldTransactionPCName", SqlDbType.VarChar).Value = strfldTransactionPCName

				cmdUpdate.Parameters.Add("@fldTransactionPCActive", SqlDbType.Bit).Value = blnfldTransactionPCActive

				If blnfldTransactionPCIsRequestPC Is Nothing Then
					cmdUpdate.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdUpdate.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = blnfldTransactionPCIsRequestPC
				End If

				cmdUpdate.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Update: Error updating record in table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Row-based update on the caller's open connection. The key and the values all come from
	''' drRow, and the affected-row count is ignored.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbTransactionPC.clsDrTransactionPC)
		Try
			Dim strSql As String = "UPDATE [TransactionPC] SET [fldTransactionPCName] = @fldTransactionPCName, [fldTransactionPCActive] = @fldTransactionPCActive, [fldTransactionPCIsRequestPC] = @fldTransactionPCIsRequestPC WHERE [fldTransactionPC] = @fldTransactionPC"

			Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)
				cmdUpdate.CommandTimeout = 30

				cmdUpdate.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPC)

				cmdUpdate.Parameters.Add("@fldTransactionPCName", SqlDbType.VarChar).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCName)

				cmdUpdate.Parameters.Add("@fldTransactionPCActive", SqlDbType.Bit).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCActive)

				cmdUpdate.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCIsRequestPC)

				cmdUpdate.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Update: Error updating record in table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Partial update on the caller's open connection. It builds the SET list from parameter names
	''' and enforces the same '@' rule, the same empty-array outcome and the same one-collection
	''' limit as the self-contained version.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldTransactionPC As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Remember to maintain the matching pair of brackets around field names in the built sql query
		Dim strSql As String
		Dim strFields As New List(Of String)

		Try
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				strFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' The WHERE clause always uses "@fldTransactionPC", which is bound below from
			' strfldTransactionPC before the caller's parameters are added.
			strSql = "UPDATE [TransactionPC] SET " & String.Join(", ", strFields.ToArray()) & " WHERE [fldTransactionPC] = @fldTransactionPC"

			Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)
				cmdUpdate.CommandTimeout = 30

				' Assign parameter to query
				cmdUpdate.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC

				' Assign each specific parameter
				cmdUpdate.Parameters.AddRange(aspParams)

				cmdUpdate.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Update: Error updating record in table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Update enlisted in the caller's transaction, so the changes stay uncommitted until the
	''' caller commits, and the caller handles rollback after a wrapped exception.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldTransactionPC As String, ByVal strfldTransactionPCName As String, ByVal blnfldTransactionPCActive As Boolean, ByVal blnfldTransactionPCIsRequestPC As System.Nullable(Of Boolean))
		Try
			Dim strSql As String = "UPDATE [TransactionPC] SET [fldTransactionPCName] = @fldTransactionPCName, [fldTransactionPCActive] = @fldTransactionPCActive, [fldTransactionPCIsRequestPC] = @fldTransactionPCIsRequestPC WHERE [fldTransactionPC] = @fldTransactionPC"

			Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdUpdate.CommandTimeout = 30

				cmdUpdate.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC

				cmdUpdate.Parameters.Add("@fldTransactionPCName", SqlDbType.VarChar).Value = strfldTransactionPCName

				cmdUpdate.Parameters.Add("@fldTransactionPCActive", SqlDbType.Bit).Value = blnfldTransactionPCActive

				If blnfldTransactionPCIsRequestPC Is Nothing Then
					cmdUpdate.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdUpdate.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = blnfldTransactionPCIsRequestPC
				End If

				cmdUpdate.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Update: Error updating record in table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Row-based update inside the caller's transaction. The key and the values come from drRow,
	''' and the transaction must belong to scConnection.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbTransactionPC.clsDrTransactionPC)
		Try
			Dim strSql As String = "UPDATE [TransactionPC] SET [fldTransactionPCName] = @fldTransactionPCName, [fldTransactionPCActive] = @fldTransactionPCActive, [fldTransactionPCIsRequestPC] = @fldTransactionPCIsRequestPC WHERE [fldTransactionPC] = @fldTransactionPC"

			Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdUpdate.CommandTimeout = 30

				cmdUpdate.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPC)

				cmdUpdate.Parameters.Add("@fldTransactionPCName", SqlDbType.VarChar).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCName)

				cmdUpdate.Parameters.Add("@fldTransactionPCActive", SqlDbType.Bit).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCActive)

				cmdUpdate.Parameters.Add("@fldTransactionPCIsRequestPC", SqlDbType.Bit).Value = drRow(clsDbTransactionPC.FieldNamefldTransactionPCIsRequestPC)

				' An UPDATE that matches no key affects zero rows and raises no error; the
				' returned count is discarded here as in the other overloads.
				cmdUpdate.ExecuteNonQuery()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As System.Exception
			Throw New System.ApplicationException("clsDbTransactionPC.Update: Error updating record in table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Sub

End Class

' Reads and deletes rows of the ProductSuppliers table, and filters rows already loaded into its
' typed table. Each Fill variant builds one SELECT over the same six columns. It may add a WHERE
' made of "[column] = @name" or LIKE terms taken from the caller's SqlParameter names, and an
' ORDER BY from CheckOrderBy, then lets a SqlDataAdapter load the result into the DataSet table
' named "ProductSuppliers". The Delete variants build the same WHERE shape and run it with
' ExecuteNonQuery, either on a fresh connection or on the caller's connection and transaction. The
' two Lookup functions turn the same parameter objects into a DataTable.Select filter instead of
' SQL, so the Param helpers at the end feed both paths.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductSuppliers

	#Region " FillSort "
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Fills a <see cref="clsDbProductSuppliers.clsDtProductSuppliers">DataTable</see> with rows
	'''		from the database matching a primary/unique key value(s).
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
													ByVal strOrderBy As String, _
													ByVal scConnection As SqlConnection, _
													ByVal guidProductSuppliersID As Guid)

		' Key lookup on the caller's connection with a sort. At most the rows whose
		' ProductSuppliersID equals the given Guid are loaded, in the order given by the text
		' CheckOrderBy returns for strOrderBy.
		Try
			' Select records.
			Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " &
				"[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] " &
				"FROM [ProductSuppliers] " &
				"WHERE [ProductSuppliersID] = @ProductSuppliersID" & " ORDER BY " & CheckOrderBy(strOrderBy)

			' No transaction is passed to the command, so scConnection must not have a pending
			' local transaction; SqlClient throws InvalidOperationException when a command on such
			' a connection lacks its Transaction.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				' The key travels as a parameter, so only the ORDER BY part of strSql is built
				' from caller text.
				cmdToExecute.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)

				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					' SqlDataAdapter.Fill opens scConnection if it is closed and closes it again
					' afterwards. It creates the "ProductSuppliers" table in dsDataSet if absent,
					' and appends rows unless that table has a primary key, in which case rows
					' with matching keys are refreshed.
					daAdapter.Fill(dsDataSet, "ProductSuppliers")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown as is, so it is not wrapped in the ApplicationException
			' below.
			Throw
		Catch ex As Exception
			' Every other failure, such as a SQL error or a connection problem, is wrapped with
			' the table name in the message; the original exception stays in InnerException.
			Throw New System.ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub
	#End Region

	#Region " Fill "

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Fills a <see cref="clsDbProductSuppliers.clsDtProductSuppliers">DataTable</see> with all rows
	'''		from the database table.
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
													ByVal scConnection As SqlConnection, _
													ByVal stTransaction As SqlTransaction)

		' Loads every row of the table with no WHERE and no ORDER BY, so row order is whatever the
		' server returns.
		Try
			' Select records.
			Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " &
				"[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] " &
				"FROM [ProductSuppliers]"

			' stTransaction may be Nothing; when given, it must be the transaction of
			' scConnection, or SqlClient rejects the command.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, _
				scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				Using daAdapter As SqlDataAdapter = _
					New SqlDataAdapter(cmdToExecute)
					' Because Fill appends when the target table has no primary key, calling this
					' twice on the same DataSet yields each row twice.
					daAdapter.Fill(dsDataSet, "ProductSuppliers")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Fills a <see cref="clsDbProductSuppliers.clsDtProductSuppliers">DataTable</see> with all rows
	'''		from the database table, sorted by the specified order.
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
													ByVal strOrderBy As String, _
													ByVal scConnection As SqlConnection, _
													ByVal stTransaction As SqlTransaction)

		' Whole-table load like Fill above, but with row order set only by the ORDER BY.
		Try
			' Select records.
			Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " &
				"[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] " &
				"FROM [ProductSuppliers]" & " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, _
				scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				Using daAdapter As SqlDataAdapter = _
					New SqlDataAdapter(cmdToExecute)
					' Loads into the same "ProductSuppliers" table name as every other Fill here,
					' so mixing overloads on one DataSet merges or appends into one table.
					daAdapter.Fill(dsDataSet, "ProductSuppliers")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unwrapped, as in the other overloads.
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Fills a <see cref="clsDbProductSuppliers.clsDtProductSuppliers">DataTable</see> with rows
	'''		from the database matching search criteria.
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)

		' Search by column values. Each parameter becomes an equality test on the column of the
		' same name, and the tests are joined with AND. With no parameters the query has no WHERE
		' and loads the whole table.
		Try
			' Build select query.
			Dim strWhere As New List(Of String)
			Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " &
				"[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] " &
				"FROM [ProductSuppliers]"

			For Each spParam As SqlParameter In aspParams
				' The name check runs before any SQL is sent, so a name without '@' fails here
				' rather than reaching the server.
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					"Parameter: " & spParam.ParameterName)
				' Column name and placeholder both come from ParameterName: "@fldSupplierCode"
				' yields "[fldSupplierCode] = @fldSupplierCode". Trim removes '@' from both ends,
				' so the rest of the name must match the table column exactly.
				strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' Example: @fldProductCode and @ProductSuppliersIsActive give " WHERE [fldProductCode]
			' = @fldProductCode AND [ProductSuppliersIsActive] = @ProductSuppliersIsActive".
			If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, _
				scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' The caller's own SqlParameter objects are attached, so each ParameterName must
				' equal the placeholder written into the WHERE text. A SqlParameter still held by
				' another command's collection makes AddRange throw ArgumentException.
				cmdToExecute.Parameters.AddRange(aspParams)

				Using daAdapter As SqlDataAdapter = _
					New SqlDataAdapter(cmdToExecute)
					daAdapter.Fill(dsDataSet, "ProductSuppliers")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Fills a <see cref="clsDbProductSuppliers.clsDtProductSuppliers">DataTable</see> with rows
	'''		from the database matching search criteria.
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)

		' Same WHERE construction as the equality Fill above, with a sort added.
		Try
			' Build select query.
			Dim strWhere As New List(Of String)
			Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " &
				"[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] " &
				"FROM [ProductSuppliers]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					"Parameter: " & spParam.ParameterName)
				strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

			' ORDER BY must follow the WHERE, so the WHERE append has to stay before this one for
			' the SQL to be valid.
			strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, _
				scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' Parameters are added after the SQL text is final; the order of AddRange does not
				' matter, because SqlClient binds by name.
				cmdToExecute.Parameters.AddRange(aspParams)

				Using daAdapter As SqlDataAdapter = _
					New SqlDataAdapter(cmdToExecute)
					daAdapter.Fill(dsDataSet, "ProductSuppliers")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Fills a <see cref="clsDbProductSuppliers.clsDtProductSuppliers">DataTable</see> with rows
	'''		from the database matching search criteria.
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)

		' Search where string values match by pattern. Each string-valued parameter becomes a LIKE
		' test and every other value an equality test, joined with AND.
		Try
			' Build select query.
			Dim strWhere As New List(Of String)
			Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " &
				"[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] " &
				"FROM [ProductSuppliers]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					"Parameter: " & spParam.ParameterName)
				' The test is on the runtime type of Value, not on SqlDbType, so a parameter typed
				' NVarChar but holding DBNull takes the "=" branch.
				If TypeOf spParam.Value Is String Then
					' LIKE lets a value wrapped in '%' by LikeParamfldProductCode match anywhere
					' in the column. A string without wildcards still compares as equality,
					' subject to LIKE's own pattern characters such as '_' and '['.
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' Non-string values, including DBNull from ParamfldProductCode(Nothing), use
					' "="; under the default ANSI_NULLS setting a NULL comparison matches no row.
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' Example: @fldProductCode holding "%AB%" plus @ProductSuppliersIsActive holding True
			' gives " WHERE [fldProductCode] LIKE @fldProductCode AND [ProductSuppliersIsActive] =
			' @ProductSuppliersIsActive".
			If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, _
				scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' Values go to the server as parameters; only names reach the SQL text.
				cmdToExecute.Parameters.AddRange(aspParams)

				Using daAdapter As SqlDataAdapter = _
					New SqlDataAdapter(cmdToExecute)
					daAdapter.Fill(dsDataSet, "ProductSuppliers")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Fills a <see cref="clsDbProductSuppliers.clsDtProductSuppliers">DataTable</see> with rows
	'''		from the database matching search criteria.
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)

		' Pattern search like FillLike, with the same LIKE or "=" choice per parameter, followed
		' by a sort.
		Try
			' Build select query.
			Dim strWhere As New List(Of String)
			Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " &
				"[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] " &
				"FROM [ProductSuppliers]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					"Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

			' Appended after the WHERE, so the clause order stays SELECT, WHERE, ORDER BY.
			strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, _
				scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)

				Using daAdapter As SqlDataAdapter = _
					New SqlDataAdapter(cmdToExecute)
					daAdapter.Fill(dsDataSet, "ProductSuppliers")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Fills a <see cref="clsDbProductSuppliers.clsDtProductSuppliers">DataTable</see> with rows
	'''		from the database matching a primary/unique key value(s).
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal guidProductSuppliersID As Guid)

		' Key lookup inside the caller's transaction. At most the rows whose ProductSuppliersID
		' equals the Guid are loaded, unsorted.
		Try
			' Select records.
			Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " &
				"[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] " &
				"FROM [ProductSuppliers] " &
				"WHERE [ProductSuppliersID] = @ProductSuppliersID"

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Guid, giving a uniqueidentifier
				' parameter, the same type ParamProductSuppliersID sets explicitly.
				cmdToExecute.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)

				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					daAdapter.Fill(dsDataSet, "ProductSuppliers")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub

	#End Region

	#Region " Delete "

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Deletes rows from the database matching a primary/unique key value(s).
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal guidProductSuppliersID As Guid)

		' Key delete on its own connection. The delete commits by itself and is not part of any
		' transaction the caller holds on another connection.
		Try
			' Delete records.
			Dim strSql As String = "DELETE FROM [ProductSuppliers] " &
				"WHERE [ProductSuppliersID] = @ProductSuppliersID"

			' The connection comes from Connection.PcsConnectionString, and the Using block
			' disposes it even when the command throws.
			Using cnMain As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
				cnMain.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnMain)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)

					' The affected-row count is discarded, so deleting a key that does not exist
					' raises no error.
					cmdToExecute.ExecuteNonQuery()
				End Using
				cnMain.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Delete: Error deleting data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Deletes rows from the database matching search criteria.
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

		' Delete by column values on its own connection, using the same "[column] = @name" terms
		' as the Fill overloads.
		Try
			' Build delete query.
			Dim strWhere As New List(Of String)
			Dim strSql As String = "DELETE FROM [ProductSuppliers]"

			' The connection is opened before the parameter names are checked, so a bad name still
			' opens and then closes a connection; the Using block handles the close on that path.
			Using cnMain As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
				cnMain.Open()
				For Each spParam As SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then _
						Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				' With no parameters there is no WHERE clause and the statement deletes every row
				' of ProductSuppliers.
				If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnMain)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)

					' Runs without a transaction, so each matching row is removed as soon as this
					' call finishes.
					cmdToExecute.ExecuteNonQuery()
				End Using
				cnMain.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Delete: Error deleting data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Deletes rows from the database matching a primary/unique key value(s).
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
		ByVal guidProductSuppliersID As Guid)

		' The caller owns scConnection and must open it first, because ExecuteNonQuery, unlike the
		' adapter's Fill, does not open it. No transaction is attached, so the connection must not
		' have a pending local transaction.
		Try
			' Delete records.
			Dim strSql As String = "DELETE FROM [ProductSuppliers] " &
				"WHERE [ProductSuppliersID] = @ProductSuppliersID"

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, _
				scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)

				' A missing key deletes nothing and is not reported.
				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Delete: Error deleting data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Deletes rows from the database matching search criteria.
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter)

		' Same WHERE construction as the other Delete overloads. An empty parameter list deletes
		' every row through the caller's connection.
		Try
			' Build delete query.
			Dim strWhere As New List(Of String)
			Dim strSql As String = "DELETE FROM [ProductSuppliers]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					"Parameter: " & spParam.ParameterName)
				strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' Example: a single @fldSupplierCode parameter gives "DELETE FROM [ProductSuppliers]
			' WHERE [fldSupplierCode] = @fldSupplierCode".
			If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, _
				scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Delete: Error deleting data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Deletes rows from the database matching a primary/unique key value(s).
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal guidProductSuppliersID As Guid)

		' Runs inside the caller's transaction, so the delete is undone if that transaction is
		' rolled back; committing is left to the caller.
		Try
			' Delete records.
			Dim strSql As String = "DELETE FROM [ProductSuppliers] " &
				"WHERE [ProductSuppliersID] = @ProductSuppliersID"

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, _
				scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)

				' Locks taken by this delete last until the caller ends the transaction.
				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Delete: Error deleting data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 	Deletes rows from the database matching search criteria.
	''' </summary>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)

		' Delete by column values inside the caller's transaction. An empty parameter list removes
		' every row, which still rolls back with the transaction.
		Try
			' Build delete query.
			Dim strWhere As New List(Of String)
			Dim strSql As String = "DELETE FROM [ProductSuppliers]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					"Parameter: " & spParam.ParameterName)
				strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' "AND" joins the terms, so a row is deleted only when every given column matches.
			If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, _
				scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.Delete: Error deleting data from table ""ProductSuppliers"": " & ex.Message, ex)
		End Try
	End Sub

	#End Region

	#Region " LookupDataRowFromTable "

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' 	Returns a single <see cref="clsDbProductSuppliers.clsDrProductSuppliers">DataRow</see>
	'''		from the specified <see cref="clsDbProductSuppliers.clsDtProductSuppliers">DataTable</see>
	'''		where the columns match the specified parameter values.
	''' </summary>
	''' <param name="dtTable">The data table to filter.</param>
	''' <param name="aspParams">An array of parameters containing the columns and 
	''' values to match.</param>
	''' <returns>The matching row or null if no row matches the specified columns 
	''' and values.</returns>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' --------------------------------------------------------------------------------
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbProductSuppliers.clsDtProductSuppliers, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDbProductSuppliers.clsDrProductSuppliers

		' Build Where clause for the parameters.
		Dim strWhere As New List(Of String)
		' Builds a DataTable filter expression instead of SQL, because Select cannot bind
		' parameters. Each term is the column name without '@' followed by the value written as a
		' literal.
		Try
			' Terms are joined with AND below, so a row must satisfy every parameter.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					   "Parameter name missing leading '@'. Parameter: " & _
					   spParam.ParameterName)
				End If

				' The String check comes before IsNumeric, so a numeric-looking string such as
				' "123" is still compared as quoted text.
				If TypeOf spParam.Value Is String Then
					' Single quotes are doubled for the filter syntax: "@fldProductCode" holding
					' A'B becomes "fldProductCode = 'A''B'".
					strWhere.Add(spParam.ParameterName.Substring(1) & " = '" & _
					   CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' CStr yields True or False, which the filter syntax reads as Boolean
					' literals: "ProductSuppliersIsActive = True".
					strWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					' Dates are written between '#' in month/day/year order under the invariant
					' culture, the form DataTable filters read, with seven fraction digits so a
					' full DateTime value still matches exactly.
					strWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' The invariant culture keeps '.' as the decimal separator: a Decimal 2.5
					' becomes "ProductSuppliersOrder = 2.5" even where the current culture writes
					' "2,5".
					strWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					' A Guid is written as quoted text in its default hyphenated form and compared
					' against the Guid column.
					strWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' Every other type ends here, including DBNull from
					' ParamfldProductCode(Nothing), so a null value cannot be looked up this way.
					Throw New ApplicationException("Cannot select by data type '" & _
						spParam.Value.GetType.ToString & "' on field [" & _
						spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' Look up and return the row.
			Dim adrResults() As clsDbProductSuppliers.clsDrProductSuppliers = dtTable.Select(String.Join(" AND ", strWhere.ToArray))
			' With no parameters the filter is empty and Select returns all rows, so the table's
			' first row comes back.
			If adrResults Is Nothing OrElse adrResults.Length = 0 Then
				Return Nothing
			Else
				' When several rows match, only the first in Select's order is returned.
				Return adrResults(0)
			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.LookupDataRowFromTable: Error filtering data in table ""ProductSuppliers"": " & ex.Message, ex)
		End Try

	End Function
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' 	Returns a new <see cref="clsDbProductSuppliers.clsDtProductSuppliers">DataTable</see>
	'''		holding the rows of the specified DataTable
	'''		where the columns match the specified parameter values.
	''' </summary>
	''' <param name="dtTable">The data table to filter.</param>
	''' <param name="aspParams">An array of parameters containing the columns and 
	''' values to match.</param>
	''' <returns>A data table with the matching rows; empty if no row matches the
	''' specified columns and values.</returns>
	''' <exception cref="System.Threading.ThreadAbortException">System.Threading.ThreadAbortException</exception>
	''' <exception cref="System.Exception">System.Exception</exception>
	''' --------------------------------------------------------------------------------
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbProductSuppliers.clsDtProductSuppliers, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDbProductSuppliers.clsDtProductSuppliers

		' Build Where clause for the parameters.
		Dim strWhere As New List(Of String)
		Try
			' The result is a new, empty instance of the typed table, so it starts with the schema
			' its constructor defines and none of dtTable's rows.
			Dim dtResults As clsDbProductSuppliers.clsDtProductSuppliers = New clsDbProductSuppliers.clsDtProductSuppliers
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					   "Parameter name missing leading '@'. Parameter: " & _
					   spParam.ParameterName)
				End If

				' Same type-to-literal rules, in the same order, as LookupDataRowFromTable; keep
				' both in step when adding a type.
				If TypeOf spParam.Value Is String Then
					strWhere.Add(spParam.ParameterName.Substring(1) & " = '" & _
					   CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					strWhere.Add(spParam.ParameterName.Substring(1) & " = " & _
					   CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					strWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					strWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					strWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & _
						spParam.Value.GetType.ToString & "' on field [" & _
						spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' Filter and copy data rows to the temporary table.
			Dim adrResults() As clsDbProductSuppliers.clsDrProductSuppliers = dtTable.Select(String.Join(" AND ", strWhere.ToArray))
			If Not adrResults Is Nothing Then
				For Each drResult As clsDbProductSuppliers.clsDrProductSuppliers In adrResults
					' ImportRow copies values and RowState into dtResults. The copies are not
					' linked to dtTable, so editing them leaves the source rows unchanged.
					dtResults.ImportRow(drResult)
				Next
			End If

			' Return filtered data table.
			Return dtResults

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductSuppliers.LookupDataTableFromTable: Error" & _
				" filtering data in table ""ProductSuppliers"": " & ex.Message, ex)
		End Try

	End Function
	#End Region

	#Region " SqlParameter Helper Functions "

	''' --------------------------------------------------------------------------------
	''' <summary>
	'''   Creates a new SqlParameter for the ProductSuppliersID column.
	''' </summary>
	''' <returns>A SqlParameter mapped to the ProductSuppliersID column.</returns>
	''' --------------------------------------------------------------------------------
	Friend Shared Function ParamProductSuppliersID(ByVal guidProductSuppliersID As Guid) As SqlParameter
		' Typed explicitly as UniqueIdentifier. After removing '@', the name "@ProductSuppliersID"
		' is the column that the Fill, Delete and Lookup builders compare against.
		Return New SqlParameter() With {
				.ParameterName = "@ProductSuppliersID",
				.SqlDbType = SqlDbType.UniqueIdentifier,
				.Value = guidProductSuppliersID
			}

	End Function
	''' --------------------------------------------------------------------------------
	''' <summary>
	'''   Creates a new SqlParameter for the fldProductCode column.
	''' </summary>
	''' <param name="strfldProductCode">The value for the parameter.</param>
	''' <returns>A SqlParameter mapped to the fldProductCode column.</returns>
	''' --------------------------------------------------------------------------------
	Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
		' Built step by step rather than with an initializer so a Nothing argument can be turned
		' into DBNull before the value is set.
		Dim paramParameter As New SqlParameter()
		paramParameter.ParameterName = "@fldProductCode"
		paramParameter.SqlDbType = SqlDbType.NVarChar
		' SqlClient treats a parameter whose Value is Nothing as not supplied, while DBNull sends
		' SQL NULL. The Lookup functions reject DBNull, so this null case works only on the SQL
		' paths.
		If strfldProductCode Is Nothing Then
			paramParameter.Value = DBNull.Value
		Else
			paramParameter.Value = strfldProductCode
		End If
		Return paramParameter
	End Function
	''' --------------------------------------------------------------------------------
	''' <summary>
	'''   Creates a new SqlParameter for the fldProductCode column.
	''' </summary>
	''' <param name="strfldProductCode">The value for the parameter.</param>
	''' <returns>A SqlParameter mapped to the fldProductCode column.</returns>
	''' --------------------------------------------------------------------------------
	Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
		' Wraps the value in '%' on both sides after EscapeLikeWildcards. FillLike and
		' FillLikeSort see a String value and switch to LIKE, so it matches anywhere in
		' fldProductCode; passed to Fill instead, the '%' would be compared literally by "=".
		Return New SqlParameter() With {
				.ParameterName = "@fldProductCode",
				.SqlDbType = SqlDbType.NVarChar,
				.Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"
			}

	End Function
#End Region

	#Region " Sort Expression Check "

	#End Region

End Class

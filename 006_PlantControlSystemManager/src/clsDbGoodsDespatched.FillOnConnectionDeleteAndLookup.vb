' Reads, filters and deletes rows of the GoodsDespatched table through ADO.NET, and also searches
' a typed table that is already loaded in memory. The Fill, FillSort, FillLike and FillLikeSort
' overloads all select the same seven columns into a DataSet table named GoodsDespatched. They
' differ in the WHERE clause (none, the ID, or one condition per SqlParameter) and in whether an
' ORDER BY built by CheckOrderByClause is appended. The Delete overloads build the same WHERE
' forms, either on a connection they open themselves or on the caller's connection and
' transaction. Parameter-driven overloads take each column name from the parameter name, and each
' member wraps failures in an ApplicationException except ThreadAbortException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbGoodsDespatched

	''' <summary>
	''' This routine fills a dataset with one table from the database.
	''' The table is called GoodsDespatched.
	''' And is filtered on ID
	''' </summary>
	''' <param name="dsDataSet">DataSet to receive new data</param>
	''' <param name="scConnection">Open connection to use</param>
	''' <param name="lngfldGoodsDespatchedID">fldGoodsDespatchedID parameter value</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldGoodsDespatchedID As Int64)

		' The connection may be open or closed, because SqlDataAdapter.Fill opens a closed
		' connection for the call and closes it again, but leaves an open one open. No transaction
		' is attached, so this overload fails on a connection with a pending local transaction;
		' use the transaction overload further down in that case.
		Try

			Dim strSQL As String = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] FROM [GoodsDespatched] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

			Using scmSelectCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmSelectCommand.CommandTimeout = 30
				' The ID is sent as a parameter, never concatenated into the text, and
				' AddWithValue infers a bigint from the Int64. An ID that matches no row adds no
				' rows but still gives the DataSet a GoodsDespatched table if it had none.
				scmSelectCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
				Using sdaSelectAdapter As New SqlClient.SqlDataAdapter(scmSelectCommand)
					' Rows go into the existing GoodsDespatched table if the DataSet already has
					' one, or into a new table of that name otherwise. Without a primary key on
					' that table, repeated calls append duplicate rows instead of replacing them.
					sdaSelectAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			' Rethrown unchanged so that a thread abort is not reported as a data error by the
			' wrapping below.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, and its message is also copied
			' into the new text.
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Same single-ID query as the Fill above, with a sort appended after the WHERE clause. The
	''' sort text passes through CheckOrderByClause and whatever it returns goes into the SQL
	''' verbatim, unlike the ID, which stays a parameter.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldGoodsDespatchedID As Int64)

		Try

			Dim strSQL As String = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] FROM [GoodsDespatched] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scmSelectCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmSelectCommand.CommandTimeout = 30
				scmSelectCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
				Using sdaSelectAdapter As New SqlClient.SqlDataAdapter(scmSelectCommand)
					sdaSelectAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Loads every row, with no WHERE clause, through a command bound to the caller's transaction.
	''' Passing the transaction used for earlier writes lets the read see that transaction's
	''' uncommitted changes.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

		Try

			Dim strSQL As String = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] FROM [GoodsDespatched]"

			Using scmSelectCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmSelectCommand.CommandTimeout = 30
				Using sdaSelectAdapter As New SqlClient.SqlDataAdapter(scmSelectCommand)
					sdaSelectAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

		Try

			' ORDER BY follows FROM directly because this overload has no WHERE clause.
			Dim strSQL As String = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] FROM [GoodsDespatched] ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scmSelectCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmSelectCommand.CommandTimeout = 30
				Using sdaSelectAdapter As New SqlClient.SqlDataAdapter(scmSelectCommand)
					sdaSelectAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Builds one equality test per parameter, joined with AND, so a row must satisfy every
	''' condition. An empty parameter list leaves out the WHERE clause and loads the whole table.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstrParameters As New List(Of String)

			strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] FROM [GoodsDespatched]"

			For Each spParam In aspParams
				' The column name is derived by removing the '@', so a name without it would not
				' give a parameter reference after the '='.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes '@' from both ends, so '@fldOperatorCode' becomes
				' '[fldOperatorCode] = @fldOperatorCode'. The parameter name must therefore match
				' a real column of GoodsDespatched, or the query fails when it runs.
				lstrParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If lstrParameters.Count > 0 Then
				' Example: parameters @fldOperatorCode and @fldGoodsDespatchedProcessed give WHERE
				' [fldOperatorCode] = @fldOperatorCode AND [fldGoodsDespatchedProcessed] =
				' @fldGoodsDespatchedProcessed.
				strSQL = strSQL & " WHERE " & Join(lstrParameters.ToArray(), " AND ")
			End If

			Using scmSelectCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmSelectCommand.CommandTimeout = 30
				' AddRange attaches the caller's own SqlParameter objects to this command. ADO.NET
				' lets a parameter belong to only one collection at a time, so pass fresh
				' parameter objects to each call instead of reusing ones already added to another
				' command.
				scmSelectCommand.Parameters.AddRange(aspParams)
				Using sdaSelectAdapter As New SqlClient.SqlDataAdapter(scmSelectCommand)
					sdaSelectAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Parameter-list Fill with a sort added.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstrParameters As New List(Of String)

			strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] FROM [GoodsDespatched]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstrParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If lstrParameters.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrParameters.ToArray(), " AND ")
			End If

			' Appended only after the conditions are in place, because SQL requires ORDER BY to
			' follow the WHERE clause.
			strSQL = strSQL & " ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scmSelectCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmSelectCommand.CommandTimeout = 30
				scmSelectCommand.Parameters.AddRange(aspParams)
				Using sdaSelectAdapter As New SqlClient.SqlDataAdapter(scmSelectCommand)
					sdaSelectAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Like the parameter-list Fill, except that a parameter whose value is a String is compared
	''' with LIKE. The caller therefore puts any wildcards into the value itself.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstrParameters As New List(Of String)

			strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] FROM [GoodsDespatched]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The choice depends on the runtime type of Value. A String value 'AB%' for
				' @fldGoodsDespatchedOrderNo gives '[fldGoodsDespatchedOrderNo] LIKE
				' @fldGoodsDespatchedOrderNo', matching order numbers that start with AB. Int64,
				' Boolean and DBNull values get '=', and '= NULL' matches no rows under the
				' default ANSI_NULLS setting.
				If TypeOf spParam.Value Is String Then
					lstrParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstrParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstrParameters.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrParameters.ToArray(), " AND ")
			End If

			Using scmSelectCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmSelectCommand.CommandTimeout = 30
				scmSelectCommand.Parameters.AddRange(aspParams)
				Using sdaSelectAdapter As New SqlClient.SqlDataAdapter(scmSelectCommand)
					sdaSelectAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Combines FillLike's LIKE-or-equals conditions with a sort produced by CheckOrderByClause,
	''' placed after the WHERE clause.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstrParameters As New List(Of String)

			strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] FROM [GoodsDespatched]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstrParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstrParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstrParameters.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrParameters.ToArray(), " AND ")
			End If

			strSQL = strSQL & " ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scmSelectCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmSelectCommand.CommandTimeout = 30
				scmSelectCommand.Parameters.AddRange(aspParams)
				Using sdaSelectAdapter As New SqlClient.SqlDataAdapter(scmSelectCommand)
					sdaSelectAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Single-ID read bound to the caller's transaction, so it can read a row inside the same unit
	''' of work as pending changes to it.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldGoodsDespatchedID As Int64)

		Try

			Dim strSQL As String = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] FROM [GoodsDespatched] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

			Using scmSelectCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmSelectCommand.CommandTimeout = 30
				scmSelectCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
				Using sdaSelectAdapter As New SqlClient.SqlDataAdapter(scmSelectCommand)
					sdaSelectAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Deletes by ID on a connection of its own, built from the connection string in
	''' modGlobals.Connection. The delete therefore commits by itself and cannot be rolled back
	''' together with other work. An ID with no matching row deletes nothing and raises no error,
	''' because the affected-row count is not checked.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngfldGoodsDespatchedID As Int64)

		Try

			Dim strSQL As String = "DELETE FROM [GoodsDespatched] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scmDeleteCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scmDeleteCommand.CommandTimeout = 30
					scmDeleteCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
					scmDeleteCommand.ExecuteNonQuery()
				End Using
				' The Using block would also close the connection, including when ExecuteNonQuery
				' throws.
				scConnection.Close()
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Delete: Error deleting data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Deletes the rows matching all the given column equalities, on a connection of its own. With
	''' no parameters the WHERE clause is left off and every row in the table is deleted.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstrParameters As New List(Of String)

			strSQL = "DELETE FROM [GoodsDespatched]"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				' Names are checked after the connection is opened; a bad name throws inside the
				' Using block, which still disposes the connection.
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					lstrParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next

				If lstrParameters.Count > 0 Then
					strSQL = strSQL & " WHERE " & Join(lstrParameters.ToArray(), " AND ")
				End If

				Using scmDeleteCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scmDeleteCommand.CommandTimeout = 30
					scmDeleteCommand.Parameters.AddRange(aspParams)
					scmDeleteCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Delete: Error deleting data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Unlike the Fill overloads, ExecuteNonQuery does not open a connection, so scConnection must
	''' already be open, and it is left open for the caller. No transaction is attached, so a
	''' connection with a pending local transaction makes the command fail.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldGoodsDespatchedID As Int64)

		Try

			Dim strSQL As String = "DELETE FROM [GoodsDespatched] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

			Using scmDeleteCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmDeleteCommand.CommandTimeout = 30
				scmDeleteCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
				scmDeleteCommand.ExecuteNonQuery()
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Delete: Error deleting data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Caller-connection form of the parameter-list delete. The same AND-joined equalities apply,
	''' and an empty list removes every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstrParameters As New List(Of String)

			strSQL = "DELETE FROM [GoodsDespatched]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstrParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If lstrParameters.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrParameters.ToArray(), " AND ")
			End If

			Using scmDeleteCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmDeleteCommand.CommandTimeout = 30
				scmDeleteCommand.Parameters.AddRange(aspParams)
				scmDeleteCommand.ExecuteNonQuery()
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Delete: Error deleting data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Deletes inside the caller's transaction, so the row is removed for good only when the caller
	''' commits and is restored if the caller rolls back.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldGoodsDespatchedID As Int64)

		Try

			Dim strSQL As String = "DELETE FROM [GoodsDespatched] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

			Using scmDeleteCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmDeleteCommand.CommandTimeout = 30
				scmDeleteCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
				scmDeleteCommand.ExecuteNonQuery()
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Delete: Error deleting data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Transaction-bound form of the parameter-list delete. The caller's commit or rollback decides
	''' whether the matched rows go, and an empty parameter list matches every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())

		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstrParameters As New List(Of String)

			strSQL = "DELETE FROM [GoodsDespatched]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstrParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If lstrParameters.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrParameters.ToArray(), " AND ")
			End If

			Using scmDeleteCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmDeleteCommand.CommandTimeout = 30
				scmDeleteCommand.Parameters.AddRange(aspParams)
				scmDeleteCommand.ExecuteNonQuery()
			End Using

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Delete: Error deleting data from table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Searches rows already loaded in a typed table, not the database, and returns the first row
	''' meeting every parameter condition, or Nothing when none does. Each parameter is turned into
	''' DataTable.Select filter syntax, since Select cannot use SqlParameter objects. With no
	''' parameters the filter is empty and the first row of the table, if any, is returned.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbGoodsDespatched.clsDtGoodsDespatched, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDbGoodsDespatched.clsDrGoodsDespatched

		Dim lstrFilters As New List(Of String)

		Try

			Dim spParam As SqlClient.SqlParameter
			Dim adrRows As clsDbGoodsDespatched.clsDrGoodsDespatched()

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The type tests run in this order because VB's IsNumeric returns True for numeric
				' strings and for Booleans. Testing String and Boolean first keeps "12" quoted as
				' text and writes True as a Boolean, not as a number.
				If TypeOf spParam.Value Is String Then
					' Substring(1) drops only the leading '@', and single quotes are doubled for
					' the filter syntax. For example, the value A'B for
					' @fldGoodsDespatchedCustomerName gives fldGoodsDespatchedCustomerName =
					' 'A''B'.
					lstrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					lstrFilters.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is DateTime Then
					' Dates go between # signs in invariant month/day/year form with seven
					' fractional digits, so the text does not change with the current culture and
					' keeps the full fractional seconds.
					lstrFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Invariant formatting keeps '.' as the decimal separator, so 12.5 is written
					' as '= 12.5' even under a culture that uses a comma.
					lstrFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					lstrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
				Else
					' Any other type, including DBNull, stops the search with an error; the
					' parameter is not skipped.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' A row must satisfy every filter. The DirectCast needs Select to return an array of
			' the typed row class; if it returns plain DataRow objects the cast fails, and the
			' exception is wrapped below.
			adrRows = DirectCast(dtTable.Select(String.Join(" AND ", lstrFilters.ToArray())), clsDbGoodsDespatched.clsDrGoodsDespatched())

			If adrRows Is Nothing OrElse adrRows.Length = 0 Then
				Return Nothing
			End If

			' Only the first match is returned, in the order Select gives them; any further
			' matches are ignored.
			Return adrRows(0)

		Catch threadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.LookupDataRowFromTable: Error filtering data in table ""GoodsDespatched"": " & ex.Message, ex)
		End Try

	End Function

End Class

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosReceipts

#Region "Fill overloads"
	''' <summary>
	''' Get all data from table "PosReceipts"
	''' Sorts the data by the fields entered, for example "FieldOne ASC, FieldTwo DESC"
	''' </summary>
	''' <page>clsDbPosReceipts (Table PosReceipts)</page>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Each parameter name doubles as the column name, so "@ReceiptName" filters [ReceiptName].
		' String values are compared with LIKE, so % and _ in the value act as wildcards; e.g.
		' "Till%" matches "Till1" and "Till 2". Any other value is compared with =.
		Try
			' Create Selection Criteria String
			Dim aspParam As SqlParameter
			Dim alCriteria As New List(Of String)
			' Get base select string
			Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

			' Add passed in parameters to the select criteria
			For Each aspParam In aspParams
				' The name is written into the statement both as the column and as the
				' placeholder, so it must start with '@' to be read as a parameter.
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					' Trim strips '@' from both ends of the name. Only the placeholder goes into
					' the SQL text; the value travels in the parameter.
					alCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
				Else
					alCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
				End If
			Next

			' Modify the select statement to take into account any criteria to be applied
			If alCriteria.Count > 0 Then
				' With "@ReceiptName" = "Till%" and "@ReceiptSortOrder" = 2 this gives WHERE
				' [ReceiptName] LIKE @ReceiptName AND [ReceiptSortOrder] = @ReceiptSortOrder. With
				' no parameters every row is returned.
				strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
			End If

			' Add order by
			CheckOrderByClause(strOrderBy)
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection)
				' Timeout in seconds.
				scCommand.CommandTimeout = 30
				' Add passed in parameters to the command
				scCommand.Parameters.AddRange(aspParams)

				' Fill opens a closed connection and returns it to its previous state afterwards.
				' Rows are added to the dataset's "PosReceipts" table without clearing it first;
				' if that table has a primary key, rows with a matching key are updated instead of
				' duplicated.
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					' Fill the data set
					daDataAdapter.Fill(dsDataSet, "PosReceipts")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged so an aborting thread is not reported as a data error.
			Throw
		Catch ex As Exception
			' Every other failure is wrapped, and the original exception is kept as
			' InnerException.
			Throw New ApplicationException("clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' FillLikeSort

	''' <summary>
	''' Get data from table "PosReceipts" based on the passed in primary key value
	''' </summary>
	''' <page>clsDbPosReceipts (Table PosReceipts)</page>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal strReceiptName As System.String)
		' This overload sets no transaction, so scConnection must not have a pending local
		' transaction; SqlClient rejects such commands. A Nothing name leaves the parameter
		' unsupplied, and the query fails.
		Try
			' Create Selection Criteria String
			Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName"

			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				' Add passed in parameters to the command
				scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

				Using daDataAdapter As New SqlDataAdapter(scCommand)
					' Fill the data set
					daDataAdapter.Fill(dsDataSet, "PosReceipts")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' Fill


	''' <summary>
	''' Get data from table "PosReceipts" based on the passed in primary key value
	''' Sorts the data by the fields entered, for example "FieldOne ASC, FieldTwo DESC"
	''' </summary>
	''' <page>clsDbPosReceipts (Table PosReceipts)</page>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strReceiptName As System.String)
		Try
			' Create Selection Criteria String
			CheckOrderByClause(strOrderBy)
			' The receipt name goes in as a parameter. Only the sort expression is pasted into the
			' text, and only after CheckOrderByClause has passed it.
			Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName ORDER BY " & OrderByTerm(strOrderBy)

			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				' Add passed in parameters to the command
				scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

				Using daDataAdapter As New SqlDataAdapter(scCommand)
					' Fill the data set
					daDataAdapter.Fill(dsDataSet, "PosReceipts")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' FillSort


	''' <summary>
	''' Get all data from table "PosReceipts"
	''' </summary>
	''' <page>clsDbPosReceipts (Table PosReceipts)</page>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		' The transaction must belong to scConnection. Passing Nothing runs the select without
		' one.
		Try
			' Create Selection Criteria String
			Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					' Fill the data set
					daDataAdapter.Fill(dsDataSet, "PosReceipts")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' Fill

	''' <summary>
	''' Get all data from table "PosReceipts"
	''' Sorts the data by the fields entered, for example "FieldOne ASC, FieldTwo DESC"
	''' </summary>
	''' <page>clsDbPosReceipts (Table PosReceipts)</page>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			' Create Selection Criteria String
			CheckOrderByClause(strOrderBy)
			' An empty sort expression leaves the rows unsorted.
			Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts] ORDER BY " & OrderByTerm(strOrderBy)

			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					' Fill the data set
					daDataAdapter.Fill(dsDataSet, "PosReceipts")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' FillSort


	''' <summary>
	''' Get all data from table "PosReceipts"
	''' </summary>
	''' <page>clsDbPosReceipts (Table PosReceipts)</page>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Unlike FillLike, every criterion uses =, strings included. A DBNull value compares as =
		' NULL and matches no row.
		Try
			' Create Selection Criteria String
			Dim aspParam As SqlParameter
			Dim alCriteria As New List(Of String)
			' Get base select string
			Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

			' Add passed in parameters to the select criteria
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				alCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
			Next

			' Modify the select statement to take into account any criteria to be applied
			If alCriteria.Count > 0 Then
				' No parameters means no WHERE, so the whole table is loaded.
				strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
			End If
			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Add passed in parameters to the command
				scCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(scCommand)
					' Fill the data set
					daDataAdapter.Fill(dsDataSet, "PosReceipts")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' Fill


	''' <summary>
	''' Get all data from table "PosReceipts"
	''' Sorts the data by the fields entered, for example "FieldOne ASC, FieldTwo DESC"
	''' </summary>
	''' <page>clsDbPosReceipts (Table PosReceipts)</page>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Same = matching as Fill with parameters, plus the checked sort expression.
		Try
			' Create Selection Criteria String
			Dim aspParam As SqlParameter
			Dim alCriteria As New List(Of String)
			' Get base select string
			Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

			' Add passed in parameters to the select criteria
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				alCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
			Next

			' Modify the select statement to take into account any criteria to be applied
			If alCriteria.Count > 0 Then
				strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
			End If

			' Add order by
			CheckOrderByClause(strOrderBy)
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Add passed in parameters to the command
				scCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(scCommand)
					' Fill the data set
					daDataAdapter.Fill(dsDataSet, "PosReceipts")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' FillSort



	''' <summary>
	''' Get all data from table "PosReceipts"
	''' </summary>
	''' <page>clsDbPosReceipts (Table PosReceipts)</page>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Same LIKE-for-strings rule as FillLikeSort, run inside the given transaction.
		Try
			' Create Selection Criteria String
			Dim aspParam As SqlParameter
			Dim alCriteria As New List(Of String)
			' Get base select string
			Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

			' Add passed in parameters to the select criteria
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					alCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
				Else
					alCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
				End If
			Next

			' Modify the select statement to take into account any criteria to be applied
			If alCriteria.Count > 0 Then
				strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
			End If
			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Add passed in parameters to the command
				scCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(scCommand)
					' Fill the data set
					daDataAdapter.Fill(dsDataSet, "PosReceipts")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' FillLike


	''' <summary>
	''' Get all data from table "PosReceipts"
	''' Sorts the data by the fields entered, for example "FieldOne ASC, FieldTwo DESC"
	''' </summary>
	''' <page>clsDbPosReceipts (Table PosReceipts)</page>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			' Create Selection Criteria String
			Dim aspParam As SqlParameter
			Dim alCriteria As New List(Of String)
			' Get base select string
			Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

			' Add passed in parameters to the select criteria
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					alCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
				Else
					alCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
				End If
			Next

			' Modify the select statement to take into account any criteria to be applied
			If alCriteria.Count > 0 Then
				strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
			End If

			' Add order by
			CheckOrderByClause(strOrderBy)
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Add passed in parameters to the command
				scCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(scCommand)
					' Fill the data set
					daDataAdapter.Fill(dsDataSet, "PosReceipts")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' FillLikeSort


	''' <summary>
	''' Get data from table "PosReceipts" based on the passed in primary key value
	''' </summary>
	''' <page>clsDbPosReceipts (Table PosReceipts)</page>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strReceiptName As System.String)
		Try
			' Create Selection Criteria String
			Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName"

			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Add passed in parameters to the command
				scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

				Using daDataAdapter As New SqlDataAdapter(scCommand)
					' Fill the data set
					daDataAdapter.Fill(dsDataSet, "PosReceipts")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' Fill

	''' <summary>
	''' Rejects sort expressions that could carry additional SQL statements or comments
	''' </summary>
	Private Shared Sub CheckOrderByClause(ByVal strOrderBy As String)
		' Nothing is not checked here and is passed straight back to the caller's string
		' concatenation.
		If strOrderBy Is Nothing Then Return
		' Accepts only a comma-separated list of column names, each optionally followed by ASC or
		' DESC. Unknown column names reach the server and fail there.
		If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
			Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
		End If
	End Sub ' CheckOrderByClause

#End Region ' "Fill overloads"

#Region "Delete overloads"
	''' <summary>
	''' Delete query
	''' </summary>
	''' <page>clsDbPosReceipts (Table PosReceipts)</page>
	Friend Shared Sub Delete(
		ByVal strReceiptName As System.String
	)
		' Opens its own connection, so this delete commits on its own and cannot take part in a
		' caller's transaction.
		Try
			' Create Selection Criteria String
			Dim strSql As String = "DELETE FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName"

			' Create Connection
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Open Connection
				scConnection.Open()

				' Create Command
				Using scCommand As New SqlCommand(strSql, scConnection)
					' Timeout in seconds.
					scCommand.CommandTimeout = 30
					' Add passed in parameters to the command
					scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

					' The row count is ignored, so deleting a name that does not exist is not an
					' error.
					scCommand.ExecuteNonQuery()
				End Using

				' Close Connection
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Delete: Error deleting data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' Delete


	''' <summary>
	''' Delete query
	''' </summary>
	''' <page>clsDbPosReceipts (Table PosReceipts)</page>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		' An empty parameter list leaves the DELETE without a WHERE clause, which removes every
		' row in the table.
		Try
			' Create Selection Criteria String
			Dim aspParam As SqlParameter
			Dim alCriteria As New List(Of String)
			' Get base select string
			Dim strSql As String = "DELETE FROM [PosReceipts]"

			' Create Connection
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Open Connection
				scConnection.Open()

				' Add passed in parameters to the select criteria
				For Each aspParam In aspParams
					' A bad name throws after the connection has been opened; the Using block
					' still closes it.
					If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
					alCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
				Next

				' Modify the select statement to take into account any criteria to be applied
				If alCriteria.Count > 0 Then
					strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
				End If

				' Create Command
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' Add passed in parameters to the command
					scCommand.Parameters.AddRange(aspParams)

					scCommand.ExecuteNonQuery()
				End Using

				' Close Connection
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Delete: Error deleting data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' Delete


	''' <summary>
	''' Unlike Fill, ExecuteNonQuery does not open the connection, so scConnection must already be
	''' open. It must also have no pending local transaction, because this command sets none.
	''' </summary>
	Friend Shared Sub Delete(
		ByVal scConnection As SqlConnection,
		ByVal strReceiptName As System.String
	)
		Try
			' Create Selection Criteria String
			Dim strSql As String = "DELETE FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName"

			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				' Add passed in parameters to the command
				scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

				' The row count is ignored, so no match is not an error.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Delete: Error deleting data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' Delete


	''' <summary>
	''' With no parameters every row in the table is deleted. The connection must already be open.
	''' </summary>
	Friend Shared Sub Delete(
		ByVal scConnection As SqlConnection,
		ByVal ParamArray aspParams() As SqlParameter
	)
		Try
			' Create Selection Criteria String
			Dim aspParam As SqlParameter
			Dim alCriteria As New List(Of String)
			' Get base select string
			Dim strSql As String = "DELETE FROM [PosReceipts]"

			' Add passed in parameters to the select criteria
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				alCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
			Next

			' Modify the select statement to take into account any criteria to be applied
			If alCriteria.Count > 0 Then
				strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
			End If

			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				' Add passed in parameters to the command
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Delete: Error deleting data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' Delete


	''' <summary>
	''' The transaction must belong to scConnection. The delete becomes permanent only when the
	''' caller commits it.
	''' </summary>
	Friend Shared Sub Delete(
		ByVal scConnection As SqlConnection,
		ByVal stTransaction As SqlTransaction,
		ByVal strReceiptName As System.String
	)
		Try
			' Create Selection Criteria String
			Dim strSql As String = "DELETE FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName"

			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Add passed in parameters to the command
				scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Delete: Error deleting data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' Delete


	''' <summary>
	''' With no parameters every row in the table is deleted inside the transaction.
	''' </summary>
	Friend Shared Sub Delete(
		ByVal scConnection As SqlConnection,
		ByVal stTransaction As SqlTransaction,
		ByVal ParamArray aspParams() As SqlParameter
	)
		Try
			' Create Selection Criteria String
			Dim aspParam As SqlParameter
			Dim alCriteria As New List(Of String)
			' Get base select string
			Dim strSql As String = "DELETE FROM [PosReceipts]"

			' Add passed in parameters to the select criteria
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				alCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
			Next

			' Modify the select statement to take into account any criteria to be applied
			If alCriteria.Count > 0 Then
				strSql &= " WHERE " & Join(alCriteria.ToArray, " AND ")
			End If

			' Create Command
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Add passed in parameters to the command
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.Delete: Error deleting data from table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Sub ' Delete

#End Region ' "Delete overloads"

#Region "LookupDataRow"
	''' <summary>
	''' Builds a DataTable.Select filter expression rather than SQL, so values are written into the
	''' text as literals. The column name is the parameter name without '@' and without brackets.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbPosReceipts.clsDtPosReceipts, ByVal ParamArray aspParams() As SqlParameter) As clsDbPosReceipts.clsDrPosReceipts
		' With no parameters the filter is empty, Select returns every row, and the first row of
		' the table is returned.
		Dim alCriteria As New List(Of String)
		Try
			' Add passed in parameters to the select criteria
			Dim aspParam As SqlParameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					' Apostrophes are doubled to keep the literal intact: Joe's becomes 'Joe''s'.
					alCriteria.Add(aspParam.ParameterName.Substring(1) & " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf aspParam.Value Is Boolean Then
					' CStr yields True or False, which the expression syntax reads as Boolean
					' literals.
					alCriteria.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
				ElseIf TypeOf aspParam.Value Is Date Then
					' The invariant culture writes #MM/dd/yyyy HH:mm:ss.fffffff#, the form the expression
					' parser reads, whatever the user's culture is.
					alCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
				ElseIf IsNumeric(aspParam.Value) Then
					' The invariant culture keeps '.' as the decimal separator, so 2.5 is not
					' written as 2,5.
					alCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
				ElseIf TypeOf aspParam.Value Is Guid Then
					' Guids are compared as quoted text.
					alCriteria.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString() & "'")
				Else
					' Any other type, DBNull included, is rejected. A Nothing value fails on
					' GetType, and that failure is wrapped below.
					Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' Select row(s)
			Dim dr() As clsDbPosReceipts.clsDrPosReceipts = CType(dtTable.Select(String.Join(" AND ", alCriteria.ToArray)), clsDbPosReceipts.clsDrPosReceipts())
			' Return the first selected row, if any
			If dr Is Nothing OrElse dr.Length = 0 Then
				' No match returns Nothing instead of throwing.
				Return Nothing
			Else
				' When several rows match, only the first one that Select returns is used.
				Return dr(0)
			End If
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceipts.LookupDataRowFromTable: Error filtering data in table ""PosReceipts"": " & ex.Message, ex)
		End Try
	End Function ' LookupDataRowFromTable
#End Region ' "LookupDataRow"

End Class

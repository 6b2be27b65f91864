Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbsOperator

#Region "Auto-generated methods"

	' *******************************************************************************
	'  Selects rows from the database.
	' *******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSelect As String
			Dim aQueryFields As New Generic.List(Of String)
			' Specify the SELECT command.
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"
			' Append the WHERE clause, if there are query parameters.
			' This is an example of building query parameter list for a plain SQL WHERE clause
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					' This exception is raised inside the Try block, so the handler below catches
					' it and wraps it again in a second ApplicationException with the method
					' prefix.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				' The parameter name, with its "@" removed, becomes the column name, so it must
				' match a column of sOperator. For example, "@EmployeeID" yields "[EmployeeID] =
				' @EmployeeID". Several parameters are joined with AND, and each column may appear
				' only once, because a repeated name would be declared twice in the same command.
				aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next
			' If query parameters were found, build the WHERE clause.
			If aQueryFields.Count > 0 Then
				strSelect += " WHERE " & Join(aQueryFields.ToArray, " AND ")
			End If

			' scConnection may be closed. SqlDataAdapter.Fill opens a closed connection for the
			' call and closes it again, and leaves an already open connection open.
			Using selectCommand As New SqlCommand(strSelect, scConnection)
				' A query that runs longer than 15 seconds raises a SqlException, which the
				' handler below wraps.
				selectCommand.CommandTimeout = 15

				' A SqlParameter can belong to only one command's parameter collection, so the
				' same parameter objects must not be passed to a second call.
				selectCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(selectCommand)
					' Rows are added to the DataTable named "sOperator", which is created if it is
					' absent. Repeated calls on the same DataSet add to the rows already there
					' rather than replacing them. If the table has a primary key, rows with a
					' matching key are refreshed instead.
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			' Rethrown unchanged so that a thread abort is not reported as a data error.
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSelect As String
			Dim aQueryFields As New Generic.List(Of String)
			' Specify the SELECT command.
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"
			' Append the WHERE clause, if there are query parameters.
			' This is an example of building query parameter list for a plain SQL WHERE clause
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next
			' If query parameters were found, build the WHERE clause.
			If aQueryFields.Count > 0 Then
				strSelect += " WHERE " & Join(aQueryFields.ToArray, " AND ")
			End If
			ValidateOrderByClause(strOrderBy)
			' strOrderBy is joined into the SQL text as is rather than sent as a parameter, so the
			' validation call above must stay ahead of this line.
			strSelect += " ORDER BY " & OrderByTerm(strOrderBy)

			Using selectCommand As New SqlCommand(strSelect, scConnection)
				selectCommand.CommandTimeout = 15

				selectCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(selectCommand)
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSelect As String
			Dim aQueryFields As New Generic.List(Of String)
			' Specify the SELECT command.
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"
			' Append the WHERE clause, if there are query parameters.
			' This is an example of building query parameter list for a plain SQL WHERE clause
			' with fuzzy logic on strings.
			' The WHERE clause checks if the parameter is a string and if so
			' uses the LIKE operator for fuzzy search.
			' Wildcards are "%" and "_" instead of "*" and "?" respectively.
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				' Only String values are compared with LIKE, and the caller supplies the
				' wildcards. For example, "ab%" matches any value starting with "ab", while a
				' string without "%" or "_" matches only itself. Guids, Booleans, dates and DBNull
				' are not strings, so they fall through to "=".
				If TypeOf sp.Value Is String Then
					aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next
			' If query parameters were found, build the WHERE clause.
			If aQueryFields.Count > 0 Then
				strSelect += " WHERE " & Join(aQueryFields.ToArray, " AND ")
			End If

			Using selectCommand As New SqlCommand(strSelect, scConnection)
				selectCommand.CommandTimeout = 15
				selectCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(selectCommand)
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSelect As String
			Dim aQueryFields As New Generic.List(Of String)
			' Specify the SELECT command.
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"
			' Append the WHERE clause, if there are query parameters.
			' This is an example of building query parameter list for a plain SQL WHERE clause
			' with fuzzy logic on strings.
			' The WHERE clause checks if the parameter is a string and if so
			' uses the LIKE operator for fuzzy search.
			' Wildcards are "%" and "_" instead of "*" and "?" respectively.
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				If TypeOf sp.Value Is String Then
					aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next
			' If query parameters were found, build the WHERE clause.
			If aQueryFields.Count > 0 Then
				strSelect += " WHERE " & Join(aQueryFields.ToArray, " AND ")
			End If
			ValidateOrderByClause(strOrderBy)
			strSelect += " ORDER BY " & OrderByTerm(strOrderBy)

			Using selectCommand As New SqlCommand(strSelect, scConnection)
				selectCommand.CommandTimeout = 15
				selectCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(selectCommand)
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	' *******************************************************************************
	'  Selects a single row from the database.
	' *******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal guidOperatorID As Guid)
		Try
			Dim strSelect As String

			' Specify the SELECT command.
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID"

			Using selectCommand As New SqlCommand(strSelect, scConnection)
				selectCommand.CommandTimeout = 15

				selectCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)

				Using daAdapter As New SqlDataAdapter(selectCommand)
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidOperatorID As Guid)
		Try
			Dim strSelect As String

			' Specify the SELECT command.
			ValidateOrderByClause(strOrderBy)
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID ORDER BY " & OrderByTerm(strOrderBy)

			Using selectCommand As New SqlCommand(strSelect, scConnection)
				selectCommand.CommandTimeout = 15

				selectCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)

				Using daAdapter As New SqlDataAdapter(selectCommand)
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	' *******************************************************************************
	'  Selects rows from the database.
	' *******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			Dim strSelect As String

			' Specify the SELECT command.
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

			' When the connection has a pending local transaction, ADO.NET refuses to run a
			' command that is not enlisted in it. For that reason stTransaction must be the
			' transaction that belongs to scConnection.
			Using selectCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				selectCommand.CommandTimeout = 15

				Using daAdapter As New SqlDataAdapter(selectCommand)
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			Dim strSelect As String

			' Specify the SELECT command.
			ValidateOrderByClause(strOrderBy)
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] ORDER BY " & OrderByTerm(strOrderBy)

			Using selectCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				selectCommand.CommandTimeout = 15

				Using daAdapter As New SqlDataAdapter(selectCommand)
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	' *******************************************************************************
	'  Selects rows from the database.
	' *******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSelect As String
			Dim aQueryFields As New Generic.List(Of String)
			' Specify the SELECT command.
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"
			' Append the WHERE clause, if there are query parameters.
			' This is an example of building query parameter list for a plain SQL WHERE clause
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next
			' If query parameters were found, build the WHERE clause.
			If aQueryFields.Count > 0 Then
				strSelect += " WHERE " & Join(aQueryFields.ToArray, " AND ")
			End If

			Using selectCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				selectCommand.CommandTimeout = 15

				selectCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(selectCommand)
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSelect As String
			Dim aQueryFields As New Generic.List(Of String)
			' Specify the SELECT command.
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"
			' Append the WHERE clause, if there are query parameters.
			' This is an example of building query parameter list for a plain SQL WHERE clause
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next
			' If query parameters were found, build the WHERE clause.
			If aQueryFields.Count > 0 Then
				strSelect += " WHERE " & Join(aQueryFields.ToArray, " AND ")
			End If
			ValidateOrderByClause(strOrderBy)
			strSelect += " ORDER BY " & OrderByTerm(strOrderBy)

			Using selectCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				selectCommand.CommandTimeout = 15

				selectCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(selectCommand)
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSelect As String
			Dim aQueryFields As New Generic.List(Of String)
			' Specify the SELECT command.
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"
			' Append the WHERE clause, if there are query parameters.
			' This is an example of building query parameter list for a plain SQL WHERE clause
			' with fuzzy logic on strings.
			' The WHERE clause checks if the parameter is a string and if so
			' uses the LIKE operator for fuzzy search.
			' Wildcards are "%" and "_" instead of "*" and "?" respectively.
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				If TypeOf sp.Value Is String Then
					aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next
			' If query parameters were found, build the WHERE clause.
			If aQueryFields.Count > 0 Then
				strSelect += " WHERE " & Join(aQueryFields.ToArray, " AND ")
			End If

			Using selectCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				selectCommand.CommandTimeout = 15
				selectCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(selectCommand)
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSelect As String
			Dim aQueryFields As New Generic.List(Of String)
			' Specify the SELECT command.
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"
			' Append the WHERE clause, if there are query parameters.
			' This is an example of building query parameter list for a plain SQL WHERE clause
			' with fuzzy logic on strings.
			' The WHERE clause checks if the parameter is a string and if so
			' uses the LIKE operator for fuzzy search.
			' Wildcards are "%" and "_" instead of "*" and "?" respectively.
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				' The same LIKE-or-equals rule as above applies here. The ORDER BY text is
				' appended only after the whole WHERE clause is built.
				If TypeOf sp.Value Is String Then
					aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next
			' If query parameters were found, build the WHERE clause.
			If aQueryFields.Count > 0 Then
				strSelect += " WHERE " & Join(aQueryFields.ToArray, " AND ")
			End If
			ValidateOrderByClause(strOrderBy)
			strSelect += " ORDER BY " & OrderByTerm(strOrderBy)

			Using selectCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				selectCommand.CommandTimeout = 15
				selectCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(selectCommand)
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	' *******************************************************************************
	'  Selects a single row from the database.
	' *******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidOperatorID As Guid)
		Try
			Dim strSelect As String

			' Specify the SELECT command.
			strSelect = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID"

			Using selectCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				selectCommand.CommandTimeout = 15

				selectCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)

				Using daAdapter As New SqlDataAdapter(selectCommand)
					daAdapter.Fill(dsDataSet, "sOperator")
				End Using
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Fill: Error retrieving data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	' *******************************************************************************
	'  Deletes a row from the database.
	' *******************************************************************************
	Friend Shared Sub Delete(ByVal guidOperatorID As Guid)
		Try
			Dim strDelete As String

			' Specify the DELETE command.
			strDelete = "DELETE FROM [sOperator] WHERE [OperatorID] = @OperatorID"
			' This overload opens and disposes its own connection, so it never takes part in a
			' caller's transaction.
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()

				Using deleteCommand As New SqlCommand(strDelete, scConnection)
					deleteCommand.CommandTimeout = 15

					deleteCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)

					' The affected-row count is discarded, so deleting an ID that does not exist
					' completes without error.
					deleteCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Delete: Error deleting data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strDelete As String
			Dim aQueryFields As New Generic.List(Of String)

			' Specify the DELETE command.
			strDelete = "DELETE FROM [sOperator]"
			' Append the WHERE clause, if there are query parameters.
			' This is an example of building a SQL delete command.
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				' Parameter names are checked only after the connection is opened, so a badly
				' named parameter is reported after a round trip to open it.
				For Each sp As SqlParameter In aspParams
					If Not sp.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
					End If
					aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				Next
				' If query parameters were found, build the WHERE clause.
				If aQueryFields.Count > 0 Then
					' With an empty parameter list no WHERE clause is added, and the statement
					' deletes every row in sOperator.
					strDelete += " WHERE " & Join(aQueryFields.ToArray, " AND ")
				End If
				Using deleteCommand As New SqlCommand(strDelete, scConnection)
					deleteCommand.CommandTimeout = 15
					deleteCommand.Parameters.AddRange(aspParams)
					deleteCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Delete: Error deleting data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidOperatorID As Guid)
		Try
			Dim strDelete As String

			' Specify the DELETE command.
			strDelete = "DELETE FROM [sOperator] WHERE [OperatorID] = @OperatorID"

			' The caller owns scConnection and must have opened it already, since ExecuteNonQuery
			' does not open a connection itself.
			Using deleteCommand As New SqlCommand(strDelete, scConnection)
				deleteCommand.CommandTimeout = 15

				deleteCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)
				deleteCommand.ExecuteNonQuery()
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Delete: Error deleting data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strDelete As String
			Dim aQueryFields As New Generic.List(Of String)

			' Specify the DELETE command.
			strDelete = "DELETE FROM [sOperator]"
			' Append the WHERE clause, if there are query parameters.
			' This is an example of building a SQL delete command.
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				aQueryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next
			' If query parameters were found, build the WHERE clause.
			If aQueryFields.Count > 0 Then
				' With an empty parameter list no WHERE clause is added, and the statement deletes
				' every row in sOperator on the caller's connection.
				strDelete += " WHERE " & Join(aQueryFields.ToArray, " AND ")
			End If
			Using deleteCommand As New SqlCommand(strDelete, scConnection)
				deleteCommand.CommandTimeout = 15
				deleteCommand.Parameters.AddRange(aspParams)
				deleteCommand.ExecuteNonQuery()
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Delete: Error deleting data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidOperatorID As Guid)
		Try
			Dim strDelete As String

			' Specify the DELETE command.
			strDelete = "DELETE FROM [sOperator] WHERE [OperatorID] = @OperatorID"

			' stTransaction must belong to scConnection, and committing or rolling back stays with
			' the caller.
			Using deleteCommand As New SqlCommand(strDelete, scConnection, stTransaction)
				deleteCommand.CommandTimeout = 15

				deleteCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)
				deleteCommand.ExecuteNonQuery()
			End Using
		Catch exTemp As Threading.ThreadAbortException
			Throw
		Catch exTemp As Exception
			Throw New ApplicationException("clsRalbetoDbsOperator.Delete: Error deleting data from table ""sOperator"": " & exTemp.Message, exTemp)
		End Try
	End Sub

#End Region

	' Allows only column names, brackets, dots, commas, spaces and sort keywords in an ORDER BY clause.
	Private Shared Sub ValidateOrderByClause(ByVal strOrderBy As String)
		' Nothing and the empty string both pass this check. The pattern admits only column
		' names, each with an optional ASC or DESC, so "[EmployeeID] DESC, OperatorCreated"
		' passes, while any text with a quote, semicolon, dash or parenthesis is refused.
		If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If
	End Sub

End Class

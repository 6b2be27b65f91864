Partial Friend NotInheritable Class clsDbNLISExceptions

#Region "Methods"
#Region "SELECT"
	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Gets all documents from table "NLISExceptions"
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <returns>clsDtNLISExceptions</returns>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtNLISExceptions
		Try
			' This check has to run before strOrderBy is put into the SQL text, because the
			' sort expression is added as raw text and cannot be passed as a parameter.
			' Passing the regex means only that the text is a list of names. A column that
			' does not exist still fails on the server and is reported through the catch
			' below.
			If Not IsValidOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " + strOrderBy)
			' define the sql statement to select all rows
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions] ORDER BY " + strOrderBy

			' execute SELECT query, filling typed data table
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				' The timeout is 30 seconds. A query that runs longer raises a timeout, which
				' is wrapped by the general catch below.
				cmdToExecute.CommandTimeout = 30
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data table
					Dim dtData As New clsDtNLISExceptions
					' The typed table's columns are matched to the selected column names. If
					' the connection is closed, Fill opens it and closes it again. If it is
					' open, Fill leaves it open.
					adpToExecute.Fill(dtData)

					' return table
					Return dtData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so the caller sees the abort itself, not an
			' ApplicationException wrapping it.
			Throw

		Catch exp As Exception
			' Every other failure is wrapped, and the original exception is kept as
			' InnerException. Callers therefore get an ApplicationException, whether the
			' failure was a connection, SQL or timeout error or a failed sort or parameter
			' check.
			Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtNLISExceptions
		Try
			' define the sql statement to select specific rows
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
			Dim colWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				' The leading '@' is required because the same name is used as the placeholder
				' on the right-hand side. Without it, SQL would read that side as a column and
				' not as a parameter value.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				' Each parameter supplies both the column and the value. For example
				' "@fldNLISExceptionType" becomes "[fldNLISExceptionType] =
				' @fldNLISExceptionType". Trim also strips any trailing '@'. The name is not
				' checked against the table's columns, so an unknown name only fails when the
				' query runs.
				colWhere.Add("[" + spParam.ParameterName.Trim("@") + "] = " + spParam.ParameterName)
			Next
			' With no parameters the query has no WHERE clause and returns every row. The
			' clauses keep the order in which the parameters were passed and are always joined
			' with AND, never OR.
			If colWhere.Count > 0 Then strSql += " WHERE " & Join(colWhere.ToArray, " AND ")

			' execute SELECT query, filling typed data table
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				' The caller's SqlParameter objects are added to this command as they are. A
				' parameter can belong to only one parameter collection, so callers should
				' build new parameters for each call and not reuse ones passed before.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data table
					Dim dtData As New clsDtNLISExceptions
					adpToExecute.Fill(dtData)

					' return table
					Return dtData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function
	''' <summary>
	''' Same filter as GetDataTable with parameters, plus a checked sort order.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtNLISExceptions
		Try
			If Not IsValidOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " + strOrderBy)
			' define the sql statement to select specific rows
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
			Dim colWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				colWhere.Add("[" + spParam.ParameterName.Trim("@") + "] = " + spParam.ParameterName)
			Next
			If colWhere.Count > 0 Then strSql += " WHERE " & Join(colWhere.ToArray, " AND ")
			' ORDER BY has to come after the WHERE clause, so it is appended only once the
			' filters are in place.
			strSql += " ORDER BY " + strOrderBy

			' execute SELECT query, filling typed data table
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data table
					Dim dtData As New clsDtNLISExceptions
					adpToExecute.Fill(dtData)

					' return table
					Return dtData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Gets all rows from table "NLISExceptions" that match a string compare with all supplied parameters. This implies a SELECT statement with WHERE clauses comparing each field to the value of each supplied parameter using "AND" conjunctions.
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <param name="aspParams">SQL parameters containing fields to compare and values to compare with.</param>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtNLISExceptions
		Try
			' define the sql statement to select specific rows
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
			Dim colWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				' String values are compared with LIKE, so the caller supplies any % or _
				' wildcards. A string without wildcards matches much like equality. A value
				' that is not a String, including Nothing, is compared with "=".
				If TypeOf (spParam.Value) Is String Then
					colWhere.Add("[" + spParam.ParameterName.Trim("@") + "] LIKE " + spParam.ParameterName)
				Else
					colWhere.Add("[" + spParam.ParameterName.Trim("@") + "] = " + spParam.ParameterName)
				End If
			Next
			If colWhere.Count > 0 Then strSql += " WHERE " & Join(colWhere.ToArray, " AND ")

			' execute SELECT query, filling typed data table
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data table
					Dim dtData As New clsDtNLISExceptions
					adpToExecute.Fill(dtData)

					' return table
					Return dtData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Gets all rows from table "NLISExceptions" that match a string compare with all supplied parameters. This implies a SELECT statement with WHERE clauses comparing each field to the value of each supplied parameter using "AND" conjunctions.
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <param name="aspParams">SQL parameters containing fields to compare and values to compare with.</param>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtNLISExceptions
		Try
			If Not IsValidOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " + strOrderBy)
			' define the sql statement to select specific rows
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
			Dim colWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				' The same rule applies as in GetDataTableLike: String values use LIKE, all
				' other values use "=".
				If TypeOf (spParam.Value) Is String Then
					colWhere.Add("[" + spParam.ParameterName.Trim("@") + "] LIKE " + spParam.ParameterName)
				Else
					colWhere.Add("[" + spParam.ParameterName.Trim("@") + "] = " + spParam.ParameterName)
				End If
			Next
			If colWhere.Count > 0 Then strSql += " WHERE " & Join(colWhere.ToArray, " AND ")
			' The sort is applied after the LIKE and "=" filters.
			strSql += " ORDER BY " + strOrderBy

			' execute SELECT query, filling typed data table
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data table
					Dim dtData As New clsDtNLISExceptions
					adpToExecute.Fill(dtData)

					' return table
					Return dtData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function

	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal lngfldNLISExceptionID As Long) As clsDtNLISExceptions
		Try
			' define the sql statement to select a row
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]" & _
			  " WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

			' execute SELECT query, filling typed data table
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				' The id is sent as a typed parameter built from the Long value, so this
				' lookup needs no name or sort check.
				cmdToExecute.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data table
					Dim dtData As New clsDtNLISExceptions
					' If no row has this id, the table comes back empty, not Nothing.
					adpToExecute.Fill(dtData)

					' return table
					Return dtData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal lngfldNLISExceptionID As Long) As clsDtNLISExceptions
		Try
			' The sort order is still checked here, even though the WHERE clause selects by
			' one id.
			If Not IsValidOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " + strOrderBy)
			' define the sql statement to select a row
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]" & _
			  " WHERE [fldNLISExceptionID] = @fldNLISExceptionID" & _
			  " ORDER BY " + strOrderBy

			' execute SELECT query, filling typed data table
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data table
					Dim dtData As New clsDtNLISExceptions
					adpToExecute.Fill(dtData)

					' return table
					Return dtData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsNLISExceptions
		Try
			' define the sql statement to select all rows
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"

			' execute SELECT query, filling typed data set
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data set
					Dim dsData As New clsDsNLISExceptions
					' The rows go into the data set's table named "NLISExceptions". If the
					' typed data set has no table by that name, Fill adds a new one and the
					' typed table stays empty.
					adpToExecute.Fill(dsData, "NLISExceptions")

					' return data set
					Return dsData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsNLISExceptions
		Try
			' The sort order is checked before it is put into the SQL text, as in
			' GetDataTableSort.
			If Not IsValidOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " + strOrderBy)
			' define the sql statement to select all rows
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]" & _
			  " ORDER BY " + strOrderBy

			' execute SELECT query, filling typed data set
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data set
					Dim dsData As New clsDsNLISExceptions
					adpToExecute.Fill(dsData, "NLISExceptions")

					' return data set
					Return dsData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Gets all rows from table "NLISExceptions" that match an exact compare with all supplied parameters. This implies a SELECT statement with WHERE clauses comparing each field to the value of each supplied parameter using "AND" conjunctions.
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <param name="aspParams">SQL parameters containing fields to compare and values to compare with.</param>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISExceptions
		Try
			' define the sql statement to select specific rows
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
			Dim colWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				' Exact-match filter, built the same way as in GetDataTable: the column comes
				' from the parameter name without its '@'.
				colWhere.Add("[" + spParam.ParameterName.Trim("@") + "] = " + spParam.ParameterName)
			Next
			If colWhere.Count > 0 Then strSql += " WHERE " & Join(colWhere.ToArray, " AND ")

			' execute SELECT query, filling typed data set
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				' These parameter objects are owned by this command from here on and should
				' not be passed to another call.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data set
					Dim dsData As New clsDsNLISExceptions
					adpToExecute.Fill(dsData, "NLISExceptions")

					' return data set
					Return dsData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function
	''' <summary>
	''' Gets all rows from table "NLISExceptions" that match an exact compare with all supplied parameters. This implies a SELECT statement with WHERE clauses comparing each field to the value of each supplied parameter using "AND" conjunctions.
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <param name="aspParams">SQL parameters containing fields to compare and values to compare with.</param>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISExceptions
		Try
			If Not IsValidOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " + strOrderBy)
			' define the sql statement to select specific rows
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
			Dim colWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				colWhere.Add("[" + spParam.ParameterName.Trim("@") + "] = " + spParam.ParameterName)
			Next
			If colWhere.Count > 0 Then strSql += " WHERE " & Join(colWhere.ToArray, " AND ")
			' The sort order was checked at the start of the method. It is appended last so
			' that it follows any WHERE clause.
			strSql += " ORDER BY " + strOrderBy

			' execute SELECT query, filling typed data set
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data set
					Dim dsData As New clsDsNLISExceptions
					adpToExecute.Fill(dsData, "NLISExceptions")

					' return data set
					Return dsData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Gets all rows from table "NLISExceptions" that match a string compare with all supplied parameters. This implies a SELECT statement with WHERE clauses comparing each field to the value of each supplied parameter using "AND" conjunctions.
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <param name="aspParams">SQL parameters containing fields to compare and values to compare with.</param>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISExceptions
		Try
			' define the sql statement to select specific rows
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
			Dim colWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				' String values are compared with LIKE and depend on wildcards supplied by the
				' caller. All other values use "=".
				If TypeOf (spParam.Value) Is String Then
					colWhere.Add("[" + spParam.ParameterName.Trim("@") + "] LIKE " + spParam.ParameterName)
				Else
					colWhere.Add("[" + spParam.ParameterName.Trim("@") + "] = " + spParam.ParameterName)
				End If
			Next
			If colWhere.Count > 0 Then strSql += " WHERE " & Join(colWhere.ToArray, " AND ")

			' execute SELECT query, filling typed data set
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data set
					Dim dsData As New clsDsNLISExceptions
					adpToExecute.Fill(dsData, "NLISExceptions")

					' return data set
					Return dsData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Gets all rows from table "NLISExceptions" that match a string compare with all supplied parameters. This implies a SELECT statement with WHERE clauses comparing each field to the value of each supplied parameter using "AND" conjunctions.
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <param name="aspParams">SQL parameters containing fields to compare and values to compare with.</param>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsNLISExceptions
		Try
			If Not IsValidOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " + strOrderBy)
			' define the sql statement to select specific rows
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
			Dim colWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				' The same LIKE-or-equals rule applies as in GetDataSetLike.
				If TypeOf (spParam.Value) Is String Then
					colWhere.Add("[" + spParam.ParameterName.Trim("@") + "] LIKE " + spParam.ParameterName)
				Else
					colWhere.Add("[" + spParam.ParameterName.Trim("@") + "] = " + spParam.ParameterName)
				End If
			Next
			If colWhere.Count > 0 Then strSql += " WHERE " & Join(colWhere.ToArray, " AND ")
			strSql += " ORDER BY " + strOrderBy

			' execute SELECT query, filling typed data set
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data set
					Dim dsData As New clsDsNLISExceptions
					adpToExecute.Fill(dsData, "NLISExceptions")

					' return data set
					Return dsData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function

	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
	   ByVal lngfldNLISExceptionID As Long) As clsDsNLISExceptions
		Try
			' define the sql statement to select a row
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]" & _
			  " WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

			' execute SELECT query, filling typed data set
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				' The single id is the only value sent to the server, so no clause is built
				' from caller-supplied names.
				cmdToExecute.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data set
					Dim dsData As New clsDsNLISExceptions
					' If no row matches, the data set is returned with an empty
					' "NLISExceptions" table.
					adpToExecute.Fill(dsData, "NLISExceptions")

					' return data set
					Return dsData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
	   ByVal lngfldNLISExceptionID As Long) As clsDsNLISExceptions
		Try
			If Not IsValidOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " + strOrderBy)
			' define the sql statement to select a row
			Dim strSql As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType]," & _
			 " [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode]," & _
			 " [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]" & _
			  " WHERE [fldNLISExceptionID] = @fldNLISExceptionID" & _
			  " ORDER BY " + strOrderBy

			' execute SELECT query, filling typed data set
			Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
				cmdToExecute.CommandText = strSql
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
				Using adpToExecute As New SqlClient.SqlDataAdapter(cmdToExecute)
					' define and fill data set
					Dim dsData As New clsDsNLISExceptions
					adpToExecute.Fill(dsData, "NLISExceptions")

					' return data set
					Return dsData
				End Using
			End Using

		Catch tae As Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: Error retrieving data from table ""NLISExceptions"": " _
			 & exp.Message, exp)
		End Try
	End Function
#End Region

	''' <summary>
	''' Checks that a sort expression holds only column names with an optional ASC or DESC, separated by commas.
	''' </summary>
	Private Shared Function IsValidOrderByClause(ByVal strOrderBy As String) As Boolean
		' Accepts one or more comma-separated sort items. Each item is a word-character name,
		' optionally in brackets, optionally qualified once with a dot, and optionally
		' followed by ASC or DESC, in any letter case. For example "[fldNLISExceptionDate]
		' DESC, fldNLISExceptionID" passes. Quotes, semicolons, parentheses, spaces inside
		' names and an empty or blank string all fail. A null string makes IsMatch throw, and
		' the caller's catch wraps that.
		Return System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, _
		 "^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?)*\s*$", _
		 System.Text.RegularExpressions.RegexOptions.IgnoreCase)
	End Function
#End Region
End Class

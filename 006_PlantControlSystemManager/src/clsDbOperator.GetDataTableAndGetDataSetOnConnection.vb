Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOperator

#Region "Methods (113) "

#Region "Public Methods (113) "

#Region "Methods for table Operator, sorted by ColumnSet ()"

#Region "ColumnSet GetDataTableSort(String,SqlConnection)"


	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Sort according to text in Order By. Return Data in a clsDtOperator object.
	''' Does not use Where Clause.
	''' </summary>
	''' <param name="strOrderBy">Enter text for an Order By Clause here, without the words "ORDER BY", e.g. "[SomeColumn] DESC".
	''' At its simplest, this can be just the name of a column to order by, e.g. "SomeColumn". 
	''' </param>
	''' <param name="scConnection">Enter a valid SqlConnection object. Must be an open connection when this command is called. 
	''' </param>
	''' <returns>Returns a clsDtOperator table object is returned.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>List all rows in table "Operator". Return the data in a clsDtOperator object.
	''' </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtOperator

		' strOrderBy is pasted into the SQL text as given, straight after the table name, because
		' there is no WHERE clause here. That failure comes back wrapped by the catch below, like
		' any other.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]" _
			& " ORDER BY " & OrderByTerm(strOrderBy)


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)

				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

					'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data table and return it. '
					'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data table object.
					Dim dt As New clsDtOperator

					' Fill the data table.
					daAdapter.Fill(dt)

					' Return the data table.
					Return dt

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' Every failure, including a SqlException or a command timeout, leaves as one
			' ApplicationException with the original kept as InnerException, so a caller that
			' needs the SQL error number must look there. The ThreadAbortException catch sits
			' above this one because VB takes the first matching Catch; moved below, the abort
			' would be wrapped as well.
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataTable(SqlConnection, params SqlParameter[])"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Return Data in a clsDtOperator object.
	''' </summary>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <param name="aspParams">SqlParameter objects (AND-ed together). Omit to select all rows.</param>
	''' <returns>Returns a clsDtOperator table object is returned.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>List all rows in table "Operator". Return the data in a clsDtOperator object.
	''' </remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtOperator

		' Each parameter name, minus its "@", is used as the column name. For example,
		' "@fldOperatorActive" becomes "[fldOperatorActive] = @fldOperatorActive", and several
		' such conditions are joined with AND. With no parameters there is no WHERE clause and
		' every row is returned. Passing Nothing explicitly for aspParams makes the For Each
		' throw, and the catch wraps that.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create arrays to store the filter values and column names. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' List to hold each column name and parameter in Where clause, in the form "[ColumnX] = @ParameterX ".
			Dim ltxtColumnParams As New List(Of String)


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Initialize the SELECT statement.
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"


			' Check if any parameters were specified.
			Dim ospParam As SqlParameter

			' Loop through each parameter.
			For Each ospParam In aspParams
				' Make sure the parameter has a leading "@".
				If ospParam.ParameterName.StartsWith("@") = False Then
					' Name is not of form "@ParamName", so throw an exception.
					Throw New ApplicationException("Parameter name missing leading '@'. " _
					 & "Parameter: " & ospParam.ParameterName)
				End If

				' Append column name and parameter to column list.
				ltxtColumnParams.Add("[" & ospParam.ParameterName.Trim(New Char() {CChar("@")}) _
				 & "] = " & ospParam.ParameterName)

			Next ospParam

			' Were any parameters added?
			If ltxtColumnParams.Count > 0 Then
				' Add WHERE clause to Select Command.
				strSqlCommand = strSqlCommand _
				 & " WHERE " & Join(ltxtColumnParams.ToArray, " AND ")

			End If


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)


				' Add parameters to SqlCommand.
				cmdCommand.Parameters.AddRange(aspParams)


				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)


					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data table and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data table object.
					Dim dt As New clsDtOperator

					' Fill the data table.
					daAdapter.Fill(dt)

					' Return the data table.
					Return dt

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' A name without a leading "@" throws inside this Try, so it is caught here and
			' wrapped again: the caller sees the general message, with the "@" complaint appended
			' and kept in InnerException. A name that matches no column is only detected when the
			' server runs the statement.
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataTableSort(String,SqlConnection, params SqlParameter[])"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Sort according to text in Order By. Return Data in a clsDtOperator object.
	''' </summary>
	''' <param name="strOrderBy">Enter text for an Order By Clause here, without the words "ORDER BY", e.g. "[SomeColumn] DESC".
	''' At its simplest, this can be just the name of a column to order by, e.g. "SomeColumn". 
	''' </param>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <param name="aspParams">SqlParameter objects (AND-ed together). Omit to select all rows.</param>
	''' <returns>Returns a clsDtOperator table object is returned.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>List all rows in table "Operator". Return the data in a clsDtOperator object.
	''' </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection _
	 , ByVal ParamArray aspParams() As SqlParameter) As clsDtOperator

		' The WHERE clause is built before ORDER BY is appended, which is the order SQL requires.
		' The parameters are added to this command's collection, and ADO.NET rejects a
		' SqlParameter already held by another collection, so each call needs fresh SqlParameter
		' objects.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create arrays to store the filter values and column names. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' List to hold each column name and parameter in Where clause, in the form "[ColumnX] = @ParameterX ".
			Dim ltxtColumnParams As New List(Of String)


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Initialize the SELECT statement.
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"


			' Check if any parameters were specified.
			Dim ospParam As SqlParameter

			' Loop through each parameter.
			For Each ospParam In aspParams
				' Make sure the parameter has a leading "@".
				If ospParam.ParameterName.StartsWith("@") = False Then
					' Name is not of form "@ParamName", so throw an exception.
					Throw New ApplicationException("Parameter name missing leading '@'. " _
					 & "Parameter: " & ospParam.ParameterName)
				End If

				' Append column name and parameter to column list.
				ltxtColumnParams.Add("[" & ospParam.ParameterName.Trim(New Char() {CChar("@")}) _
				 & "] = " & ospParam.ParameterName)

			Next ospParam

			' Were any parameters added?
			If ltxtColumnParams.Count > 0 Then
				' Add WHERE clause to Select Command.
				strSqlCommand = strSqlCommand _
				 & " WHERE " & Join(ltxtColumnParams.ToArray, " AND ")

			End If

			' Add sort order.
			strSqlCommand = strSqlCommand _
			 & " ORDER BY " & OrderByTerm(strOrderBy)


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)


				' Add parameters to SqlCommand.
				cmdCommand.Parameters.AddRange(aspParams)


				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)


					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data table and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data table object.
					Dim dt As New clsDtOperator

					' Fill the data table.
					daAdapter.Fill(dt)

					' Return the data table.
					Return dt

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' Rows come back in the order strOrderBy names; rows with equal sort keys may arrive
			' in any order. A column in strOrderBy that does not exist fails on the server and
			' reaches the caller wrapped here.
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataTableLike(SqlConnection, params SqlParameter[])"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Return Data in a clsDtOperator object.
	''' If a filter value is a string, a LIKE comparison is used for that column. Use wildcards (%, _) with caution!
	''' </summary>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <param name="aspParams">SqlParameter objects (AND-ed together). Omit to select all rows.</param>
	''' <returns>Returns a clsDtOperator table object is returned.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>List all rows in table "Operator". Return the data in a clsDtOperator object.
	''' </remarks>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtOperator

		' The comparison is chosen per parameter from the runtime type of Value: a String gives
		' LIKE, anything else gives "=". For example, "@fldOperatorName" = "A%" with
		' "@fldOperatorActive" = True yields "WHERE [fldOperatorName] LIKE @fldOperatorName AND
		' [fldOperatorActive] = @fldOperatorActive". A string with no wildcards still goes through
		' LIKE, so any "%", "_" or "[" in the value acts as a pattern character.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create arrays to store the filter values and column names. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' List to hold each column name and parameter in Where clause, in the form "[ColumnX] = @ParameterX ".
			Dim ltxtColumnParams As New List(Of String)


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Initialize the SELECT statement.
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"


			' Check if any parameters were specified.
			Dim ospParam As SqlParameter

			' Loop through each parameter.
			For Each ospParam In aspParams
				' Make sure the parameter has a leading "@".
				If ospParam.ParameterName.StartsWith("@") = False Then
					' Name is not of form "@ParamName", so throw an exception.
					Throw New ApplicationException("Parameter name missing leading '@'. " _
					 & "Parameter: " & ospParam.ParameterName)
				End If

				' Check if the filter value is a string. If so, use LIKE comparison.
				If TypeOf ospParam.Value Is String Then
					' Append column name and parameter to column list.
					ltxtColumnParams.Add("[" & ospParam.ParameterName.Trim(New Char() {CChar("@")}) _
					 & "] LIKE " & ospParam.ParameterName)

				Else
					' Not a string, use "=" comparison.
					' Append column name and parameter to column list.
					ltxtColumnParams.Add("[" & ospParam.ParameterName.Trim(New Char() {CChar("@")}) _
					 & "] = " & ospParam.ParameterName)

				End If


			Next ospParam

			' Were any parameters added?
			If ltxtColumnParams.Count > 0 Then
				' Add WHERE clause to Select Command.
				strSqlCommand = strSqlCommand _
				 & " WHERE " & Join(ltxtColumnParams.ToArray, " AND ")

			End If


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)


				' Add parameters to SqlCommand.
				cmdCommand.Parameters.AddRange(aspParams)


				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)


					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data table and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data table object.
					Dim dt As New clsDtOperator

					' Fill the data table.
					daAdapter.Fill(dt)

					' Return the data table.
					Return dt

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' DBNull.Value is not a String, so it gets "=", which matches no row under the default
			' ANSI_NULLS setting. All other errors leave as ApplicationException with the original
			' as InnerException.
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataTableLikeSort(String,SqlConnection, params SqlParameter[])"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Sort according to text in Order By. Return Data in a clsDtOperator object.
	''' If a filter value is a string, a LIKE comparison is used for that column. Use wildcards (%, _) with caution!
	''' </summary>
	''' <param name="strOrderBy">Enter text for an Order By Clause here, without the words "ORDER BY", e.g. "[SomeColumn] DESC".
	''' At its simplest, this can be just the name of a column to order by, e.g. "SomeColumn". 
	''' </param>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <param name="aspParams">SqlParameter objects (AND-ed together). Omit to select all rows.</param>
	''' <returns>Returns a clsDtOperator table object is returned.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>List all rows in table "Operator". Return the data in a clsDtOperator object.
	''' </remarks>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection _
	 , ByVal ParamArray aspParams() As SqlParameter) As clsDtOperator

		' The filter rules are the same as in GetDataTableLike, and ORDER BY follows the WHERE
		' clause. A number passed as a string, e.g. "12", goes through LIKE rather than "=",
		' because only the .NET type of Value is checked, not the column type.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create arrays to store the filter values and column names. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' List to hold each column name and parameter in Where clause, in the form "[ColumnX] = @ParameterX ".
			Dim ltxtColumnParams As New List(Of String)


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Initialize the SELECT statement.
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"


			' Check if any parameters were specified.
			Dim ospParam As SqlParameter

			' Loop through each parameter.
			For Each ospParam In aspParams
				' Make sure the parameter has a leading "@".
				If ospParam.ParameterName.StartsWith("@") = False Then
					' Name is not of form "@ParamName", so throw an exception.
					Throw New ApplicationException("Parameter name missing leading '@'. " _
					 & "Parameter: " & ospParam.ParameterName)
				End If

				' Check if the filter value is a string. If so, use LIKE comparison.
				If TypeOf ospParam.Value Is String Then
					' Append column name and parameter to column list.
					ltxtColumnParams.Add("[" & ospParam.ParameterName.Trim(New Char() {CChar("@")}) _
					 & "] LIKE " & ospParam.ParameterName)

				Else
					' Not a string, use "=" comparison.
					' Append column name and parameter to column list.
					ltxtColumnParams.Add("[" & ospParam.ParameterName.Trim(New Char() {CChar("@")}) _
					 & "] = " & ospParam.ParameterName)

				End If


			Next ospParam

			' Were any parameters added?
			If ltxtColumnParams.Count > 0 Then
				' Add WHERE clause to Select Command.
				strSqlCommand = strSqlCommand _
				 & " WHERE " & Join(ltxtColumnParams.ToArray, " AND ")

			End If

			' Add sort order.
			strSqlCommand = strSqlCommand _
			 & " ORDER BY " & OrderByTerm(strOrderBy)


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)


				' Add parameters to SqlCommand.
				cmdCommand.Parameters.AddRange(aspParams)


				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)


					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data table and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data table object.
					Dim dt As New clsDtOperator

					' Fill the data table.
					daAdapter.Fill(dt)

					' Return the data table.
					Return dt

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' The original exception is kept as InnerException. The abort is caught first so that
			' it escapes unwrapped.
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataTable(SqlConnection,short)"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Return Data in a clsDtOperator object.
	''' </summary>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <param name="shtfldOperatorCode">Enter short value for field [fldOperatorCode].</param>
	''' <returns>Returns a clsDtOperator table object is returned.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>Use the primary key to search for an operator. Return the data in a clsDtOperator object.
	''' </remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
	 , ByVal shtfldOperatorCode As Int16) As clsDtOperator

		' The code is sent as a typed parameter; AddWithValue with an Int16 value infers
		' SqlDbType.SmallInt. An unknown code is not an error: the table comes back with zero
		' rows, so callers test Rows.Count rather than catching.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]" _
			& " WHERE [fldOperatorCode] = @fldOperatorCode"


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)

				' Add parameter to select command.
				cmdCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)


					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data table and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data table object.
					Dim dt As New clsDtOperator

					' Fill the data table.
					daAdapter.Fill(dt)

					' Return the data table.
					Return dt

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' Fill does not throw on zero rows, so reaching this catch means the query itself
			' failed, for example a connection or timeout error. That error is passed on as
			' InnerException.
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataTableSort(String,SqlConnection,short)"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Sort according to text in Order By. Return Data in a clsDtOperator object.
	''' </summary>
	''' <param name="strOrderBy">Enter text for an Order By Clause here, without the words "ORDER BY", e.g. "[SomeColumn] DESC".
	''' At its simplest, this can be just the name of a column to order by, e.g. "SomeColumn". 
	''' </param>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <param name="shtfldOperatorCode">Enter short value for field [fldOperatorCode].</param>
	''' <returns>Returns a clsDtOperator table object is returned.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>Use the primary key to search for an operator. Return the data in a clsDtOperator object.
	''' </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection _
	 , ByVal shtfldOperatorCode As Int16) As clsDtOperator

		' The WHERE on the code comes before the caller's ORDER BY text, as SQL requires.
		' strOrderBy must be valid SQL even though only one code is filtered; an empty value leaves
		' the rows unsorted.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]" _
			& " WHERE [fldOperatorCode] = @fldOperatorCode" _
			& " ORDER BY " & OrderByTerm(strOrderBy)


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)

				' Add parameter to select command.
				cmdCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)


					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data table and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data table object.
					Dim dt As New clsDtOperator

					' Fill the data table.
					daAdapter.Fill(dt)

					' Return the data table.
					Return dt

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' Errors from building, running or filling are wrapped here with the original as
			' InnerException.
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataSet(SqlConnection)"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Return Data in a clsDsOperator object.
	''' </summary>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <returns>Returns a clsDsOperator data set. This object contains the relevant DataTables.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>List all rows in table "Operator". Return the data in a clsDsOperator object.
	''' </remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsOperator

		' Fill(ds, "Operator") maps the result to the DataSet table named "Operator". The typed
		' table in clsDsOperator must carry that name to receive the rows; otherwise Fill adds a
		' new, untyped table. Columns are matched by name, so the SELECT list and the typed
		' columns must stay in step.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)

				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data set and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data set object.
					Dim ds As New clsDsOperator

					' Fill the data set.
					daAdapter.Fill(ds, "Operator")

					' Return the data set.
					Return ds

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' Any failure, including the command exceeding its 30-second timeout, arrives here as
			' the InnerException of the ApplicationException thrown to the caller.
			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataSetSort(String,SqlConnection)"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Sort according to text in Order By. Return Data in a clsDsOperator object.
	''' </summary>
	''' <param name="strOrderBy">Enter text for an Order By Clause here, without the words "ORDER BY", e.g. "[SomeColumn] DESC".
	''' At its simplest, this can be just the name of a column to order by, e.g. "SomeColumn". 
	''' </param>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <returns>Returns a clsDsOperator data set. This object contains the relevant DataTables.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>List all rows in table "Operator". Return the data in a clsDsOperator object.
	''' </remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsOperator

		' SqlDataAdapter.Fill opens the connection itself if it is closed and closes it again
		' afterwards; a connection that is already open is left open. The rows keep the server
		' order set by strOrderBy.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]" _
			& " ORDER BY " & OrderByTerm(strOrderBy)


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)

				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data set and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data set object.
					Dim ds As New clsDsOperator

					' Fill the data set.
					daAdapter.Fill(ds, "Operator")

					' Return the data set.
					Return ds

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' A bad sort expression is only rejected by the server, so it surfaces here as a
			' wrapped SqlException rather than before the query runs.
			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataSet(SqlConnection, params SqlParameter[])"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Return Data in a clsDsOperator object.
	''' </summary>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <param name="aspParams">SqlParameter objects (AND-ed together). Omit to select all rows.</param>
	''' <returns>Returns a clsDsOperator data set. This object contains the relevant DataTables.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>List all rows in table "Operator". Return the data in a clsDsOperator object.
	''' </remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsOperator

		' All filters are exact "=" matches, even for strings, unlike GetDataSetLike: a value "A%"
		' looks for that literal text. Parameter names, minus the "@", double as column names.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create arrays to store the filter values and column names. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' List to hold each column name and parameter in Where clause, in the form "[ColumnX] = @ParameterX ".
			Dim ltxtColumnParams As New List(Of String)


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Initialize the SELECT statement.
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"


			' Check if any parameters were specified.
			Dim ospParam As SqlParameter

			' Loop through each parameter.
			For Each ospParam In aspParams
				' Make sure the parameter has a leading "@".
				If ospParam.ParameterName.StartsWith("@") = False Then
					' Name is not of form "@ParamName", so throw an exception.
					Throw New ApplicationException("Parameter name missing leading '@'. " _
					 & "Parameter: " & ospParam.ParameterName)
				End If

				' Append column name and parameter to column list.
				ltxtColumnParams.Add("[" & ospParam.ParameterName.Trim(New Char() {CChar("@")}) _
				 & "] = " & ospParam.ParameterName)

			Next ospParam

			' Were any parameters added?
			If ltxtColumnParams.Count > 0 Then
				' Add WHERE clause to Select Command.
				strSqlCommand = strSqlCommand _
				 & " WHERE " & Join(ltxtColumnParams.ToArray, " AND ")

			End If


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)


				' Add parameters to SqlCommand.
				cmdCommand.Parameters.AddRange(aspParams)


				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)


					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data set and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data set object.
					Dim ds As New clsDsOperator

					' Fill the data set.
					daAdapter.Fill(ds, "Operator")

					' Return the data set.
					Return ds

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' A missing "@" is reported from inside the Try, so it arrives here too and is wrapped
			' a second time.
			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataSetSort(String,SqlConnection, params SqlParameter[])"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Sort according to text in Order By. Return Data in a clsDsOperator object.
	''' </summary>
	''' <param name="strOrderBy">Enter text for an Order By Clause here, without the words "ORDER BY", e.g. "[SomeColumn] DESC".
	''' At its simplest, this can be just the name of a column to order by, e.g. "SomeColumn". 
	''' </param>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <param name="aspParams">SqlParameter objects (AND-ed together). Omit to select all rows.</param>
	''' <returns>Returns a clsDsOperator data set. This object contains the relevant DataTables.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>List all rows in table "Operator". Return the data in a clsDsOperator object.
	''' </remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection _
	 , ByVal ParamArray aspParams() As SqlParameter) As clsDsOperator

		' The clauses go SELECT, then an optional WHERE, then ORDER BY. With no parameters, all
		' rows are returned, sorted by strOrderBy.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create arrays to store the filter values and column names. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' List to hold each column name and parameter in Where clause, in the form "[ColumnX] = @ParameterX ".
			Dim ltxtColumnParams As New List(Of String)


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Initialize the SELECT statement.
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"


			' Check if any parameters were specified.
			Dim ospParam As SqlParameter

			' Loop through each parameter.
			For Each ospParam In aspParams
				' Make sure the parameter has a leading "@".
				If ospParam.ParameterName.StartsWith("@") = False Then
					' Name is not of form "@ParamName", so throw an exception.
					Throw New ApplicationException("Parameter name missing leading '@'. " _
					 & "Parameter: " & ospParam.ParameterName)
				End If

				' Append column name and parameter to column list.
				ltxtColumnParams.Add("[" & ospParam.ParameterName.Trim(New Char() {CChar("@")}) _
				 & "] = " & ospParam.ParameterName)

			Next ospParam

			' Were any parameters added?
			If ltxtColumnParams.Count > 0 Then
				' Add WHERE clause to Select Command.
				strSqlCommand = strSqlCommand _
				 & " WHERE " & Join(ltxtColumnParams.ToArray, " AND ")

			End If

			' Add sort order.
			strSqlCommand = strSqlCommand _
			 & " ORDER BY " & OrderByTerm(strOrderBy)


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)


				' Add parameters to SqlCommand.
				cmdCommand.Parameters.AddRange(aspParams)


				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)


					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data set and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data set object.
					Dim ds As New clsDsOperator

					' Fill the data set.
					daAdapter.Fill(ds, "Operator")

					' Return the data set.
					Return ds

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' The original exception stays reachable through InnerException. ThreadAbortException
			' is rethrown above it untouched.
			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataSetLike(SqlConnection, params SqlParameter[])"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Return Data in a clsDsOperator object.
	''' If a filter value is a string, a LIKE comparison is used for that column. Use wildcards (%, _) with caution!
	''' </summary>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <param name="aspParams">SqlParameter objects (AND-ed together). Omit to select all rows.</param>
	''' <returns>Returns a clsDsOperator data set. This object contains the relevant DataTables.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>List all rows in table "Operator". Return the data in a clsDsOperator object.
	''' </remarks>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsOperator

		' String values are used as LIKE patterns. To match a literal "%" or "_", the caller must
		' escape it in pattern syntax, e.g. "[%]". Non-string values, including numbers and
		' Booleans, are compared with "=".
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create arrays to store the filter values and column names. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' List to hold each column name and parameter in Where clause, in the form "[ColumnX] = @ParameterX ".
			Dim ltxtColumnParams As New List(Of String)


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Initialize the SELECT statement.
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"


			' Check if any parameters were specified.
			Dim ospParam As SqlParameter

			' Loop through each parameter.
			For Each ospParam In aspParams
				' Make sure the parameter has a leading "@".
				If ospParam.ParameterName.StartsWith("@") = False Then
					' Name is not of form "@ParamName", so throw an exception.
					Throw New ApplicationException("Parameter name missing leading '@'. " _
					 & "Parameter: " & ospParam.ParameterName)
				End If

				' Check if the filter value is a string. If so, use LIKE comparison.
				If TypeOf ospParam.Value Is String Then
					' Append column name and parameter to column list.
					ltxtColumnParams.Add("[" & ospParam.ParameterName.Trim(New Char() {CChar("@")}) _
					 & "] LIKE " & ospParam.ParameterName)

				Else
					' Not a string, use "=" comparison.
					' Append column name and parameter to column list.
					ltxtColumnParams.Add("[" & ospParam.ParameterName.Trim(New Char() {CChar("@")}) _
					 & "] = " & ospParam.ParameterName)

				End If


			Next ospParam

			' Were any parameters added?
			If ltxtColumnParams.Count > 0 Then
				' Add WHERE clause to Select Command.
				strSqlCommand = strSqlCommand _
				 & " WHERE " & Join(ltxtColumnParams.ToArray, " AND ")

			End If


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)


				' Add parameters to SqlCommand.
				cmdCommand.Parameters.AddRange(aspParams)


				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)


					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data set and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data set object.
					Dim ds As New clsDsOperator

					' Fill the data set.
					daAdapter.Fill(ds, "Operator")

					' Return the data set.
					Return ds

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' DBNull.Value takes the "=" branch and matches nothing under default ANSI_NULLS.
			' Execution errors are wrapped here.
			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataSetLikeSort(String,SqlConnection, params SqlParameter[])"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Sort according to text in Order By. Return Data in a clsDsOperator object.
	''' If a filter value is a string, a LIKE comparison is used for that column. Use wildcards (%, _) with caution!
	''' </summary>
	''' <param name="strOrderBy">Enter text for an Order By Clause here, without the words "ORDER BY", e.g. "[SomeColumn] DESC".
	''' At its simplest, this can be just the name of a column to order by, e.g. "SomeColumn". 
	''' </param>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <param name="aspParams">SqlParameter objects (AND-ed together). Omit to select all rows.</param>
	''' <returns>Returns a clsDsOperator data set. This object contains the relevant DataTables.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>List all rows in table "Operator". Return the data in a clsDsOperator object.
	''' </remarks>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection _
	 , ByVal ParamArray aspParams() As SqlParameter) As clsDsOperator

		' Each string filter becomes a LIKE and every other value an "="; all are joined with AND,
		' and strOrderBy is appended last. For example, "@fldOperatorName" = "%x" sorted by
		' "[fldOperatorCode] DESC" lists the matching names with the highest code first.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create arrays to store the filter values and column names. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' List to hold each column name and parameter in Where clause, in the form "[ColumnX] = @ParameterX ".
			Dim ltxtColumnParams As New List(Of String)


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Initialize the SELECT statement.
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"


			' Check if any parameters were specified.
			Dim ospParam As SqlParameter

			' Loop through each parameter.
			For Each ospParam In aspParams
				' Make sure the parameter has a leading "@".
				If ospParam.ParameterName.StartsWith("@") = False Then
					' Name is not of form "@ParamName", so throw an exception.
					Throw New ApplicationException("Parameter name missing leading '@'. " _
					 & "Parameter: " & ospParam.ParameterName)
				End If

				' Check if the filter value is a string. If so, use LIKE comparison.
				If TypeOf ospParam.Value Is String Then
					' Append column name and parameter to column list.
					ltxtColumnParams.Add("[" & ospParam.ParameterName.Trim(New Char() {CChar("@")}) _
					 & "] LIKE " & ospParam.ParameterName)

				Else
					' Not a string, use "=" comparison.
					' Append column name and parameter to column list.
					ltxtColumnParams.Add("[" & ospParam.ParameterName.Trim(New Char() {CChar("@")}) _
					 & "] = " & ospParam.ParameterName)

				End If


			Next ospParam

			' Were any parameters added?
			If ltxtColumnParams.Count > 0 Then
				' Add WHERE clause to Select Command.
				strSqlCommand = strSqlCommand _
				 & " WHERE " & Join(ltxtColumnParams.ToArray, " AND ")

			End If

			' Add sort order.
			strSqlCommand = strSqlCommand _
			 & " ORDER BY " & OrderByTerm(strOrderBy)


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)


				' Add parameters to SqlCommand.
				cmdCommand.Parameters.AddRange(aspParams)


				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)


					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data set and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data set object.
					Dim ds As New clsDsOperator

					' Fill the data set.
					daAdapter.Fill(ds, "Operator")

					' Return the data set.
					Return ds

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' Failures from SQL Server or from the parameter name check leave as one
			' ApplicationException with the cause in InnerException.
			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataSet(SqlConnection,short)"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Return Data in a clsDsOperator object.
	''' </summary>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <param name="shtfldOperatorCode">Enter short value for field [fldOperatorCode].</param>
	''' <returns>Returns a clsDsOperator data set. This object contains the relevant DataTables.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>Use the primary key to search for an operator. Return the data in a clsDsOperator object.
	''' </remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
	 , ByVal shtfldOperatorCode As Int16) As clsDsOperator

		' Looks up one operator code through a SmallInt parameter inferred from the Int16
		' argument. The returned DataSet is never Nothing on success; an unknown code leaves its
		' Operator table empty.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]" _
			& " WHERE [fldOperatorCode] = @fldOperatorCode"


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)

				' Add parameter to select command.
				cmdCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)


					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data set and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data set object.
					Dim ds As New clsDsOperator

					' Fill the data set.
					daAdapter.Fill(ds, "Operator")

					' Return the data set.
					Return ds

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' A connection that is closed, broken or unusable fails inside Fill and is wrapped
			' here with the original as InnerException.
			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#Region "ColumnSet GetDataSetSort(String,SqlConnection,short)"

	'**********************************************************************
	''' <summary>
	''' Get data from table "Operator". Sort according to text in Order By. Return Data in a clsDsOperator object.
	''' </summary>
	''' <param name="strOrderBy">Enter text for an Order By Clause here, without the words "ORDER BY", e.g. "[SomeColumn] DESC".
	''' At its simplest, this can be just the name of a column to order by, e.g. "SomeColumn". 
	''' </param>
	''' <param name="scConnection">Must be valid open connection to the database.</param>
	''' <param name="shtfldOperatorCode">Enter short value for field [fldOperatorCode].</param>
	''' <returns>Returns a clsDsOperator data set. This object contains the relevant DataTables.
	''' If there are no records, the object is returned empty (no rows) but not null.
	''' </returns>
	''' <remarks>Use the primary key to search for an operator. Return the data in a clsDsOperator object.
	''' </remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection _
	 , ByVal shtfldOperatorCode As Int16) As clsDsOperator

		' The filter on the code precedes the caller's ORDER BY text. strOrderBy is appended as
		' given and must be valid SQL, even though the result is filtered to one code.
		Try


			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Create the select command. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Dim strSqlCommand As String _
			 = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]" _
			 & " WHERE [fldOperatorCode] = @fldOperatorCode" _
			 & " ORDER BY " & OrderByTerm(strOrderBy)


			' Create new SqlCommand object.
			Using cmdCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection)

				' Add parameter to select command.
				cmdCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Run the command. '
				''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' Set command timeout.
				cmdCommand.CommandTimeout = 30

				' Create new SqlDataAdapter object.
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)


					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Fill data set and return it. '
					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Create new data set object.
					Dim ds As New clsDsOperator

					' Fill the data set.
					daAdapter.Fill(ds, "Operator")

					' Return the data set.
					Return ds

				End Using
			End Using

		Catch _exUA As Threading.ThreadAbortException
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Don't Catch ThreadAbortExceptions, just re-throw them. '
			''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			Throw

		Catch _ex As Exception
			' Every error other than a thread abort reaches the caller as ApplicationException,
			' with the original kept as InnerException.
			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & _ex.Message, _ex)

		End Try

	End Function

#End Region

#End Region

#End Region

#End Region

End Class

Option Strict On
Option Explicit On

Partial Friend NotInheritable Class clsRalbetoDbProductLocation

#Region "Fill Methods"

	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table
	''' based on the specified productLocationID in the database.
	''' </summary>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="strOrderBy">
	''' An SQL ORDER BY clause to sort the data on.
	''' </param>
	''' <param name="intProductLocationID">
	''' A Int32 value to filter one record from the table.
	''' </param>
	''' <remarks>
	''' Retrieves data from the table [ProductLocation] in the database 
	''' given the current connection credentials.
	''' </remarks>
	''' <exception cref="ApplicationException">
	''' It is illegal for the <i>dsDataSet</i> parameter to be a null (Nothing) reference.
	''' The DataSet should exist (be instantiated) but does not need to contain a
	''' [ProductLocation] table when passed to this function.
	''' </exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intProductLocationID As Int32)

		Try
			Dim strSql As String
			' The ORDER BY list is built inside the Try, so an invalid strOrderBy also surfaces as
			' an ApplicationException.
			strSql = _
				"SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]" & _
				" WHERE [ProductLocationID] = @ProductLocationID" & _
				" ORDER BY " & ProductLocationOrderBy(strOrderBy)

			' This overload opens and disposes its own connection, independent of any connection
			' or transaction the caller holds.
			Using sqlConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlClient.SqlCommand(strSql, sqlConnection)
					' The timeout is in seconds. When it expires, the SqlException raised is
					' wrapped below like any other failure.
					sqlCommand.CommandTimeout = 15
					' The ID is passed as a typed parameter and never becomes part of the SQL
					' text.
					sqlCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
					Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
						' If the DataSet already has a "ProductLocation" table, rows are added to
						' it rather than replacing it. Where that table has a primary key, rows
						' with the same key are refreshed instead of duplicated.
						sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
					End Using
				End Using
				sqlConnection.Close()
			End Using
		Catch er As Threading.ThreadAbortException
			' The abort is rethrown unchanged so the general handler below does not wrap it. This
			' catch must stay ahead of Catch ex As Exception.
			Throw

		Catch ex As Exception
			' Every failure, including a null DataSet, a bad ORDER BY or a timeout, reaches the
			' caller as an ApplicationException with the original as InnerException.
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table.
	''' </summary>
	''' <remarks>
	''' Retrieves all the data from the [ProductLocation] in the database table 
	''' given the current connection credentials.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <exception cref="ApplicationException">
	''' It is illegal for the <i>dsDataSet</i> parameter to be a null (Nothing) reference.
	''' The DataSet should exist (be instantiated) but does not need to contain a
	''' [ProductLocation] table when passed to this function.
	''' </exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)

		Try
			Dim strSql As String
			strSql = _
				"SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]"

			' The caller owns scConnection; it is neither opened beforehand nor closed or disposed
			' here. The adapter opens a closed connection for the fill and closes it again, and
			' leaves an open one open. If a local transaction is pending on scConnection, use a
			' transaction overload, because a command without its Transaction set fails on such a
			' connection.
			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCommand.CommandTimeout = 15
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table
	''' sorted by the ORDER BY clause in <i>strOrderBy</i>.
	''' </summary>
	''' <remarks>
	''' Retrieve all data in the [ProductLocation] table given the current 
	''' connection credentials.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="strOrderBy">
	''' An SQL ORDER BY clause to sort the data on.
	''' </param>
	''' <exception cref="ApplicationException">
	''' It is illegal for the <i>dsDataSet</i> parameter to be a null (Nothing) reference.
	''' The DataSet should exist (be instantiated) but does not need to contain a
	''' [ProductLocation] table when passed to this function.
	''' </exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)

		Try
			Dim strSql As String
			strSql =
				"SELECT [ProductLocationID], [ProductLocationDescription]" &
				", [ProductLocationActive]" &
				" FROM [ProductLocation]" &
				" ORDER BY " & ProductLocationOrderBy(strOrderBy)

			' Same ownership rule as the overload above: scConnection stays the caller's, and a
			' pending transaction on it needs a transaction overload.
			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCommand.CommandTimeout = 15
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table.
	''' </summary>
	''' <remarks>
	''' Retrieves all the data from the [ProductLocation] in the database
	''' table with the matching column names passed to this method given
	''' the current connection credentials.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="aspParams">
	''' An array of parameters used to build the query.
	''' </param>
	''' <exception cref="ApplicationException">
	''' It is illegal for the <i>dsDataSet</i> parameter to be a null (Nothing) reference.
	''' The DataSet should exist (be instantiated) but does not need to contain a
	''' [ProductLocation] table when passed to this function.
	''' </exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim strSql As String
			Dim sqlParameter As SqlClient.SqlParameter
			Dim alFields As New List(Of String)

			strSql = "SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]"

			For Each sqlParameter In aspParams
				' A name without a leading '@' stops the whole call before the query runs, and no
				' rows are added to the DataSet.
				If (Not sqlParameter.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
				Else
					' Each parameter name doubles as the column name, so "@ProductLocationID"
					' becomes "[ProductLocationID] = @ProductLocationID". A name that is not a
					' column fails only when SQL Server runs the query.
					alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParameter.ParameterName)
				End If
			Next sqlParameter

			' Conditions are joined with AND, so a row must match every parameter. With no
			' parameters there is no WHERE clause and all rows are returned.
			If (alFields.Count > 0) Then strSql &= " WHERE " & Join(alFields.ToArray, " AND ")

			' Same ownership rule: the caller keeps scConnection, and this call leaves it as it
			' found it.
			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCommand.CommandTimeout = 15
				' The caller's SqlParameter objects are added to this command's collection as they
				' are. Two parameters with the same name make the batch fail on the server.
				sqlCommand.Parameters.AddRange(aspParams)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table.
	''' </summary>
	''' <remarks>
	''' Retrieves all the data from the [ProductLocation] in the database
	''' table with the matching column names passed to this method given
	''' the current connection credentials.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="strOrderBy">
	''' A string of comma delimited column names to sort by.
	''' </param>
	''' <param name="aspParams">
	''' An array of parameters used to build the query.
	''' </param>
	''' <exception cref="ApplicationException">
	''' It is illegal for the <i>dsDataSet</i> parameter to be a null (Nothing) reference.
	''' The DataSet should exist (be instantiated) but does not need to contain a
	''' [ProductLocation] table when passed to this function.
	''' </exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim strSql As String
			Dim sqlParameter As SqlClient.SqlParameter
			Dim alFields As New List(Of String)

			strSql = "SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]"

			For Each sqlParameter In aspParams
				If (Not sqlParameter.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
				Else
					alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParameter.ParameterName)
				End If
			Next sqlParameter

			If (alFields.Count > 0) Then strSql &= " WHERE " & Join(alFields.ToArray, " AND ")

			' The ORDER BY goes after the WHERE clause; appended before it, the statement would
			' not parse.
			strSql &= " ORDER BY " & ProductLocationOrderBy(strOrderBy)

			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table.
	''' </summary>
	''' <remarks>
	''' Retrieves all data from the [ProductLocation] in the database table
	''' matching columns on parameters passed using the like operator so wildcards
	''' can be used.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="aspParams">
	''' An array of parameters used to build the query.
	''' </param>
	''' <exception cref="ApplicationException">
	''' It is illegal for the <i>dsDataSet</i> parameter to be a null (Nothing) reference.
	''' The DataSet should exist (be instantiated) but does not need to contain a
	''' [ProductLocation] table when passed to this function.
	''' </exception>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim strSql As String
			Dim sqlParameter As SqlClient.SqlParameter
			Dim alFields As New List(Of String)

			strSql = "SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]"

			For Each sqlParameter In aspParams
				If (Not sqlParameter.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
				Else
					' Only String values are compared with LIKE, so '%' and '_' in them act as
					' wildcards, and a value without wildcards behaves as an exact match. Other
					' values, including DBNull, use =, and = never matches NULL under SQL Server's
					' default ANSI_NULLS setting.
					If TypeOf sqlParameter.Value Is String Then
						alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sqlParameter.ParameterName)
					Else
						alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParameter.ParameterName)
					End If
				End If
			Next sqlParameter

			If (alFields.Count > 0) Then strSql &= " WHERE " & Join(alFields.ToArray, " AND ")

			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table.
	''' </summary>
	''' <remarks>
	''' Retrieves all data from the [ProductLocation] in the database table
	''' matching columns on parameters passed using the like operator so wildcards
	''' can be used.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="strOrderBy">
	''' A string of comma delimited column names to sort by.
	''' </param>
	''' <param name="aspParams">
	''' An array of parameters used to build the query.
	''' </param>
	''' <exception cref="ApplicationException">
	''' It is illegal for the <i>dsDataSet</i> parameter to be a null (Nothing) reference.
	''' The DataSet should exist (be instantiated) but does not need to contain a
	''' [ProductLocation] table when passed to this function.
	''' </exception>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim strSql As String
			Dim sqlParameter As SqlClient.SqlParameter
			Dim alFields As New List(Of String)

			strSql = "SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]"

			For Each sqlParameter In aspParams
				If (Not sqlParameter.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
				Else
					If TypeOf sqlParameter.Value Is String Then
						alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sqlParameter.ParameterName)
					Else
						alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParameter.ParameterName)
					End If
				End If
			Next sqlParameter

			If (alFields.Count > 0) Then strSql &= " WHERE " & Join(alFields.ToArray, " AND ")
			' Same placement rule: the ORDER BY must follow the WHERE clause.
			strSql &= " ORDER BY " & ProductLocationOrderBy(strOrderBy)

			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table
	''' based on the specified productLocationID in the database.
	''' </summary>
	''' <remarks>
	''' Retrieves one row from the [ProductLocation] table using the connection passed.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="intProductLocationID">
	''' A Int32 value to filter one record from the table.
	''' </param>
	''' <exception cref="ApplicationException">
	''' Thrown when the data cannot be retrieved.
	''' </exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal intProductLocationID As Int32)

		Try
			Dim strSql As String
			strSql = _
				"SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]" & _
				" WHERE [ProductLocationID] = @ProductLocationID"

			' Same ownership rule: the caller keeps scConnection, and a pending transaction on it
			' needs the transaction overload.
			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table
	''' based on the specified productLocationID, sorted by <i>strOrderBy</i>.
	''' </summary>
	''' <remarks>
	''' Retrieves one row from the [ProductLocation] table using the connection passed.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="strOrderBy">
	''' An SQL ORDER BY clause to sort the data on.
	''' </param>
	''' <param name="intProductLocationID">
	''' A Int32 value to filter one record from the table.
	''' </param>
	''' <exception cref="ApplicationException">
	''' Thrown when the data cannot be retrieved.
	''' </exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intProductLocationID As Int32)

		Try
			Dim strSql As String
			strSql = _
				"SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]" & _
				" WHERE [ProductLocationID] = @ProductLocationID" & _
				" ORDER BY " & ProductLocationOrderBy(strOrderBy)

			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table
	''' within the transaction passed.
	''' </summary>
	''' <remarks>
	''' Retrieves all the data from the [ProductLocation] table.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <exception cref="ApplicationException">
	''' Thrown when the data cannot be retrieved.
	''' </exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

		Try
			Dim strSql As String
			strSql = _
				"SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]"

			' stTransaction must belong to scConnection, which is already open because the
			' transaction exists. The rows read include changes made earlier in the same
			' transaction.
			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			' The transaction is neither committed nor rolled back here; after any failure the
			' caller decides what to do with it.
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table
	''' sorted by the ORDER BY clause in <i>strOrderBy</i>, within the transaction passed.
	''' </summary>
	''' <remarks>
	''' Retrieves all the data from the [ProductLocation] table.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="strOrderBy">
	''' An SQL ORDER BY clause to sort the data on.
	''' </param>
	''' <exception cref="ApplicationException">
	''' Thrown when the data cannot be retrieved.
	''' </exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

		Try
			Dim strSql As String
			strSql = _
				"SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]" & _
				" ORDER BY " & ProductLocationOrderBy(strOrderBy)

			' stTransaction must belong to scConnection. The sort is applied by the server before
			' the rows reach the DataSet.
			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table
	''' within the transaction passed.
	''' </summary>
	''' <remarks>
	''' Retrieves the rows of the [ProductLocation] table with the matching
	''' column names passed to this method.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="aspParams">
	''' An array of parameters used to build the query.
	''' </param>
	''' <exception cref="ApplicationException">
	''' Thrown when the data cannot be retrieved or a parameter is missing leading '@'.
	''' </exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim strSql As String
			Dim sqlParameter As SqlClient.SqlParameter
			Dim alFields As New List(Of String)

			strSql = "SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]"

			For Each sqlParameter In aspParams
				If (Not sqlParameter.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
				Else
					alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParameter.ParameterName)
				End If
			Next sqlParameter

			If (alFields.Count > 0) Then strSql &= " WHERE " & Join(alFields.ToArray, " AND ")

			' stTransaction must belong to scConnection. The parameter checks above run before the
			' command exists, so a bad name leaves the transaction untouched.
			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The transaction is left as it was; committing or rolling back after a failure stays
			' with the caller.
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table
	''' within the transaction passed.
	''' </summary>
	''' <remarks>
	''' Retrieves the rows of the [ProductLocation] table with the matching
	''' column names passed to this method, sorted by <i>strOrderBy</i>.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="strOrderBy">
	''' A string of comma delimited column names to sort by.
	''' </param>
	''' <param name="aspParams">
	''' An array of parameters used to build the query.
	''' </param>
	''' <exception cref="ApplicationException">
	''' Thrown when the data cannot be retrieved or a parameter is missing leading '@'.
	''' </exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim strSql As String
			Dim sqlParameter As SqlClient.SqlParameter
			Dim alFields As New List(Of String)

			strSql = "SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]"

			For Each sqlParameter In aspParams
				If (Not sqlParameter.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
				Else
					alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParameter.ParameterName)
				End If
			Next sqlParameter

			If (alFields.Count > 0) Then strSql &= " WHERE " & Join(alFields.ToArray, " AND ")

			' Same placement rule: the ORDER BY must follow the WHERE clause.
			strSql &= " ORDER BY " & ProductLocationOrderBy(strOrderBy)

			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table
	''' within the transaction passed.
	''' </summary>
	''' <remarks>
	''' Retrieves all data from the [ProductLocation] in the database table
	''' matching columns on parameters passed using the like operator so wildcards
	''' can be used.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="aspParams">
	''' An array of parameters used to build the query.
	''' </param>
	''' <exception cref="ApplicationException">
	''' Thrown when the data cannot be retrieved or a parameter is missing leading '@'.
	''' </exception>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim strSql As String
			Dim sqlParameter As SqlClient.SqlParameter
			Dim alFields As New List(Of String)

			strSql = "SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]"

			For Each sqlParameter In aspParams
				If (Not sqlParameter.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
				Else
					' Same rule as FillLike without a transaction: String values use LIKE with
					' wildcards, all other values use =.
					If TypeOf sqlParameter.Value Is String Then
						alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sqlParameter.ParameterName)
					Else
						alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParameter.ParameterName)
					End If
				End If
			Next sqlParameter

			If (alFields.Count > 0) Then strSql &= " WHERE " & Join(alFields.ToArray, " AND ")

			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table
	''' within the transaction passed.
	''' </summary>
	''' <remarks>
	''' Retrieves all data from the [ProductLocation] in the database table
	''' matching columns on parameters passed using the like operator so wildcards
	''' can be used, sorted by <i>strOrderBy</i>.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="strOrderBy">
	''' A string of comma delimited column names to sort by.
	''' </param>
	''' <param name="aspParams">
	''' An array of parameters used to build the query.
	''' </param>
	''' <exception cref="ApplicationException">
	''' Thrown when the data cannot be retrieved or a parameter is missing leading '@'.
	''' </exception>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim strSql As String
			Dim sqlParameter As SqlClient.SqlParameter
			Dim alFields As New List(Of String)

			strSql = "SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]"

			For Each sqlParameter In aspParams
				If (Not sqlParameter.ParameterName.StartsWith("@")) Then
					Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
				Else
					If TypeOf sqlParameter.Value Is String Then
						alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sqlParameter.ParameterName)
					Else
						alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParameter.ParameterName)
					End If
				End If
			Next sqlParameter

			If (alFields.Count > 0) Then strSql &= " WHERE " & Join(alFields.ToArray, " AND ")
			strSql &= " ORDER BY " & ProductLocationOrderBy(strOrderBy)

			' stTransaction must belong to scConnection. The WHERE clause comes before the ORDER
			' BY, which is the order SQL requires.
			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddRange(aspParams)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Fill a DataSet with data from the <see cref="ProductLocation"></see> table
	''' based on the specified productLocationID, within the transaction passed.
	''' </summary>
	''' <remarks>
	''' Retrieves one row from the [ProductLocation] table.
	''' </remarks>
	''' <param name="dsDataSet">
	''' The DataSet to be filled.
	''' </param>
	''' <param name="intProductLocationID">
	''' A Int32 value to filter one record from the table.
	''' </param>
	''' <exception cref="ApplicationException">
	''' Thrown when the data cannot be retrieved.
	''' </exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intProductLocationID As Int32)

		Try
			Dim strSql As String
			strSql = _
				"SELECT [ProductLocationID], [ProductLocationDescription]" & _
				", [ProductLocationActive]" & _
				" FROM [ProductLocation]" & _
				" WHERE [ProductLocationID] = @ProductLocationID"

			' stTransaction must belong to scConnection. A missing ID adds no rows and raises no
			' error.
			Using sqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 15
				sqlCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
					sqlDataAdapter.Fill(dsDataSet, "ProductLocation")
				End Using
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Fill: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Builds the column list of an ORDER BY clause from the columns of the
	''' [ProductLocation] table named in <i>strOrderBy</i>, each optionally followed by ASC or DESC.
	''' </summary>
	Private Shared Function ProductLocationOrderBy(ByVal strOrderBy As String) As String
		' Only these three names can reach the SQL text. Each term is rebuilt from the matching
		' entry here, so whatever casing or brackets the caller used, the output uses this
		' spelling in brackets.
		Dim astrColumns As String() = {"ProductLocationID", "ProductLocationDescription", "ProductLocationActive"}
		Dim alTerms As New List(Of String)

		' Nothing is rejected here. An empty or blank string passes this check but fails below,
		' because splitting it yields one term with no parts.
		If (strOrderBy Is Nothing) Then Throw (New ArgumentException("ORDER BY clause is empty.", "strOrderBy"))

		' Example: "productlocationdescription desc, [ProductLocation].[ProductLocationID]"
		' becomes "[ProductLocationDescription] DESC, [ProductLocationID]". A trailing comma, as
		' in "ProductLocationID,", produces an empty term and throws.
		For Each strTerm As String In strOrderBy.Split(","c)
			' Spaces, tabs and line breaks all separate the column from its direction, and a run
			' of them counts as one. A term with more than two words, such as "ProductLocationID
			' DESC NULLS", is rejected.
			Dim astrParts As String() = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			If (astrParts.Length < 1 OrElse astrParts.Length > 2) Then Throw (New ArgumentException("Invalid ORDER BY term: " & strTerm, "strOrderBy"))

			' Brackets are removed wherever they occur, so "[ProductLocationID]" and
			' "ProductLocationID" are treated alike.
			Dim strName As String = astrParts(0).Replace("[", "").Replace("]", "")
			' A table-qualified name is accepted only with this table prefix, compared without
			' regard to case. Any other qualifier leaves a dotted name that matches no column.
			If strName.StartsWith("ProductLocation.", StringComparison.OrdinalIgnoreCase) Then strName = strName.Substring("ProductLocation.".Length)

			Dim strColumn As String = Nothing
			For Each strCandidate As String In astrColumns
				' The names in the list are distinct, so at most one candidate matches and the
				' loop needs no early exit.
				If String.Equals(strCandidate, strName, StringComparison.OrdinalIgnoreCase) Then strColumn = strCandidate
			Next strCandidate
			If (strColumn Is Nothing) Then Throw (New ArgumentException("Invalid ORDER BY column: " & astrParts(0), "strOrderBy"))

			' A term with no direction word is emitted bare, and SQL Server then sorts that column
			' ascending.
			Dim strDirection As String = ""
			If (astrParts.Length = 2) Then
				If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
					strDirection = " ASC"
				ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					strDirection = " DESC"
				Else
					Throw (New ArgumentException("Invalid ORDER BY direction: " & astrParts(1), "strOrderBy"))
				End If
			End If

			alTerms.Add("[" & strColumn & "]" & strDirection)
		Next strTerm

		' At least one term is always present here, since empty input throws earlier. So the ORDER
		' BY keyword the callers append is never left without a column list.
		Return Join(alTerms.ToArray, ", ")
	End Function

#End Region
#Region "Delete Methods"

	''' <summary>
	''' Deletes a <see cref="ProductLocation"></see> record from
	''' the <see cref="F2000RalbetoDatabase"></see> database where 
	''' <see cref="clsRalbetoDbProductLocation.ProductLocationID">ProductLocationID</see> equals the value of the <i>intProductLocationID</i> parameter.
	''' </summary>
	''' <remarks>
	''' Deletes one row from the [ProductLocation] table in the database
	''' given the current connection credentials.
	''' </remarks>
	''' <param name="intProductLocationID">
	''' Delete only the data in the row matching <i>intProductLocationID</i>. 
	''' </param>
	''' <exception cref="ApplicationException">
	''' Thrown when the data cannot be deleted.
	''' </exception>
	Friend Overloads Shared Sub Delete(ByVal intProductLocationID As Int32)

		Try
			Dim strSql As String
			strSql = "DELETE FROM [ProductLocation] WHERE [ProductLocationID] = @ProductLocationID"

			' This overload opens its own connection, so it never takes part in a transaction the
			' caller holds on another connection.
			Using sqlConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				' ExecuteNonQuery needs an open connection, unlike the adapter fills, which open
				' one themselves.
				sqlConnection.Open()
				Using sqlCommand As New SqlClient.SqlCommand(strSql, sqlConnection)
					sqlCommand.CommandTimeout = 15
					sqlCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
					' An ID with no matching row affects zero rows and raises no error. The
					' affected-row count is not passed back to the caller.
					sqlCommand.ExecuteNonQuery()
				End Using
				sqlConnection.Close()
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Any failure, including a timeout, reaches the caller as an ApplicationException with
			' the original as InnerException.
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Delete: Error deleting data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub


	''' <summary>
	''' Delete records from the table <see cref="ProductLocation"></see> in the database
	''' given the current connection credentials.
	''' </summary>
	''' <remarks>
	''' Deletes rows from the [ProductLocation] table in the database
	''' matching columns on parameters passed.
	''' </remarks>
	''' <param name="aspParams">
	''' An array of parameters used to build the query.
	''' </param>
	''' <exception cref="ApplicationException">
	''' Thrown when a required parameter is missing leading '@'.
	''' </exception>
	Friend Overloads Shared Sub Delete(ParamArray aspParams As SqlClient.SqlParameter())

		Try
			Dim strSql As String
			Dim sqlParameter As SqlClient.SqlParameter
			Dim alFields As New List(Of String)
			strSql = "DELETE FROM [ProductLocation]"

			Using sqlConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				sqlConnection.Open()

				' A bad name throws before any statement runs. The connection opened above is then
				' closed by the Using block, and nothing is deleted.
				For Each sqlParameter In aspParams
					If (Not sqlParameter.ParameterName.StartsWith("@")) Then
						Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
					Else
						' The column is taken from the parameter name, so each name must be a
						' column of the table with '@' in front. Trim strips '@' from both ends;
						' for example "@ProductLocationActive" yields "[ProductLocationActive] =
						' @ProductLocationActive".
						alFields.Add("[" & sqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sqlParameter.ParameterName)
					End If
				Next sqlParameter

				' With no parameters no WHERE clause is added, and the statement removes every row
				' in the table.
				If (alFields.Count > 0) Then strSql &= " WHERE " & Join(alFields.ToArray(), " AND ")

				Using sqlCommand As New SqlClient.SqlCommand(strSql, sqlConnection)
					sqlCommand.CommandTimeout = 15
					' The same SqlParameter objects the caller passed are used in the DELETE. Two
					' with the same name make the batch fail on the server, and nothing is
					' deleted.
					sqlCommand.Parameters.AddRange(aspParams)
					sqlCommand.ExecuteNonQuery()
				End Using
				sqlConnection.Close()
			End Using
		Catch er As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw (New ApplicationException("clsRalbetoDbProductLocation.Delete: Error deleting data from table ""ProductLocation"": " & ex.Message, ex))
		End Try

	End Sub

#End Region

End Class

#If LOGGING Then
#Else
#Const LOGGING = False
#End If

#If CONFIG = "Debug" Then
#Const IGNORE_LICENSE_CHECK = True
#Else
#Const IGNORE_LICENSE_CHECK = False
#End If

Option Compare Binary
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbBatchLocation

#Region " GetDataSet "

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.GetDataSetSort([String], [SqlConnection], [SqlTransaction])
	'= PURPOSE:  This function will select existing rows from the given table.
	'------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction _
	) _
	  As clsDsBatchLocation

		' Runs on the caller's connection and transaction. The adapter opens a closed
		' connection for the fill and closes it afterwards, and leaves an open one open.
		' strOrderBy goes into the SQL text as given, not as a parameter, so it must be a
		' valid sort list such as "[fldBatchLocationDescription] DESC".
		Dim dsDataSet As clsDsBatchLocation   ' Contains the selected rows from the table.

		' The ThreadAbortException Catch must stay ahead of the general Catch. Otherwise an
		' abort would be wrapped in an ApplicationException like any other failure.
		Try
			Dim strSql As String  ' SQL text to execute.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation] ORDER BY " & OrderByTerm(strOrderBy)

			' Allocate the command object and associate the command to the open connection.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' Thirty seconds. A query that runs longer raises a SqlException, which the
				' general Catch below wraps with the table name.
				scCommand.CommandTimeout = 30

				' Allocate the data adapter and begin filling the data set.
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Instantiate a new data set.
					dsDataSet = New clsDsBatchLocation()

					' Populate the data set, and name the data table.
					daAdapter.Fill(dsDataSet, "BatchLocation")
				End Using  ' daAdapter
			End Using  ' scCommand

			' Return.
			Return dsDataSet

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Function  ' GetDataSetSort([String], [SqlConnection], [SqlTransaction])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.GetDataSet([SqlConnection], [SqlTransaction], [SqlParameter()])
	'= PURPOSE:  This function will select existing rows from the given table.
	'------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) _
	  As clsDsBatchLocation

		' Each parameter becomes "[name] = @name", and the terms are joined with AND, so the
		' parameter name without its '@' must equal a column name. Example:
		' @fldBatchLocationActive with value True gives "... FROM [BatchLocation] WHERE
		' [fldBatchLocationActive] = @fldBatchLocationActive". With no parameters there is no
		' WHERE clause and every row is returned.
		Dim dsDataSet As clsDsBatchLocation   ' Contains the selected rows from the table.

		' stTransaction must be Nothing or the transaction pending on scConnection. SqlClient
		' refuses a command that leaves out a transaction the connection has open, or that
		' names one from another connection.
		Try
			Dim strSql As String                  ' SQL text to execute.
			Dim spParam As SqlClient.SqlParameter  ' Individual parameter.
			Dim lstrSqlWhere As New List(Of String)      ' WHERE expressions.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

			' Append the WHERE expressions if any.
			For Each spParam In aspParams
				' Make sure the parameter name is properly formatted.
				If Not spParam.ParameterName.StartsWith("@") Then
					' The name check runs before any database work. This exception is itself
					' caught by the general Catch below and rethrown with the table prefix, so
					' callers find it as the InnerException.
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If

				' Add the parameter to the list.
				lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Add actual WHERE statement to SQL string.
			If lstrSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrSqlWhere.ToArray(), " AND ")

			' Allocate the command object and associate the command to the open connection.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' The caller's parameter objects are added to this command's collection. A
				' SqlParameter still held by another command's collection cannot be added
				' again, so each call needs freshly built parameters.
				scCommand.CommandTimeout = 30

				' Add the parameters to be submitted to the command object.
				scCommand.Parameters.AddRange(aspParams)

				' Allocate the data adapter and begin filling the data set.
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Instantiate a new data set.
					dsDataSet = New clsDsBatchLocation()

					' Populate the data set, and name the data table.
					daAdapter.Fill(dsDataSet, "BatchLocation")
				End Using  ' daAdapter
			End Using  ' scCommand

			' Return.
			Return dsDataSet

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Function  ' GetDataSet([SqlConnection], [SqlTransaction], [SqlParameter()])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.GetDataSetSort([String], [SqlConnection], [SqlTransaction], [SqlParameter()])
	'= PURPOSE:  This function will select existing rows from the given table.
	'------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) _
	  As clsDsBatchLocation

		' Same filter rules as the unsorted overload, with the sort appended after the WHERE
		' clause. Example: "... WHERE [fldBatchLocationActive] = @fldBatchLocationActive ORDER
		' BY [fldBatchLocationDescription]".
		Dim dsDataSet As clsDsBatchLocation   ' Contains the selected rows from the table.

		Try
			Dim strSql As String                  ' SQL text to execute.
			Dim spParam As SqlClient.SqlParameter  ' Individual parameter.
			Dim lstrSqlWhere As New List(Of String)      ' WHERE expressions.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

			' Append the WHERE expressions if any.
			For Each spParam In aspParams
				' Make sure the parameter name is properly formatted.
				If Not spParam.ParameterName.StartsWith("@") Then
					' Only the first character is checked. The column name is then the
					' parameter name with '@' trimmed from both ends.
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If

				' Add the parameter to the list.
				lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Add actual WHERE statement to SQL string.
			If lstrSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrSqlWhere.ToArray(), " AND ")

			' Append ORDER BY.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Allocate the command object and associate the command to the open connection.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' Parameters are attached after the SQL text is final. Their names must match
				' the names written into the WHERE clause, which holds here because both come
				' from the same ParameterName.
				scCommand.CommandTimeout = 30

				' Add the parameters to be submitted to the command object.
				scCommand.Parameters.AddRange(aspParams)

				' Allocate the data adapter and begin filling the data set.
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Instantiate a new data set.
					dsDataSet = New clsDsBatchLocation()

					' Populate the data set, and name the data table.
					daAdapter.Fill(dsDataSet, "BatchLocation")
				End Using  ' daAdapter
			End Using  ' scCommand

			' Return.
			Return dsDataSet

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Function  ' GetDataSetSort([String], [SqlConnection], [SqlTransaction], [SqlParameter()])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.GetDataSetLike([SqlConnection], [SqlTransaction], [SqlParameter()])
	'= PURPOSE:  This function will select existing rows from the given table.
	'------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetLike( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) _
	  As clsDsBatchLocation

		' A parameter whose Value is a String is matched with LIKE, and any other value with
		' "=". The value is passed unchanged, so the caller supplies the wildcards. Example:
		' @fldBatchLocationDescription = "Silo%" returns descriptions starting with "Silo",
		' while "Silo" with no wildcard matches like "=".
		Dim dsDataSet As clsDsBatchLocation   ' Contains the selected rows from the table.

		Try
			Dim strSql As String                  ' SQL text to execute.
			Dim spParam As SqlClient.SqlParameter  ' Individual parameter.
			Dim lstrSqlWhere As New List(Of String)      ' WHERE expressions.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

			' Append the WHERE expressions if any.
			For Each spParam In aspParams
				' Make sure the parameter name is properly formatted.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If

				' Add the parameter to the list.
				If TypeOf spParam.Value Is String Then
					' The test is on the runtime type of Value, not on SqlDbType. A parameter
					' typed NVarChar that holds Nothing or DBNull.Value therefore takes the
					' "=" branch.
					lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Numeric, Boolean and other non-string values need an exact match.
					lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Add actual WHERE statement to SQL string.
			If lstrSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrSqlWhere.ToArray(), " AND ")

			' Allocate the command object and associate the command to the open connection.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' Thirty seconds. LIKE with a leading wildcard cannot use an index seek, so
				' broad patterns are the likeliest to reach this limit.
				scCommand.CommandTimeout = 30

				' Add the parameters to be submitted to the command object.
				scCommand.Parameters.AddRange(aspParams)

				' Allocate the data adapter and begin filling the data set.
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Instantiate a new data set.
					dsDataSet = New clsDsBatchLocation()

					' Populate the data set, and name the data table.
					daAdapter.Fill(dsDataSet, "BatchLocation")
				End Using  ' daAdapter
			End Using  ' scCommand

			' Return.
			Return dsDataSet

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Function  ' GetDataSetLike([SqlConnection], [SqlTransaction], [SqlParameter()])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.GetDataSetLikeSort([String], [SqlConnection], [SqlTransaction], [SqlParameter()])
	'= PURPOSE:  This function will select existing rows from the given table.
	'------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetLikeSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) _
	  As clsDsBatchLocation

		' Combines the LIKE rules of GetDataSetLike with the sort of GetDataSetSort. ORDER BY
		' is always appended last, after the WHERE clause, which SQL requires.
		Dim dsDataSet As clsDsBatchLocation   ' Contains the selected rows from the table.

		Try
			Dim strSql As String                  ' SQL text to execute.
			Dim spParam As SqlClient.SqlParameter  ' Individual parameter.
			Dim lstrSqlWhere As New List(Of String)      ' WHERE expressions.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

			' Append the WHERE expressions if any.
			For Each spParam In aspParams
				' Make sure the parameter name is properly formatted.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If

				' Add the parameter to the list.
				If TypeOf spParam.Value Is String Then
					' Whether LIKE is case sensitive depends on the column's collation on the
					' server, not on this code.
					lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Add actual WHERE statement to SQL string.
			If lstrSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrSqlWhere.ToArray(), " AND ")

			' Append ORDER BY.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Allocate the command object and associate the command to the open connection.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' Parameters are added only after the SQL text is complete. A name rejected
				' above never reaches the command.
				scCommand.CommandTimeout = 30

				' Add the parameters to be submitted to the command object.
				scCommand.Parameters.AddRange(aspParams)

				' Allocate the data adapter and begin filling the data set.
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Instantiate a new data set.
					dsDataSet = New clsDsBatchLocation()

					' Populate the data set, and name the data table.
					daAdapter.Fill(dsDataSet, "BatchLocation")
				End Using  ' daAdapter
			End Using  ' scCommand

			' Return.
			Return dsDataSet

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Function  ' GetDataSetLikeSort([String], [SqlConnection], [SqlTransaction], [SqlParameter()])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.GetDataSet([SqlConnection], [SqlTransaction], [Int64])
	'= PURPOSE:  This function will select existing rows from the given table using the given
	'            primary key, and then return the rows within the returned value.
	'------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal lngfldBatchLocationID As Int64 _
	) _
	  As clsDsBatchLocation

		' The key is bound through AddWithValue, which maps Int64 to BigInt, so the SQL text
		' is the same for every key. A key with no matching row gives a data set with no rows
		' rather than an error.
		Dim dsDataSet As clsDsBatchLocation   ' Contains the selected rows from the table.

		' Failures surface as ApplicationException with the original exception as
		' InnerException. ThreadAbortException is the one type passed through unwrapped.
		Try
			Dim strSql As String  ' SQL text to execute.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID"

			' Allocate the command object and associate the command to the open connection.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' Thirty seconds. A blocking lock held by another transaction on the row
				' counts against this limit.
				scCommand.CommandTimeout = 30

				' Add the parameters to be submitted to the command object.
				scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

				' Allocate the data adapter and begin filling the data set.
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Instantiate a new data set.
					dsDataSet = New clsDsBatchLocation()

					' Populate the data set, and name the data table.
					daAdapter.Fill(dsDataSet, "BatchLocation")
				End Using  ' daAdapter
			End Using  ' scCommand

			' Return.
			Return dsDataSet

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Function  ' GetDataSet([SqlConnection], [SqlTransaction], [Int64])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.GetRecord([SqlConnection], [SqlTransaction], [Int64])
	'= PURPOSE:  This function will select existing rows from the given table using the given
	'            primary key, and then return the rows within the returned value.
	'------------------------------------------------------------------------------------------
	Friend Shared Function GetRecord( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal lngfldBatchLocationID As Int64 _
	) _
	  As clsDsBatchLocation

		' Same query and binding as GetDataSet(Int64). A key with no row gives a data set with
		' no rows.
		Dim dsDataSet As clsDsBatchLocation   ' Contains the selected rows from the table.

		' Errors are wrapped with the prefix "clsDbBatchLocation.GetRecord", so log searches
		' by method name find this path.
		Try
			Dim strSql As String  ' SQL text to execute.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID"

			' Allocate the command object and associate the command to the open connection.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' Add the parameters to be submitted to the command object.
				scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

				' Allocate the data adapter and begin filling the data set.
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Instantiate a new data set.
					dsDataSet = New clsDsBatchLocation()

					' Populate the data set, and name the data table.
					daAdapter.Fill(dsDataSet, "BatchLocation")
				End Using  ' daAdapter
			End Using  ' scCommand

			' Return.
			Return dsDataSet

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.GetRecord: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Function  ' GetRecord([SqlConnection], [SqlTransaction], [Int64])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.GetRecord([SqlConnection], [SqlTransaction], [SqlParameter()])
	'= PURPOSE:  This function will select existing rows from the given table.
	'------------------------------------------------------------------------------------------
	Friend Shared Function GetRecord( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) _
	  As clsDsBatchLocation

		' Same exact-match filter as GetDataSet(SqlParameter()). Nothing in the query limits
		' the result to one row, so a filter on a non-key column can return several.
		Dim dsDataSet As clsDsBatchLocation   ' Contains the selected rows from the table.

		Try
			Dim strSql As String                  ' SQL text to execute.
			Dim spParam As SqlClient.SqlParameter  ' Individual parameter.
			Dim lstrSqlWhere As New List(Of String)      ' WHERE expressions.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

			' Append the WHERE expressions if any.
			For Each spParam In aspParams
				' Make sure the parameter name is properly formatted.
				If Not spParam.ParameterName.StartsWith("@") Then
					' Thrown inside the Try, so the general Catch rewraps it. The outer
					' message then carries the table name and the inner message names the
					' parameter.
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If

				' Add the parameter to the list.
				lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Add actual WHERE statement to SQL string.
			If lstrSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrSqlWhere.ToArray(), " AND ")

			' Allocate the command object and associate the command to the open connection.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' Thirty seconds. With no parameters this reads the whole table.
				scCommand.CommandTimeout = 30

				' Add the parameters to be submitted to the command object.
				scCommand.Parameters.AddRange(aspParams)

				' Allocate the data adapter and begin filling the data set.
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Instantiate a new data set.
					dsDataSet = New clsDsBatchLocation()

					' Populate the data set, and name the data table.
					daAdapter.Fill(dsDataSet, "BatchLocation")
				End Using  ' daAdapter
			End Using  ' scCommand

			' Return.
			Return dsDataSet

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.GetRecord: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Function  ' GetRecord([SqlConnection], [SqlTransaction], [SqlParameter()])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.GetRecordLike([SqlConnection], [SqlTransaction], [SqlParameter()])
	'= PURPOSE:  This function will select existing rows from the given table.
	'------------------------------------------------------------------------------------------
	Friend Shared Function GetRecordLike( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	) _
	  As clsDsBatchLocation

		' Same LIKE rules as GetDataSetLike. String values are matched with LIKE and the
		' caller supplies any wildcards. Nothing limits the result to one row.
		Dim dsDataSet As clsDsBatchLocation   ' Contains the selected rows from the table.

		Try
			Dim strSql As String                  ' SQL text to execute.
			Dim spParam As SqlClient.SqlParameter  ' Individual parameter.
			Dim lstrSqlWhere As New List(Of String)      ' WHERE expressions.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

			' Append the WHERE expressions if any.
			For Each spParam In aspParams
				' Make sure the parameter name is properly formatted.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If

				' Add the parameter to the list.
				If TypeOf spParam.Value Is String Then
					' A String value of "%" matches every non-NULL value of that column. Rows
					' where the column is NULL never match LIKE.
					lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Add actual WHERE statement to SQL string.
			If lstrSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrSqlWhere.ToArray(), " AND ")

			' Allocate the command object and associate the command to the open connection.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' Parameters are attached unchanged. The value the caller set, wildcards
				' included, is what the server compares.
				scCommand.CommandTimeout = 30

				' Add the parameters to be submitted to the command object.
				scCommand.Parameters.AddRange(aspParams)

				' Allocate the data adapter and begin filling the data set.
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Instantiate a new data set.
					dsDataSet = New clsDsBatchLocation()

					' Populate the data set, and name the data table.
					daAdapter.Fill(dsDataSet, "BatchLocation")
				End Using  ' daAdapter
			End Using  ' scCommand

			' Return.
			Return dsDataSet

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.GetRecord: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Function  ' GetRecordLike([SqlConnection], [SqlTransaction], [SqlParameter()])

#End Region

#Region " Fill "

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.Fill([DataSet])
	'= PURPOSE:  This function will open a connection and select existing rows from the given
	'            table, and then return the rows within the given DataSet.
	'------------------------------------------------------------------------------------------
	Friend Overloads Shared Sub Fill( _
	  ByVal dsDataSet As System.Data.DataSet _
	)

		' Opens its own connection from modGlobals.Connection.PcsConnectionString and takes no
		' transaction. Rows go into the "BatchLocation" table of dsDataSet, which Fill creates
		' if missing. Existing rows are kept: if the table has a primary key, rows with a
		' matching key are refreshed, otherwise a second call adds the rows again. A dsDataSet
		' of Nothing fails in the adapter and surfaces wrapped below.
		Try
			Dim strSql As String  ' SQL text to execute.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

			' The Using block disposes the connection even when an exception skips the Close
			' below.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)  ' Allocate a DB connection.

				' Open the connection.
				scConnection.Open()

				' Allocate the command object and associate the command to the open connection.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					' Thirty seconds, counted per command. Opening the connection is governed
					' by the connection string, not by this value.
					scCommand.CommandTimeout = 30

					' Allocate the data adapter and begin filling the data set.
					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' Populate the data set, and name the data table.
						daAdapter.Fill(dsDataSet, "BatchLocation")
					End Using  ' daAdapter
				End Using  ' scCommand

				' Close the connection.
				scConnection.Close()

			End Using  ' scConnection

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Sub  ' Fill([DataSet])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.FillSort([DataSet], [String])
	'= PURPOSE:  This function will open a connection and select existing rows from the given
	'            table, and then return the rows within the given DataSet.
	'------------------------------------------------------------------------------------------
	Friend Overloads Shared Sub FillSort( _
	  ByVal dsDataSet As System.Data.DataSet, _
	  ByVal strOrderBy As String _
	)

		' Same connection and merge behaviour as Fill(DataSet). The order applies to rows as
		' the adapter adds them; rows already in the table keep their positions.
		Try
			Dim strSql As String  ' SQL text to execute.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation] ORDER BY " & OrderByTerm(strOrderBy)

			' The Using block disposes the connection even when an exception skips the Close
			' below.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)  ' Allocate a DB connection.

				' Open the connection.
				scConnection.Open()

				' Allocate the command object and associate the command to the open connection.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' Allocate the data adapter and begin filling the data set.
					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' Populate the data set, and name the data table.
						daAdapter.Fill(dsDataSet, "BatchLocation")
					End Using  ' daAdapter
				End Using  ' scCommand

				' Close the connection.
				scConnection.Close()

			End Using  ' scConnection

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Sub  ' FillSort([DataSet], [String])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.Fill([DataSet], [SqlParameter()])
	'= PURPOSE:  This function will open a connection and select existing rows from the given
	'            table, and then return the rows within the given DataSet.
	'------------------------------------------------------------------------------------------
	Friend Overloads Shared Sub Fill( _
	  ByVal dsDataSet As System.Data.DataSet, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	)

		' Exact-match filter built as in GetDataSet(SqlParameter()), run on a new connection
		' without a transaction. The parameter name without '@' must be a column name. With no
		' parameters every row is loaded into dsDataSet.
		Try
			Dim strSql As String                             ' SQL text to execute.
			Dim spParam As SqlClient.SqlParameter            ' Individual parameter.
			Dim lstrSqlWhere As New List(Of String)  ' WHERE expressions.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

			' Append the WHERE expressions if any.
			For Each spParam In aspParams
				' Make sure the parameter name is properly formatted.
				If Not spParam.ParameterName.StartsWith("@") Then
					' Raised before the connection is opened, so a badly named parameter fails
					' without a round trip to the server. The general Catch still rewraps it.
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If

				' Add the parameter to the list.
				lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Add actual WHERE statement to SQL string.
			If lstrSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrSqlWhere.ToArray(), " AND ")

			' The WHERE text is complete before the connection opens. The connection is held
			' only for the duration of the fill.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)  ' Allocate a DB connection.

				' Open the connection.
				scConnection.Open()

				' Allocate the command object and associate the command to the open connection.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					' Thirty seconds. The caller's parameters become owned by this command's
					' collection, so they cannot be passed to another command afterwards.
					scCommand.CommandTimeout = 30

					' Add the parameters to be submitted to the command object.
					scCommand.Parameters.AddRange(aspParams)

					' Allocate the data adapter and begin filling the data set.
					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' Populate the data set, and name the data table.
						daAdapter.Fill(dsDataSet, "BatchLocation")
					End Using  ' daAdapter
				End Using  ' scCommand

				' Close the connection.
				scConnection.Close()

			End Using  ' scConnection

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Sub  ' Fill([DataSet], [SqlParameter()])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.FillSort([DataSet], [String], [SqlParameter()])
	'= PURPOSE:  This function will open a connection and select existing rows from the given
	'            table, and then return the rows within the given DataSet.
	'------------------------------------------------------------------------------------------
	Friend Overloads Shared Sub FillSort( _
	  ByVal dsDataSet As System.Data.DataSet, _
	  ByVal strOrderBy As String, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	)

		' Exact-match filter followed by ORDER BY strOrderBy, on a new connection. Example:
		' "... WHERE [fldBatchLocationActive] = @fldBatchLocationActive ORDER BY
		' [fldBatchLocationID]". Rows already in dsDataSet are kept or refreshed by key as in
		' Fill(DataSet).
		Try
			Dim strSql As String                             ' SQL text to execute.
			Dim spParam As SqlClient.SqlParameter            ' Individual parameter.
			Dim lstrSqlWhere As New List(Of String)  ' WHERE expressions.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

			' Append the WHERE expressions if any.
			For Each spParam In aspParams
				' Make sure the parameter name is properly formatted.
				If Not spParam.ParameterName.StartsWith("@") Then
					' Raised before any connection work and rewrapped by the general Catch.
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If

				' Add the parameter to the list.
				lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Add actual WHERE statement to SQL string.
			If lstrSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrSqlWhere.ToArray(), " AND ")

			' Append ORDER BY.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' The Using block disposes the connection even when an exception skips the Close
			' below.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)  ' Allocate a DB connection.

				' Open the connection.
				scConnection.Open()

				' Allocate the command object and associate the command to the open connection.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' Add the parameters to be submitted to the command object.
					scCommand.Parameters.AddRange(aspParams)

					' Allocate the data adapter and begin filling the data set.
					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' Populate the data set, and name the data table.
						daAdapter.Fill(dsDataSet, "BatchLocation")
					End Using  ' daAdapter
				End Using  ' scCommand

				' Close the connection.
				scConnection.Close()

			End Using  ' scConnection

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Sub  ' FillSort([DataSet], [String], [SqlParameter()])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.FillLike([DataSet], [SqlParameter()])
	'= PURPOSE:  This function will open a connection and select existing rows from the given
	'            table, and then return the rows within the given DataSet.
	'------------------------------------------------------------------------------------------
	Friend Overloads Shared Sub FillLike( _
	  ByVal dsDataSet As System.Data.DataSet, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	)

		' LIKE for String values and "=" for everything else, as in GetDataSetLike, loaded
		' into the caller's data set on a new connection. Wildcards must already be in the
		' values.
		Try
			Dim strSql As String                             ' SQL text to execute.
			Dim spParam As SqlClient.SqlParameter            ' Individual parameter.
			Dim lstrSqlWhere As New List(Of String)  ' WHERE expressions.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

			' Append the WHERE expressions if any.
			For Each spParam In aspParams
				' Make sure the parameter name is properly formatted.
				If Not spParam.ParameterName.StartsWith("@") Then
					' Raised before any connection work and rewrapped by the general Catch.
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If

				' Add the parameter to the list.
				If TypeOf spParam.Value Is String Then
					' Decided by the runtime type of Value. Nothing and DBNull.Value go to the
					' "=" branch.
					lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Add actual WHERE statement to SQL string.
			If lstrSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrSqlWhere.ToArray(), " AND ")

			' The Using block disposes the connection even when an exception skips the Close
			' below.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)  ' Allocate a DB connection.

				' Open the connection.
				scConnection.Open()

				' Allocate the command object and associate the command to the open connection.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' Add the parameters to be submitted to the command object.
					scCommand.Parameters.AddRange(aspParams)

					' Allocate the data adapter and begin filling the data set.
					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' Populate the data set, and name the data table.
						daAdapter.Fill(dsDataSet, "BatchLocation")
					End Using  ' daAdapter
				End Using  ' scCommand

				' Close the connection.
				scConnection.Close()

			End Using  ' scConnection

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Sub  ' FillLike([DataSet], [SqlParameter()])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.FillLikeSort([DataSet], [String], [SqlParameter()])
	'= PURPOSE:  This function will open a connection and select existing rows from the given
	'            table, and then return the rows within the given DataSet.
	'------------------------------------------------------------------------------------------
	Friend Overloads Shared Sub FillLikeSort( _
	  ByVal dsDataSet As System.Data.DataSet, _
	  ByVal strOrderBy As String, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	)

		' LIKE filter as in FillLike, then ORDER BY strOrderBy, appended after the WHERE
		' clause.
		Try
			Dim strSql As String                             ' SQL text to execute.
			Dim spParam As SqlClient.SqlParameter            ' Individual parameter.
			Dim lstrSqlWhere As New List(Of String)  ' WHERE expressions.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

			' Append the WHERE expressions if any.
			For Each spParam In aspParams
				' Make sure the parameter name is properly formatted.
				If Not spParam.ParameterName.StartsWith("@") Then
					' Raised before any connection work and rewrapped by the general Catch.
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If

				' Add the parameter to the list.
				If TypeOf spParam.Value Is String Then
					' A String value without wildcards behaves like "=" under LIKE, apart from
					' trailing-space and collation rules applied by the server.
					lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Add actual WHERE statement to SQL string.
			If lstrSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrSqlWhere.ToArray(), " AND ")

			' Append ORDER BY.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' The Using block disposes the connection even when an exception skips the Close
			' below.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)  ' Allocate a DB connection.

				' Open the connection.
				scConnection.Open()

				' Allocate the command object and associate the command to the open connection.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' Add the parameters to be submitted to the command object.
					scCommand.Parameters.AddRange(aspParams)

					' Allocate the data adapter and begin filling the data set.
					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' Populate the data set, and name the data table.
						daAdapter.Fill(dsDataSet, "BatchLocation")
					End Using  ' daAdapter
				End Using  ' scCommand

				' Close the connection.
				scConnection.Close()

			End Using  ' scConnection

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Sub  ' FillLikeSort([DataSet], [String], [SqlParameter()])

	'==========================================================================================
	'= FUNCTION: clsDbBatchLocation.Fill([DataSet], [Int64])
	'= PURPOSE:  This function will open a connection and select existing rows from the given
	'            table, and then return the rows within the given DataSet.
	'------------------------------------------------------------------------------------------
	Friend Overloads Shared Sub Fill( _
	  ByVal dsDataSet As System.Data.DataSet, _
	  ByVal lngfldBatchLocationID As Int64 _
	)

		' Loads the row for one key into dsDataSet on a new connection. A missing key adds
		' nothing and raises no error. If the table has a primary key, an already loaded row
		' with the same key is refreshed rather than added twice.
		Try
			Dim strSql As String  ' SQL text to execute.

			' Prepare SQL statement to be executed.
			strSql = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID"

			' The Using block disposes the connection even when an exception skips the Close
			' below.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)  ' Allocate a DB connection.

				' Open the connection.
				scConnection.Open()

				' Allocate the command object and associate the command to the open connection.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					' Thirty seconds. The key is bound through AddWithValue as BigInt, so the
					' SQL text never varies with the value.
					scCommand.CommandTimeout = 30

					' Add the parameters to be submitted to the command object.
					scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

					' Allocate the data adapter and begin filling the data set.
					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' Populate the data set, and name the data table.
						daAdapter.Fill(dsDataSet, "BatchLocation")
					End Using  ' daAdapter
				End Using  ' scCommand

				' Close the connection.
				scConnection.Close()

			End Using  ' scConnection

		Catch tae As ThreadAbortException
			' Ignore.
			Throw

		Catch ex As Exception  ' Trap all other exceptions.
			' If an exception is thrown, rethrow it after adding some text to the message.  Use ApplicationException
			' because the user-developer is considered the author of the exception.
			Throw New ApplicationException( _
			  "clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)

		End Try

	End Sub  ' Fill([DataSet], [Int64])

#End Region

End Class

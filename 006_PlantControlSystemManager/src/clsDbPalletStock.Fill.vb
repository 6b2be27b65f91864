Partial Friend NotInheritable Class clsDbPalletStock
#Region " Public Methods "

	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock" where the named parameters match the associated values.
	''' </summary>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="strOrderBy">An SQL ORDER BY clause.</param>
	''' <param name="aspParams">An array of SqlParameter objects which specify field-value criteria. If the value is a string, a LIKE comparison is used.</param>
	''' <remarks>
	''' </remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter())
		' Builds one SELECT over the fixed column list on a new connection, filters by the given
		' criteria using LIKE for string values and "=" otherwise, and sorts by strOrderBy.
		Try
			Dim strSQL As String
			' Holds one condition per parameter, in the order given. Each parameter name may
			' appear only once, because the same name twice declares the same SQL variable twice
			' and the query fails.
			Dim aWhere As New List(Of String)

			' Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock]"

			'Load the WHERE clauses
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The column name is taken from the parameter name by trimming "@", so each name
				' must be the column name with a leading "@". For example,
				' "@fldPalletStockBatchNo" filters [fldPalletStockBatchNo]. This throw sits inside
				' the Try, so callers receive it wrapped in the outer ApplicationException, with
				' this one as the inner exception.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only a String value switches to LIKE. Numbers, dates, booleans, Nothing and
				' DBNull.Value all use "=". The caller puts any % or _ wildcards in the value
				' itself, so "AB%" matches every value starting with AB, and a string with no
				' wildcard behaves as an exact comparison.
				If TypeOf spParam.Value Is String Then
					' Trim removes "@" from both ends of the name, so the bracketed column name
					' never starts or ends with "@".
					aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			' With no parameters the ParamArray is an empty array, no WHERE is added and every row
			' of the table is returned.
			If aWhere.Count > 0 Then
				' All criteria must hold together. Two parameters give, for example, "WHERE
				' [fldPalletStockState] = @fldPalletStockState AND [fldPalletStockBatchNo] LIKE
				' @fldPalletStockBatchNo".
				strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			' strOrderBy is appended as given; an empty one leaves the rows unsorted.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Open a connection with the Database
			Using scDatabaseConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' Opened here and closed by the Using block, also when Fill throws, so no
				' connection stays open after the call.
				scDatabaseConnection.Open()
				'Create a command which will return the specified records
				Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scDatabaseConnection)
					' Thirty seconds; a longer query fails with a timeout that reaches the caller
					' wrapped in ApplicationException.
					sqlcDataCommand.CommandTimeout = 30
					' The caller's own SqlParameter objects are attached to this command, not
					' copied. A SqlParameter can belong to only one SqlParameterCollection at a
					' time, so passing one still held by another command raises an
					' ArgumentException, which arrives wrapped by the catch below.
					sqlcDataCommand.Parameters.AddRange(aspParams)

					'Initialise and fill the DataAdapter
					Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
						' If the dataset already holds a "PalletStock" table, the rows are added
						' to it. Without a primary key on that table, repeated calls append
						' duplicate rows; with one, rows of the same key are refreshed in place.
						sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
					End Using
				End Using
				scDatabaseConnection.Close()
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown as it is so it is not turned into an
			' ApplicationException; the runtime raises it again at the end of any catch in any
			' case.
			Throw
		Catch Exp As Exception
			' The message prefix reads "clsDbPalletStock.Fill" in every overload, whichever method
			' failed. The original exception, such as a SqlException from a timeout or an unknown
			' column name, is kept as the inner exception.
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub
	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock" using the passed primary key.
	''' </summary>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="lngfldPalletStockID">BigInt to search for.</param>
	''' <param name="dtfldPalletStockDateTime">DateTime to search for.</param>
	''' <remarks>
	''' </remarks>


	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	Byval lngfldPalletStockID As Long, _
	Byval dtfldPalletStockDateTime As Date)
		' Looks up rows by the pair of ID and date-time on a new connection. Both values must
		' match, and finding no row is a normal result that leaves the table unchanged rather than
		' raising an error.
		Try
			Dim strSQL As String

			'Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

			'Open a connection with the Database
			Using scDatabaseConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scDatabaseConnection.Open()
				'Create a command which will return the specified records
				Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scDatabaseConnection)
					sqlcDataCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the .NET type, Long as BigInt and Date
					' as DateTime, so changing the argument types changes the parameter types
					' sent.
					sqlcDataCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
					' The date-time comparison is exact, so the Date must carry the stored time of
					' day and not only the calendar date.
					sqlcDataCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

					'Initialise and fill the DataAdapter
					Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
						sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
					End Using
				End Using
				scDatabaseConnection.Close()
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock" using the passed primary key.
	''' </summary>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="strOrderBy">An SQL ORDER BY clause.</param>
	''' <param name="lngfldPalletStockID">BigInt to search for.</param>
	''' <param name="dtfldPalletStockDateTime">DateTime to search for.</param>
	''' <remarks>
	''' </remarks>


	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	Byval strOrderBy As String, Byval lngfldPalletStockID As Long, _
	Byval dtfldPalletStockDateTime As Date)
		' The same key lookup as Fill, with strOrderBy placed after the WHERE clause; it must be a
		' valid ORDER BY list.
		Try
			Dim strSQL As String

			'Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime" & _
			" ORDER BY " & OrderByTerm(strOrderBy)

			'Open a connection with the Database
			Using scDatabaseConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scDatabaseConnection.Open()
				'Create a command which will return the specified records
				Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scDatabaseConnection)
					sqlcDataCommand.CommandTimeout = 30
					sqlcDataCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
					sqlcDataCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

					'Initialise and fill the DataAdapter
					Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
						sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
					End Using
				End Using
				scDatabaseConnection.Close()
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub


	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock".
	''' </summary>
	''' <param name="scConnection">Specifies the SqlConnection object to use.</param>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <remarks>
	''' Uses a specified SqlConnection object.
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
		' Uses the caller's connection and neither opens nor closes it here. If it is closed, Fill
		' opens it and closes it again afterwards; if it is open, it is left open. Returns every
		' row in the order the server chooses.
		Try
			Dim strSQL As String

			'Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock]"

			'Create a command which will return the specified records
			Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlcDataCommand.CommandTimeout = 30
				'Initialise and fill the DataAdapter
				Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
					sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock".
	''' </summary>
	''' <param name="scConnection">Specifies the SqlConnection object to use.</param>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="strOrderBy">An SQL ORDER BY clause.</param>
	''' <remarks>
	''' Uses a specified SqlConnection object.
	''' </remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, Byval strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
		' Every row on the caller's connection, sorted by strOrderBy, with the connection left in
		' the state it was passed in.
		Try
			Dim strSQL As String

			'Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock]" & _
			" ORDER BY " & OrderByTerm(strOrderBy)

			'Create a command which will return the specified records
			Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlcDataCommand.CommandTimeout = 30
				'Initialise and fill the DataAdapter
				Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
					sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock" where the named parameters match the associated values.
	''' </summary>
	''' <param name="scConnection">Specifies the SqlConnection object to use.</param>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="aspParams">An array of SqlParameter objects which specify field-value criteria.</param>
	''' <remarks>
	''' Uses a specified SqlConnection object.
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())
		' Runs on the caller's connection, and every criterion uses "=" even for string values, so
		' % and _ in a string are compared as literal characters.
		Try
			Dim strSQL As String
			Dim aWhere As New List(Of String)

			' Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock]"

			'Load the WHERE clauses
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column name comes from the parameter name without its "@", as in the LIKE
				' overloads, but no LIKE is ever produced here.
				aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam
			If aWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			'Create a command which will return the specified records
			Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlcDataCommand.CommandTimeout = 30
				' These are the caller's parameter objects, so one still attached to another
				' command is rejected here.
				sqlcDataCommand.Parameters.AddRange(aspParams)

				'Initialise and fill the DataAdapter
				Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
					sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub
	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock" where the named parameters match the associated values.
	''' </summary>
	''' <param name="scConnection">Specifies the SqlConnection object to use.</param>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="strOrderBy">An SQL ORDER BY clause.</param>
	''' <param name="aspParams">An array of SqlParameter objects which specify field-value criteria.</param>
	''' <remarks>
	''' Uses a specified SqlConnection object.
	''' </remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, Byval strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())
		' Equality criteria on the caller's connection, with strOrderBy appended after any WHERE
		' clause.
		Try
			Dim strSQL As String
			Dim aWhere As New List(Of String)

			' Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock]"

			'Load the WHERE clauses
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam
			If aWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Create a command which will return the specified records
			Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlcDataCommand.CommandTimeout = 30
				sqlcDataCommand.Parameters.AddRange(aspParams)

				'Initialise and fill the DataAdapter
				Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
					sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock" where the named parameters match the associated values.
	''' </summary>
	''' <param name="scConnection">Specifies the SqlConnection object to use.</param>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="aspParams">An array of SqlParameter objects which specify field-value criteria. If the value is a string, a LIKE comparison is used.</param>
	''' <remarks>
	''' Uses a specified SqlConnection object.
	''' </remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())
		' Runs on the caller's connection with LIKE for String values and "=" for the rest.
		' Nothing is sorted, so row order is whatever the server returns.
		Try
			Dim strSQL As String
			Dim aWhere As New List(Of String)

			' Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock]"

			'Load the WHERE clauses
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			If aWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			'Create a command which will return the specified records
			Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlcDataCommand.CommandTimeout = 30
				sqlcDataCommand.Parameters.AddRange(aspParams)

				'Initialise and fill the DataAdapter
				Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
					sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock" where the named parameters match the associated values.
	''' </summary>
	''' <param name="scConnection">Specifies the SqlConnection object to use.</param>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="strOrderBy">An SQL ORDER BY clause.</param>
	''' <param name="aspParams">An array of SqlParameter objects which specify field-value criteria. If the value is a string, a LIKE comparison is used.</param>
	''' <remarks>
	''' Uses a specified SqlConnection object.
	''' </remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())
		' Runs on the caller's connection with LIKE for String values and "=" for the rest, sorted
		' by strOrderBy.
		Try
			Dim strSQL As String
			Dim aWhere As New List(Of String)

			' Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock]"

			'Load the WHERE clauses
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			If aWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Create a command which will return the specified records
			Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlcDataCommand.CommandTimeout = 30
				sqlcDataCommand.Parameters.AddRange(aspParams)

				'Initialise and fill the DataAdapter
				Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
					sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub


	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock" using the passed primary key.
	''' </summary>
	''' <param name="scConnection">Specifies the SqlConnection object to use.</param>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="lngfldPalletStockID">BigInt to search for.</param>
	''' <param name="dtfldPalletStockDateTime">DateTime to search for.</param>
	''' <remarks>
	''' Uses a specified SqlConnection object.
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, Byval scConnection As SqlClient.SqlConnection, _
	Byval lngfldPalletStockID As Long, _
	Byval dtfldPalletStockDateTime As Date)

		' Key lookup on the caller's connection. Both the ID and the exact date-time must match.
		Try
			Dim strSQL As String

			'Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

			'Create a command which will return the specified records
			Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlcDataCommand.CommandTimeout = 30
				sqlcDataCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
				sqlcDataCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

				'Initialise and fill the DataAdapter
				Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
					sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock" using the passed primary key.
	''' </summary>
	''' <param name="scConnection">Specifies the SqlConnection object to use.</param>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="strOrderBy">An SQL ORDER BY clause.</param>
	''' <param name="lngfldPalletStockID">BigInt to search for.</param>
	''' <param name="dtfldPalletStockDateTime">DateTime to search for.</param>
	''' <remarks>
	''' Uses a specified SqlConnection object.
	''' </remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, Byval strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
	Byval lngfldPalletStockID As Long, _
	Byval dtfldPalletStockDateTime As Date)

		' Key lookup on the caller's connection, sorted by strOrderBy. It normally returns at most
		' the rows sharing that ID and date-time.
		Try
			Dim strSQL As String

			'Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime" & _
			" ORDER BY " & OrderByTerm(strOrderBy)

			'Create a command which will return the specified records
			Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlcDataCommand.CommandTimeout = 30
				sqlcDataCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
				sqlcDataCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

				'Initialise and fill the DataAdapter
				Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
					sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock".
	''' </summary>
	''' <param name="scConnection">Specifies the SqlConnection object to use.</param>
	''' <param name="stTransaction">Enrols the DataAdapter into a specific transaction handled by the caller.</param>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <remarks>
	''' Uses a specified SqlConnection object.
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		' Runs inside the caller's transaction, which must belong to scConnection. Rows the
		' transaction has changed but not committed are read as the transaction sees them.
		Try
			Dim strSQL As String

			'Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock]"

			'Create a command which will return the specified records
			Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				sqlcDataCommand.CommandTimeout = 30
				'Initialise and fill the DataAdapter
				Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
					sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock".
	''' </summary>
	''' <param name="scConnection">Specifies the SqlConnection object to use.</param>
	''' <param name="stTransaction">Enrols the DataAdapter into a specific transaction handled by the caller.</param>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="strOrderBy">An SQL ORDER BY clause.</param>
	''' <remarks>
	''' Uses a specified SqlConnection object.
	''' </remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, Byval strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		' Every row within the caller's transaction, sorted by strOrderBy.
		Try
			Dim strSQL As String

			'Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock]" & _
			" ORDER BY " & OrderByTerm(strOrderBy)

			'Create a command which will return the specified records
			Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				sqlcDataCommand.CommandTimeout = 30
				'Initialise and fill the DataAdapter
				Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
					sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock" where the named parameters match the associated values.
	''' </summary>
	''' <param name="scConnection">Specifies the SqlConnection object to use.</param>
	''' <param name="stTransaction">Enrols the DataAdapter into a specific transaction handled by the caller.</param>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="aspParams">An array of SqlParameter objects which specify field-value criteria.</param>
	''' <remarks>
	''' Uses a specified SqlConnection object.
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())
		' Equality criteria within the caller's transaction. String values are compared with "=",
		' not LIKE.
		Try
			Dim strSQL As String
			Dim aWhere As New List(Of String)

			' Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock]"

			'Load the WHERE clauses
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam
			If aWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			'Create a command which will return the specified records
			Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				sqlcDataCommand.CommandTimeout = 30
				' The same parameter objects supplied by the caller are attached here, one
				' condition per name.
				sqlcDataCommand.Parameters.AddRange(aspParams)

				'Initialise and fill the DataAdapter
				Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
					sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub
	''' <summary>
	''' Retrieves a dataset of records as a database query from the "PalletStock" where the named parameters match the associated values.
	''' </summary>
	''' <param name="scConnection">Specifies the SqlConnection object to use.</param>
	''' <param name="stTransaction">Enrols the DataAdapter into a specific transaction handled by the caller.</param>
	''' <param name="dsDataSet">The DataSet object to load.</param>
	''' <param name="strOrderBy">An SQL ORDER BY clause.</param>
	''' <param name="aspParams">An array of SqlParameter objects which specify field-value criteria.</param>
	''' <remarks>
	''' Uses a specified SqlConnection object.
	''' </remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, Byval strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter())
		' Equality criteria within the caller's transaction, sorted by strOrderBy after any WHERE
		' clause.
		Try
			Dim strSQL As String
			Dim aWhere As New List(Of String)

			' Load the SQL statement
			strSQL = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], " & _
			"[fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], " & _
			"[fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] " & _
			"FROM [PalletStock]"

			'Load the WHERE clauses
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam
			If aWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			' Appended after the WHERE clause because SQL requires ORDER BY to come last.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Create a command which will return the specified records
			Using sqlcDataCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				sqlcDataCommand.CommandTimeout = 30
				sqlcDataCommand.Parameters.AddRange(aspParams)

				'Initialise and fill the DataAdapter
				Using sqldaSqlDataAdapter As New SqlClient.SqlDataAdapter(sqlcDataCommand)
					sqldaSqlDataAdapter.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub


#End Region 'Public Methods

End Class

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevelDetails

#Region " Data Component Code "

#Region " Get Functions "

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets data from the table "SecurityLevelDetails" and returns it in a clsRalbetoDsSecurityLevelDetails.
	'''	The data returned is ordered by the SQL "ORDER BY" clause passed in.
	''' </summary>
	''' <param name="strOrderBy">
	'''	The SQL to insert into the ORDER BY clause.
	''' </param>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="intSecurityLevelID">
	'''	Gets the value for field SecurityLevelID
	''' </param>
	''' <param name="strSecurityLevelForm">
	'''	Gets the value for field SecurityLevelForm
	''' </param>
	''' <param name="strSecurityLevelFieldsEnabled">
	'''	Gets the value for field SecurityLevelFieldsEnabled
	''' </param>
	''' <returns>
	'''	A clsRalbetoDsSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal intSecurityLevelID As System.Int32, _
		ByVal strSecurityLevelForm As System.String, _
		ByVal strSecurityLevelFieldsEnabled As System.String _
	) As clsRalbetoDsSecurityLevelDetails

		Try
			Dim strSQL As String
			' Because the criteria use fixed names, this method cannot match a NULL column.
			' SafeOrderBy runs while the string is built, so an invalid sort is rejected before
			' any command is created.
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] " _
			 & "WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled " _
			 & " ORDER BY " & SafeOrderBy(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)
				' The timeout is 15 seconds. A slower query raises a SqlException, which reaches
				' the caller as an ApplicationException.
				scCommand.CommandTimeout = 15
				' All three criteria must match exactly. If a string argument is Nothing, the
				' parameter value is null rather than DBNull, and the server rejects the query as
				' missing that parameter.
				scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
				scCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
				scCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails 
					' The table name passed here must match the typed table in
					' clsRalbetoDsSecurityLevelDetails so the rows land in it. Under another name,
					' Fill would add a separate untyped table. Fill opens a closed connection and
					' closes it again afterwards, but it leaves an already open connection open.
					sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown as is so it keeps its type, rather than being
			' wrapped like every other error below.
			Throw
		Catch ex As System.Exception
			' The original exception is kept as InnerException, so the SqlException number and
			' stack can still be read from it.
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets data from the table "SecurityLevelDetails" and returns it in a clsRalbetoDsSecurityLevelDetails
	''' </summary>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="intSecurityLevelID">
	'''	Gets the value for field SecurityLevelID
	''' </param>
	''' <param name="strSecurityLevelForm">
	'''	Gets the value for field SecurityLevelForm
	''' </param>
	''' <param name="strSecurityLevelFieldsEnabled">
	'''	Gets the value for field SecurityLevelFieldsEnabled
	''' </param>
	''' <returns>
	'''	A clsRalbetoDsSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetRecord( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal intSecurityLevelID As System.Int32, _
		ByVal strSecurityLevelForm As System.String, _
		ByVal strSecurityLevelFieldsEnabled As System.String _
	) As clsRalbetoDsSecurityLevelDetails

		Try
			Dim strSQL As String
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] " _
			 & "WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
				scCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
				scCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails 
					sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetRecord: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets a record from the table "SecurityLevelDetails" that matches the search criteria and 
	''' returns it in a clsRalbetoDsSecurityLevelDetails.
	''' </summary>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="aspParams">
	'''	Array of SqlParameter(s) to use for retrieval
	''' </param>
	''' <returns>
	'''	A clsRalbetoDsSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetRecord( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
	 ) As clsRalbetoDsSecurityLevelDetails

		Try
			Dim strSQL As String
			Dim lstrWhere As New List(Of String)
			Dim spParam As SqlParameter

			' Get the SQL SELECT clause
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

			' add the WHERE clause and load the WHERE parameters
			For Each spParam In aspParams
				' A name without '@' is refused before any SQL is built, because the trimmed name
				' is used as the column and the full name as the placeholder.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The column name is taken from the parameter name, minus its '@'. For example,
				' "@SecurityLevelForm" becomes "[SecurityLevelForm] = @SecurityLevelForm". The
				' name must therefore match a column exactly, and only its leading '@' is checked.
				' Two parameters with the same name give a duplicate-name error from the server.
				lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With no parameters, no WHERE clause is added and every row of the table is returned.
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				' A SqlParameter can belong to only one parameter collection. Passing the same
				' parameter objects to a second call is rejected, and the error arrives wrapped as
				' an ApplicationException.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails 
					sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetRecord: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets a record from the table "SecurityLevelDetails" that makes a SQL LIKE comparison.
	''' </summary>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="aspParams">
	'''	Array of SqlParameter(s) to use for retrieval
	''' </param>
	''' <returns>
	'''	A clsRalbetoDsSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetRecordLike( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
	 ) As clsRalbetoDsSecurityLevelDetails

		Try
			Dim strSQL As String
			Dim lstrWhere As New List(Of String)
			Dim spParam As SqlParameter

			' Get the SQL SELECT clause
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

			' add the WHERE clause and load the WHERE parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Only a String value is compared with LIKE, so the caller supplies the wildcards,
				' e.g. "Frm%". Any other value, including DBNull, uses "=". Under the default
				' ANSI_NULLS setting, "= NULL" never matches, so a DBNull criterion returns no
				' rows.
				If TypeOf spParam.Value Is String Then
					lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsSecurityLevelDetails 
					sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
					Return dsDataSet

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetRecord: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets a record from the table "SecurityLevelDetails" and returns it in a clsRalbetoDrSecurityLevelDetails
	''' </summary>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="stTransaction">
	'''	The transaction to use when retrieving the data
	''' </param>
	''' <returns>
	'''	A clsRalbetoDrSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction _
	) As clsRalbetoDbSecurityLevelDetails.clsRalbetoDrSecurityLevelDetails

		' This is declared outside the Try so that Nothing can be returned after the Using blocks
		' when no row was found.
		Dim drDataRow As clsRalbetoDbSecurityLevelDetails.clsRalbetoDrSecurityLevelDetails = Nothing

		Try
			Dim strSQL As String
			' There is no WHERE and no ORDER BY here, so the row returned is whichever one the
			' server sends first, and which one that is is not fixed.
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

			' If the connection has a pending local transaction, the command must be given that
			' transaction or execution fails. Nothing is accepted only when no transaction is
			' open.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dtDataTable As New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails
						sdaDataAdapter.Fill(dtDataTable)
						' Only the first matching row is kept and the rest are dropped. With no
						' rows, drDataRow stays Nothing.
						If dtDataTable.Rows.Count > 0 Then
							drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDbSecurityLevelDetails.clsRalbetoDrSecurityLevelDetails)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataRow: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
		' Callers must test for Nothing, because an empty result is returned as Nothing rather
		' than raised as an error.
		Return drDataRow
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets a record from the table "SecurityLevelDetails" that matches the search criteria and 
	'''	returns it in a clsRalbetoDrSecurityLevelDetails.
	''' </summary>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="stTransaction">
	'''	The transaction to use when retrieving the data
	''' </param>
	''' <param name="aspParams">
	'''	Array of SqlParameter(s) to use for retrieval
	''' </param>
	''' <returns>
	'''	A clsRalbetoDrSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
		ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
	 ) As clsRalbetoDbSecurityLevelDetails.clsRalbetoDrSecurityLevelDetails

		Dim drDataRow As clsRalbetoDbSecurityLevelDetails.clsRalbetoDrSecurityLevelDetails = Nothing

		Try
			Dim strSQL As String
			Dim lstrWhere As New List(Of String)
			Dim spParam As SqlParameter

			' Get the SQL SELECT clause
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

			' add the WHERE clause and load the WHERE parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The same column-from-name rule as GetRecord applies, but the command runs inside
				' stTransaction.
				lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dtDataTable As New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails
						sdaDataAdapter.Fill(dtDataTable)
						If dtDataTable.Rows.Count > 0 Then
							drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDbSecurityLevelDetails.clsRalbetoDrSecurityLevelDetails)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataRow: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
		Return drDataRow
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets a record from the table "SecurityLevelDetails" that makes a SQL LIKE comparison 
	'''	and returns it in a clsRalbetoDrSecurityLevelDetails.
	''' </summary>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="stTransaction">
	'''	The transaction to use when retrieving the data
	''' </param>
	''' <param name="aspParams">
	'''	Array of SqlParameter(s) to use for retrieval
	''' </param>
	''' <returns>
	'''	A clsRalbetoDrSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataRowLike( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
		ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
	 ) As clsRalbetoDbSecurityLevelDetails.clsRalbetoDrSecurityLevelDetails

		Dim drDataRow As clsRalbetoDbSecurityLevelDetails.clsRalbetoDrSecurityLevelDetails = Nothing

		Try
			Dim strSQL As String
			Dim lstrWhere As New List(Of String)
			Dim spParam As SqlParameter

			' Get the SQL SELECT clause
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

			' add the WHERE clause and load the WHERE parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' A String value gets LIKE and anything else gets "="; only the first matching row
				' is returned.
				If TypeOf spParam.Value Is String Then
					lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dtDataTable As New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails
						sdaDataAdapter.Fill(dtDataTable)
						If dtDataTable.Rows.Count > 0 Then
							drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDbSecurityLevelDetails.clsRalbetoDrSecurityLevelDetails)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataRow: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
		Return drDataRow
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets data from the table "SecurityLevelDetails" and returns it in a clsRalbetoDrSecurityLevelDetails
	''' </summary>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="stTransaction">
	'''	The transaction to use when retrieving the data
	''' </param>
	''' <param name="intSecurityLevelID">
	'''	Gets the value for field SecurityLevelID
	''' </param>
	''' <param name="strSecurityLevelForm">
	'''	Gets the value for field SecurityLevelForm
	''' </param>
	''' <param name="strSecurityLevelFieldsEnabled">
	'''	Gets the value for field SecurityLevelFieldsEnabled
	''' </param>
	''' <returns>
	'''	A clsRalbetoDrSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
		ByVal intSecurityLevelID As System.Int32, _
		ByVal strSecurityLevelForm As System.String, _
		ByVal strSecurityLevelFieldsEnabled As System.String _
	) As clsRalbetoDbSecurityLevelDetails.clsRalbetoDrSecurityLevelDetails

		Dim drDataRow As clsRalbetoDbSecurityLevelDetails.clsRalbetoDrSecurityLevelDetails = Nothing

		Try
			Dim strSQL As String
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] " _
			 & "WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

			' The command is given stTransaction, so the same pending-transaction rule applies.
			' Passing Nothing works only when no transaction is open on the connection.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
				scCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
				scCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dtDataTable As New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails
						sdaDataAdapter.Fill(dtDataTable)
						' With several matches, the first row the server returns is kept. With
						' none, the result is Nothing.
						If dtDataTable.Rows.Count > 0 Then
							drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDbSecurityLevelDetails.clsRalbetoDrSecurityLevelDetails)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataRow: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
		Return drDataRow
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets data from the table "SecurityLevelDetails" and returns it in a clsRalbetoDtSecurityLevelDetails
	''' </summary>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="stTransaction">
	'''	The transaction to use when retrieving the data
	''' </param>
	''' <returns>
	'''	A clsRalbetoDtSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataTable( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction _
	) As clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails

		Try
			Dim strSQL As String
			' There is no WHERE clause, so every row of the table is read into the typed table.
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dtDataTable As New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails 
					sdaDataAdapter.Fill(dtDataTable)
					Return dtDataTable

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets data from the table "SecurityLevelDetails" and returns it in a clsRalbetoDtSecurityLevelDetails.
	''' The data returned is ordered by the SQL "ORDER BY" clause passed in.
	''' </summary>
	''' <param name="strOrderBy">
	'''	The SQL to insert into the ORDER BY clause.
	''' </param>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="stTransaction">
	'''	The transaction to use when retrieving the data
	''' </param>
	''' <returns>
	'''	A clsRalbetoDtSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction _
	) As clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails

		Try
			Dim strSQL As String
			' The sort text is validated before the query string is finished, so a rejected clause
			' never reaches the server.
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] ORDER BY " & SafeOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dtDataTable As New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails 
					sdaDataAdapter.Fill(dtDataTable)
					Return dtDataTable

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets data from the table "SecurityLevelDetails" and returns it in a clsRalbetoDtSecurityLevelDetails.
	''' </summary>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="stTransaction">
	'''	The transaction to use when retrieving the data
	''' </param>
	''' <param name="aspParams">
	'''	Array of SqlParameter(s) to use for retrieval
	''' </param>
	''' <returns>
	'''	A clsRalbetoDtSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataTable( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
		ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
	 ) As clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails

		Try
			Dim strSQL As String
			Dim lstrWhere As New List(Of String)
			Dim spParam As SqlParameter

			' Get the SQL SELECT clause
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

			' add the WHERE clause and load the WHERE parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dtDataTable As New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails 
					sdaDataAdapter.Fill(dtDataTable)
					Return dtDataTable

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets data from the table "SecurityLevelDetails" and returns it in a clsRalbetoDtSecurityLevelDetails.
	''' The data returned is ordered by the SQL "ORDER BY" clause passed in.
	''' </summary>
	''' <param name="strOrderBy">
	'''	The SQL to insert into the ORDER BY clause.
	''' </param>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="stTransaction">
	'''	The transaction to use when retrieving the data
	''' </param>
	''' <param name="aspParams">
	'''	Array of SqlParameter(s) to use for retrieval
	''' </param>
	''' <returns>
	'''	A clsRalbetoDtSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
		ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
	 ) As clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails

		Try
			Dim strSQL As String
			Dim lstrWhere As New List(Of String)
			Dim spParam As SqlParameter

			' Get the SQL SELECT clause
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

			' add the WHERE clause and load the WHERE parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			' ORDER BY must follow the WHERE clause, so it is appended only after the criteria
			' have been joined.
			strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dtDataTable As New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails 
					sdaDataAdapter.Fill(dtDataTable)
					Return dtDataTable

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets data from the table "SecurityLevelDetails" and returns it in a clsRalbetoDtSecurityLevelDetails.
	''' </summary>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="stTransaction">
	'''	The transaction to use when retrieving the data
	''' </param>
	''' <param name="aspParams">
	'''	Array of SqlParameter(s) to use for retrieval
	''' </param>
	''' <returns>
	'''	A clsRalbetoDtSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLike( _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
		ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
	 ) As clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails

		Try
			Dim strSQL As String
			Dim lstrWhere As New List(Of String)
			Dim spParam As SqlParameter

			' Get the SQL SELECT clause
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

			' add the WHERE clause and load the WHERE parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' String values are compared with LIKE using caller-supplied wildcards. DBNull and
				' other types use "=", which never matches NULL under the default settings.
				If TypeOf spParam.Value Is String Then
					lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dtDataTable As New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails 
					sdaDataAdapter.Fill(dtDataTable)
					Return dtDataTable

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function


	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Gets data from the table "SecurityLevelDetails" and returns it in a clsRalbetoDtSecurityLevelDetails.
	''' </summary>
	''' <param name="scConnection">
	'''	The connection to use when retrieving the data
	''' </param>
	''' <param name="stTransaction">
	'''	The transaction to use when retrieving the data
	''' </param>
	''' <param name="aspParams">
	'''	Array of SqlParameter(s) to use for retrieval
	''' </param>
	''' <returns>
	'''	A clsRalbetoDtSecurityLevelDetails filled with the data retrieved
	''' </returns>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLikeSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
		ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
	 ) As clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails

		Try
			Dim strSQL As String
			Dim lstrWhere As New List(Of String)
			Dim spParam As SqlParameter

			' Get the SQL SELECT clause
			strSQL = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails]"

			' add the WHERE clause and load the WHERE parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			' The sort is appended after the LIKE and "=" criteria and is validated by SafeOrderBy
			' first.
			strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Dim dtDataTable As New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails 
					sdaDataAdapter.Fill(dtDataTable)
					Return dtDataTable

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataTable: " _
			 & "Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	'''	Checks that an ORDER BY clause only lists columns, each optionally followed by ASC or DESC.
	''' </summary>
	''' -------------------------------------------------------------------------------------------
	Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
		' The ORDER BY text is pasted into the SQL, so this pattern is its only check. Only names
		' made of letters, digits, underscores, dots and square brackets pass, each optionally
		' followed by ASC or DESC, separated by commas. For example, "SecurityLevelForm,
		' [SecurityLevelID] DESC" and "1" pass, but parentheses, quotes, semicolons or any extra
		' word fail. Nothing and an empty string also fail. The ArgumentException is raised inside
		' each caller's Try, so it reaches the caller wrapped in an ApplicationException.
		If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
			Throw New System.ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
		End If
		' The text is returned unchanged, so brackets and case are kept exactly as the caller
		' wrote them.
		Return strOrderBy
	End Function

#End Region

#End Region

End Class

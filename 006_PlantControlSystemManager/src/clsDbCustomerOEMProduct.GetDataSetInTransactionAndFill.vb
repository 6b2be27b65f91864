' Reads rows of the CustomerOEMProduct table into typed clsDsCustomerOEMProduct datasets, or into
' a caller's DataSet. Every method selects the same eleven columns and loads them into a table
' named "CustomerOEMProduct". The Get* functions run on the caller's connection and transaction
' and return a new dataset on each call. The Fill* subs open their own connection from
' Connection.PcsConnectionString and add rows to the dataset the caller passes in. The
' parameter-array overloads build a WHERE clause from the parameter names, and any failure other
' than a thread abort is rethrown as an ApplicationException that keeps the original as its inner
' exception.
Partial Friend NotInheritable Class clsDbCustomerOEMProduct

#Region " Retrieval functions "

#Region "Get returning dataset typed"
	' **********************************************************************
	''' <summary>
	''' Retrieves a CustomerOEMProduct dataset
	''' </summary>
	''' <param name="aspParams">A list of parameters to query against</param>
	''' <returns>clsDsCustomerOEMProduct</returns>
	''' <remarks>
	''' This method assumes the parameter names are of the column name
	'''  and is using AND for each paramter and LIKE for strings if using like the % needs to be added
	'''  to the value of the parameter
	''' </remarks>
	' **********************************************************************
	Friend Shared Function GetDataSetLike( _
					ByVal scConnection As SqlClient.SqlConnection, _
					ByVal stTransaction As SqlClient.SqlTransaction, _
					ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
				As clsDsCustomerOEMProduct

		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		' Holds one condition per parameter. The conditions are joined with AND below, so a row
		' must match every parameter to be returned.
		Dim strWhereItems As New Generic.List(Of String)
		Try

			' This column list is repeated in every method of the class. A column added or renamed
			' here must be changed in all of them to keep the typed dataset's columns in step.
			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]"
			' Each parameter's name does two jobs: the name without '@' is the column it filters,
			' and the full name is the placeholder bound to its value.
			For Each spParam In aspParams
				' A name without '@' is rejected before any SQL is sent. Without this check the
				' text after Trim would not be a placeholder that matches the parameter.
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only String values use LIKE, so the caller controls the wildcards. For example,
				' @fldCustomerOEMID = 5 (Int64) and @fldProductCode = "AB%" give " WHERE
				' [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] LIKE
				' @fldProductCode". A string with no '%' or '_' behaves like an equality test.
				If (TypeOf (spParam.Value) Is String) Then
					' Trim("@"c) strips '@' from both ends, so "@fldProductCode" becomes
					' "[fldProductCode]". The stripped name must be an actual column of
					' CustomerOEMProduct, or the server rejects the query.
					strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' Non-string values, including Nothing and DBNull, fall through to "=". Under
					' default ANSI NULL handling, a DBNull value compared with "=" matches no
					' rows.
					strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' When no parameters are passed, the WHERE clause is left out and every row of the
			' table is returned.
			If (strWhereItems.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhereItems.ToArray, " AND ")
			End If

			' The command is tied to the caller's connection and transaction. SqlClient requires
			' this transaction when the connection has a pending local transaction, so a
			' mismatched transaction makes execution fail.
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' The timeout is in seconds. A query that runs longer fails and reaches the caller
				' as the wrapped exception.
				cmdToExecute.CommandTimeout = 30
				' The caller's SqlParameter objects are attached to this command's collection. A
				' parameter that already belongs to another SqlParameterCollection makes AddRange
				' throw.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					' Build the record, and fill the dataset
					GetDataSetLike = New clsDsCustomerOEMProduct
					' If scConnection is closed, Fill opens it and closes it again. If it is open,
					' Fill leaves it open. When nothing matches, the result is an empty typed
					' dataset, not Nothing.
					daAdapter.Fill(GetDataSetLike, "CustomerOEMProduct")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrows a thread abort unchanged, so it is not wrapped in the ApplicationException
			' below.
			Throw
		Catch ex As Exception
			' Validation failures, SQL errors and timeouts all become one ApplicationException.
			' The original exception is kept as InnerException for diagnosis.
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try

	End Function


	' **********************************************************************
	''' <summary>
	''' Retrieves a CustomerOEMProduct dataset
	''' </summary>
	''' <param name="strOrderBy">Sort order</param>
	''' <param name="aspParams">A list of parameters to sort against</param>
	''' <returns>clsDsCustomerOEMProduct</returns>
	''' <remarks>
	''' This method assumes the parameter names are the column names
	'''  and is using AND for each paramter and LIKE for strings if using like the % needs to be added
	'''  to the value of the parameter
	''' </remarks>
	' **********************************************************************
	Friend Shared Function GetDataSetLikeSort( _
					ByVal strOrderBy As String, _
					ByVal scConnection As SqlClient.SqlConnection, _
					ByVal stTransaction As SqlClient.SqlTransaction, _
					ByVal ParamArray aspParams() As SqlClient.SqlParameter _
				) _
				As clsDsCustomerOEMProduct

		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim strWhereItems As New Generic.List(Of String)
		' Builds the same SELECT and WHERE text as GetDataSetLike, with the same '@' check and the
		' same LIKE-for-strings rule. It then appends an ORDER BY clause.
		Try

			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]"
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A String value gives a LIKE test and any other value gives "=". The caller
				' supplies the wildcards in the value.
				If (TypeOf (spParam.Value) Is String) Then
					strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' ORDER BY is always appended after this point, even when there is no WHERE clause.
			' The resulting text stays in the valid SELECT … WHERE … ORDER BY order.
			If (strWhereItems.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhereItems.ToArray, " AND ")
			End If
			' strOrderBy is put into the SQL text exactly as given, after the WHERE clause. It
			' must be a valid ORDER BY list such as "[fldProductCode] DESC".
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			' The command text now ends with " ORDER BY " plus the OrderByTerm result for
			' strOrderBy, so the sort happens on the server before Fill reads the rows.
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' Parameters are bound only after the SQL text is complete. Their names must match
				' the placeholders that the loop above put in the text.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					' Build the record, and fill the dataset
					GetDataSetLikeSort = New clsDsCustomerOEMProduct
					' The filled table keeps the server's row order. A DataView or Select that
					' needs another order must sort again.
					daAdapter.Fill(GetDataSetLikeSort, "CustomerOEMProduct")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try

	End Function

#End Region


#Region "GetDataSet returning dataset typed"
	' **********************************************************************
	''' <summary>
	''' Retrieves a CustomerOEMProduct dataset
	''' </summary>
	''' <param name="scConnection">A configured SQL Connection Object</param>
	''' <param name="strfldProductCode">Key field member</param>
	''' <returns>clsDsCustomerOEMProduct</returns>
	''' <remarks></remarks>
	' **********************************************************************
	Friend Shared Function GetDataSet( _
					ByVal scConnection As SqlClient.SqlConnection, _
					ByVal stTransaction As SqlClient.SqlTransaction, _
					ByVal lngfldCustomerOEMID As Int64, _
					ByVal strfldProductCode As String _
				) _
				As clsDsCustomerOEMProduct

		Dim strSQL As String
		Try

			' Looks up rows by both fldCustomerOEMID and fldProductCode using equality, so '%' in
			' strfldProductCode is matched literally. The table or dataset constraints decide
			' whether more than one row can come back.
			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]" & _
				" WHERE [fldCustomerOEMID] = @fldCustomerOEMID" & _
					" AND [fldProductCode] = @fldProductCode"
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' AddWithValue infers the SQL type from the .NET value: Int64 gives bigint and
				' String gives nvarchar.
				cmdToExecute.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
				' If strfldProductCode is Nothing, the parameter value is treated as not supplied.
				' The server then reports a missing parameter, which surfaces as the wrapped
				' ApplicationException.
				cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					' Build the record, and fill the dataset
					GetDataSet = New clsDsCustomerOEMProduct
					' An unmatched key gives an empty typed dataset. Callers must check the row
					' count rather than test for Nothing.
					daAdapter.Fill(GetDataSet, "CustomerOEMProduct")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try

	End Function

#End Region
#Region "GetRecord returning dataset typed"
	' **********************************************************************
	''' <summary>
	''' Retrieves a CustomerOEMProduct record
	''' </summary>
	''' <param name="scConnection">A configured SQL Connection Object</param>
	''' <param name="strfldProductCode">Key field member</param>
	''' <returns>clsDsCustomerOEMProduct</returns>
	''' <remarks></remarks>
	' **********************************************************************
	Friend Shared Function GetRecord( _
					ByVal scConnection As SqlClient.SqlConnection, _
					ByVal stTransaction As SqlClient.SqlTransaction, _
					ByVal lngfldCustomerOEMID As Int64, _
					ByVal strfldProductCode As String _
				) _
				As clsDsCustomerOEMProduct

		Dim strSQL As String
		Try

			' Runs the same key query as GetDataSet on the caller's connection and transaction.
			' Only the method name in the error text differs.
			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]" & _
				" WHERE [fldCustomerOEMID] = @fldCustomerOEMID" & _
					" AND [fldProductCode] = @fldProductCode"
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
				' Same binding as GetDataSet: a bigint value from the Int64 key and an nvarchar
				' value from the product code.
				cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					' Build the record, and fill the dataset
					GetRecord = New clsDsCustomerOEMProduct
					' As in GetDataSet, Fill opens and closes a closed connection itself and
					' leaves an open one open.
					daAdapter.Fill(GetRecord, "CustomerOEMProduct")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetRecord: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region "GetRecord with creteria"
	' **********************************************************************
	''' <summary>
	''' Retrieves a CustomerOEMProduct record
	''' </summary>
	''' <param name="aspParams">A list of parameters to query against</param>
	''' <returns>clsDsCustomerOEMProduct</returns>
	''' <remarks>
	''' This method assumes the parameter names are of the column name
	'''  and is using AND for each paramter and LIKE for strings if using like the % needs to be added
	'''  to the value of the parameter
	''' </remarks>
	' **********************************************************************
	Friend Shared Function GetRecord( _
					ByVal scConnection As SqlClient.SqlConnection, _
					ByVal stTransaction As SqlClient.SqlTransaction, _
					ByVal ParamArray aspParams() As SqlClient.SqlParameter _
				) _
				As clsDsCustomerOEMProduct

		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim strWhereItems As New Generic.List(Of String)
		Try
			' This overload matches by equality only. It differs from GetRecordLike in that string
			' values are not treated as LIKE patterns.
			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]"
			' Each parameter name minus its '@' selects the column, so names must follow the "@" +
			' column pattern.
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Every value is compared with "=", strings included. For example, @fldProductCode
				' = "AB%" matches only a product code that is literally "AB%".
				strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' With an empty parameter array there is no WHERE clause, and the result holds every
			' row of the table.
			If (strWhereItems.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhereItems.ToArray, " AND ")
			End If
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' The parameters are attached to this command, and the same rule applies as in
				' GetDataSetLike about parameters already held by another collection.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					' Build the record, and fill the dataset
					GetRecord = New clsDsCustomerOEMProduct
					' The result is a new typed dataset that can hold any number of rows. Nothing
					' here limits it to a single record.
					daAdapter.Fill(GetRecord, "CustomerOEMProduct")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetRecord: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try
	End Function


	' **********************************************************************
	''' <summary>
	''' Retrieves a CustomerOEMProduct record
	''' </summary>
	''' <param name="aspParams">A list of parameters to query against</param>
	''' <returns>clsDsCustomerOEMProduct</returns>
	''' <remarks>
	''' This method assumes the parameter names are of the column name
	'''  and is using AND for each paramter and LIKE for strings if using like the % needs to be added
	'''  to the value of the parameter
	''' </remarks>
	' **********************************************************************
	Friend Shared Function GetRecordLike( _
					ByVal scConnection As SqlClient.SqlConnection, _
					ByVal stTransaction As SqlClient.SqlTransaction, _
					ByVal ParamArray aspParams() As SqlClient.SqlParameter _
				) _
				As clsDsCustomerOEMProduct

		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim strWhereItems As New Generic.List(Of String)
		Try
			' Produces the same query and result as GetDataSetLike for the same parameters, on the
			' caller's connection and transaction.
			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]"
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Values typed as String use LIKE, with caller-supplied wildcards. All other
				' values use "=".
				If (TypeOf (spParam.Value) Is String) Then
					strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' No parameters means no WHERE clause and the whole table.
			If (strWhereItems.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhereItems.ToArray, " AND ")
			End If
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' The parameter names must equal the placeholders written into the WHERE text
				' above, because that is how the values are bound.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					' Build the record, and fill the dataset
					GetRecordLike = New clsDsCustomerOEMProduct
					' An empty result is an empty typed dataset, not Nothing.
					daAdapter.Fill(GetRecordLike, "CustomerOEMProduct")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.GetRecord: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try
	End Function


#End Region
#End Region


#Region " Deprecated Single table Fill dataset functions (DO NOT USE) "

	' **********************************************************************
	''' <summary>
	''' Fill a list of records
	''' </summary>
	''' <param name="dsDataSet">The data set to fill</param>
	''' <remarks></remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		Dim strSQL As String
		Try
			' Unfiltered and unsorted: every row of CustomerOEMProduct is read.
			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]"
			' Opens a new connection of its own, so this read runs outside any transaction the
			' caller holds.
			Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						' Adds rows to the caller's dataset. The "CustomerOEMProduct" table is
						' created if the dataset lacks it. If that table has a primary key, rows
						' with matching keys are refreshed rather than duplicated. Otherwise,
						' repeated calls add duplicate rows.
						daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
					End Using
				End Using
				' Closes the connection explicitly. The surrounding Using would also dispose it if
				' Fill threw first.
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort passes through unwrapped. Every other failure, including a failed
			' Open, becomes the ApplicationException below.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try
	End Sub


	' **********************************************************************
	''' <summary>
	''' Fill a list of records using the specified sort
	''' </summary>
	''' <param name="dsDataSet">The data set to fill</param>
	''' <param name="strOrderBy">The sort order</param>
	''' <remarks></remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

		Dim strSQL As String
		Try
			' strOrderBy goes into the SQL text unchanged. It must be a valid ORDER BY list, and
			' an empty value leaves the rows unsorted.
			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]" & _
				" ORDER BY " & OrderByTerm(strOrderBy)
			' Uses a private connection, like Fill, so it works without a connection or
			' transaction from the caller.
			Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						' The sorted rows are added to whatever the caller's table already holds.
						' Order across calls is kept only if the table was empty beforehand.
						daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The message names Fill, so the stack trace in InnerException is the way to tell
			' which overload failed.
			Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try
	End Sub

	' **********************************************************************
	''' <summary>
	''' Fill a list of records using the parameter list provided
	''' </summary>
	''' <param name="dsDataSet">The data set to fill</param>
	''' <param name="aspParams">An array of SQL parameters to search for data by</param>
	''' <remarks></remarks>
	' **********************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim strWhereItems As New Generic.List(Of String)
		Try
			' A private-connection version of the parameter-array GetRecord: every condition is an
			' equality test, joined with AND.
			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]"
			For Each spParam In aspParams
				' The '@' check runs before the connection is opened, so a badly named parameter
				' never reaches the server.
				If (Not (spParam.ParameterName.StartsWith("@"))) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values are compared with "=", so wildcard characters are matched
				' literally. FillLike is the overload that treats them as patterns.
				strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' An empty parameter array leaves out WHERE and loads the whole table.
			If (strWhereItems.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhereItems.ToArray, " AND ")
			End If
			Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					' The parameters are bound to this command on the new connection and must
					' match the placeholders built above.
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						' Rows are added to the caller's "CustomerOEMProduct" table under the same
						' append-or-refresh rule as the unfiltered Fill.
						daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try
	End Sub

	' **********************************************************************
	''' <summary>
	''' Fill a list of records using the parameter list provided and the specified sort
	''' </summary>
	''' <param name="dsDataSet">The data set to fill</param>
	''' <param name="strOrderBy">The sort order</param>
	''' <param name="aspParams">An array of SQL parameters to search for data by</param>
	''' <remarks></remarks>
	' **********************************************************************
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim strWhereItems As New Generic.List(Of String)
		Try
			' Combines the equality filter of the parameter-array Fill with an ORDER BY on a
			' private connection.
			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]"
			For Each spParam In aspParams
				If (Not (spParam.ParameterName.StartsWith("@"))) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Every parameter yields "[column] = @column", whatever the value's type.
				strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If (strWhereItems.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhereItems.ToArray, " AND ")
			End If
			' ORDER BY is placed after any WHERE clause, giving valid clause order with or without
			' filters.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					' Parameters are bound after the full text is built. An ORDER BY that refers
					' to a parameter name would use these same values.
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						' The server-side order applies only to the rows fetched by this call.
						' Rows already in the table keep their positions.
						daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try
	End Sub

	' **********************************************************************
	''' <summary>
	''' Fill a list of records using the parameter list provided
	''' </summary>
	''' <param name="dsDataSet">The data set to fill</param>
	''' <param name="aspParams">An array of SQL parameters to search for data by</param>
	''' <remarks></remarks>
	' **********************************************************************
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim strWhereItems As New Generic.List(Of String)
		Try
			' A private-connection version of GetDataSetLike that fills the caller's dataset
			' instead of returning a new one.
			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]"
			For Each spParam In aspParams
				If (Not (spParam.ParameterName.StartsWith("@"))) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values become LIKE patterns. For example,
				' @fldCustomerOEMProductLabel1Name = "%box" matches names ending in "box", and the
				' other types use "=".
				If (TypeOf (spParam.Value) Is String) Then
					strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' With no parameters, every row is loaded.
			If (strWhereItems.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhereItems.ToArray, " AND ")
			End If
			Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					' The caller's parameter objects are attached here, under the same
					' single-collection rule as in GetDataSetLike.
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						' Rows are added to the caller's table. A primary key on that table
						' decides whether repeats are refreshed or duplicated.
						daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try
	End Sub

	' **********************************************************************
	''' <summary>
	''' Fill a list of records using the parameter list provided and the specified sort
	''' </summary>
	''' <param name="dsDataSet">The data set to fill</param>
	''' <param name="strOrderBy">The sort order</param>
	''' <param name="aspParams">An array of SQL parameters to search for data by</param>
	''' <remarks></remarks>
	' **********************************************************************
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim strWhereItems As New Generic.List(Of String)
		Try
			' Same filtering as FillLike, followed by an ORDER BY built from strOrderBy.
			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]"
			For Each spParam In aspParams
				If (Not (spParam.ParameterName.StartsWith("@"))) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values use LIKE and the caller supplies the wildcards. Everything else
				' uses "=".
				If (TypeOf (spParam.Value) Is String) Then
					strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' WHERE is added only when conditions exist, and ORDER BY follows unconditionally, so
			' the text stays valid either way.
			If (strWhereItems.Count > 0) Then
				strSQL &= " WHERE " & Join(strWhereItems.ToArray, " AND ")
			End If
			' strOrderBy is used as given.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					' The parameter names must match the placeholders in the built WHERE text for
					' the values to bind.
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						' The sorted rows are added after any rows the caller's table already
						' held.
						daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try
	End Sub


	' **********************************************************************
	''' <summary>
	''' Fill a list of records
	''' </summary>
	''' <param name="dsDataSet">The data set to fill</param>
	''' <param name="lngfldCustomerOEMID">Key field member</param>
	''' <param name="strfldProductCode">Key field member</param>
	''' <remarks></remarks>
	Friend Shared Sub Fill( _
					ByVal dsDataSet As DataSet, _
					ByVal lngfldCustomerOEMID As Int64, _
					ByVal strfldProductCode As String _
				)

		Dim strSQL As String
		Try
			' The same key query as GetDataSet and GetRecord, but on a private connection and into
			' the caller's dataset.
			strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], " & _
				"[fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], " & _
				"[fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] " & _
				"FROM [CustomerOEMProduct]" & _
				" WHERE [fldCustomerOEMID] = @fldCustomerOEMID" & _
					" AND [fldProductCode] = @fldProductCode"
			Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					' AddWithValue types the key from the Int64 argument as bigint.
					cmdToExecute.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
					' A Nothing product code is treated as a missing parameter and makes the query
					' fail. Use a real string to match on the key.
					cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						' No match leaves the caller's table unchanged, apart from being created
						' if absent. Nothing signals "not found", so callers must inspect the
						' rows.
						daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Every failure other than a thread abort, including connection errors from Open, is
			' reported as an ApplicationException that keeps the original inside.
			Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
		End Try
	End Sub


#End Region

End Class

Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsDsSubOperation

Partial Friend NotInheritable Class clsDbSubOperation
	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Gets a list records for the database table "SubOperation" using a SQL statement.
	''' </summary>
	''' <param name="strOrderBy">SQL Order By clause</param>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="stTransaction">SQL transaction</param>
	''' <param name="aspParams">List of SQL parameters</param>
	''' <returns>List of records</returns>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
		  ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		  ByVal ParamArray aspParams() As SqlParameter) As clsDsSubOperation
		' Filters by exact match on each parameter's column, joined with AND, then sorts by
		' strOrderBy. Runs on the caller's connection and transaction.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter

			If True Then	' to limit scope of the several variables
				Dim listParamNames As New List(Of String)

				strSql = _
				  "SELECT [fldSubOperationID], " & _
				  "[fldSubOperationDate], " & _
				  "[fldSubOperationWeight], " & _
				  "[fldOperatorCode], " & _
				  "[fldProductTypeID], " & _
				  "[fldSubOperationTransactionID], " & _
				  "[fldSubOperationKillNumber], " & _
				  "[fldSubOperationProductEAN], " & _
				  "[fldSubOperationProcessed], " & _
				  "[fldSubOperationCount], " & _
				  "[fldSubOperationExported], " & _
				  "[fldSubOperationProductCode], " & _
				  "[SubOperationMachineName] " & _
				  "FROM [SubOperation]"

				For Each spParam In aspParams
					' This check runs inside the Try, so its ApplicationException reaches the
					' caller wrapped in the ApplicationException below, as InnerException and with
					' its text appended.
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					' The parameter name without its '@' becomes the column name, so each name
					' must be "@" followed by an exact column of SubOperation. For example,
					' "@fldOperatorCode" gives "[fldOperatorCode] = @fldOperatorCode". Trim strips
					' every '@' from both ends, so "@@fldOperatorCode" gives the same column.
					listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					 spParam.ParameterName)
				Next
				' With no parameters there is no WHERE clause and every row of the table is
				' returned. Otherwise every condition must hold at once, so OR and range filters
				' cannot be expressed here.
				If (listParamNames.Count > 0) Then
					strSql &= " WHERE " & Join(listParamNames.ToArray(), " AND ")
				End If

				' strOrderBy is appended as SQL text, not as a parameter, so it must be a valid
				' ORDER BY list such as "[fldSubOperationDate] DESC". That error comes back as
				' an ApplicationException.
				strSql &= String.Concat(" ORDER BY ", OrderByTerm(strOrderBy))
			End If

			' stTransaction must be the transaction pending on scConnection, or Nothing when there
			' is none. SqlClient refuses to run a command on a connection with a pending local
			' transaction unless that transaction is assigned. The caller owns the connection, so
			' it is never disposed here.
			Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
				' Thirty seconds. A timeout raises a SqlException, which the catch below wraps.
				cmSql.CommandTimeout = 30
				' A SqlParameter can belong to only one parameter collection at a time, and
				' disposing the command does not release it. Callers must therefore pass new
				' parameter objects on each call rather than reuse ones from an earlier call.
				cmSql.Parameters.AddRange(aspParams)
				' If scConnection is closed, Fill opens it for the query and closes it again. An
				' open connection is left open.
				Using daAdapter As New SqlDataAdapter(cmSql)
					Dim dsDataSet As New clsDsSubOperation
					' The rows go into the DataSet table named "SubOperation". Fill creates that
					' table from the result schema if it does not exist yet.
					daAdapter.Fill(dsDataSet, "SubOperation")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Rethrown as is, so an abort reaches the caller as ThreadAbortException and is not
			' wrapped like other errors.
			Throw
		Catch ex As Exception
			' Every other failure comes back as ApplicationException with the original exception
			' kept as InnerException. This includes an unknown column taken from a parameter name
			' and a bad ORDER BY.
			Throw New ApplicationException( _
			"clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Gets a list records for the database table "SubOperation" using the "Like" operator to filter data and a
	''' SQL statement to return the records.
	''' </summary>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="stTransaction">SQL transaction</param>
	''' <param name="aspParams">List of SQL parameters</param>
	''' <returns>List of records</returns>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
	  ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSubOperation
		' Like GetDataSetSort, but String values use LIKE. There is no ORDER BY, so the server
		' does not guarantee any row order.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter

			If True Then	' to limit scope of the several variables
				Dim listParamNames As New List(Of String)

				strSql = _
				  "SELECT [fldSubOperationID], " & _
				  "[fldSubOperationDate], " & _
				  "[fldSubOperationWeight], " & _
				  "[fldOperatorCode], " & _
				  "[fldProductTypeID], " & _
				  "[fldSubOperationTransactionID], " & _
				  "[fldSubOperationKillNumber], " & _
				  "[fldSubOperationProductEAN], " & _
				  "[fldSubOperationProcessed], " & _
				  "[fldSubOperationCount], " & _
				  "[fldSubOperationExported], " & _
				  "[fldSubOperationProductCode], " & _
				  "[SubOperationMachineName] " & _
				  "FROM [SubOperation]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					' Only a value whose runtime type is String is compared with LIKE. No
					' wildcards are added here, so the caller puts any % or _ into the value
					' itself. Numbers, dates, booleans and DBNull.Value take the "=" branch.
					If TypeOf spParam.Value Is String Then
						listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						 spParam.ParameterName)
					Else
						listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						 spParam.ParameterName)
					End If
				Next
				If (listParamNames.Count > 0) Then
					strSql &= " WHERE " & Join(listParamNames.ToArray(), " AND ")
				End If

			End If

			Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
				cmSql.CommandTimeout = 30
				cmSql.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmSql)
					Dim dsDataSet As New clsDsSubOperation
					daAdapter.Fill(dsDataSet, "SubOperation")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Gets a list records for the database table "SubOperation" using the "Like" operator to filter data and a
	''' SQL statement to return the records.
	''' </summary>
	''' <param name="strOrderBy">SQL Order By clause</param>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="stTransaction">SQL transaction</param>
	''' <param name="aspParams">List of SQL parameters</param>
	''' <returns>List of records</returns>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
		  ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		  ByVal ParamArray aspParams() As SqlParameter) As clsDsSubOperation
		' Combines the LIKE rule of GetDataSetLike with the ORDER BY of GetDataSetSort.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter

			If True Then	' to limit scope of the several variables
				Dim listParamNames As New List(Of String)

				strSql = _
				  "SELECT [fldSubOperationID], " & _
				  "[fldSubOperationDate], " & _
				  "[fldSubOperationWeight], " & _
				  "[fldOperatorCode], " & _
				  "[fldProductTypeID], " & _
				  "[fldSubOperationTransactionID], " & _
				  "[fldSubOperationKillNumber], " & _
				  "[fldSubOperationProductEAN], " & _
				  "[fldSubOperationProcessed], " & _
				  "[fldSubOperationCount], " & _
				  "[fldSubOperationExported], " & _
				  "[fldSubOperationProductCode], " & _
				  "[SubOperationMachineName] " & _
				  "FROM [SubOperation]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					If TypeOf spParam.Value Is String Then
						listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						 spParam.ParameterName)
					Else
						listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						 spParam.ParameterName)
					End If
				Next
				If (listParamNames.Count > 0) Then
					strSql &= " WHERE " & Join(listParamNames.ToArray(), " AND ")
				End If

				strSql &= String.Concat(" ORDER BY ", OrderByTerm(strOrderBy))
			End If

			Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
				cmSql.CommandTimeout = 30
				cmSql.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmSql)
					Dim dsDataSet As New clsDsSubOperation
					daAdapter.Fill(dsDataSet, "SubOperation")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Gets a specific record from the database table "SubOperation".
	''' </summary>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="stTransaction">SQL transaction</param>
	''' <returns>Table containing the record retrieved.  If no record is found with the
	''' specified value, the function still returns a valid table, but it contains no records.
	''' </returns>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	  ByVal lngfldSubOperationID As Long) As clsDsSubOperation
		' Same query and result as GetRecord(scConnection, stTransaction, Long). Only the method
		' name in the error text differs. An ID with no matching row yields an empty table.
		Try
			Dim strSql As String

			strSql = _
			  "SELECT [fldSubOperationID], " & _
			  "[fldSubOperationDate], " & _
			  "[fldSubOperationWeight], " & _
			  "[fldOperatorCode], " & _
			  "[fldProductTypeID], " & _
			  "[fldSubOperationTransactionID], " & _
			  "[fldSubOperationKillNumber], " & _
			  "[fldSubOperationProductEAN], " & _
			  "[fldSubOperationProcessed], " & _
			  "[fldSubOperationCount], " & _
			  "[fldSubOperationExported], " & _
			  "[fldSubOperationProductCode], " & _
				"[SubOperationMachineName] " & _
			  "FROM [SubOperation] " & _
			  "WHERE [fldSubOperationID] = @fldSubOperationID"

			Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
				cmSql.CommandTimeout = 30
				' AddWithValue infers bigint from the Long, so an ID of 42 is sent as a bigint 42.
				cmSql.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)
				Using daAdapter As New SqlDataAdapter(cmSql)
					Dim dsDataSet As New clsDsSubOperation
					daAdapter.Fill(dsDataSet, "SubOperation")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Gets a specific record from the database table "SubOperation".
	''' </summary>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="stTransaction">SQL transaction</param>
	''' <returns>Table containing the record retrieved.  If no record is found with the
	''' specified value, the function still returns a valid table, but it contains no records.
	''' </returns>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	  ByVal lngfldSubOperationID As Long) As clsDsSubOperation
		Try
			Dim strSql As String

			strSql = _
			  "SELECT [fldSubOperationID], " & _
			  "[fldSubOperationDate], " & _
			  "[fldSubOperationWeight], " & _
			  "[fldOperatorCode], " & _
			  "[fldProductTypeID], " & _
			  "[fldSubOperationTransactionID], " & _
			  "[fldSubOperationKillNumber], " & _
			  "[fldSubOperationProductEAN], " & _
			  "[fldSubOperationProcessed], " & _
			  "[fldSubOperationCount], " & _
			  "[fldSubOperationExported], " & _
			  "[fldSubOperationProductCode], " & _
				"[SubOperationMachineName] " & _
			  "FROM [SubOperation] " & _
			  "WHERE [fldSubOperationID] = @fldSubOperationID"

			Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
				cmSql.CommandTimeout = 30
				cmSql.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)
				Using daAdapter As New SqlDataAdapter(cmSql)
					Dim dsDataSet As New clsDsSubOperation
					daAdapter.Fill(dsDataSet, "SubOperation")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSubOperation.GetRecord: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Gets a specific record from the database table "SubOperation" using the AND logical operator.
	''' </summary>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="stTransaction">SQL transaction</param>
	''' <param name="aspParams">List of SQL parameters</param>
	''' <returns>Table containing the record retrieved.  If no record is found with the
	''' specified value, the function still returns a valid table, but it contains no records.
	''' </returns>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
	  ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSubOperation
		' Although the name suggests one record, every row matching all the filters is returned,
		' and that may be several.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter

			If True Then	' to limit scope of the several variables
				Dim listParamNames As New List(Of String)

				strSql = _
				  "SELECT [fldSubOperationID], " & _
					"[fldSubOperationDate], " & _
					"[fldSubOperationWeight], " & _
					"[fldOperatorCode], " & _
					"[fldProductTypeID], " & _
					"[fldSubOperationTransactionID], " & _
					"[fldSubOperationKillNumber], " & _
					"[fldSubOperationProductEAN], " & _
					"[fldSubOperationProcessed], " & _
					"[fldSubOperationCount], " & _
					"[fldSubOperationExported], " & _
					"[fldSubOperationProductCode], " & _
					"[SubOperationMachineName] " & _
				  "FROM [SubOperation]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					 spParam.ParameterName)
				Next
				If (listParamNames.Count > 0) Then
					strSql &= " WHERE " & Join(listParamNames.ToArray(), " AND ")
				End If

			End If

			Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
				cmSql.CommandTimeout = 30
				cmSql.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmSql)
					Dim dsDataSet As New clsDsSubOperation
					daAdapter.Fill(dsDataSet, "SubOperation")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSubOperation.GetRecord: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Gets a specific record from the database table "SubOperation" using the "Like" operator to filter data and
	''' the AND logical operator.
	''' </summary>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="stTransaction">SQL transaction</param>
	''' <param name="aspParams">List of SQL parameters</param>
	''' <returns>Table containing the record retrieved.  If no record is found with the
	''' specified value, the function still returns a valid table, but it contains no records.
	''' </returns>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
	  ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSubOperation
		' Returns every row matching all filters, with String values compared by LIKE. Without
		' ORDER BY the row order is not guaranteed.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter

			If True Then	' to limit scope of the several variables
				Dim listParamNames As New List(Of String)

				strSql = _
				  "SELECT [fldSubOperationID], " & _
					"[fldSubOperationDate], " & _
					"[fldSubOperationWeight], " & _
					"[fldOperatorCode], " & _
					"[fldProductTypeID], " & _
					"[fldSubOperationTransactionID], " & _
					"[fldSubOperationKillNumber], " & _
					"[fldSubOperationProductEAN], " & _
					"[fldSubOperationProcessed], " & _
					"[fldSubOperationCount], " & _
					"[fldSubOperationExported], " & _
					"[fldSubOperationProductCode], " & _
					"[SubOperationMachineName] " & _
				  "FROM [SubOperation]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					If TypeOf spParam.Value Is String Then
						listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						 spParam.ParameterName)
					Else
						listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						 spParam.ParameterName)
					End If
				Next
				If (listParamNames.Count > 0) Then
					strSql &= " WHERE " & Join(listParamNames.ToArray(), " AND ")
				End If

			End If

			Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
				cmSql.CommandTimeout = 30
				cmSql.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmSql)
					Dim dsDataSet As New clsDsSubOperation
					daAdapter.Fill(dsDataSet, "SubOperation")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSubOperation.GetRecord: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Fills an existing DataSet with the records from the database table "SubOperation".
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		' Reads the whole table. It opens its own connection from Connection.PcsConnectionString,
		' so the query runs outside any caller transaction. Use the overloads taking scConnection
		' and stTransaction to read inside one.
		Try
			Dim strSql As String
			strSql = _
			  "SELECT [fldSubOperationID], " & _
				"[fldSubOperationDate], " & _
				"[fldSubOperationWeight], " & _
				"[fldOperatorCode], " & _
				"[fldProductTypeID], " & _
				"[fldSubOperationTransactionID], " & _
				"[fldSubOperationKillNumber], " & _
				"[fldSubOperationProductEAN], " & _
				"[fldSubOperationProcessed], " & _
				"[fldSubOperationCount], " & _
				"[fldSubOperationExported], " & _
				"[fldSubOperationProductCode], " & _
				"[SubOperationMachineName] " & _
			  "FROM [SubOperation]"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmSql As New SqlCommand(strSql, scConnection)
					cmSql.CommandTimeout = 30
					Using daAdapter As New SqlDataAdapter(cmSql)
						' Rows are added to whatever dsDataSet already holds in "SubOperation".
						' Calling twice duplicates them, unless that table has a primary key, in
						' which case rows with the same key are refreshed.
						daAdapter.Fill(dsDataSet, "SubOperation")
					End Using
				End Using
				' Explicit close; leaving the Using block would close the connection anyway.
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Sub

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Fills an existing DataSet with the records from the database table "SubOperation".
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="strOrderBy">SQL Order By clause</param>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		' Whole table on a fresh connection, sorted by strOrderBy.
		Try
			Dim strSql As String
			strSql = _
			  "SELECT [fldSubOperationID], " & _
				"[fldSubOperationDate], " & _
				"[fldSubOperationWeight], " & _
				"[fldOperatorCode], " & _
				"[fldProductTypeID], " & _
				"[fldSubOperationTransactionID], " & _
				"[fldSubOperationKillNumber], " & _
				"[fldSubOperationProductEAN], " & _
				"[fldSubOperationProcessed], " & _
				"[fldSubOperationCount], " & _
				"[fldSubOperationExported], " & _
				"[fldSubOperationProductCode], " & _
				"[SubOperationMachineName] " & _
			  "FROM [SubOperation] " & _
				"ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmSql As New SqlCommand(strSql, scConnection)
					cmSql.CommandTimeout = 30
					Using daAdapter As New SqlDataAdapter(cmSql)
						daAdapter.Fill(dsDataSet, "SubOperation")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Sub

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Fills an existing DataSet with the records from the database table "SubOperation". The query uses the AND
	''' logical operator.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="aspParams">List of SQL parameters</param>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' Exact-match filter on a fresh connection, outside any caller transaction. Parameter
		' names follow the same "@" plus column rule as GetDataSetSort, and no parameters means
		' all rows.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter

			If True Then	' To limit the scope of the several variables
				Dim listParamNames As New List(Of String)

				strSql = _
				  "SELECT [fldSubOperationID], " & _
					"[fldSubOperationDate], " & _
					"[fldSubOperationWeight], " & _
					"[fldOperatorCode], " & _
					"[fldProductTypeID], " & _
					"[fldSubOperationTransactionID], " & _
					"[fldSubOperationKillNumber], " & _
					"[fldSubOperationProductEAN], " & _
					"[fldSubOperationProcessed], " & _
					"[fldSubOperationCount], " & _
					"[fldSubOperationExported], " & _
					"[fldSubOperationProductCode], " & _
					"[SubOperationMachineName] " & _
				 "FROM [SubOperation]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException( _
						  "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					 spParam.ParameterName)
				Next
				If (listParamNames.Count > 0) Then
					strSql &= " WHERE " & Join(listParamNames.ToArray(), " AND ")
				End If

			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmSql As New SqlCommand(strSql, scConnection)
					cmSql.CommandTimeout = 30
					cmSql.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmSql)
						daAdapter.Fill(dsDataSet, "SubOperation")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Sub

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Fills an existing DataSet with the records from the database table "SubOperation". The query uses the AND
	''' logical operator.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="strOrderBy">SQL Order By clause</param>
	''' <param name="aspParams">List of SQL parameters</param>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
	  ByVal ParamArray aspParams() As SqlParameter)
		' Exact-match filter plus ORDER BY on a fresh connection. Parameter objects may not have
		' been used in another command.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter

			If True Then	' To limit the scope of the several variables
				Dim listParamNames As New List(Of String)

				strSql = _
				  "SELECT [fldSubOperationID], " & _
					"[fldSubOperationDate], " & _
					"[fldSubOperationWeight], " & _
					"[fldOperatorCode], " & _
					"[fldProductTypeID], " & _
					"[fldSubOperationTransactionID], " & _
					"[fldSubOperationKillNumber], " & _
					"[fldSubOperationProductEAN], " & _
					"[fldSubOperationProcessed], " & _
					"[fldSubOperationCount], " & _
					"[fldSubOperationExported], " & _
					"[fldSubOperationProductCode], " & _
					"[SubOperationMachineName] " & _
				 "FROM [SubOperation]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException( _
						  "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					 spParam.ParameterName)
				Next
				If (listParamNames.Count > 0) Then
					strSql &= " WHERE " & Join(listParamNames.ToArray(), " AND ")
				End If

				' The sort clause goes after the WHERE clause, which SQL requires. An empty
				' strOrderBy leaves the rows unsorted, as in GetDataSetSort.
				strSql &= String.Concat(" ORDER BY ", OrderByTerm(strOrderBy))
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmSql As New SqlCommand(strSql, scConnection)
					cmSql.CommandTimeout = 30
					cmSql.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmSql)
						daAdapter.Fill(dsDataSet, "SubOperation")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Sub

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Fills an existing DataSet with the records from the database table "SubOperation" using the "Like"
	''' operator to filter data and the AND logical operator.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="aspParams">List of SQL parameters</param>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' LIKE filter for String values and "=" for other values, on a fresh connection without a
		' caller transaction. Wildcards come only from the caller's values.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			If True Then	' To limit the scope of the several variables
				Dim listParamNames As New List(Of String)

				strSql = _
				   "SELECT [fldSubOperationID], " & _
					"[fldSubOperationDate], " & _
					"[fldSubOperationWeight], " & _
					"[fldOperatorCode], " & _
					"[fldProductTypeID], " & _
					"[fldSubOperationTransactionID], " & _
					"[fldSubOperationKillNumber], " & _
					"[fldSubOperationProductEAN], " & _
					"[fldSubOperationProcessed], " & _
					"[fldSubOperationCount], " & _
					"[fldSubOperationExported], " & _
					"[fldSubOperationProductCode], " & _
					"[SubOperationMachineName] " & _
				  "FROM [SubOperation]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException( _
						  "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					If TypeOf spParam.Value Is String Then
						listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						 spParam.ParameterName)
					Else
						listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						 spParam.ParameterName)
					End If
				Next
				If (listParamNames.Count > 0) Then
					strSql &= " WHERE " & Join(listParamNames.ToArray(), " AND ")
				End If

			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmSql As New SqlCommand(strSql, scConnection)
					cmSql.CommandTimeout = 30
					cmSql.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmSql)
						daAdapter.Fill(dsDataSet, "SubOperation")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Sub

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Fills an existing DataSet with the records from the database table "SubOperation" using the "Like"
	''' operator to filter data and the AND logical operator.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="strOrderBy">SQL Order By clause</param>
	''' <param name="aspParams">List of SQL parameters</param>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
	  ByVal ParamArray aspParams() As SqlParameter)
		' LIKE filter plus ORDER BY on a fresh connection. Rows are appended to dsDataSet as in
		' Fill.
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			If True Then	' To limit the scope of the several variables
				Dim listParamNames As New List(Of String)

				strSql = _
				  "SELECT [fldSubOperationID], " & _
					"[fldSubOperationDate], " & _
					"[fldSubOperationWeight], " & _
					"[fldOperatorCode], " & _
					"[fldProductTypeID], " & _
					"[fldSubOperationTransactionID], " & _
					"[fldSubOperationKillNumber], " & _
					"[fldSubOperationProductEAN], " & _
					"[fldSubOperationProcessed], " & _
					"[fldSubOperationCount], " & _
					"[fldSubOperationExported], " & _
					"[fldSubOperationProductCode], " & _
					"[SubOperationMachineName] " & _
				  "FROM [SubOperation]"

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException( _
						  "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					If TypeOf spParam.Value Is String Then
						listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						 spParam.ParameterName)
					Else
						listParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						 spParam.ParameterName)
					End If
				Next
				If (listParamNames.Count > 0) Then
					strSql &= " WHERE " & Join(listParamNames.ToArray(), " AND ")
				End If

				strSql &= String.Concat(" ORDER BY ", OrderByTerm(strOrderBy))
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmSql As New SqlCommand(strSql, scConnection)
					cmSql.CommandTimeout = 30
					cmSql.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmSql)
						daAdapter.Fill(dsDataSet, "SubOperation")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Sub

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Fills an existing DataSet with the specified record from the database table "SubOperation".
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldSubOperationID As Long)
		' Adds the row with this ID to dsDataSet using its own connection. If no row matches,
		' dsDataSet is left unchanged apart from the table being created when absent.
		Try
			Dim strSql As String
			strSql = _
			  "SELECT [fldSubOperationID], " & _
				"[fldSubOperationDate], " & _
				"[fldSubOperationWeight], " & _
				"[fldOperatorCode], " & _
				"[fldProductTypeID], " & _
				"[fldSubOperationTransactionID], " & _
				"[fldSubOperationKillNumber], " & _
				"[fldSubOperationProductEAN], " & _
				"[fldSubOperationProcessed], " & _
				"[fldSubOperationCount], " & _
				"[fldSubOperationExported], " & _
				"[fldSubOperationProductCode], " & _
				"[SubOperationMachineName] " & _
			  "FROM [SubOperation] " & _
			  "WHERE [fldSubOperationID] = @fldSubOperationID"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmSql As New SqlCommand(strSql, scConnection)
					cmSql.CommandTimeout = 30
					' Sent as bigint because the argument is a Long.
					cmSql.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)
					Using daAdapter As New SqlDataAdapter(cmSql)
						daAdapter.Fill(dsDataSet, "SubOperation")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
		End Try
	End Sub

End Class

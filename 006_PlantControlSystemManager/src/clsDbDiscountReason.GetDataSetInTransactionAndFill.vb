Option Explicit On
Option Infer Off
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbDiscountReason

#Region "Get Method(s)"

	''' <summary>
	''' Returns every reason, ordered by a validated sort expression, using the caller's connection
	''' and transaction.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsDiscountReason
		Try
			' The sort is checked before any SQL is built or sent. A bad sort expression therefore
			' fails without touching the database and arrives wrapped in ApplicationException.
			strOrderBy = OrderByClause(strOrderBy)
			Dim strSql As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] ORDER BY " & strOrderBy
			' stTransaction must be the transaction open on scConnection, or Nothing when none is
			' pending. Otherwise the command cannot run on that connection.
			Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
				' The timeout is 30 seconds. A slower query raises an error that is wrapped in the
				' catch below.
				sqlCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(sqlCommand)
					' The dataset is created only after the command and adapter exist. On any
					' failure the function throws, so it never returns Nothing.
					GetDataSetSort = New clsDsDiscountReason
					' Rows are loaded into the dataset's "DiscountReason" table. If no row
					' matches, the result is an empty table, not Nothing.
					sdaAdapter.Fill(GetDataSetSort, "DiscountReason")
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			' Every failure except a thread abort reaches the caller as ApplicationException, with
			' the original kept as the inner exception.
			Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Function

	''' <summary>
	''' Returns the reasons whose columns equal every given parameter, one column per parameter
	''' name.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsDiscountReason
		Try
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			Dim sqlParameter As SqlParameter

			strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"

			' Build the WHERE clause by looping through the parameters passed in
			' Append the field name and parameter name to the WHERE clause
			For Each sqlParameter In aspParams
				' This exception is raised inside the Try, so the catch below re-wraps it. The
				' caller sees an ApplicationException whose message carries the method prefix,
				' with this one as its inner exception.
				If Not sqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
				End If
				' The column name comes from the parameter name with the '@' removed. For example,
				' "@fldDiscountResonActive" gives "[fldDiscountResonActive] =
				' @fldDiscountResonActive". Parameter names must therefore match column names
				' exactly.
				aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
			Next
			' If a WHERE clause is required, add the WHERE clause to the select statement
			If aslstWhere.Count > 0 Then
				' With no parameters, no WHERE clause is added and every row in the table is
				' returned. Several parameters are combined with AND.
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				' A SqlParameter can belong to only one command's collection at a time, so each
				' call needs parameter objects that are not attached to another command.
				sqlCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(sqlCommand)
					GetDataSet = New clsDsDiscountReason
					sdaAdapter.Fill(GetDataSet, "DiscountReason")
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Function
	''' <summary>
	''' Same exact-match filter as GetDataSet, with a validated ORDER BY added after the WHERE
	''' clause.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsDiscountReason
		Try
			strOrderBy = OrderByClause(strOrderBy)
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			Dim sqlParameter As SqlParameter

			strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"

			' Build the WHERE clause by looping through the parameters passed in
			' Append the field name and parameter name to the WHERE clause
			For Each sqlParameter In aspParams
				If Not sqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
				End If
				aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
			Next
			' If a WHERE clause is required, add the WHERE clause to the select statement
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			' ORDER BY must follow the WHERE clause, so it is appended only after the filter is
			' complete.
			strSql &= " ORDER BY " & strOrderBy

			Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				sqlCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(sqlCommand)
					GetDataSetSort = New clsDsDiscountReason
					sdaAdapter.Fill(GetDataSetSort, "DiscountReason")
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Function

	''' <summary>
	''' Filters like GetDataSet, but uses LIKE for String values.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsDiscountReason
		Try
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			Dim sqlParameter As SqlParameter

			strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"

			' Build the WHERE clause by looping through the parameters passed in
			' Append the field name and parameter name to the WHERE clause
			For Each sqlParameter In aspParams
				If Not sqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
				End If
				' Only String values are compared with LIKE, so any % or _ wildcards must already
				' be in the value. Any other value, including DBNull or Nothing, is compared with
				' =.
				If TypeOf (sqlParameter.Value) Is String Then
					aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)
				Else
					aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
				End If
			Next
			' If a WHERE clause is required, add the WHERE clause to the select statement
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				sqlCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(sqlCommand)
					GetDataSetLike = New clsDsDiscountReason
					sdaAdapter.Fill(GetDataSetLike, "DiscountReason")
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Function
	''' <summary>
	''' The LIKE filter of GetDataSetLike combined with a validated sort.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsDiscountReason
		Try
			strOrderBy = OrderByClause(strOrderBy)
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			Dim sqlParameter As SqlParameter

			strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"

			' Build the WHERE clause by looping through the parameters passed in
			' Append the field name and parameter name to the WHERE clause
			For Each sqlParameter In aspParams
				If Not sqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
				End If
				If TypeOf (sqlParameter.Value) Is String Then
					aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)
				Else
					aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
				End If
			Next
			' If a WHERE clause is required, add the WHERE clause to the select statement
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			strSql &= " ORDER BY " & strOrderBy

			Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				sqlCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(sqlCommand)
					GetDataSetLikeSort = New clsDsDiscountReason
					sdaAdapter.Fill(GetDataSetLikeSort, "DiscountReason")
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Function

	''' <summary>
	''' Loads the reason with the given number. The result holds an empty table when the number is
	''' not found.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldDiscountResonID As Long) As clsDsDiscountReason
		Try
			Dim strSql As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"
			Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				' AddWithValue infers the parameter type from the Long value, which maps to
				' BigInt.
				sqlCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
				Using sdaAdapter As New SqlDataAdapter(sqlCommand)
					GetDataSet = New clsDsDiscountReason
					sdaAdapter.Fill(GetDataSet, "DiscountReason")
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Function

	''' <summary>
	''' Runs the same query as GetDataSet by number. Only the error message prefix differs.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldDiscountResonID As Long) As clsDsDiscountReason
		Try
			Dim strSql As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"
			Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				sqlCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
				Using sdaAdapter As New SqlDataAdapter(sqlCommand)
					GetRecord = New clsDsDiscountReason
					sdaAdapter.Fill(GetRecord, "DiscountReason")
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.GetRecord: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Function

	''' <summary>
	''' Runs the same exact-match filter as GetDataSet with parameters, using the GetRecord message
	''' prefix.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsDiscountReason
		Try
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			Dim sqlParameter As SqlParameter

			strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"

			' Build the WHERE clause by looping through the parameters passed in
			' Append the field name and parameter name to the WHERE clause
			For Each sqlParameter In aspParams
				If Not sqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
				End If
				aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
			Next
			' If a WHERE clause is required, add the WHERE clause to the select statement
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				sqlCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(sqlCommand)
					GetRecord = New clsDsDiscountReason
					sdaAdapter.Fill(GetRecord, "DiscountReason")
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.GetRecord: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Function
	
	''' <summary>
	''' Runs the same LIKE filter as GetDataSetLike, using the GetRecord message prefix.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsDiscountReason
		Try
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			Dim sqlParameter As SqlParameter

			strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"

			' Build the WHERE clause by looping through the parameters passed in
			' Append the field name and parameter name to the WHERE clause
			For Each sqlParameter In aspParams
				If Not sqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
				End If
				If TypeOf (sqlParameter.Value) Is String Then
					aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)
				Else
					aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
				End If
			Next
			' If a WHERE clause is required, add the WHERE clause to the select statement
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			Using sqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				sqlCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(sqlCommand)
					GetRecordLike = New clsDsDiscountReason
					sdaAdapter.Fill(GetRecordLike, "DiscountReason")
				End Using
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.GetRecord: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Function

#End Region

#Region "Fill Method(s)"

	''' <summary>
	''' Fills the caller's dataset with all reasons over a new connection. No caller transaction
	''' takes part.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Try
			Dim strSql As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
			' The connection belongs to this method alone and is disposed at End Using, even when
			' the fill throws.
			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlCommand(strSql, sqlConnection)
					sqlCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(sqlCommand)
						' Rows are added to whatever the "DiscountReason" table already holds.
						' When that table has a primary key, rows with matching keys are updated
						' in place instead of duplicated.
						sdaAdapter.Fill(dsDataSet, "DiscountReason")
					End Using
				End Using
				' Dispose at End Using also closes the connection, and that path covers a failed
				' fill as well.
				sqlConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Sub
	''' <summary>
	''' Fills the caller's dataset with all reasons, in validated sort order, over a new connection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try
			strOrderBy = OrderByClause(strOrderBy)
			Dim strSql As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] ORDER BY " & strOrderBy
			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlCommand(strSql, sqlConnection)
					sqlCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(sqlCommand)
						sdaAdapter.Fill(dsDataSet, "DiscountReason")
					End Using
				End Using
				sqlConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the caller's dataset using the exact-match filter built from the parameter names.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			Dim sqlParameter As SqlParameter

			strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"

			' Build the WHERE clause by looping through the parameters passed in
			' Append the field name and parameter name to the WHERE clause
			For Each sqlParameter In aspParams
				If Not sqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
				End If
				aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
			Next
			' If a WHERE clause is required, add the WHERE clause to the select statement
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlCommand(strSql, sqlConnection)
					sqlCommand.CommandTimeout = 30
					sqlCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(sqlCommand)
						sdaAdapter.Fill(dsDataSet, "DiscountReason")
					End Using
				End Using
				sqlConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Sub
	''' <summary>
	''' Fills the caller's dataset using the exact-match filter and a validated sort.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try
			strOrderBy = OrderByClause(strOrderBy)
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			Dim sqlParameter As SqlParameter

			strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"

			' Build the WHERE clause by looping through the parameters passed in
			' Append the field name and parameter name to the WHERE clause
			For Each sqlParameter In aspParams
				If Not sqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
				End If
				aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
			Next
			' If a WHERE clause is required, add the WHERE clause to the select statement
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			strSql &= " ORDER BY " & strOrderBy

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlCommand(strSql, sqlConnection)
					sqlCommand.CommandTimeout = 30
					sqlCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(sqlCommand)
						sdaAdapter.Fill(dsDataSet, "DiscountReason")
					End Using
				End Using
				sqlConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Sub
	''' <summary>
	''' Fills the caller's dataset using LIKE for String values and = for all other values.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			Dim sqlParameter As SqlParameter

			strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"

			' Build the WHERE clause by looping through the parameters passed in
			' Append the field name and parameter name to the WHERE clause
			For Each sqlParameter In aspParams
				If Not sqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
				End If
				If TypeOf (sqlParameter.Value) Is String Then
					aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)
				Else
					aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
				End If
			Next
			' If a WHERE clause is required, add the WHERE clause to the select statement
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlCommand(strSql, sqlConnection)
					sqlCommand.CommandTimeout = 30
					sqlCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(sqlCommand)
						sdaAdapter.Fill(dsDataSet, "DiscountReason")
					End Using
				End Using
				sqlConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Sub
	''' <summary>
	''' Fills the caller's dataset using the LIKE filter and a validated sort.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try
			strOrderBy = OrderByClause(strOrderBy)
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			Dim sqlParameter As SqlParameter

			strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"

			' Build the WHERE clause by looping through the parameters passed in
			' Append the field name and parameter name to the WHERE clause
			For Each sqlParameter In aspParams
				If Not sqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
				End If
				If TypeOf (sqlParameter.Value) Is String Then
					aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)
				Else
					aslstWhere.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)
				End If
			Next
			' If a WHERE clause is required, add the WHERE clause to the select statement
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			strSql &= " ORDER BY " & strOrderBy

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlCommand(strSql, sqlConnection)
					sqlCommand.CommandTimeout = 30
					sqlCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(sqlCommand)
						sdaAdapter.Fill(dsDataSet, "DiscountReason")
					End Using
				End Using
				sqlConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the caller's dataset with the reason that has the given number. No row is added when
	''' the number is not found.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldDiscountResonID As Long)
		Try
			Dim strSql As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"
			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()
				Using sqlCommand As New SqlCommand(strSql, sqlConnection)
					sqlCommand.CommandTimeout = 30
					sqlCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
					Using sdaAdapter As New SqlDataAdapter(sqlCommand)
						sdaAdapter.Fill(dsDataSet, "DiscountReason")
					End Using
				End Using
				sqlConnection.Close()
			End Using
		Catch Ex As System.Threading.ThreadAbortException
			'Does not need to be processed. No action required.
			'Re-throw the error so that it is handled by the ultimate handler.
			' This error is throwning when a thread is aborted.
			' This is usually due to Response.Redirect stetements
			' No further code in this function will be executed
			' after this exception is throwing
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbDiscountReason.Fill: Error retrieving data from table ""DiscountReason"": " & Ex.Message, Ex)
		End Try
	End Sub

#End Region

	''' <summary>
	''' Turns a caller's sort text into an ORDER BY list built only from the three known column
	''' names, each in brackets, with an optional ASC or DESC. Any other term throws
	''' ArgumentException. For example, "fldDiscountResonDescription desc,
	''' DiscountReason.fldDiscountResonID" becomes "[fldDiscountResonDescription] DESC,
	''' [fldDiscountResonID]".
	''' </summary>
	Private Shared Function OrderByClause(ByVal strOrderBy As String) As String
		Dim astrColumns() As String = {"fldDiscountResonID", "fldDiscountResonDescription", "fldDiscountResonActive"}
		Dim aslstTerms As New List(Of String)
		' Each comma-separated piece is checked on its own. An empty string or a trailing comma
		' yields an empty piece, which fails the word count below, so there is no "no sort" value.
		' A Nothing argument fails here before any SQL is built.
		For Each strTerm As String In strOrderBy.Split(","c)
			Dim astrWords() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			' A term must be a column alone or a column followed by one direction word. Spaces and
			' tabs both count as separators, and repeated ones are ignored.
			If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
				Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
			End If
			Dim astrParts() As String = astrWords(0).Split("."c)
			' At most one dot is allowed, and a qualifier must name DiscountReason, with or
			' without brackets and in any case. "x.fldDiscountResonID" and "a.b.c" are both
			' rejected.
			If astrParts.Length > 2 OrElse (astrParts.Length = 2 AndAlso Not String.Equals(astrParts(0).Trim("["c, "]"c), "DiscountReason", StringComparison.OrdinalIgnoreCase)) Then
				Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
			End If
			' The brackets are stripped so that "[fldDiscountResonID]" and "fldDiscountResonID"
			' match the same entry.
			Dim strColumn As String = astrParts(astrParts.Length - 1).Trim("["c, "]"c)
			' The match ignores case, but the name written into the SQL is the one from the list,
			' never the caller's text. "FLDDISCOUNTRESONID" comes out as "[fldDiscountResonID]".
			Dim strMatch As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
			If strMatch Is Nothing Then
				Throw New ArgumentException("Invalid sort column: " & strColumn)
			End If
			Dim strDirection As String = ""
			' Without a direction word, nothing is appended and the server's default ascending
			' order applies. Only ASC or DESC, in any case, is accepted.
			If astrWords.Length = 2 Then
				If String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
					strDirection = " ASC"
				ElseIf String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					strDirection = " DESC"
				Else
					Throw New ArgumentException("Invalid sort direction: " & astrWords(1))
				End If
			End If
			aslstTerms.Add("[" & strMatch & "]" & strDirection)
		Next
		' Terms keep the caller's order, so the first term is the primary sort key.
		Return Join(aslstTerms.ToArray, ", ")
	End Function

End Class

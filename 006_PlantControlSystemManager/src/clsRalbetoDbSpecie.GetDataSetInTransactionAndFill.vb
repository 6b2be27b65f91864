Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpecie

	'''<summary>
	'''Retrieves records from the table in sort order. Where clause of SQL statement is constructed from the passed Parameters.
	'''</summary>
	''' <param name="strOrderBy">Order by sort expression.</param>
	''' <param name="scConnection">SqlConnection to be used.</param>
	''' <param name="stTransaction">SqlTransaction to be used. Pass value of Nothing if this method is not part of a transaction.</param>
	'''<param name="aspParams">Array of Parameters. Where clause of SQL statement is constructed from these Parameters.</param>
	'''<returns>A clsRalbetoDsSpecie object containing the retrieved data.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie

		' The data set is assigned only inside the Try. Every failure path throws, so the Return
		' below never sees it unassigned.
		Dim dsDataSet As clsRalbetoDsSpecie

		Try
			Dim strSql As String
			Dim prmParameter As SqlParameter
			Dim lstWhere As New List(Of String)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Validate the parameters. If any of them do not
			'contain a leading "@" then throw an exception.
			'NOTE:-
			'We could attempt to correct the problem but this
			'may lead to unforseen consequences.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Build the SQL string
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
			' An empty ParamArray leaves the WHERE clause off, so every row is returned. Passing
			' Nothing for the array makes For Each throw, and that error comes back wrapped below.
			For Each prmParameter In aspParams
				If (Not prmParameter.ParameterName.StartsWith("@")) Then
					' This is thrown inside the Try, so the caller receives it wrapped in the
					' outer ApplicationException, with this one as InnerException.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
				End If
				' Trim strips every leading and trailing "@", and what is left is used as the
				' column name. The parameter name must therefore match a Specie column exactly.
				' For example, "@SpecieActive" gives "[SpecieActive] = @SpecieActive".
				lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
			Next

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Add the WHERE clause, if required.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			If (lstWhere.Count > 0) Then
				' Every condition must hold. "@SpecieCode" = 3 and "@SpecieActive" = True give "
				' WHERE [SpecieCode] = @SpecieCode AND [SpecieActive] = @SpecieActive".
				strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' ORDER BY must follow WHERE in SQL, so it is appended only after the filter is
			' complete.
			strSql &= " ORDER BY " & SafeSpecieOrderBy(strOrderBy)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				' This is in seconds. A longer-running query raises SqlException, which reaches
				' the caller wrapped by the catch below.
				cmdCommand.CommandTimeout = 15
				' The caller's own SqlParameter objects are attached to this command. A parameter
				' can belong to only one command's collection at a time, so pass parameters not
				' already held by another command.
				cmdCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					dsDataSet = New clsRalbetoDsSpecie()
					' Rows go into the table named "Specie" of a new typed data set. A filter that
					' matches nothing returns that data set with an empty table, not Nothing.
					adpAdapter.Fill(dsDataSet, "Specie")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The original exception stays as InnerException. Only its Message is copied into the
			' new text.
			Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

		' This is reached only when Fill completed.
		Return dsDataSet

	End Function 'GetDataSetSort

	'''<summary>
	''' Retrieves records from the table. Allows for use of Where SqlParameters such as Like.
	'''</summary>
	''' <param name="scConnection">SqlConnection to be used.</param>
	''' <param name="stTransaction">SqlTransaction to be used. Pass value of Nothing if this method is not part of a transaction.</param>
	'''<param name="aspParams">Array of Parameters. Where clause of SQL statement is constructed from these Parameters.</param>
	'''<returns>A clsRalbetoDsSpecie object containing the retrieved data.</returns>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie

		Dim dsDataSet As clsRalbetoDsSpecie

		Try
			Dim strSql As String
			Dim prmParameter As SqlParameter
			Dim lstWhere As New List(Of String)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Validate the parameters. If any of them do not
			'contain a leading "@" then throw an exception.
			'NOTE:-
			'We could attempt to correct the problem but this
			'may lead to unforseen consequences.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Build the SQL string
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
			' Same rules as the filtered queries, except String values compare with LIKE. Mixed
			' values are allowed: "@SpecieDescription" = "A%" and "@SpecieActive" = True give
			' "[SpecieDescription] LIKE @SpecieDescription AND [SpecieActive] = @SpecieActive".
			For Each prmParameter In aspParams
				If (Not prmParameter.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
				End If
				' Only a String value gets LIKE, and the caller supplies any wildcards. "Oak%"
				' matches descriptions starting with Oak, while "Oak" with no wildcard matches
				' only that exact text. Numbers, booleans, Nothing and DBNull take the "=" branch.
				If (TypeOf (prmParameter.Value) Is String) Then
					lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParameter.ParameterName)
				Else
					' A DBNull value compares "= NULL". Under SQL Server's default ANSI_NULLS
					' setting, that matches no row.
					lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
				End If
			Next

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Add the WHERE clause, if required.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			If (lstWhere.Count > 0) Then
				strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				' These are the caller's parameter objects. They must not already belong to
				' another command.
				cmdCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					dsDataSet = New clsRalbetoDsSpecie()
					adpAdapter.Fill(dsDataSet, "Specie")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

		Return dsDataSet

	End Function 'GetDataSetLike

	'''<summary>
	''' Retrieves records from the table in sort order. Allows for use of Where SqlParameters such as Like.
	'''</summary>
	''' <param name="strOrderBy">Order by sort expression.</param>
	''' <param name="scConnection">SqlConnection to be used.</param>
	''' <param name="stTransaction">SqlTransaction to be used. Pass value of Nothing if this method is not part of a transaction.</param>
	'''<param name="aspParams">Array of Parameters. Where clause of SQL statement is constructed from these Parameters.</param>
	'''<returns>A clsRalbetoDsSpecie object containing the retrieved data.</returns>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie

		Dim dsDataSet As clsRalbetoDsSpecie

		Try
			Dim strSql As String
			Dim prmParameter As SqlParameter
			Dim lstWhere As New List(Of String)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Validate the parameters. If any of them do not
			'contain a leading "@" then throw an exception.
			'NOTE:-
			'We could attempt to correct the problem but this
			'may lead to unforseen consequences.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Build the SQL string
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
			For Each prmParameter In aspParams
				If (Not prmParameter.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
				End If
				' The LIKE branch applies only to String values, and the caller places the
				' wildcards inside the value.
				If (TypeOf (prmParameter.Value) Is String) Then
					lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParameter.ParameterName)
				Else
					lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
				End If
			Next

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Add the WHERE clause, if required.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			If (lstWhere.Count > 0) Then
				strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			' The sort text is checked by SafeSpecieOrderBy before being appended, and a rejected
			' sort text throws inside this Try.
			strSql &= " ORDER BY " & SafeSpecieOrderBy(strOrderBy)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					dsDataSet = New clsRalbetoDsSpecie()
					adpAdapter.Fill(dsDataSet, "Specie")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

		Return dsDataSet

	End Function 'GetDataSetLikeSort

	'''<summary>
	'''Retrieves a single record from the table, based on the Primary Key values
	'''</summary>
	''' <param name="scConnection">SqlConnection to be used.</param>
	''' <param name="stTransaction">SqlTransaction to be used. Pass value of Nothing if this method is not part of a transaction.</param>
	'''<param name="shtSpecieCode">Required field</param>
	'''<returns>If a record is located, returns a clsRalbetoDsSpecie object containing the record data.
	'''Otherwise, returns an empty clsRalbetoDsSpecie object.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtSpecieCode As Short) As clsRalbetoDsSpecie

		Dim dsDataSet As clsRalbetoDsSpecie

		Try
			Dim strSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]" & _
				" WHERE [SpecieCode] = @SpecieCode"

			' The adapter opens a closed connection for the fill and closes it again. An open
			' connection is left open.
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				' AddWithValue infers the SQL type from the Short argument, which is SmallInt.
				cmdCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					dsDataSet = New clsRalbetoDsSpecie()
					' If no row has this code, the table comes back empty rather than the result
					' being Nothing.
					adpAdapter.Fill(dsDataSet, "Specie")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

		Return dsDataSet

	End Function 'GetDataSet

	'''<summary>
	'''Retrieves a single record from the table, based on the Primary Key values
	'''</summary>
	''' <param name="scConnection">SqlConnection to be used.</param>
	''' <param name="stTransaction">SqlTransaction to be used. Pass value of Nothing if this method is not part of a transaction.</param>
	'''<param name="shtSpecieCode">Required field</param>
	'''<returns>If a record is located, returns a clsRalbetoDsSpecie object containing the record data.
	'''Otherwise, returns an empty clsRalbetoDsSpecie object.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtSpecieCode As Short) As clsRalbetoDsSpecie

		Dim dsDataSet As clsRalbetoDsSpecie

		Try
			Dim strSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]" & _
				" WHERE [SpecieCode] = @SpecieCode"

			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				cmdCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					dsDataSet = New clsRalbetoDsSpecie()
					' This is the same query as GetDataSet by code. Only the text of the wrapped
					' error message differs.
					adpAdapter.Fill(dsDataSet, "Specie")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.GetRecord: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

		Return dsDataSet

	End Function 'GetRecord

	'''<summary>
	''' Retrieves records from the table. Where clause of SQL statement is constructed from the passed Parameters.
	'''</summary>
	'''<param name="scConnection">SqlConnection to be used.</param>
	''' <param name="stTransaction">SqlTransaction to be used. Pass value of Nothing if this method is not part of a transaction.</param>
	'''<param name="aspParams">Array of Parameters. Where clause of SQL statement is constructed from these Parameters.</param>
	'''<returns>If a record is located, returns a clsRalbetoDsSpecie object containing the record data.
	'''Otherwise, returns an empty clsRalbetoDsSpecie object.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie

		Dim dsDataSet As clsRalbetoDsSpecie

		Try
			Dim strSql As String
			Dim prmParameter As SqlParameter
			Dim lstWhere As New List(Of String)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Validate the parameters. If any of them do not
			'contain a leading "@" then throw an exception.
			'NOTE:-
			'We could attempt to correct the problem but this
			'may lead to unforseen consequences.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Build the SQL string
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
			' Parameter names become column names after the "@" is trimmed. Every condition uses
			' "=" here, including for strings.
			For Each prmParameter In aspParams
				If (Not prmParameter.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
				End If
				lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
			Next

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Add the WHERE clause, if required.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			If (lstWhere.Count > 0) Then
				strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				' A parameter already added to another command's collection cannot be added here.
				cmdCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					dsDataSet = New clsRalbetoDsSpecie()
					adpAdapter.Fill(dsDataSet, "Specie")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.GetRecord: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

		Return dsDataSet

	End Function 'GetRecord

	'''<summary>
	''' Retrieves records from the table. Allows for use of Where SqlParameters such as Like.
	'''</summary>
	''' <param name="scConnection">SqlConnection to be used.</param>
	''' <param name="stTransaction">SqlTransaction to be used. Pass value of Nothing if this method is not part of a transaction.</param>
	'''<param name="aspParams">Array of Parameters. Where clause of SQL statement is constructed from these Parameters.</param>
	'''<returns>If a record is located, returns a clsRalbetoDsSpecie object containing the record data.
	'''Otherwise, returns an empty clsRalbetoDsSpecie object.</returns>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie

		Dim dsDataSet As clsRalbetoDsSpecie

		Try
			Dim strSql As String
			Dim prmParameter As SqlParameter
			Dim lstWhere As New List(Of String)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Validate the parameters. If any of them do not
			'contain a leading "@" then throw an exception.
			'NOTE:-
			'We could attempt to correct the problem but this
			'may lead to unforseen consequences.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Build the SQL string
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
			For Each prmParameter In aspParams
				If (Not prmParameter.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
				End If
				' Strings use LIKE and everything else uses "=". Give a string value with no
				' wildcard to get an exact text match.
				If (TypeOf (prmParameter.Value) Is String) Then
					lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParameter.ParameterName)
				Else
					lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
				End If
			Next

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Add the WHERE clause, if required.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			If (lstWhere.Count > 0) Then
				strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 15
				' The caller's parameters are attached to this command.
				cmdCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					dsDataSet = New clsRalbetoDsSpecie()
					adpAdapter.Fill(dsDataSet, "Specie")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.GetRecord: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

		Return dsDataSet

	End Function 'GetRecordLike

	'''<summary>
	''' Fills a passed DataSet with all records. Note: Passed DataSet must be based on clsRalbetoDsSpecie.
	'''</summary>
	''' <param name="dsDataSet">DataSet to fill. Expected to be of type clsRalbetoDsSpecie.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		Try
			Dim strSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				' This method runs on its own new connection, so it takes no part in any
				' transaction the caller has open.
				scConnection.Open()
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					cmdCommand.CommandTimeout = 15
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' Fill adds rows to the caller's "Specie" table without clearing it first.
						' If that table has a primary key, rows with a matching key are refreshed
						' instead of duplicated. Clear the table first for a true reload.
						adpAdapter.Fill(dsDataSet, "Specie")
					End Using
				End Using
				' End Using also disposes the connection, so it is released even when Fill throws
				' before this line.
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.Fill: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

	End Sub 'Fill

	'''<summary>
	''' Fills a passed DataSet with all records in sort order. Note: Passed DataSet must be based on clsRalbetoDsSpecie.
	'''</summary>
	''' <param name="dsDataSet">DataSet to fill. Expected to be of type clsRalbetoDsSpecie.</param>
	''' <param name="strOrderBy">Order by sort expression.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

		Try
			Dim strSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]" & _
				" ORDER BY " & SafeSpecieOrderBy(strOrderBy)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				' This uses a separate connection from the connection string, outside any caller
				' transaction.
				scConnection.Open()
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					cmdCommand.CommandTimeout = 15
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' Existing rows in the caller's table are kept. Rows with a matching
						' primary key are refreshed.
						adpAdapter.Fill(dsDataSet, "Specie")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.Fill: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

	End Sub 'FillSort

	'''<summary>
	'''Refills a passed DataSet. Note: Passed DataSet must be based on clsRalbetoDsSpecie.
	'''</summary>
	'''<param name="dsDataSet">DataSet to fill. Expected to be of type clsRalbetoDsSpecie.</param>
	'''<param name="aspParams">Array of Parameters. Where clause of SQL statement is constructed from these Parameters.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSql As String
			Dim prmParameter As SqlParameter
			Dim lstWhere As New List(Of String)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Validate the parameters. If any of them do not
			'contain a leading "@" then throw an exception.
			'NOTE:-
			'We could attempt to correct the problem but this
			'may lead to unforseen consequences.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Build the SQL string
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
			' Every parameter must start with "@" and be named after a column. An empty array
			' fills all rows.
			For Each prmParameter In aspParams
				If (Not prmParameter.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
				End If
				' Every condition here uses "=", so string values are compared exactly.
				lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
			Next

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Add the WHERE clause, if required.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			If (lstWhere.Count > 0) Then
				strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					cmdCommand.CommandTimeout = 15
					' The parameter objects stay attached to this command.
					cmdCommand.Parameters.AddRange(aspParams)
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' This appends to or refreshes the caller's table. It does not replace it.
						adpAdapter.Fill(dsDataSet, "Specie")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.Fill: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

	End Sub 'Fill

	'''<summary>
	'''Refills a passed DataSet in sort order. Note: Passed DataSet must be based on clsRalbetoDsSpecie.
	'''</summary>
	'''<param name="dsDataSet">DataSet to fill. Expected to be of type clsRalbetoDsSpecie.</param>
	''' <param name="strOrderBy">Order by sort expression.</param>
	'''<param name="aspParams">Array of Parameters. Where clause of SQL statement is constructed from these Parameters.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSql As String
			Dim prmParameter As SqlParameter
			Dim lstWhere As New List(Of String)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Validate the parameters. If any of them do not
			'contain a leading "@" then throw an exception.
			'NOTE:-
			'We could attempt to correct the problem but this
			'may lead to unforseen consequences.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Build the SQL string
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
			For Each prmParameter In aspParams
				If (Not prmParameter.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
				End If
				' Conditions are joined with AND, and each one is an equality.
				lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
			Next

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Add the WHERE clause, if required.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			If (lstWhere.Count > 0) Then
				strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' The sort text is checked by SafeSpecieOrderBy before being appended, and a rejected
			' sort text throws inside this Try.
			strSql &= " ORDER BY " & SafeSpecieOrderBy(strOrderBy)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				' Opens its own connection, independent of any caller transaction.
				scConnection.Open()
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					cmdCommand.CommandTimeout = 15
					cmdCommand.Parameters.AddRange(aspParams)
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						adpAdapter.Fill(dsDataSet, "Specie")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.Fill: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

	End Sub 'FillSort

	'''<summary>
	''' Fills a passed DataSet. Note: Passed DataSet must be based on clsRalbetoDsSpecie.
	''' Allows for use of Where SqlParameters such as Like.
	'''</summary>
	'''<param name="dsDataSet">DataSet to fill. Expected to be of type clsRalbetoDsSpecie.</param>
	'''<param name="aspParams">Array of Parameters. Where clause of SQL statement is constructed from these Parameters.</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSql As String
			Dim prmParameter As SqlParameter
			Dim lstWhere As New List(Of String)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Validate the parameters. If any of them do not
			'contain a leading "@" then throw an exception.
			'NOTE:-
			'We could attempt to correct the problem but this
			'may lead to unforseen consequences.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Build the SQL string
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
			For Each prmParameter In aspParams
				If (Not prmParameter.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
				End If
				' String values become LIKE conditions that use the caller's wildcards. Others
				' become "=".
				If (TypeOf (prmParameter.Value) Is String) Then
					lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParameter.ParameterName)
				Else
					lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
				End If
			Next

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Add the WHERE clause, if required.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			If (lstWhere.Count > 0) Then
				strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					cmdCommand.CommandTimeout = 15
					cmdCommand.Parameters.AddRange(aspParams)
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' Rows already in the caller's table remain. Fill does not clear it.
						adpAdapter.Fill(dsDataSet, "Specie")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.Fill: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

	End Sub 'FillLike

	'''<summary>
	''' Fills a passed DataSet in sort order. Note: Passed DataSet must be based on clsRalbetoDsSpecie.
	''' Allows for use of Where SqlParameters such as Like.
	'''</summary>
	'''<param name="dsDataSet">DataSet to fill. Expected to be of type clsRalbetoDsSpecie.</param>
	''' <param name="strOrderBy">Order by sort expression.</param>
	'''<param name="aspParams">Array of Parameters. Where clause of SQL statement is constructed from these Parameters.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSql As String
			Dim prmParameter As SqlParameter
			Dim lstWhere As New List(Of String)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Validate the parameters. If any of them do not
			'contain a leading "@" then throw an exception.
			'NOTE:-
			'We could attempt to correct the problem but this
			'may lead to unforseen consequences.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Build the SQL string
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			strSql = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
			For Each prmParameter In aspParams
				If (Not prmParameter.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
				End If
				' Strings use LIKE and other values use "=".
				If (TypeOf (prmParameter.Value) Is String) Then
					lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParameter.ParameterName)
				Else
					lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
				End If
			Next

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Add the WHERE clause, if required.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			If (lstWhere.Count > 0) Then
				strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			' ORDER BY comes after the WHERE clause.
			strSql &= " ORDER BY " & SafeSpecieOrderBy(strOrderBy)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					cmdCommand.CommandTimeout = 15
					cmdCommand.Parameters.AddRange(aspParams)
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' Adds to or refreshes the caller's "Specie" table.
						adpAdapter.Fill(dsDataSet, "Specie")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.Fill: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

	End Sub 'FillLikeSort

	'''<summary>
	''' Fills a passed DataSet with a single record, based on the Primary Key values
	'''</summary>
	'''<param name="dsDataSet">DataSet to refill. Expected to be of type clsRalbetoDsSpecie</param>
	'''<param name="shtSpecieCode">Required field</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal shtSpecieCode As Short)

		Try
			Dim strSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]" & _
				" WHERE [SpecieCode] = @SpecieCode"

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the SQL and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					cmdCommand.CommandTimeout = 15
					' The SQL type is inferred from the Short argument, which is SmallInt.
					cmdCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' When no row has this code, the caller's table is left as it was.
						adpAdapter.Fill(dsDataSet, "Specie")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.Fill: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

	End Sub 'Fill

	'''<summary>
	''' Fills a passed DataSet with a single record, based on the Primary Key values
	'''</summary>
	'''<param name="dsDataSet">DataSet to refill. Expected to be of type clsRalbetoDsSpecie</param>
	''' <param name="strOrderBy">Order by sort expression.</param>
	'''<param name="shtSpecieCode">Required field</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal shtSpecieCode As Short)

		Try
			' The ORDER BY must follow the WHERE clause in the statement text.
			Dim strSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]" & _
				" WHERE [SpecieCode] = @SpecieCode" & _
				" ORDER BY " & SafeSpecieOrderBy(strOrderBy)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the SQL and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdCommand As New SqlCommand(strSql, scConnection)
					cmdCommand.CommandTimeout = 15
					' Passing the code as a parameter keeps it out of the SQL text.
					cmdCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						adpAdapter.Fill(dsDataSet, "Specie")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.Fill: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

	End Sub 'FillSort

	'''<summary>
	''' Fills a passed DataSet. Note: Passed DataSet must be based on clsRalbetoDsSpecie.
	'''</summary>
	''' <param name="dsDataSet">DataSet to fill. Expected to be of type clsRalbetoDsSpecie.</param>
	''' <param name="scConnection">SqlConnection to be used.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		Try
			Dim strSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 15
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' The connection's open or closed state is left as it was found, and the
					' caller's table is appended to or refreshed by key.
					adpAdapter.Fill(dsDataSet, "Specie")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.Fill: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

	End Sub 'Fill

	'''<summary>
	''' Fills a passed DataSet in sort order. Note: Passed DataSet must be based on clsRalbetoDsSpecie.
	'''</summary>
	''' <param name="dsDataSet">DataSet to fill. Expected to be of type clsRalbetoDsSpecie.</param>
	''' <param name="strOrderBy">Order by sort expression.</param>
	''' <param name="scConnection">SqlConnection to be used.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		Try
			' The sort text is checked by SafeSpecieOrderBy, and a rejected sort text throws
			' inside this Try.
			Dim strSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]" & _
				" ORDER BY " & SafeSpecieOrderBy(strOrderBy)

			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			'Execute the Sql and fill the DataSet.
			'>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
			Using cmdCommand As New SqlCommand(strSql, scConnection)
				cmdCommand.CommandTimeout = 15
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' The caller's existing rows remain, and rows with a matching key are
					' refreshed.
					adpAdapter.Fill(dsDataSet, "Specie")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpecie.Fill: " & _
				"Error retrieving data from table ""Specie"": " & _
				ex.Message, ex)
		End Try

	End Sub 'FillSort

	'''<summary>
	''' Checks that a sort expression holds only column names, brackets, commas and sort directions.
	'''</summary>
	''' <param name="strOrderBy">Order by sort expression.</param>
	''' <returns>The unchanged sort expression, or (SELECT NULL) for an empty one.</returns>
	Private Shared Function SafeSpecieOrderBy(ByVal strOrderBy As String) As String

		' Nothing and empty strings skip the pattern check and leave the rows unsorted.
		If (String.IsNullOrEmpty(strOrderBy)) Then
			Return "(SELECT NULL)"
		End If
		' The pattern allows only column names, each with an optional ASC or DESC.
		' "[SpecieDescription] DESC, SpecieCode" passes. Anything with a semicolon, quote, dash
		' or parenthesis throws. Column names are not checked here, so an unknown name fails at
		' SQL Server.
		If (Not Regex.IsMatch(strOrderBy, SortListPattern)) Then
			' Callers build the ORDER BY inside their own Try blocks. This exception therefore
			' reaches their caller wrapped in their ApplicationException.
			Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
		End If
		Return strOrderBy

	End Function 'SafeSpecieOrderBy

End Class

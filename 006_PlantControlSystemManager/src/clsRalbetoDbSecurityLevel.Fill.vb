Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevel

#Region " Non-Unique Data Retrieval "

#Region " Fill Like "

	''' <summary>
	''' Fills a dataset with matching records based on the table's indexes
	''' </summary>
	''' <param name="dsDataSet">The data set to fill.</param>
	''' <param name="strOrderBy">The order in which to return the records.</param>
	''' <param name="aspParams">An array of sql parameters used to filter records.</param>
	''' <remarks>For each parameter, if the value's an instance of string, filters using "LIKE",
	''' otherwise filters using "=".</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		' Every overload below runs one SELECT over the three SecurityLevel columns and adds the
		' rows to the "SecurityLevel" table of dsDataSet. This one opens and closes its own
		' connection. Any failure, including the parameter name check below, leaves through the
		' last catch as an ApplicationException that wraps the original exception.
		Try

			Dim astrConditions As New List(Of String)
			Dim strSQL = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

			' Add conditions based on parameters
			For Each spParam In aspParams

				' The column name is taken from the parameter name, so "@SecurityLevelDescription"
				' filters on [SecurityLevelDescription]. The name has to match a column of the
				' table. This exception is caught by the general catch below and wrapped again. A
				' Nothing element in aspParams fails here with a NullReferenceException and is
				' wrapped the same way.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' No wildcards are added here. The caller puts % or _ in the value, and a string
				' without them matches the whole column value, not a substring. A Nothing or
				' DBNull value is not a String, so it takes the "=" branch.
				If TypeOf spParam.Value Is String Then
					' Use wildcard for strings
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else

					' Trim removes every leading and trailing '@', so "@@Name" also maps to
					' [Name].
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			' With an empty parameter array there is no WHERE clause and every row is returned.
			' Example: {@SecurityLevelDescription = "Op%", @SecurityLevelActive = True} gives "...
			' WHERE [SecurityLevelDescription] LIKE @SecurityLevelDescription AND
			' [SecurityLevelActive] = @SecurityLevelActive".
			If astrConditions.Count > 0 Then
				strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			' strOrderBy goes into the SQL text unchanged, so it must be a valid ORDER BY list
			' such as "[SecurityLevelDescription] DESC".
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Open the connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Fill dataset
				Using scCommand As New SqlCommand(strSQL, scConnection)
					' The timeout is in seconds. A query that runs longer raises a SqlException,
					' which is wrapped below.
					scCommand.CommandTimeout = 15
					' The parameters now belong to this command's collection, so the same
					' SqlParameter objects cannot be added to another command in a later call.
					' Callers need fresh instances for each call.
					scCommand.Parameters.AddRange(aspParams)

					Using sdpDataAdapter As New SqlDataAdapter(scCommand)
						' Rows are added to an existing "SecurityLevel" table if the dataset has
						' one. When that table has a primary key, rows with the same key are
						' refreshed instead of duplicated. Without a key, repeated calls append
						' duplicate rows.
						sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch odException As ThreadAbortException
			' Rethrown unchanged so that an aborted thread is not reported as an
			' ApplicationException by the next catch.
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records based on the table's indexes.
	''' </summary>
	''' <param name="dsDataSet">The data set to fill</param>
	''' <param name="intSecurityLevelID">The value to use to filter the returned records.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	 ByVal intSecurityLevelID As Integer)

		' This is the same query filtered on a single SecurityLevelID, using a connection opened
		' just for this call.
		Try
			Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID"

			' Open the connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Fill dataset
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15
					' AddWithValue infers SqlDbType.Int from the Integer argument.
					scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

					Using sdpDataAdapter As New SqlDataAdapter(scCommand)
						sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records based on the table's indexes.
	''' </summary>
	''' <param name="dsDataSet">The data set to fill</param>
	''' <param name="strOrderBy">The order in which to return the records</param>
	''' <param name="intSecurityLevelID">The value to use to filter the returned records.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal intSecurityLevelID As Integer)

		Try
			' strOrderBy is placed after the WHERE clause exactly as given. It must be a valid
			' ORDER BY list, as in FillLikeSort.
			Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID ORDER BY " & OrderByTerm(strOrderBy)

			' Open the connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Fill dataset
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

					Using sdpDataAdapter As New SqlDataAdapter(scCommand)
						sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open connection
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill.</param>
	''' <param name="scConnection">The open database connection to use for retrieving data.</param>
	''' <remarks>
	''' The user is responsible for opening and closing the connection.
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection)

		' The caller's connection is used as given. SqlDataAdapter.Fill leaves an open connection
		' open. If the connection is closed, Fill opens it for this call and closes it again. With
		' no filter, every row is returned.
		Try

			' Prepare the command object
			Dim strSQL = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open connection.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill.</param>
	''' <param name="strOrderBy">The order in which to return the records.</param>
	''' <param name="scConnection">The open database connection to use for retrieving data.</param>
	''' <remarks>
	''' The user is responsible for opening and closing the connection.
	''' </remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection)

		' Returns every row, sorted by strOrderBy, on the caller's connection.
		Try

			' Prepare the command object
			Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] ORDER BY " & OrderByTerm(strOrderBy)

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open connection.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill.</param>
	''' <param name="scConnection">The open database connection to use for retrieving data.</param>
	''' <param name="aspParams">An array of sql parameters used to filter records.</param>
	''' <remarks>
	''' The user is responsible for opening and closing the connection.
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter)
		' Every parameter here is compared with "=", including string values, so % and _ are
		' matched literally. FillLike is the overload for pattern matching. The name rule and the
		' empty array behaviour are the same as in FillLikeSort.
		Try

			Dim astrConditions As New List(Of String)
			Dim strSQL = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

			' Add conditions based on parameters
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The column name comes from the parameter name with the '@' trimmed off, so the
				' name must match a column.
				astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If astrConditions.Count > 0 Then
				strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				' As in FillLikeSort, the SqlParameter objects stay attached to this command and
				' cannot be reused in a later call.
				scCommand.Parameters.AddRange(aspParams)

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open connection.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill.</param>
	''' <param name="strOrderBy">The order in which to return the records.</param>
	''' <param name="scConnection">The open database connection to use for retrieving data.</param>
	''' <param name="aspParams">An array of sql parameters used to filter records.</param>
	''' <remarks>
	''' The user is responsible for opening and closing the connection.
	''' </remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter)

		' Same "=" filtering as Fill with parameters, with the ORDER BY appended after the WHERE
		' clause.
		Try

			Dim astrConditions As New List(Of String)
			Dim strSQL = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

			' Add conditions based on parameters
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If astrConditions.Count > 0 Then
				strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open connection.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill.</param>
	''' <param name="scConnection">The open database connection to use for retrieving data.</param>
	''' <param name="aspParams">An array of sql parameters used to filter records.</param>
	''' <remarks>
	''' The user is responsible for opening and closing the connection.
	''' If the value's an instance of string, filters using "LIKE",
	''' otherwise filters using "=".
	''' </remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
		 ByVal scConnection As SqlConnection, _
		 ByVal ParamArray aspParams() As SqlParameter)

		' Same LIKE and "=" choice per parameter as FillLikeSort, without sorting, on the caller's
		' connection. A string value without wildcards matches the whole column value.
		Try

			Dim astrConditions As New List(Of String)
			Dim strSQL = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

			' Add conditions based on parameters
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					' Use wildcard for strings	
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If astrConditions.Count > 0 Then
				strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open connection
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill</param>
	''' <param name="strOrderBy">The order in which to return the records</param>
	''' <param name="scConnection">The open database connection to use for retrieving data</param>
	''' <param name="aspParams">An array of sql parameters used to filter records</param>
	''' <remarks>The user is responsible for opening and closing the connection.
	''' For each parameter, if the value's an instance of string, filters using "LIKE",
	''' otherwise filters using "=".</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
		 ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal ParamArray aspParams() As SqlParameter)

		' Combines the LIKE and "=" conditions with an ORDER BY taken verbatim, on the caller's
		' connection.
		Try

			Dim astrConditions As New List(Of String)
			Dim strSQL = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

			' Add conditions based on parameters
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					' Use wildcard for strings	
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If astrConditions.Count > 0 Then
				strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			' The ORDER BY must follow the WHERE clause, so it is appended only after all
			' conditions are joined.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

#End Region

#Region " Fill "

	''' <summary>
	''' Fills a dataset with matching records using an open connection
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill.</param>
	''' <param name="scConnection">The open database connection to use for retrieving data.</param>
	''' <param name="intSecurityLevelID">Table column parameter used to filter records.</param>
	''' <remarks>The user is responsible for opening and closing the connection.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		 ByVal scConnection As SqlConnection, _
		ByVal intSecurityLevelID As Integer)

		' Filters on a single SecurityLevelID using the caller's connection, which is left in the
		' state Fill finds it.
		Try

			' Prepare the command object
			Dim strSQL = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID"

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open connection.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill</param>
	''' <param name="strOrderBy">The order in which to return the records</param>
	''' <param name="scConnection">The open database connection to use for retrieving data</param>
	''' <param name="intSecurityLevelID">Table column parameter used to filter records</param>
	''' <remarks>The user is responsible for opening and closing the connection</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		 ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		ByVal intSecurityLevelID As Integer)

		' Single SecurityLevelID filter with a verbatim ORDER BY, on the caller's connection.
		Try

			' Prepare the command object
			Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID ORDER BY " & OrderByTerm(strOrderBy)

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open transaction.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill.</param>
	''' <param name="scConnection">The open database connection to use for retrieving data.</param>
	''' <param name="stTransaction">The open transaction to use for retrieving data.</param>
	''' <remarks>The user is responsible for committing and rolling back the transaction.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction)

		' The transaction is attached to the command because SqlClient will not run a command on a
		' connection with a pending local transaction unless the command carries that transaction.
		' stTransaction must belong to scConnection. The rows read here see the transaction's own
		' uncommitted changes.
		Try

			' Prepare the command object
			Dim strSQL = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open transaction.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill.</param>
	''' <param name="strOrderBy">The order in which to return the records.</param>
	''' <param name="scConnection">The open database connection to use for retrieving data.</param>
	''' <param name="stTransaction">The open transaction to use for retrieving data.</param>
	''' <remarks>The user is responsible for committing and rolling back the transaction.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction)

		' Returns every row, sorted by strOrderBy, inside the caller's transaction.
		Try

			' Prepare the command object
			Dim strSQL As String = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] ORDER BY " & OrderByTerm(strOrderBy)

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open transaction.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill.</param>
	''' <param name="scConnection">The open database connection to use for retrieving data.</param>
	''' <param name="stTransaction">The open transaction to use for retrieving data.</param>
	''' <param name="aspParams">An array of sql parameters used to filter records.</param>
	''' <remarks>
	''' The user is responsible for committing and rolling back the transaction.
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlParameter)
		' Uses "=" for every parameter, including strings, inside the caller's transaction.
		' FillLike is the overload for pattern matching.
		Try

			Dim astrConditions As New List(Of String)
			Dim strSQL = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

			' Add conditions based on parameters
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If astrConditions.Count > 0 Then
				strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' The parameters become part of this command's collection, so the caller must
				' build new SqlParameter objects for any later call.
				scCommand.Parameters.AddRange(aspParams)

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open transaction.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill.</param>
	''' <param name="strOrderBy">The order in which to return the records.</param>
	''' <param name="scConnection">The open database connection to use for retrieving data.</param>
	''' <param name="stTransaction">The open transaction to use for retrieving data.</param>
	''' <param name="aspParams">An array of sql parameters used to filter records.</param>
	''' <remarks>
	''' The user is responsible for committing and rolling back the transaction.
	''' </remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlParameter)

		' Same "=" conditions as the previous overload, with strOrderBy appended after the WHERE
		' clause.
		Try

			Dim astrConditions As New List(Of String)
			Dim strSQL = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

			' Add conditions based on parameters
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If astrConditions.Count > 0 Then
				strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open transaction.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill.</param>
	''' <param name="scConnection">The open database connection to use for retrieving data.</param>
	''' <param name="stTransaction">The open transaction to use for retrieving data.</param>
	''' <param name="aspParams">An array of sql parameters used to filter records.</param>
	''' <remarks>
	''' The user is responsible for committing and rolling back the transaction.
	''' If the value's an instance of string, filters using "LIKE",
	''' otherwise filters using "=".
	''' </remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter)

		' Same LIKE and "=" choice as FillLikeSort, inside the caller's transaction, without
		' sorting.
		Try

			Dim astrConditions As New List(Of String)
			Dim strSQL = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

			' Add conditions based on parameters
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					' Use wildcard for strings	
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If astrConditions.Count > 0 Then
				strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

	''' <summary>
	''' Fills a dataset with matching records using an open transaction
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill</param>
	''' <param name="strOrderBy">The order in which to return the records</param>
	''' <param name="scConnection">The open database connection to use for retrieving data</param>
	''' <param name="stTransaction">The open transaction to use for retrieving data</param>
	''' <param name="aspParams">An array of sql parameters used to filter records</param>
	''' <remarks>The user is responsible for committing and rolling back the transaction.
	''' For each parameter, if the value's an instance of string, filters using "LIKE",
	''' otherwise filters using "=".</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
		 ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter)

		' LIKE and "=" conditions plus a verbatim ORDER BY, inside the caller's transaction. An
		' empty parameter array returns every row in the requested order.
		Try

			Dim astrConditions As New List(Of String)
			Dim strSQL = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel]"

			' Add conditions based on parameters
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					' Use wildcard for strings	
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If astrConditions.Count > 0 Then
				strSQL &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Fill dataset
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdpDataAdapter As New SqlDataAdapter(scCommand)
					sdpDataAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch odException As ThreadAbortException
			Throw
		Catch oException As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table ""SecurityLevel"": " & oException.Message, oException)
		End Try

	End Sub

#End Region

#End Region

End Class

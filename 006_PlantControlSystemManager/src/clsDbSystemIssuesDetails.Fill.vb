Partial Friend NotInheritable Class clsDbSystemIssuesDetails

#Region " Methods "

    ' Fill like method
	' Fills a dataset with records from the SystemIssuesDetails table.
	' The rows to retireive are filtered by a list of parameters, one for each column to filter on.

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' This overload opens and disposes its own connection, so it never takes part in a
		' caller's transaction. Everything inside the Try, including the missing-@ check, ends up
		' wrapped in the ApplicationException below, with the real cause kept as InnerException.
		Try
			' Define a command string.
			' We'll add to this with the WHERE and ORDER BY clauses as necessary.
			Dim strCommand As String = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails]"

			' Loop through the parameters passed in and build the WHERE clause out of them.
			Dim aspThisParam As SqlClient.SqlParameter
			' One condition per parameter. With no parameters the list stays empty, the WHERE
			' clause is left off and every row of the table is loaded.
			Dim listParams As New List(Of String)
			' Each SqlParameter passed in is later added to this call's command and stays attached
			' to it, so callers must build new parameter objects for every call. Reusing one
			' already held by another command's collection throws. A Nothing entry fails on
			' ParameterName and is reported through the Catch below.
			For Each aspThisParam In aspParams

				' If the param name doesn't have a @ in front of it, throw an exception.
				If Not aspThisParam.ParameterName.StartsWith("@") Then _
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspThisParam.ParameterName)

				' Only String values are matched with LIKE, so the caller puts any % or _
				' wildcards into the value itself. A string with no wildcards still goes through
				' LIKE, where _ and [ keep their pattern meaning. Long, DateTime and other values
				' use equality.
				If TypeOf aspThisParam.Value Is String Then
					' The parameter name without its @ becomes the column name, so
					' "@fldSystemIssuesDetailsComments" filters [fldSystemIssuesDetailsComments].
					' Trim removes @ from both ends of the name.
					listParams.Add("[" & aspThisParam.ParameterName.Trim("@") & "] LIKE " & aspThisParam.ParameterName)
				Else
					listParams.Add("[" & aspThisParam.ParameterName.Trim("@") & "] = " & aspThisParam.ParameterName)
				End If

			Next

			' Add the WHERE clause.
			If listParams.Count > 0 Then
				' The conditions are joined with AND, so all of them must hold. Example:
				' @fldSystemIssuesID = 12 and @fldSystemIssuesDetailsComments = "%valve%" give
				' "WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND
				' [fldSystemIssuesDetailsComments] LIKE @fldSystemIssuesDetailsComments". Passing
				' the same name twice sends two parameters with one name, and the server rejects
				' the command.
				strCommand &= " WHERE " & Join(listParams.ToArray(), " AND ")
			End If

			' Create connection.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' Open the connection.
				scConnection.Open()

				' Create command.
				Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)

					' ** ADD PARAMETERS TO COMMAND **

					' Set the command time out to 30 seconds
					scCommand.CommandTimeout = 30

					' Add the parameters.
					scCommand.Parameters.AddRange(aspParams)

					' Create data adapter.
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Fill the data set.
						sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

					End Using     ' SqlClient.SqlDataAdapter(scCommand)

				End Using     ' SqlClient.SqlCommand

				' Close connection.
				scConnection.Close()

			End Using     ' SqlClient.SqlConnection

		Catch ex As Threading.ThreadAbortException
			' ThreadAbortException is caught first so an aborted thread is rethrown as itself and
			' not reported as a data error. Catch clauses are tested in order, so this one must
			' stay above the general one.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, so the server's error detail stays
			' available beneath this message.
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' FillLike method

	' Fill like sorted method
	' Fills a dataset with records from the SystemIssuesDetails table.
	' The rows to retireive are filtered by a list of parameters, one for each column to filter on.
	' The rows will be returned sorted by a comma separated list of column names optionally postfixed
	' with the words " ASC" or " DESC".

	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
								ByVal strOrderBy As String, _
								ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' ORDER BY is appended after the WHERE clause because SQL requires that order.
		' CheckOrderBy runs before the connection opens, so an invalid sort list throws without
		' reaching the server.
		Try
			' Define a command string.
			' We'll add to this with the WHERE and ORDER BY clauses as necessary.
			Dim strCommand As String = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails]"

			' Loop through the parameters passed in and build the WHERE clause out of them.
			Dim aspThisParam As SqlClient.SqlParameter
			Dim listParams As New List(Of String)
			For Each aspThisParam In aspParams

				' If the param name doesn't have a @ in front of it, throw an exception.
				If Not aspThisParam.ParameterName.StartsWith("@") Then _
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspThisParam.ParameterName)

				If TypeOf aspThisParam.Value Is String Then
					listParams.Add("[" & aspThisParam.ParameterName.Trim("@") & "] LIKE " & aspThisParam.ParameterName)
				Else
					listParams.Add("[" & aspThisParam.ParameterName.Trim("@") & "] = " & aspThisParam.ParameterName)
				End If

			Next

			' Add the WHERE clause.
			If listParams.Count > 0 Then strCommand &= " WHERE " & Join(listParams.ToArray(), " AND ")

			' Add the order by.
			strCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Create connection.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' Open the connection.
				scConnection.Open()

				' Create command.
				Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)

					' ** ADD PARAMETERS TO COMMAND **

					' Set the command time out to 30 seconds
					scCommand.CommandTimeout = 30

					' Add the parameters.
					scCommand.Parameters.AddRange(aspParams)

					' Create data adapter.
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Fill the data set.
						sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

					End Using     ' SqlClient.SqlDataAdapter(scCommand)

				End Using     ' SqlClient.SqlCommand

				' Close connection.
				scConnection.Close()

			End Using     ' SqlClient.SqlConnection

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' FillLikeSort method


	' Fill method - primary key fields
	' Fills a dataset with records from the SystemIssuesDetails table.
	' The rows to retrieve are filtered by the primary key fields.

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As DateTime)

		' Rows are added to the dataset's SystemIssuesDetails table, which Fill creates if it is
		' absent. Existing rows are kept, so without a primary key on that table a second call
		' duplicates them.
		Try
			' Define a command string.
			Dim strCommand As String = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails] " & _
				"WHERE [fldSystemIssuesID] = @fldSystemIssuesID " & _
				"AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

			' Create connection.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' Open the connection.
				scConnection.Open()

				' Create command.
				Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)

					' ** ADD PARAMETERS TO COMMAND **

					' Set the command time out to 30 seconds
					scCommand.CommandTimeout = 30

					' Add the parameters.
					scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
					' Both key parts are matched with exact equality, so the date must carry the
					' same time of day, down to the fraction of a second, as the stored value.
					' AddWithValue types the Long as bigint and the DateTime as datetime.
					scCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

					' Create data adapter.
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Fill the data set.
						sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

					End Using     ' SqlClient.SqlDataAdapter(scCommand)

				End Using     ' SqlClient.SqlCommand

				' Close connection.
				scConnection.Close()

			End Using     ' SqlClient.SqlConnection

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' Fill method - primary key fields


	' Fill sorted method - primary key fields

	' Fills a dataset with records from the SystemIssuesDetails table.
	' The rows to retrieve are filtered by the primary key fields.
	' The rows will be returned sorted by a comma separated list of column names optionally postfixed
	' with the words " ASC" or " DESC".

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
								ByVal strOrderBy As String, _
								ByVal lngfldSystemIssuesID As Long, _
								ByVal dtfldSystemIssuesDetailsDate As DateTime)

		Try
			' Define a command string.
			Dim strCommand As String = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails] " & _
				"WHERE [fldSystemIssuesID] = @fldSystemIssuesID " & _
				"AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate " & _
				"ORDER BY " & CheckOrderBy(strOrderBy)

			' Create connection.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' Open the connection.
				scConnection.Open()

				' Create command.
				Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)

					' ** ADD PARAMETERS TO COMMAND **

					' Set the command time out to 30 seconds
					scCommand.CommandTimeout = 30

					' Add the parameters.
					scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
					scCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

					' Create data adapter.
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Fill the data set.
						sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

					End Using     ' SqlClient.SqlDataAdapter(scCommand)

				End Using     ' SqlClient.SqlCommand

				' Close connection.
				scConnection.Close()

			End Using     ' SqlClient.SqlConnection

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' FillSort method - primary key fields


	' Fill method
	' Fills a dataset with records from the database.

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)

		' The caller owns this connection and disposes it. SqlDataAdapter.Fill opens it if it is
		' closed and closes it again afterwards, and leaves an open connection open. No
		' transaction is set on the command, so this overload fails while the connection has a
		' pending local transaction; the transaction overloads cover that case.
		Try
			Dim strCommand As String

			' Define a command string.
			strCommand = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails]"

			' Create command.
			Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)

				' Set the command time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Create data adapter.
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

				End Using     ' SqlClient.SqlDataAdapter(scCommand)

			End Using     ' SqlClient.SqlCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' Fill method


	' Fill sorted method

	' Fills a dataset with records from the database.
	' The rows will be returned sorted by a comma separated list of column names optionally postfixed
	' with the words " ASC" or " DESC".

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)

		Try
			Dim strCommand As String

			' Define a command string.
			strCommand = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails] " & _
				"ORDER BY " & CheckOrderBy(strOrderBy)

			' Create command.
			Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)

				' Set the command time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Create data adapter.
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

				End Using     ' SqlClient.SqlDataAdapter(scCommand)

			End Using     ' SqlClient.SqlCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' FillSort method


	' Fill method
	' Fills a dataset with records from the database.
	' The rows are filtered by a list of parameters, one for each column to filter on.

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Try
			Dim strCommand As String

			' Define a command string.
			' We'll add to this with the WHERE clause as necessary.
			strCommand = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails]"

			' Loop through the parameters passed in and build the WHERE clause out of them.
			Dim aspThisParam As SqlClient.SqlParameter
			Dim listParams As New List(Of String)
			For Each aspThisParam In aspParams

				' If the param name doesn't have a @ in front of it, throw an exception.
				If Not aspThisParam.ParameterName.StartsWith("@") Then _
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspThisParam.ParameterName)

				' Unlike FillLike, every filter here uses =, string values included, so % and _ in
				' a string value are matched literally.
				listParams.Add("[" & aspThisParam.ParameterName.Trim("@") & "] = " & aspThisParam.ParameterName)

			Next

			' Add the WHERE clause.
			If listParams.Count > 0 Then
				strCommand &= " WHERE " & Join(listParams.ToArray(), " AND ")
			End If

			' Create command.
			Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)

				' ** ADD PARAMETERS TO COMMAND **

				' Set the command time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Add the parameters.
				scCommand.Parameters.AddRange(aspParams)

				' Create data adapter.
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

				End Using     ' SqlClient.SqlDataAdapter(scCommand)

			End Using     ' SqlClient.SqlCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' Fill method


	' Fill sorted method
	' Fills a dataset with records from the database.
	' The rows are filtered by a list of parameters, one for each column to filter on.
	' The rows will be returned sorted by a comma separated list of column names optionally postfixed
	' with the words " ASC" or " DESC".

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Try
			Dim strCommand As String

			' Define a command string.
			' We'll add to this with the WHERE and ORDER BY clauses as necessary.
			strCommand = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails]"

			' Loop through the parameters passed in and build the WHERE clause out of them.
			Dim aspThisParam As SqlClient.SqlParameter
			Dim listParams As New List(Of String)
			For Each aspThisParam In aspParams

				' If the param name doesn't have a @ in front of it, throw an exception.
				If Not aspThisParam.ParameterName.StartsWith("@") Then _
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspThisParam.ParameterName)

				listParams.Add("[" & aspThisParam.ParameterName.Trim("@") & "] = " & aspThisParam.ParameterName)

			Next

			' Add the WHERE clause.
			If listParams.Count > 0 Then
				strCommand &= " WHERE " & Join(listParams.ToArray(), " AND ")
			End If

			' Add the order by.
			strCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Create command.
			Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)

				' ** ADD PARAMETERS TO COMMAND **

				' Set the command time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Add the parameters.
				scCommand.Parameters.AddRange(aspParams)

				' Create data adapter.
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

				End Using     ' SqlClient.SqlDataAdapter(scCommand)

			End Using     ' SqlClient.SqlCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' FillSort method


	' Fill like method
	' Fills a dataset with records from the database.
	' The rows to retrieve are filtered by a list of parameters, one for each column to filter on.

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Try
			Dim strCommand As String

			' Define a command string.
			' We'll add to this with the WHERE clause as necessary.
			strCommand = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails]"

			' Loop through the parameters passed in and build the WHERE clause out of them.
			Dim aspThisParam As SqlClient.SqlParameter
			Dim listParams As New List(Of String)
			For Each aspThisParam In aspParams

				' If the param name doesn't have a @ in front of it, throw an exception.
				If Not aspThisParam.ParameterName.StartsWith("@") Then _
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspThisParam.ParameterName)

				' Same split as the other FillLike: String values use LIKE and all other values
				' use equality.
				If TypeOf aspThisParam.Value Is String Then
					listParams.Add("[" & aspThisParam.ParameterName.Trim("@") & "] LIKE " & aspThisParam.ParameterName)
				Else
					listParams.Add("[" & aspThisParam.ParameterName.Trim("@") & "] = " & aspThisParam.ParameterName)
				End If

			Next

			' Add the WHERE clause.
			If listParams.Count > 0 Then
				strCommand &= " WHERE " & Join(listParams.ToArray(), " AND ")
			End If

			' Create command.
			Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)

				' ** ADD PARAMETERS TO COMMAND **

				' Set the command time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Add the parameters.
				scCommand.Parameters.AddRange(aspParams)

				' Create data adapter.
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

				End Using     ' SqlClient.SqlDataAdapter(scCommand)

			End Using     ' SqlClient.SqlCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' FillLike method


	' Fill like sorted method
	' Fills a dataset with records from the database.
	' The rows to retrieve are filtered by a list of parameters, one for each column to filter on.
	' The rows will be returned sorted by a comma separated list of column names optionally postfixed
	' with the words " ASC" or " DESC".

	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Try
			Dim strCommand As String

			' Define a command string.
			' We'll add to this with the WHERE and ORDER BY clauses as necessary.
			strCommand = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails]"

			' Loop through the parameters passed in and build the WHERE clause out of them.
			Dim aspThisParam As SqlClient.SqlParameter
			Dim listParams As New List(Of String)
			For Each aspThisParam In aspParams

				' If the param name doesn't have a @ in front of it, throw an exception.
				If Not aspThisParam.ParameterName.StartsWith("@") Then _
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspThisParam.ParameterName)

				If TypeOf aspThisParam.Value Is String Then
					listParams.Add("[" & aspThisParam.ParameterName.Trim("@") & "] LIKE " & aspThisParam.ParameterName)
				Else
					listParams.Add("[" & aspThisParam.ParameterName.Trim("@") & "] = " & aspThisParam.ParameterName)
				End If

			Next

			' Add the WHERE clause.
			If listParams.Count > 0 Then strCommand &= " WHERE " & Join(listParams.ToArray(), " AND ")

			' Add the order by.
			strCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Create command.
			Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)

				' ** ADD PARAMETERS TO COMMAND **

				' Set the command time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Add the parameters.
				scCommand.Parameters.AddRange(aspParams)

				' Create data adapter.
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

				End Using     ' SqlClient.SqlDataAdapter(scCommand)

			End Using     ' SqlClient.SqlCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' FillLikeSort method


	' Fill method - primary key fields
	' Fills a dataset with records from the database.
	' The row to retrieve is filtered by the primary key fields.

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As DateTime)

		' This is the same exact match on both key parts as the overload with its own connection,
		' but it runs on the caller's connection, with no transaction.
		Try
			' Define a command string.
			Dim strCommand As String = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails] " & _
				"WHERE [fldSystemIssuesID] = @fldSystemIssuesID " & _
				"AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

			' Create command.
			Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)

				' ** ADD PARAMETERS TO COMMAND **

				' Set the command time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Add the parameters.
				scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
				scCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

				' Create data adapter.
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

				End Using     ' SqlClient.SqlDataAdapter(scCommand)

			End Using     ' SqlClient.SqlCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' Fill with SqlConnection & primary key values


	' Fill sorted method - primary key fields
	' Fills a dataset with records from the database.
	' The row to retrieve is filtered by the primary key fields.
	' The rows will be returned sorted by a comma separated list of column names optionally postfixed
	' with the words " ASC" or " DESC".

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As DateTime)

		Try
			' Define a command string.
			Dim strCommand As String = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails] " & _
				"WHERE [fldSystemIssuesID] = @fldSystemIssuesID " & _
				"AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate " & _
				"ORDER BY " & CheckOrderBy(strOrderBy)

			' Create command.
			Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)

				' ** ADD PARAMETERS TO COMMAND **

				' Set the command time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Add the parameters.
				scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
				scCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

				' Create data adapter.
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

				End Using     ' SqlClient.SqlDataAdapter(scCommand)

			End Using     ' SqlClient.SqlCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' Fill sorted method - primary key fields


	' Fill method
	' Fills a dataset with records from the database.
	' This method is for including in a database transaction.

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

		' stTransaction must belong to scConnection, or the command fails when Fill runs. Reading
		' inside the transaction lets these rows include that transaction's own uncommitted
		' changes.
		Try
			' Define a command string.
			Dim strCommand As String = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails]"

			' Create command.
			Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)

				' Set the command time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Create data adapter.
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

				End Using     ' SqlClient.SqlDataAdapter(scCommand)

			End Using     ' SqlClient.SqlCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' Fill with transaction parameter method


	' Fill sorted method
	' Fills a dataset with records from the database.
	' The rows are returned sorted by a comma separated list of column names optionally postfixed
	' with the words " ASC" or " DESC".
	' This method is for including in a database transaction.

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

		Try
			' Define a command string.
			Dim strCommand As String = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails] " & _
				"ORDER BY " & CheckOrderBy(strOrderBy)

			' Create command.
			Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)

				' Set the command time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Create data adapter.
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

				End Using     ' SqlClient.SqlDataAdapter(scCommand)

			End Using     ' SqlClient.SqlCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' FillSort method with transaction parameter


	' Fill method
	' Fills a dataset with records from the database.
	' The rows are filtered by a list of parameters, one for each column to filter on.
	' This method is for including in a database transaction.

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' This is the equality-only filter of the other Fill overloads, but the command also joins
		' stTransaction. The parameter objects are taken over by this command in the same way.
		Try
			' Define a command string.
			' We'll add to this with the WHERE clause as necessary.
			Dim strCommand As String = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails]"

			' Loop through the parameters passed in and build the WHERE clause out of them.
			Dim aspThisParam As SqlClient.SqlParameter
			Dim listParams As New List(Of String)
			For Each aspThisParam In aspParams

				' If the param name doesn't have a @ in front of it, throw an exception.
				If Not aspThisParam.ParameterName.StartsWith("@") Then _
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspThisParam.ParameterName)

				listParams.Add("[" & aspThisParam.ParameterName.Trim("@") & "] = " & aspThisParam.ParameterName)

			Next

			' Add the WHERE clause.
			If listParams.Count > 0 Then
				strCommand &= " WHERE " & Join(listParams.ToArray(), " AND ")
			End If

			' Create command.
			Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)

				' ** ADD PARAMETERS TO COMMAND **

				' Set the command time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Add the parameters.
				scCommand.Parameters.AddRange(aspParams)

				' Create data adapter.
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

				End Using     ' SqlClient.SqlDataAdapter(scCommand)

			End Using     ' SqlClient.SqlCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' Fill method with transaction parameter method


	' Fill sorted method
	' Fills a dataset with records from the database.
	' The rows are filtered by a list of parameters, one for each column to filter on.
	' The rows will be returned sorted by a comma separated list of column names optionally postfixed
	' with the words " ASC" or " DESC".
	' This method is for including in a database transaction.

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' The WHERE clause is built first and the checked ORDER BY is appended after it, all
		' before the command joins the caller's transaction.
		Try
			' Define a command string.
			' We'll add to this with the WHERE and ORDER BY clauses as necessary.
			Dim strCommand As String = "SELECT [fldSystemIssuesID], " & _
				"[fldSystemIssuesDetailsDate], " & _
				"[fldSystemIssuesDetailsComments] " & _
				"FROM [SystemIssuesDetails]"

			' Loop through the parameters passed in and build the WHERE clause out of them.
			Dim aspThisParam As SqlClient.SqlParameter
			Dim listParams As New List(Of String)
			For Each aspThisParam In aspParams

				' If the param name doesn't have a @ in front of it, throw an exception.
				If Not aspThisParam.ParameterName.StartsWith("@") Then _
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspThisParam.ParameterName)

				listParams.Add("[" & aspThisParam.ParameterName.Trim("@") & "] = " & aspThisParam.ParameterName)

			Next

			' Add the WHERE clause.
			If listParams.Count > 0 Then
				strCommand &= " WHERE " & Join(listParams.ToArray(), " AND ")
			End If

			' Add the order by.
			strCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)

			' Create command.
			Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)

				' ** ADD PARAMETERS TO COMMAND **

				' Set the command time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Add the parameters.
				scCommand.Parameters.AddRange(aspParams)

				' Create data adapter.
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Fill the data set.
					sdaDataAdapter.Fill(dsDataSet, "SystemIssuesDetails")

				End Using     ' SqlClient.SqlDataAdapter(scCommand)

			End Using     ' SqlClient.SqlCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try	' End Try

	End Sub		' FillSort method with transaction parameter method


	' Checks that an order by list names only columns of the SystemIssuesDetails table,
	' each optionally followed by ASC or DESC, and returns it unchanged.

	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

		' These must stay in step with the columns in the SELECT lists above; a column missing
		' here cannot be sorted on.
		Dim astrColumns() As String = {"fldSystemIssuesID", "fldSystemIssuesDetailsDate", "fldSystemIssuesDetailsComments"}

		' Nothing becomes an empty string here, and an empty or blank list then gives one part
		' with no words, so a missing sort order throws instead of producing a bare ORDER BY. A
		' trailing comma, as in "fldSystemIssuesID,", fails the same way.
		For Each strPart As String In (strOrderBy & "").Split(","c)

			' Only spaces separate a column from its direction. Several spaces in a row are fine,
			' but a tab leaves the pair as one word that matches no column.
			Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
			Dim blnValid As Boolean = False

			' Each comma separated part must be a column alone or a column plus one direction
			' word, so "fldSystemIssuesID DESC" passes and "fldSystemIssuesID DESC ASC" throws.
			If astrWords.Length = 1 OrElse astrWords.Length = 2 Then
				' Brackets around the name are ignored for the check, so
				' "[fldSystemIssuesDetailsDate]" and "fldSystemIssuesDetailsDate" are both
				' accepted.
				Dim strColumn As String = astrWords(0).TrimStart("["c).TrimEnd("]"c)
				For Each strName As String In astrColumns
					' Column names are compared without regard to case.
					If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then blnValid = True
				Next
				If blnValid AndAlso astrWords.Length = 2 Then
					' The direction word is also compared without regard to case, so "desc" is
					' accepted.
					blnValid = String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
						String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)
				End If
			End If

			' The message repeats the whole list, not just the failing part. The caller's general
			' Catch wraps this in a second ApplicationException.
			If Not blnValid Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

		Next

		' The list goes back exactly as given, brackets and letter case included; only its shape
		' and column names have been checked.
		Return OrderByTerm(strOrderBy)

	End Function	' CheckOrderBy method

#End Region

End Class

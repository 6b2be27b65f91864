Partial Friend NotInheritable Class clsDbSubOperation

#Region "Field Names"

	''' <summary>
	''' Retrieves data from table "SubOperation" ordered by an ORDER BY command.
	''' </summary>
	''' <remarks>
	''' Uses configuration name PcsConnectionString to open a connection to the database.
	''' Fills provided dataset. Does not need to open or close connection.
	''' </remarks>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="strOrderBy">String with column name(s) followed by ASC (ascending) or DESC (descending)</param>
	''' <param name="lngfldSubOperationID">Primary Key</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldSubOperationID As Int64)
		' Every failure except a thread abort leaves as ApplicationException with the original as
		' InnerException. The message names Fill for every overload, so the inner exception and
		' stack trace show which one ran.
		Try
			' strOrderBy is pasted into the SQL text as it stands, since ORDER BY cannot take a
			' parameter, so it is checked before the text is built. A rejected string throws
			' inside this Try and is wrapped a second time, giving a message such as
			' "clsDbSubOperation.Fill: Error retrieving data from table "SubOperation": Invalid
			' ORDER BY clause: 2 DESC".
			CheckSubOperationOrderBy(strOrderBy)
			' create sql to fill dataset
			Dim strSql As String = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation] WHERE [fldSubOperationID] = @fldSubOperationID ORDER BY " & OrderByTerm(strOrderBy)

			' create connection and open it
			Using scConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' This overload owns its connection, so it opens it itself. The Using block
				' disposes it even when Fill throws.
				scConn.Open()
				' create sql command
				Using scCommand As New SqlClient.SqlCommand(strSql, scConn)
					' create data adapter
					scCommand.CommandTimeout = 30
					' create parameters
					scCommand.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)
					' fill dataset
					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' Rows go into the table named "SubOperation", which Fill creates if the
						' dataset does not have it yet. Calling again on the same dataset adds the
						' rows a second time unless that table has a primary key, in which case
						' rows with the same key are updated.
						daAdapter.Fill(dsDataSet, "SubOperation")
					End Using
				End Using
				scConn.Close()
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Checks that an ORDER BY string only holds column names, each optionally followed by ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">String with column name(s) followed by ASC (ascending) or DESC (descending)</param>
	''' <exception cref="System.ApplicationException"></exception>
	Private Shared Sub CheckSubOperationOrderBy(ByVal strOrderBy As String)
		' Null or empty is let through without a check. A string of spaces is not empty and fails
		' the pattern, so it throws.
		If String.IsNullOrEmpty(strOrderBy) Then
			Return
		End If
		' Each item is optional spaces, then a name that starts with a letter or underscore and
		' may sit in square brackets, then optionally ASC or DESC. For example
		' "[fldSubOperationDate] DESC, fldOperatorCode" passes, while "2 DESC" and
		' "fldSubOperationDate DESC NULLS" fail.
		Dim strItem As String = "\s*\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?\s*"
		' The pattern is anchored at both ends and its items are joined only by commas, so the
		' whole string must be a list of column names. Anything else, such as a function call, a
		' quote or a semicolon, makes it throw before the string reaches any SQL text. IgnoreCase
		' lets "asc" and "Desc" pass too.
		If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^" & strItem & "(," & strItem & ")*$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If
	End Sub
#End Region

#Region "Sql Connection - No WHERE Clause - SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]"

	''' <summary>
	''' Retrieves data from table "SubOperation" with given SqlConnection.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="scConnection">SqlConnection to DB to grab schema from.</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
		Try
			' create sql to fill dataset
			Dim strSql As String = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				' create data adapter
				scCommand.CommandTimeout = 30
				' fill dataset
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Fill opens scConnection if it is closed and closes it again afterwards. A
					' connection that is already open is left open, so callers can run several
					' fills on one open connection.
					daAdapter.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Retrieves data from table "SubOperation" ordered by an ORDER BY command.
	''' </summary>
	''' <remarks>
	''' Uses a given SQL connection.
	''' Fills a data given dataset. Does not need to open or close connection.
	''' </remarks>
	''' <param name="dsDataSet">A dataset to fill with data.</param>
	''' <param name="strOrderBy">A String with column name(s) followed by ASC (ascending) or DESC (descending)</param>
	''' <param name="scConnection">An already instantiated but not necessarily open SqlConnection object.</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
		Try
			' The check runs before the SQL text is built, so nothing reaches the server when it
			' fails.
			CheckSubOperationOrderBy(strOrderBy)
			' create sql to fill dataset
			Dim strSql As String = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation] ORDER BY " & OrderByTerm(strOrderBy)

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				' create data adapter
				scCommand.CommandTimeout = 30
				' fill dataset
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub
#End Region

#Region "Sql Connection - WHERE Clause - SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]"

	''' <summary>
	''' Retrieves data from table "SubOperation" with given SqlConnection.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="scConnection">SqlConnection to DB to grab schema from.</param>
	''' <param name="aspParams">SQL WHERE clause parameters: fldSubOperationID, fldSubOperationDate, fldSubOperationWeight, fldOperatorCode, fldProductTypeID, fldSubOperationTransactionID, fldSubOperationKillNumber, fldSubOperationProductEAN, fldSubOperationProcessed, fldSubOperationCount, fldSubOperationExported, fldSubOperationProductCode, SubOperationMachineName</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			' create sql command and fill dataset
			' load query with default sql
			Dim strSql As String
			Dim aspParam As SqlClient.SqlParameter

			' create parameters
			Dim lstParams As New List(Of String)

			' create sql to fill dataset
			strSql = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

			' With no parameters the loop adds nothing, no WHERE is written and every row of the
			' table is loaded.
			For Each aspParam In aspParams
				' The name is written into the SQL text unchanged as the placeholder, so without
				' the leading '@' it would read as a column name. The check throws instead, and it
				' runs before anything is sent to the server.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' The parameter name serves as both the column name and the placeholder, so
				' callers must name each parameter after its column. For example
				' "@fldOperatorCode" gives "[fldOperatorCode] = @fldOperatorCode".
				lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next aspParam

			' bug fix, where conditions must be first!
			If lstParams.Count > 0 Then
				' All conditions are joined with AND, so a row must match every parameter. Two
				' parameters give "WHERE [fldOperatorCode] = @fldOperatorCode AND
				' [fldSubOperationExported] = @fldSubOperationExported".
				strSql = strSql & " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				' The timeout is 30 seconds. A query that runs longer ends in a SqlException,
				' which reaches the caller wrapped in ApplicationException.
				scCommand.CommandTimeout = 30
				' The caller's own SqlParameter objects are added here. A SqlParameter can sit in
				' only one SqlParameterCollection at a time, so each call needs parameter objects
				' that no other command holds.
				scCommand.Parameters.AddRange(aspParams)
				Using daAdpater As New SqlClient.SqlDataAdapter(scCommand)
					daAdpater.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Retrieves data from table "SubOperation" ordered by an ORDER BY command.
	''' </summary>
	''' <remarks>
	''' Does not open or close the incoming SqlConnection.
	''' Fills provided dataset.
	''' </remarks>
	''' <param name="dsDataSet">DataSet to fill with data.</param>
	''' <param name="strOrderBy">String with column name(s) followed by ASC (ascending) or DESC (descending)</param>
	''' <param name="scConnection">Sql Connection to DB to grab schema from.</param>
	''' <param name="aspParams">SQL WHERE clause parameters: fldSubOperationID, fldSubOperationDate, fldSubOperationWeight, fldOperatorCode, fldProductTypeID, fldSubOperationTransactionID, fldSubOperationKillNumber, fldSubOperationProductEAN, fldSubOperationProcessed, fldSubOperationCount, fldSubOperationExported, fldSubOperationProductCode, SubOperationMachineName</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			' create sql command and fill dataset
			' load query with default sql
			Dim strSql As String
			Dim aspParam As SqlClient.SqlParameter

			' create parameters
			Dim lstParams As New List(Of String)

			' create sql to fill dataset
			strSql = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next aspParam

			' T-SQL needs WHERE before ORDER BY, so the conditions are appended before the
			' ordering below.
			If lstParams.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			' add order
			CheckSubOperationOrderBy(strOrderBy)
			' The check runs after the parameter loop, so a parameter name without '@' is reported
			' before a bad ORDER BY string.
			strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				' Each SqlParameter may sit in one collection only, so the objects passed here
				' must not belong to another command.
				scCommand.Parameters.AddRange(aspParams)
				Using daAdpater As New SqlClient.SqlDataAdapter(scCommand)
					daAdpater.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Retrieves data from table "SubOperation" with given SqlConnection.
	''' </summary>
	''' <remarks>
	''' Strings are compared using like - strings may include following wildcards: %, _
	''' </remarks>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="scConnection">SqlConnection to DB to grab schema from.</param>
	''' <param name="aspParams">SQL WHERE clause parameters: fldSubOperationID, fldSubOperationDate, fldSubOperationWeight, fldOperatorCode, fldProductTypeID, fldSubOperationTransactionID, fldSubOperationKillNumber, fldSubOperationProductEAN, fldSubOperationProcessed, fldSubOperationCount, fldSubOperationExported, fldSubOperationProductCode, SubOperationMachineName</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			' create sql command and fill dataset
			' load query with default sql
			Dim strSql As String
			Dim aspParam As SqlClient.SqlParameter

			' create parameters
			Dim lstParams As New List(Of String)

			' create sql to fill dataset
			strSql = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Only a String value gets LIKE, while numbers, dates and booleans get =. A DBNull
				' or Nothing value is not a String, so it gets = as well. In a String value, % and
				' _ act as wildcards, so a literal one must be written as [%] or [_].
				If TypeOf aspParam.Value Is String Then
					lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next aspParam

			' bug fix, where conditions must be first!
			If lstParams.Count > 0 Then
				' A LIKE condition and an = condition combine with AND. For example
				' "@fldSubOperationProductEAN" = "123%" and "@fldSubOperationExported" = False
				' give "[fldSubOperationProductEAN] LIKE @fldSubOperationProductEAN AND
				' [fldSubOperationExported] = @fldSubOperationExported".
				strSql = strSql & " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				' Same rule as above: parameter objects already added to another command cannot be
				' added here.
				scCommand.Parameters.AddRange(aspParams)
				Using daAdpater As New SqlClient.SqlDataAdapter(scCommand)
					daAdpater.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Retrieves data from table "SubOperation" ordered by an ORDER BY command.
	''' </summary>
	''' <remarks>
	''' Does not open or close the incoming SqlConnection.
	''' Fills provided dataset.
	''' Strings are compared using like - strings may include following wildcards: %, _
	''' </remarks>
	''' <param name="dsDataSet">DataSet to fill with data.</param>
	''' <param name="strOrderBy">String with column name(s) followed by ASC (ascending) or DESC (descending)</param>
	''' <param name="scConnection">Sql Connection to DB to grab schema from.</param>
	''' <param name="aspParams">SQL WHERE clause parameters: fldSubOperationID, fldSubOperationDate, fldSubOperationWeight, fldOperatorCode, fldProductTypeID, fldSubOperationTransactionID, fldSubOperationKillNumber, fldSubOperationProductEAN, fldSubOperationProcessed, fldSubOperationCount, fldSubOperationExported, fldSubOperationProductCode, SubOperationMachineName</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			' create sql command and fill dataset
			' load query with default sql
			Dim strSql As String
			Dim aspParam As SqlClient.SqlParameter

			' create parameters
			Dim lstParams As New List(Of String)

			' create sql to fill dataset
			strSql = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Only String values get LIKE. A string with no % or _ matches just its own text.
				If TypeOf aspParam.Value Is String Then
					lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next aspParam

			If lstParams.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			' add order
			CheckSubOperationOrderBy(strOrderBy)
			' The LIKE and = conditions come first and the checked ordering last, as in "... WHERE
			' [fldOperatorCode] LIKE @fldOperatorCode ORDER BY fldSubOperationDate DESC".
			strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdpater As New SqlClient.SqlDataAdapter(scCommand)
					daAdpater.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub
#End Region

#Region "Sql Connection - WHERE fldSubOperationID - SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]"

	''' <summary>
	''' Retrieves data from table "SubOperation" with given SqlConnection and Primary Keys.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="scConnection">SqlConnection to DB to grab schema from.</param>
	''' <param name="lngfldSubOperationID">Primary Key</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSubOperationID As Int64)
		' The key is sent as a parameter. AddWithValue infers bigint from the Int64 value.
		Try
			' create sql to fill dataset
			Dim strSql As String = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation] WHERE [fldSubOperationID] = @fldSubOperationID"

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				' create data adapter
				scCommand.CommandTimeout = 30
				' create parameters
				scCommand.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)
				' fill dataset
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' When no row has this key, no rows are added and no exception is raised, so
					' the caller gets an empty table.
					daAdapter.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Retrieves data from table "SubOperation" ordered by an ORDER BY command.
	''' </summary>
	''' <remarks>
	''' Does not open or close the incoming SqlConnection.
	''' Fills provided dataset.
	''' </remarks>
	''' <param name="dsDataSet">DataSet to fill with data.</param>
	''' <param name="strOrderBy">String with column name(s) followed by ASC (ascending) or DESC (descending)</param>
	''' <param name="scConnection">Sql Connection to DB to grab schema from.</param>
	''' <param name="lngfldSubOperationID">Primary Key</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSubOperationID As Int64)
		Try
			' The key is a parameter, but the ordering is pasted into the text, so only the
			' ordering needs this check.
			CheckSubOperationOrderBy(strOrderBy)
			' create sql to fill dataset
			Dim strSql As String = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation] WHERE [fldSubOperationID] = @fldSubOperationID ORDER BY " & OrderByTerm(strOrderBy)

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				' create data adapter
				scCommand.CommandTimeout = 30
				' create parameters
				scCommand.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)
				' fill dataset
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub
#End Region

#Region "Sql Transaction - No WHERE Clause - SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]"

	''' <summary>
	''' Retrieves data from table "SubOperation" with given SqlTransaction.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="scConnection">Connection to DB to grab schema from.</param>
	''' <param name="stTransaction">Transaction to operate under.</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		' A connection that carries a local transaction only runs commands bound to that same
		' transaction, which is why stTransaction is handed to the command. The connection is
		' already open for as long as the transaction lives.
		Try
			' create sql to fill dataset
			Dim strSql As String = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' create data adapter
				scCommand.CommandTimeout = 30
				' fill dataset
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Fill runs inside stTransaction, so it sees that transaction's own
					' uncommitted changes. Rolling the transaction back does not remove rows
					' already placed in the dataset.
					daAdapter.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Retrieves data from table "SubOperation" ordered by an ORDER BY command.
	''' </summary>
	''' <remarks>
	''' Does not open or close the incoming SqlConnection.
	''' Fills provided dataset.
	''' </remarks>
	''' <param name="dsDataSet">DataSet to fill with data.</param>
	''' <param name="strOrderBy">String with column name(s) followed by ASC (ascending) or DESC (descending)</param>
	''' <param name="scConnection">Connection to DB to grab schema from.</param>
	''' <param name="stTransaction">Transaction to operate under.</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			' The ordering is checked before the command is bound to the transaction, so a bad
			' string throws without sending anything under it.
			CheckSubOperationOrderBy(strOrderBy)
			' create sql to fill dataset
			Dim strSql As String = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation] ORDER BY " & OrderByTerm(strOrderBy)

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' create data adapter
				scCommand.CommandTimeout = 30
				' fill dataset
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub
#End Region

#Region "Sql Transaction - WHERE - SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]"

	''' <summary>
	''' Retrieves data from table "SubOperation" with a given SqlTransaction.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="scConnection">Connection to DB to grab schema from.</param>
	''' <param name="stTransaction">Transaction to operate under.</param>
	''' <param name="aspParams">SQL WHERE clause parameters: fldSubOperationID, fldSubOperationDate, fldSubOperationWeight, fldOperatorCode, fldProductTypeID, fldSubOperationTransactionID, fldSubOperationKillNumber, fldSubOperationProductEAN, fldSubOperationProcessed, fldSubOperationCount, fldSubOperationExported, fldSubOperationProductCode, SubOperationMachineName</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Same as the connection overload, except that every command is bound to stTransaction,
		' which must belong to scConnection.
		Try
			' create sql command and fill dataset
			' load query with default sql
			Dim strSql As String
			Dim aspParam As SqlClient.SqlParameter

			' create parameters
			Dim lstParams As New List(Of String)

			' create sql to fill dataset
			strSql = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next aspParam

			' bug fix, where conditions must be first!
			If lstParams.Count > 0 Then
				' With no parameters no WHERE is written and the whole table is read inside the
				' transaction.
				strSql = strSql & " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Parameter objects must not already belong to another command's collection.
				scCommand.Parameters.AddRange(aspParams)
				Using daAdpater As New SqlClient.SqlDataAdapter(scCommand)
					daAdpater.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Retrieves data from table "SubOperation" ordered by an ORDER BY command.
	''' </summary>
	''' <remarks>
	''' Does not open or close the incoming SqlConnection.
	''' Fills provided dataset.
	''' </remarks>
	''' <param name="dsDataSet">DataSet to fill with data.</param>
	''' <param name="strOrderBy">String with column name(s) followed by ASC (ascending) or DESC (descending)</param>
	''' <param name="scConnection">Connection to DB to grab schema from.</param>
	''' <param name="stTransaction">Transaction to operate under.</param>
	''' <param name="aspParams">SQL WHERE clause parameters: fldSubOperationID, fldSubOperationDate, fldSubOperationWeight, fldOperatorCode, fldProductTypeID, fldSubOperationTransactionID, fldSubOperationKillNumber, fldSubOperationProductEAN, fldSubOperationProcessed, fldSubOperationCount, fldSubOperationExported, fldSubOperationProductCode, SubOperationMachineName</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			' create sql command and fill dataset
			' load query with default sql
			Dim strSql As String
			Dim aspParam As SqlClient.SqlParameter

			' create parameters
			Dim lstParams As New List(Of String)

			' create sql to fill dataset
			strSql = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next aspParam

			' WHERE must come before ORDER BY, so the conditions are appended first.
			If lstParams.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			' add order
			CheckSubOperationOrderBy(strOrderBy)
			' Only text that passed the check above is appended here.
			strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdpater As New SqlClient.SqlDataAdapter(scCommand)
					daAdpater.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Retrieves data from table "SubOperation" with a given SqlTransaction.
	''' </summary>
	''' <remarks>
	''' Strings are compared using like - strings may include following wildcards: %, _
	''' </remarks>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="scConnection">Connection to DB to grab schema from.</param>
	''' <param name="stTransaction">Transaction to operate under.</param>
	''' <param name="aspParams">SQL WHERE clause parameters: fldSubOperationID, fldSubOperationDate, fldSubOperationWeight, fldOperatorCode, fldProductTypeID, fldSubOperationTransactionID, fldSubOperationKillNumber, fldSubOperationProductEAN, fldSubOperationProcessed, fldSubOperationCount, fldSubOperationExported, fldSubOperationProductCode, SubOperationMachineName</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			' create sql command and fill dataset
			' load query with default sql
			Dim strSql As String
			Dim aspParam As SqlClient.SqlParameter

			' create parameters
			Dim lstParams As New List(Of String)

			' create sql to fill dataset
			strSql = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' String values get LIKE with % and _ as wildcards; all other values, DBNull
				' included, get =.
				If TypeOf aspParam.Value Is String Then
					lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next aspParam

			' bug fix, where conditions must be first!
			If lstParams.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Parameter objects must not already belong to another command's collection.
				scCommand.Parameters.AddRange(aspParams)
				Using daAdpater As New SqlClient.SqlDataAdapter(scCommand)
					daAdpater.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub

	''' <summary>
	''' Retrieves data from table "SubOperation" ordered by an ORDER BY command.
	''' </summary>
	''' <remarks>
	''' Does not open or close the incoming SqlConnection.
	''' Fills provided dataset.
	''' Strings are compared using like - strings may include following wildcards: %, _
	''' </remarks>
	''' <param name="dsDataSet">DataSet to fill with data.</param>
	''' <param name="strOrderBy">String with column name(s) followed by ASC (ascending) or DESC (descending)</param>
	''' <param name="scConnection">Connection to DB to grab schema from.</param>
	''' <param name="stTransaction">Transaction to operate under.</param>
	''' <param name="aspParams">SQL WHERE clause parameters: fldSubOperationID, fldSubOperationDate, fldSubOperationWeight, fldOperatorCode, fldProductTypeID, fldSubOperationTransactionID, fldSubOperationKillNumber, fldSubOperationProductEAN, fldSubOperationProcessed, fldSubOperationCount, fldSubOperationExported, fldSubOperationProductCode, SubOperationMachineName</param>
	''' <exception cref="System.ApplicationException"></exception>
	''' <exception cref="System.Threading.ThreadAbortException"></exception>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Same steps as FillLike, with the checked ordering appended after the conditions and the
		' command bound to stTransaction.
		Try
			' create sql command and fill dataset
			' load query with default sql
			Dim strSql As String
			Dim aspParam As SqlClient.SqlParameter

			' create parameters
			Dim lstParams As New List(Of String)

			' create sql to fill dataset
			strSql = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' String values get LIKE and all other values get =, so a date or number never
				' gets wildcard matching.
				If TypeOf aspParam.Value Is String Then
					lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next aspParam

			If lstParams.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			' add order
			CheckSubOperationOrderBy(strOrderBy)
			' The ordering always comes last, after any WHERE conditions.
			strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

			' create sql command
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdpater As New SqlClient.SqlDataAdapter(scCommand)
					daAdpater.Fill(dsDataSet, "SubOperation")
				End Using
			End Using
		Catch exc As Threading.ThreadAbortException
			' Do not log or display exception caused by Response.End()
			Throw
		Catch exc As Exception
			' Some other exception - wrap and throw

			Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & exc.Message, exc)
		End Try
	End Sub
#End Region

#Region "Sql Transaction - WHERE fldSubOperationID - SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]"
#End Region

End Class

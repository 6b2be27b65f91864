' Reads rows of the KillDestination table into DataSets. Every method selects the same fifteen
' columns and differs only in how the WHERE and ORDER BY clauses are built and where the
' connection comes from. Filters arrive as SqlParameter objects whose names double as column
' names. Each becomes an equality test or, for string values in the Like variants, a LIKE test,
' and all tests are joined with AND. The GetDataSet and GetRecord methods run on the caller's open
' connection and optional transaction and return a new clsDsKillDestination. The Fill methods open
' their own connection from Connection.PcsConnectionString and load into a DataSet the caller
' supplies.
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKillDestination

#Region " GetDataSet "

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Get a dataset of records from the database.
	''' </summary>
	''' <param name="strOrderBy">The column to order records by</param>
	''' <param name="scConnection">A valid, open SQL connection</param>
	''' <returns>clsDsKillDestination</returns>
	''' ----------------------------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, _
		scConnection As SqlConnection, stTransaction As SqlTransaction, _
		ParamArray aspParams As SqlParameter()) As clsDsKillDestination

		' Runs an equality-filtered, sorted select on the caller's connection and transaction and
		' returns a new clsDsKillDestination. With no parameters every row of the table comes
		' back, ordered by whatever OrderByTerm produces from strOrderBy.
		Dim dsDataSet As clsDsKillDestination
		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListOfDesiredFields As List(Of String)

		Try
			' Collects one test per parameter. It stays empty when no parameters are passed, so
			' the WHERE clause is left out and the whole table is read.
			aListOfDesiredFields = New List(Of String)

			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			' Add the parameterised where clause and parameters				
			For Each aspParam In aspParams
				' The name is used both as the placeholder and, without its '@', as the column
				' name, so it must start with '@' and be spelled exactly like a KillDestination
				' column. This exception is thrown inside the Try, so the caller sees it wrapped
				' by the general Catch below, after the method label.
				If aspParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
			
				' Trim removes every '@' at either end, so a parameter named
				' @fldKillDestinationCode adds the test [fldKillDestinationCode] =
				' @fldKillDestinationCode.
				aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " = " & aspParam.ParameterName)
			Next
			If aListOfDesiredFields.Count > 0 Then
				' Two parameters, @fldKillDestinationState and @fldKillDestinationActive, give "
				' WHERE [fldKillDestinationState] = @fldKillDestinationState AND
				' [fldKillDestinationActive] = @fldKillDestinationActive". The tests appear in the
				' order the parameters were passed.
				strSQL = strSQL & " WHERE " & Join(aListOfDesiredFields.ToArray, " AND ")
			End If

			' The sort text is pasted into the SQL, so only column names, each with an
			' optional ASC or DESC, are let through. "[fldKillDestinationName] DESC,
			' fldKillDestinationCode" passes, while a quote, semicolon, parenthesis or dash
			' fails.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' A Nothing sort text skips this check and goes straight to OrderByTerm. Any other
				' text that fails the pattern stops the call before the SQL is run, and its
				' message reaches the caller wrapped by the general Catch.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' Add the order by clause to sort the records OK.
			strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

			' The command is tied to the caller's transaction. SqlClient refuses to run a command
			' on a connection with a pending local transaction unless the command carries that
			' transaction, so stTransaction must be that transaction, or Nothing when none is
			' open.
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				' The timeout is in seconds. A query that runs longer raises a SqlException, which
				' the general Catch wraps.
				cmdCommand.CommandTimeout = 30
				' Add the parameters so the SQL statement can access them.
				cmdCommand.Parameters.AddRange(aspParams)

				' AddRange attaches the caller's SqlParameter objects to this command's
				' collection. A SqlParameter can belong to only one collection at a time, so each
				' call needs parameter objects that were not already added to another command.
				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					' Create and fill the DataSet.
					dsDataSet = New clsDsKillDestination
					' Rows go into the DataSet's KillDestination table because that name is
					' passed. With no matching rows the table is simply empty and the DataSet is
					' still returned. Fill leaves an already open connection open, so the caller
					' keeps ownership of scConnection.
					daDataAdapter.Fill(dsDataSet, "KillDestination")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' A ThreadAbortException is rethrown as is, so the abort is not hidden inside an
			' ApplicationException by the Catch that follows.
			Throw

		Catch ex As Exception
			' Any other failure, including the name and sort checks above, becomes an
			' ApplicationException. Its message starts with this label and its InnerException
			' keeps the original error. The same GetDataSet label is used by all four methods of
			' this region.
			Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

		' Only reached when the fill succeeded, so dsDataSet is always assigned by this point.
		Return dsDataSet

	End Function

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Get a dataset of records from the database.
	''' </summary>
	''' <param name="scConnection">A valid, open SQL connection</param>
	''' <returns>clsDsKillDestination</returns>
	''' ----------------------------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataSetLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsKillDestination

		' Follows the same flow as GetDataSetSort but with no ORDER BY, so the row order is
		' whatever SQL Server returns. String parameters are matched with LIKE instead of
		' equality.
		Dim dsDataSet As clsDsKillDestination
		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListOfDesiredFields As List(Of String)

		Try
			aListOfDesiredFields = New List(Of String)

			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			' Add the parameterised where clause and parameters				
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
			
				' The operator depends on the runtime type of Value, not on SqlDbType. A String
				' gives LIKE, while numbers, booleans, dates and a Nothing or DBNull value give
				' '='. For example, @fldKillDestinationName with value "North%" gives
				' [fldKillDestinationName] LIKE @fldKillDestinationName and matches names starting
				' with North.
				If TypeOf aspParam.Value Is String Then
					' No wildcards are added here. Any % or _ must already be in the value, and a
					' string without them behaves much like an equality test.
					aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " LIKE " & aspParam.ParameterName)
				Else
					aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " = " & aspParam.ParameterName)
				End If
			Next
			If aListOfDesiredFields.Count > 0 Then
				' A mixed call with @fldKillDestinationCity = "S%" and @fldKillDestinationActive =
				' True gives " WHERE [fldKillDestinationCity] LIKE @fldKillDestinationCity AND
				' [fldKillDestinationActive] = @fldKillDestinationActive".
				strSQL = strSQL & " WHERE " & Join(aListOfDesiredFields.ToArray, " AND ")
			End If

			' Runs on the caller's connection and transaction under the same rules as
			' GetDataSetSort.
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' Add the parameters so the SQL statement can access them.
				cmdCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					' Create and fill the DataSet.
					dsDataSet = New clsDsKillDestination
					' Each call builds a new clsDsKillDestination, so rows from earlier calls are
					' never merged with these.
					daDataAdapter.Fill(dsDataSet, "KillDestination")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The label reads GetDataSet even in this Like method, so logs show that label for
			' failures here.
			Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

		Return dsDataSet

	End Function

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Get a dataset of records from the database.
	''' </summary>
	''' <param name="strOrderBy">The column to order records by</param>
	''' <param name="scConnection">A valid, open SQL connection</param>
	''' <returns>clsDsKillDestination</returns>
	''' ----------------------------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataSetLikeSort(strOrderBy As String, _
		scConnection As SqlConnection, stTransaction As SqlTransaction, _
		ParamArray aspParams As SqlParameter()) As clsDsKillDestination

		' Combines the LIKE-or-equality filter of GetDataSetLike with the checked sort of
		' GetDataSetSort, on the caller's connection and transaction, and returns a new
		' clsDsKillDestination.
		Dim dsDataSet As clsDsKillDestination
		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListOfDesiredFields As List(Of String)

		Try
			aListOfDesiredFields = New List(Of String)

			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			' Add the parameterised where clause and parameters				
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
			
				' String values get LIKE and all others get '=', by the same type test as
				' GetDataSetLike.
				If TypeOf aspParam.Value Is String Then
					aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " LIKE " & aspParam.ParameterName)
				Else
					aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " = " & aspParam.ParameterName)
				End If
			Next
			If aListOfDesiredFields.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aListOfDesiredFields.ToArray, " AND ")
			End If

			' The sort text is checked after the WHERE clause is built but before any SQL is run,
			' so a rejected sort never reaches the database. The rules are the same as in
			' GetDataSetSort.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' Add the order by clause to sort the records OK.
			strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

			' The filter values travel only as parameters. The sort text is the only caller text
			' placed into the SQL itself, which is why it is checked above.
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' Add the parameters so the SQL statement can access them.
				cmdCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					' Create and fill the DataSet.
					dsDataSet = New clsDsKillDestination
					' The results go into the KillDestination table of the new DataSet, so the
					' typed table holds them rather than a default "Table".
					daDataAdapter.Fill(dsDataSet, "KillDestination")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' This error text carries the same GetDataSet label as the other methods of this
			' region.
			Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

		Return dsDataSet

	End Function

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Get a dataset of records from the database.
	''' </summary>
	''' <param name="scConnection">A valid, open SQL connection</param>
	''' <param name="lngfldKillDestinationID">The SQL query parameter @fldKillDestinationID</param>
	''' <returns>clsDsKillDestination</returns>
	''' ----------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldKillDestinationID As Long) As clsDsKillDestination

		' Reads the rows whose fldKillDestinationID equals the given key into a new
		' clsDsKillDestination. A key with no row gives an empty table, not an error.
		Dim dsDataSet As clsDsKillDestination
		Dim strSQL As String

		Try
			' The filter is fixed in the SQL, so the parameter name checks of the ParamArray
			' overloads are not needed here.
			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination] WHERE [fldKillDestinationID] = @fldKillDestinationID"

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				' AddWithValue on the next line infers the SQL type from the Long argument, which
				' maps to bigint.
				cmdCommand.CommandTimeout = 30
				' Add the parameters so the SQL statement can access them.
				cmdCommand.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					' Create and fill the DataSet.
					dsDataSet = New clsDsKillDestination
					' This fill uses the caller's connection and transaction, so it sees the rows
					' as that transaction sees them.
					daDataAdapter.Fill(dsDataSet, "KillDestination")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Any failure here is wrapped under the GetDataSet label with the original as
			' InnerException.
			Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

		Return dsDataSet

	End Function

#End Region

#Region " GetRecord "

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Get a dataset of records from the database.
	''' </summary>
	''' <param name="scConnection">A valid, open SQL connection</param>
	''' <param name="lngfldKillDestinationID">The SQL query parameter @fldKillDestinationID</param>
	''' <returns>clsDsKillDestination</returns>
	''' ----------------------------------------------------------------------------------------------------
	Friend Overloads Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldKillDestinationID As Long) As clsDsKillDestination

		' Runs the same select by key as the Long overload of GetDataSet. Only the error label
		' differs, so either can be used for a single key.
		Dim dsDataSet As clsDsKillDestination
		Dim strSQL As String

		Try
			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination] WHERE [fldKillDestinationID] = @fldKillDestinationID"

			' Like the other caller-connection methods, this needs scConnection open and
			' stTransaction matching any pending transaction on it.
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' Add the parameters so the SQL statement can access them.
				cmdCommand.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					' Create and fill the DataSet.
					dsDataSet = New clsDsKillDestination
					daDataAdapter.Fill(dsDataSet, "KillDestination")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Errors carry the GetRecord label, unlike the GetDataSet overload that runs the same
			' SQL.
			Throw New ApplicationException("clsDbKillDestination.GetRecord: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

		Return dsDataSet

	End Function

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Get a dataset of records from the database.
	''' </summary>
	''' <param name="scConnection">A valid, open SQL connection</param>
	''' <returns>clsDsKillDestination</returns>
	''' ----------------------------------------------------------------------------------------------------
	Friend Overloads Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsKillDestination

		' Applies the same equality filter as GetDataSetSort, without ORDER BY. Despite the name,
		' it returns every matching row, and all rows when no parameters are given.
		Dim dsDataSet As clsDsKillDestination
		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListOfDesiredFields As List(Of String)

		Try
			aListOfDesiredFields = New List(Of String)

			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			' Add the parameterised where clause and parameters				
			For Each aspParam In aspParams
				' Names need the leading '@' and must match a column name, because the column in
				' each test is taken from the name.
				If aspParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
			
				' Each parameter adds one equality test, for example [fldKillDestinationActive] =
				' @fldKillDestinationActive.
				aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " = " & aspParam.ParameterName)
			Next
			If aListOfDesiredFields.Count > 0 Then
				' The tests are joined with AND, so a row must meet all of them.
				strSQL = strSQL & " WHERE " & Join(aListOfDesiredFields.ToArray, " AND ")
			End If

			' The caller's SqlParameter objects are added to this command, so they cannot be
			' reused on another command afterwards.
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' Add the parameters so the SQL statement can access them.
				cmdCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					' Create and fill the DataSet.
					dsDataSet = New clsDsKillDestination
					' The rows are loaded into a new clsDsKillDestination, with an empty table
					' when nothing matches.
					daDataAdapter.Fill(dsDataSet, "KillDestination")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetRecord: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

		Return dsDataSet

	End Function

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Get a dataset of records from the database.
	''' </summary>
	''' <param name="scConnection">A valid, open SQL connection</param>
	''' <returns>clsDsKillDestination</returns>
	''' ----------------------------------------------------------------------------------------------------
	Friend Overloads Shared Function GetRecordLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsKillDestination

		' Same as GetDataSetLike apart from the GetRecord error label. String values are matched
		' with LIKE, all others with '='.
		Dim dsDataSet As clsDsKillDestination
		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListOfDesiredFields As List(Of String)

		Try
			aListOfDesiredFields = New List(Of String)

			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			' Add the parameterised where clause and parameters				
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
			
				' The operator is chosen from the value's runtime type, as in GetDataSetLike.
				If TypeOf aspParam.Value Is String Then
					aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " LIKE " & aspParam.ParameterName)
				Else
					aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " = " & aspParam.ParameterName)
				End If
			Next
			If aListOfDesiredFields.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aListOfDesiredFields.ToArray, " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' Add the parameters so the SQL statement can access them.
				cmdCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					' Create and fill the DataSet.
					dsDataSet = New clsDsKillDestination
					daDataAdapter.Fill(dsDataSet, "KillDestination")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Failures, including a parameter name without '@', are wrapped under the GetRecord
			' label.
			Throw New ApplicationException("clsDbKillDestination.GetRecord: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

		Return dsDataSet

	End Function

#End Region

#Region " Fill "

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Fill the dataset.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill</param>
	''' ----------------------------------------------------------------------------------------------------
	Friend Shared Sub Fill(dsDataSet As DataSet)

		' Loads the whole table, unfiltered and unsorted, into the caller's DataSet. It uses its
		' own connection, so it runs outside any transaction the caller holds.
		Dim strSQL As String

		Try
			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			' A new connection is opened from Connection.PcsConnectionString on each call. Using
			' disposes it even when the fill throws.
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30

					' When the caller's DataSet already has a KillDestination table, Fill adds
					' rows to it. If that table has a primary key, rows with a matching key are
					' refreshed instead of added; otherwise repeated calls add the same rows
					' again. A DataSet without that table gets one created.
					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						' Create and fill the DataSet.
						daDataAdapter.Fill(dsDataSet, "KillDestination")
					End Using
				End Using

				' Close is reached only on success. On failure the Using block still closes the
				' connection when it disposes it.
				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' All Fill overloads use this same Fill label in their error text, so the label does
			' not tell them apart.
			Throw New ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

	End Sub

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Fill the dataset.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill</param>
	''' <param name="strOrderBy">The column to order records by</param>
	''' ----------------------------------------------------------------------------------------------------
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)

		' Loads the whole table, ordered by the checked sort text, into the caller's DataSet over
		' a connection of its own.
		Dim strSQL As String

		Try
			' The sort text is checked before the SQL is built, with the same rules as in
			' GetDataSetSort.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' With no filter, the ORDER BY clause follows the table name directly. When strOrderBy
			' is Nothing, what OrderByTerm returns for Nothing decides the clause.
			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination] ORDER BY " & OrderByTerm(strOrderBy)

			' The connection is opened only after the sort check has passed, so a rejected sort
			' never opens one.
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						' Create and fill the DataSet.
						daDataAdapter.Fill(dsDataSet, "KillDestination")
					End Using
				End Using

				' Close is reached only on the success path; Using still closes the connection
				' after a failure.
				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

	End Sub

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Fill the dataset.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill</param>
	''' <param name="aspParams">The SQL query parameters</param>
	''' ----------------------------------------------------------------------------------------------------
	Friend Shared Sub Fill(dsDataSet As DataSet, ParamArray aspParams As SqlParameter())

		' Loads an equality-filtered result into the caller's DataSet over a new connection. With
		' no parameters it reads the whole table, like Fill(dsDataSet).
		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListOfDesiredFields As List(Of String)

		Try
			aListOfDesiredFields = New List(Of String)

			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			' Add the parameterised where clause and parameters				
			For Each aspParam In aspParams
				' Names must start with '@' and match a column, because the column in each test
				' comes from the name.
				If aspParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
			
				' Trim strips the '@', so @fldKillDestinationPostcode becomes the test
				' [fldKillDestinationPostcode] = @fldKillDestinationPostcode.
				aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " = " & aspParam.ParameterName)
			Next
			If aListOfDesiredFields.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aListOfDesiredFields.ToArray, " AND ")
			End If

			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()

				' The command has no transaction because the connection is new and belongs to this
				' call alone.
				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30
					' Add the parameters so the SQL statement can access them.
					cmdCommand.Parameters.AddRange(aspParams)

					' Rows are added to the caller's KillDestination table under the same merge
					' rules as Fill(dsDataSet).
					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						' Create and fill the DataSet.
						daDataAdapter.Fill(dsDataSet, "KillDestination")
					End Using
				End Using

				' On this path the connection is closed before Using disposes it.
				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Errors are wrapped under the shared Fill label.
			Throw New ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

	End Sub

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Fill the dataset.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill</param>
	''' <param name="strOrderBy">The column to order records by</param>
	''' <param name="aspParams">The SQL query parameters</param>
	''' ----------------------------------------------------------------------------------------------------
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams As SqlParameter())

		' Applies an equality filter and the checked sort, then loads the result into the caller's
		' DataSet over a new connection.
		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListOfDesiredFields As List(Of String)

		Try
			aListOfDesiredFields = New List(Of String)

			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			' Add the parameterised where clause and parameters				
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
			
				' Each parameter adds one equality test. The tests are joined with AND below, in
				' the order the parameters were passed.
				aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " = " & aspParam.ParameterName)
			Next
			If aListOfDesiredFields.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aListOfDesiredFields.ToArray, " AND ")
			End If

			' The sort is checked after the WHERE clause is built and before the connection is
			' opened, so a rejected sort never opens a connection.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' Add the order by clause to sort the records OK.
			strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

			' A private connection is used, so no caller transaction is involved.
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30
					' Add the parameters so the SQL statement can access them.
					cmdCommand.Parameters.AddRange(aspParams)

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						' Create and fill the DataSet.
						daDataAdapter.Fill(dsDataSet, "KillDestination")
					End Using
				End Using

				' Close runs only after a successful fill.
				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' A rejected sort or parameter name shows up here as the inner exception under the
			' Fill label.
			Throw New ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

	End Sub

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Fill the dataset.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill</param>
	''' <param name="aspParams">The SQL query parameters</param>
	''' ----------------------------------------------------------------------------------------------------
	Friend Shared Sub FillLike(dsDataSet As DataSet, ParamArray aspParams As SqlParameter())

		' Applies the LIKE-or-equality filter of GetDataSetLike and loads the result unsorted into
		' the caller's DataSet over a new connection.
		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListOfDesiredFields As List(Of String)

		Try
			aListOfDesiredFields = New List(Of String)

			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			' Add the parameterised where clause and parameters				
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
			
				' String values get LIKE, so the caller puts any % or _ wildcards in the value.
				' Non-strings, including Nothing or DBNull, get '='.
				If TypeOf aspParam.Value Is String Then
					aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " LIKE " & aspParam.ParameterName)
				Else
					aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " = " & aspParam.ParameterName)
				End If
			Next
			If aListOfDesiredFields.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aListOfDesiredFields.ToArray, " AND ")
			End If

			' A connection is opened per call and closed by Using whether or not the fill
			' succeeds.
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30
					' Add the parameters so the SQL statement can access them.
					cmdCommand.Parameters.AddRange(aspParams)

					' The rows are added to the caller's KillDestination table under the same
					' merge rules as the other Fill methods.
					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						' Create and fill the DataSet.
						daDataAdapter.Fill(dsDataSet, "KillDestination")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Errors are wrapped under the Fill label, like every other Fill overload.
			Throw New ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

	End Sub

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Fill the dataset.
	''' </summary>
	''' <param name="dsDataSet">The dataset to fill</param>
	''' <param name="strOrderBy">The column to order records by</param>
	''' <param name="aspParams">The SQL query parameters</param>
	''' ----------------------------------------------------------------------------------------------------
	Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams As SqlParameter())

		' The fullest variant: LIKE-or-equality filter, checked sort, its own connection and the
		' caller's DataSet.
		Dim strSQL As String
		Dim aspParam As SqlParameter
		Dim aListOfDesiredFields As List(Of String)

		Try
			aListOfDesiredFields = New List(Of String)

			strSQL	= "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			' Add the parameterised where clause and parameters				
			For Each aspParam In aspParams
				If aspParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
			
				' The operator is chosen from the value's runtime type: String gives LIKE and
				' anything else gives '='.
				If TypeOf aspParam.Value Is String Then
					aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " LIKE " & aspParam.ParameterName)
				Else
					aListOfDesiredFields.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "]" & " = " & aspParam.ParameterName)
				End If
			Next
			If aListOfDesiredFields.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aListOfDesiredFields.ToArray, " AND ")
			End If

			' The check comes before the connection is opened, so an invalid sort fails without
			' any database work.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' Add the order by clause to sort the records OK.
			strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

			' The query runs on a new connection, outside any transaction the caller may hold.
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30
					' Add the parameters so the SQL statement can access them.
					cmdCommand.Parameters.AddRange(aspParams)

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						' Create and fill the DataSet.
						daDataAdapter.Fill(dsDataSet, "KillDestination")
					End Using
				End Using

				' The connection is closed on success; Using covers the failure path.
				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Failures from the checks, the connection or the query all arrive here and are
			' wrapped under the Fill label.
			Throw New ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

End Class

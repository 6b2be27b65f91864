' Reads rows of the PosBarcodeFormats table (columns ID, PrefixMatch and DataFormat) through
' shared query methods that differ only in how they build the WHERE and ORDER BY parts of one
' SELECT. Methods returning clsDsPosBarcodeFormats open and close their own connection from
' modGlobals.Connection.PcsConnectionString and fill the whole result into that data set. The
' GetDataRow family instead runs on a connection the caller supplies and hands back only the first
' row, or Nothing. Caller-supplied SqlParameter names become column names in the WHERE clause, and
' sort text is checked against SortListPattern before it is concatenated. Every failure except a
' thread abort surfaces as an ApplicationException wrapping the original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosBarcodeFormats

#Region " SELECT FUNCTIONS "

	'******************************************************************************
	'	GetDataSet
	'
	'	Description:
	'	Returns table data as a DataSet
	'******************************************************************************
	Friend Shared Function GetDataSet() As clsDsPosBarcodeFormats
		' The whole body sits in the Try, so connection, command and fill errors all reach the
		' wrapping Catch below.
		Try
			' With no WHERE or ORDER BY, every row comes back in whatever order the server
			' chooses. An empty table gives a data set with no rows rather than Nothing.
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

			' This method owns the connection and disposes it, so nothing opened here outlives the
			' call.
			Using adoConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				adoConnection.Open()
				Using adoCommand As New SqlCommand(strSql, adoConnection)
					' The timeout is in seconds. A query running longer raises an SqlException,
					' which the outer Catch wraps like any other failure.
					adoCommand.CommandTimeout = 30
					Using adoDataAdapter As New SqlDataAdapter(adoCommand)
						Dim dsReturnData As New clsDsPosBarcodeFormats
						' Fill maps the result set onto the data set's table named
						' "PosBarcodeFormats" and adds that table if the data set lacks it, so
						' callers read the rows from that table name.
						adoDataAdapter.Fill(dsReturnData, "PosBarcodeFormats")
						' Assigning to the function name sets the return value without leaving the
						' method, so the Using blocks still dispose the adapter and command. The
						' data set is not in a Using and stays usable by the caller.
						GetDataSet = dsReturnData
					End Using
				End Using
				' End Using would also close the connection on any exit path, including an
				' exception thrown by Fill.
				adoConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Rethrowing a thread abort unchanged keeps it from being turned into an
			' ApplicationException below, so callers still see it as an abort.
			Throw
		Catch ex As Exception
			' Wraps every other error with the method and table names plus the inner message. The
			' original stays available as InnerException for its stack and SQL error numbers.
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataSet: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try
	End Function

	'******************************************************************************
	'	GetDataSetSort
	'
	'	Description:
	'	Returns table data as a DataSet and sorted as specified
	'******************************************************************************
	Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsPosBarcodeFormats
		Try
			' The sort text is pasted into the SQL as is, so it must match this pattern:
			' at least one column name, each with an optional ASC or DESC. "[PrefixMatch]
			' DESC, [ID]" passes. An empty string fails, and so does any text holding a
			' semicolon, quote, hyphen or parenthesis. Either way the check throws before a
			' connection is opened. A null strOrderBy makes Regex.IsMatch throw, and that
			' error is wrapped below as well.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			' strOrderBy follows ORDER BY verbatim, so SQL Server resolves the column names in it
			' against PosBarcodeFormats. An unknown column name can pass the pattern check and
			' then fail at Fill, where the Catch below reports it.
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] " &
				"FROM [PosBarcodeFormats] ORDER BY " & strOrderBy

			Using adoConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				adoConnection.Open()
				Using adoCommand As New SqlCommand(strSql, adoConnection)
					adoCommand.CommandTimeout = 30
					Using adoDataAdapter As New SqlDataAdapter(adoCommand)
						Dim dsReturnData As New clsDsPosBarcodeFormats
						' The rows arrive in ORDER BY order, and Fill adds them to the table in
						' that order.
						adoDataAdapter.Fill(dsReturnData, "PosBarcodeFormats")
						GetDataSetSort = dsReturnData
					End Using
				End Using
				adoConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' A rejected sort expression also lands here and is wrapped a second time, so the text
			' of the rejected sort appears inside this message.
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataSet: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try
	End Function

	'******************************************************************************
	'	GetDataSet
	'
	'	Description:
	'	Returns table data as a DataSet with the specified WHERE value
	'******************************************************************************
	Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsPosBarcodeFormats
		Try
			' Collects one "column = parameter" clause per SqlParameter before they are joined.
			Dim aryWhere As New List(Of String)
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

			' When no parameters are passed, the loop is skipped and the query returns the whole
			' table, the same as the parameterless GetDataSet.
			For Each spParam As SqlParameter In aspParams
				' A name without the leading "@" is rejected here, before any SQL runs or any
				' connection is opened.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column name comes from the parameter name: "@PrefixMatch" becomes
				' "[PrefixMatch] = @PrefixMatch". The name is bracketed but not checked, so it
				' must name an existing column or the query fails at Fill.
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' The clauses are ANDed, so a row must match every parameter. Passing "@ID" = 3 and
			' "@PrefixMatch" = "A1" gives "WHERE [ID] = @ID AND [PrefixMatch] = @PrefixMatch".
			If aryWhere.Count > 0 Then strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")

			Using adoConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				adoConnection.Open()
				Using adoCommand As New SqlCommand(strSql, adoConnection)
					adoCommand.CommandTimeout = 30

					' These SqlParameter objects fill the placeholders named above, so values go
					' to the server as parameters and are never spliced into the SQL text. A
					' DBNull value compared with "=" matches no rows under the default ANSI null
					' handling.
					adoCommand.Parameters.AddRange(aspParams)

					Using adoDataAdapter As New SqlDataAdapter(adoCommand)
						Dim dsReturnData As New clsDsPosBarcodeFormats()
						' Each call builds and returns a new data set; no result is kept between
						' calls.
						adoDataAdapter.Fill(dsReturnData, "PosBarcodeFormats")
						GetDataSet = dsReturnData
					End Using
				End Using
				adoConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataSet: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try
	End Function

	'******************************************************************************
	'	GetDataSetSort
	'
	'	Description:
	'	Returns a data set of records that match the parameter values, sorted as
	'	specified
	'******************************************************************************
	Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsPosBarcodeFormats
		Try
			' The WHERE list is built exactly as in the parameter-only GetDataSet; the sort is
			' added afterwards.
			Dim aryWhere As New List(Of String)
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
						spParam.ParameterName)
				End If
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' WHERE must come before ORDER BY, which is why the sort text is appended only after
			' this line.
			If aryWhere.Count > 0 Then strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			' Checked after the parameter names, so a bad "@" name is reported before a bad sort.
			' Either way nothing has reached the database yet.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			' Example: "[ID] DESC" with "@PrefixMatch" gives "... WHERE [PrefixMatch] =
			' @PrefixMatch ORDER BY [ID] DESC".
			strSql &= " ORDER BY " & strOrderBy

			Using adoConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				adoConnection.Open()
				Using adoCommand As New SqlCommand(strSql, adoConnection)
					adoCommand.CommandTimeout = 30
					' The parameters serve only the WHERE placeholders; the sort text carries
					' none.
					adoCommand.Parameters.AddRange(aspParams)
					Using adoDataAdapter As New SqlDataAdapter(adoCommand)
						Dim dsReturnData As New clsDsPosBarcodeFormats
						adoDataAdapter.Fill(dsReturnData, "PosBarcodeFormats")
						GetDataSetSort = dsReturnData
					End Using
				End Using
				adoConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataSet: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try
	End Function

	'******************************************************************************
	'	GetDataSetLike
	'
	'	Description:
	'	Returns a data set of records that match the parameter values
	'******************************************************************************
	Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsPosBarcodeFormats
		Try
			Dim aryWhere As New List(Of String)
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

			' Each parameter picks its own operator, so one call can mix pattern matches and exact
			' matches.
			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The runtime type of Value decides the operator. A String gives LIKE, while
				' integers, DBNull and an unset Value (Nothing, which is not a String) fall
				' through to "=".
				If TypeOf spParam.Value Is String Then
					' With LIKE, "%" and "_" in the value act as wildcards, so "@PrefixMatch" =
					' "AB%" matches "AB", "ABC" and "AB12". A literal "%" or "_" has to be
					' bracketed, as "[%]", to match itself.
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Non-string values are compared exactly, so "@ID" = 5 gives "[ID] = @ID" even
					' in this LIKE method.
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' The parts are ANDed: "@PrefixMatch" = "9%" and "@ID" = 2 give "WHERE [PrefixMatch]
			' LIKE @PrefixMatch AND [ID] = @ID".
			If aryWhere.Count > 0 Then strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")

			Using adoConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				adoConnection.Open()
				Using adoCommand As New SqlCommand(strSql, adoConnection)
					adoCommand.CommandTimeout = 30
					' A string value is sent as the LIKE pattern itself, so the only wildcards are
					' the ones the caller put in it.
					adoCommand.Parameters.AddRange(aspParams)
					Using adoDataAdapter As New SqlDataAdapter(adoCommand)
						Dim dsReturnData As New clsDsPosBarcodeFormats
						adoDataAdapter.Fill(dsReturnData, "PosBarcodeFormats")
						GetDataSetLike = dsReturnData
					End Using
				End Using
				adoConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataSet: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try
	End Function

	'******************************************************************************
	'	GetDataSetLikeSort
	'
	'	Description:
	'	Returns a data set of records that match the parameter values sorted as
	'	specified
	'******************************************************************************
	Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsPosBarcodeFormats
		Try
			Dim aryWhere As New List(Of String)
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Uses the same operator choice as GetDataSetLike; only the ORDER BY suffix
				' differs.
				If TypeOf spParam.Value Is String Then
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If aryWhere.Count > 0 Then strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
			' Checked after the WHERE build, but a failure here still throws before any connection
			' is opened.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			' Example result: "... WHERE [PrefixMatch] LIKE @PrefixMatch ORDER BY [PrefixMatch]
			' DESC".
			strSql &= " ORDER BY " & strOrderBy

			Using adoConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				adoConnection.Open()
				Using adoCommand As New SqlCommand(strSql, adoConnection)
					adoCommand.CommandTimeout = 30
					adoCommand.Parameters.AddRange(aspParams)
					Using adoDataAdapter As New SqlDataAdapter(adoCommand)
						Dim dsReturnData As New clsDsPosBarcodeFormats
						adoDataAdapter.Fill(dsReturnData, "PosBarcodeFormats")
						GetDataSetLikeSort = dsReturnData
					End Using
				End Using
				adoConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataSet: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try
	End Function

	'******************************************************************************
	'	GetDataSet
	'
	'	Description:
	'	Returns table data as a DataSet
	'******************************************************************************
	Friend Shared Function GetDataSet(intID As Integer) As clsDsPosBarcodeFormats
		Try
			' When no row has this ID, the returned data set holds an empty table; a missing ID
			' raises no exception.
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats] " &
				"WHERE [ID] = @ID"

			Using adoConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				adoConnection.Open()
				Using adoCommand As New SqlCommand(strSql, adoConnection)
					adoCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Integer, so @ID is sent as an int
					' parameter.
					adoCommand.Parameters.AddWithValue("@ID", intID)
					Using adoDataAdapter As New SqlDataAdapter(adoCommand)
						Dim dsReturnData As New clsDsPosBarcodeFormats
						adoDataAdapter.Fill(dsReturnData, "PosBarcodeFormats")
						GetDataSet = dsReturnData
					End Using
				End Using
				adoConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataSet: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try
	End Function

	'******************************************************************************
	'	GetDataSetSort
	'
	'	Description:
	'	Returns table data as a DataSet for the specified id sorted as specifed
	'******************************************************************************
	Friend Shared Function GetDataSetSort(strOrderBy As String, intID As Integer) As clsDsPosBarcodeFormats
		Try
			' Validated first, so the SQL string is never built with rejected text.
			If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			' ORDER BY changes the result only when more than one row carries the given ID, but
			' the check above applies either way.
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] " &
				"FROM [PosBarcodeFormats] WHERE [ID] = @ID ORDER BY " & strOrderBy

			Using adoConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				adoConnection.Open()
				Using adoCommand As New SqlCommand(strSql, adoConnection)
					adoCommand.CommandTimeout = 30
					adoCommand.Parameters.AddWithValue("@ID", intID)
					Using adoDataAdapter As New SqlDataAdapter(adoCommand)
						Dim dsReturnData As New clsDsPosBarcodeFormats
						adoDataAdapter.Fill(dsReturnData, "PosBarcodeFormats")
						GetDataSetSort = dsReturnData
					End Using
				End Using
				adoConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataSet: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try
	End Function

	'******************************************************************************
	'	GetRecord
	'
	'	Description:
	'	Returns table data as a DataSet with the specified WHERE value
	'******************************************************************************
	Friend Shared Function GetRecord(intID As Integer) As clsDsPosBarcodeFormats
		Try
			' Same SQL and parameter as GetDataSet(intID); the two differ only in the method name
			' inside a wrapped error message.
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] " &
				"FROM [PosBarcodeFormats] WHERE [ID] = @ID"

			Using adoConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				adoConnection.Open()
				Using adoCommand As New SqlCommand(strSql, adoConnection)
					adoCommand.CommandTimeout = 30
					adoCommand.Parameters.AddWithValue("@ID", intID)
					Using adoDataAdapter As New SqlDataAdapter(adoCommand)
						Dim dsReturnData As New clsDsPosBarcodeFormats
						adoDataAdapter.Fill(dsReturnData, "PosBarcodeFormats")
						GetRecord = dsReturnData
					End Using
				End Using
				adoConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetRecord: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try
	End Function

	'******************************************************************************
	'	GetRecord
	'
	'	Description:
	'	Returns table data as a DataSet with the specified WHERE value
	'******************************************************************************
	Friend Shared Function GetRecord(ParamArray aspParams() As SqlParameter) As clsDsPosBarcodeFormats
		Try
			Dim aryWhere As New List(Of String)
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
						spParam.ParameterName)
				End If
				' Clauses are built as in the parameterized GetDataSet: equality only, ANDed, and
				' the whole table when no parameters are passed.
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If aryWhere.Count > 0 Then strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")

			Using adoConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				adoConnection.Open()
				Using adoCommand As New SqlCommand(strSql, adoConnection)
					adoCommand.CommandTimeout = 30
					adoCommand.Parameters.AddRange(aspParams)
					Using adoDataAdapter As New SqlDataAdapter(adoCommand)
						Dim dsReturnData As New clsDsPosBarcodeFormats
						adoDataAdapter.Fill(dsReturnData, "PosBarcodeFormats")
						GetRecord = dsReturnData
					End Using
				End Using
				adoConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetRecord: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try
	End Function

	'******************************************************************************
	'	GetRecordLike
	'
	'	Description:
	'	Returns table data as a DataSet with the specified WHERE value
	'******************************************************************************
	Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlParameter) As clsDsPosBarcodeFormats
		Try
			Dim aryWhere As New List(Of String)
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Same operator rule as GetDataSetLike: String values use LIKE, anything else uses
				' "=".
				If TypeOf spParam.Value Is String Then
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If aryWhere.Count > 0 Then strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")

			Using adoConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				adoConnection.Open()
				Using adoCommand As New SqlCommand(strSql, adoConnection)
					adoCommand.CommandTimeout = 30
					adoCommand.Parameters.AddRange(aspParams)
					Using adoDataAdapter As New SqlDataAdapter(adoCommand)
						Dim dsReturnData As New clsDsPosBarcodeFormats
						adoDataAdapter.Fill(dsReturnData, "PosBarcodeFormats")
						GetRecordLike = dsReturnData
					End Using
				End Using
				adoConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetRecord: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns table data as a data row
	''' </summary>
	''' <returns>A data row if rows exist, Nothing if not.</returns>
	Friend Shared Function GetDataRow(scConnection As SqlConnection) As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats
		' Stays Nothing when no row is returned, which is how callers learn there was no row. An
		' error never yields Nothing, because it is thrown instead.
		Dim clsDataReturn As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats = Nothing

		Try
			' With no WHERE or ORDER BY, the row returned below is simply the first one the server
			' sends, and its order is not fixed across calls.
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

			' ************************************************************************************************
			' * Create the command
			' ************************************************************************************************
			Using adoCommand As New SqlCommand(strSql, scConnection)
				' The command runs on the caller's connection and is disposed, but the connection
				' is not, since the caller owns it. SqlDataAdapter.Fill opens a closed connection
				' and closes it again afterwards, so it works whether scConnection is open or
				' closed.
				adoCommand.CommandTimeout = 30

				' ************************************************************************************************
				' * Add the data adapter
				' ************************************************************************************************
				Using adoDataAdapter As New SqlDataAdapter(adoCommand)

					' ************************************************************************************************
					' * Create a strongly typed data table 
					' ************************************************************************************************
					Using dtReturnData As New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats

						' ************************************************************************************************
						' * Fill the data table using the data adapter
						' ************************************************************************************************
						adoDataAdapter.Fill(dtReturnData)

						' ************************************************************************************************
						' * Verify that a row exists
						' ************************************************************************************************
						If dtReturnData.Rows.Count > 0 Then
							' ************************************************************************************************
							' * Set the data row to return
							' ************************************************************************************************
							clsDataReturn = CType(dtReturnData.Rows(0), clsDbPosBarcodeFormats.clsDrPosBarcodeFormats)
						End If

					End Using

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Lets a thread abort propagate without wrapping.
			Throw

		Catch ex As Exception
			' A Nothing scConnection gets past the command constructor and fails at Fill, then
			' arrives here wrapped like any other error.
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataRow: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try

		' Only the first filled row is returned; any other rows are left in the local table.
		Return clsDataReturn
	End Function

	''' <summary>
	''' Returns a data row from the PosBarcodeFormats table where the values of all parameters match
	''' </summary>
	''' <param name="scConnection">The sql connection</param>
	''' <param name="aspParams">The value(s) to match in the PosBarcodeFormats table.  Each Parameter.ParameterName must 
	''' contain the name of the database table column that is to be matched (inlude a leading "@" in the name) and the value 
	''' of the Parameter must contain the value to match in the table column.</param>
	Friend Shared Function GetDataRow(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats
		' Stays Nothing when the WHERE clause matches no row.
		Dim clsDataReturn As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats = Nothing

		Try
			Dim aryWhere As New List(Of String)
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

			' Same name-to-column rule as the data-set methods: "@DataFormat" becomes
			' "[DataFormat] = @DataFormat".
			For Each spParam As SqlParameter In aspParams
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
						spParam.ParameterName)
				End If
				aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " &
					 spParam.ParameterName)
			Next
			' Without parameters the clause is left out, and the first row of the whole table
			' comes back, as with GetDataRow(scConnection).
			If (aryWhere.Count > 0) Then strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")

			' ************************************************************************************************
			' * Create the command
			' ************************************************************************************************
			Using adoCommand As New SqlCommand(strSql, scConnection)
				adoCommand.CommandTimeout = 30
				' Values travel as parameters; only the names are spliced into the SQL text.
				adoCommand.Parameters.AddRange(aspParams)

				' ************************************************************************************************
				' * Add the data adapter
				' ************************************************************************************************
				Using adoDataAdapter As New SqlDataAdapter(adoCommand)

					' ************************************************************************************************
					' * Create a strongly typed data table 
					' ************************************************************************************************
					Using dtReturnData As New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats

						' ************************************************************************************************
						' * Fill the data table using the data adapter
						' ************************************************************************************************
						adoDataAdapter.Fill(dtReturnData)

						' ************************************************************************************************
						' * Verify that a row exists
						' ************************************************************************************************
						If (dtReturnData.Rows.Count > 0) Then
							' ************************************************************************************************
							' * Set the data row to return
							' ************************************************************************************************
							clsDataReturn = CType(dtReturnData.Rows(0), clsDbPosBarcodeFormats.clsDrPosBarcodeFormats)
						End If

					End Using

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataRow: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try

		' When several rows match, only the first one the server sends is returned, and with no
		' ORDER BY which row that is is not fixed.
		Return clsDataReturn
	End Function

	''' <summary>
	''' Returns a data row from the PosBarcodeFormats table where the values of all parameters are like
	''' </summary>
	''' <param name="scConnection">The sql connection</param>
	''' <param name="aspParams">The value(s) to match in the PosBarcodeFormats table.  Each Parameter.ParameterName must 
	''' contain the name of the database table column that is to be matched (inlude a leading "@" in the name) and the value 
	''' of the Parameter must contain the value to match in the table column.</param>
	Friend Shared Function GetDataRowLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats
		' Stays Nothing when no row satisfies the pattern and equality conditions.
		Dim clsDataReturn As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats = Nothing

		Try
			Dim aryWhere As New List(Of String)
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

			For Each spParam As SqlParameter In aspParams
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values get LIKE and everything else gets "=", matching GetDataSetLike.
				If TypeOf (spParam.Value) Is String Then
					' For example, "@PrefixMatch" = "12%" selects the first row whose PrefixMatch
					' starts with "12".
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " &
						spParam.ParameterName)
				Else
					aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " &
						spParam.ParameterName)
				End If
			Next
			' All conditions are ANDed, so every parameter must match the same row.
			If (aryWhere.Count > 0) Then strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")

			' ************************************************************************************************
			' * Create the command
			' ************************************************************************************************
			Using adoCommand As New SqlCommand(strSql, scConnection)
				adoCommand.CommandTimeout = 30
				adoCommand.Parameters.AddRange(aspParams)

				' ************************************************************************************************
				' * Add the data adapter
				' ************************************************************************************************
				Using adoDataAdapter As New SqlDataAdapter(adoCommand)

					' ************************************************************************************************
					' * Create a strongly typed data table 
					' ************************************************************************************************
					Using dtReturnData As New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats

						' ************************************************************************************************
						' * Fill the data table using the data adapter
						' ************************************************************************************************
						adoDataAdapter.Fill(dtReturnData)

						' ************************************************************************************************
						' * Verify that a row exists
						' ************************************************************************************************
						If (dtReturnData.Rows.Count > 0) Then
							' ************************************************************************************************
							' * Set the data row to return
							' ************************************************************************************************
							clsDataReturn = CType(dtReturnData.Rows(0), clsDbPosBarcodeFormats.clsDrPosBarcodeFormats)
						End If

					End Using

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataRow: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try

		' A wildcard pattern often matches several rows, and only the first, in no defined order,
		' is returned.
		Return clsDataReturn
	End Function

	''' <summary>
	''' Returns table data as a data row for the specified Id value
	''' </summary>
	''' <param name="intID">Table Primary Key Value</param>
	''' <returns>A single record</returns>
	Friend Shared Function GetDataRow(scConnection As SqlConnection, intID As Integer) As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats
		' Stays Nothing if no row has this ID.
		Dim clsDataReturn As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats = Nothing

		Try
			' Filters by ID only; the first of the filled rows is taken below.
			Dim strSql As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats] " &
				"WHERE [ID] = @ID"

			' ************************************************************************************************
			' * Create the command
			' ************************************************************************************************
			Using adoCommand As New SqlCommand(strSql, scConnection)
				adoCommand.CommandTimeout = 30
				' The integer is sent as a typed parameter, so intID is never converted or quoted
				' inside the SQL text.
				adoCommand.Parameters.AddWithValue("@ID", intID)

				' ************************************************************************************************
				' * Add the data adapter
				' ************************************************************************************************
				Using adoDataAdapter As New SqlDataAdapter(adoCommand)

					' ************************************************************************************************
					' * Create a strongly typed data table 
					' ************************************************************************************************
					Using dtReturnData As New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats()

						' ************************************************************************************************
						' * Fill the data table using the data adapter
						' ************************************************************************************************
						adoDataAdapter.Fill(dtReturnData)

						' ************************************************************************************************
						' * Verify that a row exists
						' ************************************************************************************************
						If dtReturnData.Rows.Count > 0 Then

							' ************************************************************************************************
							' * Set the data row to return
							' ************************************************************************************************
							clsDataReturn = CType(dtReturnData.Rows(0), clsDbPosBarcodeFormats.clsDrPosBarcodeFormats)
						End If

					End Using

				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataRow: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, ex)
		End Try

		' Nothing comes back when the ID is absent, so callers must test for it before reading
		' columns.
		Return clsDataReturn
	End Function

#End Region

End Class

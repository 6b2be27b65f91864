Partial Friend NotInheritable Class clsDbSystemIssuesState

#Region "SELECT"
	''' <summary>
	''' Select a single row from the database, by the given field values
	''' </summary>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <param name="aspParams">SqlParameter(): values of fields to retrieve</param>
	''' <returns>clsDrSystemIssuesState: a single row of Data, a SystemIssuesState record, or Nothing (if not found)</returns>
	Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDrSystemIssuesState
		Dim drRow As clsDrSystemIssuesState = Nothing
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim asWhere As New List(Of String)
			' All three columns are listed by name, so the order and names of the filled columns
			' do not depend on SELECT * or on the table's column order.
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					' This exception is raised inside the Try, so the caller receives it wrapped
					' by the catch below, with the method and table name in front of this message.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column name is the parameter name with its '@' trimmed off. For example,
				' "@fldSystemIssuesStateActive" gives "[fldSystemIssuesStateActive] =
				' @fldSystemIssuesStateActive". Each parameter name must therefore be a column of
				' this table plus a leading '@', or the query fails on the server.
				asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				' Conditions are joined with AND, so a row must match every parameter. With no
				' parameters there is no WHERE clause, and the first row of the whole table is
				' returned.
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				' Thirty seconds. A slower query ends in a timeout SqlException, which the catch
				' below wraps.
				scmCommand.CommandTimeout = 30
				' The caller's parameter objects join this command's collection. A SqlParameter
				' can belong to only one collection, so each call needs its own parameter
				' instances.
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Using dtCache As New clsDtSystemIssuesState
						' Fill opens the connection itself if it is closed, and closes it again
						' afterwards. A connection that was already open is left open.
						sdaAdapter.Fill(dtCache)
						' Only the first row is kept. There is no ORDER BY, so when several rows
						' match, SQL Server decides which one comes first.
						If dtCache.Rows.Count > 0 Then
							drRow = dtCache.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			' Rethrown unchanged so that an aborted thread is not reported as a database error.
			Throw
		Catch excError As Exception
			' The original exception is kept as InnerException. The new message adds the method
			' and table name to its text.
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataRow: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return drRow
	End Function


	''' <summary>
	''' Select a single row from the database, by the given field values (text values are matched with LIKE)
	''' </summary>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <param name="aspParams">SqlParameter(): values of fields to retrieve</param>
	''' <returns>clsDrSystemIssuesState: a single row of Data, a SystemIssuesState record, or Nothing (if not found)</returns>
	Friend Shared Function GetDataRowLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDrSystemIssuesState
		' Works like GetDataRow, except that String values are matched with LIKE. The caller puts
		' any % or _ wildcards into the value itself; without wildcards, the whole text must
		' match.
		Dim drRow As clsDrSystemIssuesState = Nothing
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim asWhere As New List(Of String)
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The runtime type of the value alone picks the operator. A String value such as
				' "Open%" gives "[fldSystemIssuesStateDescription] LIKE
				' @fldSystemIssuesStateDescription", while a number or Boolean value gives "=".
				If TypeOf spParam.Value Is String Then
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Using dtCache As New clsDtSystemIssuesState
						sdaAdapter.Fill(dtCache)
						If dtCache.Rows.Count > 0 Then
							drRow = dtCache.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataRow: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return drRow
	End Function


	''' <summary>
	''' Select a single row from the database, by the primary key (long)
	''' </summary>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <param name="lngfldSystemIssuesStateID">DBLong: Value of SystemIssuesStateID for the record to retrieved from the database</param>
	''' <returns>clsDrSystemIssuesState: a single row of Data, a SystemIssuesState record, or Nothing (if not found)</returns>
	Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, lngfldSystemIssuesStateID As Long) As clsDrSystemIssuesState
		' Returns Nothing when no row has this ID.
		Dim drRow As clsDrSystemIssuesState = Nothing
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				' A Long argument makes this a BigInt parameter.
				scmCommand.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Using dtCache As New clsDtSystemIssuesState
						sdaAdapter.Fill(dtCache)
						If dtCache.Rows.Count > 0 Then
							drRow = dtCache.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataRow: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return drRow
	End Function


	''' <summary>
	''' Retrieve all fields and records from the SystemIssuesState table
	''' </summary>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <returns>clsDtSystemIssuesState: A set of records from table SystemIssuesState</returns>
	Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection) As clsDtSystemIssuesState
		' No filter and no sort, so every row is returned in whatever order SQL Server produces.
		Dim dtCache As clsDtSystemIssuesState
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					dtCache = New clsDtSystemIssuesState
					sdaAdapter.Fill(dtCache)
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return dtCache
	End Function


	''' <summary>
	''' Retrieve all fields and records from the SystemIssuesState table, sorted
	''' </summary>
	''' <param name="strOrderBy">String: sort expression for the ORDER BY clause</param>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <returns>clsDtSystemIssuesState: A set of records from table SystemIssuesState</returns>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection) As clsDtSystemIssuesState
		' All rows, sorted by the caller's expression, which is checked before the query is built.
		Dim dtCache As clsDtSystemIssuesState
		Try
			Dim strSQL As String
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] ORDER BY " & OrderByTerm(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					dtCache = New clsDtSystemIssuesState
					sdaAdapter.Fill(dtCache)
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return dtCache
	End Function


	''' <summary>
	''' Retrieve all fields and the matching records from the SystemIssuesState table
	''' </summary>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <param name="aspParams">SqlParameter(): values of fields to retrieve</param>
	''' <returns>clsDtSystemIssuesState: A set of records from table SystemIssuesState</returns>
	Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDtSystemIssuesState
		' A call that passes only the connection resolves to the overload without parameters. This
		' overload with an empty ParamArray would also return every row.
		Dim dtCache As clsDtSystemIssuesState
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim asWhere As New List(Of String)
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

			' Add a "WHERE ..." clause if parameters are given
			' - For each parameter: "[fldPeriod] = @fldPeriod"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					' A new table is created on every call, so results from earlier calls are
					' never mixed in.
					dtCache = New clsDtSystemIssuesState
					sdaAdapter.Fill(dtCache)
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return dtCache
	End Function


	''' <summary>
	''' Retrieve all fields and the matching records from the SystemIssuesState table, sorted
	''' </summary>
	''' <param name="strOrderBy">String: sort expression for the ORDER BY clause</param>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <param name="aspParams">SqlParameter(): values of fields to retrieve</param>
	''' <returns>clsDtSystemIssuesState: A set of records from table SystemIssuesState</returns>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDtSystemIssuesState
		' Same filter as GetDataTable, plus the caller's ORDER BY. Parameter names must still be
		' column names with a leading '@'.
		Dim dtCache As clsDtSystemIssuesState
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim asWhere As New List(Of String)
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

			' Add a "WHERE ..." clause if parameters are given
			' - For each parameter: "[fldPeriod] = @fldPeriod"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If
			' The sort check runs after the WHERE text is built but before the command is created,
			' so a rejected sort expression is never sent to the server.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			' ORDER BY must come after WHERE in the statement, which is why it is appended last.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					dtCache = New clsDtSystemIssuesState
					sdaAdapter.Fill(dtCache)
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return dtCache
	End Function


	''' <summary>
	''' Retrieve all fields and the matching records from the SystemIssuesState table (text values are matched with LIKE)
	''' </summary>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <param name="aspParams">SqlParameter(): values of fields to retrieve</param>
	''' <returns>clsDtSystemIssuesState: A set of records from table SystemIssuesState</returns>
	Friend Shared Function GetDataTableLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDtSystemIssuesState
		' String values are compared with LIKE and all other values with "=". With no parameters,
		' every row is returned.
		Dim dtCache As clsDtSystemIssuesState
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim asWhere As New List(Of String)
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

			' Add a "WHERE ..." clause if parameters are given
			' - For each parameter: "[fldPeriod] LIKE @fldPeriod" for text, otherwise "[fldPeriod] = @fldPeriod"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					dtCache = New clsDtSystemIssuesState
					sdaAdapter.Fill(dtCache)
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return dtCache
	End Function


	''' <summary>
	''' Retrieve all fields and the matching records from the SystemIssuesState table (text values are matched with LIKE), sorted
	''' </summary>
	''' <param name="strOrderBy">String: sort expression for the ORDER BY clause</param>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <param name="aspParams">SqlParameter(): values of fields to retrieve</param>
	''' <returns>clsDtSystemIssuesState: A set of records from table SystemIssuesState</returns>
	Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDtSystemIssuesState
		' Combines the LIKE filter of GetDataTableLike with the checked sort expression of
		' GetDataTableSort.
		Dim dtCache As clsDtSystemIssuesState
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim asWhere As New List(Of String)
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

			' Add a "WHERE ..." clause if parameters are given
			' - For each parameter: "[fldPeriod] LIKE @fldPeriod" for text, otherwise "[fldPeriod] = @fldPeriod"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asWhere.Count > 0 Then
				' Example with two parameters, a Boolean and a String: "WHERE
				' [fldSystemIssuesStateActive] = @fldSystemIssuesStateActive AND
				' [fldSystemIssuesStateDescription] LIKE @fldSystemIssuesStateDescription".
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					dtCache = New clsDtSystemIssuesState
					sdaAdapter.Fill(dtCache)
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return dtCache
	End Function


	''' <summary>
	''' Retrieve all fields from the SystemIssuesState table, by the primary key (long)
	''' </summary>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <param name="lngfldSystemIssuesStateID">DBLong: Value of SystemIssuesStateID for the records to retrieve</param>
	''' <returns>clsDtSystemIssuesState: A set of records from table SystemIssuesState</returns>
	Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, lngfldSystemIssuesStateID As Long) As clsDtSystemIssuesState
		' The table holds only rows whose ID equals the argument. When none does, the table is
		' empty, not Nothing.
		Dim dtCache As clsDtSystemIssuesState
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					dtCache = New clsDtSystemIssuesState
					sdaAdapter.Fill(dtCache)
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return dtCache
	End Function


	''' <summary>
	''' Retrieve all fields from the SystemIssuesState table, by the primary key (long), sorted
	''' </summary>
	''' <param name="strOrderBy">String: sort expression for the ORDER BY clause</param>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <param name="lngfldSystemIssuesStateID">DBLong: Value of SystemIssuesStateID for the records to retrieve</param>
	''' <returns>clsDtSystemIssuesState: A set of records from table SystemIssuesState</returns>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, lngfldSystemIssuesStateID As Long) As clsDtSystemIssuesState
		' The sort applies only to the rows with the given ID. The sort expression is checked
		' before the statement text is built.
		Dim dtCache As clsDtSystemIssuesState
		Try
			Dim strSQL As String
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID ORDER BY " & OrderByTerm(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					dtCache = New clsDtSystemIssuesState
					sdaAdapter.Fill(dtCache)
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return dtCache
	End Function


	''' <summary>
	''' Select all the records and fields in table SystemIssuesState
	''' </summary>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <returns>clsDsSystemIssuesState: A set of records from table SystemIssuesState</returns>
	Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection) As clsDsSystemIssuesState
		' Every row, loaded into a new data set rather than a standalone table.
		Dim dsCache As clsDsSystemIssuesState
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					dsCache = New clsDsSystemIssuesState()
					' Rows go into the data set's table named "SystemIssuesState". Fill adds a
					' table with that name if the data set has none.
					sdaAdapter.Fill(dsCache, "SystemIssuesState")
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return dsCache
	End Function


	''' <summary>
	''' Select all the records and fields in table SystemIssuesState, sorted
	''' </summary>
	''' <param name="strOrderBy">String: sort expression for the ORDER BY clause</param>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <returns>clsDsSystemIssuesState: A set of records from table SystemIssuesState</returns>
	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection) As clsDsSystemIssuesState
		' Every row, sorted by the checked expression, loaded into a new data set.
		Dim dsCache As clsDsSystemIssuesState
		Try
			Dim strSQL As String
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] ORDER BY " & OrderByTerm(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					dsCache = New clsDsSystemIssuesState()
					sdaAdapter.Fill(dsCache, "SystemIssuesState")
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return dsCache
	End Function


	''' <summary>
	''' Select all fields and the matching records from the SystemIssuesState table
	''' </summary>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <param name="aspParams">SqlParameter(): values of fields to retrieve</param>
	''' <returns>clsDsSystemIssuesState: A set of records from table SystemIssuesState</returns>
	Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDsSystemIssuesState
		' Filtered by exact matches on every parameter. With no parameters, the data set receives
		' every row.
		Dim dsCache As clsDsSystemIssuesState
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim asWhere As New List(Of String)
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

			' Add a "WHERE ..." clause if parameters are given
			' - For each parameter: "[fldPeriod] = @fldPeriod"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					dsCache = New clsDsSystemIssuesState()
					sdaAdapter.Fill(dsCache, "SystemIssuesState")
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return dsCache
	End Function


	''' <summary>
	''' Select all fields and the matching records from the SystemIssuesState table, sorted
	''' </summary>
	''' <param name="strOrderBy">String: sort expression for the ORDER BY clause</param>
	''' <param name="scConnection">SqlConnection: Open connection to database</param>
	''' <param name="aspParams">SqlParameter(): values of fields to retrieve</param>
	''' <returns>clsDsSystemIssuesState: A set of records from table SystemIssuesState</returns>
	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter()) As clsDsSystemIssuesState
		' Filtered by exact matches and then sorted. The sort check runs after the WHERE text is
		' built.
		Dim dsCache As clsDsSystemIssuesState
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim asWhere As New List(Of String)
			strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

			' Add a "WHERE ..." clause if parameters are given
			' - For each parameter: "[fldPeriod] = @fldPeriod"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					dsCache = New clsDsSystemIssuesState()
					' The data set is created only after the command and adapter exist. If any
					' step fails, the method throws instead of returning a partly filled data set.
					sdaAdapter.Fill(dsCache, "SystemIssuesState")
				End Using
			End Using
		Catch excError As Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & excError.Message, excError)
		End Try
		Return dsCache
	End Function

#End Region

End Class

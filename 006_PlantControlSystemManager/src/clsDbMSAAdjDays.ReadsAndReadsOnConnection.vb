' Reads rows of the MSAAdjDays table (columns fldMSAAdjDay and fldMSAAdjValue) into the typed
' containers clsDsMSAAdjDays, clsDtMSAAdjDays and clsDrMSAAdjDays. The GetDataSet and GetRecord
' families open and close their own connection from modGlobals.Connection.PcsConnectionString. The
' GetDataRow and GetDataTable families run on a connection that the caller supplies and keeps.
' Filters come either from a single fldMSAAdjDay key or from a ParamArray of SqlParameters; each
' parameter name, less its '@', becomes a column name, and the clauses are joined with AND, with
' the Like variants switching string-valued parameters to LIKE. Sort variants append OrderByTerm's
' result as an ORDER BY clause, and every method wraps failures other than thread aborts in an
' ApplicationException that names the table and keeps the inner exception.
Partial Friend NotInheritable Class clsDbMSAAdjDays

#Region " Select "

#Region " GetDataSet "

	''' <summary>
	''' Returns a new dataset whose MSAAdjDays table holds the rows whose fldMSAAdjDay equals the
	''' given value; when nothing matches, the table is simply empty and the dataset is not Nothing.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal intfldMSAAdjDay As Integer) As clsDsMSAAdjDays
		Dim dsDataSet As clsDsMSAAdjDays
		Try
			' The key travels as a parameter, so the integer is never formatted into the SQL text.
			Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] WHERE [fldMSAAdjDay] = @fldMSAAdjDay"
			' The connection exists only for this call; the Using block disposes it even when
			' Open, Fill or the wrapping Throw leaves early.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' The command may run for 30 seconds before SqlClient raises a timeout, which
					' then reaches the caller wrapped by the catch below.
					sccCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Integer argument, so the parameter
					' is sent as int.
					sccCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
						dsDataSet = New clsDsMSAAdjDays
						' Filling with the table name "MSAAdjDays" loads the rows into the
						' dataset's table of that name, so callers find them there rather than
						' under a default name.
						sdaDataAdapter.Fill(dsDataSet, "MSAAdjDays")
					End Using
				End Using
				' On success the connection is closed here and then disposed by the Using; on
				' failure only the dispose runs.
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts are rethrown unchanged, so the abort is not hidden inside an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' All other errors, including SQL errors and timeouts, become an ApplicationException
			' that keeps the original as InnerException and appends its message.
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		' This line is reached only when the Try completed, so dsDataSet is always assigned here.
		Return dsDataSet
	End Function

	''' <summary>
	''' Applies the same filter as GetDataSet(Integer) and adds an ORDER BY built from strOrderBy.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intfldMSAAdjDay As Integer) As clsDsMSAAdjDays
		Dim dsDataSet As clsDsMSAAdjDays
		Try
			' The result of OrderByTerm is concatenated into the SQL text rather than passed as a
			' parameter, so whatever it returns must already be a valid ORDER BY term for this
			' table.
			Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] WHERE [fldMSAAdjDay] = @fldMSAAdjDay ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					sccCommand.CommandTimeout = 30
					sccCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
						dsDataSet = New clsDsMSAAdjDays
						sdaDataAdapter.Fill(dsDataSet, "MSAAdjDays")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return dsDataSet
	End Function

#End Region

#Region " GetRecord "

	''' <summary>
	''' Runs the same keyed query as GetDataSet(Integer) and returns the whole dataset; a key with
	''' no row yields an empty table rather than Nothing.
	''' </summary>
	Friend Shared Function GetRecord(ByVal intfldMSAAdjDay As Integer) As clsDsMSAAdjDays
		Dim dsDataSet As clsDsMSAAdjDays
		Try
			Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] WHERE [fldMSAAdjDay] = @fldMSAAdjDay"
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					sccCommand.CommandTimeout = 30
					sccCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
						dsDataSet = New clsDsMSAAdjDays
						sdaDataAdapter.Fill(dsDataSet, "MSAAdjDays")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetRecord: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return dsDataSet
	End Function

	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAAdjDays
		Dim dsDataSet As clsDsMSAAdjDays
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				' Parameter names double as column names, so a name without the leading '@' is
				' refused before any SQL is built; the ApplicationException thrown here is caught
				' below and wrapped a second time.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes '@' from both ends of the name, and the result is bracketed as a
				' column name; a name that is not a column of MSAAdjDays fails only when the
				' server runs the query.
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With no parameters the list is empty and the WHERE keyword is left off entirely,
			' since "WHERE" followed by nothing would not parse.
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					sccCommand.CommandTimeout = 30
					' The caller's own parameter objects are attached to this command and supply
					' the values for the placeholders written into the WHERE clause; SqlClient
					' refuses a parameter that another command's collection already holds.
					sccCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
						dsDataSet = New clsDsMSAAdjDays
						sdaDataAdapter.Fill(dsDataSet, "MSAAdjDays")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetRecord: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return dsDataSet
	End Function

	''' <summary>
	''' Works like GetRecord(ParamArray), except that string-valued parameters are compared with
	''' LIKE, so the caller may put SQL wildcards in the value; for example, a value of "A%" matches
	''' any text starting with A.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAAdjDays
		Dim dsDataSet As clsDsMSAAdjDays
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The test looks at the runtime type of Value: a String selects LIKE, while any
				' other type, including Nothing or DBNull, keeps the plain = comparison.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					sccCommand.CommandTimeout = 30
					sccCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
						dsDataSet = New clsDsMSAAdjDays
						sdaDataAdapter.Fill(dsDataSet, "MSAAdjDays")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetRecord: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return dsDataSet
	End Function

#End Region

#Region " GetDataRow "

	''' <summary>
	''' Returns the first row of the whole table, or Nothing when the table is empty; with no ORDER
	''' BY, the server decides which row comes first. The connection belongs to the caller: Fill
	''' opens it if it is closed and closes it again afterwards, and it leaves an open connection
	''' open.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrMSAAdjDays
		Dim drDataRow As clsDrMSAAdjDays = Nothing
		Try
			' There is no filter, so every row is read even though only one is returned.
			Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
			Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sccCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
					Using dtDataTable As New clsDtMSAAdjDays
						sdaDataAdapter.Fill(dtDataTable)
						' This guards the empty case and leaves drDataRow as Nothing, which
						' callers must check for.
						If dtDataTable.Rows.Count > 0 Then
							drDataRow = dtDataTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataRow: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return drDataRow
	End Function

	''' <summary>
	''' Combines the equality filter of GetRecord(ParamArray) with the first-row rule of
	''' GetDataRow(SqlConnection); several matches still yield only the first.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrMSAAdjDays
		Dim drDataRow As clsDrMSAAdjDays = Nothing
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' The command runs on the caller's connection, which is not closed or disposed here;
			' only the command, adapter and table are disposed.
			Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
					Using dtDataTable As New clsDtMSAAdjDays
						sdaDataAdapter.Fill(dtDataTable)
						If dtDataTable.Rows.Count > 0 Then
							drDataRow = dtDataTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataRow: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return drDataRow
	End Function

	''' <summary>
	''' Applies LIKE filtering as in GetRecordLike on the caller's connection and returns the first
	''' match, or Nothing when none is found.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrMSAAdjDays
		Dim drDataRow As clsDrMSAAdjDays = Nothing
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A String value selects LIKE; any other value type, Nothing included, keeps =.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
					Using dtDataTable As New clsDtMSAAdjDays
						sdaDataAdapter.Fill(dtDataTable)
						If dtDataTable.Rows.Count > 0 Then
							drDataRow = dtDataTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataRow: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return drDataRow
	End Function

	''' <summary>
	''' Performs a keyed lookup on the caller's connection and returns the row whose fldMSAAdjDay
	''' equals the argument, or Nothing when there is none.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
					ByVal intfldMSAAdjDay As Integer) As clsDrMSAAdjDays
		Dim drDataRow As clsDrMSAAdjDays = Nothing
		Try
			Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] WHERE [fldMSAAdjDay] = @fldMSAAdjDay"
			Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
					Using dtDataTable As New clsDtMSAAdjDays
						sdaDataAdapter.Fill(dtDataTable)
						If dtDataTable.Rows.Count > 0 Then
							drDataRow = dtDataTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataRow: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return drDataRow
	End Function

#End Region

#Region " GetDataTable "

	''' <summary>
	''' Loads every row of MSAAdjDays into a new typed table using the caller's connection; it
	''' returns an empty table, not Nothing, when MSAAdjDays holds no rows.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtMSAAdjDays
		Dim dtDataTable As clsDtMSAAdjDays
		Try
			Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
			Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sccCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
					dtDataTable = New clsDtMSAAdjDays
					' Each call fills a freshly created table, so the result never mixes in rows
					' from earlier calls.
					sdaDataAdapter.Fill(dtDataTable)
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return dtDataTable
	End Function

	''' <summary>
	''' Returns every row, ordered by the term OrderByTerm builds from strOrderBy; note that the
	''' argument order here is sort first and connection second.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
					ByVal scConnection As SqlClient.SqlConnection) As clsDtMSAAdjDays
		Dim dtDataTable As clsDtMSAAdjDays
		Try
			' The ORDER BY is spliced into the SQL text, so strOrderBy never reaches the server as
			' a parameter value.
			Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] ORDER BY " & OrderByTerm(strOrderBy)
			Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sccCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
					dtDataTable = New clsDtMSAAdjDays
					sdaDataAdapter.Fill(dtDataTable)
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return dtDataTable
	End Function

	''' <summary>
	''' Applies the equality filter of GetRecord(ParamArray), but on the caller's connection and
	''' returning only the table instead of a dataset.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAAdjDays
		Dim dtDataTable As clsDtMSAAdjDays
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sccCommand.CommandTimeout = 30
				' Each clause above refers to its parameter by that same name, so these objects
				' supply exactly the values the WHERE clause expects.
				sccCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
					dtDataTable = New clsDtMSAAdjDays
					sdaDataAdapter.Fill(dtDataTable)
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return dtDataTable
	End Function

	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
					ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAAdjDays
		Dim dtDataTable As clsDtMSAAdjDays
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' The ORDER BY goes after the optional WHERE, so with no parameters the query sorts
			' the whole table.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
					dtDataTable = New clsDtMSAAdjDays
					sdaDataAdapter.Fill(dtDataTable)
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return dtDataTable
	End Function

	''' <summary>
	''' Uses LIKE for string values and = for the rest on the caller's connection, and returns all
	''' matches as a table.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAAdjDays
		Dim dtDataTable As clsDtMSAAdjDays
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
					dtDataTable = New clsDtMSAAdjDays
					sdaDataAdapter.Fill(dtDataTable)
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return dtDataTable
	End Function

	''' <summary>
	''' Uses the same filter as GetDataTableLike and appends the ORDER BY last, after the WHERE
	''' clause when there is one.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
					ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAAdjDays
		Dim dtDataTable As clsDtMSAAdjDays
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
					dtDataTable = New clsDtMSAAdjDays
					sdaDataAdapter.Fill(dtDataTable)
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return dtDataTable
	End Function

	''' <summary>
	''' Performs a keyed lookup and returns all matching rows as a table instead of just the first
	''' row; an absent key gives an empty table.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
						ByVal intfldMSAAdjDay As Integer) As clsDtMSAAdjDays
		Dim dtDataTable As clsDtMSAAdjDays
		Try
			' The query text is the same as in GetDataSet(Integer); only the connection handling
			' and the return type differ.
			Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] WHERE [fldMSAAdjDay] = @fldMSAAdjDay"
			Using sccCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				sccCommand.CommandTimeout = 30
				sccCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(sccCommand)
					dtDataTable = New clsDtMSAAdjDays
					sdaDataAdapter.Fill(dtDataTable)
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
		End Try

		Return dtDataTable
	End Function

#End Region

#End Region

End Class

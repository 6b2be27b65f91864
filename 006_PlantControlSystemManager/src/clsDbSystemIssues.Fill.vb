Partial Friend Class clsDbSystemIssues

	#Region " Public Methods "

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Try
			' Loads every row of the table, unfiltered and in no guaranteed order.
			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues]"
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
					' A query still running after thirty seconds raises a timeout, which reaches
					' the caller through the wrapping catch below.
					scCommand.CommandTimeout = 30
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' Fill creates the "SystemIssues" table in the data set from the result
						' columns, or adds to it if it already exists. Calling again without
						' clearing appends the rows a second time, unless the table has a primary
						' key, in which case matching rows are refreshed.
						sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Every overload reports itself as "clsDbSystemIssues.Fill". The original exception is
			' kept as InnerException.
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="strOrderBy">A string containing the SQL 'ORDER BY' clause (without the words 'ORDER BY').</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try
			' The sort clause is checked while this text is built, so an invalid clause fails
			' before any connection is opened.
			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues] " & _
			  "ORDER BY " & CheckedSystemIssuesOrderBy(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="aspParams">Array of SqlClient.SqlParameter objects to filter data returned.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstParamClauses As New List(Of String)

			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				' This check throws inside the Try, so the caller receives it wrapped by the catch
				' below, with the "Error retrieving data" prefix.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The filtered column is the parameter name without its '@', so each parameter
				' must be named after a column. For example, "@fldSystemIssuesStateID" yields
				' "[fldSystemIssuesStateID] = @fldSystemIssuesStateID". Trim strips '@' from both
				' ends, so a trailing '@' is dropped from the column name but kept in the
				' placeholder.
				lstParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With no parameters there is no WHERE, and every row is returned. Several parameters
			' are combined with AND, so a row must match all of them.
			If (lstParamClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstParamClauses.ToArray(), " AND ")

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					' A SqlParameter can belong to only one parameter collection at a time, and
					' disposing the command does not release it. The same parameter objects
					' therefore cannot be passed into a second call; create new ones each time.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="strOrderBy">A string containing the SQL 'ORDER BY' clause (without the words 'ORDER BY').</param>
	''' <param name="aspParams">Array of SqlClient.SqlParameter objects to filter data returned.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstParamClauses As New List(Of String)

			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' ORDER BY must follow the WHERE clause, so it is appended last.
			If (lstParamClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstParamClauses.ToArray(), " AND ")
			strSelect &= " ORDER BY " & CheckedSystemIssuesOrderBy(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="aspParams">Array of SqlClient.SqlParameter objects to filter data returned.</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			'Build parameter clause list while checking for leading '@' in each paramname
			Dim lstParamClauses As New List(Of String)

			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values are compared with LIKE, so the caller supplies any wildcards.
				' "Sm%" on "@fldSystemIssuesRaisedBy" matches names starting with "Sm", while a
				' string without wildcards behaves much like equality. Values of other types,
				' including DBNull.Value, use "=". Under SQL Server's default ANSI_NULLS setting,
				' "=" with a null value matches no row.
				If TypeOf (spParam.Value) Is String Then
					lstParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If (lstParamClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstParamClauses.ToArray(), " AND ")

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="strOrderBy">A string containing the SQL 'ORDER BY' clause (without the words 'ORDER BY').</param>
	''' <param name="aspParams">Array of SqlClient.SqlParameter objects to filter data returned.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			'Build parameter clause list while checking for leading '@' in each paramname
			Dim lstParamClauses As New List(Of String)

			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Same LIKE rule as FillLike above: strings use LIKE with caller-supplied
				' wildcards, and other values use "=".
				If TypeOf (spParam.Value) Is String Then
					lstParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' ORDER BY must follow the WHERE clause, so it is appended after the filter clauses.
			If (lstParamClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstParamClauses.ToArray(), " AND ")
			strSelect &= " ORDER BY " & CheckedSystemIssuesOrderBy(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="lngfldSystemIssuesID">Value to match when filling the data.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldSystemIssuesID As Long)
		Try
			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues] " & _
			  "WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					' AddWithValue with a Long sends a bigint parameter. Only rows with that ID
					' are loaded, and an ID not in the table adds no rows.
					scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="strOrderBy">A string containing the SQL 'ORDER BY' clause (without the words 'ORDER BY').</param>
	''' <param name="lngfldSystemIssuesID">Value to match when filling the data.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldSystemIssuesID As Long)
		Try
			' The ID filter comes before ORDER BY, and the sort clause is checked before the
			' connection opens.
			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues] " & _
			  "WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
			  " ORDER BY " & CheckedSystemIssuesOrderBy(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="scConnection">Connection to be used by the DataAdapter.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
		Try
			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues]"
			' The caller owns this connection, and it is not disposed here. Fill opens it if it is
			' closed and closes it again afterwards, but leaves an already open connection open.
			' The command carries no transaction, so a connection with a pending local transaction
			' makes Fill fail.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="strOrderBy">A string containing the SQL 'ORDER BY' clause (without the words 'ORDER BY').</param>
	''' <param name="scConnection">Connection to be used by the DataAdapter.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
		Try
			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues] " & _
			  "ORDER BY " & CheckedSystemIssuesOrderBy(strOrderBy)
			' Same connection rules as the overload above. The sort clause is checked while the
			' text is built, before the connection is touched.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="scConnection">SqlClient.SqlConnection to be used by the DataAdapter.</param>
	''' <param name="aspParams">Array of SqlClient.SqlParameter objects to filter data returned.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstParamClauses As New List(Of String)

			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If (lstParamClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstParamClauses.ToArray(), " AND ")

			' Same connection rules as the overload above; the caller keeps ownership of the
			' connection.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="strOrderBy">A string containing the SQL 'ORDER BY' clause (without the words 'ORDER BY').</param>
	''' <param name="scConnection">SqlClient.SqlConnection to be used by the DataAdapter.</param>
	''' <param name="aspParams">Array of SqlClient.SqlParameter objects to filter data returned.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstParamClauses As New List(Of String)

			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If (lstParamClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstParamClauses.ToArray(), " AND ")
			strSelect &= " ORDER BY " & CheckedSystemIssuesOrderBy(strOrderBy)

			' Same connection rules as the overload above. The sort clause was checked before this
			' command is created.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="scConnection">SqlClient.SqlConnection to be used by the DataAdapter.</param>
	''' <param name="aspParams">Array of SqlClient.SqlParameter objects to filter data returned.</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			'Build parameter clause list while checking for leading '@' in each paramname
			Dim lstParamClauses As New List(Of String)

			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					' Same LIKE rule as FillLike above: strings use LIKE with caller-supplied
					' wildcards, and other values use "=".
					lstParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If (lstParamClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstParamClauses.ToArray(), " AND ")

			' Same connection rules as the overload above; the caller keeps ownership of the
			' connection.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="strOrderBy">A string containing the SQL 'ORDER BY' clause (without the words 'ORDER BY').</param>
	''' <param name="scConnection">SqlClient.SqlConnection to be used by the DataAdapter.</param>
	''' <param name="aspParams">Array of SqlClient.SqlParameter objects to filter data returned.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			'Build parameter clause list while checking for leading '@' in each paramname
			Dim lstParamClauses As New List(Of String)

			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					' Same LIKE rule as FillLike above: strings use LIKE with caller-supplied
					' wildcards, and other values use "=".
					lstParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If (lstParamClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstParamClauses.ToArray(), " AND ")
			strSelect &= " ORDER BY " & CheckedSystemIssuesOrderBy(strOrderBy)

			' Same connection rules as the overload above; the caller keeps ownership of the
			' connection.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="scConnection">SqlClient.SqlConnection to be used by the DataAdapter.</param>
	''' <param name="lngfldSystemIssuesID">Value to match when filling the data.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSystemIssuesID As Long)
		Try
			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues] " & _
			  "WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
			' Same connection rules as the overload above; the caller keeps ownership of the
			' connection.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				' AddWithValue with a Long sends a bigint parameter. Only rows with that ID are
				' loaded, and an ID not in the table adds no rows.
				scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Fills the specified DataTable with values from the corresponding database table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill.</param>
	''' <param name="strOrderBy">A string containing the SQL 'ORDER BY' clause (without the words 'ORDER BY').</param>
	''' <param name="scConnection">SqlClient.SqlConnection to be used by the DataAdapter.</param>
	''' <param name="lngfldSystemIssuesID">Value to match when filling the data.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSystemIssuesID As Long)
		Try
			' The ID filter comes before ORDER BY. The connection is the caller's, as in the
			' overloads above.
			Dim strSelect As String = _
			 "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
			  "FROM [SystemIssues] " & _
			  "WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
			  " ORDER BY " & CheckedSystemIssuesOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "SystemIssues")
				End Using
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSystemIssues.Fill: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
		End Try
	End Sub

	#End Region

	#Region " Private Methods "

	''' <summary>
	''' These are the sortable columns. This list has to name the same columns as the SELECT lists
	''' above, or a selected column cannot be used in a sort clause.
	''' </summary>
	Private Shared ReadOnly astrSystemIssuesSortColumns() As String = { _
	 "fldSystemIssuesID", "fldSystemIssuesDate", "fldSystemIssuesRaisedBy", "fldSystemIssuesDescription", _
	 "fldSystemIssuesStateID", "fldSystemIssuesComments", "fldSystemIssuesPriority", "fldSystemIssuesCompleteDate"}

	''' <summary>
	''' Returns the ORDER BY clause unchanged if it only names columns of the table, each optionally followed by ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">A string containing the SQL 'ORDER BY' clause (without the words 'ORDER BY').</param>
	Private Shared Function CheckedSystemIssuesOrderBy(ByVal strOrderBy As String) As String
		' Nothing or a blank string is rejected, so no statement ends in a bare ORDER BY. Callers
		' build the SELECT text inside their own Try, so this exception reaches them wrapped with
		' the "Error retrieving data" prefix.
		If strOrderBy Is Nothing OrElse strOrderBy.Trim() = "" Then
			Throw New ApplicationException("Sort clause is empty.")
		End If
		' Each comma-separated part must be one column name, optionally followed by ASC or DESC,
		' so only known column names and sort directions reach the SQL text. "fldSystemIssuesDate
		' DESC, fldSystemIssuesID" passes. "fldSystemIssuesDate DESC NULLS" has three words and
		' fails. A trailing comma leaves an empty part, which is also rejected.
		For Each strPart As String In strOrderBy.Split(","c)
			Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			If astrWords.Length = 0 OrElse astrWords.Length > 2 Then
				Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
			End If
			Dim strColumn As String = astrWords(0)
			' Brackets are removed only for the lookup, and only when both are present around at
			' least one character. "[fldSystemIssuesPriority]" matches, while "[]" and
			' "[fldSystemIssuesPriority" do not.
			If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			End If
			' The comparison ignores case, so "FLDSYSTEMISSUESDATE asc" is accepted.
			If Not astrSystemIssuesSortColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase) Then
				Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
			End If
			If astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
				Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
			End If
		Next
		' The clause is returned exactly as given, with its brackets and spacing; it is not
		' rebuilt from the checked words.
		Return strOrderBy
	End Function

	#End Region

End Class

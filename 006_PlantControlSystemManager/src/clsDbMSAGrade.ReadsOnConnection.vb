' Reads the MSAGrade table over a connection supplied by the caller and returns the result as one
' typed row, a typed DataTable or a typed DataSet. Each retrieval method selects the same three
' columns and may add a WHERE clause, built either from the ID key or from the names of
' SqlParameter objects. It may also add an ORDER BY that CheckOrderBy checks first, and it then
' fills the result with a SqlDataAdapter. Fill opens a closed connection and closes it again
' afterwards, but leaves an already open connection open, so callers may pass the connection in
' either state. Every failure except a thread abort is thrown again as an ApplicationException
' that names the method and the table and keeps the original error as InnerException.
Partial Friend NotInheritable Class clsDbMSAGrade
	'Allow only known columns with an optional direction in the sort expression
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		' Split returns the whole string as a single part when there is no comma. An empty string,
		' or a trailing comma as in "fldMSAGradeID,", yields an empty part, which cannot match the
		' pattern and so throws.
		For Each strPart As String In Split(strOrderBy, ",")
			' The ^ and $ anchors make the pattern cover the whole part, so only whitespace may
			' surround the name and its direction. The message quotes the complete original
			' expression, not only the part that failed.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strPart, "^\s*\[?(fldMSAGradeID|fldMSAGradeDescription|fldMSAGradeActive)\]?(\s+(ASC|DESC))?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
		Next
		Return strOrderBy
	End Function

	'RetrieveOne datarow from a key
	'**********************************************************************************************
	'* GET DataRow (For primary key)
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldMSAGradeID As Long) As clsDbMSAGrade.clsDrMSAGrade
		' Stays Nothing when no row has the given ID, which is how the caller tells a missing
		' record from a found one.
		Dim drRow As clsDbMSAGrade.clsDrMSAGrade = Nothing
		Try
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID"
			' The adapter's Fill opens scConnection if it is closed and closes it again when done,
			' so the connection needs no opening here. An already open connection is left open for
			' further reads.
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				' The timeout is in seconds. A query that runs longer raises a SqlException, which
				' the general catch below wraps.
				scCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long, so the key is sent as bigint and
				' matches the @fldMSAGradeID placeholder in the query text.
				scCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)		'long
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Using dtTable As New clsDbMSAGrade.clsDtMSAGrade
						' Fill matches the selected columns to the typed table's columns by name.
						daAdapter.Fill(dtTable)
						' Only the first returned row is used, and any further rows with the same
						' ID are ignored. An empty result leaves drRow as Nothing.
						If dtTable.Rows.Count > 0 Then
							drRow = CType(dtTable.Rows(0), clsDbMSAGrade.clsDrMSAGrade)
						End If
					End Using
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			' A thread abort is passed on untouched so that it is not hidden inside an
			' ApplicationException. The order of the two catches matters, because the general
			' Exception catch would otherwise take it first.
			Throw
		Catch err As Exception
			' Any other error, such as a SQL error or a connection that cannot open, becomes an
			' ApplicationException. The message names this method and the table, and the original
			' error is kept as InnerException.
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataRow: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
		Return drRow
	End Function

	'RetrieveAll table data
	'**********************************************************************************************
	'* GET DataTable
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDbMSAGrade.clsDtMSAGrade
		Try
			' There is no WHERE and no ORDER BY, so every row comes back in whatever order the
			' server produces.
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' A new typed table is created on each call and handed to the caller. Only the
					' command and the adapter are disposed here.
					Dim dtTable As New clsDbMSAGrade.clsDtMSAGrade
					daAdapter.Fill(dtTable)
					' Returning from inside the Using blocks still disposes the adapter and then
					' the command before control leaves the method.
					Return dtTable
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'RetrieveAll table data
	'**********************************************************************************************
	'* GET DataTable
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
																	ByVal scConnection As SqlClient.SqlConnection) As clsDbMSAGrade.clsDtMSAGrade
		Try
			' CheckOrderBy runs while the query text is being built. An invalid sort therefore
			' throws before any command exists and reaches the caller through the catch below.
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] ORDER BY " & CheckOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dtTable As New clsDbMSAGrade.clsDtMSAGrade
					daAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			' The message uses the GetDataTable prefix, as the other filtered and sorted table
			' overloads do, so a search of the logs on that text finds all of them.
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'Retrieve all table data with SqlParameters
	'**********************************************************************************************
	'* GET DataTable with SqlParameters
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
																			ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbMSAGrade.clsDtMSAGrade
		Try
			' Each parameter adds one condition, and the conditions are joined with AND, so a row
			' is returned only when every parameter matches.
			Dim astrConditions As New Generic.List(Of String)
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The parameter name serves twice: as the SQL placeholder, and with the '@'
				' removed as the column name. A name without the leading '@' is refused before any
				' SQL is sent.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim removes '@' from both ends, so "@fldMSAGradeActive" becomes
				' "[fldMSAGradeActive] = @fldMSAGradeActive". The name must be a column of
				' MSAGrade, or the server reports an invalid column and the error is wrapped
				' below.
				astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' Two parameters give " WHERE [a] = @a AND [b] = @b". With no parameters the WHERE is
			' left out and every row is returned, just as in the overload that takes only the
			' connection.
			If astrConditions.Count > 0 Then strQuery &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				' The caller's parameter objects are attached as they are, and they supply the
				' values for the placeholders built above.
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dtTable As New clsDbMSAGrade.clsDtMSAGrade
					daAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'Retrieve all table data with SqlParameters
	'**********************************************************************************************
	'* GET DataTable with SqlParameters
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
																	ByVal scConnection As SqlClient.SqlConnection, _
																	ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbMSAGrade.clsDtMSAGrade
		Try
			' Builds the same AND-joined equality conditions as the unsorted parameter overload,
			' then appends a sort.
			Dim astrConditions As New Generic.List(Of String)
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If astrConditions.Count > 0 Then strQuery &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			' ORDER BY is appended after any WHERE clause because SQL requires it last. The sort
			' is checked only after every parameter name has passed the '@' test.
			strQuery &= " ORDER BY " & CheckOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dtTable As New clsDbMSAGrade.clsDtMSAGrade
					' An empty result still returns a typed table, just with no rows, so callers
					' test Rows.Count rather than Nothing.
					daAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'Retrieve all table data with Like SqlParameters
	'**********************************************************************************************
	'* GET DataTable with Like SqlParameters
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
																				ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbMSAGrade.clsDtMSAGrade
		Try
			Dim astrConditions As New Generic.List(Of String)
			' The column list matches the other queries, so the typed table receives the same
			' three columns whichever filter is used.
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' A String value turns the condition into LIKE, so the caller puts any wildcards
				' in the value itself. For example, "Gr%" matches descriptions that begin with Gr.
				' Values of any other type, and Nothing, keep '='.
				If TypeOf (spParam.Value) Is String Then
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' LIKE and '=' conditions are mixed freely in one AND chain. For example, a String
			' description and a Boolean active flag give "[fldMSAGradeDescription] LIKE
			' @fldMSAGradeDescription AND [fldMSAGradeActive] = @fldMSAGradeActive".
			If astrConditions.Count > 0 Then strQuery &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				' The values are still sent as parameters, so wildcards in a LIKE value are read
				' as patterns while the rest of the text stays a value and not SQL.
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dtTable As New clsDbMSAGrade.clsDtMSAGrade
					daAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'Retrieve all table data with Like SqlParameters
	'**********************************************************************************************
	'* GET DataTable with Like SqlParameters
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, _
																							ByVal scConnection As SqlClient.SqlConnection, _
																							ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbMSAGrade.clsDtMSAGrade
		Try
			Dim astrConditions As New Generic.List(Of String)
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
			' Each parameter must again carry the leading '@', which is checked before its value
			' type decides between LIKE and '='.
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If astrConditions.Count > 0 Then strQuery &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			' The sort is placed after the mixed conditions and passes through the same column
			' check as every other sorted method.
			strQuery &= " ORDER BY " & CheckOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dtTable As New clsDbMSAGrade.clsDtMSAGrade
					daAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'RetrieveOne datatable from a key
	'**********************************************************************************************
	'* GET DataTable (for primary key)
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
																		ByVal lngfldMSAGradeID As Long) As clsDbMSAGrade.clsDtMSAGrade
		Try
			' This is the same key lookup as GetDataRow, but the caller receives the whole typed
			' table, which is empty when no row has the ID, instead of a single row or Nothing.
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID"
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				' The key goes in as a bigint parameter rather than being formatted into the text,
				' so the query text is the same for every ID.
				scCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)		'long
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dtTable As New clsDbMSAGrade.clsDtMSAGrade
					daAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'RetrieveOne datatablesort from a key
	'**********************************************************************************************
	'* GET DataTableSort (for primary key)
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
																		ByVal scConnection As SqlClient.SqlConnection, _
																		ByVal lngfldMSAGradeID As Long) As clsDbMSAGrade.clsDtMSAGrade
		Try
			' The sort follows the key filter, so it orders only the rows that carry this ID.
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID ORDER BY " & CheckOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				' The parameter is added after the text is built. Its name has to match the
				' @fldMSAGradeID placeholder exactly.
				scCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)		'long
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dtTable As New clsDbMSAGrade.clsDtMSAGrade
					daAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'RetrieveAll table data
	'**********************************************************************************************
	'* GET DataSet
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsMSAGrade
		Try
			' This returns the same unfiltered rows as the matching GetDataTable overload, but
			' inside a typed DataSet.
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' A new typed dataset is created on each call and belongs to the caller once
					' returned.
					Dim dsDataSet As New clsDsMSAGrade
					' Passing "MSAGrade" makes Fill load the rows into the dataset table of that
					' name, creating such a table if the dataset has none, so callers reach the
					' rows through that table name.
					daAdapter.Fill(dsDataSet, "MSAGrade")
					Return dsDataSet
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			' The message names GetDataSet. The sorted and filtered dataset overloads use the same
			' prefix.
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'RetrieveAll table data
	'**********************************************************************************************
	'* GET DataSetSort
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
																	ByVal scConnection As SqlClient.SqlConnection) As clsDsMSAGrade
		Try
			' An invalid sort throws here, before the command is built, and the catch below wraps
			' it like a query error.
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] ORDER BY " & CheckOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsMSAGrade
					' The table name is given on every dataset Fill, so sorted and unsorted
					' results land in the same named table.
					daAdapter.Fill(dsDataSet, "MSAGrade")
					Return dsDataSet
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'Retrieve all table data with SqlParameters
	'**********************************************************************************************
	'* GET DataSet with SqlParameters
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
																			ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAGrade
		Try
			Dim astrConditions As New Generic.List(Of String)
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The same '@'-stripping rule as the table overloads applies, so "@fldMSAGradeID"
				' becomes the condition "[fldMSAGradeID] = @fldMSAGradeID".
				astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' With no parameters the whole table is loaded into the dataset.
			If astrConditions.Count > 0 Then strQuery &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				' The placeholders in the text are matched to these parameters by name, so each
				' name must appear exactly as it was written into the condition.
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsMSAGrade
					daAdapter.Fill(dsDataSet, "MSAGrade")
					Return dsDataSet
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'Retrieve all table data with SqlParameters
	'**********************************************************************************************
	'* GET DataSetSort with SqlParameters
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
																	ByVal scConnection As SqlClient.SqlConnection, _
																	ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAGrade
		Try
			Dim astrConditions As New Generic.List(Of String)
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If astrConditions.Count > 0 Then strQuery &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			' Appended after the WHERE clause. The combined text reads SELECT … WHERE … ORDER BY …
			' in the order SQL expects.
			strQuery &= " ORDER BY " & CheckOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsMSAGrade
					daAdapter.Fill(dsDataSet, "MSAGrade")
					Return dsDataSet
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'Retrieve all table data with Like SqlParameters
	'**********************************************************************************************
	'* GET DataSet with Like SqlParameters
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
																				ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAGrade
		Try
			Dim astrConditions As New Generic.List(Of String)
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' A String value means a LIKE pattern, and any other value type means equality,
				' just as in GetDataTableLike.
				If TypeOf (spParam.Value) Is String Then
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' The conditions are joined with AND, so a row must satisfy every LIKE and '=' test to
			' be loaded.
			If astrConditions.Count > 0 Then strQuery &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsMSAGrade
					daAdapter.Fill(dsDataSet, "MSAGrade")
					Return dsDataSet
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'Retrieve all table data with Like SqlParameters
	'**********************************************************************************************
	'* GET DataSetSort with Like SqlParameters
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
																						ByVal scConnection As SqlClient.SqlConnection, _
																						ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAGrade
		Try
			Dim astrConditions As New Generic.List(Of String)
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice between LIKE and '=' depends only on the runtime type of Value, not
				' on the column, so the same column can be searched either way.
				If TypeOf (spParam.Value) Is String Then
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					astrConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If astrConditions.Count > 0 Then strQuery &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			' The sort is checked after the conditions are built, and a failure here discards the
			' query before anything is sent to the server.
			strQuery &= " ORDER BY " & CheckOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsMSAGrade
					daAdapter.Fill(dsDataSet, "MSAGrade")
					Return dsDataSet
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'RetrieveOne dataset from a key
	'**********************************************************************************************
	'* GET DataSet (for primary key)
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
																		ByVal lngfldMSAGradeID As Long) As clsDsMSAGrade
		Try
			' The key lookup is loaded into a dataset, which holds no rows when the ID is absent.
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID"
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)		'long
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsMSAGrade
					' The named table receives at most the rows carrying this ID.
					daAdapter.Fill(dsDataSet, "MSAGrade")
					Return dsDataSet
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

	'RetrieveOne datasetsort from a key
	'**********************************************************************************************
	'* GET DataSetSort (for primary key)
	'**********************************************************************************************
	'*
	'**********************************************************************************************
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
																		ByVal scConnection As SqlClient.SqlConnection, _
																		ByVal lngfldMSAGradeID As Long) As clsDsMSAGrade
		Try
			' The key filter and the checked sort are combined in one statement. The sort only
			' orders rows that share the ID.
			Dim strQuery As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID ORDER BY " & CheckOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				' The key is sent as a bigint parameter, so its value never enters the SQL text.
				scCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)		'long
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsMSAGrade
					daAdapter.Fill(dsDataSet, "MSAGrade")
					Return dsDataSet
				End Using
			End Using
		Catch err As System.Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: Error retrieving data from table ""MSAGrade"": " & err.Message, err)
		End Try
	End Function

End Class

' Reads rows of the ProductExpiry table over a SqlConnection supplied by the caller, returning
' either a new clsDtProductExpiry or a new clsDsProductExpiry. The overloads differ in how rows
' are filtered and ordered: a fixed match on fldProductCode, fldProductFresh and fldPackageCode; a
' WHERE clause built from a list of SqlParameter objects whose names double as column names, using
' exact or LIKE matching; and an optional ORDER BY that is checked against SortListOrBlankPattern
' and rendered by OrderByTerm. Every method builds its SQL text, runs it through a SqlDataAdapter
' and wraps any failure in an ApplicationException, except a ThreadAbortException, which passes
' through. The methods are Shared and keep no state between calls, and the connection stays with
' the caller throughout.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductExpiry

#Region "Methods"

	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDtProductExpiry
		Try
			Dim strQuery As String
			Dim lstWhere As New List(Of String)

			' The same four-column list appears in every reader in this file, so a column added to
			' the table has to be added to each query string separately.
			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Names are checked before any SQL is sent. The exception thrown here is raised inside
			' the Try, so the Catch below wraps it a second time, adding the table name.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim strips '@' from both ends, turning "@fldProductCode" into the bracketed
				' column [fldProductCode]. The full "@fldProductCode" stays as the placeholder
				' that the parameter value binds to.
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
			Next spParam

			' Conditions are joined with AND, so every parameter must match. Two parameters,
			' @fldProductCode and @fldProductFresh, give "WHERE [fldProductCode] = @fldProductCode
			' AND [fldProductFresh] = @fldProductFresh". With no parameters the WHERE clause is
			' left off entirely.
			If lstWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			' The sort text is concatenated into the SQL rather than parameterised, so only column
			' names, each with an optional ASC or DESC, are let through. "[fldProductCode] DESC,
			' fldPackageCode" passes; text with quotes, semicolons, dashes or parentheses is
			' rejected.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			' When strOrderBy is Nothing the pattern check above is skipped and Nothing is passed
			' to OrderByTerm, which alone decides the text that follows ORDER BY.
			strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

			' The Using blocks dispose the command and the adapter but not the connection.
			' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, and
			' leaves an already open connection open.
			Using scCommand As New SqlCommand(strQuery, scConnection)
				' The timeout is in seconds and covers the whole SELECT.
				scCommand.CommandTimeout = 30
				' The caller's SqlParameter objects are attached to this command unchanged. A
				' SqlParameter can sit in only one parameter collection at a time, so each call
				' needs its own parameter objects.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					' Assigning to the function name sets the return value. It is only set just
					' before Fill, so a failure during Fill leaves through the Catch instead of
					' returning a half-filled object.
					GetDataTableSort = New clsDtProductExpiry
					sdaAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			' The abort is rethrown unchanged so the general handler below does not turn it into
			' an ordinary ApplicationException.
			Throw
		Catch ex As Exception
			' Every other failure, including the name and sort checks above, is rethrown with the
			' table name and the original message, and the original exception is kept as
			' InnerException.
			Throw New ApplicationException("clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Filters like the parameter-list form of GetDataTableSort, but string values act as LIKE
	''' patterns. No ORDER BY is added, so the rows come back in whatever order the server returns
	''' them.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDtProductExpiry
		Try
			Dim strQuery As String
			Dim lstWhere As New List(Of String)

			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only a String value switches to LIKE, so the caller supplies the % or _
				' wildcards. For example, @fldProductCode set to "AB%" matches every code starting
				' with AB. Boolean, numeric and Nothing values keep an exact = comparison.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If lstWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			' From here on the method runs exactly like the sorted version: it attaches the
			' parameters, fills a new table and disposes the command and adapter.
			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTableLike = New clsDtProductExpiry
					sdaAdapter.Fill(GetDataTableLike)
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE-or-equals filter of GetDataTableLike with the sort check and ORDER BY of
	''' GetDataTableSort. The WHERE clause is appended first because SQL requires WHERE to come
	''' before ORDER BY.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDtProductExpiry
		Try
			Dim strQuery As String
			Dim lstWhere As New List(Of String)

			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A string parameter whose value holds no wildcard still goes through LIKE, which
				' then matches only that exact text.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If lstWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			' The sort text is checked after the WHERE clause is built but before a command
			' exists, so a rejected expression never reaches the server.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTableLikeSort = New clsDtProductExpiry
					sdaAdapter.Fill(GetDataTableLikeSort)
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns the rows matching all three fixed values exactly. The values are sent only as
	''' parameters and the column names are fixed in the text, so no name check is needed.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDtProductExpiry
		Try
			Dim strQuery As String

			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry] WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				' AddWithValue takes the SQL type from the .NET value: the two strings go as
				' nvarchar and the Boolean as bit.
				scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				scCommand.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
				scCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTable = New clsDtProductExpiry
					sdaAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Performs the same fixed three-value lookup as GetDataTable, but validates the sort text
	''' first, so a bad sort expression fails before any command is created.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDtProductExpiry
		Try
			Dim strQuery As String

			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			' ORDER BY is added to the end of the fixed WHERE clause in one string, so this query
			' keeps the WHERE-then-ORDER-BY order on its own.
			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry] WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				scCommand.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
				scCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTableSort = New clsDtProductExpiry
					sdaAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Loads the whole table, unfiltered and unsorted, into a new dataset.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsProductExpiry
		Try
			Dim strQuery As String

			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSet = New clsDsProductExpiry
					' The rows go into the dataset table named "ProductExpiry". Fill adds a table
					' by that name if the dataset does not already have one.
					sdaAdapter.Fill(GetDataSet, "ProductExpiry")
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Loads the whole table into a new dataset, ordered by the validated sort text.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsProductExpiry
		Try
			Dim strQuery As String

			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			' There is no WHERE clause here, so ORDER BY follows the table name directly.
			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry] ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetSort = New clsDsProductExpiry
					sdaAdapter.Fill(GetDataSetSort, "ProductExpiry")
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' The dataset counterpart of the exact-match parameter-list filter: each parameter name
	''' without its '@' becomes a column compared with =, and an empty list returns every row.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsProductExpiry
		Try
			Dim strQuery As String
			Dim lstWhere As New List(Of String)

			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
			Next spParam

			' The clauses are joined with AND, so a row must match every supplied parameter to be
			' returned.
			If lstWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSet = New clsDsProductExpiry
					sdaAdapter.Fill(GetDataSet, "ProductExpiry")
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Exact-match parameter-list filter plus the validated ORDER BY, loaded into a dataset.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsProductExpiry
		Try
			Dim strQuery As String
			Dim lstWhere As New List(Of String)

			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
			Next spParam

			If lstWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			' The ORDER BY is appended after the optional WHERE, so it is valid whether or not any
			' parameters were supplied.
			strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetSort = New clsDsProductExpiry
					sdaAdapter.Fill(GetDataSetSort, "ProductExpiry")
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' The dataset counterpart of GetDataTableLike: string values are matched with LIKE, other
	''' values with =, and no sort is applied.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsProductExpiry
		Try
			Dim strQuery As String
			Dim lstWhere As New List(Of String)

			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The choice depends on the runtime type of Value, not on the parameter's declared
				' SqlDbType, so a string parameter given a non-string value falls through to =.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If lstWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetLike = New clsDsProductExpiry
					sdaAdapter.Fill(GetDataSetLike, "ProductExpiry")
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Applies the LIKE-or-equals filter, then the validated ORDER BY, and loads the result into a
	''' dataset.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsProductExpiry
		Try
			Dim strQuery As String
			Dim lstWhere As New List(Of String)

			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If lstWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			' The check runs only after the WHERE clause is built, but still before any SQL is
			' sent to the server.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetLikeSort = New clsDsProductExpiry
					sdaAdapter.Fill(GetDataSetLikeSort, "ProductExpiry")
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Loads the rows matching all three fixed values exactly into a new dataset. A match on these
	''' three values is the only filter.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDsProductExpiry
		Try
			Dim strQuery As String

			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry] WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				scCommand.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
				scCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSet = New clsDsProductExpiry
					sdaAdapter.Fill(GetDataSet, "ProductExpiry")
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Performs the same three-value dataset lookup as the overload above, with the sort text
	''' checked before the query string is built.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDsProductExpiry
		Try
			Dim strQuery As String

			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry] WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				scCommand.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
				scCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetSort = New clsDsProductExpiry
					sdaAdapter.Fill(GetDataSetSort, "ProductExpiry")
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Runs the same three-value query as the matching GetDataSet overload. The row count is not
	''' checked, so no match gives an empty ProductExpiry table and several matches all come back.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDsProductExpiry
		Try
			Dim strQuery As String

			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry] WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				scCommand.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
				scCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetRecord = New clsDsProductExpiry
					' The caller reads the record, if there is one, from the "ProductExpiry" table
					' of the returned dataset.
					sdaAdapter.Fill(GetRecord, "ProductExpiry")
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetRecord: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Builds an exact-match filter from the parameter list with no ORDER BY. With an empty list
	''' the WHERE clause is left off and every row is returned.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsProductExpiry
		Try
			Dim strQuery As String
			Dim lstWhere As New List(Of String)

			strQuery = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' LIKE is never used here, so a string value containing % is compared literally.
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
			Next spParam

			If lstWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			Using scCommand As New SqlCommand(strQuery, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetRecord = New clsDsProductExpiry
					sdaAdapter.Fill(GetRecord, "ProductExpiry")
				End Using
			End Using
		Catch exb As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' A failure is reported under the GetRecord name and keeps the original exception as
			' InnerException.
			Throw New ApplicationException("clsDbProductExpiry.GetRecord: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
		End Try
	End Function

#End Region

End Class

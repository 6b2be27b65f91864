' Reads rows of the MSAGrade table (ID, description and active flag) into typed tables, datasets
' or single rows, each method building one SELECT over the same three columns and running it
' through a SqlDataAdapter. Methods that take a sort string pass it through ValidateOrderBy before
' appending it after ORDER BY. Methods that take SqlParameter arrays turn each parameter name into
' a column condition, and the conditions are joined with AND. Most methods open their own
' connection from Connection.PcsConnectionString, while the GetDataRow family runs on a connection
' the caller supplies. Every query method rethrows ThreadAbortException unchanged and wraps any
' other failure raised inside its Try, validation errors included, in an ApplicationException that
' keeps the original as InnerException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAGrade


#Region " Methods "

#Region " -Select- "

	' accept only column names, optionally followed by ASC or DESC, as the sort order
	Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
		' A missing sort string is rejected outright. An empty one fails in the loop below,
		' because Split yields one empty item and the pattern needs at least one word character.
		If strOrderBy Is Nothing Then
			Throw New System.ApplicationException("Invalid sort order: (none)")
		End If

		Dim strItem As String
		' Each comma-separated item must be one column name, bare or in square brackets,
		' optionally with one dotted prefix and then ASC or DESC in any case. For example
		' "fldMSAGradeDescription DESC, [fldMSAGradeID]" passes on both items. A trailing comma
		' leaves an empty item that fails, and "fldMSAGradeID; x" fails on the semicolon, so only
		' identifiers and a direction reach the ORDER BY text.
		For Each strItem In strOrderBy.Split(","c)
			If Not Regex.IsMatch(strItem, "^\s*(\[\w+\]|\w+)(\.(\[\w+\]|\w+))?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
				Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
			End If
		Next

		' The input is returned unchanged, so the caller concatenates exactly the text that was
		' checked.
		Return strOrderBy
	End Function

	''' <summary>
	''' Loads the rows with the given ID into a bare typed table rather than a dataset; the sort
	''' only changes the result if several rows share that ID.
	''' </summary>
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
           ByVal lngfldMSAGradeID As Long) As clsDtMSAGrade

		Dim dt As clsDtMSAGrade

		Try
			' The sort string is validated while the SQL is built, inside the Try, so a rejected
			' sort reaches the caller as the wrapped ApplicationException from the handler below,
			' not as the validator's own exception.
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID ORDER BY " & ValidateOrderBy(strOrderBy)

			' A fresh connection is made per call and is disposed at End Using even when Fill
			' throws.
			Using sqConnection As New SqlConnection(Connection.PcsConnectionString)
				sqConnection.Open()

				Using sqCommand As New SqlCommand(strSql, sqConnection)
					' Each query gets 30 seconds before the command times out, and that timeout is
					' then wrapped like any other failure.
					sqCommand.CommandTimeout = 30

					' AddWithValue infers the SQL type from the Long argument, so the ID is sent
					' as bigint.
					sqCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

					Using sqAdapter As New SqlDataAdapter(sqCommand)
						dt = New clsDtMSAGrade
						' Fill without a table name loads straight into this typed table; when no
						' row matches, the table comes back empty, not Nothing.
						sqAdapter.Fill(dt)
					End Using
				End Using

				sqConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown as-is ahead of the general handler, so an aborting
			' thread is not reported as a data error.
			Throw
		Catch ex As Exception
			' Any other failure, from opening the connection to filling, is wrapped with the
			' method and table name in the message.
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataTable: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return dt
	End Function

	''' <summary>
	''' Loads every row of MSAGrade, unfiltered and unsorted, into the dataset's MSAGrade table.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsMSAGrade

		Dim ds As clsDsMSAGrade

		Try
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade]"

			Using sqConnection As New SqlConnection(Connection.PcsConnectionString)
				sqConnection.Open()

				Using sqCommand As New SqlCommand(strSql, sqConnection)
					sqCommand.CommandTimeout = 30


					Using sqAdapter As New SqlDataAdapter(sqCommand)
						ds = New clsDsMSAGrade
						' Naming the source table maps the results onto the dataset's MSAGrade
						' table instead of a new table named "Table".
						sqAdapter.Fill(ds, "MSAGrade")
					End Using
				End Using

				sqConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return ds
	End Function

	''' <summary>
	''' Performs the same full-table read as GetDataSet, ordered by a caller-supplied sort that must
	''' pass ValidateOrderBy.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsMSAGrade

		Dim ds As clsDsMSAGrade

		Try
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade] ORDER BY " & ValidateOrderBy(strOrderBy)

			Using sqConnection As New SqlConnection(Connection.PcsConnectionString)
				sqConnection.Open()

				Using sqCommand As New SqlCommand(strSql, sqConnection)
					sqCommand.CommandTimeout = 30


					Using sqAdapter As New SqlDataAdapter(sqCommand)
						ds = New clsDsMSAGrade
						sqAdapter.Fill(ds, "MSAGrade")
					End Using
				End Using

				sqConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return ds
	End Function

	''' <summary>
	''' Filters by exact match on one column per parameter; with no parameters the WHERE clause is
	''' left out and every row is returned.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAGrade

		Dim ds As clsDsMSAGrade

		Try
			Dim strWhere As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				' The leading "@" is required because the name serves both as the placeholder and,
				' once trimmed, as the column name.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim strips "@" from both ends, so "@fldMSAGradeActive" yields
				' "[fldMSAGradeActive] = @fldMSAGradeActive". The column comes from the parameter
				' name, so it must match a MSAGrade column or the server rejects the query.
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If strWhere.Count > 0 Then
				' Conditions are ANDed, so @fldMSAGradeID plus @fldMSAGradeActive give "WHERE
				' [fldMSAGradeID] = @fldMSAGradeID AND [fldMSAGradeActive] = @fldMSAGradeActive".
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using sqConnection As New SqlConnection(Connection.PcsConnectionString)
				sqConnection.Open()
				Using sqCommand As New SqlCommand(strSql, sqConnection)
					sqCommand.CommandTimeout = 30
					' The caller's own SqlParameter objects are attached to the command, so their
					' names and values are what the placeholders built above bind to.
					sqCommand.Parameters.AddRange(aspParams)

					Using sqAdapter As New SqlDataAdapter(sqCommand)
						ds = New clsDsMSAGrade
						sqAdapter.Fill(ds, "MSAGrade")
					End Using
				End Using
				sqConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return ds
	End Function

	''' <summary>
	''' Combines the exact-match filter with a sort, appending ORDER BY only after the WHERE clause
	''' is complete, as SQL requires.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAGrade

		Dim ds As clsDsMSAGrade

		Try
			Dim strWhere As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If strWhere.Count > 0 Then
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			' The sort is validated after the parameter loop, so a bad parameter name is reported
			' before a bad sort string.
			strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using sqConnection As New SqlConnection(Connection.PcsConnectionString)
				sqConnection.Open()
				Using sqCommand As New SqlCommand(strSql, sqConnection)
					sqCommand.CommandTimeout = 30
					sqCommand.Parameters.AddRange(aspParams)

					Using sqAdapter As New SqlDataAdapter(sqCommand)
						ds = New clsDsMSAGrade
						sqAdapter.Fill(ds, "MSAGrade")
					End Using
				End Using
				sqConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return ds
	End Function

	' select all records with WHERE clause on multiple criteria using LIKE instead of exact matches
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAGrade

		' Returns every matching row: LIKE for string values and "=" for all others, decided per
		' parameter.
		Dim ds As clsDsMSAGrade

		Try
			Dim strWhere As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' use LIKE if the value is a string
				If TypeOf spParam.Value Is String Then
					' String values get LIKE, so callers put any wildcards (% or _) in the value
					' itself. "A%" matches descriptions starting with A, and a value without
					' wildcards acts much like an equality test.
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Any non-string value, such as a Long ID or a Boolean flag, uses "=". A
					' DBNull value also lands here, and "= NULL" matches no row under default ANSI
					' null handling.
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If strWhere.Count > 0 Then
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using sqConnection As New SqlConnection(Connection.PcsConnectionString)
				sqConnection.Open()
				Using sqCommand As New SqlCommand(strSql, sqConnection)
					sqCommand.CommandTimeout = 30
					sqCommand.Parameters.AddRange(aspParams)

					Using sqAdapter As New SqlDataAdapter(sqCommand)
						ds = New clsDsMSAGrade
						sqAdapter.Fill(ds, "MSAGrade")
					End Using
				End Using
				sqConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return ds
	End Function

	' select all records with WHERE clause on multiple criteria using LIKE instead of exact matches
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAGrade

		Dim ds As clsDsMSAGrade

		Try
			Dim strWhere As New List(Of String)
			' Uses the same LIKE-or-equals choice per parameter as GetDataSetLike, decided by the
			' runtime type of each Value, followed by a validated ORDER BY.
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' use LIKE if the value is a string
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If strWhere.Count > 0 Then
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using sqConnection As New SqlConnection(Connection.PcsConnectionString)
				sqConnection.Open()
				Using sqCommand As New SqlCommand(strSql, sqConnection)
					sqCommand.CommandTimeout = 30
					sqCommand.Parameters.AddRange(aspParams)

					Using sqAdapter As New SqlDataAdapter(sqCommand)
						ds = New clsDsMSAGrade
						sqAdapter.Fill(ds, "MSAGrade")
					End Using
				End Using
				sqConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return ds
	End Function

	''' <summary>
	''' Looks up a single ID and returns it as a dataset; with no matching ID, the MSAGrade table is
	''' empty.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal lngfldMSAGradeID As Long) As clsDsMSAGrade

		Dim ds As clsDsMSAGrade

		Try
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID"

			Using sqConnection As New SqlConnection(Connection.PcsConnectionString)
				sqConnection.Open()

				Using sqCommand As New SqlCommand(strSql, sqConnection)
					sqCommand.CommandTimeout = 30

					sqCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

					Using sqAdapter As New SqlDataAdapter(sqCommand)
						ds = New clsDsMSAGrade
						sqAdapter.Fill(ds, "MSAGrade")
					End Using
				End Using

				sqConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return ds
	End Function

	''' <summary>
	''' Runs the same ID lookup with a validated sort; a bad sort string fails before any connection
	''' is opened.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal lngfldMSAGradeID As Long) As clsDsMSAGrade

		Dim ds As clsDsMSAGrade

		Try
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID ORDER BY " & ValidateOrderBy(strOrderBy)

			Using sqConnection As New SqlConnection(Connection.PcsConnectionString)
				sqConnection.Open()

				Using sqCommand As New SqlCommand(strSql, sqConnection)
					sqCommand.CommandTimeout = 30

					sqCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

					Using sqAdapter As New SqlDataAdapter(sqCommand)
						ds = New clsDsMSAGrade
						sqAdapter.Fill(ds, "MSAGrade")
					End Using
				End Using

				sqConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return ds
	End Function

	''' <summary>
	''' Runs the same query as GetDataSet(Long) and also returns a whole dataset, not a row; the
	''' record is the first row of its MSAGrade table, if there is one.
	''' </summary>
	Friend Shared Function GetRecord(ByVal lngfldMSAGradeID As Long) As clsDsMSAGrade

		Dim ds As clsDsMSAGrade

		Try
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade] WHERE [fldMSAGradeID] = @fldMSAGradeID"

			Using sqConnection As New SqlConnection(Connection.PcsConnectionString)
				sqConnection.Open()

				Using sqCommand As New SqlCommand(strSql, sqConnection)
					sqCommand.CommandTimeout = 30

					sqCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

					Using sqAdapter As New SqlDataAdapter(sqCommand)
						ds = New clsDsMSAGrade
						sqAdapter.Fill(ds, "MSAGrade")
					End Using
				End Using

				sqConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetRecord: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return ds
	End Function

	''' <summary>
	''' Uses the exact-match filter of GetDataSet(ParamArray); nothing limits the result to one row,
	''' so several matches all come back.
	''' </summary>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAGrade

		Dim ds As clsDsMSAGrade

		Try
			Dim strWhere As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If strWhere.Count > 0 Then
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using sqConnection As New SqlConnection(Connection.PcsConnectionString)
				sqConnection.Open()
				Using sqCommand As New SqlCommand(strSql, sqConnection)
					sqCommand.CommandTimeout = 30
					sqCommand.Parameters.AddRange(aspParams)

					Using sqAdapter As New SqlDataAdapter(sqCommand)
						ds = New clsDsMSAGrade
						sqAdapter.Fill(ds, "MSAGrade")
					End Using
				End Using
				sqConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetRecord: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return ds
	End Function

	' select all records with WHERE clause on multiple criteria using LIKE instead of exact matches
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAGrade

		' Uses LIKE for string values and "=" otherwise, as in GetDataSetLike, and returns every
		' match in the dataset rather than a single record.
		Dim ds As clsDsMSAGrade

		Try
			Dim strWhere As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' use LIKE if the value is a string
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If strWhere.Count > 0 Then
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using sqConnection As New SqlConnection(Connection.PcsConnectionString)
				sqConnection.Open()
				Using sqCommand As New SqlCommand(strSql, sqConnection)
					sqCommand.CommandTimeout = 30
					sqCommand.Parameters.AddRange(aspParams)

					Using sqAdapter As New SqlDataAdapter(sqCommand)
						ds = New clsDsMSAGrade
						sqAdapter.Fill(ds, "MSAGrade")
					End Using
				End Using
				sqConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetRecord: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return ds
	End Function

	''' <summary>
	''' Runs on the caller's connection, which this method neither opens, closes nor disposes. The
	''' adapter opens a closed connection for the Fill and closes it again, and leaves an open one
	''' as it was.
	''' </summary>
	Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrMSAGrade

		Dim drMSAGrade As clsDrMSAGrade = Nothing

		Try
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade]"

			Using sqCommand As New SqlCommand(strSql, scConnection)
				sqCommand.CommandTimeout = 30

				Using sqAdapter As New SqlDataAdapter(sqCommand)
					Using dt As New clsDtMSAGrade
						sqAdapter.Fill(dt)

						' When rows are present, only the first is kept; with no ORDER BY, which
						' row comes first is left to the server. With no rows, the result stays
						' Nothing.
						If dt.Rows.Count > 0 Then
							' The cast relies on the typed table producing its rows as
							' clsDrMSAGrade.
							drMSAGrade = CType(dt.Rows(0), clsDrMSAGrade)
						End If
					End Using
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataRow: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return drMSAGrade
	End Function

	''' <summary>
	''' Applies the exact-match filter on the caller's connection and returns the first matching
	''' row, or Nothing.
	''' </summary>
	Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAGrade

		Dim drMSAGrade As clsDrMSAGrade = Nothing

		Try
			Dim strWhere As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If strWhere.Count > 0 Then
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using sqCommand As New SqlCommand(strSql, scConnection)
				sqCommand.CommandTimeout = 30
				sqCommand.Parameters.AddRange(aspParams)

				Using sqAdapter As New SqlDataAdapter(sqCommand)
					Using dt As New clsDtMSAGrade
						sqAdapter.Fill(dt)
						' Several matches still yield one row, the first the server returns.
						If dt.Rows.Count > 0 Then
							drMSAGrade = CType(dt.Rows(0), clsDrMSAGrade)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataRow: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return drMSAGrade
	End Function

	' select first record with WHERE clause on multiple criteria using LIKE instead of exact matches
	Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAGrade

		' Reads the first row matching LIKE for string values and "=" for others, using the
		' caller's connection; the result is Nothing when no row matches.
		Dim drMSAGrade As clsDrMSAGrade = Nothing

		Try
			Dim strWhere As New List(Of String)
			Dim strSql As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] " & _
				 "FROM [MSAGrade]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' use LIKE if the value is a string
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If strWhere.Count > 0 Then
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using sqCommand As New SqlCommand(strSql, scConnection)
				sqCommand.CommandTimeout = 30
				sqCommand.Parameters.AddRange(aspParams)

				Using sqAdapter As New SqlDataAdapter(sqCommand)
					Using dt As New clsDtMSAGrade
						sqAdapter.Fill(dt)
						If dt.Rows.Count > 0 Then
							drMSAGrade = CType(dt.Rows(0), clsDrMSAGrade)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAGrade.GetDataRow: " & _
				"Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return drMSAGrade
	End Function

#End Region

#End Region

End Class

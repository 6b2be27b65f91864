' Reads rows of the PosPriceBreak table into typed data sets, data tables or single data rows.
' Every method runs the same fixed column list, narrowed by a WHERE clause built from the names of
' the caller's SqlParameter objects, by a single PriceBreakID, or not at all. Some variants
' compare string values with LIKE, and some append a caller-supplied ORDER BY that is first
' checked against a regular expression. Queries run on the caller's connection and, except
' GetRecord and GetRecordLike, inside the caller's transaction. Every failure other than a thread
' abort is rethrown as an ApplicationException that keeps the original error as its inner
' exception.
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPriceBreak

#Region "GetRecord() Functions"

	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves a single record into a clsDsPosPriceBreak data set.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosPriceBreak
		' Builds the WHERE text from the parameters and fills a new clsDsPosPriceBreak. No
		' transaction is given to the command, and SqlClient refuses a command that lacks the
		' transaction pending on its connection. So this overload only works on a connection with
		' no local transaction open.
		Try
			Dim sbSql As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			' Holds one condition per parameter. The conditions are joined with AND, so a row must
			' satisfy all of them to be returned.
			Dim aWhere As New System.Collections.Generic.List(Of String)
			' The column list is the same in every method here, so each reader fills the same set
			' of columns whatever filter it applies.
			sbSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak]"
			For Each spParam In aspParams
				' Runs before any SQL is sent. The exception it raises is caught by the general
				' handler below, so the caller receives it as the InnerException of the "Error
				' retrieving data" ApplicationException.
				If spParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The column name comes from the parameter name with "@" trimmed from both ends:
				' "@Grade" becomes "[Grade] = @Grade". Each parameter name must therefore equal a
				' column of PosPriceBreak. Only the name goes into the SQL text; the value travels
				' as a parameter.
				aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' Example: parameters @LocationID and @Active give "... FROM [PosPriceBreak] WHERE
			' [LocationID] = @LocationID AND [Active] = @Active". With an empty ParamArray no
			' WHERE is added and every row is read.
			If aWhere.Count > 0 Then sbSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
			Using cmdSql As New System.Data.SqlClient.SqlCommand(sbSql, scConnection)
				' The timeout is in seconds. A query running longer raises a SqlException, which
				' the general catch wraps.
				cmdSql.CommandTimeout = 30
				' The caller's own parameter objects are attached, so each placeholder written
				' above gets its value. SqlClient rejects a parameter that is still held by
				' another command's collection.
				cmdSql.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					GetRecord = New clsDsPosPriceBreak
					' Fill opens a closed connection and returns it to its prior state afterwards.
					' Rows go into the data set's "PosPriceBreak" table, which Fill creates if the
					' data set lacks it. The result is assigned through the function name and is
					' handed back only if Fill completes.
					daAdapter.Fill(GetRecord, "PosPriceBreak")
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			' A thread abort is passed on unchanged so the general handler below does not turn it
			' into a data error.
			Throw
		Catch exError As System.Exception
			' The message names the table, and the original exception, with its stack trace, stays
			' available as InnerException.
			Throw New System.ApplicationException("clsDbPosPriceBreak.GetRecord: Error retrieving " & _
					"data from table ""PosPriceBreak"": " & exError.Message, exError)
		End Try
	End Function

	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Retrieves a single record into a clsDsPosPriceBreak data set.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
		ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosPriceBreak
		' Works like GetRecord, except that string values are compared with LIKE. Wildcards are
		' not added here; the caller puts "%" or "_" into the value.
		Try
			Dim sbSql As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim aWhere As New System.Collections.Generic.List(Of String)
			sbSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice depends on the runtime type of Value. A String uses LIKE; anything
				' else, such as a Guid, number, date, Boolean, Nothing or DBNull, uses "=".
				' Example: @Name = "Promo%" and @Active = True give "[Name] LIKE @Name AND
				' [Active] = @Active".
				If TypeOf spParam.Value Is String Then
					aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If aWhere.Count > 0 Then sbSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
			Using cmdSql As New System.Data.SqlClient.SqlCommand(sbSql, scConnection)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					GetRecordLike = New clsDsPosPriceBreak
					' The data set has the same shape as GetRecord's result, so callers can treat
					' the two alike.
					daAdapter.Fill(GetRecordLike, "PosPriceBreak")
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbPosPriceBreak.GetRecord: Error retrieving " & _
					"data from table ""PosPriceBreak"": " & exError.Message, exError)
		End Try
	End Function

#End Region

#Region "GetDataRow() Functions"

	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Returns the first row provided by the query, or Nothing if no
	''' row is found.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As _
			clsDbPosPriceBreak.clsDrPosPriceBreak
		' Starts as Nothing, so an empty result returns Nothing instead of raising an error.
		Dim drReturn As clsDbPosPriceBreak.clsDrPosPriceBreak = Nothing
		Try
			Dim strSql As String
			strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak]"
			' The command joins the caller's transaction, which SqlClient requires while that
			' transaction is pending. stTransaction may be Nothing when the connection has none.
			Using cmdSql As New System.Data.SqlClient.SqlCommand(strSql, scConnection, _
					stTransaction)
				cmdSql.CommandTimeout = 30
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					Using dtData As clsDbPosPriceBreak.clsDtPosPriceBreak = New clsDbPosPriceBreak.clsDtPosPriceBreak
						' Every row of the table is read into memory even though at most one is
						' kept.
						daAdapter.Fill(dtData)
						' There is no ORDER BY, so the "first" row is whichever the server happens
						' to return first.
						If dtData.Rows.Count > 0 Then
							' The cast expects the typed table to hold clsDrPosPriceBreak rows. A
							' row of any other type would raise InvalidCastException, which is
							' wrapped below.
							drReturn = CType(dtData.Rows(0), clsDbPosPriceBreak.clsDrPosPriceBreak)
						End If
					End Using
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException( _
					"clsDbPosPriceBreak.GetDataRow: Error retrieving data from table ""PosPriceBreak"": " & _
					exError.Message, exError)
		End Try
		' A single exit serves both the found case and the empty case.
		Return drReturn
	End Function

	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Returns the first row matching the query, or Nothing if no
	''' row is found.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As _
			clsDbPosPriceBreak.clsDrPosPriceBreak
		' Combines the name-derived WHERE clause with the single-row result. A call that passes
		' only a connection and a transaction binds to the parameterless overload rather than to
		' this one with an empty ParamArray.
		Dim drReturn As clsDbPosPriceBreak.clsDrPosPriceBreak = Nothing
		Try
			Dim strSql As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim aWhere As New System.Collections.Generic.List(Of String)
			strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' Example: @CategoryID = 4 and @TypeID = 2 give "WHERE [CategoryID] = @CategoryID AND
			' [TypeID] = @TypeID". The first such row is returned, or Nothing if none matches.
			If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
			Using cmdSql As New System.Data.SqlClient.SqlCommand(strSql, scConnection, _
					stTransaction)
				cmdSql.CommandTimeout = 30
				' The parameters must be attached to the command before Fill runs; otherwise the
				' placeholders in the WHERE text would have no values.
				cmdSql.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					Using dtData As clsDbPosPriceBreak.clsDtPosPriceBreak = New clsDbPosPriceBreak.clsDtPosPriceBreak
						daAdapter.Fill(dtData)
						If dtData.Rows.Count > 0 Then
							' Only row 0 is taken. Other rows that also match are dropped without
							' notice.
							drReturn = CType(dtData.Rows(0), clsDbPosPriceBreak.clsDrPosPriceBreak)
						End If
					End Using
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException( _
					"clsDbPosPriceBreak.GetDataRow: Error retrieving data from table ""PosPriceBreak"": " & _
					exError.Message, exError)
		End Try
		Return drReturn
	End Function

	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Returns the first row matching the query, or Nothing if no
	''' row is found.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As _
			clsDbPosPriceBreak.clsDrPosPriceBreak
		' Returns the first row matching the conditions, with string values compared using LIKE.
		Dim drReturn As clsDbPosPriceBreak.clsDrPosPriceBreak = Nothing
		Try
			Dim strSql As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim aWhere As New System.Collections.Generic.List(Of String)
			strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' A Guid or numeric key still matches exactly, while a text value such as "Shelf%"
				' matches by pattern. A string without wildcards behaves like an equality test.
				If TypeOf spParam.Value Is String Then
					aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
			Using cmdSql As New System.Data.SqlClient.SqlCommand(strSql, scConnection, _
					stTransaction)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					Using dtData As clsDbPosPriceBreak.clsDtPosPriceBreak = New clsDbPosPriceBreak.clsDtPosPriceBreak
						daAdapter.Fill(dtData)
						If dtData.Rows.Count > 0 Then
							' When several rows match a pattern, the row kept depends on the order
							' in which the server returns them.
							drReturn = CType(dtData.Rows(0), clsDbPosPriceBreak.clsDrPosPriceBreak)
						End If
					End Using
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException( _
					"clsDbPosPriceBreak.GetDataRow: Error retrieving data from table ""PosPriceBreak"": " & _
					exError.Message, exError)
		End Try
		Return drReturn
	End Function

	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Returns a clsDrPosPriceBreak object, or Nothing if no
	''' row is found.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ByVal guidPriceBreakID As System.Guid) As clsDbPosPriceBreak.clsDrPosPriceBreak
		' Looks up a row by its ID with fixed SQL, so it needs neither the name check nor the
		' WHERE building.
		Dim drReturn As clsDbPosPriceBreak.clsDrPosPriceBreak = Nothing
		Try
			Dim strSql As String
			strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak] WHERE [PriceBreakID] = @PriceBreakID"
			Using cmdSql As New System.Data.SqlClient.SqlCommand(strSql, scConnection, _
					stTransaction)
				cmdSql.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Guid argument, which gives a
				' uniqueidentifier parameter.
				cmdSql.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					Using dtData As clsDbPosPriceBreak.clsDtPosPriceBreak = New clsDbPosPriceBreak.clsDtPosPriceBreak
						daAdapter.Fill(dtData)
						' If several rows shared the ID, only the first would be returned. If none
						' has it, the result is Nothing.
						If dtData.Rows.Count > 0 Then
							drReturn = CType(dtData.Rows(0), clsDbPosPriceBreak.clsDrPosPriceBreak)
						End If
					End Using
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbPosPriceBreak.GetDataRow: Error retrieving " & _
					"data from table ""PosPriceBreak"": " & exError.Message, exError)
		End Try
		Return drReturn
	End Function

#End Region

#Region "GetDataTable() Functions"

	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Returns a clsDtPosPriceBreak object filled with the records retrieved from
	''' the database.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDbPosPriceBreak.clsDtPosPriceBreak
		' Reads the whole table with no filter.
		Try
			Dim strSql As String
			strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak]"
			Using cmdSql As New System.Data.SqlClient.SqlCommand(strSql, scConnection, _
					stTransaction)
				cmdSql.CommandTimeout = 30
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					GetDataTable = New clsDbPosPriceBreak.clsDtPosPriceBreak
					' An empty table comes back as a clsDtPosPriceBreak with zero rows, never as
					' Nothing.
					daAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving " & _
					"data from table ""PosPriceBreak"": " & exError.Message, exError)
		End Try
	End Function
	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Returns a clsDtPosPriceBreak object filled with the records retrieved from
	''' the database.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDbPosPriceBreak.clsDtPosPriceBreak
		' The sort text is checked before the SQL is built, so a rejected value never reaches the
		' database.
		Try
			Dim strSql As String
			' Accepts a comma-separated list of names, each optionally in brackets or
			' dot-qualified, each optionally followed by ASC or DESC in any case. "[StartDate]
			' DESC, Name" passes; "Name; x" fails at the semicolon; bracketed names with spaces
			' fail because \w excludes spaces. Appending "" turns Nothing into an empty string,
			' which fails because at least one word character is required.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "^\s*\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
			strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak] ORDER BY " & strOrderBy
			Using cmdSql As New System.Data.SqlClient.SqlCommand(strSql, scConnection, _
					stTransaction)
				cmdSql.CommandTimeout = 30
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					GetDataTableSort = New clsDbPosPriceBreak.clsDtPosPriceBreak
					daAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving " & _
					"data from table ""PosPriceBreak"": " & exError.Message, exError)
		End Try
	End Function

	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Returns a clsDtPosPriceBreak object filled with the records retrieved from
	''' the database.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbPosPriceBreak.clsDtPosPriceBreak
		' Returns every row that meets all the equality conditions. With no parameters it returns
		' the whole table, like the two-argument overload.
		Try
			Dim strSql As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim aWhere As New System.Collections.Generic.List(Of String)
			strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' The conditions use "=" even for strings, so a value such as "A%" matches only that
			' literal text.
			If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
			Using cmdSql As New System.Data.SqlClient.SqlCommand(strSql, scConnection, _
					stTransaction)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					GetDataTable = New clsDbPosPriceBreak.clsDtPosPriceBreak
					' All matching rows are kept, unlike GetDataRow, which keeps only the first.
					daAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving " & _
					"data from table ""PosPriceBreak"": " & exError.Message, exError)
		End Try
	End Function
	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Returns a clsDtPosPriceBreak object filled with the records retrieved from
	''' the database.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbPosPriceBreak.clsDtPosPriceBreak
		' Filters by the name-derived equality conditions and then sorts by the checked
		' expression.
		Try
			Dim strSql As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim aWhere As New System.Collections.Generic.List(Of String)
			strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' The WHERE clause is added first because SQL requires it to come before ORDER BY.
			If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
			' This check runs after the conditions are built. A bad parameter name or a bad sort
			' expression raises an error before the database is contacted.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "^\s*\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
			' Example: @Active with "Grade DESC" gives "... WHERE [Active] = @Active ORDER BY
			' Grade DESC".
			strSql = strSql & " ORDER BY " & strOrderBy
			Using cmdSql As New System.Data.SqlClient.SqlCommand(strSql, scConnection, _
					stTransaction)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					GetDataTableSort = New clsDbPosPriceBreak.clsDtPosPriceBreak
					daAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving " & _
					"data from table ""PosPriceBreak"": " & exError.Message, exError)
		End Try
	End Function

	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Returns a clsDtPosPriceBreak object filled with the records retrieved from
	''' the database.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
			ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbPosPriceBreak.clsDtPosPriceBreak
		' Returns every row matching the conditions, with strings compared using LIKE and all
		' other values compared with "=".
		Try
			Dim strSql As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim aWhere As New System.Collections.Generic.List(Of String)
			strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The test looks at the value's runtime type, not at its SqlDbType. A string
				' stored in a parameter whose type is set to a non-text SqlDbType would still get
				' LIKE.
				If TypeOf spParam.Value Is String Then
					aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
			Using cmdSql As New System.Data.SqlClient.SqlCommand(strSql, scConnection, _
					stTransaction)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					GetDataTableLike = New clsDbPosPriceBreak.clsDtPosPriceBreak
					' No rows matching yields an empty table, not Nothing.
					daAdapter.Fill(GetDataTableLike)
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving " & _
					"data from table ""PosPriceBreak"": " & exError.Message, exError)
		End Try
	End Function
	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Returns a clsDtPosPriceBreak object filled with the records retrieved from
	''' the database.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbPosPriceBreak.clsDtPosPriceBreak
		' Combines the LIKE filtering of GetDataTableLike with the checked ORDER BY of
		' GetDataTableSort.
		Try
			Dim strSql As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim aWhere As New System.Collections.Generic.List(Of String)
			strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak]"
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
			' The same check is applied here as in the other sort methods, so a rejected sort
			' string fails before any query runs.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "^\s*\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
			' Example: @Name = "Bulk%" with "[EndDate] DESC" gives "... WHERE [Name] LIKE @Name
			' ORDER BY [EndDate] DESC".
			strSql = strSql & " ORDER BY " & strOrderBy
			Using cmdSql As New System.Data.SqlClient.SqlCommand(strSql, scConnection, _
					stTransaction)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddRange(aspParams)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					GetDataTableLikeSort = New clsDbPosPriceBreak.clsDtPosPriceBreak
					daAdapter.Fill(GetDataTableLikeSort)
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving " & _
					"data from table ""PosPriceBreak"": " & exError.Message, exError)
		End Try
	End Function

	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Returns a clsDtPosPriceBreak object filled with the records retrieved from
	''' the database.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
			ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal guidPriceBreakID As System.Guid) As clsDbPosPriceBreak.clsDtPosPriceBreak
		' Returns a table holding the rows with the given PriceBreakID. This is useful when a
		' caller wants a table rather than a single row.
		Try
			Dim strSql As String
			strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak] WHERE [PriceBreakID] = @PriceBreakID"
			Using cmdSql As New System.Data.SqlClient.SqlCommand(strSql, scConnection, _
					stTransaction)
				cmdSql.CommandTimeout = 30
				' The ID goes only into the parameter; the SQL text stays fixed.
				cmdSql.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					GetDataTable = New clsDbPosPriceBreak.clsDtPosPriceBreak
					daAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving " & _
					"data from table ""PosPriceBreak"": " & exError.Message, exError)
		End Try
	End Function
	''' -------------------------------------------------------------------------------
	''' <summary>
	''' Returns a clsDtPosPriceBreak object filled with the records retrieved from
	''' the database.
	''' </summary>
	''' -------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal guidPriceBreakID As System.Guid) As clsDbPosPriceBreak.clsDtPosPriceBreak
		' Filters by PriceBreakID and sorts the result. The order only matters when more than one
		' row shares the ID.
		Try
			Dim strSql As String
			' The sort text is checked before it is concatenated into the fixed SQL below.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "^\s*\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
			' The ORDER BY comes after the fixed WHERE clause, as SQL requires.
			strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], " & _
					"[Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], " & _
					"[Active] FROM [PosPriceBreak] WHERE [PriceBreakID] = @PriceBreakID ORDER BY " & strOrderBy
			Using cmdSql As New System.Data.SqlClient.SqlCommand(strSql, scConnection, _
					stTransaction)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
					GetDataTableSort = New clsDbPosPriceBreak.clsDtPosPriceBreak
					daAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving " & _
					"data from table ""PosPriceBreak"": " & exError.Message, exError)
		End Try
	End Function

#End Region

End Class

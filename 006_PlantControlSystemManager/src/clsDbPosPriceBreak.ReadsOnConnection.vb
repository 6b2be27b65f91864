' Reads rows of the PosPriceBreak table over a caller-supplied SqlConnection into typed tables
' (clsDtPosPriceBreak) or typed data sets (clsDsPosPriceBreak). Every reader builds the same
' twelve-column SELECT and may add a WHERE clause. That clause tests either a single PriceBreakID
' or conditions derived from the names of caller-supplied SqlParameter objects. The Sort readers
' call ValidateOrderBy and then append an ORDER BY built by OrderByTerm, and the Like readers turn
' string-valued parameters into LIKE tests. Each query runs through a SqlDataAdapter with a
' 30-second timeout, and every failure except a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosPriceBreak

	''' <summary>
	''' Gatekeeper for the sort text that each Sort reader splices into its SQL through OrderByTerm;
	''' the sort text cannot be passed as a SqlParameter, so this pattern test is what keeps it to
	''' column names and directions.
	''' </summary>
	Private Shared Sub ValidateOrderBy(strOrderBy As String)

		' Only a comma-separated list of column names, each optionally followed by ASC or DESC,
		' is allowed. "[StartDate] DESC, [Name]" passes, while any quote, semicolon, parenthesis,
		' hyphen or further word throws. Nothing skips the check entirely.
		If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
			' Every caller runs this check inside its own Try, so this exception is caught there
			' and wrapped again, giving a message such as "clsDbPosPriceBreak.GetDataTable: Error
			' retrieving data from table "PosPriceBreak": Invalid sort order: ..." with this
			' exception as the inner one.
			Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		End If

	End Sub

#Region "SELECT"

#Region "Get Table"

	''' <summary>
	''' Returns the whole PosPriceBreak table, unfiltered, in the order given by the validated sort
	''' text.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, _
	  scConnection As SqlConnection) As clsDtPosPriceBreak

		' Validation sits inside the Try, so a rejected sort string reaches the caller as the
		' wrapped ApplicationException thrown by the outer Catch.
		Try

			ValidateOrderBy(strOrderBy)

			' The ORDER BY term is concatenated into the statement text rather than bound as a
			' parameter, which is why ValidateOrderBy must run before this line.
			Dim strSQL As String = "SELECT " & _
			  "[PriceBreakID], " & _
			  "[Name], " & _
			  "[CategoryID], " & _
			  "[TypeID], " & _
			  "[LocationID], " & _
			  "[Grade], " & _
			  "[Package], " & _
			  "[ShelfSize], " & _
			  "[StartDate], " & _
			  "[EndDate], " & _
			  "[AvailableDays], " & _
			  "[Active] " & _
			  "FROM [PosPriceBreak] " & _
			  "ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)

				' Thirty seconds; a query that runs longer raises a SqlException, which the Catch
				' below wraps like any other failure.
				scCommand.CommandTimeout = 30

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' The typed table is assigned to the function's return variable before
					' filling; if Fill throws, the caller receives the exception, not a partly
					' filled table.
					GetDataTableSort = New clsDtPosPriceBreak

					' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
					' afterwards, and leaves an already open connection open, so the caller's
					' connection state is preserved.
					sdaDataAdapter.Fill(GetDataTableSort)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown as is, so it is not turned into an ApplicationException
			' by the general handler below.
			Throw

		Catch ex As Exception
			' The original exception is kept as InnerException, so the SQL Server error detail
			' stays available beneath the prefixed message.
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Filters by equality on one column per parameter: the name of each SqlParameter, without its
	''' "@", is used as the column name, and the parameter itself is the compared value.
	''' </summary>
	Friend Shared Function GetDataTable(scConnection As SqlConnection, _
	  ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreak

		Try

			' Collects one condition per parameter; these are joined with AND, so every supplied
			' condition must hold for a row to be returned.
			Dim lstrConditions As New List(Of String)
			Dim strSQL As String = "SELECT " & _
		  "[PriceBreakID], " & _
		  "[Name], " & _
		  "[CategoryID], " & _
		  "[TypeID], " & _
		  "[LocationID], " & _
		  "[Grade], " & _
		  "[Package], " & _
		  "[ShelfSize], " & _
		  "[StartDate], " & _
		  "[EndDate], " & _
		  "[AvailableDays], " & _
		  "[Active] " & _
		  "FROM [PosPriceBreak]"

			For Each sprParameter As SqlParameter In aspParams

				' A name without "@" would give a placeholder SQL Server cannot bind. The throw
				' happens inside the Try, so it too reaches the caller wrapped by the outer Catch.
				If Not sprParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParameter.ParameterName)

				' For a parameter named "@CategoryID" this adds "[CategoryID] = @CategoryID". Trim
				' strips "@" from both ends of the name, and the name is pasted into the SQL
				' unescaped, so it must be an exact column name.
				lstrConditions.Add("[" & sprParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprParameter.ParameterName)
			Next

			' With an empty ParamArray no WHERE is added and every row in the table is returned.
			If lstrConditions.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrConditions.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				' The caller's own SqlParameter objects are attached to this command's collection,
				' and their values are sent to the server, never written into the SQL text.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataTable = New clsDtPosPriceBreak

					sdaDataAdapter.Fill(GetDataTable)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Combines the parameter-driven equality filter with validated sorting. Called with no
	''' parameters, it yields the same SQL as the two-argument GetDataTableSort.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, _
	  scConnection As SqlConnection, _
	  ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreak

		Try

			ValidateOrderBy(strOrderBy)

			Dim lstrConditions As New List(Of String)
			Dim strSQL As String = "SELECT " & _
			  "[PriceBreakID], " & _
			  "[Name], " & _
			  "[CategoryID], " & _
			  "[TypeID], " & _
			  "[LocationID], " & _
			  "[Grade], " & _
			  "[Package], " & _
			  "[ShelfSize], " & _
			  "[StartDate], " & _
			  "[EndDate], " & _
			  "[AvailableDays], " & _
			  "[Active] " & _
			  "FROM [PosPriceBreak]"

			For Each sprParameter As SqlParameter In aspParams

				If Not sprParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParameter.ParameterName)

				lstrConditions.Add("[" & sprParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprParameter.ParameterName)

			Next

			If lstrConditions.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrConditions.ToArray, " AND ")
			End If

			' ORDER BY must follow the WHERE clause in SQL, so the sort term is appended only
			' after the conditions have been joined in.
			strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataTableSort = New clsDtPosPriceBreak

					sdaDataAdapter.Fill(GetDataTableSort)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Same as the parameter-driven GetDataTable, except that string-valued parameters are matched
	''' with LIKE, so the caller supplies the wildcards inside the value.
	''' </summary>
	Friend Shared Function GetDataTableLike(scConnection As SqlConnection, _
	  ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreak

		Try

			Dim lstrConditions As New List(Of String)
			Dim strSQL As String = "SELECT " & _
			  "[PriceBreakID], " & _
			  "[Name], " & _
			  "[CategoryID], " & _
			  "[TypeID], " & _
			  "[LocationID], " & _
			  "[Grade], " & _
			  "[Package], " & _
			  "[ShelfSize], " & _
			  "[StartDate], " & _
			  "[EndDate], " & _
			  "[AvailableDays], " & _
			  "[Active] " & _
			  "FROM [PosPriceBreak]"

			For Each sprParameter As SqlParameter In aspParams

				If Not sprParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParameter.ParameterName)

				' The test is on the parameter's Value, not its declared SqlDbType. A Value of
				' "Bulk%" on "@Name" gives "[Name] LIKE @Name", matching every name beginning with
				' Bulk. A Value of True on "@Active" gives "[Active] = @Active".
				If TypeOf sprParameter.Value Is String Then
					lstrConditions.Add("[" & sprParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sprParameter.ParameterName)
				Else
					lstrConditions.Add("[" & sprParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprParameter.ParameterName)
				End If

			Next

			If lstrConditions.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrConditions.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataTableLike = New clsDtPosPriceBreak

					sdaDataAdapter.Fill(GetDataTableLike)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' LIKE-for-strings filtering as in GetDataTableLike, followed by the validated ORDER BY.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(strOrderBy As String, _
	  scConnection As SqlConnection, _
	  ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreak

		Try

			ValidateOrderBy(strOrderBy)

			Dim lstrConditions As New List(Of String)
			Dim strSQL As String = "SELECT " & _
			  "[PriceBreakID], " & _
			  "[Name], " & _
			  "[CategoryID], " & _
			  "[TypeID], " & _
			  "[LocationID], " & _
			  "[Grade], " & _
			  "[Package], " & _
			  "[ShelfSize], " & _
			  "[StartDate], " & _
			  "[EndDate], " & _
			  "[AvailableDays], " & _
			  "[Active] " & _
			  "FROM [PosPriceBreak]"

			For Each sprParameter As SqlParameter In aspParams

				If Not sprParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParameter.ParameterName)

				If TypeOf sprParameter.Value Is String Then
					' A string Value with no wildcard characters still uses LIKE, which then
					' behaves as an exact match.
					lstrConditions.Add("[" & sprParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sprParameter.ParameterName)
				Else
					lstrConditions.Add("[" & sprParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprParameter.ParameterName)
				End If

			Next

			If lstrConditions.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrConditions.ToArray, " AND ")
			End If

			' Appended after the WHERE clause for the same reason as in the other sorted readers.
			strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataTableLikeSort = New clsDtPosPriceBreak

					sdaDataAdapter.Fill(GetDataTableLikeSort)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Reads the rows whose PriceBreakID equals the given Guid; an unknown id yields an empty table
	''' rather than an error.
	''' </summary>
	Friend Shared Function GetDataTable(scConnection As SqlConnection, _
	  guidPriceBreakID As Guid) As clsDtPosPriceBreak

		Try

			Dim strSQL As String = "SELECT " & _
		  "[PriceBreakID], " & _
		  "[Name], " & _
		  "[CategoryID], " & _
		  "[TypeID], " & _
		  "[LocationID], " & _
		  "[Grade], " & _
		  "[Package], " & _
		  "[ShelfSize], " & _
		  "[StartDate], " & _
		  "[EndDate], " & _
		  "[AvailableDays], " & _
		  "[Active] " & _
		  "FROM [PosPriceBreak] " & _
		  "WHERE [PriceBreakID] = @PriceBreakID"

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Guid value, so the comparison runs
				' against the key column as a uniqueidentifier.
				scCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataTable = New clsDtPosPriceBreak

					sdaDataAdapter.Fill(GetDataTable)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Single-id read with an ORDER BY added, validated first like the other Sort readers.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, _
	  scConnection As SqlConnection, _
	  guidPriceBreakID As Guid) As clsDtPosPriceBreak

		Try

			ValidateOrderBy(strOrderBy)

			Dim strSQL As String = "SELECT " & _
		  "[PriceBreakID], " & _
		  "[Name], " & _
		  "[CategoryID], " & _
		  "[TypeID], " & _
		  "[LocationID], " & _
		  "[Grade], " & _
		  "[Package], " & _
		  "[ShelfSize], " & _
		  "[StartDate], " & _
		  "[EndDate], " & _
		  "[AvailableDays], " & _
		  "[Active] " & _
		  "FROM [PosPriceBreak] " & _
		  "WHERE [PriceBreakID] = @PriceBreakID " & _
		  "ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataTableSort = New clsDtPosPriceBreak

					sdaDataAdapter.Fill(GetDataTableSort)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataTable: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

#End Region

#Region "Get DataSet"

	''' <summary>
	''' Loads the entire table into a new typed data set instead of a standalone typed table.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlConnection) As clsDsPosPriceBreak

		Try

			Dim strSQL As String = "SELECT " & _
			  "[PriceBreakID], " & _
			  "[Name], " & _
			  "[CategoryID], " & _
			  "[TypeID], " & _
			  "[LocationID], " & _
			  "[Grade], " & _
			  "[Package], " & _
			  "[ShelfSize], " & _
			  "[StartDate], " & _
			  "[EndDate], " & _
			  "[AvailableDays], " & _
			  "[Active] " & _
			  "FROM [PosPriceBreak]"

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataSet = New clsDsPosPriceBreak

					' The source-table name "PosPriceBreak" makes Fill place the rows in the data
					' set's table of that name.
					sdaDataAdapter.Fill(GetDataSet, "PosPriceBreak")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Whole-table data set read in the order given by the validated sort text.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, _
	  scConnection As SqlConnection) As clsDsPosPriceBreak

		Try

			ValidateOrderBy(strOrderBy)

			Dim strSQL As String = "SELECT " & _
			  "[PriceBreakID], " & _
			  "[Name], " & _
			  "[CategoryID], " & _
			  "[TypeID], " & _
			  "[LocationID], " & _
			  "[Grade], " & _
			  "[Package], " & _
			  "[ShelfSize], " & _
			  "[StartDate], " & _
			  "[EndDate], " & _
			  "[AvailableDays], " & _
			  "[Active] " & _
			  "FROM [PosPriceBreak] " & _
			  "ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataSetSort = New clsDsPosPriceBreak

					' The table name passed here matches the name used by the other data set
					' readers, so all of them load the same table of the typed data set.
					sdaDataAdapter.Fill(GetDataSetSort, "PosPriceBreak")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Data set counterpart of the parameter-driven GetDataTable: one equality condition per
	''' parameter, joined with AND, and no WHERE when none are given.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlConnection, _
	  ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreak

		Try

			Dim lstrConditions As New List(Of String)
			Dim strSQL As String = "SELECT " & _
			  "[PriceBreakID], " & _
			  "[Name], " & _
			  "[CategoryID], " & _
			  "[TypeID], " & _
			  "[LocationID], " & _
			  "[Grade], " & _
			  "[Package], " & _
			  "[ShelfSize], " & _
			  "[StartDate], " & _
			  "[EndDate], " & _
			  "[AvailableDays], " & _
			  "[Active] " & _
			  "FROM [PosPriceBreak]"

			For Each sprParameter As SqlParameter In aspParams

				If Not sprParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParameter.ParameterName)

				' The trace is the same as in the table readers: "@Grade" becomes "[Grade] =
				' @Grade".
				lstrConditions.Add("[" & sprParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprParameter.ParameterName)

			Next

			If lstrConditions.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrConditions.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataSet = New clsDsPosPriceBreak

					sdaDataAdapter.Fill(GetDataSet, "PosPriceBreak")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Parameter-driven equality filter followed by the validated ORDER BY, filled into a data set.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, _
	  scConnection As SqlConnection, _
	  ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreak

		Try

			ValidateOrderBy(strOrderBy)

			Dim lstrConditions As New List(Of String)
			Dim strSQL As String = "SELECT " & _
			  "[PriceBreakID], " & _
			  "[Name], " & _
			  "[CategoryID], " & _
			  "[TypeID], " & _
			  "[LocationID], " & _
			  "[Grade], " & _
			  "[Package], " & _
			  "[ShelfSize], " & _
			  "[StartDate], " & _
			  "[EndDate], " & _
			  "[AvailableDays], " & _
			  "[Active] " & _
			  "FROM [PosPriceBreak]"

			For Each sprParameter As SqlParameter In aspParams

				If Not sprParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParameter.ParameterName)

				lstrConditions.Add("[" & sprParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprParameter.ParameterName)

			Next

			If lstrConditions.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrConditions.ToArray, " AND ")
			End If

			' Sorting is applied after filtering; the parameter values are bound on the next
			' lines, before the adapter executes the command.
			strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataSetSort = New clsDsPosPriceBreak

					sdaDataAdapter.Fill(GetDataSetSort, "PosPriceBreak")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Data set counterpart of GetDataTableLike: string values are compared with LIKE and all other
	''' values with equality.
	''' </summary>
	Friend Shared Function GetDataSetLike(scConnection As SqlConnection, _
	  ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreak

		Try

			Dim lstrConditions As New List(Of String)
			Dim strSQL As String = "SELECT " & _
			  "[PriceBreakID], " & _
			  "[Name], " & _
			  "[CategoryID], " & _
			  "[TypeID], " & _
			  "[LocationID], " & _
			  "[Grade], " & _
			  "[Package], " & _
			  "[ShelfSize], " & _
			  "[StartDate], " & _
			  "[EndDate], " & _
			  "[AvailableDays], " & _
			  "[Active] " & _
			  "FROM [PosPriceBreak]"

			For Each sprParameter As SqlParameter In aspParams

				If Not sprParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParameter.ParameterName)

				' Type-based choice again: a numeric, Guid, date or Boolean Value falls through to
				' "=", and only a String Value selects LIKE.
				If TypeOf sprParameter.Value Is String Then
					lstrConditions.Add("[" & sprParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sprParameter.ParameterName)
				Else
					lstrConditions.Add("[" & sprParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprParameter.ParameterName)
				End If

			Next

			If lstrConditions.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrConditions.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataSetLike = New clsDsPosPriceBreak

					sdaDataAdapter.Fill(GetDataSetLike, "PosPriceBreak")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' LIKE-for-strings filter plus validated ORDER BY, filled into a data set.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(strOrderBy As String, _
	  scConnection As SqlConnection, _
	  ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreak

		Try

			ValidateOrderBy(strOrderBy)

			Dim lstrConditions As New List(Of String)
			Dim strSQL As String = "SELECT " & _
			  "[PriceBreakID], " & _
			  "[Name], " & _
			  "[CategoryID], " & _
			  "[TypeID], " & _
			  "[LocationID], " & _
			  "[Grade], " & _
			  "[Package], " & _
			  "[ShelfSize], " & _
			  "[StartDate], " & _
			  "[EndDate], " & _
			  "[AvailableDays], " & _
			  "[Active] " & _
			  "FROM [PosPriceBreak]"

			For Each sprParameter As SqlParameter In aspParams

				If Not sprParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParameter.ParameterName)

				If TypeOf sprParameter.Value Is String Then
					lstrConditions.Add("[" & sprParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sprParameter.ParameterName)
				Else
					lstrConditions.Add("[" & sprParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprParameter.ParameterName)
				End If

			Next

			If lstrConditions.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstrConditions.ToArray, " AND ")
			End If

			' Appended after the optional WHERE, so it is valid whether or not any parameters were
			' passed.
			strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataSetLikeSort = New clsDsPosPriceBreak

					sdaDataAdapter.Fill(GetDataSetLikeSort, "PosPriceBreak")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Data set read of the rows matching one PriceBreakID, bound as a typed parameter.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlConnection, _
	  guidPriceBreakID As Guid) As clsDsPosPriceBreak

		Try

			Dim strSQL As String = "SELECT " & _
			  "[PriceBreakID], " & _
			  "[Name], " & _
			  "[CategoryID], " & _
			  "[TypeID], " & _
			  "[LocationID], " & _
			  "[Grade], " & _
			  "[Package], " & _
			  "[ShelfSize], " & _
			  "[StartDate], " & _
			  "[EndDate], " & _
			  "[AvailableDays], " & _
			  "[Active] " & _
			  "FROM [PosPriceBreak] " & _
			  "WHERE [PriceBreakID] = @PriceBreakID"

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				' The key travels as a parameter, so no Guid text is ever formatted into the
				' statement.
				scCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataSet = New clsDsPosPriceBreak

					sdaDataAdapter.Fill(GetDataSet, "PosPriceBreak")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Single-id data set read with the validated ORDER BY appended after the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, _
	  scConnection As SqlConnection, _
	  guidPriceBreakID As Guid) As clsDsPosPriceBreak

		Try

			ValidateOrderBy(strOrderBy)

			Dim strSQL As String = "SELECT " & _
			  "[PriceBreakID], " & _
			  "[Name], " & _
			  "[CategoryID], " & _
			  "[TypeID], " & _
			  "[LocationID], " & _
			  "[Grade], " & _
			  "[Package], " & _
			  "[ShelfSize], " & _
			  "[StartDate], " & _
			  "[EndDate], " & _
			  "[AvailableDays], " & _
			  "[Active] " & _
			  "FROM [PosPriceBreak] " & _
			  "WHERE [PriceBreakID] = @PriceBreakID " & _
			  "ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				' Parameters are bound after the SQL text is complete, including the sort term.
				scCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetDataSetSort = New clsDsPosPriceBreak

					sdaDataAdapter.Fill(GetDataSetSort, "PosPriceBreak")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

#End Region

#Region "Get Record"

	''' <summary>
	''' Runs the same query as the single-id GetDataSet and returns a data set. No row is an empty
	''' table, not an exception, so callers must check the row count themselves.
	''' </summary>
	Friend Shared Function GetRecord(scConnection As SqlConnection, _
	  guidPriceBreakID As Guid) As clsDsPosPriceBreak

		Try

			Dim strSQL As String = "SELECT " & _
		  "[PriceBreakID], " & _
		  "[Name], " & _
		  "[CategoryID], " & _
		  "[TypeID], " & _
		  "[LocationID], " & _
		  "[Grade], " & _
		  "[Package], " & _
		  "[ShelfSize], " & _
		  "[StartDate], " & _
		  "[EndDate], " & _
		  "[AvailableDays], " & _
		  "[Active] " & _
		  "FROM [PosPriceBreak] " & _
		  "WHERE [PriceBreakID] = @PriceBreakID"

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					GetRecord = New clsDsPosPriceBreak

					' Rows land in the "PosPriceBreak" table of the new typed data set, as in the
					' other data set readers.
					sdaDataAdapter.Fill(GetRecord, "PosPriceBreak")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The prefix names GetRecord, so failures from this reader can be told apart from
			' those of the GetDataSet overloads.
			Throw New ApplicationException("clsDbPosPriceBreak.GetRecord: " & _
			  "Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)

		End Try

	End Function

#End Region

#End Region

End Class

Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosSpecials
	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataTableLikeSort (multiple parameters combined with 'AND', supporting LIKE (for strings), with sort)
	'* Purpose:     Reads records from the database table via a SQL text command
	'*				using the parameters passed in and returns them in a data table.
	'* Parameters:  Params are SQL parameters named after their columns, with a leading '@'
	'* Example:		If call is
	'*					clsDbPosSpecials.GetDataTableLikeSort( "[Surname], [FirstName]", _
	'*						New SqlParameter("@Surname", "Smith"), _
	'*						New SqlParameter("@ID", 4) )
	'*				SQL will be
	'*					SELECT ... WHERE [Surname] LIKE @Surname AND [ID] = @ID ORDER BY [Surname], [FirstName]
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSpecials
		' Builds one AND-joined condition per parameter (LIKE for strings, "=" otherwise), sorts
		' by strOrderBy, and fills a new typed table on a connection of its own that is closed on
		' exit.
		Try
			Dim strSQL As String 
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParam In aspParams
				' The name check runs before any SQL is sent or any connection is opened. Its
				' exception is caught below and wrapped again, so callers see it inside this
				' method's "Error retrieving data" message.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					' A string value turns the filter into LIKE, so the caller puts any % or _
					' wildcards into the value itself. A value without wildcards acts as an
					' equality test under the column's collation. Trim removes every '@' at either
					' end, so "@SpecialName" gives "[SpecialName] LIKE @SpecialName".
					lstWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
				Else
					' Non-string values, DBNull included, use "=". A DBNull value compares as "=
					' NULL", which matches no rows while ANSI_NULLS is on.
					lstWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
				End If
			Next
			' With no parameters there is no WHERE clause, and every row in the table is returned.
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			' strOrderBy is appended exactly as given, so it must be a complete ORDER BY list such
			' as "[SpecialName], [SpecialTotal]".
			strSQL &= " " & "ORDER BY " & OrderByTerm(strOrderBy)

			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					' The timeout is in seconds. A longer query raises a SqlException, which is
					' wrapped below like any other failure.
					cmSearch.CommandTimeout = 30
					' These are the caller's own parameter objects. ADO.NET lets a SqlParameter
					' belong to only one command's collection, so the same instances cannot be
					' passed to a second call.
					cmSearch.Parameters.AddRange(aspParams)
					Using daSearch As New SqlDataAdapter(cmSearch)
						' The function name is the result variable. A failure in Fill leaves
						' through the Catch, so a partly filled table is never returned.
						GetDataTableLikeSort = New clsDtPosSpecials
						daSearch.Fill(GetDataTableLikeSort)
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function

	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataTable (SpecialID)
	'* Purpose:     Reads records from the database table based on the key value passed in.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataTable( _
						   ByVal guidSpecialID As System.Guid) As clsDtPosSpecials
		' Filters on SpecialID alone. A key with no match gives an empty table, not an error.
		Try
			Dim strSQL As String 

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID"
			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Guid, so the key is compared as a
					' uniqueidentifier.
					cmSearch.Parameters.AddWithValue("@SpecialID", guidSpecialID)
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetDataTable = New clsDtPosSpecials
						daSearch.Fill(GetDataTable)
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function

	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataTableSort (SpecialID, sort)
	'* Purpose:     Reads records from the database table based on the key value passed in.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort( _
						   ByVal strOrderBy As String, _
						   ByVal guidSpecialID As System.Guid) As clsDtPosSpecials
		' Same key filter as GetDataTable, with strOrderBy appended as written under the same
		' syntax rule as GetDataTableLikeSort.
		Try
			Dim strSQL As String 

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID ORDER BY " & OrderByTerm(strOrderBy)
			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					cmSearch.Parameters.AddWithValue("@SpecialID", guidSpecialID)
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetDataTableSort = New clsDtPosSpecials
						daSearch.Fill(GetDataTableSort)
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function

	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataSet
	'* Purpose:     Reads all records from the database table.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet() As clsDsPosSpecials
		' Reads every row, unfiltered and in no stated order, into a new typed data set.
		Try
			Dim strSQL As String 

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetDataSet = New clsDsPosSpecials
						' Fill uses this name to choose the table in the data set. Without it,
						' Fill would use a table named "Table".
						daSearch.Fill(GetDataSet, "PosSpecials")
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function

	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataSetSort
	'* Purpose:     Reads all records from the database table.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort( _
						   ByVal strOrderBy As String) As clsDsPosSpecials
		' Every row, sorted by strOrderBy. An empty sort string leaves the rows unsorted; a
		' malformed one makes the query fail.
		Try
			Dim strSQL As String 

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] ORDER BY " & OrderByTerm(strOrderBy)
			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetDataSetSort = New clsDsPosSpecials
						daSearch.Fill(GetDataSetSort, "PosSpecials")
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function

	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataSet (multiple parameters combined with 'AND' and no LIKEs)
	'* Purpose:     Reads records from the database table via a SQL text command
	'*				using the parameters passed in and returns them in a data set.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecials
		' Same WHERE building as GetDataTableLikeSort but always with "=", so string values are
		' matched exactly, not as patterns.
		Try
			Dim strSQL As String 
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				' A '%' or '_' inside a string value is compared literally here.
				lstWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
			Next
			' No parameters means no filter, which gives the same result as the parameterless
			' GetDataSet.
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					cmSearch.Parameters.AddRange(aspParams)
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetDataSet = New clsDsPosSpecials
						daSearch.Fill(GetDataSet, "PosSpecials")
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function

	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataSetSort (multiple parameters combined with 'AND' and no LIKEs, with sort)
	'* Purpose:     Reads records from the database table via a SQL text command
	'*				using the parameters passed in and returns them in a data set.
	'*				Records are returned in the order specified by the strOrderBy parameter.
	'* Parameters:  Params are SQL parameters named after their columns, with a leading '@'
	'* Example:		If call is
	'*					clsDbPosSpecials.GetDataSetSort( "[Surname], [FirstName]", _
	'*						New SqlParameter("@Surname", "Smith"), _
	'*						New SqlParameter("@ID", 4) )
	'*				SQL will be
	'*					SELECT ... WHERE [Surname] = @Surname AND [ID] = @ID ORDER BY [Surname], [FirstName]
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecials
		' Exact-match filters as in GetDataSet, followed by the ORDER BY rule of
		' GetDataTableLikeSort.
		Try
			Dim strSQL As String 
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				lstWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			strSQL &= " " & "ORDER BY " & OrderByTerm(strOrderBy)

			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					cmSearch.Parameters.AddRange(aspParams)
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetDataSetSort = New clsDsPosSpecials
						daSearch.Fill(GetDataSetSort, "PosSpecials")
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function

	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataSetLike (multiple parameters combined with 'AND', but LIKE for strings)
	'* Purpose:     Reads records from the database table via a SQL text command
	'*				using the parameters passed in and returns them in a data set.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecials
		' LIKE for string values and "=" for others, as in GetDataTableLikeSort, but returned as a
		' data set with no sort.
		Try
			Dim strSQL As String 
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
				Else
					lstWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					cmSearch.Parameters.AddRange(aspParams)
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetDataSetLike = New clsDsPosSpecials
						daSearch.Fill(GetDataSetLike, "PosSpecials")
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function

	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataSetLikeSort (multiple parameters combined with 'AND', but LIKE for strings, with sort)
	'* Purpose:     Reads records from the database table via a SQL text command
	'*				using the parameters passed in and returns them in a data set.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecials
		' LIKE filters plus sorting, returned as a data set.
		Try
			Dim strSQL As String 
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
				Else
					lstWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			strSQL &= " " & "ORDER BY " & OrderByTerm(strOrderBy)

			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					cmSearch.Parameters.AddRange(aspParams)
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetDataSetLikeSort = New clsDsPosSpecials
						daSearch.Fill(GetDataSetLikeSort, "PosSpecials")
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function
	
	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataSet (SpecialID)
	'* Purpose:     Reads record(s) from the database table based on the key value(s) passed in.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal guidSpecialID As System.Guid) As clsDsPosSpecials
		' Key lookup returned as a data set. An unmatched key gives a data set with no rows.
		Try
			Dim strSQL As String 

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID"
			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					cmSearch.Parameters.AddWithValue("@SpecialID", guidSpecialID)
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetDataSet = New clsDsPosSpecials
						daSearch.Fill(GetDataSet, "PosSpecials")
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function

	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataSetSort (SpecialID, sort)
	'* Purpose:     Reads record(s) from the database table based on the key value(s) passed in.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort( _
						   ByVal strOrderBy As String, _
						   ByVal guidSpecialID As System.Guid) As clsDsPosSpecials
		' Same key lookup with a sort. The sort string still has to be valid SQL even when at most
		' the matching rows are returned.
		Try
			Dim strSQL As String 

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID ORDER BY " & OrderByTerm(strOrderBy)
			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					cmSearch.Parameters.AddWithValue("@SpecialID", guidSpecialID)
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetDataSetSort = New clsDsPosSpecials
						daSearch.Fill(GetDataSetSort, "PosSpecials")
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function
	
	'*------------------------------------------------------------------------------------------------
	'* Method:		GetRecord (SpecialID)
	'* Purpose:     Reads record(s) from the database table based on the key value(s) passed in.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal guidSpecialID As System.Guid) As clsDsPosSpecials
		' Despite the name, returns a whole data set rather than a row. An unmatched key gives no
		' rows instead of Nothing.
		Try
			Dim strSQL As String 

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID"
			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					cmSearch.Parameters.AddWithValue("@SpecialID", guidSpecialID)
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetRecord = New clsDsPosSpecials
						daSearch.Fill(GetRecord, "PosSpecials")
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetRecord: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function


	'*------------------------------------------------------------------------------------------------
	'* Method:		GetRecord (multiple parameters combined with 'AND' and no LIKEs)
	'* Purpose:     Reads records from the database table via a SQL text command
	'*				using the parameters passed in and returns them in a data set.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecials
		' Exact-match filters, returned as a data set. Several rows can come back when the filters
		' do not pin down one key.
		Try
			Dim strSQL As String 
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				' Equality only, so string values are not treated as patterns.
				lstWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					cmSearch.Parameters.AddRange(aspParams)
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetRecord = New clsDsPosSpecials
						daSearch.Fill(GetRecord, "PosSpecials")
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetRecord: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function


	'*------------------------------------------------------------------------------------------------
	'* Method:		GetRecordLike (multiple parameters combined with 'AND', but LIKE for strings)
	'* Purpose:     Reads records from the database table via a SQL text command
	'*				using the parameters passed in and returns them in a data set.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecials
		' LIKE for string values and "=" for others. A pattern can match many rows, and all of
		' them are returned.
		Try
			Dim strSQL As String 
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					' The caller supplies any wildcards in the value. Without them this behaves as
					' an equality test.
					lstWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
				Else
					lstWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using cnSearch As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSearch.Open()

				Using cmSearch As New SqlCommand(strSQL, cnSearch)
					cmSearch.CommandTimeout = 30
					cmSearch.Parameters.AddRange(aspParams)
					Using daSearch As New SqlDataAdapter(cmSearch)
						GetRecordLike = New clsDsPosSpecials
						daSearch.Fill(GetRecordLike, "PosSpecials")
					End Using
				End Using
				cnSearch.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetRecord: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function

	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataRow (with SQL Connection)
	'* Purpose:     Reads records from the database table via a SQL text command
	'*				and returns the first one as a data row.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPosSpecials
		' Starts as Nothing so that an empty table returns Nothing rather than failing.
		GetDataRow = Nothing
		Try
			Dim strSQL As String 

			' There is no WHERE and no ORDER BY, so the row returned is whichever row the server
			' sends first.
			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			' Runs on the caller's connection, which this method never opens or closes. Fill opens
			' a closed connection for its own use and closes it again, and it leaves an open one
			' open.
			Using cmSearch As New SqlCommand(strSQL, scConnection)
				cmSearch.CommandTimeout = 30
				Using daSearch As New SqlDataAdapter(cmSearch)
					Using dt As New clsDtPosSpecials
						daSearch.Fill(dt)
						If dt.Rows.Count > 0 Then
							' Only the first row is kept, and any further rows are ignored.
							GetDataRow = CType(dt.Rows(0), clsDrPosSpecials)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataRow: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function

	'*------------------------------------------------------------------------------------------------
	'* Method:		GetDataRow (with SQL Connection and parameters combined with 'AND' and no LIKEs)
	'* Purpose:     Reads records from the database table via a SQL text command
	'*				using the parameters passed in and returns the first one as a data row.
	'*------------------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosSpecials
		' Returns Nothing when no row matches the filters. With no parameters, the first row of
		' the whole table is returned.
		GetDataRow = Nothing
		Try
			Dim strSQL As String 
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				' Equality only, so a '%' in a string value is compared literally.
				lstWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Same connection rule as the other GetDataRow: the caller owns the connection and its
			' state.
			Using cmSearch As New SqlCommand(strSQL, scConnection)
				cmSearch.CommandTimeout = 30
				cmSearch.Parameters.AddRange(aspParams)
				Using daSearch As New SqlDataAdapter(cmSearch)
					Using dt As New clsDtPosSpecials
						daSearch.Fill(dt)
						If dt.Rows.Count > 0 Then
							GetDataRow = CType(dt.Rows(0), clsDrPosSpecials)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw ' Thread aborts are passed on unchanged.
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataRow: Error retrieving data from table ""PosSpecials"": " + ex.Message, ex)
		End Try
	End Function

End Class

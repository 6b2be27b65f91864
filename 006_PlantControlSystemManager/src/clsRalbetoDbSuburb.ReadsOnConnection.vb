Imports System.Data.SqlClient
Imports System.Text
Imports System.Text.RegularExpressions

''' -----------------------------------------------------------------------------
''' Project	 : RALBETO
''' Class	 : clsRalbetoDbSuburb
''' 
''' -----------------------------------------------------------------------------
''' <summary>
   ''' This is a selection of methods to retrieve one or more records from the "Suburb" table.
''' </summary>
''' <remarks>
   ''' 10 Varieties (Mix and match as required):
   ''' 
   ''' 1. By criteria, unsorted, into datatable
   ''' 
   ''' 2. By criteria, sorted, into datatable
   ''' 
   ''' 3. By criteria, LIKE, unsorted, into datatable
   ''' 
   ''' 4. By criteria, LIKE, sorted, into datatable
   ''' 
   ''' 5. By primary key, into data row
   ''' 
   ''' 6. By primary key, into datatable
   ''' 
   ''' 7. By primary key, sorted, into datatable
   ''' 
   ''' 8. By all rows, unsorted, into datatable
   ''' 
   ''' 9. By all rows, sorted, into datatable.
   ''' 
   ''' 10. By all rows, sorted, into dataset.
''' </remarks>
Partial Friend NotInheritable Class clsRalbetoDbSuburb
#Region "Selection Methods"

	''' <summary>
	''' One ORDER BY item is a bracketed name, a plain identifier or a column ordinal such as 2,
	''' with an optional one-part prefix and an optional ASC or DESC. The sort text is
	''' concatenated straight into the SQL, so only text of this shape may reach a query. For
	''' example, "[SuburbName] DESC, s.SuburbPostcode" passes, while "SuburbName;" or anything
	''' with a comment marker fails. A bracketed name cannot itself hold a closing bracket.
	''' </summary>
	Private Const strOrderByItem As String = "(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*|\d+)(\.(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*))?(\s+(ASC|DESC))?"

	''' <summary>
       ''' Checks that an Order By Sql String only holds column names with optional ASC/DESC.
	''' </summary>
       ''' <param name="strOrderBy">Order By Sql String.</param>
	Private Shared Sub CheckSuburbOrderBy(ByVal strOrderBy As String)
		' The pattern is anchored at both ends, so the whole string must be a comma-separated
		' list of items. Nothing and "" are rejected rather than giving an empty ORDER BY.
		' IgnoreCase lets "asc" and "Desc" through. ASC/DESC may be left off, in which case
		' the server sorts ascending.
		If String.IsNullOrEmpty(strOrderBy) OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strOrderByItem & "(\s*,\s*" & strOrderByItem & ")*\s*$", RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If
	End Sub

	''' <summary>
       ''' Gets one record from the "Suburb" table based on the provided column name/s and criteria/s.
	''' </summary>
       ''' <param name="aspParams">Columns list passed as SqlParameter array.</param>
	''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>One record, if found.</returns>
       ''' <remarks>String criteria are compared with LIKE, Criteria Value/s with % wildcard acceptable.</remarks>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSuburb
		' Builds a WHERE clause from the parameters, reads all matches into a table and keeps
		' only the first row.
		Dim drData As clsRalbetoDrSuburb = Nothing
		Dim sbSql As StringBuilder
		Dim aspCols As List(Of String)
		Dim spPar As SqlParameter
		Try
			aspCols = New List(Of String)
               ' The select list is fixed, but filter parameters may name any column of [Suburb],
               ' not only these four.
               sbSql = New StringBuilder("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]")
			For Each spPar In aspParams
				' The parameter name doubles as the column name, so "@SuburbName" filters on
				' [SuburbName]. A name without the leading @ is refused before any SQL is
				' built, because the clause text and the parameter it binds to must agree.
				If Not spPar.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spPar.ParameterName)
				End If
				' Only String values are compared with LIKE, so % and _ inside them act as
				' wildcards. A value of any other type, DBNull included, is compared with =.
				' Under SQL Server's default null handling, = against a NULL value matches no
				' rows.
				If TypeOf spPar.Value Is String Then
					' Trim strips every leading and trailing @, but the right-hand side still
					' uses the parameter's full name, so it stays bound to the caller's
					' parameter.
					aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spPar.ParameterName)
				Else
					aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] = " & spPar.ParameterName)
				End If
			Next
			' With no parameters there is no WHERE clause and every row is read.
			' GetDataRowLike then returns whichever row the server sends first.
			If aspCols.Count > 0 Then
				sbSql.Append(" WHERE ")
				' Conditions are joined with AND, so every one must hold. For example,
				' @SuburbName = "North%" and @SuburbPostcode = 3000 (an Int32) give "WHERE
				' [SuburbName] LIKE @SuburbName AND [SuburbPostcode] = @SuburbPostcode".
				sbSql.Append(Join(aspCols.ToArray, " AND "))
			End If
			Using cmdThis As New SqlCommand(sbSql.ToString, scConnection)
				' Queries give up after 15 seconds instead of the SqlCommand default of 30. A
				' timeout surfaces as a SqlException, which the catch below wraps.
				cmdThis.CommandTimeout = 15
				' The caller's own SqlParameter objects are attached here. ADO.NET rejects a
				' parameter that already belongs to another command's collection, so callers
				' need fresh parameter objects for each call.
				cmdThis.Parameters.AddRange(aspParams)
				Using daThis As New SqlDataAdapter(cmdThis)
					Using dtThis As New clsRalbetoDtSuburb
						daThis.Fill(dtThis)
						' Zero matching rows leave drData as Nothing, which callers must
						' check. When several rows match, only the first is kept.
						If dtThis.Rows.Count > 0 Then
							drData = DirectCast(dtThis.Rows(0), clsRalbetoDrSuburb)
						End If
					End Using
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so the catch-all below does not wrap
			' it into an ApplicationException. The runtime would re-raise it at the end of any
			' catch block anyway.
			Throw
		Catch ex As Exception
               ' Every other failure is rewrapped with the original exception kept as
               ' InnerException and its message appended. This includes a timeout, a database
               ' error and a missing @ detected above.
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataRow: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
		End Try
		Return drData
	End Function
	''' <summary>
       ''' Gets one record from the "Suburb" table based on the provided primary key values.
	''' </summary>
       ''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <param name="intSuburbID">SuburbID (Primary Key).</param>
       ''' <returns>Matching clsRalbetoDrSuburb record or null if not found.</returns>
       Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intSuburbID As Int32) As clsRalbetoDrSuburb
		Dim drData As clsRalbetoDrSuburb = Nothing
		Try
               Const strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID"
			Using cmdGetRow As New SqlCommand(strSql, scConnection)
				cmdGetRow.CommandTimeout = 15
                   ' AddWithValue infers SqlDbType.Int from the Int32 argument.
                   cmdGetRow.Parameters.AddWithValue("@SuburbID", intSuburbID)
				Using daThis As New SqlDataAdapter(cmdGetRow)
					Using dtData As New clsRalbetoDtSuburb
						daThis.Fill(dtData)
						If dtData.Rows.Count > 0 Then
							drData = DirectCast(dtData.Rows(0), clsRalbetoDrSuburb)
						End If
					End Using
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataRow: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
		End Try
		Return drData
	End Function
	''' <summary>
       ''' Gets all records from the "Suburb" table.
	''' </summary>
       ''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>All records from the "Suburb" table.</returns>
       Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtSuburb
		' Reads the whole table with no filter and no sort, so row order is whatever the
		' server returns.
		Dim dtData As clsRalbetoDtSuburb
		Try
               Const strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			Using cmdGetTable As New SqlCommand(strSql, scConnection)
				cmdGetTable.CommandTimeout = 15
				Using daThis As New SqlDataAdapter(cmdGetTable)
					' dtData is only assigned inside the Using blocks. If the command or Fill
					' throws, control leaves through the catch, so the Return below never sees
					' an unassigned variable.
					dtData = New clsRalbetoDtSuburb
					daThis.Fill(dtData)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
		End Try
		Return dtData
	End Function
	''' <summary>
       ''' Gets all records from the "Suburb" table, sorted by the specified column/s (ASC or DESC order if specified).
	''' </summary>
       ''' <param name="strOrderBy">Order By Sql String (must include ASC/DESC).</param>
       ''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>All records from the "Suburb" table.</returns>
       Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtSuburb
		Dim dtData As clsRalbetoDtSuburb
		Try
			' Validation runs inside the Try, so a rejected sort string reaches the caller
			' wrapped in a second ApplicationException. Its InnerException carries the
			' "Invalid ORDER BY clause" message.
			CheckSuburbOrderBy(strOrderBy)
               Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] ORDER BY " & strOrderBy
			Using cmdGetTable As New SqlCommand(strSql, scConnection)
				cmdGetTable.CommandTimeout = 15
				Using daThis As New SqlDataAdapter(cmdGetTable)
					dtData = New clsRalbetoDtSuburb
					daThis.Fill(dtData)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
		End Try
		Return dtData
	End Function
	''' <summary>
       ''' Gets records from the "Suburb" table based on the provided column name/s and criteria/s.
	''' </summary>
       ''' <param name="aspParams">Columns list passed as SqlParameter array.</param>
	''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>Matching clsRalbetoDtSuburb.</returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSuburb
		' Exact-match filter: each parameter becomes one "[Column] = @Column" condition.
		Dim dtData As clsRalbetoDtSuburb
		Dim sbSql As StringBuilder
		Dim aspCols As List(Of String)
		Dim spPar As SqlParameter
		Try
			aspCols = New List(Of String)
               sbSql = New StringBuilder("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]")
			For Each spPar In aspParams
				If Not spPar.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spPar.ParameterName)
				End If
				' This variant always uses =, so % and _ in a string value are matched
				' literally, unlike the Like methods.
				aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] = " & spPar.ParameterName)
			Next
			If aspCols.Count > 0 Then
				sbSql.Append(" WHERE ")
				sbSql.Append(Join(aspCols.ToArray, " AND "))
			End If
			Using cmdThis As New SqlCommand(sbSql.ToString, scConnection)
				cmdThis.CommandTimeout = 15
				cmdThis.Parameters.AddRange(aspParams)
				Using daThis As New SqlDataAdapter(cmdThis)
					dtData = New clsRalbetoDtSuburb
					daThis.Fill(dtData)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
		End Try
		Return dtData

	End Function
	''' <summary>
       ''' Gets records from the "Suburb" table based on the provided column name/s and criteria/s, sorted by the specified column/s (ASC or DESC order if specified).
	''' </summary>
       ''' <param name="strOrderBy">Order By Sql String (must include ASC/DESC).</param>
       ''' <param name="aspParams">Columns list passed as SqlParameter array.</param>
	''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>Matching clsRalbetoDtSuburb.</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSuburb
		' Same filter as the parameter overload of GetDataTable, followed by a checked ORDER
		' BY.
		Dim dtData As clsRalbetoDtSuburb
		Dim sbSql As StringBuilder
		Dim aspCols As List(Of String)
		Dim spPar As SqlParameter
		Try
			aspCols = New List(Of String)
               sbSql = New StringBuilder("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]")
			For Each spPar In aspParams
				If Not spPar.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spPar.ParameterName)
				End If
				aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] = " & spPar.ParameterName)
			Next
			If aspCols.Count > 0 Then
				sbSql.Append(" WHERE ")
				sbSql.Append(Join(aspCols.ToArray, " AND "))
			End If
			' The sort text is checked after the WHERE is built but before the command exists,
			' so a bad sort string still stops the query from running. ORDER BY is appended
			' last because SQL requires it after WHERE.
			CheckSuburbOrderBy(strOrderBy)
			sbSql.Append(" ORDER BY " & strOrderBy)
			Using cmdThis As New SqlCommand(sbSql.ToString, scConnection)
				cmdThis.CommandTimeout = 15
				cmdThis.Parameters.AddRange(aspParams)
				Using daThis As New SqlDataAdapter(cmdThis)
					dtData = New clsRalbetoDtSuburb
					daThis.Fill(dtData)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
		End Try
		Return dtData

	End Function

	''' <summary>
       ''' Gets records from the "Suburb" table based on the provided column name/s and criteria/s.
	''' </summary>
       ''' <param name="aspParams">Columns list passed as SqlParameter array.</param>
	''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>Matching clsRalbetoDtSuburb.</returns>
       ''' <remarks>String criteria are compared with LIKE, Criteria Value/s with % wildcard acceptable.</remarks>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSuburb
		' Mixed filter: strings use LIKE, everything else uses =.
		Dim dtData As clsRalbetoDtSuburb
		Dim sbSql As StringBuilder
		Dim aspCols As List(Of String)
		Dim spPar As SqlParameter
		Try
			aspCols = New List(Of String)
               sbSql = New StringBuilder("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]")
			For Each spPar In aspParams
				If Not spPar.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spPar.ParameterName)
				End If
				If TypeOf spPar.Value Is String Then
					aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spPar.ParameterName)
				Else
					aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] = " & spPar.ParameterName)
				End If
			Next
			If aspCols.Count > 0 Then
				sbSql.Append(" WHERE ")
				sbSql.Append(Join(aspCols.ToArray, " AND "))
			End If
			Using cmdThis As New SqlCommand(sbSql.ToString, scConnection)
				cmdThis.CommandTimeout = 15
				cmdThis.Parameters.AddRange(aspParams)
				Using daThis As New SqlDataAdapter(cmdThis)
					dtData = New clsRalbetoDtSuburb
					daThis.Fill(dtData)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
		End Try
		Return dtData

	End Function
	''' <summary>
       ''' Gets records from the "Suburb" table based on the provided column name/s and criteria/s, sorted by the specified column/s (ASC or DESC order if specified).
	''' </summary>
       ''' <param name="strOrderBy">Order By Sql String (must include ASC/DESC).</param>
       ''' <param name="aspParams">Columns list passed as SqlParameter array.</param>
	''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>Matching clsRalbetoDtSuburb.</returns>
       ''' <remarks>String criteria are compared with LIKE, Criteria Value/s with % wildcard acceptable.</remarks>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSuburb
		Dim dtData As clsRalbetoDtSuburb
		Dim sbSql As StringBuilder
		Dim aspCols As List(Of String)
		Dim spPar As SqlParameter
		Try
			aspCols = New List(Of String)
               sbSql = New StringBuilder("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]")
			For Each spPar In aspParams
				If Not spPar.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spPar.ParameterName)
				End If
				If TypeOf spPar.Value Is String Then
					aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spPar.ParameterName)
				Else
					aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] = " & spPar.ParameterName)
				End If
			Next
			If aspCols.Count > 0 Then
				sbSql.Append(" WHERE ")
				sbSql.Append(Join(aspCols.ToArray, " AND "))
			End If
			CheckSuburbOrderBy(strOrderBy)
			sbSql.Append(" ORDER BY " & strOrderBy)
			Using cmdThis As New SqlCommand(sbSql.ToString, scConnection)
				cmdThis.CommandTimeout = 15
				cmdThis.Parameters.AddRange(aspParams)
				Using daThis As New SqlDataAdapter(cmdThis)
					dtData = New clsRalbetoDtSuburb
					daThis.Fill(dtData)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
		End Try
		Return dtData
	End Function

	''' <summary>
       ''' Gets records from the "Suburb" table based on the provided primary key value/s.
	''' </summary>
       ''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <param name="intSuburbID">SuburbID (Primary Key).</param>
       ''' <returns>Matching clsRalbetoDtSuburb.</returns>
       Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intSuburbID As Int32) As clsRalbetoDtSuburb
		' Filters on SuburbID alone, so the result has as many rows as share that ID.
		Dim dtData As clsRalbetoDtSuburb
		Try
               Const strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID"
			Using cmdGetTable As New SqlCommand(strSql, scConnection)
				cmdGetTable.CommandTimeout = 15
                   cmdGetTable.Parameters.AddWithValue("@SuburbID", intSuburbID)
				Using daThis As New SqlDataAdapter(cmdGetTable)
					dtData = New clsRalbetoDtSuburb
					daThis.Fill(dtData)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
		End Try
		Return dtData
	End Function
	''' <summary>
       ''' Gets records from the "Suburb" table based on the provided primary key value/s, sorted by the specified column/s (ASC or DESC order if specified).
	''' </summary>
       ''' <param name="strOrderBy">Order By Sql String (must include ASC/DESC).</param>
       ''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <param name="intSuburbID">SuburbID (Primary Key).</param>
       ''' <returns>All matching records from the "Suburb" table.</returns>
       Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intSuburbID As Int32) As clsRalbetoDtSuburb
		Dim dtData As clsRalbetoDtSuburb
		Try
			CheckSuburbOrderBy(strOrderBy)
               Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID ORDER BY " & strOrderBy
			Using cmdGetTable As New SqlCommand(strSql, scConnection)
				cmdGetTable.CommandTimeout = 15
                   cmdGetTable.Parameters.AddWithValue("@SuburbID", intSuburbID)
				Using daThis As New SqlDataAdapter(cmdGetTable)
					dtData = New clsRalbetoDtSuburb
					daThis.Fill(dtData)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
		End Try
		Return dtData
	End Function
	''' <summary>
       ''' Gets all records from the "Suburb" table and returns as a dataset.
	''' </summary>
       ''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>All records from the "Suburb" table.</returns>
       Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsSuburb
		' Reads the whole table into the data set with no filter and no sort.
		Dim dsData As clsRalbetoDsSuburb
		Try
               Const strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]"
			Using cmdGetTable As New SqlCommand(strSql, scConnection)
				cmdGetTable.CommandTimeout = 15
				Using daThis As New SqlDataAdapter(cmdGetTable)
					dsData = New clsRalbetoDsSuburb
					' Fill with a table name loads rows into the data set's table called
					' "Suburb". If the data set holds no table by that name, the adapter adds
					' a new one instead of using a typed table.
					daThis.Fill(dsData, "Suburb")
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
		End Try
		Return dsData
	End Function
	''' <summary>
       ''' Gets all records from the "Suburb" table, sorted by the specified column/s (ASC or DESC order if specified) and returns as a dataset.
	''' </summary>
       ''' <param name="strOrderBy">Order By Sql String (must include ASC/DESC).</param>
       ''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>All records from the "Suburb" table.</returns>
       Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsSuburb
		Dim dsData As clsRalbetoDsSuburb
		Try
			CheckSuburbOrderBy(strOrderBy)
               Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] ORDER BY " & strOrderBy
			Using cmdGetTable As New SqlCommand(strSql, scConnection)
				cmdGetTable.CommandTimeout = 15
				Using daThis As New SqlDataAdapter(cmdGetTable)
					dsData = New clsRalbetoDsSuburb
					daThis.Fill(dsData, "Suburb")
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
		End Try
		Return dsData
	End Function
       ''' <summary>
       ''' Gets records from the "Suburb" table based on the provided column name/s and criteria/s.
       ''' </summary>
       ''' <param name="aspParams">Columns list passed as SqlParameter array.</param>
       ''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>Matching clsRalbetoDsSuburb.</returns>
       Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
           ' Exact-match filter like GetDataTable, but the rows go into the data set's "Suburb"
           ' table.
           Dim dsData As clsRalbetoDsSuburb
           Dim sbSql As StringBuilder
           Dim aspCols As List(Of String)
           Dim spPar As SqlParameter
           Try
               aspCols = New List(Of String)
               sbSql = New StringBuilder("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]")
               For Each spPar In aspParams
                   If Not spPar.ParameterName.StartsWith("@") Then
                       Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spPar.ParameterName)
                   End If
                   aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] = " & spPar.ParameterName)
               Next
               If aspCols.Count > 0 Then
                   sbSql.Append(" WHERE ")
                   sbSql.Append(Join(aspCols.ToArray, " AND "))
               End If
               Using cmdThis As New SqlCommand(sbSql.ToString, scConnection)
                   cmdThis.CommandTimeout = 15
                   cmdThis.Parameters.AddRange(aspParams)
                   Using daThis As New SqlDataAdapter(cmdThis)
                       dsData = New clsRalbetoDsSuburb
                       daThis.Fill(dsData, "Suburb")
                   End Using
               End Using
           Catch exThreadAbort As System.Threading.ThreadAbortException
               Throw
           Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
           End Try
           Return dsData
       End Function
       ''' <summary>
       ''' Gets records from the "Suburb" table based on the provided column name/s and criteria/s, sorted by the specified column/s (ASC or DESC order if specified) and returns as a dataset.
       ''' </summary>
       ''' <param name="strOrderBy">Order By Sql String (must include ASC/DESC).</param>
       ''' <param name="aspParams">Columns list passed as SqlParameter array.</param>
       ''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>Matching clsRalbetoDsSuburb.</returns>
       Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
           Dim dsData As clsRalbetoDsSuburb
           Dim sbSql As StringBuilder
           Dim aspCols As List(Of String)
           Dim spPar As SqlParameter
           Try
               aspCols = New List(Of String)
               sbSql = New StringBuilder("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]")
               For Each spPar In aspParams
                   If Not spPar.ParameterName.StartsWith("@") Then
                       Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spPar.ParameterName)
                   End If
                   aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] = " & spPar.ParameterName)
               Next
               If aspCols.Count > 0 Then
                   sbSql.Append(" WHERE ")
                   sbSql.Append(Join(aspCols.ToArray, " AND "))
               End If
               CheckSuburbOrderBy(strOrderBy)
               sbSql.Append(" ORDER BY " & strOrderBy)
               Using cmdThis As New SqlCommand(sbSql.ToString, scConnection)
                   cmdThis.CommandTimeout = 15
                   cmdThis.Parameters.AddRange(aspParams)
                   Using daThis As New SqlDataAdapter(cmdThis)
                       dsData = New clsRalbetoDsSuburb
                       daThis.Fill(dsData, "Suburb")
                   End Using
               End Using
           Catch exThreadAbort As System.Threading.ThreadAbortException
               Throw
           Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
           End Try
           Return dsData
       End Function
       ''' <summary>
       ''' Gets records from the "Suburb" table based on the provided column name/s and criteria/s.
       ''' </summary>
       ''' <param name="aspParams">Columns list passed as SqlParameter array.</param>
       ''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>Matching clsRalbetoDsSuburb.</returns>
       ''' <remarks>String criteria are compared with LIKE, Criteria Value/s with % wildcard acceptable.</remarks>
       Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
           Dim dsData As clsRalbetoDsSuburb
           Dim sbSql As StringBuilder
           Dim aspCols As List(Of String)
           Dim spPar As SqlParameter
           Try
               aspCols = New List(Of String)
               sbSql = New StringBuilder("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]")
               For Each spPar In aspParams
                   If Not spPar.ParameterName.StartsWith("@") Then
                       Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spPar.ParameterName)
                   End If
                   If TypeOf spPar.Value Is String Then
                       aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spPar.ParameterName)
                   Else
                       aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] = " & spPar.ParameterName)
                   End If
               Next
               If aspCols.Count > 0 Then
                   sbSql.Append(" WHERE ")
                   sbSql.Append(Join(aspCols.ToArray, " AND "))
               End If
               Using cmdThis As New SqlCommand(sbSql.ToString, scConnection)
                   cmdThis.CommandTimeout = 15
                   cmdThis.Parameters.AddRange(aspParams)
                   Using daThis As New SqlDataAdapter(cmdThis)
                       dsData = New clsRalbetoDsSuburb
                       daThis.Fill(dsData, "Suburb")
                   End Using
               End Using
           Catch exThreadAbort As System.Threading.ThreadAbortException
               Throw
           Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
           End Try
           Return dsData
       End Function
       ''' <summary>
       ''' Gets records from the "Suburb" table based on the provided column name/s and criteria/s, sorted by the specified column/s (ASC or DESC order if specified) and returns as a dataset.
       ''' </summary>
       ''' <param name="strOrderBy">Order By Sql String (must include ASC/DESC).</param>
       ''' <param name="aspParams">Columns list passed as SqlParameter array.</param>
       ''' <param name="scConnection">Valid SqlConnection to Ralbeto_Live database.</param>
       ''' <returns>Matching clsRalbetoDsSuburb.</returns>
       ''' <remarks>String criteria are compared with LIKE, Criteria Value/s with % wildcard acceptable.</remarks>
       Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
           ' Like filter, then a checked ORDER BY, loaded into the data set's "Suburb" table.
           Dim dsData As clsRalbetoDsSuburb
           Dim sbSql As StringBuilder
           Dim aspCols As List(Of String)
           Dim spPar As SqlParameter
           Try
               aspCols = New List(Of String)
               sbSql = New StringBuilder("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb]")
               For Each spPar In aspParams
                   If Not spPar.ParameterName.StartsWith("@") Then
                       Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spPar.ParameterName)
                   End If
                   If TypeOf spPar.Value Is String Then
                       aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spPar.ParameterName)
                   Else
                       aspCols.Add("[" & spPar.ParameterName.Trim(New Char() {"@"c}) & "] = " & spPar.ParameterName)
                   End If
               Next
               If aspCols.Count > 0 Then
                   sbSql.Append(" WHERE ")
                   sbSql.Append(Join(aspCols.ToArray, " AND "))
               End If
               CheckSuburbOrderBy(strOrderBy)
               sbSql.Append(" ORDER BY " & strOrderBy)
               Using cmdThis As New SqlCommand(sbSql.ToString, scConnection)
                   cmdThis.CommandTimeout = 15
                   cmdThis.Parameters.AddRange(aspParams)
                   Using daThis As New SqlDataAdapter(cmdThis)
                       dsData = New clsRalbetoDsSuburb
                       daThis.Fill(dsData, "Suburb")
                   End Using
               End Using
           Catch exThreadAbort As System.Threading.ThreadAbortException
               Throw
           Catch ex As Exception
               Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
           End Try
           Return dsData
       End Function
#End Region
End Class

' Reads rows of the PosSaleNotesTemplates table (SaleNotesTemplateID and SaleNotesTemplateText)
' into typed DataTable, DataSet or DataRow objects. Each method builds a SELECT text. Some add a
' WHERE clause built from SqlParameter names and an ORDER BY from OrderByTerm. A SqlDataAdapter
' then fills a new typed container. Most methods open and dispose their own connection from
' Connection.PcsConnectionString, while the two GetDataRow overloads run on a connection the
' caller supplies. Errors other than thread aborts are rethrown as ApplicationException with the
' original error kept as the inner exception.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosSaleNotesTemplates

	#Region " Public Methods "

		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns filtered, sorted data in a DataTable.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal intSaleNotesTemplateID As Integer) As clsDtPosSaleNotesTemplates
		' The Try spans both the SQL build and the database work, so a failure in OrderByTerm is
		' wrapped the same way as a query failure.
		Try
			' strOrderBy is appended verbatim and must be a complete ORDER BY list such as
			' "[SaleNotesTemplateText] DESC".
			Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID ORDER BY " & OrderByTerm(strOrderBy)
				' The Using block disposes the connection even when Open or Fill throws, so no
				' connection is left open on the error path.
				Using sqcConnection As New SqlConnection(Connection.PcsConnectionString)
				sqcConnection.Open()
				Using sqcCommand As New SqlCommand(strSQL, sqcConnection)
					' The timeout is in seconds; a query running longer than 30 seconds raises a
					' SqlException, which the Catch below wraps.
					sqcCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Integer argument, so the filter
					' compares as int. An ID with no matching row yields an empty table, not an
					' error.
					sqcCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
					Using sqlDA As New SqlDataAdapter(sqcCommand)
						' Assigning the function name sets the return value. If Fill throws after
						' this line, the Catch rethrows and no partly filled table is returned.
						GetDataTableSort = New clsDtPosSaleNotesTemplates
						' Fill on a bare DataTable loads the result rows directly into it; the
						' typed table's columns receive the two selected columns.
						sqlDA.Fill(GetDataTableSort)
					End Using
				End Using
				' Close runs only on the normal path. The surrounding Using still disposes the
				' connection when an exception skips this line.
				sqcConnection.Close()
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, so it is not turned into the
			' ApplicationException below and the runtime's abort handling proceeds.
			Throw
		Catch odbException As Exception
			' Every other exception becomes an ApplicationException whose message adds the source
			' text to the original message, with the original kept as InnerException for callers
			' that need the SqlException details.
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function

		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns data in a DataSet.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Function GetDataSet() As clsDsPosSaleNotesTemplates
		Try
			' With no WHERE clause, the whole table is loaded; an empty table gives an empty
			' DataSet table, not Nothing.
			Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
				Using sqcConnection As New SqlConnection(Connection.PcsConnectionString)
				sqcConnection.Open()
				Using sqcCommand As New SqlCommand(strSQL, sqcConnection)
					sqcCommand.CommandTimeout = 30
					Using sqlDA As New SqlDataAdapter(sqcCommand)
						GetDataSet = New clsDsPosSaleNotesTemplates
						' The table name argument makes Fill load into the dataset's
						' "PosSaleNotesTemplates" table rather than a default-named "Table", so
						' the typed dataset's table receives the rows.
						sqlDA.Fill(GetDataSet, "PosSaleNotesTemplates")
					End Using
				End Using
				sqcConnection.Close()
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function


		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns sorted data in a DataSet.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPosSaleNotesTemplates
		Try
			' No filter here, so every row is returned in the order produced by
			' OrderByTerm(strOrderBy).
			Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] ORDER BY " & OrderByTerm(strOrderBy)
				Using sqcConnection As New SqlConnection(Connection.PcsConnectionString)
				sqcConnection.Open()
				Using sqcCommand As New SqlCommand(strSQL, sqcConnection)
					sqcCommand.CommandTimeout = 30
					Using sqlDA As New SqlDataAdapter(sqcCommand)
						GetDataSetSort = New clsDsPosSaleNotesTemplates
						sqlDA.Fill(GetDataSetSort, "PosSaleNotesTemplates")
					End Using
				End Using
				sqcConnection.Close()
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function

		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns data in a DataSet with the specified filters.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Function GetDataSet(ParamArray ByVal aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
		' With no parameters, the loop adds nothing and the query returns all rows, the same
		' result as the parameterless GetDataSet.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim colQueryParams As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				' The check runs before any connection is opened, so a badly named parameter fails
				' without touching the database. Its ApplicationException is then wrapped again by
				' the Catch below.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
					' The parameter name also names the column. For example,
					' "@SaleNotesTemplateID" becomes "[SaleNotesTemplateID] =
					' @SaleNotesTemplateID". Trim strips '@' from both ends, and the name must
					' match a real column or the query fails at run time.
					colQueryParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If colQueryParams.Count > 0 Then
				' Conditions are joined with AND, so two parameters such as @SaleNotesTemplateID =
				' 5 and @SaleNotesTemplateText = 'x' return only rows meeting both.
				strSQL &= " WHERE " & Join(colQueryParams.ToArray, " AND ")
			End If

			Using sqcConnection As New SqlConnection(Connection.PcsConnectionString)
				sqcConnection.Open()
				Using sqcCommand As New SqlCommand(strSQL, sqcConnection)
					sqcCommand.CommandTimeout = 30
					' The caller's own SqlParameter objects are attached to this command. A
					' SqlParameter can belong to only one parameter collection, so pass new
					' parameter objects on each call.
					sqcCommand.Parameters.AddRange(aspParams)
					Using sqlDA As New SqlDataAdapter(sqcCommand)
						GetDataSet = New clsDsPosSaleNotesTemplates
						sqlDA.Fill(GetDataSet, "PosSaleNotesTemplates")
					End Using
				End Using
				sqcConnection.Close()
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function

		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns sorted data in a DataSet with the specified filters.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray ByVal aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
		' Same filter building as GetDataSet(ParamArray), followed by a sort.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim colQueryParams As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
					colQueryParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If colQueryParams.Count > 0 Then
				strSQL &= " WHERE " & Join(colQueryParams.ToArray, " AND ")
			End If

			' ORDER BY is appended after any WHERE clause, which is the order SQL requires;
			' placing it before the filter text would make the statement invalid.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqcConnection As New SqlConnection(Connection.PcsConnectionString)
				sqcConnection.Open()
				Using sqcCommand As New SqlCommand(strSQL, sqcConnection)
					sqcCommand.CommandTimeout = 30
					' The parameters are added after the final text is complete. Every @name
					' placed in the WHERE clause has its matching value here.
					sqcCommand.Parameters.AddRange(aspParams)
					Using sqlDA As New SqlDataAdapter(sqcCommand)
						GetDataSetSort = New clsDsPosSaleNotesTemplates
						sqlDA.Fill(GetDataSetSort, "PosSaleNotesTemplates")
					End Using
				End Using
				sqcConnection.Close()
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function

		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns data in a DataSet with the filters defined as LIKE values if the parameters are strings.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Function GetDataSetLike(ParamArray ByVal aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
		' Works like GetDataSet(ParamArray), except that string-valued parameters are matched with
		' LIKE instead of =.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim colQueryParams As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The test looks at the runtime type of Value. A string gives LIKE, while numbers,
				' dates and DBNull fall to the = branch.
				If TypeOf spParam.Value Is String Then
					' LIKE only widens the match if the caller puts wildcards in the value. For
					' example, @SaleNotesTemplateText = "Thank%" matches any text starting with
					' "Thank", while "Thanks" with no wildcard characters matches only that exact
					' text.
					colQueryParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Non-string values keep exact equality, so an ID filter such as
					' @SaleNotesTemplateID = 7 behaves the same as in GetDataSet.
					colQueryParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If colQueryParams.Count > 0 Then
				strSQL &= " WHERE " & Join(colQueryParams.ToArray, " AND ")
			End If

			Using sqcConnection As New SqlConnection(Connection.PcsConnectionString)
				sqcConnection.Open()
				Using sqcCommand As New SqlCommand(strSQL, sqcConnection)
					sqcCommand.CommandTimeout = 30
					sqcCommand.Parameters.AddRange(aspParams)
					Using sqlDA As New SqlDataAdapter(sqcCommand)
						GetDataSetLike = New clsDsPosSaleNotesTemplates
						sqlDA.Fill(GetDataSetLike, "PosSaleNotesTemplates")
					End Using
				End Using
				sqcConnection.Close()
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function

		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns sorted data in a DataSet with the filters defined as LIKE values if the parameters are strings.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ParamArray ByVal aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
		' Combines the LIKE filtering of GetDataSetLike with a sort.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim colQueryParams As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The same choice as in GetDataSetLike applies: a String value gives LIKE, and any
				' other type gives =.
				If TypeOf spParam.Value Is String Then
					colQueryParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					colQueryParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If colQueryParams.Count > 0 Then
				strSQL &= " WHERE " & Join(colQueryParams.ToArray, " AND ")
			End If

			' The sort is added last, so the finished statement reads SELECT ... WHERE ... ORDER
			' BY.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqcConnection As New SqlConnection(Connection.PcsConnectionString)
				sqcConnection.Open()
				Using sqcCommand As New SqlCommand(strSQL, sqcConnection)
					sqcCommand.CommandTimeout = 30
					sqcCommand.Parameters.AddRange(aspParams)
					Using sqlDA As New SqlDataAdapter(sqcCommand)
						GetDataSetLikeSort = New clsDsPosSaleNotesTemplates
						sqlDA.Fill(GetDataSetLikeSort, "PosSaleNotesTemplates")
					End Using
				End Using
				sqcConnection.Close()
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function

		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns a filtered dataset object.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Function GetDataSet(ByVal intSaleNotesTemplateID As Integer) As clsDsPosSaleNotesTemplates
		' Runs the same query and returns the same DataSet shape as GetRecord(Integer).
		Try
			Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"
				Using sqcConnection As New SqlConnection(Connection.PcsConnectionString)
				sqcConnection.Open()
				Using sqcCommand As New SqlCommand(strSQL, sqcConnection)
					sqcCommand.CommandTimeout = 30
					' An unknown ID produces a dataset whose table has zero rows; callers must
					' check the row count rather than expect Nothing.
					sqcCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
					Using sqlDA As New SqlDataAdapter(sqcCommand)
						GetDataSet = New clsDsPosSaleNotesTemplates
						sqlDA.Fill(GetDataSet, "PosSaleNotesTemplates")
					End Using
				End Using
				sqcConnection.Close()
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function


		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns a filtered, sorted dataset object.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intSaleNotesTemplateID As Integer) As clsDsPosSaleNotesTemplates
		' Because the filter is a single ID, the result usually holds at most one row per ID. The
		' ORDER BY then only matters if IDs repeat in the table.
		Try
			' The WHERE clause is fixed text here; only the ORDER BY part comes from the caller
			' through OrderByTerm.
			Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID ORDER BY " & OrderByTerm(strOrderBy)
				Using sqcConnection As New SqlConnection(Connection.PcsConnectionString)
				sqcConnection.Open()
				Using sqcCommand As New SqlCommand(strSQL, sqcConnection)
					sqcCommand.CommandTimeout = 30
					sqcCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
					Using sqlDA As New SqlDataAdapter(sqcCommand)
						GetDataSetSort = New clsDsPosSaleNotesTemplates
						sqlDA.Fill(GetDataSetSort, "PosSaleNotesTemplates")
					End Using
				End Using
				sqcConnection.Close()
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function

		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns data in a DataSet with the specified filters.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Function GetRecord(ByVal intSaleNotesTemplateID As Integer) As clsDsPosSaleNotesTemplates
		' Despite returning a whole DataSet, the query filters on one ID, so callers read the
		' record from its "PosSaleNotesTemplates" table.
		Try
			Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"
				Using sqcConnection As New SqlConnection(Connection.PcsConnectionString)
				sqcConnection.Open()
				Using sqcCommand As New SqlCommand(strSQL, sqcConnection)
					sqcCommand.CommandTimeout = 30
					sqcCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
					Using sqlDA As New SqlDataAdapter(sqcCommand)
						GetRecord = New clsDsPosSaleNotesTemplates
						sqlDA.Fill(GetRecord, "PosSaleNotesTemplates")
					End Using
				End Using
				sqcConnection.Close()
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetRecord: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function

		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns data in a DataSet with the specified filters.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Function GetRecord(ParamArray ByVal aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
		' The filter rules match GetDataSet(ParamArray). An empty parameter list returns every
		' row, not one record.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim colQueryParams As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Each parameter again becomes a "[Column] = @Column" condition. Nothing limits
				' the result to a single row, so a non-unique filter returns all matches.
				colQueryParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If colQueryParams.Count > 0 Then
				strSQL &= " WHERE " & Join(colQueryParams.ToArray, " AND ")
			End If

			Using sqcConnection As New SqlConnection(Connection.PcsConnectionString)
				sqcConnection.Open()
				Using sqcCommand As New SqlCommand(strSQL, sqcConnection)
					sqcCommand.CommandTimeout = 30
					sqcCommand.Parameters.AddRange(aspParams)
					Using sqlDA As New SqlDataAdapter(sqcCommand)
						GetRecord = New clsDsPosSaleNotesTemplates
						sqlDA.Fill(GetRecord, "PosSaleNotesTemplates")
					End Using
				End Using
				sqcConnection.Close()
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetRecord: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function

		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns data in a DataSet with the filters defined as LIKE values if the parameters are strings.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Function GetRecordLike(ParamArray ByVal aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
		' Same LIKE-for-strings rule as GetDataSetLike, with the same dataset result.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim colQueryParams As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A string value compared with LIKE can match several rows, so the returned table
				' may contain more than one record.
				If TypeOf spParam.Value Is String Then
					colQueryParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					colQueryParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If colQueryParams.Count > 0 Then
				strSQL &= " WHERE " & Join(colQueryParams.ToArray, " AND ")
			End If

			Using sqcConnection As New SqlConnection(Connection.PcsConnectionString)
				sqcConnection.Open()
				Using sqcCommand As New SqlCommand(strSQL, sqcConnection)
					sqcCommand.CommandTimeout = 30
					sqcCommand.Parameters.AddRange(aspParams)
					Using sqlDA As New SqlDataAdapter(sqcCommand)
						GetRecordLike = New clsDsPosSaleNotesTemplates
						sqlDA.Fill(GetRecordLike, "PosSaleNotesTemplates")
					End Using
				End Using
				sqcConnection.Close()
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetRecord: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function

		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns the first data record in a clsDrPosSaleNotesTemplates object.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPosSaleNotesTemplates
		' This overload does not open, close or dispose scConnection; the caller owns it.
		' SqlDataAdapter.Fill opens a closed connection itself and closes it again afterwards.
		Try
			Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
			' Without an ORDER BY, SQL Server guarantees no row order, so which row counts as
			' "first" below is not fixed between runs.
			Using dbCommand As New SqlCommand(strSQL, scConnection)
				dbCommand.CommandTimeout = 30
				Using sqlDA As New SqlDataAdapter(dbCommand)
					Using dtPosSaleNotesTemplates As New clsDtPosSaleNotesTemplates
						' Fill loads every row of the table even though only one is returned, so
						' the cost grows with the table size.
						sqlDA.Fill(dtPosSaleNotesTemplates)
						' On an empty result the assignment is skipped, and the function returns
						' Nothing; callers must test for Nothing before using the row.
						If dtPosSaleNotesTemplates.Rows.Count > 0 Then
							' The row is cast to the typed row class. It stays attached to the
							' table it was filled into, even after that table leaves its Using
							' block.
							GetDataRow = CType(dtPosSaleNotesTemplates.Rows(0), clsDrPosSaleNotesTemplates)
						End If
					End Using
				End Using
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetDataRow: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function

		''' -----------------------------------------------------------------------------
		''' <summary>
		'''   Returns the first data record in a clsDrPosSaleNotesTemplates object with the specified filters.
		''' </summary>
		''' -----------------------------------------------------------------------------
		Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, ParamArray ByVal aspParams() As SqlParameter) As clsDrPosSaleNotesTemplates
		' Combines the caller-owned connection of GetDataRow with the "[Column] = @Column" filter
		' building used by GetDataSet(ParamArray).
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim colQueryParams As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				colQueryParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If colQueryParams.Count > 0 Then
				strSQL &= " WHERE " & Join(colQueryParams.ToArray, " AND ")
			End If

			' The command runs on the caller's connection. If that connection has an open
			' transaction, SqlClient requires the command to be given that transaction too, and
			' this code does not set one.
			Using dbCommand As New SqlCommand(strSQL, scConnection)
				dbCommand.CommandTimeout = 30
				' As elsewhere, the caller's SqlParameter objects are attached directly, so they
				' cannot be reused on another command while attached here.
				dbCommand.Parameters.AddRange(aspParams)
				Using sqlDA As New SqlDataAdapter(dbCommand)
					Using dtPosSaleNotesTemplates As New clsDtPosSaleNotesTemplates
						sqlDA.Fill(dtPosSaleNotesTemplates)
						If dtPosSaleNotesTemplates.Rows.Count > 0 Then
							' Only the first matching row is returned; extra matches are loaded
							' and then discarded. With no matches, the result is Nothing.
							GetDataRow = CType(dtPosSaleNotesTemplates.Rows(0), clsDrPosSaleNotesTemplates)
						End If
					End Using
				End Using
			End Using
		Catch odbException As System.Threading.ThreadAbortException
			Throw
		Catch odbException As Exception
			' The wrapped exception keeps the original as InnerException. This includes the
			' ApplicationException raised for a parameter name without a leading '@'.
			Throw New System.ApplicationException("clsDbPosSaleNotesTemplates.GetDataRow: Error retrieving data from table ""PosSaleNotesTemplates"": " & odbException.Message, odbException)
		End Try
		End Function

	#End Region

End Class

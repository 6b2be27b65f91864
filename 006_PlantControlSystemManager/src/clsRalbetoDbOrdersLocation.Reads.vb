' Reads rows of the OrdersLocation table into typed tables, datasets or single rows. Each shared
' function builds a SELECT of the three columns. It may add a WHERE clause made from the names of
' the SqlParameter objects passed in, using equality, or LIKE for string values in the Like
' variants. It may also add an ORDER BY whose text is pattern-checked first. The query then runs
' through a SqlDataAdapter with a 15-second timeout. The table, dataset and record functions open
' and dispose their own connection from Connection.RalbetoConnectionString, while the GetDataRow
' functions run on a connection the caller supplies and return the first row or Nothing.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrdersLocation

	''' <summary>
	''' Returns a datatable with values inserted.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intOrdersLocationID As Integer) As clsRalbetoDtOrdersLocation
		' Fills a typed table, not a dataset, with the rows whose OrdersLocationID equals the
		' given number, sorted by the checked sort text. Because the sort check sits inside the
		' Try, a rejected sort text reaches the caller as an ApplicationException whose inner
		' exception is the ArgumentException.
		Try
			' The sort text goes straight into the SQL because a parameter cannot name a sort
			' column. It is first checked to hold only column names, each with an optional ASC or
			' DESC. For example "[OrdersLocationDescription] DESC, OrdersLocationID" passes. Any
			' quote, semicolon, dash or parenthesis throws before a connection is opened.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
			' The ID is bound as @OrdersLocationID below, so only the sort text is concatenated,
			' and whatever OrderByTerm returns for the checked input follows ORDER BY.
			Dim strSql As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] WHERE [OrdersLocationID] = @OrdersLocationID ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					' Fifteen seconds, half the SqlCommand default of 30; a slower query throws
					' and is wrapped by the Catch below.
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Dim dtDatatable As New clsRalbetoDtOrdersLocation()
						' Fill maps the selected columns onto the typed table's columns by name;
						' no matching row gives an empty table, not Nothing.
						sdaAdapter.Fill(dtDatatable)
						GetDataTableSort = dtDatatable
					End Using
				End Using
				' The Using block disposes the connection on every path; this explicit Close only
				' runs when Fill succeeded.
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is passed on unchanged; every other exception falls to the next Catch
			' and is wrapped.
			Throw
		Catch ex As Exception
			' The wrapper appends the original Message and keeps the original exception as
			' InnerException, so a caller can still reach the SqlException and its error number
			' when that was the cause.
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a dataset with values inserted.
	''' </summary>
	Friend Shared Function GetDataSet() As clsRalbetoDsOrdersLocation
		' Returns every row of OrdersLocation with no filter and no ORDER BY, so row order is
		' whatever SQL Server returns.
		Try
			Dim strSql As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Dim dsDataset As New clsRalbetoDsOrdersLocation()
						' The table name argument makes Fill load into the dataset's
						' OrdersLocation table instead of creating a default one named Table.
						sdaAdapter.Fill(dsDataset, "OrdersLocation")
						GetDataSet = dsDataset
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a dataset with values inserted.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsOrdersLocation
		' Same unfiltered query as GetDataSet but sorted. The IsNot Nothing guard is needed
		' because Regex.IsMatch throws on a null input; a null sort text skips the check and is
		' handed to OrderByTerm unchanged.
		Try
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
			Dim strSql As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Dim dsDataset As New clsRalbetoDsOrdersLocation()
						sdaAdapter.Fill(dsDataset, "OrdersLocation")
						GetDataSetSort = dsDataset
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a RalbetoDsOrdersLocation with values inserted.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersLocation
		Try
			' Each SqlParameter becomes one equality test on the column named like the parameter.
			' For example @OrdersLocationActive with True and @OrdersLocationID with 3 give WHERE
			' [OrdersLocationActive] = @OrdersLocationActive AND [OrdersLocationID] =
			' @OrdersLocationID. No parameters gives no WHERE and the whole table.
			Dim spParam As SqlParameter, alstrWhere As New System.Collections.Generic.List(Of String), strSql As String
			strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
			For Each spParam In aspParams
				' The name must begin with '@' because it serves both as the SQL placeholder and,
				' with '@' removed, as the column name; a name such as OrdersLocationID throws
				' before any connection is opened.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim removes '@' from both ends of the name, so @OrdersLocationID yields
				' [OrdersLocationID].
				alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					' The caller's own parameter objects are attached, with their values and
					' types. ADO.NET rejects a SqlParameter that already belongs to another
					' command's collection, so pass new parameter objects rather than ones
					' attached to another command.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Dim dsDataset As New clsRalbetoDsOrdersLocation()
						sdaAdapter.Fill(dsDataset, "OrdersLocation")
						GetDataSet = dsDataset
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a clsRalbetoDsOrdersLocation with values inserted.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersLocation
		' Combines the equality filter of GetDataSet with a checked sort. The WHERE loop runs
		' first, so a parameter name without '@' is reported before a bad sort text; both throw
		' before the connection opens.
		Try
			Dim spParam As SqlParameter, alstrWhere As New System.Collections.Generic.List(Of String), strSql As String
			strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
			' ORDER BY is appended after any WHERE, as SQL requires; with no parameters the text
			' is just the SELECT followed by ORDER BY.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Dim dsDataset As New clsRalbetoDsOrdersLocation()
						sdaAdapter.Fill(dsDataset, "OrdersLocation")
						GetDataSetSort = dsDataset
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a clsRalbetoDsOrdersLocation with values inserted.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersLocation
		' Same as the parameter form of GetDataSet except that string values are compared with
		' LIKE, so the caller puts any wildcards inside the value itself.
		Try
			Dim spParam As SqlParameter, alstrWhere As New System.Collections.Generic.List(Of String), strSql As String
			strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice depends on the runtime type of Value, not on DbType. For example
				' @OrdersLocationDescription with "Dock%" gives [OrdersLocationDescription] LIKE
				' @OrdersLocationDescription and matches every description starting with Dock,
				' while @OrdersLocationActive with True gives an equality test. A Nothing or
				' DBNull value is not a String and takes the equality branch.
				If TypeOf spParam.Value Is String Then
					alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' Every condition is joined with AND, so each parameter narrows the result further.
			If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Dim dsDataset As New clsRalbetoDsOrdersLocation()
						sdaAdapter.Fill(dsDataset, "OrdersLocation")
						GetDataSetLike = dsDataset
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a clsRalbetoDsOrdersLocation with values inserted.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersLocation
		' LIKE filter as in GetDataSetLike plus the checked sort. The filter is built first, so
		' its errors come before a sort error.
		Try
			Dim spParam As SqlParameter, alstrWhere As New System.Collections.Generic.List(Of String), strSql As String
			strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Dim dsDataset As New clsRalbetoDsOrdersLocation()
						sdaAdapter.Fill(dsDataset, "OrdersLocation")
						GetDataSetLikeSort = dsDataset
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a clsRalbetoDsOrdersLocation record with values inserted.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal intOrdersLocationID As Integer) As clsRalbetoDsOrdersLocation
		' Loads the rows whose OrdersLocationID equals the argument into the OrdersLocation table
		' of a new dataset; no match gives an empty table.
		Try
			Dim strSql As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] WHERE [OrdersLocationID] = @OrdersLocationID"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					' AddWithValue infers the SQL type from the Integer, so the column is compared
					' as an int.
					scCommand.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Dim dsDataset As New clsRalbetoDsOrdersLocation()
						sdaAdapter.Fill(dsDataset, "OrdersLocation")
						GetDataSet = dsDataset
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a clsRalbetoDsOrdersLocation record with values inserted.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intOrdersLocationID As Integer) As clsRalbetoDsOrdersLocation
		' Dataset counterpart of GetDataTableSort: the same ID filter and sort check, but the rows
		' go into the dataset's OrdersLocation table.
		Try
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
			Dim strSql As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] WHERE [OrdersLocationID] = @OrdersLocationID ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Dim dsDataset As New clsRalbetoDsOrdersLocation()
						sdaAdapter.Fill(dsDataset, "OrdersLocation")
						GetDataSetSort = dsDataset
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a clsRalbetoDsOrdersLocation record with values inserted.
	''' </summary>
	Friend Shared Function GetRecord(ByVal intOrdersLocationID As Integer) As clsRalbetoDsOrdersLocation
		' The result is not limited to one row: it holds every row with that ID, or none.
		Try
			Dim strSql As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] WHERE [OrdersLocationID] = @OrdersLocationID"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Dim dsDataset As New clsRalbetoDsOrdersLocation()
						sdaAdapter.Fill(dsDataset, "OrdersLocation")
						GetRecord = dsDataset
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetRecord: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a clsRalbetoDsOrdersLocation containing a single record.
	''' </summary>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersLocation
		' Builds the same equality WHERE as the parameter form of GetDataSet and returns all
		' matching rows, not only the first; with no parameters it returns the whole table.
		Try
			Dim spParam As SqlParameter, alstrWhere As New System.Collections.Generic.List(Of String), strSql As String
			strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Dim dsDataset As New clsRalbetoDsOrdersLocation()
						sdaAdapter.Fill(dsDataset, "OrdersLocation")
						GetRecord = dsDataset
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetRecord: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a clsRalbetoDsOrdersLocation containing a single record.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersLocation
		' LIKE form of the parameter GetRecord: string values use LIKE, others use equality, and
		' every matching row is returned.
		Try
			Dim spParam As SqlParameter, alstrWhere As New System.Collections.Generic.List(Of String), strSql As String
			strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' With a wildcard value such as "%Bay%", several rows can match even though a
				' single record is wanted.
				If TypeOf spParam.Value Is String Then
					alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Dim dsDataset As New clsRalbetoDsOrdersLocation()
						sdaAdapter.Fill(dsDataset, "OrdersLocation")
						GetRecordLike = dsDataset
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetRecord: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a clsRalbetoDrOrdersLocation with values inserted.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrOrdersLocation
		' Starts as Nothing so that a query returning no rows yields Nothing rather than an error.
		GetDataRow = Nothing
		Try
			' Uses the caller's connection and never opens, closes or disposes it here. Fill opens
			' a closed connection for the query and closes it again, while an open one is left
			' open. The SELECT has no filter, so the row kept is whichever comes first from the
			' server.
			Dim strSql As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtDatatable As New clsRalbetoDtOrdersLocation()
						sdaAdapter.Fill(dtDatatable)
						' The Rows.Count test keeps an empty result at Nothing; otherwise the
						' first row is cast to the typed row class.
						If dtDatatable.Rows.Count > 0 Then GetDataRow = CType(dtDatatable.Rows.Item(0), clsRalbetoDrOrdersLocation)
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataRow: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a clsRalbetoDrOrdersLocation with values inserted.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersLocation
		' Parameter form of GetDataRow: an equality WHERE built from the parameter names, run on
		' the caller's connection, returning the first matching row or Nothing.
		GetDataRow = Nothing
		Try
			Dim spParam As SqlParameter, alstrWhere As New System.Collections.Generic.List(Of String), strSql As String
			strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' As in the other builders, the parameter name minus '@' is taken as the column
				' name, so it must match a column of OrdersLocation or the server rejects the
				' query.
				alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtDatatable As New clsRalbetoDtOrdersLocation()
						sdaAdapter.Fill(dtDatatable)
						If dtDatatable.Rows.Count > 0 Then GetDataRow = CType(dtDatatable.Rows.Item(0), clsRalbetoDrOrdersLocation)
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataRow: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns a clsRalbetoDrOrdersLocation with values inserted.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersLocation
		' LIKE form of GetDataRow: string values use LIKE, so with wildcards several rows may
		' match and only the first one the server returns is kept.
		GetDataRowLike = Nothing
		Try
			Dim spParam As SqlParameter, alstrWhere As New System.Collections.Generic.List(Of String), strSql As String
			strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtDatatable As New clsRalbetoDtOrdersLocation()
						sdaAdapter.Fill(dtDatatable)
						' No ORDER BY is added, so when several rows match, which one comes first
						' is up to the server.
						If dtDatatable.Rows.Count > 0 Then GetDataRowLike = CType(dtDatatable.Rows.Item(0), clsRalbetoDrOrdersLocation)
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataRow: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
		End Try
	End Function

End Class

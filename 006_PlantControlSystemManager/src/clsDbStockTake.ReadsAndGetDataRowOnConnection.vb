' Reads rows of the StockTake table into typed containers. The GetDataSet and GetRecord families
' fill a clsDsStockTake on a connection they open and close themselves. The GetDataRow family runs
' on a connection the caller supplies and returns only the first row, or Nothing. Every query
' selects the same fixed column list; filtered overloads turn each SqlParameter into a WHERE term
' named after the parameter and join the terms with AND, and the Like variants use LIKE for string
' values. Sorted overloads check the sort text against SortListOrBlankPattern before appending the
' result of OrderByTerm. Failures are rethrown as ApplicationException carrying the inner
' exception, except ThreadAbortException, which passes through unchanged.
Partial Friend NotInheritable Class clsDbStockTake
	#Region "DataSet GetDataSet Methods"

	Friend Shared Function GetDataSet(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake
		Try
			Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

			' Collects one condition per parameter in the order given. The order does not change
			' which rows match, because all conditions are joined with AND.
			Dim sbWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			For Each spParam In aspParams
				' Without the leading '@', the generated text would read "[name] = name", which
				' compares the column with itself instead of with a placeholder.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim strips '@' from both ends, so "@fldStockTakeSerial" becomes the column
				' [fldStockTakeSerial]. A null entry in the array fails here and is reported
				' through the ApplicationException wrapper. A DBNull value still produces "=",
				' which under SQL null comparison matches no row.
				sbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			' With an empty parameter list no WHERE is added, and the whole table is returned.
			If sbWhere.Count > 0 Then
				strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
			End If

			' The connection is opened before Fill, so Fill uses it as it is. The Using blocks
			' dispose the command, adapter and connection even when Fill throws.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					' Each query is limited to 30 seconds; a slower query raises an SqlException,
					' which reaches the caller wrapped in ApplicationException.
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						GetDataSet = New clsDsStockTake
						' Fill loads the rows into the dataset's "StockTake" table. The return
						' value is created before filling, so a zero-row result is an empty
						' dataset, never Nothing.
						sdaAdapter.Fill(GetDataSet, "StockTake")
					End Using
				End Using
				scConnection.Close()
			End Using
			Exit Function
		Catch ex As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unwrapped, so callers see the abort itself. Every
			' other failure, including the ApplicationException from the '@' check, is wrapped
			' again with the original kept as InnerException.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Uses the same filter as GetDataSet and then adds ORDER BY. A Nothing sort skips the pattern
	''' check and goes straight to OrderByTerm. Any other string must match SortListOrBlankPattern,
	''' or the call fails before a connection is opened.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake
		Try
			Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

			Dim sbWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				sbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If sbWhere.Count > 0 Then
				strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
			End If

			' Only column names, each with an optional ASC or DESC, pass, which keeps out quotes,
			' semicolons, dashes and parentheses. For example, "[fldStockTakeDate] DESC,
			' [fldStockTakeID]" passes and "fldStockTakeDate; --" fails. The check applies only
			' when a sort expression is given.
			If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' ORDER BY is always appended, so whatever OrderByTerm returns, including for Nothing
			' or a blank string, must be valid text after that keyword.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						GetDataSetSort = New clsDsStockTake
						sdaAdapter.Fill(GetDataSetSort, "StockTake")
					End Using
				End Using
				scConnection.Close()
			End Using
			Exit Function
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
		End Try
	End Function

	Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake
		Try
			Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

			Dim sbWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The choice depends on the runtime type of Value, not on DbType. A number stored
				' as the text "42" is matched with LIKE, while the Int64 value 42 is matched with
				' =.
				If TypeOf spParam.Value Is String Then
					sbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					sbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If sbWhere.Count > 0 Then
				strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						GetDataSetLike = New clsDsStockTake
						sdaAdapter.Fill(GetDataSetLike, "StockTake")
					End Using
				End Using
				scConnection.Close()
			End Using
			Exit Function
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE/= filter of GetDataSetLike with the sort handling of GetDataSetSort. The
	''' WHERE clause is built before the sort text is validated, so a bad parameter name is reported
	''' ahead of a bad sort expression.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake
		Try
			Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

			Dim sbWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					sbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					sbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If sbWhere.Count > 0 Then
				strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
			End If

			If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						GetDataSetLikeSort = New clsDsStockTake
						sdaAdapter.Fill(GetDataSetLikeSort, "StockTake")
					End Using
				End Using
				scConnection.Close()
			End Using
			Exit Function
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Fetches the rows whose fldStockTakeID equals the given value, using a fixed and fully
	''' parameterized statement. The result is an empty dataset when no row has that ID.
	''' </summary>
	Friend Shared Function GetDataSet(lngfldStockTakeID As Int64) As clsDsStockTake
		Try
			Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' AddWithValue infers the parameter type from the Int64 argument, so the ID is
					' sent as bigint.
					scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						GetDataSet = New clsDsStockTake
						sdaAdapter.Fill(GetDataSet, "StockTake")
					End Using
				End Using
				scConnection.Close()
			End Using
			Exit Function
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Unlike the ParamArray sort overloads, this one validates the sort text before the SQL string
	''' is built, so an invalid expression fails before any query text is assembled.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, lngfldStockTakeID As Int64) As clsDsStockTake
		Try
			If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' The ID filter is fixed, so the sort clause is the only variable text in this
			' statement.
			Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						GetDataSetSort = New clsDsStockTake
						sdaAdapter.Fill(GetDataSetSort, "StockTake")
					End Using
				End Using
				scConnection.Close()
			End Using
			Exit Function
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
		End Try
	End Function

#End Region

#Region "DataSet GetRecord Methods"

	''' <summary>
	''' Runs the same query as GetDataSet(Int64) and returns the same kind of filled dataset; only
	''' the wording of the error message differs.
	''' </summary>
	Friend Shared Function GetRecord(lngfldStockTakeID As Int64) As clsDsStockTake
		Try
			Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						GetRecord = New clsDsStockTake
						sdaAdapter.Fill(GetRecord, "StockTake")
					End Using
				End Using
				scConnection.Close()
			End Using
			Exit Function
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbStockTake.GetRecord: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Builds the WHERE clause with the same rules as GetDataSet(ParamArray). With no parameters it
	''' returns every row of the table, and with a loose filter it can return many rows.
	''' </summary>
	Friend Shared Function GetRecord(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake
		Try
			Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

			Dim sbWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				sbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If sbWhere.Count > 0 Then
				strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						GetRecord = New clsDsStockTake
						sdaAdapter.Fill(GetRecord, "StockTake")
					End Using
				End Using
				scConnection.Close()
			End Using
			Exit Function
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbStockTake.GetRecord: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Applies the same LIKE-for-strings rule as GetDataSetLike, and the returned dataset may hold
	''' any number of rows.
	''' </summary>
	Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake
		Try
			Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

			Dim sbWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					sbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					sbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If sbWhere.Count > 0 Then
				strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						GetRecordLike = New clsDsStockTake
						sdaAdapter.Fill(GetRecordLike, "StockTake")
					End Using
				End Using
				scConnection.Close()
			End Using
			Exit Function
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbStockTake.GetRecord: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
		End Try
	End Function

#End Region

#Region "DataRow GetDataRow Methods"

	''' <summary>
	''' Runs on a connection owned by the caller and never closes it. Fill opens a closed connection
	''' and closes it again afterwards, and it leaves an open connection open, so either state
	''' works. The query has no filter and no ORDER BY, so the row returned is whichever one the
	''' server sends first.
	''' </summary>
	Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection) As clsDrStockTake
		' Nothing is the result whenever the query returns no rows.
		GetDataRow = Nothing
		Try
			Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Using dtTable As New clsDtStockTake
						' Fill loads the rows directly into this table, which is created fresh for
						' each call. The returned row comes from this table.
						sdaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then
							' Only the first row is returned even when several match, and the cast
							' expects the table to hold clsDrStockTake rows.
							GetDataRow = CType(dtTable.Rows(0), clsDrStockTake)
						End If
					End Using
				End Using
			End Using
			Exit Function
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbStockTake.GetDataRow: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Builds the WHERE clause from the parameters as GetDataSet(ParamArray) does, runs it on the
	''' caller's connection, and returns the first matching row or Nothing. As elsewhere, the
	''' SqlParameter objects join this command's collection, so each call needs new ones.
	''' </summary>
	Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDrStockTake
		GetDataRow = Nothing
		Try
			Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

			Dim sbWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				sbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If sbWhere.Count > 0 Then
				strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Using dtTable As New clsDtStockTake
						sdaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then
							GetDataRow = CType(dtTable.Rows(0), clsDrStockTake)
						End If
					End Using
				End Using
			End Using
			Exit Function
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbStockTake.GetDataRow: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Uses LIKE for string values and = for all others, as GetDataSetLike does. When a pattern
	''' matches several rows, only the first one returned is kept, and no ORDER BY decides which one
	''' that is.
	''' </summary>
	Friend Shared Function GetDataRowLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDrStockTake
		GetDataRowLike = Nothing
		Try
			Dim strSql As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

			Dim sbWhere As New List(Of String)
			Dim spParam As SqlClient.SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					sbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					sbWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If sbWhere.Count > 0 Then
				strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Using dtTable As New clsDtStockTake
						sdaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then
							GetDataRowLike = CType(dtTable.Rows(0), clsDrStockTake)
						End If
					End Using
				End Using
			End Using
			Exit Function
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbStockTake.GetDataRow: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
		End Try
	End Function

#End Region

End Class

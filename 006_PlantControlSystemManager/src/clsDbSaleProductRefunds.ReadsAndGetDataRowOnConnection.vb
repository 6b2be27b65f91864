' Reads rows of the SaleProductRefunds table from SQL Server into the typed table, dataset and row
' classes. Every reader selects the same four columns and may add a WHERE clause built from the
' names of caller-supplied SqlParameter objects, plus an ORDER BY built from a sort string. Column
' names that reach the SQL text in brackets come only from a fixed list of four, through
' GetSaleProductRefundsColumn and GetSaleProductRefundsOrderBy, while filter values travel as
' parameters. All readers except GetDataRow open their own connection from
' Connection.PcsConnectionString, and every reader wraps any failure other than a thread abort in
' an ApplicationException.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbSaleProductRefunds

#Region "Methods"

	#Region "GetDataTable"

	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDtSaleProductRefunds
		Dim dtSaleProductRefunds As clsDtSaleProductRefunds
		Dim strSQL As String
		Dim asConditions As List(Of String)
		Try
			asConditions = New List(Of String)()
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
			For Each p As SqlParameter In aspParams
				' Each parameter name does two jobs: it is the placeholder written into the SQL,
				' and, once its '@' is trimmed, it names the column to filter. A name without the
				' prefix is rejected here, before any SQL is built.
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				' Only a value that is actually a String takes the LIKE branch. A numeric value,
				' DBNull or Nothing takes the equality branch.
				If TypeOf p.Value Is String Then
					asConditions.Add("[" & GetSaleProductRefundsColumn(p.ParameterName.Trim("@"c)) & "] LIKE " & p.ParameterName)
				Else
					asConditions.Add("[" & GetSaleProductRefundsColumn(p.ParameterName.Trim("@"c)) & "] = " & p.ParameterName)
				End If
			Next
			' When no parameters are passed, no WHERE clause is added and every row is read.
			If asConditions.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", asConditions.ToArray())
			End If

			' The ORDER BY is always appended. GetSaleProductRefundsOrderBy throws on a null or
			' empty sort string, so this method needs at least one sort term, and that error is
			' wrapped by the catch below.
			strSQL &= " ORDER BY " & GetSaleProductRefundsOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					' Every reader in this class gives its command 30 seconds.
					scCommand.CommandTimeout = 30
					' The caller's own SqlParameter objects are attached, so the placeholders
					' written above find their values by name.
					scCommand.Parameters.AddRange(aspParams)
					Using adapter As New SqlDataAdapter(scCommand)
						dtSaleProductRefunds = New clsDtSaleProductRefunds()
						' A query that matches nothing leaves the new table empty; the result is
						' not Nothing.
						adapter.Fill(dtSaleProductRefunds)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, and its message is appended to the
			' message text.
			Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		' It is assigned on every path that reaches this line, because every failure above leaves
		' the method through a Throw.
		Return dtSaleProductRefunds

	End Function


	''' <summary>
	''' Returns the rows whose SaleProductRefundID equals the argument. An ID with no matching row
	''' gives an empty table.
	''' </summary>
	Friend Shared Function GetDataTable(intSaleProductRefundID As Integer) As clsDtSaleProductRefunds
		Dim dtSaleProductRefunds As clsDtSaleProductRefunds
		Dim strSQL As String
		Try
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' AddWithValue infers the parameter type from the Integer argument.
					scCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)
					Using adapter As New SqlDataAdapter(scCommand)
						dtSaleProductRefunds = New clsDtSaleProductRefunds()
						adapter.Fill(dtSaleProductRefunds)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dtSaleProductRefunds

	End Function


	''' <summary>
	''' Same ID filter as GetDataTable, with a validated ORDER BY added.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, intSaleProductRefundID As Integer) As clsDtSaleProductRefunds
		Dim dtSaleProductRefunds As clsDtSaleProductRefunds
		Dim strSQL As String
		Try
			' The sort text is validated while the SQL string is being built, so a bad sort
			' expression fails before any connection is opened.
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID ORDER BY " & GetSaleProductRefundsOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)
					Using adapter As New SqlDataAdapter(scCommand)
						dtSaleProductRefunds = New clsDtSaleProductRefunds()
						adapter.Fill(dtSaleProductRefunds)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetDataTable: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dtSaleProductRefunds

	End Function


	#End Region


	#Region "GetDataSet"

	''' <summary>
	''' Loads every row into the typed dataset. There is no ORDER BY, so the row order is whatever
	''' the server returns.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsSaleProductRefunds
		Dim dsSaleProductRefunds As clsDsSaleProductRefunds
		Dim strSQL As String
		Try
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using adapter As New SqlDataAdapter(scCommand)
						dsSaleProductRefunds = New clsDsSaleProductRefunds()
						' Naming the source table "SaleProductRefunds" puts the rows into the
						' dataset table of that name instead of the adapter's default table name.
						adapter.Fill(dsSaleProductRefunds, "SaleProductRefunds")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dsSaleProductRefunds

	End Function


	''' <summary>
	''' Loads every row, sorted by the validated sort expression.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsSaleProductRefunds
		Dim dsSaleProductRefunds As clsDsSaleProductRefunds
		Dim strSQL As String
		Try
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] ORDER BY " & GetSaleProductRefundsOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using adapter As New SqlDataAdapter(scCommand)
						dsSaleProductRefunds = New clsDsSaleProductRefunds()
						adapter.Fill(dsSaleProductRefunds, "SaleProductRefunds")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dsSaleProductRefunds

	End Function


	''' <summary>
	''' Equality-only filter: every parameter, including a string, is compared with "=". A value
	''' such as "%a%" is therefore matched literally here, unlike in the Like variants.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams As SqlParameter()) As clsDsSaleProductRefunds
		Dim dsSaleProductRefunds As clsDsSaleProductRefunds
		Dim strSQL As String
		Dim asConditions As List(Of String)
		Try
			asConditions = New List(Of String)()
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				' The bracketed column comes from the fixed list, while the unchanged parameter
				' name serves as the placeholder.
				asConditions.Add("[" & GetSaleProductRefundsColumn(p.ParameterName.Trim("@"c)) & "] = " & p.ParameterName)
			Next
			If asConditions.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", asConditions.ToArray())
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using adapter As New SqlDataAdapter(scCommand)
						dsSaleProductRefunds = New clsDsSaleProductRefunds()
						adapter.Fill(dsSaleProductRefunds, "SaleProductRefunds")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dsSaleProductRefunds

	End Function


	''' <summary>
	''' Equality filter joined with AND, then sorted. With no parameters it returns every row in
	''' sort order.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDsSaleProductRefunds
		Dim dsSaleProductRefunds As clsDsSaleProductRefunds
		Dim strSQL As String
		Dim asConditions As List(Of String)
		Try
			asConditions = New List(Of String)()
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				asConditions.Add("[" & GetSaleProductRefundsColumn(p.ParameterName.Trim("@"c)) & "] = " & p.ParameterName)
			Next
			If asConditions.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", asConditions.ToArray())
			End If

			strSQL &= " ORDER BY " & GetSaleProductRefundsOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using adapter As New SqlDataAdapter(scCommand)
						dsSaleProductRefunds = New clsDsSaleProductRefunds()
						adapter.Fill(dsSaleProductRefunds, "SaleProductRefunds")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dsSaleProductRefunds

	End Function


	''' <summary>
	''' Same filter rules as GetDataTableLikeSort (LIKE for strings, "=" otherwise), but unsorted
	''' and returned as a dataset.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsSaleProductRefunds
		Dim dsSaleProductRefunds As clsDsSaleProductRefunds
		Dim strSQL As String
		Dim asConditions As List(Of String)
		Try
			asConditions = New List(Of String)()
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				If TypeOf p.Value Is String Then
					asConditions.Add("[" & GetSaleProductRefundsColumn(p.ParameterName.Trim("@"c)) & "] LIKE " & p.ParameterName)
				Else
					asConditions.Add("[" & GetSaleProductRefundsColumn(p.ParameterName.Trim("@"c)) & "] = " & p.ParameterName)
				End If
			Next
			If asConditions.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", asConditions.ToArray())
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using adapter As New SqlDataAdapter(scCommand)
						dsSaleProductRefunds = New clsDsSaleProductRefunds()
						adapter.Fill(dsSaleProductRefunds, "SaleProductRefunds")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dsSaleProductRefunds

	End Function


	''' <summary>
	''' LIKE-for-strings filter plus ORDER BY, returned as a dataset. This is the dataset
	''' counterpart of GetDataTableLikeSort.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDsSaleProductRefunds
		Dim dsSaleProductRefunds As clsDsSaleProductRefunds
		Dim strSQL As String
		Dim asConditions As List(Of String)
		Try
			asConditions = New List(Of String)()
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				If TypeOf p.Value Is String Then
					asConditions.Add("[" & GetSaleProductRefundsColumn(p.ParameterName.Trim("@"c)) & "] LIKE " & p.ParameterName)
				Else
					asConditions.Add("[" & GetSaleProductRefundsColumn(p.ParameterName.Trim("@"c)) & "] = " & p.ParameterName)
				End If
			Next
			If asConditions.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", asConditions.ToArray())
			End If

			strSQL &= " ORDER BY " & GetSaleProductRefundsOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using adapter As New SqlDataAdapter(scCommand)
						dsSaleProductRefunds = New clsDsSaleProductRefunds()
						adapter.Fill(dsSaleProductRefunds, "SaleProductRefunds")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dsSaleProductRefunds

	End Function


	''' <summary>
	''' Same ID query as GetDataTable(Integer), but the rows are placed in the dataset's
	''' "SaleProductRefunds" table.
	''' </summary>
	Friend Shared Function GetDataSet(intSaleProductRefundID As Integer) As clsDsSaleProductRefunds
		Dim dsSaleProductRefunds As clsDsSaleProductRefunds
		Dim strSQL As String
		Try
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)
					Using adapter As New SqlDataAdapter(scCommand)
						dsSaleProductRefunds = New clsDsSaleProductRefunds()
						adapter.Fill(dsSaleProductRefunds, "SaleProductRefunds")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dsSaleProductRefunds

	End Function


	''' <summary>
	''' ID filter with sorting, returned as a dataset. The sort string is checked before the
	''' connection opens.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, intSaleProductRefundID As Integer) As clsDsSaleProductRefunds
		Dim dsSaleProductRefunds As clsDsSaleProductRefunds
		Dim strSQL As String
		Try
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID ORDER BY " & GetSaleProductRefundsOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)
					Using adapter As New SqlDataAdapter(scCommand)
						dsSaleProductRefunds = New clsDsSaleProductRefunds()
						adapter.Fill(dsSaleProductRefunds, "SaleProductRefunds")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetDataSet: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dsSaleProductRefunds

	End Function


	#End Region


	#Region "GetRecord"

	''' <summary>
	''' Runs the same query as GetDataSet(Integer) and differs only in the method name used in its
	''' error message. An unknown ID gives a dataset whose table holds no rows.
	''' </summary>
	Friend Shared Function GetRecord(intSaleProductRefundID As Integer) As clsDsSaleProductRefunds
		Dim dsSaleProductRefunds As clsDsSaleProductRefunds
		Dim strSQL As String
		Try
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds] WHERE [SaleProductRefundID] = @SaleProductRefundID"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@SaleProductRefundID", intSaleProductRefundID)
					Using adapter As New SqlDataAdapter(scCommand)
						dsSaleProductRefunds = New clsDsSaleProductRefunds()
						adapter.Fill(dsSaleProductRefunds, "SaleProductRefunds")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetRecord: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dsSaleProductRefunds

	End Function


	''' <summary>
	''' Equality filter over any combination of the known columns, joined with AND. Passing no
	''' parameters returns the whole table, so the result is not limited to one record.
	''' </summary>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) As clsDsSaleProductRefunds
		Dim dsSaleProductRefunds As clsDsSaleProductRefunds
		Dim strSQL As String
		Dim asConditions As List(Of String)
		Try
			asConditions = New List(Of String)()
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				asConditions.Add("[" & GetSaleProductRefundsColumn(p.ParameterName.Trim("@"c)) & "] = " & p.ParameterName)
			Next
			If asConditions.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", asConditions.ToArray())
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using adapter As New SqlDataAdapter(scCommand)
						dsSaleProductRefunds = New clsDsSaleProductRefunds()
						adapter.Fill(dsSaleProductRefunds, "SaleProductRefunds")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetRecord: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dsSaleProductRefunds

	End Function


	''' <summary>
	''' Like GetRecord, but string values are matched with LIKE, so a value such as "%refund%"
	''' matches part of the text.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsSaleProductRefunds
		Dim dsSaleProductRefunds As clsDsSaleProductRefunds
		Dim strSQL As String
		Dim asConditions As List(Of String)
		Try
			asConditions = New List(Of String)()
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				If TypeOf p.Value Is String Then
					asConditions.Add("[" & GetSaleProductRefundsColumn(p.ParameterName.Trim("@"c)) & "] LIKE " & p.ParameterName)
				Else
					asConditions.Add("[" & GetSaleProductRefundsColumn(p.ParameterName.Trim("@"c)) & "] = " & p.ParameterName)
				End If
			Next
			If asConditions.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", asConditions.ToArray())
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using adapter As New SqlDataAdapter(scCommand)
						dsSaleProductRefunds = New clsDsSaleProductRefunds()
						adapter.Fill(dsSaleProductRefunds, "SaleProductRefunds")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetRecord: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return dsSaleProductRefunds

	End Function


	#End Region

	''' <summary>
	''' Runs an unfiltered, unsorted select on a connection the caller owns and returns the first
	''' row read, or Nothing when the table is empty. The connection is not opened, closed or
	''' disposed here. SqlDataAdapter.Fill opens a closed connection for the fill and closes it
	''' again, and leaves an open one open. Because all rows are loaded and none is chosen by key,
	''' which row comes first depends on the server.
	''' </summary>
	Friend Shared Function GetDataRow(scConnection As SqlConnection) As clsDrSaleProductRefunds

		Dim drSaleProductRefunds As clsDrSaleProductRefunds = Nothing
		Dim strSQL As String

		Try
			strSQL = "SELECT [SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason] FROM [SaleProductRefunds]"
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				Using adapter As New SqlDataAdapter(scCommand)
					Using dtSaleProductRefunds As New clsDtSaleProductRefunds()
						adapter.Fill(dtSaleProductRefunds)
						If dtSaleProductRefunds.Rows.Count > 0 Then
							' The cast expects the typed table to produce rows of
							' clsDrSaleProductRefunds. An InvalidCastException would be wrapped by
							' the catch below like any other failure.
							drSaleProductRefunds = CType(dtSaleProductRefunds.Rows(0), clsDrSaleProductRefunds)
						End If
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSaleProductRefunds.GetDataRow: Error retrieving data from table ""SaleProductRefunds"": " & ex.Message, ex)
		End Try
		Return drSaleProductRefunds

	End Function

	''' <summary>
	''' The fixed column names in their canonical spelling. Only these names are ever written into
	''' the SQL in brackets by the helpers below.
	''' </summary>
	Private Shared ReadOnly mastrSaleProductRefundsColumns As String() = New String() {"SaleProductRefundID", "SaleID", "SaleProductID", "RefundReason"}

	''' <summary>
	''' Maps a caller-supplied column name to the canonical entry in the fixed list. It trims
	''' whitespace, strips one pair of surrounding brackets and compares the rest ignoring case. For
	''' example, "  [saleid] " becomes "[saleid]", then "saleid", and returns "SaleID". Any name not
	''' in the list throws.
	''' </summary>
	Private Shared Function GetSaleProductRefundsColumn(ByVal strName As String) As String
		Dim strColumn As String = strName.Trim()
		' The length test needs at least one character between the brackets. "[]" is therefore
		' left as is and fails the lookup, while "[x]" is reduced to "x".
		If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
			strColumn = strColumn.Substring(1, strColumn.Length - 2)
		End If
		For Each strKnown As String In mastrSaleProductRefundsColumns
			If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then
				Return strKnown
			End If
		Next
		' The error message shows the name as the caller passed it, before trimming.
		Throw New ApplicationException("Unknown column: " & strName)
	End Function

	''' <summary>
	''' Builds the ORDER BY body from a comma-separated list. Each term is a column name, optionally
	''' followed by ASC or DESC. For example, "saleid desc, RefundReason" becomes "[SaleID] DESC,
	''' [RefundReason]". A null or empty string, a trailing comma, an unknown direction word or a
	''' term of three or more words all throw, because each of them yields a term with zero parts,
	''' an invalid second part or too many parts.
	''' </summary>
	Private Shared Function GetSaleProductRefundsOrderBy(ByVal strOrderBy As String) As String
		Dim asTerms As New List(Of String)()
		For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
			' Splitting on spaces, tabs and line breaks with empty entries removed lets any run of
			' whitespace separate a column from its direction.
			Dim astrParts As String() = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			If astrParts.Length = 0 OrElse astrParts.Length > 2 Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			' A term with no direction gets none, so SQL Server's default ascending order applies.
			Dim strDirection As String = String.Empty
			If astrParts.Length = 2 Then
				If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
					strDirection = " ASC"
				ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					strDirection = " DESC"
				Else
					Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
				End If
			End If
			' The column part goes through the same lookup as the filter columns, so an unknown
			' sort column throws with "Unknown column".
			asTerms.Add("[" & GetSaleProductRefundsColumn(astrParts(0)) & "]" & strDirection)
		Next
		Return String.Join(", ", asTerms.ToArray())
	End Function

#End Region

End Class

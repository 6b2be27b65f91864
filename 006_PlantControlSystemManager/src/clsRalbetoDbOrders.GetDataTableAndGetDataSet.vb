' Reads rows from the Orders table into a new typed table (clsRalbetoDtOrders) or a new typed data
' set (clsRalbetoDsOrders). Each method builds a SELECT over the same fixed column list, then may
' add a WHERE clause and an ORDER BY clause. Each parameter's name, minus its '@', is used as the
' column to filter on. Sort text must match SortListOrBlankPattern before OrderByTerm appends it
' to the query. Each call opens its own connection, runs with a 15-second timeout, and fills a
' fresh object. Failures come back wrapped in ApplicationException, except thread aborts.
Imports PlantControlSystemManager.clsRalbetoDbOrders

Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region " Database Methods "

	''' <summary>
	''' Gets a populated clsRalbetoDtOrders object.
	''' </summary>
	''' <returns>Populated clsRalbetoDtOrders</returns>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbOrders.clsRalbetoDtOrders
		Try
			Dim strSQL As String
			Dim sqlParam As SqlClient.SqlParameter
			' Collects one condition per parameter, in the order the caller passed them, so the
			' WHERE text lines up with the parameters added to the command.
			Dim strWhere As New List(Of String)

			strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

			' An empty ParamArray skips the loop, so no WHERE clause is added and every row of
			' Orders is returned.
			For Each sqlParam In aspParams
				' The parameter name is reused as the placeholder in the SQL text. Without the '@'
				' the text would name no parameter, so the call stops here before any connection
				' is opened.
				If Not sqlParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
				' The column is the parameter name with '@' trimmed from both ends, so
				' "@CompanyID" becomes "[CompanyID] = @CompanyID". A name that is not a column of
				' Orders fails on the server, not here.
				strWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
			Next

			' Conditions are ANDed. For example, "@CompanyID" and "@OrderLocked" give " WHERE
			' [CompanyID] = @CompanyID AND [OrderLocked] = @OrderLocked", which matches only rows
			' meeting both.
			If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

			' The connection lives only for this call, and the Using block disposes it even when
			' Fill throws.
			Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				sqlConn.Open()

				Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
					' Limits the query to 15 seconds. A slower query raises a SqlException, which
					' the Catch below wraps.
					sqlComm.CommandTimeout = 15
					' The caller's own SqlParameter objects are attached to this command. A
					' SqlParameter can belong to only one command's collection at a time, so each
					' call needs its own parameter objects.
					sqlComm.Parameters.AddRange(aspParams)

					Using sqlAdapt As New SqlClient.SqlDataAdapter(sqlComm)
						' A new table for every call, so rows from an earlier call are never mixed
						' in. The result is assigned to the function name and returned when the
						' Try ends normally.
						GetDataTable = New clsRalbetoDbOrders.clsRalbetoDtOrders

						' Fill adds one row per result row. When nothing matches, the table is
						' still returned, with zero rows.
						sqlAdapt.Fill(GetDataTable)
					End Using
				End Using

				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Rethrows a thread abort as it is, so that the abort is not turned into an
			' ApplicationException by the general Catch below.
			Throw
		Catch ex As Exception
			' This also catches the ApplicationExceptions thrown inside the Try for a bad
			' parameter name. The caller therefore sees them with this prefix, and the original
			' exception is kept as InnerException.
			Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Gets a populated clsRalbetoDtOrders object.
	''' </summary>
	''' <returns>Populated clsRalbetoDtOrders</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbOrders.clsRalbetoDtOrders
		Try
			Dim strSQL As String
			Dim sqlParam As SqlClient.SqlParameter
			Dim strWhere As New List(Of String)

			strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

			For Each sqlParam In aspParams
				If Not sqlParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
				strWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
			Next

			' The WHERE clause must come before ORDER BY in the SQL text, so the sort is appended
			' only after the conditions are joined.
			If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

			' Only column names, each with an optional ASC or DESC, pass. "[OrderedDate] DESC,
			' OrderNo" is accepted, while "OrderNo-1" or anything with quotes or semicolons is
			' rejected. Nothing checks that the names are real columns; the server reports those.
			If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
				' Thrown inside the Try, so the caller gets it wrapped by the general Catch, with
				' the "Invalid sort expression" text after the method prefix.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' OrderByTerm runs only on text that passed the pattern check above, and its result is
			' appended as SQL text, not as a parameter.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				sqlConn.Open()

				Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 15
					sqlComm.Parameters.AddRange(aspParams)

					Using sqlAdapt As New SqlClient.SqlDataAdapter(sqlComm)
						GetDataTableSort = New clsRalbetoDbOrders.clsRalbetoDtOrders

						sqlAdapt.Fill(GetDataTableSort)
					End Using
				End Using

				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Uses the same message prefix as the unsorted overload. The inner exception's stack
			' trace shows which method failed.
			Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Gets a populated clsRalbetoDtOrders object.
	''' </summary>
	''' <returns>Populated clsRalbetoDtOrders</returns>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbOrders.clsRalbetoDtOrders
		Try
			Dim strSQL As String
			Dim sqlParam As SqlClient.SqlParameter
			Dim strWhere As New List(Of String)

			strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

			For Each sqlParam In aspParams
				If Not sqlParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
				' The choice depends on the runtime type of Value, not on SqlDbType. A parameter
				' typed as text whose Value is Nothing or DBNull therefore takes the equality
				' branch.
				If TypeOf sqlParam.Value Is String Then
					' The caller supplies any wildcards in the value. For example, "@OrderNote"
					' with value "%rush%" becomes "[OrderNote] LIKE @OrderNote" and matches notes
					' containing "rush". A value with no wildcards matches much like equality.
					strWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
				Else
					' Numbers, dates, booleans and other non-string values are compared exactly,
					' as in GetDataTable.
					strWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
				End If
			Next

			If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

			Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				sqlConn.Open()

				Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 15
					sqlComm.Parameters.AddRange(aspParams)

					Using sqlAdapt As New SqlClient.SqlDataAdapter(sqlComm)
						GetDataTableLike = New clsRalbetoDbOrders.clsRalbetoDtOrders

						sqlAdapt.Fill(GetDataTableLike)
					End Using
				End Using

				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Gets a populated clsRalbetoDtOrders object.
	''' </summary>
	''' <returns>Populated clsRalbetoDtOrders</returns>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbOrders.clsRalbetoDtOrders
		Try
			Dim strSQL As String
			Dim sqlParam As SqlClient.SqlParameter
			Dim strWhere As New List(Of String)

			strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

			For Each sqlParam In aspParams
				If Not sqlParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
				' Text values become LIKE conditions and all other values become equality
				' conditions, with the same rule as GetDataTableLike.
				If TypeOf sqlParam.Value Is String Then
					strWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
				Else
					strWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
				End If
			Next

			If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

			' Same sort rule as the other sorted overloads. Only column names, each with an
			' optional ASC or DESC, are allowed.
			If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' The sort is applied to the rows left after the LIKE and equality conditions, because
			' ORDER BY follows WHERE.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				sqlConn.Open()

				Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 15
					sqlComm.Parameters.AddRange(aspParams)

					Using sqlAdapt As New SqlClient.SqlDataAdapter(sqlComm)
						GetDataTableLikeSort = New clsRalbetoDbOrders.clsRalbetoDtOrders

						sqlAdapt.Fill(GetDataTableLikeSort)
					End Using
				End Using

				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Same message prefix as the other table overloads. The inner exception keeps the
			' original error.
			Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Gets a populated clsRalbetoDtOrders object.
	''' </summary>
	''' <returns>Populated clsRalbetoDtOrders</returns>
	Friend Shared Function GetDataTable(ByVal intOrderID As Integer) As clsRalbetoDbOrders.clsRalbetoDtOrders
		Try
			Dim strSQL As String

			' The filter column is fixed, so no name checking is needed, and the only input that
			' reaches the query is the ID, passed as a parameter.
			strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID"

			Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				sqlConn.Open()

				Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 15
					' AddWithValue infers the SQL type from the Integer argument, so @OrderID is
					' sent as an int.
					sqlComm.Parameters.AddWithValue("@OrderID", intOrderID)

					Using sqlAdapt As New SqlClient.SqlDataAdapter(sqlComm)
						GetDataTable = New clsRalbetoDbOrders.clsRalbetoDtOrders

						' An ID that no order has gives a table with zero rows rather than an
						' error.
						sqlAdapt.Fill(GetDataTable)
					End Using
				End Using

				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Gets a populated clsRalbetoDtOrders object.
	''' </summary>
	''' <returns>Populated clsRalbetoDtOrders</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intOrderID As Integer) As clsRalbetoDbOrders.clsRalbetoDtOrders
		Try
			Dim strSQL As String

			' The sort is checked before the SQL text is built. If() turns a Nothing argument into
			' "", so IsMatch gets a string instead of throwing on null.
			If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' A call such as GetDataTableSort("OrderNo", 5) binds to this overload rather than to
			' the ParamArray one, because an Integer argument does not convert to SqlParameter.
			strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				sqlConn.Open()

				Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 15
					sqlComm.Parameters.AddWithValue("@OrderID", intOrderID)

					Using sqlAdapt As New SqlClient.SqlDataAdapter(sqlComm)
						GetDataTableSort = New clsRalbetoDbOrders.clsRalbetoDtOrders

						sqlAdapt.Fill(GetDataTableSort)
					End Using
				End Using

				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Gets a populated clsRalbetoDsOrders object.
	''' </summary>
	''' <returns>Populated clsRalbetoDsOrders</returns>
	Friend Shared Function GetDataSet() As clsRalbetoDsOrders
		Try
			Dim strSQL As String

			' No WHERE clause and no parameters, so the whole Orders table is loaded.
			strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

			Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				sqlConn.Open()

				Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 15

					Using sqlAdapt As New SqlClient.SqlDataAdapter(sqlComm)
						GetDataSet = New clsRalbetoDsOrders

						' Passing "Orders" as the source table name makes Fill put the rows into
						' the data set's table of that name, creating that table if the set has
						' none by that name.
						sqlAdapt.Fill(GetDataSet, "Orders")
					End Using
				End Using

				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Gets a populated clsRalbetoDsOrders object.
	''' </summary>
	''' <returns>Populated clsRalbetoDsOrders</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsOrders
		Try
			Dim strSQL As String

			' A rejected sort stops the call before any connection is opened. The exception is
			' then wrapped by the Catch with the GetDataSet prefix.
			If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				sqlConn.Open()

				Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 15

					Using sqlAdapt As New SqlClient.SqlDataAdapter(sqlComm)
						GetDataSetSort = New clsRalbetoDsOrders

						' The rows land in the "Orders" table of the new data set, ordered as the
						' server returned them for this ORDER BY.
						sqlAdapt.Fill(GetDataSetSort, "Orders")
					End Using
				End Using

				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Gets a populated clsRalbetoDsOrders object.
	''' </summary>
	''' <returns>Populated clsRalbetoDsOrders</returns>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrders
		Try
			Dim strSQL As String
			Dim sqlParam As SqlClient.SqlParameter
			Dim strWhere As New List(Of String)

			strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

			For Each sqlParam In aspParams
				If Not sqlParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
				' Same rule as GetDataTable: "@OrderNo" becomes "[OrderNo] = @OrderNo", and every
				' value is compared with equality, including strings.
				strWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
			Next

			If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

			Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				sqlConn.Open()

				Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 15
					sqlComm.Parameters.AddRange(aspParams)

					Using sqlAdapt As New SqlClient.SqlDataAdapter(sqlComm)
						GetDataSet = New clsRalbetoDsOrders

						' Same filling as GetDataSet(), but only rows meeting every condition are
						' loaded.
						sqlAdapt.Fill(GetDataSet, "Orders")
					End Using
				End Using

				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Gets a populated clsRalbetoDsOrders object.
	''' </summary>
	''' <returns>Populated clsRalbetoDsOrders</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrders
		Try
			Dim strSQL As String
			Dim sqlParam As SqlClient.SqlParameter
			Dim strWhere As New List(Of String)

			strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

			For Each sqlParam In aspParams
				If Not sqlParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
				strWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
			Next

			If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

			' Checked after the WHERE text is built but before any connection opens, so a bad sort
			' costs no round trip to the server.
			If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				sqlConn.Open()

				Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 15
					sqlComm.Parameters.AddRange(aspParams)

					Using sqlAdapt As New SqlClient.SqlDataAdapter(sqlComm)
						GetDataSetSort = New clsRalbetoDsOrders

						' The result is a new data set whose "Orders" table holds the filtered,
						' sorted rows. It is empty when nothing matches.
						sqlAdapt.Fill(GetDataSetSort, "Orders")
					End Using
				End Using

				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Every failure in this method, whether a bad parameter name, a bad sort, a timeout or
			' a server error, reaches the caller as an ApplicationException, with the original
			' exception as InnerException.
			Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)
		End Try
	End Function

#End Region

End Class

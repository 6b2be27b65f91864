Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region " GetData Methods "

#Region " GetDataSetLike Name Methods "

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	''' Populates a in memory <c>clsRalbetoDsOrders</c> object with all records that meet the passed 
	''' criteria.
	''' </summary>
	''' <param name="aspParams">The query parameters to use.</param>
	''' <returns>clsRalbetoDsOrders</returns>
	''' <remarks>There is no guarantee on the order of the returned records in the dataset, 
	''' except that if the parameters dictate sorting, it 
	''' will be honored.</remarks>
	''' <exception cref="System.ApplicationException">Thrown when an error occurrs accessing the 
	''' database.</exception>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Overloads Function GetDataSetLike( _
	  ByVal ParamArray aspParams() As SqlParameter) _
	  As clsRalbetoDsOrders

		Try
			' Initialize the SQL string
			Dim strSQL As String = "SELECT " & _
			  "[OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], " & _
			  "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
			  "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], " & _
			  "[OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], " & _
			  "[OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
			  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], " & _
			  "[OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], " & _
			  "[CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], " & _
			  "[OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], " & _
			  "[OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
			  "[OrderPalletCount], [OrderIsFromStore] " & _
			  "FROM [Orders]"

			' Set up retrieval criteria
			Dim aslstWhere As New List(Of String)
			' Each parameter name, with its '@' removed, is used as the column name, so it must
			' name a column of Orders. For @OrderNo = "12%" and @CompanyID = 5 the clause becomes
			' " WHERE [OrderNo] LIKE @OrderNo AND [CompanyID] = @CompanyID".
			For Each sp As SqlParameter In aspParams
				' Validate the parameter name
				If Not sp.ParameterName.StartsWith("@") Then
					' This is raised inside the Try, so the caller receives it wrapped in the
					' ApplicationException built by the general handler.
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' The value's type picks the operator. A String uses LIKE, so callers put % or _
				' in it for partial matches, and a string without them matches whole values only.
				' Any other type, including DBNull, uses =.
				If TypeOf sp.Value Is String Then
					' Use LIKE for wildcard matching
					aslstWhere.Add( _
					  "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
					  sp.ParameterName)
				Else
					' Use = for exact matching
					aslstWhere.Add( _
					  "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] " & _
					  "= " & sp.ParameterName)
				End If
			Next
			' With no parameters there is no WHERE clause, and every row of Orders is returned.
			If aslstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			' Create and access the database
			Using sqlcnTmp As New SqlConnection(Connection.RalbetoConnectionString)
				sqlcnTmp.Open()
				Using sqlcmTmp As New SqlCommand(strSQL, sqlcnTmp)
					' The timeout is in seconds. A longer query raises an error that the general
					' handler below turns into an ApplicationException.
					sqlcmTmp.CommandTimeout = 15
					' SqlClient does not let one parameter object sit in two commands' collections
					' at once, so callers pass new parameter instances on each call.
					sqlcmTmp.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(sqlcmTmp)
						' The return value is created just before Fill. If Fill fails, the handler
						' throws, so a partly filled set is never returned.
						GetDataSetLike = New clsRalbetoDsOrders
						' Rows go into the dataset's "Orders" table. The name must match the table
						' defined in clsRalbetoDsOrders, or Fill adds a separate table.
						da.Fill(GetDataSetLike, "Orders")
					End Using
				End Using
				sqlcnTmp.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Let thread aborts (from Response.Redirect, etc.) bubble up
			' without logging.
			Throw

		Catch ex As Exception
			' Only the message text is copied into the new exception. The full original exception
			' is kept as InnerException.
			Throw New ApplicationException( _
			  "clsRalbetoDbOrders.GetDataSet: Error retrieving data " & _
			  "from table ""Orders"": " & ex.Message, ex)

		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	''' Populates an in-memory <c>clsRalbetoDsOrders</c> object with all records that 
	''' meet the passed criteria.
	''' </summary>
	''' <param name="strOrderBy">The sort order for the returned records.</param>
	''' <param name="aspParams">The query parameters to use.</param>
	''' <returns>clsRalbetoDsOrders</returns>
	''' <exception cref="System.ApplicationException">Thrown when an error occurrs accessing the 
	''' database.</exception>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Overloads Function GetDataSetLikeSort( _
	  ByVal strOrderBy As String, _
	  ByVal ParamArray aspParams() As SqlParameter) _
	  As clsRalbetoDsOrders

		Try
			' The sort text is spliced into the SQL rather than passed as a parameter, so it is
			' checked against the column list before any SQL is built.
			ValidateOrderByClause(strOrderBy)

			' Initialize the SQL string
			Dim strSQL As String = "SELECT " & _
			  "[OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], " & _
			  "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
			  "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], " & _
			  "[OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], " & _
			  "[OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
			  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], " & _
			  "[OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], " & _
			  "[CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], " & _
			  "[OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], " & _
			  "[OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
			  "[OrderPalletCount], [OrderIsFromStore] " & _
			  "FROM [Orders]"

			' Set up retrieval criteria
			Dim aslstWhere As New List(Of String)
			For Each sp As SqlParameter In aspParams
				' Validate the parameter name
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				If TypeOf sp.Value Is String Then
					' Use LIKE for wildcard matching
					aslstWhere.Add( _
					  "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
					  sp.ParameterName)
				Else
					' Use = for exact matching
					aslstWhere.Add( _
					  "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] " & _
					  "= " & sp.ParameterName)
				End If
			Next
			If aslstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If
			' ORDER BY follows the WHERE clause. With no parameters the whole table is sorted.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create and access the database
			Using sqlcnTmp As New SqlConnection(Connection.RalbetoConnectionString)
				sqlcnTmp.Open()
				Using sqlcmTmp As New SqlCommand(strSQL, sqlcnTmp)
					sqlcmTmp.CommandTimeout = 15
					' SqlClient does not let one parameter object sit in two commands' collections
					' at once, so callers pass new parameter instances on each call.
					sqlcmTmp.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(sqlcmTmp)
						' The return value is created just before Fill. If Fill fails, the handler
						' throws, so a partly filled set is never returned.
						GetDataSetLikeSort = New clsRalbetoDsOrders
						da.Fill(GetDataSetLikeSort, "Orders")
					End Using
				End Using
				sqlcnTmp.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Let thread aborts (from Response.Redirect, etc.) bubble up
			' without logging.
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbOrders.GetDataSet: Error retrieving data " & _
			  "from table ""Orders"": " & ex.Message, ex)

		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	''' Populates a in memory <c>clsRalbetoDsOrders</c> object with all records that meet the passed 
	''' criteria.
	''' </summary>
	''' <param name="intOrderID">The OrderID to use for this query.</param>
	''' <returns>clsRalbetoDsOrders</returns>
	''' <remarks>There is no guarantee on the order of the returned records in the dataset, 
	''' except that if the parameters dictate sorting, it 
	''' will be honored.</remarks>
	''' <exception cref="System.ApplicationException">Thrown when an error occurrs accessing the 
	''' database.</exception>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet( _
	  ByVal intOrderID As Integer) _
	  As clsRalbetoDsOrders

		Try
			' Initialize the SQL string
			Dim strSQL As String = "SELECT " & _
			  "[OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], " & _
			  "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
			  "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], " & _
			  "[OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], " & _
			  "[OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
			  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], " & _
			  "[OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], " & _
			  "[CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], " & _
			  "[OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], " & _
			  "[OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
			  "[OrderPalletCount], [OrderIsFromStore] " & _
			  "FROM [Orders] " & _
			  "WHERE [OrderID] = @OrderID"

			' Create and access the database
			Using sqlcnTmp As New SqlConnection(Connection.RalbetoConnectionString)
				sqlcnTmp.Open()
				Using sqlcmTmp As New SqlCommand(strSQL, sqlcnTmp)
					sqlcmTmp.CommandTimeout = 15
					' An OrderID with no matching row yields an empty Orders table, not an error.
					sqlcmTmp.Parameters.AddWithValue("@OrderID", intOrderID)
					Using da As New SqlDataAdapter(sqlcmTmp)
						GetDataSet = New clsRalbetoDsOrders
						da.Fill(GetDataSet, "Orders")
					End Using
				End Using
				sqlcnTmp.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Let thread aborts (from Response.Redirect, etc.) bubble up
			' without logging.
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbOrders.GetDataSet: Error retrieving data " & _
			  "from table ""Orders"": " & ex.Message, ex)

		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	''' Populates an in-memory <c>clsRalbetoDsOrders</c> object with all records that 
	''' meet the passed criteria.
	''' </summary>
	''' <param name="strOrderBy">The sort order for the returned records.</param>
	''' <param name="intOrderID">The OrderID to use for the query.</param>
	''' <returns>clsRalbetoDsOrders</returns>
	''' <exception cref="System.ApplicationException">Thrown when an error occurrs accessing the 
	''' database.</exception>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort( _
	  ByVal strOrderBy As String, _
	  ByVal intOrderID As Integer) _
	  As clsRalbetoDsOrders

		Try
			' The sort text is spliced into the SQL rather than passed as a parameter, so it is
			' checked against the column list before any SQL is built.
			ValidateOrderByClause(strOrderBy)

			' Initialize the SQL string
			Dim strSQL As String = "SELECT " & _
			  "[OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], " & _
			  "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
			  "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], " & _
			  "[OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], " & _
			  "[OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
			  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], " & _
			  "[OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], " & _
			  "[CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], " & _
			  "[OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], " & _
			  "[OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
			  "[OrderPalletCount], [OrderIsFromStore] " & _
			  "FROM [Orders] " & _
			  "WHERE [OrderID] = @OrderID " & _
			  "ORDER BY " & OrderByTerm(strOrderBy)

			' Create and access the database
			Using sqlcnTmp As New SqlConnection(Connection.RalbetoConnectionString)
				sqlcnTmp.Open()
				Using sqlcmTmp As New SqlCommand(strSQL, sqlcnTmp)
					sqlcmTmp.CommandTimeout = 15
					' An OrderID with no matching row yields an empty Orders table, not an error.
					sqlcmTmp.Parameters.AddWithValue("@OrderID", intOrderID)
					Using da As New SqlDataAdapter(sqlcmTmp)
						GetDataSetSort = New clsRalbetoDsOrders
						da.Fill(GetDataSetSort, "Orders")
					End Using
				End Using
				sqlcnTmp.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Let thread aborts (from Response.Redirect, etc.) bubble up
			' without logging.
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbOrders.GetDataSet: Error retrieving data " & _
			  "from table ""Orders"": " & ex.Message, ex)

		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	''' Populates a in memory <c>clsRalbetoDsOrders</c> object with all records that meet the passed 
	''' criteria.
	''' </summary>
	''' <param name="intOrderID">The OrderID to use for this query.</param>
	''' <returns>clsRalbetoDsOrders</returns>
	''' <remarks>There is no guarantee on the order of the returned records in the dataset, 
	''' except that if the parameters dictate sorting, it 
	''' will be honored.</remarks>
	''' <exception cref="System.ApplicationException">Thrown when an error occurrs accessing the 
	''' database.</exception>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Overloads Function GetRecord( _
	  ByVal intOrderID As Integer) _
	  As clsRalbetoDsOrders

		' This runs the same query as GetDataSet(Integer).
		Try
			' Initialize the SQL string
			Dim strSQL As String = "SELECT " & _
			  "[OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], " & _
			  "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
			  "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], " & _
			  "[OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], " & _
			  "[OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
			  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], " & _
			  "[OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], " & _
			  "[CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], " & _
			  "[OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], " & _
			  "[OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
			  "[OrderPalletCount], [OrderIsFromStore] " & _
			  "FROM [Orders] " & _
			  "WHERE [OrderID] = @OrderID"

			' Create and access the database
			Using sqlcnTmp As New SqlConnection(Connection.RalbetoConnectionString)
				sqlcnTmp.Open()
				Using sqlcmTmp As New SqlCommand(strSQL, sqlcnTmp)
					sqlcmTmp.CommandTimeout = 15
					' An OrderID with no matching row yields an empty Orders table, not an error.
					sqlcmTmp.Parameters.AddWithValue("@OrderID", intOrderID)
					Using da As New SqlDataAdapter(sqlcmTmp)
						GetRecord = New clsRalbetoDsOrders
						da.Fill(GetRecord, "Orders")
					End Using
				End Using
				sqlcnTmp.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Let thread aborts (from Response.Redirect, etc.) bubble up
			' without logging.
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbOrders.GetRecord: Error retrieving data " & _
			  "from table ""Orders"": " & ex.Message, ex)

		End Try
	End Function

#End Region

#Region " Datatable GetData methods "

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	''' Populates an in-memory <c>clsRalbetoDsOrders</c> object with all records that meet the passed 
	''' criteria.
	''' </summary>
	''' <param name="aspParams">The query parameters to use.</param>
	''' <returns>clsRalbetoDsOrders</returns>
	''' <remarks>Use the overload that takes a SqlConnection object as the first parameter.</remarks>
	''' <exception cref="System.ApplicationException">Thrown when an error occurrs accessing the 
	''' database.</exception>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Overloads Function GetRecord( _
	  ByVal ParamArray aspParams() As SqlParameter) _
	  As clsRalbetoDsOrders

		Try
			' Initialize the SQL string
			Dim strSQL As String = "SELECT " & _
			  "[OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], " & _
			  "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
			  "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], " & _
			  "[OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], " & _
			  "[OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
			  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], " & _
			  "[OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], " & _
			  "[CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], " & _
			  "[OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], " & _
			  "[OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
			  "[OrderPalletCount], [OrderIsFromStore] " & _
			  "FROM [Orders]"

			' Set up retrieval criteria
			Dim aslstWhere As New List(Of String)
			For Each sp As SqlParameter In aspParams
				' Validate the parameter name
				If Not sp.ParameterName.StartsWith("@") Then
					' This is raised inside the Try, so the caller receives it wrapped in the
					' ApplicationException built by the general handler.
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' This always uses =, even for String values, so % and _ in a value are compared
				' as literal characters rather than wildcards.
				aslstWhere.Add( _
				  "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] " & _
				  "= " & sp.ParameterName)
			Next
			' With no parameters there is no WHERE clause, and every row of Orders is returned.
			If aslstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			' Create and access the database
			Using sqlcnTmp As New SqlConnection(Connection.RalbetoConnectionString)
				sqlcnTmp.Open()
				Using sqlcmTmp As New SqlCommand(strSQL, sqlcnTmp)
					sqlcmTmp.CommandTimeout = 15
					' SqlClient does not let one parameter object sit in two commands' collections
					' at once, so callers pass new parameter instances on each call.
					sqlcmTmp.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(sqlcmTmp)
						GetRecord = New clsRalbetoDsOrders
						da.Fill(GetRecord, "Orders")
					End Using
				End Using
				sqlcnTmp.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Let thread aborts (from Response.Redirect, etc.) bubble up
			' without logging.
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbOrders.GetRecord: Error retrieving data " & _
			  "from table ""Orders"": " & ex.Message, ex)

		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	''' Populates an in-memory <c>clsRalbetoDsOrders</c> object with all records that meet the passed 
	''' criteria.
	''' </summary>
	''' <param name="aspParams">The query parameters to use.</param>
	''' <returns>clsRalbetoDsOrders</returns>
	''' <remarks>Use the overload that takes a SqlConnection object as the first parameter.</remarks>
	''' <exception cref="System.ApplicationException">Thrown when an error occurrs accessing the 
	''' database.</exception>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Overloads Function GetRecordLike( _
	  ByVal ParamArray aspParams() As SqlParameter) _
	  As clsRalbetoDsOrders

		Try
			' Initialize the SQL string
			Dim strSQL As String = "SELECT " & _
			  "[OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], " & _
			  "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
			  "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], " & _
			  "[OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], " & _
			  "[OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
			  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], " & _
			  "[OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], " & _
			  "[CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], " & _
			  "[OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], " & _
			  "[OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
			  "[OrderPalletCount], [OrderIsFromStore] " & _
			  "FROM [Orders]"

			' Set up retrieval criteria
			Dim aslstWhere As New List(Of String)
			For Each sp As SqlParameter In aspParams
				' Validate the parameter name
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				If TypeOf sp.Value Is String Then
					' Use LIKE for wildcard matching
					aslstWhere.Add( _
					  "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
					  sp.ParameterName)
				Else
					' Use = for exact matching
					aslstWhere.Add( _
					  "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] " & _
					  "= " & sp.ParameterName)
				End If
			Next
			If aslstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			' Create and access the database
			Using sqlcnTmp As New SqlConnection(Connection.RalbetoConnectionString)
				sqlcnTmp.Open()
				Using sqlcmTmp As New SqlCommand(strSQL, sqlcnTmp)
					sqlcmTmp.CommandTimeout = 15
					' SqlClient does not let one parameter object sit in two commands' collections
					' at once, so callers pass new parameter instances on each call.
					sqlcmTmp.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(sqlcmTmp)
						GetRecordLike = New clsRalbetoDsOrders
						da.Fill(GetRecordLike, "Orders")
					End Using
				End Using
				sqlcnTmp.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Let thread aborts (from Response.Redirect, etc.) bubble up
			' without logging.
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbOrders.GetRecord: Error retrieving data " & _
			  "from table ""Orders"": " & ex.Message, ex)

		End Try
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	''' Return a single <c>clsRalbetoDrOrders</c> object with the requested data.
	''' </summary>
	''' <param name="scConnection">The SqlConnection object to use to query the database.</param>
	''' <returns>clsRalbetoDrOrders - The requested data object.</returns>
	''' <remarks>Used for lookup values.</remarks>
	''' <exception cref="System.ApplicationException">Thrown when an error occurrs accessing the 
	''' database.</exception>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
	  ByVal scConnection As SqlConnection) _
	  As clsRalbetoDrOrders

		Dim drReturn As clsRalbetoDrOrders = Nothing

		' There is no WHERE clause, so the whole Orders table is read to return one row.
		Try
			' Initialize the SQL string
			Dim strSQL As String = "SELECT " & _
			  "[OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], " & _
			  "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
			  "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], " & _
			  "[OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], " & _
			  "[OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
			  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], " & _
			  "[OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], " & _
			  "[CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], " & _
			  "[OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], " & _
			  "[OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
			  "[OrderPalletCount], [OrderIsFromStore] " & _
			  "FROM [Orders]"

			' The caller owns the connection, and it is neither opened nor closed here. Fill opens
			' a closed connection and closes it again afterwards, but leaves an already open one
			' open.
			Using sqlcmTmp As New SqlCommand(strSQL, scConnection)
				sqlcmTmp.CommandTimeout = 15
				Using da As New SqlDataAdapter(sqlcmTmp)
					Using dt As New clsRalbetoDtOrders
						' The typed table supplies the columns, so no table name is passed to
						' Fill.
						da.Fill(dt)

						' If any records were returned, reference the first one
						If dt.Rows.Count > 0 Then
							' With no ORDER BY, the server decides which row comes first when
							' several are returned.
							drReturn = DirectCast(dt.Rows(0), clsRalbetoDrOrders)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' Let thread aborts (from Response.Redirect, etc.) bubble up
			' without logging.
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbOrders.GetDataRow: Error retrieving data " & _
			  "from table ""Orders"": " & ex.Message, ex)

		End Try

		' Nothing when the table returned no rows.
		Return drReturn
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	''' Return a single <c>clsRalbetoDrOrders</c> object with the requested data.
	''' </summary>
	''' <param name="scConnection">The SqlConnection object to use to query the database.</param>
	''' <param name="aspParams">SqlParameter objects for the query criteria.</param>
	''' <returns>clsRalbetoDrOrders - The requested data object.</returns>
	''' <remarks>Used for lookup values.</remarks>
	''' <exception cref="System.ApplicationException">Thrown when an error occurrs accessing the 
	''' database.</exception>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
	  ByVal scConnection As SqlConnection, _
	  ByVal ParamArray aspParams() As SqlParameter) _
	  As clsRalbetoDrOrders

		Dim drReturn As clsRalbetoDrOrders = Nothing

		Try
			' Initialize the SQL string
			Dim strSQL As String = "SELECT " & _
			  "[OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], " & _
			  "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
			  "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], " & _
			  "[OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], " & _
			  "[OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
			  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], " & _
			  "[OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], " & _
			  "[CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], " & _
			  "[OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], " & _
			  "[OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
			  "[OrderPalletCount], [OrderIsFromStore] " & _
			  "FROM [Orders]"

			' Set up retrieval criteria
			Dim aslstWhere As New List(Of String)
			For Each sp As SqlParameter In aspParams
				' Validate the parameter name
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' This always uses =, even for String values, so % and _ in a value are compared
				' as literal characters rather than wildcards.
				aslstWhere.Add( _
				  "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] " & _
				  "= " & sp.ParameterName)
			Next
			' With no parameters there is no WHERE clause, so the first row of the whole table is
			' returned.
			If aslstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			' The caller owns the connection, and it is neither opened nor closed here. Fill opens
			' a closed connection and closes it again afterwards, but leaves an already open one
			' open.
			Using sqlcmTmp As New SqlCommand(strSQL, scConnection)
				sqlcmTmp.CommandTimeout = 15
				' SqlClient does not let one parameter object sit in two commands' collections at
				' once, so callers pass new parameter instances on each call.
				sqlcmTmp.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(sqlcmTmp)
					Using dt As New clsRalbetoDtOrders
						da.Fill(dt)

						' If any records were returned, reference the first one
						If dt.Rows.Count > 0 Then
							' With no ORDER BY, the server decides which row comes first when
							' several match.
							drReturn = DirectCast(dt.Rows(0), clsRalbetoDrOrders)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' Let thread aborts (from Response.Redirect, etc.) bubble up
			' without logging.
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbOrders.GetDataRow: Error retrieving data " & _
			  "from table ""Orders"": " & ex.Message, ex)

		End Try

		' Nothing when no row matched the criteria.
		Return drReturn
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	''' Return a single <c>clsRalbetoDrOrders</c> object with the requested data.
	''' </summary>
	''' <param name="scConnection">The SqlConnection object to use to query the database.</param>
	''' <param name="aspParams">SqlParameter objects for the query criteria.</param>
	''' <returns>clsRalbetoDrOrders - The requested data object.</returns>
	''' <remarks>Used for lookup values.</remarks>
	''' <exception cref="System.ApplicationException">Thrown when an error occurrs accessing the 
	''' database.</exception>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataRowLike( _
	  ByVal scConnection As SqlConnection, _
	  ByVal ParamArray aspParams() As SqlParameter) _
	  As clsRalbetoDrOrders

		Dim drReturn As clsRalbetoDrOrders = Nothing

		Try
			' Initialize the SQL string
			Dim strSQL As String = "SELECT " & _
			  "[OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], " & _
			  "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
			  "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], " & _
			  "[OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], " & _
			  "[OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
			  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], " & _
			  "[OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], " & _
			  "[CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], " & _
			  "[OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], " & _
			  "[OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
			  "[OrderPalletCount], [OrderIsFromStore] " & _
			  "FROM [Orders]"

			' Set up retrieval criteria
			Dim aslstWhere As New List(Of String)
			For Each sp As SqlParameter In aspParams
				' Validate the parameter name
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				If TypeOf sp.Value Is String Then
					' Use LIKE for wildcard matching
					aslstWhere.Add( _
					  "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
					  sp.ParameterName)
				Else
					' Use = for exact matching
					aslstWhere.Add( _
					  "[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] " & _
					  "= " & sp.ParameterName)
				End If
			Next
			' With no parameters there is no WHERE clause, so the first row of the whole table is
			' returned.
			If aslstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			' The caller owns the connection, and it is neither opened nor closed here. Fill opens
			' a closed connection and closes it again afterwards, but leaves an already open one
			' open.
			Using sqlcmTmp As New SqlCommand(strSQL, scConnection)
				sqlcmTmp.CommandTimeout = 15
				' SqlClient does not let one parameter object sit in two commands' collections at
				' once, so callers pass new parameter instances on each call.
				sqlcmTmp.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(sqlcmTmp)
					Using dt As New clsRalbetoDtOrders
						da.Fill(dt)

						' If any records were returned, reference the first one
						If dt.Rows.Count > 0 Then
							' With no ORDER BY, the server decides which row comes first when
							' several match.
							drReturn = DirectCast(dt.Rows(0), clsRalbetoDrOrders)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' Let thread aborts (from Response.Redirect, etc.) bubble up
			' without logging.
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbOrders.GetDataRow: Error retrieving data " & _
			  "from table ""Orders"": " & ex.Message, ex)

		End Try

		' Nothing when no row matched the criteria.
		Return drReturn
	End Function

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	''' Return a single <c>clsRalbetoDrOrders</c> object with the requested data.
	''' </summary>
	''' <param name="scConnection">The SqlConnection object to use to query the database.</param>
	''' <param name="intOrderID">The OrderID to use for this query.</param>
	''' <returns>clsRalbetoDrOrders - The requested data object.</returns>
	''' <remarks>Used for lookup values.</remarks>
	''' <exception cref="System.ApplicationException">Thrown when an error occurrs accessing the 
	''' database.</exception>
	''' -------------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
	  ByVal scConnection As SqlConnection, _
	  ByVal intOrderID As Integer) _
	  As clsRalbetoDrOrders

		Dim drReturn As clsRalbetoDrOrders = Nothing

		Try
			' Initialize the SQL string
			Dim strSQL As String = "SELECT " & _
			  "[OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], " & _
			  "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
			  "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], " & _
			  "[OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], " & _
			  "[OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
			  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], " & _
			  "[OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], " & _
			  "[CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], " & _
			  "[OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], " & _
			  "[OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
			  "[OrderPalletCount], [OrderIsFromStore] " & _
			  "FROM [Orders] " & _
			  "WHERE [OrderID] = @OrderID"

			' The caller owns the connection, and it is neither opened nor closed here. Fill opens
			' a closed connection and closes it again afterwards, but leaves an already open one
			' open.
			Using sqlcmTmp As New SqlCommand(strSQL, scConnection)
				sqlcmTmp.CommandTimeout = 15
				sqlcmTmp.Parameters.AddWithValue("@OrderID", intOrderID)
				Using da As New SqlDataAdapter(sqlcmTmp)
					Using dt As New clsRalbetoDtOrders
						da.Fill(dt)

						' If any records were returned, reference the first one
						If dt.Rows.Count > 0 Then
							drReturn = DirectCast(dt.Rows(0), clsRalbetoDrOrders)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' Let thread aborts (from Response.Redirect, etc.) bubble up
			' without logging.
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbOrders.GetDataRow: Error retrieving data " & _
			  "from table ""Orders"": " & ex.Message, ex)

		End Try

		' Nothing when no order has this OrderID.
		Return drReturn
	End Function

#End Region

#End Region

	''' -------------------------------------------------------------------------------------------
	''' <summary>
	''' Rejects a sort clause that is not a comma-separated list of columns of the Orders table,
	''' each optionally enclosed in brackets and followed by ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">The sort order to check.</param>
	''' -------------------------------------------------------------------------------------------
	Private Shared Sub ValidateOrderByClause(ByVal strOrderBy As String)
		' A null clause is returned unchecked.
		If strOrderBy Is Nothing Then Return

		' The same 42 columns as the SELECT lists in this class.
		Dim astrColumns() As String = { _
		  "OrderID", "EmployeeID", "OrderedDate", "OrderInstructions", _
		  "OrderPackaged", "OrderPickup", "OrderCheckoutDate", "OrderInactive", _
		  "OrderNo", "OrderHalfPackaged", "CompanyID", "OrderNote", _
		  "OrderDelivery", "OrderAccountID", "OrderReady", "OrderExported", _
		  "OrderHookCount", "OrderCartonCount", "OrderSlip", "OrderLockDateTime", _
		  "OrderLocked", "OrderUploaded", "OrderUpdatePackedDate", "OrderItemsOrdered", _
		  "OrderItemsPicked", "OrderTotal", "CreditInvoiceNum", "CreditNote", _
		  "CreditReasonID", "SalesRepID", "FreightCompanyID", "OrderDiscount", _
		  "OrdersLocationID", "OrderPrinted", "OrderExportedDate", "OrderSource", _
		  "OrderTotalInc", "OrderCreditID", "OrderFreshCarton", "OrderFrozenCarton", _
		  "OrderPalletCount", "OrderIsFromStore"}

		' Each comma-separated item is checked on its own. "OrderNo DESC, [OrderedDate]" passes,
		' "OrderNo DESC NULLS" fails on its three parts, and "OrderNo," fails on its empty second
		' item.
		For Each strItem As String In strOrderBy.Split(","c)
			Dim astrParts() As String = strItem.Split( _
			  New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
			  StringSplitOptions.RemoveEmptyEntries)
			' An item must be a lone column, or a column followed by ASC or DESC in any letter
			' case. An item with no parts, as from an empty clause, fails here.
			Dim blnValid As Boolean = astrParts.Length = 1 OrElse _
			  (astrParts.Length = 2 AndAlso _
			   (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
			    String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)))
			If blnValid Then
				Dim strColumn As String = astrParts(0)
				' Brackets are stripped only when both are present around at least one character.
				' "[OrderNo]" becomes "OrderNo", while "[]" and "[OrderNo" stay as written and
				' fail the lookup below.
				If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
					strColumn = strColumn.Substring(1, strColumn.Length - 2)
				End If
				' Column names match without regard to case. The list above must stay in step with
				' the SELECT columns, or a real sort column will be rejected.
				blnValid = Array.Exists(astrColumns, _
				  Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
			End If
			If Not blnValid Then
				' The whole clause is reported, not just the failing item. Callers run this inside
				' their Try, so it reaches them wrapped in a second ApplicationException.
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
		Next
	End Sub

End Class

Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsRalbetoDbOrders.clsRalbetoDrOrders

Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region " Constants - Public"

#End Region

#Region " Methods - Friend"

#Region " Update Methods "

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Updates a record in the Orders table.
	''' </summary>
	''' <param name="scConnection">
	''' A SqlConnection object, it must already be open.
	''' </param>
	''' <param name="drRow">
	''' Contains the values to be updated.
	''' </param>
	''' <remarks>
	''' This method can not make changes to the database schema; <b>no</b> CREATE,
	''' ALTER or DROP commands/statements can be used in this method. Note the use
	''' of parameterised SQL, this negates the need to escape embedded ' and " characters
	''' </remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
	ByVal drRow As clsRalbetoDrOrders)

		' Every column except OrderID is overwritten, so the caller must fill every field in
		' drRow, not just the changed ones. OrderID appears only in the WHERE clause, so this
		' method can never change a record's key.
		Const sSQL As String = _
		"UPDATE [Orders] SET " & _
		"[EmployeeID] = @EmployeeID, " & _
		"[OrderedDate] = @OrderedDate, " & _
		"[OrderInstructions] = @OrderInstructions, " & _
		"[OrderPackaged] = @OrderPackaged, " & _
		"[OrderPickup] = @OrderPickup, " & _
		"[OrderCheckoutDate] = @OrderCheckoutDate, " & _
		"[OrderInactive] = @OrderInactive, " & _
		"[OrderNo] = @OrderNo, " & _
		"[OrderHalfPackaged] = @OrderHalfPackaged, " & _
		"[CompanyID] = @CompanyID, " & _
		"[OrderNote] = @OrderNote, " & _
		"[OrderDelivery] = @OrderDelivery, " & _
		"[OrderAccountID] = @OrderAccountID, " & _
		"[OrderReady] = @OrderReady, " & _
		"[OrderExported] = @OrderExported, " & _
		"[OrderHookCount] = @OrderHookCount, " & _
		"[OrderCartonCount] = @OrderCartonCount, " & _
		"[OrderSlip] = @OrderSlip, " & _
		"[OrderLockDateTime] = @OrderLockDateTime, " & _
		"[OrderLocked] = @OrderLocked, " & _
		"[OrderUploaded] = @OrderUploaded, " & _
		"[OrderUpdatePackedDate] = @OrderUpdatePackedDate, " & _
		"[OrderItemsOrdered] = @OrderItemsOrdered, " & _
		"[OrderItemsPicked] = @OrderItemsPicked, " & _
		"[OrderTotal] = @OrderTotal, " & _
		"[CreditInvoiceNum] = @CreditInvoiceNum, " & _
		"[CreditNote] = @CreditNote, " & _
		"[CreditReasonID] = @CreditReasonID, " & _
		"[SalesRepID] = @SalesRepID, " & _
		"[FreightCompanyID] = @FreightCompanyID, " & _
		"[OrderDiscount] = @OrderDiscount, " & _
		"[OrdersLocationID] = @OrdersLocationID, " & _
		"[OrderPrinted] = @OrderPrinted, " & _
		"[OrderExportedDate] = @OrderExportedDate, " & _
		"[OrderSource] = @OrderSource, " & _
		"[OrderTotalInc] = @OrderTotalInc, " & _
		"[OrderCreditID] = @OrderCreditID, " & _
		"[OrderFreshCarton] = @OrderFreshCarton, " & _
		"[OrderFrozenCarton] = @OrderFrozenCarton, " & _
		"[OrderPalletCount] = @OrderPalletCount, " & _
		"[OrderIsFromStore] = @OrderIsFromStore " & _
		"WHERE [OrderID] = @OrderID"

		' Values go to the parameters exactly as read from drRow. There is no Nothing-to-DBNull
		' conversion here as in the transactional overload, so a field must already hold DBNull to
		' store NULL. A timeout after the 15 seconds set below surfaces as a SqlException wrapped
		' by the general Catch.
		Try

			' Create the command object.
			Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)

				' Set command timeout.
				scCommand.CommandTimeout = 15

				' Add the params and set their values.
				'
				' OrderID (Integer) WHERE clause
				scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
				'
				' EmployeeID (Integer)
				scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
				'
				' OrderedDate (DateTime)
				scCommand.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderedDate)
				'
				' OrderInstructions (String)
				scCommand.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = drRow(FieldNameOrderInstructions)
				'
				' OrderPackaged (Boolean)
				scCommand.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderPackaged)
				'
				' OrderPickup (Boolean)
				scCommand.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = drRow(FieldNameOrderPickup)
				'
				' OrderCheckoutDate (DateTime)
				scCommand.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderCheckoutDate)
				'
				' OrderInactive (Boolean)
				scCommand.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = drRow(FieldNameOrderInactive)
				'
				' OrderNo (String)
				scCommand.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = drRow(FieldNameOrderNo)
				'
				' OrderHalfPackaged (Boolean)
				scCommand.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderHalfPackaged)
				'
				' CompanyID (Integer)
				scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
				'
				' OrderNote (String)
				scCommand.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = drRow(FieldNameOrderNote)
				'
				' OrderDelivery (Boolean)
				scCommand.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = drRow(FieldNameOrderDelivery)
				'
				' OrderAccountID (String)
				scCommand.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = drRow(FieldNameOrderAccountID)
				'
				' OrderReady (Boolean)
				scCommand.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = drRow(FieldNameOrderReady)
				'
				' OrderExported (Boolean)
				scCommand.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = drRow(FieldNameOrderExported)
				'
				' OrderHookCount (Integer)
				scCommand.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = drRow(FieldNameOrderHookCount)
				'
				' OrderCartonCount (Integer)
				scCommand.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = drRow(FieldNameOrderCartonCount)
				'
				' OrderSlip (Boolean)
				scCommand.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = drRow(FieldNameOrderSlip)
				'
				' OrderLockDateTime (DateTime)
				scCommand.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = drRow(FieldNameOrderLockDateTime)
				'
				' OrderLocked (Boolean)
				scCommand.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = drRow(FieldNameOrderLocked)
				'
				' OrderUploaded (Boolean)
				scCommand.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = drRow(FieldNameOrderUploaded)
				'
				' OrderUpdatePackedDate (DateTime)
				scCommand.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderUpdatePackedDate)
				'
				' OrderItemsOrdered (Decimal)
				scCommand.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemsOrdered)
				'
				' OrderItemsPicked (Decimal)
				scCommand.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemsPicked)
				'
				' OrderTotal (Decimal)
				scCommand.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotal)
				'
				' CreditInvoiceNum (String)
				scCommand.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = drRow(FieldNameCreditInvoiceNum)
				'
				' CreditNote (String)
				scCommand.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = drRow(FieldNameCreditNote)
				'
				' CreditReasonID (Integer)
				scCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow(FieldNameCreditReasonID)
				'
				' SalesRepID (Integer)
				scCommand.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = drRow(FieldNameSalesRepID)
				'
				' FreightCompanyID (Integer)
				scCommand.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow(FieldNameFreightCompanyID)
				'
				' OrderDiscount (Decimal)
				scCommand.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = drRow(FieldNameOrderDiscount)
				'
				' OrdersLocationID (Integer)
				scCommand.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = drRow(FieldNameOrdersLocationID)
				'
				' OrderPrinted (Boolean)
				scCommand.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = drRow(FieldNameOrderPrinted)
				'
				' OrderExportedDate (DateTime)
				scCommand.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderExportedDate)
				'
				' OrderSource (String)
				scCommand.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = drRow(FieldNameOrderSource)
				'
				' OrderTotalInc (Decimal)
				scCommand.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotalInc)
				'
				' OrderCreditID (Decimal)
				scCommand.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = drRow(FieldNameOrderCreditID)
				'
				' OrderFreshCarton (Integer)
				scCommand.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFreshCarton)
				'
				' OrderFrozenCarton (Integer)
				scCommand.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFrozenCarton)
				'
				' OrderPalletCount (Integer)
				scCommand.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = drRow(FieldNameOrderPalletCount)
				'
				' OrderIsFromStore (Boolean)
				scCommand.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = drRow(FieldNameOrderIsFromStore)

				' ExecuteNonQuery returns the number of rows changed, and that count is discarded
				' here. An OrderID that matches no row updates nothing and raises no error.
				scCommand.ExecuteNonQuery() 'run query scCommand

			End Using

		Catch myEx As Threading.ThreadAbortException

			' Deliberate abortion of current process.
			Throw

		Catch myEx As Exception

			' Every failure other than ThreadAbortException ends up here. That one is caught first
			' and rethrown as it is, because this general Catch would otherwise change its type.
			' The original exception is kept as InnerException, so the SqlException number and
			' details remain available to callers.
			Throw New ApplicationException( _
			"clsRalbetoDbOrders.Update: Error updating record in table ""Orders"": " & myEx.Message, myEx)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Updates specified columns in the Orders table. The Primary Key is excluded
	''' from the list of columns to be updated. The WHERE clause is on the Primary Key.
	''' </summary>
	''' <param name="scConnection">
	''' A SqlConnection object, it must already be open.
	''' </param>
	''' <param name="intOrderID">
	''' The primary key of the record to be updated. 
	''' </param>
	''' <param name="aspParams">
	''' An array of SqlParameters representing the columns to be updated.
	''' Note that the WHERE clause is on the 'hard-coded' primary key and
	''' is <b>NOT</b> included in this list of SqlParameters.
	''' </param>
	''' <remarks>
	''' This method can not make changes to the database schema; <b>no</b> CREATE,
	''' ALTER or DROP commands/statements can be used in this method. Note the use
	''' of parameterised SQL, this negates the need to escape embedded ' and "
	''' characters
	''' </remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
	ByVal intOrderID As Int32, ByVal ParamArray aspParams() As SqlParameter)

		' The SQL is built at run time from whichever parameters the caller passes. Unlike the
		' fixed statements in the other overloads, the SET list has no fixed length or order.
		Dim sSQL As String
		' Each entry holds one "[Column] = @Column" fragment, in the order the parameters were
		' passed. The entries are joined with commas to form the SET list.
		Dim alColumns As New List(Of String)

		' The Try covers building the SQL as well as running it, so no separate handling is needed
		' for a bad parameter list.
		Try

			' Create the list of columns to be updated.
			For Each oParam As SqlParameter In aspParams

				' The column name is taken from the parameter name by stripping the '@', so
				' "@OrderNote" becomes "[OrderNote] = @OrderNote". These names are placed into the
				' SQL text, not bound as values, so each must be an exact column name of Orders.
				' "@OrderID" must not be passed, because the WHERE parameter is added under that
				' name below.
				If Not oParam.ParameterName.StartsWith("@") Then
					' This exception is raised inside the Try, so the caller receives it wrapped
					' in a second ApplicationException whose message starts
					' "clsRalbetoDbOrders.Update:".
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If

				' Eg. "[OrderNote] = @OrderNote" OR "[OrderTotal] = @OrderTotal"
				alColumns.Add("[" & oParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & oParam.ParameterName)

			Next

			' With no parameters in aspParams the SET list is empty, so the statement reads "SET
			' WHERE" and the server rejects it; that SqlException comes back wrapped like any
			' other failure. Passing the same column twice puts it in the SET list twice, which
			' SQL Server also rejects.
			sSQL = "UPDATE [Orders] SET " & String.Join(", ", alColumns.ToArray) & " WHERE [OrderID] = @OrderID"

			' Create the command object.
			Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection)

				' Set command timeout.
				scCommand.CommandTimeout = 15

				' Add the params and set their values.
				' The param names must match the table field names.
				scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
				' The caller's own SqlParameter objects are attached to this command's collection.
				' ADO.NET lets a SqlParameter belong to only one collection at a time, so callers
				' should build new parameter objects for each call rather than reuse them.
				scCommand.Parameters.AddRange(aspParams)

				' Run query scCommand.
				scCommand.ExecuteNonQuery()

			End Using

		Catch myEx As Threading.ThreadAbortException

			' Deliberate abortion of current process.
			Throw

		Catch myEx As Exception

			' The same wrapping applies to the SQL build step, so a malformed parameter name and a
			' database error both reach the caller as an ApplicationException.
			Throw New ApplicationException( _
			"clsRalbetoDbOrders.Update: Error updating record in table ""Orders"": " & myEx.Message, myEx)

		End Try

	End Sub

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Updates a record in the Orders table.
	''' </summary>
	''' <param name="scConnection">
	''' A SqlConnection object, it must already be open.
	''' </param>
	''' <param name="stTransaction">
	''' A SqlTransaction object, it must NOT yet be committed or rolled back or an
	''' error will result.
	''' </param>
	''' <param name="intOrderID">
	''' The new OrderID value.
	''' </param>
	''' <param name="intEmployeeID">
	''' The new EmployeeID value.
	''' </param>
	''' <param name="dtOrderedDate">
	''' The new OrderedDate value.
	''' </param>
	''' <param name="strOrderInstructions">
	''' The new OrderInstructions value.
	''' </param>
	''' <param name="blnOrderPackaged">
	''' The new OrderPackaged value.
	''' </param>
	''' <param name="blnOrderPickup">
	''' The new OrderPickup value.
	''' </param>
	''' <param name="dtOrderCheckoutDate">
	''' The new OrderCheckoutDate value.
	''' </param>
	''' <param name="blnOrderInactive">
	''' The new OrderInactive value.
	''' </param>
	''' <param name="strOrderNo">
	''' The new OrderNo value.
	''' </param>
	''' <param name="blnOrderHalfPackaged">
	''' The new OrderHalfPackaged value.
	''' </param>
	''' <param name="intCompanyID">
	''' The new CompanyID value.
	''' </param>
	''' <param name="strOrderNote">
	''' The new OrderNote value.
	''' </param>
	''' <param name="blnOrderDelivery">
	''' The new OrderDelivery value.
	''' </param>
	''' <param name="strOrderAccountID">
	''' The new OrderAccountID value.
	''' </param>
	''' <param name="blnOrderReady">
	''' The new OrderReady value.
	''' </param>
	''' <param name="blnOrderExported">
	''' The new OrderExported value.
	''' </param>
	''' <param name="intOrderHookCount">
	''' The new OrderHookCount value.
	''' </param>
	''' <param name="intOrderCartonCount">
	''' The new OrderCartonCount value.
	''' </param>
	''' <param name="blnOrderSlip">
	''' The new OrderSlip value.
	''' </param>
	''' <param name="dtOrderLockDateTime">
	''' The new OrderLockDateTime value.
	''' </param>
	''' <param name="blnOrderLocked">
	''' The new OrderLocked value.
	''' </param>
	''' <param name="blnOrderUploaded">
	''' The new OrderUploaded value.
	''' </param>
	''' <param name="dtOrderUpdatePackedDate">
	''' The new OrderUpdatePackedDate value.
	''' </param>
	''' <param name="decOrderItemsOrdered">
	''' The new OrderItemsOrdered value.
	''' </param>
	''' <param name="decOrderItemsPicked">
	''' The new OrderItemsPicked value.
	''' </param>
	''' <param name="decOrderTotal">
	''' The new OrderTotal value.
	''' </param>
	''' <param name="strCreditInvoiceNum">
	''' The new CreditInvoiceNum value.
	''' </param>
	''' <param name="strCreditNote">
	''' The new CreditNote value.
	''' </param>
	''' <param name="intCreditReasonID">
	''' The new CreditReasonID value.
	''' </param>
	''' <param name="intSalesRepID">
	''' The new SalesRepID value.
	''' </param>
	''' <param name="intFreightCompanyID">
	''' The new FreightCompanyID value.
	''' </param>
	''' <param name="decOrderDiscount">
	''' The new OrderDiscount value.
	''' </param>
	''' <param name="intOrdersLocationID">
	''' The new OrdersLocationID value.
	''' </param>
	''' <param name="blnOrderPrinted">
	''' The new OrderPrinted value.
	''' </param>
	''' <param name="dtOrderExportedDate">
	''' The new OrderExportedDate value.
	''' </param>
	''' <param name="strOrderSource">
	''' The new OrderSource value.
	''' </param>
	''' <param name="decOrderTotalInc">
	''' The new OrderTotalInc value.
	''' </param>
	''' <param name="decOrderCreditID">
	''' The new OrderCreditID value.
	''' </param>
	''' <param name="intOrderFreshCarton">
	''' The new OrderFreshCarton value.
	''' </param>
	''' <param name="intOrderFrozenCarton">
	''' The new OrderFrozenCarton value.
	''' </param>
	''' <param name="intOrderPalletCount">
	''' The new OrderPalletCount value.
	''' </param>
	''' <param name="blnOrderIsFromStore">
	''' The new OrderIsFromStore value.
	''' </param>
	''' <remarks>
	''' This method can not make changes to the database schema; <b>no</b> CREATE,
	''' ALTER or DROP commands/statements can be used in this method. Note the use
	''' of parameterised SQL, this negates the need to escape embedded ' and " characters
	''' </remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal intOrderID As Int32, _
	ByVal intEmployeeID As Int32, ByVal dtOrderedDate As DateTime, _
	ByVal strOrderInstructions As String, ByVal blnOrderPackaged As Boolean, _
	ByVal blnOrderPickup As Boolean, ByVal dtOrderCheckoutDate As DateTime, _
	ByVal blnOrderInactive As Boolean, ByVal strOrderNo As String, _
	ByVal blnOrderHalfPackaged As Boolean, ByVal intCompanyID As System.Nullable(Of Int32), _
	ByVal strOrderNote As String, ByVal blnOrderDelivery As Boolean, _
	ByVal strOrderAccountID As String, ByVal blnOrderReady As System.Nullable(Of Boolean), _
	ByVal blnOrderExported As System.Nullable(Of Boolean), ByVal intOrderHookCount As System.Nullable(Of Int32), _
	ByVal intOrderCartonCount As System.Nullable(Of Int32), ByVal blnOrderSlip As System.Nullable(Of Boolean), _
	ByVal dtOrderLockDateTime As System.Nullable(Of DateTime), ByVal blnOrderLocked As System.Nullable(Of Boolean), _
	ByVal blnOrderUploaded As System.Nullable(Of Boolean), ByVal dtOrderUpdatePackedDate As System.Nullable(Of DateTime), _
	ByVal decOrderItemsOrdered As System.Nullable(Of Decimal), ByVal decOrderItemsPicked As System.Nullable(Of Decimal), _
	ByVal decOrderTotal As System.Nullable(Of Decimal), ByVal strCreditInvoiceNum As String, _
	ByVal strCreditNote As String, ByVal intCreditReasonID As System.Nullable(Of Int32), _
	ByVal intSalesRepID As System.Nullable(Of Int32), ByVal intFreightCompanyID As System.Nullable(Of Int32), _
	ByVal decOrderDiscount As System.Nullable(Of Decimal), ByVal intOrdersLocationID As System.Nullable(Of Int32), _
	ByVal blnOrderPrinted As System.Nullable(Of Boolean), ByVal dtOrderExportedDate As System.Nullable(Of DateTime), _
	ByVal strOrderSource As String, ByVal decOrderTotalInc As System.Nullable(Of Decimal), _
	ByVal decOrderCreditID As System.Nullable(Of Decimal), ByVal intOrderFreshCarton As System.Nullable(Of Int32), _
	ByVal intOrderFrozenCarton As System.Nullable(Of Int32), ByVal intOrderPalletCount As System.Nullable(Of Int32), _
	ByVal blnOrderIsFromStore As System.Nullable(Of Boolean))

		' The SET list must stay identical to the row-based Update above. A new column needs a
		' field-name constant, an entry in both SQL strings and a parameter in both methods. The
		' selective Update needs no change because it builds its SQL from the parameters passed.
		Const sSQL As String = _
		"UPDATE [Orders] SET " & _
		"[EmployeeID] = @EmployeeID, " & _
		"[OrderedDate] = @OrderedDate, " & _
		"[OrderInstructions] = @OrderInstructions, " & _
		"[OrderPackaged] = @OrderPackaged, " & _
		"[OrderPickup] = @OrderPickup, " & _
		"[OrderCheckoutDate] = @OrderCheckoutDate, " & _
		"[OrderInactive] = @OrderInactive, " & _
		"[OrderNo] = @OrderNo, " & _
		"[OrderHalfPackaged] = @OrderHalfPackaged, " & _
		"[CompanyID] = @CompanyID, " & _
		"[OrderNote] = @OrderNote, " & _
		"[OrderDelivery] = @OrderDelivery, " & _
		"[OrderAccountID] = @OrderAccountID, " & _
		"[OrderReady] = @OrderReady, " & _
		"[OrderExported] = @OrderExported, " & _
		"[OrderHookCount] = @OrderHookCount, " & _
		"[OrderCartonCount] = @OrderCartonCount, " & _
		"[OrderSlip] = @OrderSlip, " & _
		"[OrderLockDateTime] = @OrderLockDateTime, " & _
		"[OrderLocked] = @OrderLocked, " & _
		"[OrderUploaded] = @OrderUploaded, " & _
		"[OrderUpdatePackedDate] = @OrderUpdatePackedDate, " & _
		"[OrderItemsOrdered] = @OrderItemsOrdered, " & _
		"[OrderItemsPicked] = @OrderItemsPicked, " & _
		"[OrderTotal] = @OrderTotal, " & _
		"[CreditInvoiceNum] = @CreditInvoiceNum, " & _
		"[CreditNote] = @CreditNote, " & _
		"[CreditReasonID] = @CreditReasonID, " & _
		"[SalesRepID] = @SalesRepID, " & _
		"[FreightCompanyID] = @FreightCompanyID, " & _
		"[OrderDiscount] = @OrderDiscount, " & _
		"[OrdersLocationID] = @OrdersLocationID, " & _
		"[OrderPrinted] = @OrderPrinted, " & _
		"[OrderExportedDate] = @OrderExportedDate, " & _
		"[OrderSource] = @OrderSource, " & _
		"[OrderTotalInc] = @OrderTotalInc, " & _
		"[OrderCreditID] = @OrderCreditID, " & _
		"[OrderFreshCarton] = @OrderFreshCarton, " & _
		"[OrderFrozenCarton] = @OrderFrozenCarton, " & _
		"[OrderPalletCount] = @OrderPalletCount, " & _
		"[OrderIsFromStore] = @OrderIsFromStore " & _
		"WHERE [OrderID] = @OrderID"

		' The command is enlisted in stTransaction. SqlClient refuses to run a command on a
		' connection with a pending local transaction unless that transaction is set on the
		' command. Nothing here commits or rolls back, and on failure the transaction is left open
		' for the caller to end.
		Try

			' Create the command object.
			Using scCommand As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)

				' Set command timeout.
				scCommand.CommandTimeout = 15

				' Add the params and set their values.
				'
				' OrderID (Integer) WHERE clause
				scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
				'
				' EmployeeID (Integer)
				scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
				'
				' OrderedDate (DateTime)
				scCommand.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = dtOrderedDate
				'
				' OrderInstructions (String)
				scCommand.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = strOrderInstructions
				'
				' OrderPackaged (Boolean)
				scCommand.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = blnOrderPackaged
				'
				' OrderPickup (Boolean)
				scCommand.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = blnOrderPickup
				'
				' OrderCheckoutDate (DateTime)
				scCommand.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = dtOrderCheckoutDate
				'
				' OrderInactive (Boolean)
				scCommand.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = blnOrderInactive
				'
				' OrderNo (String)
				scCommand.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = strOrderNo
				'
				' OrderHalfPackaged (Boolean)
				scCommand.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = blnOrderHalfPackaged
				'
				' CompanyID (Integer)
				If intCompanyID Is Nothing OrElse Not intCompanyID.HasValue Then
					' For a Nullable, "Is Nothing" and "Not HasValue" are the same test. When a
					' value is present, assigning the Nullable stores the boxed underlying Int32,
					' not the Nullable itself.
					scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = System.DBNull.Value
				Else
					' Both branches add "@CompanyID", so exactly one parameter with that name
					' reaches the command whichever branch runs.
					scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
				End If
				'
				' OrderNote (String)
				scCommand.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = strOrderNote
				'
				' OrderDelivery (Boolean)
				scCommand.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = blnOrderDelivery
				'
				' OrderAccountID (String)
				' Test for Nothing and "null" the param value if required.
				If strOrderAccountID Is Nothing Then
					' A parameter whose Value is Nothing counts as not supplied, and the server
					' then fails the statement. Missing values are therefore sent as DBNull.Value,
					' which stores NULL. Only these nullable arguments get this test;
					' strOrderInstructions, strOrderNo and strOrderNote are bound as given and
					' must not be Nothing.
					scCommand.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					' An empty string is not Nothing, so it is stored as an empty value rather
					' than NULL.
					scCommand.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = strOrderAccountID
				End If
				'
				' OrderReady (Boolean)
				If blnOrderReady Is Nothing OrElse Not blnOrderReady.HasValue Then
					scCommand.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = blnOrderReady
				End If
				'
				' OrderExported (Boolean)
				If blnOrderExported Is Nothing OrElse Not blnOrderExported.HasValue Then
					scCommand.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = blnOrderExported
				End If
				'
				' OrderHookCount (Integer)
				If intOrderHookCount Is Nothing OrElse Not intOrderHookCount.HasValue Then
					scCommand.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = intOrderHookCount
				End If
				'
				' OrderCartonCount (Integer)
				If intOrderCartonCount Is Nothing OrElse Not intOrderCartonCount.HasValue Then
					scCommand.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = intOrderCartonCount
				End If
				'
				' OrderSlip (Boolean)
				If blnOrderSlip Is Nothing OrElse Not blnOrderSlip.HasValue Then
					scCommand.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = blnOrderSlip
				End If
				'
				' OrderLockDateTime (DateTime)
				If dtOrderLockDateTime Is Nothing OrElse Not dtOrderLockDateTime.HasValue Then
					scCommand.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = dtOrderLockDateTime
				End If
				'
				' OrderLocked (Boolean)
				If blnOrderLocked Is Nothing OrElse Not blnOrderLocked.HasValue Then
					scCommand.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = blnOrderLocked
				End If
				'
				' OrderUploaded (Boolean)
				If blnOrderUploaded Is Nothing OrElse Not blnOrderUploaded.HasValue Then
					scCommand.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = blnOrderUploaded
				End If
				'
				' OrderUpdatePackedDate (DateTime)
				If dtOrderUpdatePackedDate Is Nothing OrElse Not dtOrderUpdatePackedDate.HasValue Then
					scCommand.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = dtOrderUpdatePackedDate
				End If
				'
				' OrderItemsOrdered (Decimal)
				If decOrderItemsOrdered Is Nothing OrElse Not decOrderItemsOrdered.HasValue Then
					scCommand.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = decOrderItemsOrdered
				End If
				'
				' OrderItemsPicked (Decimal)
				If decOrderItemsPicked Is Nothing OrElse Not decOrderItemsPicked.HasValue Then
					scCommand.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = decOrderItemsPicked
				End If
				'
				' OrderTotal (Decimal)
				If decOrderTotal Is Nothing OrElse Not decOrderTotal.HasValue Then
					scCommand.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = decOrderTotal
				End If
				'
				' CreditInvoiceNum (String)
				' Test for Nothing and "null" the param value if required.
				If strCreditInvoiceNum Is Nothing Then
					scCommand.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = strCreditInvoiceNum
				End If
				'
				' CreditNote (String)
				' Test for Nothing and "null" the param value if required.
				If strCreditNote Is Nothing Then
					scCommand.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = strCreditNote
				End If
				'
				' CreditReasonID (Integer)
				If intCreditReasonID Is Nothing OrElse Not intCreditReasonID.HasValue Then
					scCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
				End If
				'
				' SalesRepID (Integer)
				If intSalesRepID Is Nothing OrElse Not intSalesRepID.HasValue Then
					scCommand.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = intSalesRepID
				End If
				'
				' FreightCompanyID (Integer)
				If intFreightCompanyID Is Nothing OrElse Not intFreightCompanyID.HasValue Then
					scCommand.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
				End If
				'
				' OrderDiscount (Decimal)
				If decOrderDiscount Is Nothing OrElse Not decOrderDiscount.HasValue Then
					' OrderDiscount is bound as Money in both full-record methods, while the other
					' amounts use Decimal. Money keeps four decimal places, so any change to this
					' type must be made in both places.
					scCommand.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = decOrderDiscount
				End If
				'
				' OrdersLocationID (Integer)
				If intOrdersLocationID Is Nothing OrElse Not intOrdersLocationID.HasValue Then
					scCommand.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = intOrdersLocationID
				End If
				'
				' OrderPrinted (Boolean)
				If blnOrderPrinted Is Nothing OrElse Not blnOrderPrinted.HasValue Then
					scCommand.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = blnOrderPrinted
				End If
				'
				' OrderExportedDate (DateTime)
				If dtOrderExportedDate Is Nothing OrElse Not dtOrderExportedDate.HasValue Then
					scCommand.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = dtOrderExportedDate
				End If
				'
				' OrderSource (String)
				' Test for Nothing and "null" the param value if required.
				If strOrderSource Is Nothing Then
					' OrderSource is the only string bound as NVarChar; the others are VarChar.
					' The row-based Update uses the same type, and the two must change together.
					scCommand.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = strOrderSource
				End If
				'
				' OrderTotalInc (Decimal)
				If decOrderTotalInc Is Nothing OrElse Not decOrderTotalInc.HasValue Then
					scCommand.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = decOrderTotalInc
				End If
				'
				' OrderCreditID (Decimal)
				If decOrderCreditID Is Nothing OrElse Not decOrderCreditID.HasValue Then
					scCommand.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = decOrderCreditID
				End If
				'
				' OrderFreshCarton (Integer)
				If intOrderFreshCarton Is Nothing OrElse Not intOrderFreshCarton.HasValue Then
					scCommand.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = intOrderFreshCarton
				End If
				'
				' OrderFrozenCarton (Integer)
				If intOrderFrozenCarton Is Nothing OrElse Not intOrderFrozenCarton.HasValue Then
					scCommand.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = intOrderFrozenCarton
				End If
				'
				' OrderPalletCount (Integer)
				If intOrderPalletCount Is Nothing OrElse Not intOrderPalletCount.HasValue Then
					scCommand.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = intOrderPalletCount
				End If
				'
				' OrderIsFromStore (Boolean)
				If blnOrderIsFromStore Is Nothing OrElse Not blnOrderIsFromStore.HasValue Then
					scCommand.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = blnOrderIsFromStore
				End If

				' As in the row-based Update, the affected-row count is ignored, so a missing
				' OrderID is not reported. dtOrderedDate and dtOrderCheckoutDate are never nulled.
				' A default Date value falls outside the range SqlDbType.DateTime accepts and
				' fails with an overflow before the statement runs.
				scCommand.ExecuteNonQuery() 'run query scCommand

			End Using

		Catch myEx As Threading.ThreadAbortException

			' Deliberate abortion of current process.
			Throw

		Catch myEx As Exception

			' Wrapping does not roll back stTransaction. After an error the caller decides whether
			' to roll back, and it must not commit a transaction the server has already doomed.
			Throw New ApplicationException( _
			"clsRalbetoDbOrders.Update: Error updating record in table ""Orders"": " & myEx.Message, myEx)

		End Try

	End Sub

#End Region

#End Region

End Class

' Adds rows to the Orders table through SqlClient in two ways. InsertManualKeys copies every
' column, OrderID included, from a clsRalbetoDrOrders row read by field-name constants and runs
' without a transaction. Insert takes each column as its own argument, lets the database generate
' OrderID, runs both of its commands inside the caller's transaction and returns the new key. Both
' bind one typed parameter per column into a fixed INSERT text, use a 15-second timeout and wrap
' any failure except a thread abort in an ApplicationException whose inner exception is the
' original. Neither method opens or closes the connection, so the caller must pass one that is
' already open.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbOrders

	''' <summary>
	''' Performs an insert with manually specified key values.
	''' </summary>
	Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsRalbetoDrOrders)

		' Every error from building or running the command is caught below, so callers only ever
		' see an ApplicationException, except when the thread is aborted.
		Try

			' The column list and the VALUES list must stay in the same order and count, 42
			' entries each with OrderID first, and each @name needs a matching parameter below.
			' Because Insert treats OrderID as the generated identity, SQL Server accepts an
			' explicit OrderID here only while IDENTITY_INSERT is on for Orders in this session,
			' which is a precondition for callers.
			Dim strInsert As String = "INSERT INTO [Orders] (" & _
			 "[OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore]" & _
			 ") VALUES (" & _
			 "@OrderID, @EmployeeID, @OrderedDate, @OrderInstructions, @OrderPackaged, @OrderPickup, @OrderCheckoutDate, @OrderInactive, @OrderNo, @OrderHalfPackaged, @CompanyID, @OrderNote, @OrderDelivery, @OrderAccountID, @OrderReady, @OrderExported, @OrderHookCount, @OrderCartonCount, @OrderSlip, @OrderLockDateTime, @OrderLocked, @OrderUploaded, @OrderUpdatePackedDate, @OrderItemsOrdered, @OrderItemsPicked, @OrderTotal, @CreditInvoiceNum, @CreditNote, @CreditReasonID, @SalesRepID, @FreightCompanyID, @OrderDiscount, @OrdersLocationID, @OrderPrinted, @OrderExportedDate, @OrderSource, @OrderTotalInc, @OrderCreditID, @OrderFreshCarton, @OrderFrozenCarton, @OrderPalletCount, @OrderIsFromStore" & _
			 ")"

			' No transaction is given to this command. If the connection has a pending local
			' SqlTransaction, SqlClient refuses to execute, so this method can only be used on a
			' connection with no open transaction.
			Using scCommand As New SqlCommand(strInsert, scConnection)
				' Fifteen seconds instead of the SqlCommand default of 30, so a blocked insert
				' fails sooner and surfaces as the wrapped exception.
				scCommand.CommandTimeout = 15

				' Values are taken from the row indexer as they are, with no Nothing-to-DBNull
				' conversion as in Insert. A NULL column must therefore come back as DBNull.Value,
				' because a parameter whose Value is Nothing is treated as not supplied and the
				' statement fails.
				scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
				scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
				' DateTime parameters only accept dates from 1753 onward, so a default Date value
				' in the row makes the execute fail with an out-of-range error.
				scCommand.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderedDate)
				' No size is given for VarChar parameters, so SqlClient sizes each one from the
				' length of its value. The server still truncates or rejects the value against the
				' column's own length.
				scCommand.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = drRow(FieldNameOrderInstructions)
				scCommand.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderPackaged)
				scCommand.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = drRow(FieldNameOrderPickup)
				scCommand.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderCheckoutDate)
				scCommand.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = drRow(FieldNameOrderInactive)
				scCommand.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = drRow(FieldNameOrderNo)
				scCommand.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderHalfPackaged)
				scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
				scCommand.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = drRow(FieldNameOrderNote)
				scCommand.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = drRow(FieldNameOrderDelivery)
				scCommand.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = drRow(FieldNameOrderAccountID)
				scCommand.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = drRow(FieldNameOrderReady)
				scCommand.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = drRow(FieldNameOrderExported)
				scCommand.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = drRow(FieldNameOrderHookCount)
				scCommand.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = drRow(FieldNameOrderCartonCount)
				scCommand.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = drRow(FieldNameOrderSlip)
				scCommand.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = drRow(FieldNameOrderLockDateTime)
				scCommand.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = drRow(FieldNameOrderLocked)
				scCommand.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = drRow(FieldNameOrderUploaded)
				scCommand.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderUpdatePackedDate)
				' Decimal parameters have no precision or scale set. SqlClient infers them from
				' the value and the server converts the value to the column type.
				scCommand.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemsOrdered)
				scCommand.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemsPicked)
				scCommand.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotal)
				scCommand.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = drRow(FieldNameCreditInvoiceNum)
				scCommand.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = drRow(FieldNameCreditNote)
				scCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow(FieldNameCreditReasonID)
				scCommand.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = drRow(FieldNameSalesRepID)
				scCommand.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow(FieldNameFreightCompanyID)
				' OrderDiscount is bound as Money while the other amount columns use Decimal, so
				' its value must convert to a Decimal within the Money range. Insert uses the same
				' type, and the two should be kept in step.
				scCommand.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = drRow(FieldNameOrderDiscount)
				scCommand.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = drRow(FieldNameOrdersLocationID)
				scCommand.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = drRow(FieldNameOrderPrinted)
				scCommand.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderExportedDate)
				' OrderSource is the only NVarChar parameter. Text in the VarChar parameters is
				' converted to the server's code page, whereas Unicode text survives only in this
				' column.
				scCommand.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = drRow(FieldNameOrderSource)
				scCommand.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotalInc)
				' OrderCreditID is bound as Decimal, not Int, here and in Insert alike.
				scCommand.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = drRow(FieldNameOrderCreditID)
				scCommand.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFreshCarton)
                scCommand.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFrozenCarton)
                scCommand.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = drRow(FieldNameOrderPalletCount)
                scCommand.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = drRow(FieldNameOrderIsFromStore)

				' The affected-row count is discarded. Because the key came from the row, nothing
				' is read back afterwards, unlike in Insert.
				scCommand.ExecuteNonQuery()
			End Using

		Catch odException As ThreadAbortException
			' Rethrowing the abort unchanged keeps the general handler below from wrapping it. The
			' runtime would re-raise it at the end of any catch block anyway.
			Throw

		Catch odException As Exception
			' The inner exception keeps the original SqlException and its details. The message
			' prefix is the same text Insert uses, so the message alone does not show which method
			' failed.
			Throw New ApplicationException("clsRalbetoDbOrders.Insert: Error inserting record to table ""Orders"": " & odException.Message, odException)

		End Try

	End Sub

	''' <summary>
	''' Insert command.
	''' </summary>
	''' <returns>The auto-generated primary key value.</returns>
	Friend Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction,
	 intEmployeeID As Integer, dtOrderedDate As Date, strOrderInstructions As String, blnOrderPackaged As Boolean, blnOrderPickup As Boolean, dtOrderCheckoutDate As Date,
	 blnOrderInactive As Boolean, strOrderNo As String, blnOrderHalfPackaged As Boolean, intCompanyID As Integer?, strOrderNote As String, blnOrderDelivery As Boolean,
	 strOrderAccountID As String, blnOrderReady As Boolean?, blnOrderExported As Boolean?, intOrderHookCount As Integer?, intOrderCartonCount As Integer?, blnOrderSlip As Boolean?,
	 dtOrderLockDateTime As Date?, blnOrderLocked As Boolean?, blnOrderUploaded As Boolean?, dtOrderUpdatePackedDate As Date?, decOrderItemsOrdered As Decimal?, decOrderItemsPicked As Decimal?,
	 decOrderTotal As Decimal?, strCreditInvoiceNum As String, strCreditNote As String, intCreditReasonID As Integer?, intSalesRepID As Integer?, intFreightCompanyID As Integer?, decOrderDiscount As Decimal?,
	 intOrdersLocationID As Integer?, blnOrderPrinted As Boolean?, dtOrderExportedDate As Date?, strOrderSource As String, decOrderTotalInc As Decimal?, decOrderCreditID As Decimal?, intOrderFreshCarton As Integer?, intOrderFrozenCarton As Integer?,
    intOrderPalletCount As Integer?, blnOrderIsFromStore As Boolean?) As Integer

		' This one handler covers both the INSERT and the identity query, so a failure in either
		' surfaces the same way.
		Try

			' OrderID is left out so the database assigns it. That leaves 41 columns, which must
			' match the VALUES list and the parameters in order and name.
			Dim strInsert As String = "INSERT INTO [Orders] (" & _
			 "[EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore]" & _
			 ") VALUES (" & _
			 "@EmployeeID, @OrderedDate, @OrderInstructions, @OrderPackaged, @OrderPickup, @OrderCheckoutDate, @OrderInactive, @OrderNo, @OrderHalfPackaged, @CompanyID, @OrderNote, @OrderDelivery, @OrderAccountID, @OrderReady, @OrderExported, @OrderHookCount, @OrderCartonCount, @OrderSlip, @OrderLockDateTime, @OrderLocked, @OrderUploaded, @OrderUpdatePackedDate, @OrderItemsOrdered, @OrderItemsPicked, @OrderTotal, @CreditInvoiceNum, @CreditNote, @CreditReasonID, @SalesRepID, @FreightCompanyID, @OrderDiscount, @OrdersLocationID, @OrderPrinted, @OrderExportedDate, @OrderSource, @OrderTotalInc, @OrderCreditID, @OrderFreshCarton, @OrderFrozenCarton, @OrderPalletCount, @OrderIsFromStore" & _
			 ")"

			' Passing stTransaction enlists the insert in the caller's transaction, which
			' SqlClient requires when the connection has one pending. Committing or rolling back
			' is left to the caller, so a rollback also removes this row.
			Using scCommand As New SqlCommand(strInsert, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				' The first nine arguments are not nullable and are bound directly. The three
				' String arguments among them, strOrderInstructions, strOrderNo and strOrderNote,
				' must not be Nothing, or the parameter counts as unsupplied and the insert fails.
				scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
				' dtOrderedDate and dtOrderCheckoutDate have no NULL path. Passing an unset Date
				' (year 1) is outside the SQL datetime range, so the execute fails.
				scCommand.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = dtOrderedDate
				scCommand.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = strOrderInstructions
				scCommand.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = blnOrderPackaged
				scCommand.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = blnOrderPickup
				scCommand.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = dtOrderCheckoutDate
				scCommand.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = blnOrderInactive
				scCommand.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = strOrderNo
				scCommand.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = blnOrderHalfPackaged
				' Each nullable argument follows this pattern: Nothing becomes DBNull.Value and is
				' stored as NULL, otherwise the boxed underlying value is sent. For example,
				' intCompanyID = Nothing stores NULL and intCompanyID = 7 stores 7.
				If (intCompanyID Is Nothing) Then
					scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
				End If
				scCommand.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = strOrderNote
				scCommand.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = blnOrderDelivery
				' For reference types the check only catches Nothing. Any other string, whatever
				' its length, is stored as given.
				If (strOrderAccountID Is Nothing) Then
					scCommand.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = strOrderAccountID
				End If
				If (blnOrderReady Is Nothing) Then
					scCommand.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = blnOrderReady
				End If
				If (blnOrderExported Is Nothing) Then
					scCommand.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = blnOrderExported
				End If
				If (intOrderHookCount Is Nothing) Then
					scCommand.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = intOrderHookCount
				End If
				If (intOrderCartonCount Is Nothing) Then
					scCommand.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = intOrderCartonCount
				End If
				If (blnOrderSlip Is Nothing) Then
					scCommand.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = blnOrderSlip
				End If
				' A supplied dtOrderLockDateTime must still fall within the SQL datetime range.
				' Only Nothing takes the NULL path.
				If (dtOrderLockDateTime Is Nothing) Then
					scCommand.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = dtOrderLockDateTime
				End If
				If (blnOrderLocked Is Nothing) Then
					scCommand.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = blnOrderLocked
				End If
				If (blnOrderUploaded Is Nothing) Then
					scCommand.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = blnOrderUploaded
				End If
				If (dtOrderUpdatePackedDate Is Nothing) Then
					scCommand.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = dtOrderUpdatePackedDate
				End If
				If (decOrderItemsOrdered Is Nothing) Then
					scCommand.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = decOrderItemsOrdered
				End If
				If (decOrderItemsPicked Is Nothing) Then
					scCommand.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = decOrderItemsPicked
				End If
				If (decOrderTotal Is Nothing) Then
					scCommand.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = decOrderTotal
				End If
				If (strCreditInvoiceNum Is Nothing) Then
					scCommand.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = strCreditInvoiceNum
				End If
				If (strCreditNote Is Nothing) Then
					scCommand.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = strCreditNote
				End If
				If (intCreditReasonID Is Nothing) Then
					scCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
				End If
				If (intSalesRepID Is Nothing) Then
					scCommand.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = intSalesRepID
				End If
				If (intFreightCompanyID Is Nothing) Then
					scCommand.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
				End If
				' The Money type matches InsertManualKeys. A supplied decimal outside the Money
				' range fails at execute.
				If (decOrderDiscount Is Nothing) Then
					scCommand.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = decOrderDiscount
				End If
				If (intOrdersLocationID Is Nothing) Then
					scCommand.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = intOrdersLocationID
				End If
				If (blnOrderPrinted Is Nothing) Then
					scCommand.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = blnOrderPrinted
				End If
				If (dtOrderExportedDate Is Nothing) Then
					scCommand.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = dtOrderExportedDate
				End If
				' NVarChar here matches InsertManualKeys, so OrderSource keeps Unicode text on
				' both insert paths.
				If (strOrderSource Is Nothing) Then
					scCommand.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = strOrderSource
				End If
				If (decOrderTotalInc Is Nothing) Then
					scCommand.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = decOrderTotalInc
				End If
				' decOrderCreditID is a Decimal? and is sent as Decimal, in line with the Decimal
				' binding in InsertManualKeys.
				If (decOrderCreditID Is Nothing) Then
					scCommand.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = decOrderCreditID
				End If
				If (intOrderFreshCarton Is Nothing) Then
					scCommand.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = intOrderFreshCarton
				End If
				If (intOrderFrozenCarton Is Nothing) Then
					scCommand.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = intOrderFrozenCarton
				End If
                ' OrderPalletCount and OrderIsFromStore follow the same NULL mapping. Adding a
                ' column means changing the signature, both lists in the SQL and this block
                ' together.
                If (intOrderPalletCount Is Nothing) Then
                    scCommand.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = intOrderPalletCount
                End If
                If (blnOrderIsFromStore Is Nothing) Then
                    scCommand.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = blnOrderIsFromStore
                End If

				' The insert has to finish before the identity query below. Both commands share
				' one connection and transaction, so the identity they read belongs to this
				' session.
				scCommand.ExecuteNonQuery()
			End Using

			' Retrieve the auto-generated OrderID value.
			Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				' @@Identity returns the last identity value made anywhere in the session,
				' including by triggers. If an insert trigger on Orders writes to another table
				' with an identity, that value is returned instead of the new OrderID.
				scIdCommand.CommandTimeout = 15
				' ExecuteScalar returns the identity as a Decimal, and CInt converts it. If no
				' identity was generated, the result is DBNull and CInt throws, which the handler
				' below wraps like any other error. A value above Int32.MaxValue also fails here.
				Return CInt(scIdCommand.ExecuteScalar)
			End Using

		Catch odException As ThreadAbortException
			' As in InsertManualKeys, a thread abort passes through unwrapped.
			Throw

		Catch odException As Exception
			' A rollback after this exception is the caller's job. This method only reports the
			' failure and leaves stTransaction as it is.
			Throw New ApplicationException("clsRalbetoDbOrders.Insert: Error inserting record to table ""Orders"": " & odException.Message, odException)

		End Try

	End Function

End Class

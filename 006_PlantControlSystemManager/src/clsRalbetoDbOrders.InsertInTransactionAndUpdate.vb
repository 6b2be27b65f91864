' Writes rows of the Orders table in two ways. InsertManualKeys copies each listed column, OrderID
' included, from a clsRalbetoDrOrders row into a parameterised INSERT that runs on the caller's
' open connection and inside the caller's transaction, so it commits or rolls back with the rest
' of that transaction. Update takes each column as a separate argument, turns Nothing into a
' database NULL for the nullable ones, and rewrites the row with the matching OrderID on a
' connection it opens and closes itself. Both methods use a 15 second command timeout. Both wrap
' any failure other than a thread abort in an ApplicationException that keeps the original as its
' inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region "Table Structure"
    ' Field Name Constants
#End Region

#Region "Data Methods"

    ''' <summary>
    ''' Insert record in table.
    ''' </summary>
    ''' <exception cref="Exception">record could not be added to the data table.</exception>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrOrders)

        ' The Try covers both building and running the command, so any SqlException from
        ' ExecuteNonQuery, such as a constraint violation or a timeout, is reported through the
        ' catch blocks below.
        Try
            ' The column list and the VALUES list must keep the same order and length, because SQL
            ' Server pairs them by position. Each @name placeholder also needs a matching
            ' Parameters.Add below, or the statement fails for a missing parameter. OrderID is
            ' read from the row like any other column, so the row must already hold the key it is
            ' to be stored under.
            Dim strSql As String = "INSERT INTO [Orders] ([OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged]," _
             & " [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery]," _
             & " [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked]," _
             & " [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote]," _
             & " [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource]," _
             & " [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore])" _
             & " VALUES (@OrderID, @EmployeeID, @OrderedDate, @OrderInstructions, @OrderPackaged, @OrderPickup, @OrderCheckoutDate, @OrderInactive," _
             & " @OrderNo, @OrderHalfPackaged, @CompanyID, @OrderNote, @OrderDelivery, @OrderAccountID, @OrderReady, @OrderExported, @OrderHookCount," _
             & " @OrderCartonCount, @OrderSlip, @OrderLockDateTime, @OrderLocked, @OrderUploaded, @OrderUpdatePackedDate, @OrderItemsOrdered, @OrderItemsPicked," _
             & " @OrderTotal, @CreditInvoiceNum, @CreditNote, @CreditReasonID, @SalesRepID, @FreightCompanyID, @OrderDiscount, @OrdersLocationID," _
             & " @OrderPrinted, @OrderExportedDate, @OrderSource, @OrderTotalInc, @OrderCreditID, @OrderFreshCarton, @OrderFrozenCarton, @OrderPalletCount," _
             & " @OrderIsFromStore)"

            ' Passing stTransaction ties the command to the caller's transaction, and SqlClient
            ' will not run a command on a connection with a pending local transaction unless the
            ' command carries that transaction. This method never opens, closes, commits or rolls
            ' back. The caller must supply an open connection and decide the transaction's
            ' outcome, including after an exception from here.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' CommandTimeout is in seconds. A statement still running after 15 seconds is
                ' cancelled, and the resulting SqlException is wrapped by the catch below.
                cmdToExecute.CommandTimeout = 15
                ' Each value is read from drRow by a field-name constant of this class and passed
                ' through unchanged, without the Nothing-to-DBNull mapping that Update applies.
                ' SqlClient binds named parameters by name, so these Add calls need not follow the
                ' column order, but each name must match its placeholder exactly.
                cmdToExecute.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                cmdToExecute.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderedDate)
                cmdToExecute.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = drRow(FieldNameOrderInstructions)
                cmdToExecute.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderPackaged)
                cmdToExecute.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = drRow(FieldNameOrderPickup)
                cmdToExecute.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderCheckoutDate)
                cmdToExecute.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = drRow(FieldNameOrderInactive)
                cmdToExecute.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = drRow(FieldNameOrderNo)
                cmdToExecute.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderHalfPackaged)
                cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
                cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = drRow(FieldNameOrderNote)
                cmdToExecute.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = drRow(FieldNameOrderDelivery)
                cmdToExecute.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = drRow(FieldNameOrderAccountID)
                cmdToExecute.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = drRow(FieldNameOrderReady)
                cmdToExecute.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = drRow(FieldNameOrderExported)
                cmdToExecute.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = drRow(FieldNameOrderHookCount)
                cmdToExecute.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = drRow(FieldNameOrderCartonCount)
                cmdToExecute.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = drRow(FieldNameOrderSlip)
                cmdToExecute.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = drRow(FieldNameOrderLockDateTime)
                cmdToExecute.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = drRow(FieldNameOrderLocked)
                cmdToExecute.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = drRow(FieldNameOrderUploaded)
                cmdToExecute.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderUpdatePackedDate)
                cmdToExecute.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemsOrdered)
                cmdToExecute.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemsPicked)
                cmdToExecute.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotal)
                cmdToExecute.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = drRow(FieldNameCreditInvoiceNum)
                cmdToExecute.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = drRow(FieldNameCreditNote)
                cmdToExecute.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow(FieldNameCreditReasonID)
                cmdToExecute.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = drRow(FieldNameSalesRepID)
                cmdToExecute.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow(FieldNameFreightCompanyID)
                ' OrderDiscount alone goes out as SqlDbType.Money, while the other amounts use
                ' Decimal. Money holds at most four decimal places, so the discount is limited to
                ' that precision.
                cmdToExecute.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = drRow(FieldNameOrderDiscount)
                cmdToExecute.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = drRow(FieldNameOrdersLocationID)
                cmdToExecute.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = drRow(FieldNameOrderPrinted)
                cmdToExecute.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderExportedDate)
                ' OrderSource is the only NVarChar parameter, so its text keeps any Unicode
                ' characters. The VarChar parameters carry only characters that the column's code
                ' page can hold.
                cmdToExecute.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = drRow(FieldNameOrderSource)
                cmdToExecute.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotalInc)
                cmdToExecute.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = drRow(FieldNameOrderCreditID)
                cmdToExecute.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFreshCarton)
                cmdToExecute.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFrozenCarton)
                cmdToExecute.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = drRow(FieldNameOrderPalletCount)
                cmdToExecute.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = drRow(FieldNameOrderIsFromStore)
                ' The affected-row count returned here is ignored, so success means only that no
                ' error was raised.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' A thread abort is rethrown untouched, so the general handler below does not wrap it
            ' in an ApplicationException. Throw with no argument keeps the original stack trace.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException. Its message is a
            ' class-and-operation prefix followed by the original message, and its InnerException
            ' holds the original exception, so callers can still inspect the underlying
            ' SqlException.
            Throw New ApplicationException("clsRalbetoDbOrders.Insert: Error inserting record to table ""Orders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update record in table.
    ''' </summary>
    ''' <exception cref="Exception">record could not be updated.</exception>
    Friend Shared Sub Update(ByVal intOrderID As Integer, ByVal intEmployeeID As Integer, ByVal dtOrderedDate As Date, ByVal strOrderInstructions As String, ByVal blnOrderPackaged As Boolean, ByVal blnOrderPickup As Boolean, ByVal dtOrderCheckoutDate As Date, ByVal blnOrderInactive As Boolean, ByVal strOrderNo As String, ByVal blnOrderHalfPackaged As Boolean, ByVal intCompanyID As System.Nullable(Of Integer), ByVal strOrderNote As String, ByVal blnOrderDelivery As Boolean, ByVal strOrderAccountID As String, ByVal blnOrderReady As System.Nullable(Of Boolean), ByVal blnOrderExported As System.Nullable(Of Boolean), ByVal intOrderHookCount As System.Nullable(Of Integer), ByVal intOrderCartonCount As System.Nullable(Of Integer), ByVal blnOrderSlip As System.Nullable(Of Boolean), ByVal dtOrderLockDateTime As System.Nullable(Of Date), ByVal blnOrderLocked As System.Nullable(Of Boolean), ByVal blnOrderUploaded As System.Nullable(Of Boolean), ByVal dtOrderUpdatePackedDate As System.Nullable(Of Date), ByVal decOrderItemsOrdered As System.Nullable(Of Decimal), ByVal decOrderItemsPicked As System.Nullable(Of Decimal), ByVal decOrderTotal As System.Nullable(Of Decimal), ByVal strCreditInvoiceNum As String, ByVal strCreditNote As String, ByVal intCreditReasonID As System.Nullable(Of Integer), ByVal intSalesRepID As System.Nullable(Of Integer), ByVal intFreightCompanyID As System.Nullable(Of Integer), ByVal decOrderDiscount As System.Nullable(Of Decimal), ByVal intOrdersLocationID As System.Nullable(Of Integer), ByVal blnOrderPrinted As System.Nullable(Of Boolean), ByVal dtOrderExportedDate As System.Nullable(Of Date), ByVal strOrderSource As String, ByVal decOrderTotalInc As System.Nullable(Of Decimal), ByVal decOrderCreditID As System.Nullable(Of Decimal), ByVal intOrderFreshCarton As System.Nullable(Of Integer), ByVal intOrderFrozenCarton As System.Nullable(Of Integer), ByVal intOrderPalletCount As System.Nullable(Of Integer), ByVal blnOrderIsFromStore As System.Nullable(Of Boolean))
        ' Last columns of field list must be nullable to avoid database errors

        Try
            ' OrderID appears only in the WHERE clause, so it selects the row and is never
            ' changed. Every other listed column is overwritten, so a caller changing one field
            ' must still pass the current values of all the others, or those values are replaced.
            Dim strSql As String = "UPDATE [Orders] SET" _
            & " [EmployeeID] = @EmployeeID, [OrderedDate] = @OrderedDate, [OrderInstructions] = @OrderInstructions," _
            & " [OrderPackaged] = @OrderPackaged, [OrderPickup] = @OrderPickup, [OrderCheckoutDate] = @OrderCheckoutDate," _
            & " [OrderInactive] = @OrderInactive, [OrderNo] = @OrderNo, [OrderHalfPackaged] = @OrderHalfPackaged, [CompanyID] = @CompanyID," _
            & " [OrderNote] = @OrderNote, [OrderDelivery] = @OrderDelivery, [OrderAccountID] = @OrderAccountID, [OrderReady] = @OrderReady," _
            & " [OrderExported] = @OrderExported, [OrderHookCount] = @OrderHookCount, [OrderCartonCount] = @OrderCartonCount, [OrderSlip] = @OrderSlip," _
            & " [OrderLockDateTime] = @OrderLockDateTime, [OrderLocked] = @OrderLocked, [OrderUploaded] = @OrderUploaded," _
            & " [OrderUpdatePackedDate] = @OrderUpdatePackedDate, [OrderItemsOrdered] = @OrderItemsOrdered, [OrderItemsPicked] = @OrderItemsPicked," _
            & " [OrderTotal] = @OrderTotal, [CreditInvoiceNum] = @CreditInvoiceNum, [CreditNote] = @CreditNote, [CreditReasonID] = @CreditReasonID," _
            & " [SalesRepID] = @SalesRepID, [FreightCompanyID] = @FreightCompanyID, [OrderDiscount] = @OrderDiscount, [OrdersLocationID] = @OrdersLocationID," _
            & " [OrderPrinted] = @OrderPrinted, [OrderExportedDate] = @OrderExportedDate, [OrderSource] = @OrderSource," _
            & " [OrderTotalInc] = @OrderTotalInc, [OrderCreditID] = @OrderCreditID, [OrderFreshCarton] = @OrderFreshCarton," _
            & " [OrderFrozenCarton] = @OrderFrozenCarton, [OrderPalletCount] = @OrderPalletCount, [OrderIsFromStore] = @OrderIsFromStore" _
            & " WHERE [OrderID] = @OrderID"

            ' This method opens its own connection from the global connection string rather than
            ' taking one from the caller. It is therefore not bound to the SqlTransaction that
            ' InsertManualKeys receives.
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection must be open before ExecuteNonQuery. A failure to open, such as
                ' an unreachable server, is wrapped like any other error.
                scConnection.Open()

                ' No transaction is given to this command, which is valid because this connection
                ' never starts one.
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 15
                    ' intOrderID feeds only the WHERE clause.
                    cmdToExecute.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    ' dtOrderedDate and dtOrderCheckoutDate are plain Date values and are always
                    ' sent. An unset Date (Date.MinValue) lies below the smallest value that
                    ' SqlDbType.DateTime accepts, so it makes the update fail.
                    cmdToExecute.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = dtOrderedDate
                    ' The parameters up to @OrderHalfPackaged are assigned straight from their
                    ' arguments with no Nothing test. The DBNull mapping starts at @CompanyID.
                    cmdToExecute.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = strOrderInstructions
                    cmdToExecute.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = blnOrderPackaged
                    cmdToExecute.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = blnOrderPickup
                    cmdToExecute.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = dtOrderCheckoutDate
                    cmdToExecute.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = blnOrderInactive
                    cmdToExecute.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = strOrderNo
                    cmdToExecute.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = blnOrderHalfPackaged
                    ' Each nullable argument from here on follows the same pattern: Nothing
                    ' becomes DBNull.Value so the column is set to NULL, and otherwise the wrapped
                    ' value is sent. For example, intCompanyID = Nothing writes NULL to CompanyID,
                    ' while intCompanyID = 42 boxes the Integer 42 and writes 42.
                    If intCompanyID Is Nothing Then
                        cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                    End If
                    cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = strOrderNote
                    cmdToExecute.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = blnOrderDelivery
                    ' Strings use the same test. An empty string is not Nothing, so it is stored
                    ' as an empty string, while Nothing is stored as NULL; "" and Nothing
                    ' therefore give different column values.
                    If strOrderAccountID Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = strOrderAccountID
                    End If
                    If blnOrderReady Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = blnOrderReady
                    End If
                    If blnOrderExported Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = blnOrderExported
                    End If
                    If intOrderHookCount Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = intOrderHookCount
                    End If
                    If intOrderCartonCount Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = intOrderCartonCount
                    End If
                    If blnOrderSlip Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = blnOrderSlip
                    End If
                    ' Because the nullable dates send NULL when empty, they avoid the DateTime
                    ' range limit that applies to the plain Date arguments above.
                    If dtOrderLockDateTime Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = dtOrderLockDateTime
                    End If
                    If blnOrderLocked Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = blnOrderLocked
                    End If
                    If blnOrderUploaded Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = blnOrderUploaded
                    End If
                    If dtOrderUpdatePackedDate Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = dtOrderUpdatePackedDate
                    End If
                    If decOrderItemsOrdered Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = decOrderItemsOrdered
                    End If
                    If decOrderItemsPicked Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = decOrderItemsPicked
                    End If
                    If decOrderTotal Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = decOrderTotal
                    End If
                    If strCreditInvoiceNum Is Nothing Then
                        cmdToExecute.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = strCreditInvoiceNum
                    End If
                    If strCreditNote Is Nothing Then
                        cmdToExecute.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = strCreditNote
                    End If
                    If intCreditReasonID Is Nothing Then
                        cmdToExecute.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
                    End If
                    If intSalesRepID Is Nothing Then
                        cmdToExecute.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = intSalesRepID
                    End If
                    If intFreightCompanyID Is Nothing Then
                        cmdToExecute.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
                    End If
                    ' OrderDiscount uses Money here, as in the insert, so both paths store the
                    ' discount with the same parameter type.
                    If decOrderDiscount Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = decOrderDiscount
                    End If
                    If intOrdersLocationID Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = intOrdersLocationID
                    End If
                    If blnOrderPrinted Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = blnOrderPrinted
                    End If
                    If dtOrderExportedDate Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = dtOrderExportedDate
                    End If
                    ' OrderSource is NVarChar in both methods and is the only Unicode string
                    ' parameter.
                    If strOrderSource Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = strOrderSource
                    End If
                    If decOrderTotalInc Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = decOrderTotalInc
                    End If
                    ' OrderCreditID is a Decimal rather than an Integer like the other ID
                    ' arguments. This matches the Decimal parameter the insert uses for the same
                    ' column.
                    If decOrderCreditID Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = decOrderCreditID
                    End If
                    If intOrderFreshCarton Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = intOrderFreshCarton
                    End If
                    If intOrderFrozenCarton Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = intOrderFrozenCarton
                    End If
                    If intOrderPalletCount Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = intOrderPalletCount
                    End If
                    If blnOrderIsFromStore Is Nothing Then
                        cmdToExecute.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = blnOrderIsFromStore
                    End If
                    ' The returned row count is not checked. If no row has this OrderID, zero rows
                    ' are updated and the call still completes without an error.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' This closes the connection on the success path. On an exception this line is
                ' skipped, and End Using disposes the connection instead, which also closes it.
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Same thread-abort passthrough as in InsertManualKeys, so the abort is not wrapped.
            Throw
        Catch ex As Exception
            ' Failures are wrapped with an Update prefix and keep the original as InnerException.
            ' This includes failures from Open and from the timeout.
            Throw New ApplicationException("clsRalbetoDbOrders.Update: Error updating record in table ""Orders"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class

' Writes changes to one row of the Orders table in SQL Server through three Update overloads, each
' of which picks the row by OrderID in its WHERE clause. The first copies every non-key column
' from drRow, looking each value up with the class's field-name constants. The second builds its
' SET clause only from the SqlParameter objects the caller passes in. The third takes every column
' as an argument, sends DBNull for nullable arguments that are Nothing, and runs on a connection
' the caller has already opened. The first two open and dispose their own connection from
' Connection.RalbetoConnectionString. All three rethrow a thread abort unchanged and wrap any
' other failure in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrders

    ''' <summary>
    ''' Full update from a row object: every column except OrderID is overwritten with the value
    ''' drRow.Item returns for its field-name constant. The values pass to the parameters with no
    ''' conversion, unlike the third overload, which maps Nothing to DBNull itself. The row count
    ''' from ExecuteNonQuery is discarded, so an OrderID that matches no row completes without error
    ''' and the caller cannot tell that nothing changed.
    ''' </summary>
    Friend Shared Sub Update(drRow As clsRalbetoDrOrders)
        Dim strSQL As String

        Try
            ' The SET text and the Parameters.Add calls below must stay in step. Each @name here
            ' needs a matching parameter, or the server rejects the statement as an undeclared
            ' variable and the catch wraps that error. SqlClient binds parameters by name, so
            ' their order does not have to match this text. The same text appears again in the
            ' third overload. The trailing comments give the matching argument names of that
            ' overload.
            strSQL = "UPDATE [Orders] " &
                "SET " &
                "[EmployeeID] = @EmployeeID, " &   'intEmployeeID
                "[OrderedDate] = @OrderedDate, " &   'dtOrderedDate
                "[OrderInstructions] = @OrderInstructions, " &   'strOrderInstructions
                "[OrderPackaged] = @OrderPackaged, " &   'blnOrderPackaged
                "[OrderPickup] = @OrderPickup, " &   'blnOrderPickup
                "[OrderCheckoutDate] = @OrderCheckoutDate, " &   'dtOrderCheckoutDate
                "[OrderInactive] = @OrderInactive, " &   'blnOrderInactive
                "[OrderNo] = @OrderNo, " &   'strOrderNo
                "[OrderHalfPackaged] = @OrderHalfPackaged, " &   'blnOrderHalfPackaged
                "[CompanyID] = @CompanyID, " &   'intCompanyID
                "[OrderNote] = @OrderNote, " &   'strOrderNote
                "[OrderDelivery] = @OrderDelivery, " &   'blnOrderDelivery
                "[OrderAccountID] = @OrderAccountID, " &   'strOrderAccountID
                "[OrderReady] = @OrderReady, " &   'blnOrderReady
                "[OrderExported] = @OrderExported, " &   'blnOrderExported
                "[OrderHookCount] = @OrderHookCount, " &   'intOrderHookCount
                "[OrderCartonCount] = @OrderCartonCount, " &   'intOrderCartonCount
                "[OrderSlip] = @OrderSlip, " &   'blnOrderSlip
                "[OrderLockDateTime] = @OrderLockDateTime, " &   'dtOrderLockDateTime
                "[OrderLocked] = @OrderLocked, " &   'blnOrderLocked
                "[OrderUploaded] = @OrderUploaded, " &   'blnOrderUploaded
                "[OrderUpdatePackedDate] = @OrderUpdatePackedDate, " &   'dtOrderUpdatePackedDate
                "[OrderItemsOrdered] = @OrderItemsOrdered, " &   'decOrderItemsOrdered
                "[OrderItemsPicked] = @OrderItemsPicked, " &   'decOrderItemsPicked
                "[OrderTotal] = @OrderTotal, " &   'decOrderTotal
                "[CreditInvoiceNum] = @CreditInvoiceNum, " &   'strCreditInvoiceNum
                "[CreditNote] = @CreditNote, " &   'strCreditNote
                "[CreditReasonID] = @CreditReasonID, " &   'intCreditReasonID
                "[SalesRepID] = @SalesRepID, " &   'intSalesRepID
                "[FreightCompanyID] = @FreightCompanyID, " &   'intFreightCompanyID
                "[OrderDiscount] = @OrderDiscount, " &   'decOrderDiscount
                "[OrdersLocationID] = @OrdersLocationID, " &   'intOrdersLocationID
                "[OrderPrinted] = @OrderPrinted, " &   'blnOrderPrinted
                "[OrderExportedDate] = @OrderExportedDate, " &   'dtOrderExportedDate
                "[OrderSource] = @OrderSource, " &   'strOrderSource
                "[OrderTotalInc] = @OrderTotalInc, " &   'decOrderTotalInc
                "[OrderCreditID] = @OrderCreditID, " &   'decOrderCreditID
                "[OrderFreshCarton] = @OrderFreshCarton, " &   'intOrderFreshCarton
                "[OrderFrozenCarton] = @OrderFrozenCarton, " &   'intOrderFrozenCarton
                "[OrderPalletCount] = @OrderPalletCount, " &   'intOrderPalletCount
                "[OrderIsFromStore] = @OrderIsFromStore " &   'blnOrderIsFromStore
                "WHERE [OrderID] = @OrderID"     'intOrderID

            ' Each call opens a fresh connection, and the Using disposes it even when
            ' ExecuteNonQuery throws, so a failed update does not leave a connection open.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' After 15 seconds a blocked or slow update raises a SqlException, which
                    ' reaches the general catch below and is wrapped there.
                    scCommand.CommandTimeout = 15   '= default value

                    ' OrderID is bound only for the WHERE clause and never appears in SET, so this
                    ' method cannot change an order's key.
                    scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderID)
                    scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrders.FieldNameEmployeeID)
                    scCommand.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderedDate)
                    ' VarChar parameters carry non-Unicode text, while OrderSource below is
                    ' NVarChar. No size is set, so SqlClient takes the size from each value's
                    ' length. Keep each declared type matching its column when you edit these
                    ' lines.
                    scCommand.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderInstructions)
                    scCommand.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderPackaged)
                    scCommand.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderPickup)
                    scCommand.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderCheckoutDate)
                    scCommand.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderInactive)
                    scCommand.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderNo)
                    scCommand.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderHalfPackaged)
                    scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrders.FieldNameCompanyID)
                    scCommand.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderNote)
                    scCommand.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderDelivery)
                    scCommand.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderAccountID)
                    scCommand.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderReady)
                    scCommand.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderExported)
                    scCommand.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderHookCount)
                    scCommand.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderCartonCount)
                    scCommand.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderSlip)
                    scCommand.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderLockDateTime)
                    scCommand.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderLocked)
                    scCommand.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderUploaded)
                    scCommand.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderUpdatePackedDate)
                    ' No Precision or Scale is set on the Decimal parameters, so SqlClient derives
                    ' both from each value. The column's own definition then decides how a value
                    ' with more decimal places is stored.
                    scCommand.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderItemsOrdered)
                    scCommand.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderItemsPicked)
                    scCommand.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderTotal)
                    scCommand.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbOrders.FieldNameCreditInvoiceNum)
                    scCommand.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbOrders.FieldNameCreditNote)
                    scCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrders.FieldNameCreditReasonID)
                    scCommand.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrders.FieldNameSalesRepID)
                    scCommand.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrders.FieldNameFreightCompanyID)
                    ' OrderDiscount is the only parameter declared as Money rather than Decimal.
                    ' The third overload does the same, so copying a neighbouring line here would
                    ' change the declared type.
                    scCommand.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderDiscount)
                    scCommand.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrdersLocationID)
                    scCommand.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderPrinted)
                    scCommand.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderExportedDate)
                    scCommand.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderSource)
                    scCommand.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderTotalInc)
                    ' OrderCreditID is bound as Decimal even though its name reads like an ID. The
                    ' third overload takes it as Decimal? too.
                    scCommand.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderCreditID)
                    scCommand.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderFreshCarton)
                    scCommand.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderFrozenCarton)
                    scCommand.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderPalletCount)
                    scCommand.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbOrders.FieldNameOrderIsFromStore)

                    ' Runs as a single UPDATE statement, so the server applies either all of its
                    ' columns or none of them.
                    scCommand.ExecuteNonQuery()

                End Using
                ' The Dispose at End Using would close the connection anyway. This call is reached
                ' only when no exception occurred.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown as it is, not wrapped. The runtime raises a
            ' thread abort again at the end of any catch block, so wrapping it would not stop the
            ' abort. It would only change the exception type the caller sees.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException, including a bad field name in
            ' drRow, a closed or refused connection, a timeout, or a constraint violation. An
            ' example message is: clsRalbetoDbOrders.Update: Error updating record in table
            ' "Orders": followed by the original message. The original exception is kept as
            ' InnerException, so a caller can still inspect a SqlException's Number.
            Throw New ApplicationException("clsRalbetoDbOrders.Update: " & _
                                           "Error updating record in table ""Orders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial update: only the columns named by aspParams are set, and the column name is each
    ''' parameter's name without its leading @. If aspParams is empty, the SET list is empty and the
    ''' server rejects the statement, which surfaces as the wrapped ApplicationException.
    ''' </summary>
    Friend Shared Sub Update(intOrderID As Integer, ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        ' Holds one "[Column] = @Column" piece for each parameter, in the order the caller passed
        ' them.
        Dim lstFields As New List(Of String)

        Try
            'Build list of fields to be updated
            For Each spParam As SqlParameter In aspParams
                ' Runs inside the Try, so this exception is also wrapped by the catch below and
                ' gets the method and table prefix. The check makes sure the right-hand side of
                ' each generated assignment is a SQL variable reference matching a bound
                ' parameter.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' TrimStart removes every leading @, not just one, so @@OrderNote would also map
                ' to [OrderNote]. The bracketed name must match an Orders column exactly, or the
                ' server reports an invalid column name.
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & _
                    "] = " & spParam.ParameterName)
            Next

            ' Example: parameters @OrderLocked and @OrderLockDateTime produce "UPDATE [Orders] SET
            ' [OrderLocked] = @OrderLocked, [OrderLockDateTime] = @OrderLockDateTime WHERE
            ' [OrderID] = @OrderID".
            strSQL = "UPDATE [Orders] " & _
                "SET " & _
                   String.Join(", ", lstFields.ToArray) & " " & _
                "WHERE [OrderID] = @OrderID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15   '= default value

                    ' The key always comes from intOrderID. Any value the caller wants written
                    ' goes through aspParams, whose entries appear only in the SET clause.
                    scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    ' AddRange adds the caller's own SqlParameter objects to this command. A
                    ' SqlParameter can belong to only one parameter collection, so objects already
                    ' used in another command make this call throw. Callers therefore need fresh
                    ' instances for each call.
                    scCommand.Parameters.AddRange(aspParams)

                    ' As in the first overload, the affected-row count is ignored, so a missing
                    ' OrderID completes silently.
                    scCommand.ExecuteNonQuery()

                End Using
                ' Dispose at End Using closes the connection anyway. This call runs only on
                ' success.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.Update: " & _
                                           "Error updating record in table ""Orders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full update on a connection the caller supplies. The connection must already be open,
    ''' because this method never calls Open, and an ExecuteNonQuery on a closed connection throws
    ''' and is wrapped. If the caller has begun a transaction on it, SqlClient refuses to run a
    ''' command whose Transaction property is unset, which this method never sets. The connection is
    ''' neither closed nor disposed here, so the caller can run several updates on it in turn.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, _
                        intOrderID As Integer, _
                        intEmployeeID As Integer, _
                        dtOrderedDate As Date, _
                        strOrderInstructions As String, _
                        blnOrderPackaged As Boolean, _
                        blnOrderPickup As Boolean, _
                        dtOrderCheckoutDate As Date, _
                        blnOrderInactive As Boolean, _
                        strOrderNo As String, _
                        blnOrderHalfPackaged As Boolean, _
                        intCompanyID As Integer?, _
                        strOrderNote As String, _
                        blnOrderDelivery As Boolean, _
                        strOrderAccountID As String, _
                        blnOrderReady As Boolean?, _
                        blnOrderExported As Boolean?, _
                        intOrderHookCount As Integer?, _
                        intOrderCartonCount As Integer?, _
                        blnOrderSlip As Boolean?, _
                        dtOrderLockDateTime As Date?, _
                        blnOrderLocked As Boolean?, _
                        blnOrderUploaded As Boolean?, _
                        dtOrderUpdatePackedDate As Date?, _
                        decOrderItemsOrdered As Decimal?, _
                        decOrderItemsPicked As Decimal?, _
                        decOrderTotal As Decimal?, _
                        strCreditInvoiceNum As String, _
                        strCreditNote As String, _
                        intCreditReasonID As Integer?, _
                        intSalesRepID As Integer?, _
                        intFreightCompanyID As Integer?, _
                        decOrderDiscount As Decimal?, _
                        intOrdersLocationID As Integer?, _
                        blnOrderPrinted As Boolean?, _
                        dtOrderExportedDate As Date?, _
                        strOrderSource As String, _
                        decOrderTotalInc As Decimal?, _
                        decOrderCreditID As Decimal?, _
                        intOrderFreshCarton As Integer?, _
                        intOrderFrozenCarton As Integer?, _
                        intOrderPalletCount As Integer?, _
                        blnOrderIsFromStore As Boolean?)
        Dim strSQL As String

        Try
            ' Same text as the first overload, kept in step with the parameters bound below.
            strSQL = "UPDATE [Orders] " &
                "SET " &
                "[EmployeeID] = @EmployeeID, " &   'intEmployeeID
                "[OrderedDate] = @OrderedDate, " &   'dtOrderedDate
                "[OrderInstructions] = @OrderInstructions, " &   'strOrderInstructions
                "[OrderPackaged] = @OrderPackaged, " &   'blnOrderPackaged
                "[OrderPickup] = @OrderPickup, " &   'blnOrderPickup
                "[OrderCheckoutDate] = @OrderCheckoutDate, " &   'dtOrderCheckoutDate
                "[OrderInactive] = @OrderInactive, " &   'blnOrderInactive
                "[OrderNo] = @OrderNo, " &   'strOrderNo
                "[OrderHalfPackaged] = @OrderHalfPackaged, " &   'blnOrderHalfPackaged
                "[CompanyID] = @CompanyID, " &   'intCompanyID
                "[OrderNote] = @OrderNote, " &   'strOrderNote
                "[OrderDelivery] = @OrderDelivery, " &   'blnOrderDelivery
                "[OrderAccountID] = @OrderAccountID, " &   'strOrderAccountID
                "[OrderReady] = @OrderReady, " &   'blnOrderReady
                "[OrderExported] = @OrderExported, " &   'blnOrderExported
                "[OrderHookCount] = @OrderHookCount, " &   'intOrderHookCount
                "[OrderCartonCount] = @OrderCartonCount, " &   'intOrderCartonCount
                "[OrderSlip] = @OrderSlip, " &   'blnOrderSlip
                "[OrderLockDateTime] = @OrderLockDateTime, " &   'dtOrderLockDateTime
                "[OrderLocked] = @OrderLocked, " &   'blnOrderLocked
                "[OrderUploaded] = @OrderUploaded, " &   'blnOrderUploaded
                "[OrderUpdatePackedDate] = @OrderUpdatePackedDate, " &   'dtOrderUpdatePackedDate
                "[OrderItemsOrdered] = @OrderItemsOrdered, " &   'decOrderItemsOrdered
                "[OrderItemsPicked] = @OrderItemsPicked, " &   'decOrderItemsPicked
                "[OrderTotal] = @OrderTotal, " &   'decOrderTotal
                "[CreditInvoiceNum] = @CreditInvoiceNum, " &   'strCreditInvoiceNum
                "[CreditNote] = @CreditNote, " &   'strCreditNote
                "[CreditReasonID] = @CreditReasonID, " &   'intCreditReasonID
                "[SalesRepID] = @SalesRepID, " &   'intSalesRepID
                "[FreightCompanyID] = @FreightCompanyID, " &   'intFreightCompanyID
                "[OrderDiscount] = @OrderDiscount, " &   'decOrderDiscount
                "[OrdersLocationID] = @OrdersLocationID, " &   'intOrdersLocationID
                "[OrderPrinted] = @OrderPrinted, " &   'blnOrderPrinted
                "[OrderExportedDate] = @OrderExportedDate, " &   'dtOrderExportedDate
                "[OrderSource] = @OrderSource, " &   'strOrderSource
                "[OrderTotalInc] = @OrderTotalInc, " &   'decOrderTotalInc
                "[OrderCreditID] = @OrderCreditID, " &   'decOrderCreditID
                "[OrderFreshCarton] = @OrderFreshCarton, " &   'intOrderFreshCarton
                "[OrderFrozenCarton] = @OrderFrozenCarton, " &   'intOrderFrozenCarton
                "[OrderPalletCount] = @OrderPalletCount, " &   'intOrderPalletCount
                "[OrderIsFromStore] = @OrderIsFromStore " &   'blnOrderIsFromStore
                "WHERE [OrderID] = @OrderID"     'intOrderID

            ' Only the command is disposed here; the connection stays open and belongs to the
            ' caller.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15   '= default value


                ' Binds the same names and types as the first overload. The arguments that are not
                ' nullable always send their value as given.
                scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                scCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                ' A Date that was never set holds 1 January of year 1. That is below the minimum
                ' SqlDbType.DateTime accepts (1753), so executing with such a value throws, and
                ' the throw is wrapped. The same applies to dtOrderCheckoutDate.
                scCommand.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = dtOrderedDate
                ' strOrderInstructions, strOrderNo and strOrderNote get no DBNull mapping.
                ' SqlClient treats a parameter whose Value is Nothing as not supplied, so these
                ' must not be Nothing when the statement runs.
                scCommand.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = strOrderInstructions
                scCommand.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = blnOrderPackaged
                scCommand.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = blnOrderPickup
                scCommand.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = dtOrderCheckoutDate
                scCommand.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = blnOrderInactive
                scCommand.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = strOrderNo
                scCommand.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = blnOrderHalfPackaged
                ' Is Nothing on an Integer? is true when it has no value. Assigning an empty
                ' nullable to Value would box to Nothing, which SqlClient treats as a missing
                ' parameter rather than NULL. DBNull.Value is what writes NULL to the column.
                ' Every nullable argument below follows this pattern.
                If intCompanyID Is Nothing Then
                    scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                End If
                scCommand.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = strOrderNote
                scCommand.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = blnOrderDelivery
                ' Only a Nothing string becomes NULL. An empty string "" is not Nothing, so it is
                ' stored as an empty string.
                If strOrderAccountID Is Nothing Then
                    scCommand.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = strOrderAccountID
                End If
                If blnOrderReady Is Nothing Then
                    scCommand.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = blnOrderReady
                End If
                If blnOrderExported Is Nothing Then
                    scCommand.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = blnOrderExported
                End If
                If intOrderHookCount Is Nothing Then
                    scCommand.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = intOrderHookCount
                End If
                If intOrderCartonCount Is Nothing Then
                    scCommand.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = intOrderCartonCount
                End If
                If blnOrderSlip Is Nothing Then
                    scCommand.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = blnOrderSlip
                End If
                ' When dtOrderLockDateTime has a value, the same 1753 lower limit of
                ' SqlDbType.DateTime applies to it as to the non-nullable dates above.
                If dtOrderLockDateTime Is Nothing Then
                    scCommand.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = dtOrderLockDateTime
                End If
                If blnOrderLocked Is Nothing Then
                    scCommand.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = blnOrderLocked
                End If
                If blnOrderUploaded Is Nothing Then
                    scCommand.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = blnOrderUploaded
                End If
                If dtOrderUpdatePackedDate Is Nothing Then
                    scCommand.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = dtOrderUpdatePackedDate
                End If
                If decOrderItemsOrdered Is Nothing Then
                    scCommand.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = decOrderItemsOrdered
                End If
                If decOrderItemsPicked Is Nothing Then
                    scCommand.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = decOrderItemsPicked
                End If
                If decOrderTotal Is Nothing Then
                    scCommand.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = decOrderTotal
                End If
                If strCreditInvoiceNum Is Nothing Then
                    scCommand.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = strCreditInvoiceNum
                End If
                If strCreditNote Is Nothing Then
                    scCommand.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = strCreditNote
                End If
                If intCreditReasonID Is Nothing Then
                    scCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
                End If
                If intSalesRepID Is Nothing Then
                    scCommand.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = intSalesRepID
                End If
                If intFreightCompanyID Is Nothing Then
                    scCommand.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
                End If
                ' Money is used here, as in the first overload, rather than the Decimal type used
                ' for the other amounts.
                If decOrderDiscount Is Nothing Then
                    scCommand.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = decOrderDiscount
                End If
                If intOrdersLocationID Is Nothing Then
                    scCommand.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = intOrdersLocationID
                End If
                If blnOrderPrinted Is Nothing Then
                    scCommand.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = blnOrderPrinted
                End If
                If dtOrderExportedDate Is Nothing Then
                    scCommand.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = dtOrderExportedDate
                End If
                ' OrderSource stays NVarChar in both overloads, unlike the other text columns,
                ' which are VarChar.
                If strOrderSource Is Nothing Then
                    scCommand.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = strOrderSource
                End If
                If decOrderTotalInc Is Nothing Then
                    scCommand.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = decOrderTotalInc
                End If
                ' Decimal again for OrderCreditID, matching the first overload's parameter type.
                If decOrderCreditID Is Nothing Then
                    scCommand.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = decOrderCreditID
                End If
                If intOrderFreshCarton Is Nothing Then
                    scCommand.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = intOrderFreshCarton
                End If
                If intOrderFrozenCarton Is Nothing Then
                    scCommand.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = intOrderFrozenCarton
                End If
                If intOrderPalletCount Is Nothing Then
                    scCommand.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = intOrderPalletCount
                End If
                If blnOrderIsFromStore Is Nothing Then
                    scCommand.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = blnOrderIsFromStore
                End If

                ' No row count is checked, so an OrderID with no matching row leaves the table
                ' unchanged and raises nothing.
                scCommand.ExecuteNonQuery()


            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, as in the other overloads.
            Throw
        Catch ex As Exception
            ' The message text is the same as in the other two overloads, so it does not say which
            ' overload failed. The call stack and InnerException do.
            Throw New ApplicationException("clsRalbetoDbOrders.Update: " & _
                                           "Error updating record in table ""Orders"": " & ex.Message, ex)
        End Try
    End Sub

End Class

' Writes new rows into the SQL Server Orders table through two shared routines that run on a
' caller-supplied open connection and an optional transaction. Insert takes every column as a
' separate argument, including the OrderID key, and turns Nothing nullable values into DBNull.
' InsertAutoKeys reads every column except OrderID from a typed data row, lets the database
' generate the key, then queries @@Identity and writes that key back into the row. Both build a
' parameterized INSERT and run it with a 15-second timeout, leaving commit, rollback and closing
' of the connection to the caller, and both report failures other than thread aborts as
' ApplicationException wrapping the original error.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region "Inserting"

    ''' <summary>
    ''' Inserts a row into the Orders table. OrderID value must be unique.
    ''' </summary>
    ''' <param name="scConnection">Open SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction, set to Nothing if not required.</param>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal intOrderID As Integer, ByVal intEmployeeID As Integer, ByVal dtOrderedDate As Date, _
            ByVal strOrderInstructions As String, ByVal blnOrderPackaged As Boolean, ByVal blnOrderPickup As Boolean, _
            ByVal dtOrderCheckoutDate As Date, ByVal blnOrderInactive As Boolean, ByVal strOrderNo As String, _
            ByVal blnOrderHalfPackaged As Boolean, ByVal intCompanyID As System.Nullable(Of Integer), ByVal strOrderNote As String, _
            ByVal blnOrderDelivery As Boolean, ByVal strOrderAccountID As String, _
            ByVal blnOrderReady As System.Nullable(Of Boolean), ByVal blnOrderExported As System.Nullable(Of Boolean), _
            ByVal intOrderHookCount As System.Nullable(Of Integer), ByVal intOrderCartonCount As System.Nullable(Of Integer), _
            ByVal blnOrderSlip As System.Nullable(Of Boolean), ByVal dtOrderLockDateTime As System.Nullable(Of Date), _
            ByVal blnOrderLocked As System.Nullable(Of Boolean), ByVal blnOrderUploaded As System.Nullable(Of Boolean), _
            ByVal dtOrderUpdatePackedDate As System.Nullable(Of Date), ByVal decOrderItemsOrdered As System.Nullable(Of Decimal), _
            ByVal decOrderItemsPicked As System.Nullable(Of Decimal), ByVal decOrderTotal As System.Nullable(Of Decimal), _
            ByVal strCreditInvoiceNum As String, ByVal strCreditNote As String, ByVal intCreditReasonID As System.Nullable(Of Integer), _
            ByVal intSalesRepID As System.Nullable(Of Integer), ByVal intFreightCompanyID As System.Nullable(Of Integer), _
            ByVal decOrderDiscount As System.Nullable(Of Decimal), ByVal intOrdersLocationID As System.Nullable(Of Integer), _
            ByVal blnOrderPrinted As System.Nullable(Of Boolean), ByVal dtOrderExportedDate As System.Nullable(Of Date), _
            ByVal strOrderSource As String, ByVal decOrderTotalInc As System.Nullable(Of Decimal), _
            ByVal decOrderCreditID As System.Nullable(Of Decimal), ByVal intOrderFreshCarton As System.Nullable(Of Integer), _
            ByVal intOrderFrozenCarton As System.Nullable(Of Integer), ByVal intOrderPalletCount As System.Nullable(Of Integer), _
            ByVal blnOrderIsFromStore As System.Nullable(Of Boolean))
        ' Builds one parameterized INSERT naming all 42 columns, binds each argument to a typed
        ' parameter and executes it once; nothing is returned and the row is not read back. The
        ' connection must already be open, and when it has a pending transaction that same
        ' transaction must be passed in, because SqlClient refuses to run a command on a
        ' connection whose pending transaction it is not enlisted in.
        Try
            ' Values travel only as @ parameters and are never concatenated into the text, so
            ' quotes or other characters in the string arguments cannot change the statement. Each
            ' placeholder name must match a Parameters.Add name below exactly; SqlClient binds by
            ' name, so the Add order need not follow the column order, but a missing or misspelled
            ' name makes the server report an unsupplied parameter.
            Dim strSql As String = "INSERT INTO [Orders] ([OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], " & _
                        "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
                        "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], " & _
                        "[OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], " & _
                        "[OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], " & _
                        "[OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], " & _
                        "[CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], " & _
                        "[OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore])" & _
                    " VALUES (@OrderID, @EmployeeID, @OrderedDate, @OrderInstructions, @OrderPackaged, @OrderPickup, " & _
                        "@OrderCheckoutDate, @OrderInactive, @OrderNo, @OrderHalfPackaged, @CompanyID, @OrderNote, " & _
                        "@OrderDelivery, @OrderAccountID, @OrderReady, @OrderExported, @OrderHookCount, @OrderCartonCount, @OrderSlip, " & _
                        "@OrderLockDateTime, @OrderLocked, @OrderUploaded, @OrderUpdatePackedDate, " & _
                        "@OrderItemsOrdered, @OrderItemsPicked, @OrderTotal, @CreditInvoiceNum, " & _
                        "@CreditNote, @CreditReasonID, @SalesRepID, @FreightCompanyID, @OrderDiscount, @OrdersLocationID, " & _
                        "@OrderPrinted, @OrderExportedDate, @OrderSource, @OrderTotalInc, @OrderCreditID, @OrderFreshCarton, @OrderFrozenCarton, @OrderPalletCount, @OrderIsFromStore)"
            ' The Using block disposes the command even when execution throws; it does not close
            ' scConnection or end stTransaction, which stay owned by the caller.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Fifteen seconds, half the SqlCommand default of 30; an insert that waits longer,
                ' for example on a lock held by another transaction, fails with a timeout
                ' SqlException, which the catch below wraps.
                cmdToExecute.CommandTimeout = 15

                ' The first ten values are non-nullable in the signature and are bound directly
                ' with no Nothing-to-DBNull mapping; that mapping begins with CompanyID.
                cmdToExecute.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                ' SqlDbType.DateTime only covers years 1753 to 9999, so an unset Date, whose
                ' default is 1 January of year 1, cannot be sent and makes execution throw,
                ' surfacing as the wrapped ApplicationException.
                cmdToExecute.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = dtOrderedDate
                ' VarChar parameters get no explicit Size, so SqlClient sizes each one from its
                ' string; a value longer than the column is normally rejected by the server.
                cmdToExecute.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = strOrderInstructions
                ' Bit parameters send True as 1 and False as 0.
                cmdToExecute.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = blnOrderPackaged
                cmdToExecute.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = blnOrderPickup
                cmdToExecute.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = dtOrderCheckoutDate
                cmdToExecute.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = blnOrderInactive
                cmdToExecute.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = strOrderNo
                cmdToExecute.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = blnOrderHalfPackaged
                ' For a Nullable(Of Integer), Is Nothing is true when it holds no value, and
                ' DBNull.Value is then bound so the column is stored as SQL NULL. Example: passing
                ' Nothing stores NULL, while passing 12 stores 12.
                If intCompanyID Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
                Else
                    ' Assigning the Nullable to Value stores its underlying Integer, so the
                    ' parameter carries a plain Int.
                    cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                End If
                cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = strOrderNote
                cmdToExecute.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = blnOrderDelivery
                ' A string argument gets the same test: a Nothing reference is turned into DBNull
                ' so the column becomes NULL.
                If strOrderAccountID Is Nothing Then
                    cmdToExecute.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = strOrderAccountID
                End If
                ' Nullable(Of Boolean) follows the same pattern: no value gives NULL, otherwise 1
                ' or 0.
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
                ' Counts are stored exactly as given; no range or sign check is made here, so a
                ' negative count reaches the database unchanged.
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
                ' A nullable date is only subject to the DateTime range limit when it has a value;
                ' Nothing becomes NULL and is never range-checked.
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
                ' Decimal parameters are added without Precision or Scale, so SqlClient takes them
                ' from each value it is given.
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
                ' The totals are not derived from each other or from the item counts here; each is
                ' written as passed.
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
                ' OrderDiscount alone among the decimal arguments is bound as Money rather than
                ' Decimal, which limits it to the money range and four decimal places.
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
                ' OrderSource is the one text column bound as NVarChar, so its string is sent as
                ' Unicode; the other text parameters use VarChar.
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
                ' Last parameter; with it each of the 42 placeholders in strSql has a matching
                ' parameter.
                If blnOrderIsFromStore Is Nothing Then
                    cmdToExecute.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = blnOrderIsFromStore
                End If

                ' The affected-row count from ExecuteNonQuery is discarded, so success is
                ' signalled only by the absence of an exception. Inside a caller transaction the
                ' row stays uncommitted until the caller commits.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch threadAbortException As ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so the general handler below does not
            ' wrap it; Throw with no argument also keeps its original stack trace.
            Throw
        Catch ex As Exception
            ' Every other failure, including SqlException for timeouts and constraint violations,
            ' is wrapped with the method name, and the original is kept as InnerException.
            ' Example: if the table rejects a duplicate OrderID, the message starts with this
            ' prefix and ends with the server's own text.
            Throw New ApplicationException("clsRalbetoDbOrders.Insert: Error inserting record to table ""Orders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a row into the Orders table with an automatically generated key. OrderID value passed in the drRow parameter will be fully ignored.
    ''' </summary>
    ''' <param name="scConnection">Open SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction, set to Nothing if not required.</param>
    ''' <param name="drRow">DataRow to insert</param>
    ''' <remarks>After the execution of this routine drRow(FieldNameOrderID) will contain the auto generated key.</remarks>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDbOrders.clsRalbetoDrOrders)
        ' Runs two commands in sequence on the same connection and transaction: an INSERT of 41
        ' columns taking its values from drRow, then SELECT @@Identity to fetch the generated
        ' OrderID and store it in drRow. If the insert throws, the identity query never runs and
        ' drRow keeps its previous OrderID. Both commands sit in one Try, so a failure of either
        ' is reported with the same inserting message.
        Try
            ' Same column list as Insert minus OrderID, leaving the key for the database to
            ' generate; the placeholders must again match the Add names below.
            Dim strSql As String = "INSERT INTO [Orders] ([EmployeeID], [OrderedDate], [OrderInstructions], " & _
                        "[OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], " & _
                        "[OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], " & _
                        "[OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], " & _
                        "[OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], " & _
                        "[OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], " & _
                        "[CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], " & _
                        "[OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore])" & _
                    " VALUES (@EmployeeID, @OrderedDate, @OrderInstructions, @OrderPackaged, @OrderPickup, " & _
                        "@OrderCheckoutDate, @OrderInactive, @OrderNo, @OrderHalfPackaged, @CompanyID, @OrderNote, " & _
                        "@OrderDelivery, @OrderAccountID, @OrderReady, @OrderExported, @OrderHookCount, @OrderCartonCount, @OrderSlip, " & _
                        "@OrderLockDateTime, @OrderLocked, @OrderUploaded, @OrderUpdatePackedDate, " & _
                        "@OrderItemsOrdered, @OrderItemsPicked, @OrderTotal, @CreditInvoiceNum, " & _
                        "@CreditNote, @CreditReasonID, @SalesRepID, @FreightCompanyID, @OrderDiscount, @OrdersLocationID, " & _
                        "@OrderPrinted, @OrderExportedDate, @OrderSource, @OrderTotalInc, @OrderCreditID, @OrderFreshCarton, @OrderFrozenCarton, @OrderPalletCount, @OrderIsFromStore)"
            ' The command is disposed before the identity query is built; the identity value
            ' survives because it belongs to the connection's session, not to the command.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Same timeout as Insert; it covers this INSERT only, and the identity query sets
                ' its own.
                cmdToExecute.CommandTimeout = 15

                ' DataRow.Item returns Object, and a null column in a DataRow already holds
                ' DBNull.Value, so each value is bound straight across with no Nothing checks. The
                ' column names come from the FieldName members, and each parameter type matches
                ' the one used in Insert.
                cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                cmdToExecute.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameOrderedDate)
                cmdToExecute.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderInstructions)
                cmdToExecute.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderPackaged)
                cmdToExecute.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderPickup)
                cmdToExecute.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameOrderCheckoutDate)
                cmdToExecute.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderInactive)
                cmdToExecute.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderNo)
                cmdToExecute.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderHalfPackaged)
                ' Here the runtime types come from drRow's columns; a value the parameter type
                ' cannot convert fails at ExecuteNonQuery and is wrapped below.
                cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
                cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderNote)
                cmdToExecute.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderDelivery)
                cmdToExecute.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderAccountID)
                cmdToExecute.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderReady)
                cmdToExecute.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderExported)
                cmdToExecute.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = drRow.Item(FieldNameOrderHookCount)
                cmdToExecute.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = drRow.Item(FieldNameOrderCartonCount)
                cmdToExecute.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderSlip)
                ' The DateTime range limit applies here too, while a DBNull date passes as NULL.
                cmdToExecute.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNameOrderLockDateTime)
                cmdToExecute.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderLocked)
                cmdToExecute.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderUploaded)
                cmdToExecute.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameOrderUpdatePackedDate)
                cmdToExecute.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = drRow.Item(FieldNameOrderItemsOrdered)
                cmdToExecute.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = drRow.Item(FieldNameOrderItemsPicked)
                cmdToExecute.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = drRow.Item(FieldNameOrderTotal)
                cmdToExecute.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = drRow.Item(FieldNameCreditInvoiceNum)
                cmdToExecute.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = drRow.Item(FieldNameCreditNote)
                cmdToExecute.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow.Item(FieldNameCreditReasonID)
                cmdToExecute.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = drRow.Item(FieldNameSalesRepID)
                cmdToExecute.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameFreightCompanyID)
                cmdToExecute.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = drRow.Item(FieldNameOrderDiscount)
                cmdToExecute.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = drRow.Item(FieldNameOrdersLocationID)
                cmdToExecute.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderPrinted)
                cmdToExecute.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameOrderExportedDate)
                cmdToExecute.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOrderSource)
                cmdToExecute.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = drRow.Item(FieldNameOrderTotalInc)
                cmdToExecute.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = drRow.Item(FieldNameOrderCreditID)
                cmdToExecute.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = drRow.Item(FieldNameOrderFreshCarton)
                cmdToExecute.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = drRow.Item(FieldNameOrderFrozenCarton)
                cmdToExecute.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = drRow.Item(FieldNameOrderPalletCount)
                ' Last of 41 parameters, one for each placeholder in strSql.
                cmdToExecute.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderIsFromStore)

                ' This must finish before @@Identity is read, since the identity it generates is
                ' what the next command returns.
                cmdToExecute.ExecuteNonQuery()
            End Using

            ' @@Identity returns the last identity value produced in this connection's session in
            ' any scope, so it must run on the same scConnection. It also needs stTransaction,
            ' because the command has to be enlisted in the connection's pending transaction. An
            ' identity generated by a trigger fired by this insert would be the one returned.
            Using cmdSqlIdentity As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdSqlIdentity.CommandTimeout = 15
                ' ExecuteScalar returns the single value as Object; SQL Server types @@Identity as
                ' numeric, so it arrives as Decimal. It overwrites whatever OrderID the caller had
                ' in drRow. Example: if the new row received key 1057,
                ' drRow.Item(FieldNameOrderID) holds 1057 afterwards. If the session produced no
                ' identity value, the query yields NULL and DBNull.Value is written.
                drRow.Item(FieldNameOrderID) = cmdSqlIdentity.ExecuteScalar
            End Using
        Catch threadAbortException As ThreadAbortException
            ' As in Insert, thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps failures from either command, including errors raised while reading drRow,
            ' under the InsertAutoKeys name, with the original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrders.InsertAutoKeys: Error inserting record to table ""Orders"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class

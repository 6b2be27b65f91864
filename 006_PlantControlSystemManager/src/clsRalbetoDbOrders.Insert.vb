' Writes new rows to the SQL Server table Orders through two shared routines that keep no state
' between calls and open their own connection each time. One takes every column as a separate
' argument, including the key, and forces that key into the identity column. The other takes a row
' object, leaves the key to the database, and then reads the generated key back into the same row.
' Both build a single parameterised INSERT whose @ names must match the placeholders in the
' statement text, run it with a 15 second timeout, and wrap any failure other than a thread abort
' in an ApplicationException naming the routine.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region "Fields, Constructor and Destructor"

#End Region

    ''' <summary>
    ''' Inserts a row into the table "Orders".
    ''' </summary>

    Friend Shared Sub Insert(ByVal intOrderID As Integer, ByVal intEmployeeID As Integer, ByVal dtOrderedDate As DateTime, ByVal strOrderInstructions As String, ByVal blnOrderPackaged As Boolean, ByVal blnOrderPickup As Boolean, ByVal dtOrderCheckoutDate As DateTime, ByVal blnOrderInactive As Boolean, ByVal strOrderNo As String, ByVal blnOrderHalfPackaged As Boolean, ByVal intCompanyID As Integer?, ByVal strOrderNote As String, ByVal blnOrderDelivery As Boolean, ByVal strOrderAccountID As String, ByVal blnOrderReady As Boolean?, ByVal blnOrderExported As Boolean?, ByVal intOrderHookCount As Integer?, ByVal intOrderCartonCount As Integer?, ByVal blnOrderSlip As Boolean?, ByVal dtOrderLockDateTime As DateTime?, ByVal blnOrderLocked As Boolean?, ByVal blnOrderUploaded As Boolean?, ByVal dtOrderUpdatePackedDate As DateTime?, ByVal decOrderItemsOrdered As Decimal?, ByVal decOrderItemsPicked As Decimal?, ByVal decOrderTotal As Decimal?, ByVal strCreditInvoiceNum As String, ByVal strCreditNote As String, ByVal intCreditReasonID As Integer?, ByVal intSalesRepID As Integer?, ByVal intFreightCompanyID As Integer?, ByVal decOrderDiscount As Decimal?, ByVal intOrdersLocationID As Integer?, ByVal blnOrderPrinted As Boolean?, ByVal dtOrderExportedDate As DateTime?, ByVal strOrderSource As String, ByVal decOrderTotalInc As Decimal?, ByVal decOrderCreditID As Decimal?, ByVal intOrderFreshCarton As Integer?, ByVal intOrderFrozenCarton As Integer?, ByVal intOrderPalletCount As Integer?, ByVal blnOrderIsFromStore As Boolean?)
        ' Insert keeps the caller's OrderID instead of letting the database number the row.
        ' Non-nullable arguments are bound directly. Nullable value types and several of the
        ' strings are mapped to DBNull when empty, so the database receives SQL NULL rather than a
        ' default such as 0 or False.
        Try
            ' The three statements run as one batch on one command, so IDENTITY_INSERT is switched
            ' on, used and switched off inside the same session. Without ON, SQL Server rejects an
            ' explicit value for an identity column. It also allows only one table per session to
            ' have the setting on, hence the matching OFF at the end. The column list and VALUES
            ' list pair positionally, so adding a column means editing both lists in step.
            Const strSql As String = "SET IDENTITY_INSERT [Orders] ON; INSERT INTO [Orders] ([OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore]) VALUES (@OrderID, @EmployeeID, @OrderedDate, @OrderInstructions, @OrderPackaged, @OrderPickup, @OrderCheckoutDate, @OrderInactive, @OrderNo, @OrderHalfPackaged, @CompanyID, @OrderNote, @OrderDelivery, @OrderAccountID, @OrderReady, @OrderExported, @OrderHookCount, @OrderCartonCount, @OrderSlip, @OrderLockDateTime, @OrderLocked, @OrderUploaded, @OrderUpdatePackedDate, @OrderItemsOrdered, @OrderItemsPicked, @OrderTotal, @CreditInvoiceNum, @CreditNote, @CreditReasonID, @SalesRepID, @FreightCompanyID, @OrderDiscount, @OrdersLocationID, @OrderPrinted, @OrderExportedDate, @OrderSource, @OrderTotalInc, @OrderCreditID, @OrderFreshCarton, @OrderFrozenCarton, @OrderPalletCount, @OrderIsFromStore); SET IDENTITY_INSERT [Orders] OFF"

            ' A fresh connection is created per call from the shared connection string; the Using
            ' block disposes it even when an exception leaves the block early.
            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                ' Opened explicitly because ExecuteNonQuery needs an open connection.
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    ' Seconds, the unit SqlCommand uses; a batch that runs longer raises a
                    ' SqlException, which the outer handler wraps.
                    cmd.CommandTimeout = 15

                    ' Parameters are matched to placeholders by name, not by the order of these
                    ' Add calls. Each name here must be spelled exactly as in strSql, or the
                    ' server reports an undeclared variable.
                    cmd.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    cmd.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    ' SqlDbType.DateTime has a narrower range than .NET DateTime, so
                    ' DateTime.MinValue passed in this non-nullable argument is rejected when the
                    ' command runs rather than stored.
                    cmd.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = dtOrderedDate
                    cmd.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = strOrderInstructions
                    cmd.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = blnOrderPackaged
                    cmd.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = blnOrderPickup
                    cmd.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = dtOrderCheckoutDate
                    cmd.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = blnOrderInactive
                    cmd.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = strOrderNo
                    cmd.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = blnOrderHalfPackaged
                    ' This pattern repeats for each nullable argument below. A missing value
                    ' becomes DBNull.Value, because ADO.NET does not treat a null .NET reference
                    ' as SQL NULL. When HasValue is True, the boxed nullable becomes its
                    ' underlying value, so CompanyID 7 is sent as the Int 7.
                    If Not intCompanyID.HasValue Then
                        cmd.Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                    End If
                    cmd.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = strOrderNote
                    cmd.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = blnOrderDelivery
                    ' Strings are reference types, so the test is Is Nothing rather than HasValue.
                    ' An empty string "" is not Nothing and is stored as an empty value, not NULL.
                    If strOrderAccountID Is Nothing Then
                        cmd.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = strOrderAccountID
                    End If
                    If Not blnOrderReady.HasValue Then
                        cmd.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = blnOrderReady
                    End If
                    If Not blnOrderExported.HasValue Then
                        cmd.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = blnOrderExported
                    End If
                    If Not intOrderHookCount.HasValue Then
                        cmd.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = intOrderHookCount
                    End If
                    If Not intOrderCartonCount.HasValue Then
                        cmd.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = intOrderCartonCount
                    End If
                    If Not blnOrderSlip.HasValue Then
                        cmd.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = blnOrderSlip
                    End If
                    If Not dtOrderLockDateTime.HasValue Then
                        cmd.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = dtOrderLockDateTime
                    End If
                    If Not blnOrderLocked.HasValue Then
                        cmd.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = blnOrderLocked
                    End If
                    If Not blnOrderUploaded.HasValue Then
                        cmd.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = blnOrderUploaded
                    End If
                    If Not dtOrderUpdatePackedDate.HasValue Then
                        cmd.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = dtOrderUpdatePackedDate
                    End If
                    If Not decOrderItemsOrdered.HasValue Then
                        cmd.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = decOrderItemsOrdered
                    End If
                    If Not decOrderItemsPicked.HasValue Then
                        cmd.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = decOrderItemsPicked
                    End If
                    If Not decOrderTotal.HasValue Then
                        cmd.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = decOrderTotal
                    End If
                    If strCreditInvoiceNum Is Nothing Then
                        cmd.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = strCreditInvoiceNum
                    End If
                    If strCreditNote Is Nothing Then
                        cmd.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = strCreditNote
                    End If
                    If Not intCreditReasonID.HasValue Then
                        cmd.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
                    End If
                    If Not intSalesRepID.HasValue Then
                        cmd.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = intSalesRepID
                    End If
                    If Not intFreightCompanyID.HasValue Then
                        cmd.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
                    End If
                    ' Money here, unlike the other amounts, which are bound as Decimal; changing
                    ' the column's type means changing both branches of this test.
                    If Not decOrderDiscount.HasValue Then
                        cmd.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = decOrderDiscount
                    End If
                    If Not intOrdersLocationID.HasValue Then
                        cmd.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = intOrdersLocationID
                    End If
                    If Not blnOrderPrinted.HasValue Then
                        cmd.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = blnOrderPrinted
                    End If
                    If Not dtOrderExportedDate.HasValue Then
                        cmd.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = dtOrderExportedDate
                    End If
                    ' NVarChar (Unicode) here, while the other text columns are bound as VarChar.
                    If strOrderSource Is Nothing Then
                        cmd.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = strOrderSource
                    End If
                    If Not decOrderTotalInc.HasValue Then
                        cmd.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = decOrderTotalInc
                    End If
                    If Not decOrderCreditID.HasValue Then
                        cmd.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = decOrderCreditID
                    End If
                    If Not intOrderFreshCarton.HasValue Then
                        cmd.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = intOrderFreshCarton
                    End If
                    If Not intOrderFrozenCarton.HasValue Then
                        cmd.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = intOrderFrozenCarton
                    End If
                    If Not intOrderPalletCount.HasValue Then
                        cmd.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = intOrderPalletCount
                    End If
                    If Not blnOrderIsFromStore.HasValue Then
                        cmd.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = blnOrderIsFromStore
                    End If

                    ' The affected-row count it returns is ignored. Success is signalled only by
                    ' the absence of an exception, such as a duplicate key violation when OrderID
                    ' already exists.
                    cmd.ExecuteNonQuery()
                End Using
                ' Closes before disposal on the success path; on an exception, the Using block's
                ' disposal closes the connection instead.
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown with Throw, which keeps the original exception and stack,
            ' so it is not wrapped like the errors below.
            Throw
        Catch ex As Exception
            ' Every other failure, including SQL errors and timeouts, becomes an
            ' ApplicationException whose message starts with the routine name and whose
            ' InnerException holds the original. Callers can catch one type and still inspect the
            ' cause.
            Throw New ApplicationException("clsRalbetoDbOrders.Insert: Error inserting record to table ""Orders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a row into the table "Orders" by applying automatic keys.
    ''' </summary>

    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrOrders)
        ' InsertAutoKeys writes the row object's values, lets the identity column generate the
        ' key, then stores that key back into the same object. After a successful call, the
        ' caller's row carries its new OrderID. Unlike Insert, it performs no null checks: each
        ' value goes to its parameter exactly as the row's indexer returns it.
        Try
            ' OrderID is absent from both lists, so no IDENTITY_INSERT is needed; the remaining 41
            ' columns still pair positionally with the 41 placeholders.
            Const strSql As String = "INSERT INTO [Orders] ([EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore]) VALUES (@EmployeeID, @OrderedDate, @OrderInstructions, @OrderPackaged, @OrderPickup, @OrderCheckoutDate, @OrderInactive, @OrderNo, @OrderHalfPackaged, @CompanyID, @OrderNote, @OrderDelivery, @OrderAccountID, @OrderReady, @OrderExported, @OrderHookCount, @OrderCartonCount, @OrderSlip, @OrderLockDateTime, @OrderLocked, @OrderUploaded, @OrderUpdatePackedDate, @OrderItemsOrdered, @OrderItemsPicked, @OrderTotal, @CreditInvoiceNum, @CreditNote, @CreditReasonID, @SalesRepID, @FreightCompanyID, @OrderDiscount, @OrdersLocationID, @OrderPrinted, @OrderExportedDate, @OrderSource, @OrderTotalInc, @OrderCreditID, @OrderFreshCarton, @OrderFrozenCarton, @OrderPalletCount, @OrderIsFromStore)"

            ' The connection stays open across both commands below, which matters because the
            ' identity read that follows the insert is tied to this session.
            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.CommandTimeout = 15

                    ' Each field is read by its FieldName constant. The declared SqlDbType must
                    ' suit the kind of value the row stores for that field; otherwise the value is
                    ' converted or rejected when the command runs.
                    cmd.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                    cmd.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderedDate)
                    cmd.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = drRow(FieldNameOrderInstructions)
                    cmd.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderPackaged)
                    cmd.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = drRow(FieldNameOrderPickup)
                    cmd.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderCheckoutDate)
                    cmd.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = drRow(FieldNameOrderInactive)
                    cmd.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = drRow(FieldNameOrderNo)
                    cmd.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderHalfPackaged)
                    ' Optional fields such as this one rely on the row already holding DBNull for
                    ' a missing value, because nothing here converts Nothing. A Nothing value
                    ' would leave the parameter unsupplied, and the server would reject the
                    ' statement.
                    cmd.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
                    cmd.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = drRow(FieldNameOrderNote)
                    cmd.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = drRow(FieldNameOrderDelivery)
                    cmd.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = drRow(FieldNameOrderAccountID)
                    cmd.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = drRow(FieldNameOrderReady)
                    cmd.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = drRow(FieldNameOrderExported)
                    cmd.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = drRow(FieldNameOrderHookCount)
                    cmd.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = drRow(FieldNameOrderCartonCount)
                    cmd.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = drRow(FieldNameOrderSlip)
                    cmd.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = drRow(FieldNameOrderLockDateTime)
                    cmd.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = drRow(FieldNameOrderLocked)
                    cmd.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = drRow(FieldNameOrderUploaded)
                    cmd.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderUpdatePackedDate)
                    cmd.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemsOrdered)
                    cmd.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemsPicked)
                    cmd.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotal)
                    cmd.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = drRow(FieldNameCreditInvoiceNum)
                    cmd.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = drRow(FieldNameCreditNote)
                    cmd.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow(FieldNameCreditReasonID)
                    cmd.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = drRow(FieldNameSalesRepID)
                    cmd.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow(FieldNameFreightCompanyID)
                    cmd.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = drRow(FieldNameOrderDiscount)
                    cmd.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = drRow(FieldNameOrdersLocationID)
                    cmd.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = drRow(FieldNameOrderPrinted)
                    cmd.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderExportedDate)
                    cmd.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = drRow(FieldNameOrderSource)
                    cmd.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotalInc)
                    cmd.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = drRow(FieldNameOrderCreditID)
                    cmd.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFreshCarton)
                    cmd.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFrozenCarton)
                    cmd.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = drRow(FieldNameOrderPalletCount)
                    cmd.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = drRow(FieldNameOrderIsFromStore)

                    ' Runs the INSERT alone; its row count is discarded as in Insert.
                    cmd.ExecuteNonQuery()
                End Using

                ' A separate command on the same open connection reads the key just generated.
                ' @@Identity reports the last identity value created in this session across all
                ' scopes, including any generated by triggers fired by the insert.
                Using cmd As New SqlCommand("SELECT @@Identity", cnn)
                    cmd.CommandTimeout = 15
                    ' ExecuteScalar returns the first column of the first row. SQL Server types
                    ' @@Identity as numeric, so the result is a boxed Decimal: a generated key of
                    ' 1042 arrives as 1042D and is assigned to the OrderID field as it stands.
                    drRow(FieldNameOrderID) = cmd.ExecuteScalar()
                End Using
                ' Closed only after the identity has been read; closing before the SELECT would
                ' end the session and lose that value.
                cnn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Same handling as in Insert: thread aborts pass through unchanged.
            Throw
        Catch ex As Exception
            ' The message names InsertAutoKeys, so a logged error shows which routine failed. If
            ' the SELECT fails after the INSERT succeeded, the new row exists in the table, but
            ' the caller's row does not receive its OrderID.
            Throw New ApplicationException("clsRalbetoDbOrders.InsertAutoKeys: Error inserting record to table ""Orders"": " & ex.Message, ex)
        End Try
    End Sub

End Class

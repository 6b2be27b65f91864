' Adds one row to the Orders table through a connection the caller supplies and has already
' opened; nothing here opens or closes it. Insert takes every column as a separate argument,
' including OrderID, and turns empty Nullable values and Nothing strings into SQL NULL itself.
' InsertAutoKeys leaves OrderID out of the statement, reads the other 41 values from an order row
' object, and after the insert reads @@Identity on the same connection to write the new key back
' into that row. Both routines use a constant parameterized INSERT, a 15-second command timeout
' and the same error handling: a thread abort passes through unchanged, and any other failure is
' wrapped in an ApplicationException that names the routine.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region "Constants"
#End Region

#Region "Insert"
    ''' <summary>
    ''' Writes a complete Orders row whose OrderID is chosen by the caller, unlike InsertAutoKeys.
    ''' The parameters typed as plain Integer, Date or Boolean are always sent as given. The
    ''' Nullable parameters are sent as NULL when they have no value. Only four string arguments
    ''' (OrderAccountID, CreditInvoiceNum, CreditNote, OrderSource) are checked for Nothing; the
    ''' other strings are bound as they arrive. The routine returns nothing and reports failure only
    ''' by throwing.
    ''' </summary>
    Friend Shared Sub Insert( _
                ByVal scConnection As SqlConnection, _
                ByVal intOrderID As Integer, _
                ByVal intEmployeeID As Integer, _
                ByVal dtOrderedDate As Date, _
                ByVal strOrderInstructions As String, _
                ByVal blnOrderPackaged As Boolean, _
                ByVal blnOrderPickup As Boolean, _
                ByVal dtOrderCheckoutDate As Date, _
                ByVal blnOrderInactive As Boolean, _
                ByVal strOrderNo As String, _
                ByVal blnOrderHalfPackaged As Boolean, _
                ByVal intCompanyID As System.Nullable(Of Integer), _
                ByVal strOrderNote As String, _
                ByVal blnOrderDelivery As Boolean, _
                ByVal strOrderAccountID As String, _
                ByVal blnOrderReady As System.Nullable(Of Boolean), _
                ByVal blnOrderExported As System.Nullable(Of Boolean), _
                ByVal intOrderHookCount As System.Nullable(Of Integer), _
                ByVal intOrderCartonCount As System.Nullable(Of Integer), _
                ByVal blnOrderSlip As System.Nullable(Of Boolean), _
                ByVal dtOrderLockDateTime As System.Nullable(Of Date), _
                ByVal blnOrderLocked As System.Nullable(Of Boolean), _
                ByVal blnOrderUploaded As System.Nullable(Of Boolean), _
                ByVal dtOrderUpdatePackedDate As System.Nullable(Of Date), _
                ByVal decOrderItemsOrdered As System.Nullable(Of Decimal), _
                ByVal decOrderItemsPicked As System.Nullable(Of Decimal), _
                ByVal decOrderTotal As System.Nullable(Of Decimal), _
                ByVal strCreditInvoiceNum As String, _
                ByVal strCreditNote As String, _
                ByVal intCreditReasonID As System.Nullable(Of Integer), _
                ByVal intSalesRepID As System.Nullable(Of Integer), _
                ByVal intFreightCompanyID As System.Nullable(Of Integer), _
                ByVal decOrderDiscount As System.Nullable(Of Decimal), _
                ByVal intOrdersLocationID As System.Nullable(Of Integer), _
                ByVal blnOrderPrinted As System.Nullable(Of Boolean), _
                ByVal dtOrderExportedDate As System.Nullable(Of Date), _
                ByVal strOrderSource As String, _
                ByVal decOrderTotalInc As System.Nullable(Of Decimal), _
                ByVal decOrderCreditID As System.Nullable(Of Decimal), _
                ByVal intOrderFreshCarton As System.Nullable(Of Integer), _
                ByVal intOrderFrozenCarton As System.Nullable(Of Integer), _
                ByVal intOrderPalletCount As System.Nullable(Of Integer), _
                ByVal blnOrderIsFromStore As System.Nullable(Of Boolean) _
             )

        ' The column list and the VALUES list are matched by position, so a column added or moved
        ' must be changed in both lists at the same place. All 42 columns appear in both. Each
        ' @name placeholder also needs a parameter with exactly that name added below, or SQL
        ' Server rejects the statement for an undeclared variable. Because this is a Const built
        ' from literals, the text is fixed at compile time and no caller data is ever joined into
        ' the SQL.
        Const strSQL As String = "INSERT INTO [Orders] (" & _
                                 "[OrderID], " & _
                                 "[EmployeeID], " & _
                                 "[OrderedDate], " & _
                                 "[OrderInstructions], " & _
                                 "[OrderPackaged], " & _
                                 "[OrderPickup], " & _
                                 "[OrderCheckoutDate], " & _
                                 "[OrderInactive], " & _
                                 "[OrderNo], " & _
                                 "[OrderHalfPackaged], " & _
                                 "[CompanyID], " & _
                                 "[OrderNote], " & _
                                 "[OrderDelivery], " & _
                                 "[OrderAccountID], " & _
                                 "[OrderReady], " & _
                                 "[OrderExported], " & _
                                 "[OrderHookCount], " & _
                                 "[OrderCartonCount], " & _
                                 "[OrderSlip], " & _
                                 "[OrderLockDateTime], " & _
                                 "[OrderLocked], " & _
                                 "[OrderUploaded], " & _
                                 "[OrderUpdatePackedDate], " & _
                                 "[OrderItemsOrdered], " & _
                                 "[OrderItemsPicked], " & _
                                 "[OrderTotal], " & _
                                 "[CreditInvoiceNum], " & _
                                 "[CreditNote], " & _
                                 "[CreditReasonID], " & _
                                 "[SalesRepID], " & _
                                 "[FreightCompanyID], " & _
                                 "[OrderDiscount], " & _
                                 "[OrdersLocationID], " & _
                                 "[OrderPrinted], " & _
                                 "[OrderExportedDate], " & _
                                 "[OrderSource], " & _
                                 "[OrderTotalInc], " & _
                                 "[OrderCreditID], " & _
                                 "[OrderFreshCarton], " & _
                                 "[OrderFrozenCarton], " & _
                                 "[OrderPalletCount], " & _
                                 "[OrderIsFromStore]" & _
                                 ") " & _
                                 "VALUES (" & _
                                 "@OrderID, " & _
                                 "@EmployeeID, " & _
                                 "@OrderedDate, " & _
                                 "@OrderInstructions, " & _
                                 "@OrderPackaged, " & _
                                 "@OrderPickup, " & _
                                 "@OrderCheckoutDate, " & _
                                 "@OrderInactive, " & _
                                 "@OrderNo, " & _
                                 "@OrderHalfPackaged, " & _
                                 "@CompanyID, " & _
                                 "@OrderNote, " & _
                                 "@OrderDelivery, " & _
                                 "@OrderAccountID, " & _
                                 "@OrderReady, " & _
                                 "@OrderExported, " & _
                                 "@OrderHookCount, " & _
                                 "@OrderCartonCount, " & _
                                 "@OrderSlip, " & _
                                 "@OrderLockDateTime, " & _
                                 "@OrderLocked, " & _
                                 "@OrderUploaded, " & _
                                 "@OrderUpdatePackedDate, " & _
                                 "@OrderItemsOrdered, " & _
                                 "@OrderItemsPicked, " & _
                                 "@OrderTotal, " & _
                                 "@CreditInvoiceNum, " & _
                                 "@CreditNote, " & _
                                 "@CreditReasonID, " & _
                                 "@SalesRepID, " & _
                                 "@FreightCompanyID, " & _
                                 "@OrderDiscount, " & _
                                 "@OrdersLocationID, " & _
                                 "@OrderPrinted, " & _
                                 "@OrderExportedDate, " & _
                                 "@OrderSource, " & _
                                 "@OrderTotalInc, " & _
                                 "@OrderCreditID, " & _
                                 "@OrderFreshCarton, " & _
                                 "@OrderFrozenCarton, " & _
                                 "@OrderPalletCount, " & _
                                 "@OrderIsFromStore" & _
                                 ")"
        ' Only two kinds of exception are separated below: thread aborts and everything else,
        ' including SqlException from the server and errors raised while the parameters are bound.
        Try

            ' The Using block disposes only the command. The connection belongs to the caller and
            ' stays open after the call, whether the insert succeeds or fails.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' The timeout is in seconds. If the server does not finish the INSERT within 15
                ' seconds, ExecuteNonQuery throws, and the general Catch below wraps that error
                ' like any other.
                cmdToExecute.CommandTimeout = 15

                ' Set up the parameters
                cmdToExecute.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                ' Parameters are matched to placeholders by name, not by the order in which they
                ' are added. The order of these Add calls is therefore only for readability, but
                ' every name must be spelled exactly as in strSQL.
                cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                ' dtOrderedDate is a non-nullable Date and is always sent. A Date left at its
                ' default value lies below the lowest value SqlDbType.DateTime accepts, so binding
                ' it fails and the error reaches the general Catch.
                cmdToExecute.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = dtOrderedDate
                ' strOrderInstructions gets no Nothing check, unlike the four strings handled
                ' further down. The string is bound exactly as the caller passes it.
                cmdToExecute.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = strOrderInstructions
                ' A Boolean bound as Bit is stored as 1 for True and 0 for False.
                cmdToExecute.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = blnOrderPackaged
                cmdToExecute.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = blnOrderPickup
                ' dtOrderCheckoutDate is also non-nullable, so this column can never receive NULL
                ' through this routine. The DateTime range limit described for OrderedDate applies
                ' here too.
                cmdToExecute.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = dtOrderCheckoutDate
                cmdToExecute.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = blnOrderInactive
                ' No size is given for the VarChar parameter, so SqlClient sizes it from the
                ' length of the value. A value longer than the column allows is rejected by the
                ' server.
                cmdToExecute.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = strOrderNo
                cmdToExecute.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = blnOrderHalfPackaged
                ' This is the first of the Nullable-to-NULL branches. Boxing an empty Nullable
                ' gives Nothing, not DBNull, and SqlClient treats a parameter whose Value is
                ' Nothing as not supplied. The explicit DBNull.Value is therefore what makes the
                ' column receive a real SQL NULL.
                If Not intCompanyID.HasValue Then
                    cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
                Else
                    ' When a value is present, it is boxed as the underlying Integer. For example,
                    ' intCompanyID = 7 sends 7 to CompanyID.
                    cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                End If
                ' strOrderNote is bound without a Nothing check, the same way as OrderInstructions
                ' and OrderNo.
                cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = strOrderNote
                cmdToExecute.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = blnOrderDelivery
                ' For reference types the test is Is Nothing rather than HasValue. A Nothing
                ' account ID becomes SQL NULL, and any other string is sent as it is.
                If strOrderAccountID Is Nothing Then
                    cmdToExecute.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = strOrderAccountID
                End If
                ' Three-state flag: Nothing becomes NULL, while True and False become 1 and 0. A
                ' caller can therefore store "unknown" as distinct from False.
                If Not blnOrderReady.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = blnOrderReady
                End If
                ' Same three-state mapping as OrderReady. The exported flag and OrderExportedDate
                ' further down are set separately, and nothing here requires them to agree.
                If Not blnOrderExported.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = blnOrderExported
                End If
                ' The count goes through unchanged, with no range check. Zero and negative counts
                ' are sent as given, and only an empty Nullable becomes NULL.
                If Not intOrderHookCount.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = intOrderHookCount
                End If
                If Not intOrderCartonCount.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = intOrderCartonCount
                End If
                If Not blnOrderSlip.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = blnOrderSlip
                End If
                ' The lock timestamp follows the Nullable pattern. OrderLocked below is a separate
                ' parameter, so a caller can send a lock time with any flag value, including NULL.
                If Not dtOrderLockDateTime.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = dtOrderLockDateTime
                End If
                If Not blnOrderLocked.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = blnOrderLocked
                End If
                If Not blnOrderUploaded.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = blnOrderUploaded
                End If
                ' The packed-date timestamp is NULL when empty. When it has a value, it is subject
                ' to the same DateTime range limit as the other date parameters.
                If Not dtOrderUpdatePackedDate.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = dtOrderUpdatePackedDate
                End If
                ' No precision or scale is set on the Decimal parameters. SqlClient takes them
                ' from the value, and the server converts the value to the column's own Decimal
                ' type on insert.
                If Not decOrderItemsOrdered.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = decOrderItemsOrdered
                End If
                If Not decOrderItemsPicked.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = decOrderItemsPicked
                End If
                ' The order total is bound as Decimal. OrderDiscount below uses Money instead, so
                ' the two columns are declared with different SQL types.
                If Not decOrderTotal.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = decOrderTotal
                End If
                ' Nothing becomes NULL. Credit invoice number and CreditNote are independent, so
                ' either can be NULL while the other holds text.
                If strCreditInvoiceNum Is Nothing Then
                    cmdToExecute.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = strCreditInvoiceNum
                End If
                ' Same Nothing-to-NULL mapping as CreditInvoiceNum.
                If strCreditNote Is Nothing Then
                    cmdToExecute.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = strCreditNote
                End If
                ' Like the other foreign-looking ID parameters, CreditReasonID uses the Nullable
                ' pattern, so an order can be stored with no reason at all.
                If Not intCreditReasonID.HasValue Then
                    cmdToExecute.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
                End If
                If Not intSalesRepID.HasValue Then
                    cmdToExecute.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = intSalesRepID
                End If
                If Not intFreightCompanyID.HasValue Then
                    cmdToExecute.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
                End If
                ' This is the only parameter bound as SqlDbType.Money. The Decimal value is
                ' converted to the Money type when sent.
                If Not decOrderDiscount.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = decOrderDiscount
                End If
                If Not intOrdersLocationID.HasValue Then
                    cmdToExecute.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = intOrdersLocationID
                End If
                If Not blnOrderPrinted.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = blnOrderPrinted
                End If
                If Not dtOrderExportedDate.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = dtOrderExportedDate
                End If
                ' OrderSource is the only string bound as NVarChar, so it keeps Unicode characters
                ' that a VarChar parameter would convert to the server's code page.
                If strOrderSource Is Nothing Then
                    cmdToExecute.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = strOrderSource
                End If
                If Not decOrderTotalInc.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = decOrderTotalInc
                End If
                ' OrderCreditID is bound as Decimal, not Int, and follows the same
                ' Nullable-to-NULL rule.
                If Not decOrderCreditID.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = decOrderCreditID
                End If
                ' The fresh and frozen carton counts and the pallet count below are each
                ' independent Nullable integers. No total against OrderCartonCount is checked.
                If Not intOrderFreshCarton.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = intOrderFreshCarton
                End If
                If Not intOrderFrozenCarton.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = intOrderFrozenCarton
                End If
                If Not intOrderPalletCount.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = intOrderPalletCount
                End If
                ' This is the last parameter. After it, the command has 42 parameters, one for
                ' each placeholder in strSQL.
                If Not blnOrderIsFromStore.HasValue Then
                    cmdToExecute.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = blnOrderIsFromStore
                End If

                ' The row count that ExecuteNonQuery returns is not used. Success is judged only
                ' by the absence of an exception. A duplicate OrderID or a constraint violation
                ' raises SqlException, which is wrapped below.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch Excep As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so the general handler below does not turn it
            ' into an ApplicationException. The runtime would re-raise it at the end of any Catch
            ' anyway.
            Throw

        Catch Excep As Exception
            ' The original exception is kept as InnerException, so the SqlException number and
            ' stack stay available. For example, a timeout produces a message that starts with the
            ' routine name and table, followed by the timeout text.
            Throw New System.ApplicationException("clsRalbetoDbOrders.Insert: Error inserting record to table ""Orders"": " & Excep.Message, Excep)

        End Try
    End Sub
#End Region

#Region "InsertAutoKeys"
    ''' <summary>
    ''' Inserts the values held in drRow and lets the database assign OrderID, then stores that new
    ''' key back in drRow. The row is changed in place, so the caller sees the key through its own
    ''' reference. Values are read through drRow's indexer by field-name constant and sent exactly
    ''' as stored, with no Nothing or HasValue checks. A column meant to be NULL must already hold a
    ''' value the parameter accepts as NULL.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
                      ByVal scConnection As SqlConnection, _
                      ByVal drRow As clsRalbetoDrOrders _
                        )

        ' The same statement as in Insert with OrderID removed from both lists, giving 41 columns.
        ' The table must therefore generate OrderID itself, or the SELECT @@Identity step has no
        ' new value to return.
        Const strSQL As String = "INSERT INTO [Orders] (" & _
                                 "[EmployeeID], " & _
                                 "[OrderedDate], " & _
                                 "[OrderInstructions], " & _
                                 "[OrderPackaged], " & _
                                 "[OrderPickup], " & _
                                 "[OrderCheckoutDate], " & _
                                 "[OrderInactive], " & _
                                 "[OrderNo], " & _
                                 "[OrderHalfPackaged], " & _
                                 "[CompanyID], " & _
                                 "[OrderNote], " & _
                                 "[OrderDelivery], " & _
                                 "[OrderAccountID], " & _
                                 "[OrderReady], " & _
                                 "[OrderExported], " & _
                                 "[OrderHookCount], " & _
                                 "[OrderCartonCount], " & _
                                 "[OrderSlip], " & _
                                 "[OrderLockDateTime], " & _
                                 "[OrderLocked], " & _
                                 "[OrderUploaded], " & _
                                 "[OrderUpdatePackedDate], " & _
                                 "[OrderItemsOrdered], " & _
                                 "[OrderItemsPicked], " & _
                                 "[OrderTotal], " & _
                                 "[CreditInvoiceNum], " & _
                                 "[CreditNote], " & _
                                 "[CreditReasonID], " & _
                                 "[SalesRepID], " & _
                                 "[FreightCompanyID], " & _
                                 "[OrderDiscount], " & _
                                 "[OrdersLocationID], " & _
                                 "[OrderPrinted], " & _
                                 "[OrderExportedDate], " & _
                                 "[OrderSource], " & _
                                 "[OrderTotalInc], " & _
                                 "[OrderCreditID], " & _
                                 "[OrderFreshCarton], " & _
                                 "[OrderFrozenCarton], " & _
                                 "[OrderPalletCount], " & _
                                 "[OrderIsFromStore]" & _
                                 ") " & _
                                 "VALUES (" & _
                                 "@EmployeeID, " & _
                                 "@OrderedDate, " & _
                                 "@OrderInstructions, " & _
                                 "@OrderPackaged, " & _
                                 "@OrderPickup, " & _
                                 "@OrderCheckoutDate, " & _
                                 "@OrderInactive, " & _
                                 "@OrderNo, " & _
                                 "@OrderHalfPackaged, " & _
                                 "@CompanyID, " & _
                                 "@OrderNote, " & _
                                 "@OrderDelivery, " & _
                                 "@OrderAccountID, " & _
                                 "@OrderReady, " & _
                                 "@OrderExported, " & _
                                 "@OrderHookCount, " & _
                                 "@OrderCartonCount, " & _
                                 "@OrderSlip, " & _
                                 "@OrderLockDateTime, " & _
                                 "@OrderLocked, " & _
                                 "@OrderUploaded, " & _
                                 "@OrderUpdatePackedDate, " & _
                                 "@OrderItemsOrdered, " & _
                                 "@OrderItemsPicked, " & _
                                 "@OrderTotal, " & _
                                 "@CreditInvoiceNum, " & _
                                 "@CreditNote, " & _
                                 "@CreditReasonID, " & _
                                 "@SalesRepID, " & _
                                 "@FreightCompanyID, " & _
                                 "@OrderDiscount, " & _
                                 "@OrdersLocationID, " & _
                                 "@OrderPrinted, " & _
                                 "@OrderExportedDate, " & _
                                 "@OrderSource, " & _
                                 "@OrderTotalInc, " & _
                                 "@OrderCreditID, " & _
                                 "@OrderFreshCarton, " & _
                                 "@OrderFrozenCarton, " & _
                                 "@OrderPalletCount, " & _
                                 "@OrderIsFromStore" & _
                                 ")"
        ' One Try covers both the INSERT and the identity read. If either step fails, the caller
        ' gets a single ApplicationException naming InsertAutoKeys.
        Try

            ' This command is disposed before the identity query runs. That is fine because
            ' @@Identity belongs to the connection's session, not to the command.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' The 15-second limit applies separately to this INSERT and to the identity query
                ' below.
                cmdToExecute.CommandTimeout = 15

                ' Set up the parameters
                cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                ' Each value is whatever object the row holds for that field. A DBNull already
                ' stored there becomes SQL NULL, while a value of the wrong type fails when the
                ' command runs and is wrapped below.
                cmdToExecute.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderedDate)
                cmdToExecute.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = drRow(FieldNameOrderInstructions)
                cmdToExecute.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderPackaged)
                cmdToExecute.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = drRow(FieldNameOrderPickup)
                cmdToExecute.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderCheckoutDate)
                cmdToExecute.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = drRow(FieldNameOrderInactive)
                cmdToExecute.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = drRow(FieldNameOrderNo)
                cmdToExecute.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderHalfPackaged)
                ' Unlike Insert, there is no HasValue branch here. Whether CompanyID goes in as
                ' NULL depends entirely on what drRow holds for that field.
                cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
                cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = drRow(FieldNameOrderNote)
                cmdToExecute.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = drRow(FieldNameOrderDelivery)
                ' String fields are not checked for Nothing either. They are sent as the row
                ' stores them.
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
                ' The discount is still bound as Money, the same as in Insert, so both routines
                ' send that column with the same SQL type.
                cmdToExecute.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = drRow(FieldNameOrderDiscount)
                cmdToExecute.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = drRow(FieldNameOrdersLocationID)
                cmdToExecute.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = drRow(FieldNameOrderPrinted)
                cmdToExecute.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderExportedDate)
                ' OrderSource stays NVarChar here as well, so Unicode text held in the row is
                ' kept.
                cmdToExecute.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = drRow(FieldNameOrderSource)
                cmdToExecute.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotalInc)
                cmdToExecute.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = drRow(FieldNameOrderCreditID)
                cmdToExecute.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFreshCarton)
                cmdToExecute.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFrozenCarton)
                cmdToExecute.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = drRow(FieldNameOrderPalletCount)
                ' The parameter list ends at OrderIsFromStore, giving 41 parameters, one per
                ' placeholder. There is deliberately no @OrderID parameter.
                cmdToExecute.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = drRow(FieldNameOrderIsFromStore)

                ' The INSERT has to finish before the identity query. @@Identity reports the last
                ' identity value created in this session, so it must run afterwards on the same
                ' connection.
                cmdToExecute.ExecuteNonQuery()

            End Using

            '
            ' Get the autonumber value.
            '
            Using cmdAutokey As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                ' This command uses the caller's connection, so it runs in the same session as the
                ' INSERT just executed.
                cmdAutokey.CommandTimeout = 15
                ' @@Identity returns the last identity value generated in this session in any
                ' table or scope, or NULL if none was generated. ExecuteScalar returns that first
                ' column of the first row as a boxed numeric value, or DBNull, and it is stored in
                ' the row's OrderID field without conversion.
                drRow(FieldNameOrderID) = cmdAutokey.ExecuteScalar
            End Using

        Catch Excep As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped, the same as in Insert.
            Throw

        Catch Excep As Exception
            ' The wrapper names InsertAutoKeys and keeps the original exception as InnerException.
            ' If the identity step fails after a successful INSERT, the row stays in the table but
            ' drRow does not get the new OrderID.
            Throw New System.ApplicationException("clsRalbetoDbOrders.InsertAutoKeys: Error inserting record to table ""Orders"": " & Excep.Message, Excep)

        End Try
    End Sub
#End Region

End Class

' Writes one row to the Orders table through SqlClient, in one of two ways. InsertManualKeys takes
' a whole row object, opens and closes its own connection, and stores the row's own OrderID by
' switching identity insert on and off around the INSERT in a single batch. Insert takes every
' column as a separate argument on a connection the caller supplies, lets the server assign
' OrderID, and then reads @@Identity on that same connection to return the new key. Insert turns
' nullable arguments that are Nothing into DBNull. InsertManualKeys passes row values through
' unchanged. Both methods use a 15-second command timeout, and both wrap every failure except
' thread abort in an ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region "Public Field Names"
#End Region

    ''' <summary>
    ''' Inserts drRow with the OrderID it already carries instead of letting the server generate
    ''' one. The insert fails if that key value collides with a unique constraint on OrderID. SQL
    ''' Server only allows IDENTITY_INSERT on one table per session at a time and requires
    ''' permission to alter the table, so the account in the connection string needs that right.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(drRow As clsRalbetoDrOrders)

        Dim strSql As String

        Try
            ' ON, INSERT and OFF sit in one batch on one connection because IDENTITY_INSERT is a
            ' per-session setting. With it ON, SQL Server demands an explicit column list that
            ' includes OrderID, which is why OrderID appears first here. The 42 names in the
            ' column list, the 42 placeholders in VALUES and the 42 Parameters.Add calls below
            ' must stay matched. Adding a column means editing all three places.
            strSql = "SET IDENTITY_INSERT [Orders] ON; INSERT INTO [Orders] " _
                & "([OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore]) " _
                & "VALUES (@OrderID, @EmployeeID, @OrderedDate, @OrderInstructions, @OrderPackaged, @OrderPickup, @OrderCheckoutDate, @OrderInactive, @OrderNo, @OrderHalfPackaged, @CompanyID, @OrderNote, @OrderDelivery, @OrderAccountID, @OrderReady, @OrderExported, @OrderHookCount, @OrderCartonCount, @OrderSlip, @OrderLockDateTime, @OrderLocked, @OrderUploaded, @OrderUpdatePackedDate, @OrderItemsOrdered, @OrderItemsPicked, @OrderTotal, @CreditInvoiceNum, @CreditNote, @CreditReasonID, @SalesRepID, @FreightCompanyID, @OrderDiscount, @OrdersLocationID, @OrderPrinted, @OrderExportedDate, @OrderSource, @OrderTotalInc, @OrderCreditID, @OrderFreshCarton, @OrderFrozenCarton, @OrderPalletCount, @OrderIsFromStore); SET IDENTITY_INSERT [Orders] OFF"

            ' This method owns its connection, unlike Insert, so a caller needs nothing open
            ' beforehand. Using disposes the connection even when the INSERT throws.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using sqCommand As New SqlCommand(strSql, scConnection)
                    ' A statement that runs longer than 15 seconds raises a SqlException, and the
                    ' catch below wraps it like any other failure.
                    sqCommand.CommandTimeout = 15

                    With sqCommand
                        ' Each value goes in exactly as drRow returns it for the field-name
                        ' constant, with no Nothing check. SqlClient treats a parameter whose
                        ' Value is Nothing as not supplied and fails the command. Empty columns
                        ' must therefore come back from drRow as DBNull.Value, which then stores
                        ' NULL.
                        .Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                        .Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                        ' The SqlDbType.DateTime parameters accept only dates from 1753-01-01
                        ' onward. A row holding an earlier date, such as an uninitialised
                        ' 0001-01-01, fails here with an out-of-range error.
                        .Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderedDate)
                        .Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = drRow(FieldNameOrderInstructions)
                        .Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderPackaged)
                        .Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = drRow(FieldNameOrderPickup)
                        .Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderCheckoutDate)
                        .Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = drRow(FieldNameOrderInactive)
                        .Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = drRow(FieldNameOrderNo)
                        .Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderHalfPackaged)
                        .Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
                        .Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = drRow(FieldNameOrderNote)
                        .Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = drRow(FieldNameOrderDelivery)
                        .Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = drRow(FieldNameOrderAccountID)
                        .Parameters.Add("@OrderReady", SqlDbType.Bit).Value = drRow(FieldNameOrderReady)
                        .Parameters.Add("@OrderExported", SqlDbType.Bit).Value = drRow(FieldNameOrderExported)
                        .Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = drRow(FieldNameOrderHookCount)
                        .Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = drRow(FieldNameOrderCartonCount)
                        .Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = drRow(FieldNameOrderSlip)
                        .Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = drRow(FieldNameOrderLockDateTime)
                        .Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = drRow(FieldNameOrderLocked)
                        .Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = drRow(FieldNameOrderUploaded)
                        .Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderUpdatePackedDate)
                        ' The Decimal parameters set neither Precision nor Scale, so SqlClient
                        ' derives them from each value as it is sent.
                        .Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemsOrdered)
                        .Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemsPicked)
                        .Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotal)
                        .Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = drRow(FieldNameCreditInvoiceNum)
                        .Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = drRow(FieldNameCreditNote)
                        .Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow(FieldNameCreditReasonID)
                        .Parameters.Add("@SalesRepID", SqlDbType.Int).Value = drRow(FieldNameSalesRepID)
                        .Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow(FieldNameFreightCompanyID)
                        ' OrderDiscount is sent as Money while the other amounts use Decimal, and
                        ' Insert keeps the same types. The two methods should stay aligned if a
                        ' column type changes.
                        .Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = drRow(FieldNameOrderDiscount)
                        .Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = drRow(FieldNameOrdersLocationID)
                        .Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = drRow(FieldNameOrderPrinted)
                        .Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderExportedDate)
                        ' OrderSource is the only NVarChar parameter; the other text columns are
                        ' bound as VarChar. The same split appears in Insert.
                        .Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = drRow(FieldNameOrderSource)
                        .Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotalInc)
                        .Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = drRow(FieldNameOrderCreditID)
                        .Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFreshCarton)
                        .Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFrozenCarton)
                        .Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = drRow(FieldNameOrderPalletCount)
                        .Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = drRow(FieldNameOrderIsFromStore)
                    End With

                    ' Runs the three-statement batch. The affected-row count is discarded, and no
                    ' key is read back because the caller already knows OrderID.
                    sqCommand.ExecuteNonQuery()

                End Using

                ' Dispose at End Using would also close the connection. The explicit Close only
                ' makes that happen before leaving the block on the success path.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A bare Throw passes thread aborts out unchanged, so an abort stays recognisable
            ' instead of being wrapped by the general handler below.
            Throw

        Catch ex As Exception
            ' The message uses the same "clsRalbetoDbOrders.Insert" prefix as Insert. The original
            ' exception, usually a SqlException carrying the server's error number, is kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbOrders.Insert: Error inserting record to table ""Orders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Takes every Orders column except OrderID and returns the identity value the server assigned.
    ''' scConnection must already be open, because this method never opens or closes it. The caller
    ''' decides the connection's lifetime and can run several inserts on it. The three non-nullable
    ''' strings, strOrderInstructions, strOrderNo and strOrderNote, are bound without a Nothing
    ''' check. Passing Nothing for any of them leaves that parameter unsupplied, and the insert
    ''' fails. The Date arguments must fall on or after 1753-01-01, the lower limit of SQL DateTime.
    ''' </summary>
    Friend Shared Function Insert(scConnection As System.Data.SqlClient.SqlConnection, intEmployeeID As Integer, dtOrderedDate As Date, strOrderInstructions As String, blnOrderPackaged As Boolean, blnOrderPickup As Boolean, dtOrderCheckoutDate As Date, blnOrderInactive As Boolean, strOrderNo As String, blnOrderHalfPackaged As Boolean, intCompanyID As Integer?, strOrderNote As String, blnOrderDelivery As Boolean, strOrderAccountID As String, blnOrderReady As Boolean?, blnOrderExported As Boolean?, intOrderHookCount As Integer?, intOrderCartonCount As Integer?, blnOrderSlip As Boolean?, dtOrderLockDateTime As Date?, blnOrderLocked As Boolean?, blnOrderUploaded As Boolean?, dtOrderUpdatePackedDate As Date?, decOrderItemsOrdered As Decimal?, decOrderItemsPicked As Decimal?, decOrderTotal As Decimal?, strCreditInvoiceNum As String, strCreditNote As String, intCreditReasonID As Integer?, intSalesRepID As Integer?, intFreightCompanyID As Integer?, decOrderDiscount As Decimal?, intOrdersLocationID As Integer?, blnOrderPrinted As Boolean?, dtOrderExportedDate As Date?, strOrderSource As String, decOrderTotalInc As Decimal?, decOrderCreditID As Decimal?, intOrderFreshCarton As Integer?, intOrderFrozenCarton As Integer?, intOrderPalletCount As Integer?, blnOrderIsFromStore As Boolean?) As Integer

        Dim strSql As String

        Try
            ' Same column order as InsertManualKeys minus OrderID, giving 41 columns and 41
            ' placeholders. Leaving OrderID out lets the identity column generate it, so no
            ' IDENTITY_INSERT is needed.
            strSql = "INSERT INTO [Orders] " _
                & "([EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore]) " _
                & "VALUES (@EmployeeID, @OrderedDate, @OrderInstructions, @OrderPackaged, @OrderPickup, @OrderCheckoutDate, @OrderInactive, @OrderNo, @OrderHalfPackaged, @CompanyID, @OrderNote, @OrderDelivery, @OrderAccountID, @OrderReady, @OrderExported, @OrderHookCount, @OrderCartonCount, @OrderSlip, @OrderLockDateTime, @OrderLocked, @OrderUploaded, @OrderUpdatePackedDate, @OrderItemsOrdered, @OrderItemsPicked, @OrderTotal, @CreditInvoiceNum, @CreditNote, @CreditReasonID, @SalesRepID, @FreightCompanyID, @OrderDiscount, @OrdersLocationID, @OrderPrinted, @OrderExportedDate, @OrderSource, @OrderTotalInc, @OrderCreditID, @OrderFreshCarton, @OrderFrozenCarton, @OrderPalletCount, @OrderIsFromStore)"
            ' No transaction is attached to the command. If the caller has begun a local
            ' transaction on scConnection, SqlClient rejects the command unless its Transaction
            ' property is set.
            Using sqCommand As New SqlCommand(strSql, scConnection)
                sqCommand.CommandTimeout = 15

                With sqCommand
                    ' The first eleven arguments, through OrderDelivery, are non-nullable types or
                    ' strings bound directly. The remaining thirty all pass through an If block
                    ' that maps Nothing to NULL.
                    .Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    .Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = dtOrderedDate
                    .Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = strOrderInstructions
                    .Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = blnOrderPackaged
                    .Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = blnOrderPickup
                    .Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = dtOrderCheckoutDate
                    .Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = blnOrderInactive
                    .Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = strOrderNo
                    .Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = blnOrderHalfPackaged
                    ' For a Nullable(Of T), Is Nothing is true when it has no value. Binding
                    ' DBNull.Value then stores NULL, whereas assigning an empty Nullable directly
                    ' would leave the parameter unsupplied. For example, intCompanyID = Nothing
                    ' stores NULL in CompanyID, and intCompanyID = 7 boxes to 7 and stores 7.
                    If intCompanyID Is Nothing Then
                        .Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                    End If
                    .Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = strOrderNote
                    .Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = blnOrderDelivery
                    ' Strings from here on get the same check, so Nothing becomes NULL. An empty
                    ' string is not Nothing and is stored as an empty value, not NULL.
                    If strOrderAccountID Is Nothing Then
                        .Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = strOrderAccountID
                    End If
                    If blnOrderReady Is Nothing Then
                        .Parameters.Add("@OrderReady", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderReady", SqlDbType.Bit).Value = blnOrderReady
                    End If
                    If blnOrderExported Is Nothing Then
                        .Parameters.Add("@OrderExported", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderExported", SqlDbType.Bit).Value = blnOrderExported
                    End If
                    If intOrderHookCount Is Nothing Then
                        .Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = intOrderHookCount
                    End If
                    If intOrderCartonCount Is Nothing Then
                        .Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = intOrderCartonCount
                    End If
                    If blnOrderSlip Is Nothing Then
                        .Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = blnOrderSlip
                    End If
                    ' Only Nothing becomes NULL here. A supplied date still has to be on or after
                    ' 1753-01-01, or the DateTime parameter rejects it.
                    If dtOrderLockDateTime Is Nothing Then
                        .Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = dtOrderLockDateTime
                    End If
                    If blnOrderLocked Is Nothing Then
                        .Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = blnOrderLocked
                    End If
                    If blnOrderUploaded Is Nothing Then
                        .Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = blnOrderUploaded
                    End If
                    If dtOrderUpdatePackedDate Is Nothing Then
                        .Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = dtOrderUpdatePackedDate
                    End If
                    ' Example: decOrderItemsOrdered = 2.5D is sent with precision and scale
                    ' inferred from 2.5, while Nothing stores NULL.
                    If decOrderItemsOrdered Is Nothing Then
                        .Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = decOrderItemsOrdered
                    End If
                    If decOrderItemsPicked Is Nothing Then
                        .Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = decOrderItemsPicked
                    End If
                    If decOrderTotal Is Nothing Then
                        .Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = decOrderTotal
                    End If
                    If strCreditInvoiceNum Is Nothing Then
                        .Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = strCreditInvoiceNum
                    End If
                    If strCreditNote Is Nothing Then
                        .Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = strCreditNote
                    End If
                    If intCreditReasonID Is Nothing Then
                        .Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
                    End If
                    If intSalesRepID Is Nothing Then
                        .Parameters.Add("@SalesRepID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@SalesRepID", SqlDbType.Int).Value = intSalesRepID
                    End If
                    If intFreightCompanyID Is Nothing Then
                        .Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
                    End If
                    ' As in InsertManualKeys, the discount is bound as Money rather than Decimal.
                    ' Values must fit the Money range of SQL Server.
                    If decOrderDiscount Is Nothing Then
                        .Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = decOrderDiscount
                    End If
                    If intOrdersLocationID Is Nothing Then
                        .Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = intOrdersLocationID
                    End If
                    If blnOrderPrinted Is Nothing Then
                        .Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = blnOrderPrinted
                    End If
                    If dtOrderExportedDate Is Nothing Then
                        .Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = dtOrderExportedDate
                    End If
                    If strOrderSource Is Nothing Then
                        .Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = strOrderSource
                    End If
                    If decOrderTotalInc Is Nothing Then
                        .Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = decOrderTotalInc
                    End If
                    ' OrderCreditID is typed as a nullable Decimal even though it is named like a
                    ' key, and it is bound as Decimal to match.
                    If decOrderCreditID Is Nothing Then
                        .Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = decOrderCreditID
                    End If
                    If intOrderFreshCarton Is Nothing Then
                        .Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = intOrderFreshCarton
                    End If
                    If intOrderFrozenCarton Is Nothing Then
                        .Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = intOrderFrozenCarton
                    End If
                    If intOrderPalletCount Is Nothing Then
                        .Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = intOrderPalletCount
                    End If
                    If blnOrderIsFromStore Is Nothing Then
                        .Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = blnOrderIsFromStore
                    End If
                End With

                ' Runs the INSERT. It must finish before the identity query below, because
                ' @@Identity reads what this statement generated.
                sqCommand.ExecuteNonQuery()
            End Using

            ' @@Identity is kept per session, so this query has to run on the same scConnection as
            ' the INSERT. On another connection it would report that session's value or NULL. It
            ' also covers every scope. If a trigger fired by the insert writes to another table
            ' with an identity column, the value read here is that table's key, not the new
            ' OrderID.
            Using sqlCommand2 As New SqlCommand("SELECT @@Identity", scConnection)
                ' Uses the same 15-second limit as the INSERT. A timeout here surfaces after the
                ' row has already been written.
                sqlCommand2.CommandTimeout = 15

                ' SQL Server returns @@Identity as numeric(38,0), so ExecuteScalar yields a
                ' Decimal that CType narrows to Integer. A new key of 1052 comes back as 1052D and
                ' is returned as 1052. A NULL result, or a value above Integer.MaxValue, makes the
                ' conversion throw, and the catch wraps that failure even though the row was
                ' inserted.
                Return CType(sqlCommand2.ExecuteScalar, Integer)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped, matching InsertManualKeys.
            Throw

        Catch ex As Exception
            ' Every other failure, from binding, the INSERT, the identity query or the cast,
            ' becomes an ApplicationException with the original as InnerException. Because the
            ' connection belongs to the caller, it is left open after a failure.
            Throw New ApplicationException("clsRalbetoDbOrders.Insert: Error inserting record to table ""Orders"": " & ex.Message, ex)
        End Try
    End Function

End Class

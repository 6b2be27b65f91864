' Adds one row to the Orders table and hands back the OrderID the database assigned to it. The
' class keeps a name constant and a SqlDbType constant for every column, and a single shared
' Insert method. Insert opens its own connection from
' modGlobals.Connection.RalbetoConnectionString and binds 41 parameters, one per column except
' OrderID, turning a missing nullable or Nothing string argument into DBNull. It runs the INSERT,
' then runs SELECT @@Identity on that same open connection to read back the new key. Any failure
' other than a thread abort reaches the caller as an ApplicationException that wraps the original
' error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrders

    ' *********************************************************
    '	Table: Orders
    '	Table Columns:
    '		(Flagged as Public) OrderID, Int
    '		EmployeeID, Int, NOT NULL
    '		OrderedDate, DateTime, NOT NULL
    '		OrderInstructions, VarChar, NOT NULL
    '		OrderPackaged, Bit, NOT NULL
    '		OrderPickup, Bit, NOT NULL
    '		OrderCheckoutDate, DateTime, NOT NULL
    '		OrderInactive, Bit, NOT NULL
    '		OrderNo, VarChar, NOT NULL
    '		OrderHalfPackaged, Bit, NOT NULL
    '		CompanyID, Int, NULL
    '		OrderNote, VarChar, NOT NULL
    '		OrderDelivery, Bit, NOT NULL
    '		OrderAccountID, VarChar, NULL
    '		OrderReady, Bit, NULL
    '		OrderExported, Bit, NULL
    '		OrderHookCount, Int, NULL
    '		OrderCartonCount, Int, NULL
    '		OrderSlip, Bit, NULL
    '		OrderLockDateTime, DateTime, NULL
    '		OrderLocked, Bit, NULL
    '		OrderUploaded, Bit, NULL
    '		OrderUpdatePackedDate, DateTime, NULL
    '		OrderItemsOrdered, Decimal, NULL
    '		OrderItemsPicked, Decimal, NULL
    '		OrderTotal, Decimal, NULL
    '		CreditInvoiceNum, VarChar, NULL
    '		CreditNote, VarChar, NULL
    '		CreditReasonID, Int, NULL
    '		SalesRepID, Int, NULL
    '		FreightCompanyID, Int, NULL
    '		OrderDiscount, Money, NULL
    '		OrdersLocationID, Int, NULL
    '		OrderPrinted, Bit, NULL
    '		OrderExportedDate, DateTime, NULL
    '		OrderSource, NVarChar, NULL
    '		OrderTotalInc, Decimal, NULL
    '		OrderCreditID, Decimal, NULL
    '		OrderFreshCarton, Int, NULL
    '		OrderFrozenCarton, Int, NULL
    '		OrderPalletCount, Int, NULL
    '		OrderIsFromStore, Bit, NULL
    '	Primary Keys: OrderID
    '*********************************************************

    Public Const FieldNameOrderID As String = "OrderID"
    ''' <summary>
    ''' OrderID is the only column that has constants but no Insert parameter. The database
    ''' generates it, and Insert reads it back after the INSERT.
    ''' </summary>
    Public Const FieldTypeOrderID As SqlDbType = SqlDbType.Int
    ''' <summary>
    ''' Insert writes its SqlDbType values as literals instead of reading these constants. Changing
    ''' a FieldType constant therefore leaves Insert's parameter binding unchanged, so both places
    ''' must be edited together.
    ''' </summary>
    Public Const FieldNameEmployeeID As String = "EmployeeID"
    Public Const FieldTypeEmployeeID As SqlDbType = SqlDbType.Int
    Public Const FieldNameOrderedDate As String = "OrderedDate"
    Public Const FieldTypeOrderedDate As SqlDbType = SqlDbType.DateTime
    Public Const FieldNameOrderInstructions As String = "OrderInstructions"
    ''' <summary>
    ''' The VarChar columns (OrderInstructions, OrderNo, OrderNote, OrderAccountID,
    ''' CreditInvoiceNum, CreditNote) are bound as non-Unicode strings. Characters outside the
    ''' column's code page are converted by the server on the way in.
    ''' </summary>
    Public Const FieldTypeOrderInstructions As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameOrderPackaged As String = "OrderPackaged"
    Public Const FieldTypeOrderPackaged As SqlDbType = SqlDbType.Bit
    Public Const FieldNameOrderPickup As String = "OrderPickup"
    Public Const FieldTypeOrderPickup As SqlDbType = SqlDbType.Bit
    Public Const FieldNameOrderCheckoutDate As String = "OrderCheckoutDate"
    Public Const FieldTypeOrderCheckoutDate As SqlDbType = SqlDbType.DateTime
    Public Const FieldNameOrderInactive As String = "OrderInactive"
    Public Const FieldTypeOrderInactive As SqlDbType = SqlDbType.Bit
    Public Const FieldNameOrderNo As String = "OrderNo"
    Public Const FieldTypeOrderNo As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameOrderHalfPackaged As String = "OrderHalfPackaged"
    Public Const FieldTypeOrderHalfPackaged As SqlDbType = SqlDbType.Bit
    Public Const FieldNameCompanyID As String = "CompanyID"
    Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.Int
    Public Const FieldNameOrderNote As String = "OrderNote"
    Public Const FieldTypeOrderNote As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameOrderDelivery As String = "OrderDelivery"
    Public Const FieldTypeOrderDelivery As SqlDbType = SqlDbType.Bit
    Public Const FieldNameOrderAccountID As String = "OrderAccountID"
    Public Const FieldTypeOrderAccountID As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameOrderReady As String = "OrderReady"
    Public Const FieldTypeOrderReady As SqlDbType = SqlDbType.Bit
    Public Const FieldNameOrderExported As String = "OrderExported"
    Public Const FieldTypeOrderExported As SqlDbType = SqlDbType.Bit
    Public Const FieldNameOrderHookCount As String = "OrderHookCount"
    Public Const FieldTypeOrderHookCount As SqlDbType = SqlDbType.Int
    Public Const FieldNameOrderCartonCount As String = "OrderCartonCount"
    Public Const FieldTypeOrderCartonCount As SqlDbType = SqlDbType.Int
    Public Const FieldNameOrderSlip As String = "OrderSlip"
    Public Const FieldTypeOrderSlip As SqlDbType = SqlDbType.Bit
    Public Const FieldNameOrderLockDateTime As String = "OrderLockDateTime"
    Public Const FieldTypeOrderLockDateTime As SqlDbType = SqlDbType.DateTime
    Public Const FieldNameOrderLocked As String = "OrderLocked"
    Public Const FieldTypeOrderLocked As SqlDbType = SqlDbType.Bit
    Public Const FieldNameOrderUploaded As String = "OrderUploaded"
    Public Const FieldTypeOrderUploaded As SqlDbType = SqlDbType.Bit
    Public Const FieldNameOrderUpdatePackedDate As String = "OrderUpdatePackedDate"
    Public Const FieldTypeOrderUpdatePackedDate As SqlDbType = SqlDbType.DateTime
    Public Const FieldNameOrderItemsOrdered As String = "OrderItemsOrdered"
    ''' <summary>
    ''' The Decimal constants (OrderItemsOrdered, OrderItemsPicked, OrderTotal, OrderTotalInc,
    ''' OrderCreditID) map to Decimal? arguments in Insert. Insert sets no Precision or Scale, so
    ''' the server fits each value to the column's own definition.
    ''' </summary>
    Public Const FieldTypeOrderItemsOrdered As SqlDbType = SqlDbType.Decimal
    Public Const FieldNameOrderItemsPicked As String = "OrderItemsPicked"
    Public Const FieldTypeOrderItemsPicked As SqlDbType = SqlDbType.Decimal
    Public Const FieldNameOrderTotal As String = "OrderTotal"
    Public Const FieldTypeOrderTotal As SqlDbType = SqlDbType.Decimal
    Public Const FieldNameCreditInvoiceNum As String = "CreditInvoiceNum"
    Public Const FieldTypeCreditInvoiceNum As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameCreditNote As String = "CreditNote"
    Public Const FieldTypeCreditNote As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameCreditReasonID As String = "CreditReasonID"
    Public Const FieldTypeCreditReasonID As SqlDbType = SqlDbType.Int
    Public Const FieldNameSalesRepID As String = "SalesRepID"
    Public Const FieldTypeSalesRepID As SqlDbType = SqlDbType.Int
    Public Const FieldNameFreightCompanyID As String = "FreightCompanyID"
    Public Const FieldTypeFreightCompanyID As SqlDbType = SqlDbType.Int
    Public Const FieldNameOrderDiscount As String = "OrderDiscount"
    ''' <summary>
    ''' OrderDiscount is the only Money column. Its Decimal? argument must fit the SQL money range
    ''' of about plus or minus 922 trillion with four decimal places, or the insert fails.
    ''' </summary>
    Public Const FieldTypeOrderDiscount As SqlDbType = SqlDbType.Money
    Public Const FieldNameOrdersLocationID As String = "OrdersLocationID"
    Public Const FieldTypeOrdersLocationID As SqlDbType = SqlDbType.Int
    Public Const FieldNameOrderPrinted As String = "OrderPrinted"
    Public Const FieldTypeOrderPrinted As SqlDbType = SqlDbType.Bit
    Public Const FieldNameOrderExportedDate As String = "OrderExportedDate"
    Public Const FieldTypeOrderExportedDate As SqlDbType = SqlDbType.DateTime
    Public Const FieldNameOrderSource As String = "OrderSource"
    ''' <summary>
    ''' OrderSource is the only NVarChar column, so it alone keeps Unicode text exactly as passed.
    ''' </summary>
    Public Const FieldTypeOrderSource As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameOrderTotalInc As String = "OrderTotalInc"
    Public Const FieldTypeOrderTotalInc As SqlDbType = SqlDbType.Decimal
    Public Const FieldNameOrderCreditID As String = "OrderCreditID"
    ''' <summary>
    ''' OrderCreditID is typed Decimal even though its name ends in ID. Insert therefore takes it as
    ''' Decimal? and binds it with SqlDbType.Decimal.
    ''' </summary>
    Public Const FieldTypeOrderCreditID As SqlDbType = SqlDbType.Decimal
    Public Const FieldNameOrderFreshCarton As String = "OrderFreshCarton"
    Public Const FieldTypeOrderFreshCarton As SqlDbType = SqlDbType.Int
    Public Const FieldNameOrderFrozenCarton As String = "OrderFrozenCarton"
    Public Const FieldTypeOrderFrozenCarton As SqlDbType = SqlDbType.Int
    Public Const FieldNameOrderPalletCount As String = "OrderPalletCount"
    Public Const FieldTypeOrderPalletCount As SqlDbType = SqlDbType.Int
    Public Const FieldNameOrderIsFromStore As String = "OrderIsFromStore"
    Public Const FieldTypeOrderIsFromStore As SqlDbType = SqlDbType.Bit

    ' Insert
    Friend Shared Function Insert( _
            ByVal intEmployeeID As Integer, _
            ByVal dtOrderedDate As Date, _
            ByVal strOrderInstructions As String, _
            ByVal blnOrderPackaged As Boolean, _
            ByVal blnOrderPickup As Boolean, _
            ByVal dtOrderCheckoutDate As Date, _
            ByVal blnOrderInactive As Boolean, _
            ByVal strOrderNo As String, _
            ByVal blnOrderHalfPackaged As Boolean, _
            ByVal intCompanyID As Integer?, _
            ByVal strOrderNote As String, _
            ByVal blnOrderDelivery As Boolean, _
            ByVal strOrderAccountID As String, _
            ByVal blnOrderReady As Boolean?, _
            ByVal blnOrderExported As Boolean?, _
            ByVal intOrderHookCount As Integer?, _
            ByVal intOrderCartonCount As Integer?, _
            ByVal blnOrderSlip As Boolean?, _
            ByVal dtOrderLockDateTime As DateTime?, _
            ByVal blnOrderLocked As Boolean?, _
            ByVal blnOrderUploaded As Boolean?, _
            ByVal dtOrderUpdatePackedDate As DateTime?, _
            ByVal decOrderItemsOrdered As Decimal?, _
            ByVal decOrderItemsPicked As Decimal?, _
            ByVal decOrderTotal As Decimal?, _
            ByVal strCreditInvoiceNum As String, _
            ByVal strCreditNote As String, _
            ByVal intCreditReasonID As Integer?, _
            ByVal intSalesRepID As Integer?, _
            ByVal intFreightCompanyID As Integer?, _
            ByVal decOrderDiscount As Decimal?, _
            ByVal intOrdersLocationID As Integer?, _
            ByVal blnOrderPrinted As Boolean?, _
            ByVal dtOrderExportedDate As DateTime?, _
            ByVal strOrderSource As String, _
            ByVal decOrderTotalInc As Decimal?, _
            ByVal decOrderCreditID As Decimal?, _
            ByVal intOrderFreshCarton As Integer?, _
            ByVal intOrderFrozenCarton As Integer?, _
            ByVal intOrderPalletCount As Integer?, _
            ByVal blnOrderIsFromStore As Boolean?) As Integer

        ' The whole operation, from opening the connection to reading the identity, sits inside
        ' this Try. Connection, SQL and conversion errors therefore all reach the same handlers
        ' below.
        Try
            ' Columns and @names appear in the same order here, but SqlClient matches parameters
            ' by name, not position. Each @name in this text needs exactly one matching
            ' Parameters.Add below, or the server rejects the statement.
            Dim strSqlCmd As String = "INSERT INTO [Orders] ([EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore]) VALUES (@EmployeeID, @OrderedDate, @OrderInstructions, @OrderPackaged, @OrderPickup, @OrderCheckoutDate, @OrderInactive, @OrderNo, @OrderHalfPackaged, @CompanyID, @OrderNote, @OrderDelivery, @OrderAccountID, @OrderReady, @OrderExported, @OrderHookCount, @OrderCartonCount, @OrderSlip, @OrderLockDateTime, @OrderLocked, @OrderUploaded, @OrderUpdatePackedDate, @OrderItemsOrdered, @OrderItemsPicked, @OrderTotal, @CreditInvoiceNum, @CreditNote, @CreditReasonID, @SalesRepID, @FreightCompanyID, @OrderDiscount, @OrdersLocationID, @OrderPrinted, @OrderExportedDate, @OrderSource, @OrderTotalInc, @OrderCreditID, @OrderFreshCarton, @OrderFrozenCarton, @OrderPalletCount, @OrderIsFromStore)"
            ' A new connection is created on every call. The Using disposes it even when an
            ' exception leaves the block, so a failed insert does not leave the connection open.
            Using sqlConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection is opened once and shared by both commands. That sharing is
                ' required because @@Identity is tracked per session, and a second connection
                ' would not see this insert's identity.
                sqlConnection.Open()
                Using sqlCommand As SqlCommand = New SqlCommand(strSqlCmd, sqlConnection)
                    ' A command that runs past 15 seconds raises a SqlException. The outer Catch
                    ' turns it into an ApplicationException.
                    sqlCommand.CommandTimeout = 15
                    ' The non-nullable arguments (EmployeeID through OrderHalfPackaged, plus
                    ' OrderNote and OrderDelivery) are bound directly, with no DBNull branch. For
                    ' the strings, this means a Nothing is not converted to DBNull here, so
                    ' callers must supply an actual string for these NOT NULL columns.
                    sqlCommand.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                    ' SQL datetime accepts years 1753 through 9999 only. A value such as
                    ' Date.MinValue (year 0001) fails at ExecuteNonQuery instead of being stored.
                    sqlCommand.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = dtOrderedDate
                    sqlCommand.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = strOrderInstructions
                    sqlCommand.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = blnOrderPackaged
                    sqlCommand.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = blnOrderPickup
                    sqlCommand.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = dtOrderCheckoutDate
                    sqlCommand.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = blnOrderInactive
                    sqlCommand.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = strOrderNo
                    sqlCommand.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = blnOrderHalfPackaged
                    ' Each nullable value-type argument follows this pattern. No value binds
                    ' DBNull, so the column gets SQL NULL; otherwise the underlying value is
                    ' boxed. For example, intCompanyID = Nothing stores NULL, while intCompanyID =
                    ' 12 stores 12.
                    If Not intCompanyID.HasValue Then
                        sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                    End If
                    sqlCommand.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = strOrderNote
                    sqlCommand.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = blnOrderDelivery
                    ' Nullable string columns test only for Nothing. A Nothing argument stores
                    ' NULL, but an empty string is a real value and is stored as it is.
                    If strOrderAccountID Is Nothing Then
                        sqlCommand.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = strOrderAccountID
                    End If
                    ' For Boolean? arguments, True, False and no value become 1, 0 and NULL in the
                    ' bit column.
                    If Not blnOrderReady.HasValue Then
                        sqlCommand.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = blnOrderReady
                    End If
                    If Not blnOrderExported.HasValue Then
                        sqlCommand.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = blnOrderExported
                    End If
                    If Not intOrderHookCount.HasValue Then
                        sqlCommand.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = intOrderHookCount
                    End If
                    If Not intOrderCartonCount.HasValue Then
                        sqlCommand.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = intOrderCartonCount
                    End If
                    If Not blnOrderSlip.HasValue Then
                        sqlCommand.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = blnOrderSlip
                    End If
                    ' Nullable DateTime arguments have the same 1753 to 9999 range limit as the
                    ' required dates. Leaving one without a value is the way to store NULL for it.
                    If Not dtOrderLockDateTime.HasValue Then
                        sqlCommand.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = dtOrderLockDateTime
                    End If
                    If Not blnOrderLocked.HasValue Then
                        sqlCommand.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = blnOrderLocked
                    End If
                    If Not blnOrderUploaded.HasValue Then
                        sqlCommand.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = blnOrderUploaded
                    End If
                    If Not dtOrderUpdatePackedDate.HasValue Then
                        sqlCommand.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = dtOrderUpdatePackedDate
                    End If
                    ' A decimal with more integer digits than the column's precision allows causes
                    ' an arithmetic overflow error on the server. Extra fractional digits are
                    ' fitted to the column's scale.
                    If Not decOrderItemsOrdered.HasValue Then
                        sqlCommand.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = decOrderItemsOrdered
                    End If
                    If Not decOrderItemsPicked.HasValue Then
                        sqlCommand.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = decOrderItemsPicked
                    End If
                    If Not decOrderTotal.HasValue Then
                        sqlCommand.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = decOrderTotal
                    End If
                    If strCreditInvoiceNum Is Nothing Then
                        sqlCommand.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = strCreditInvoiceNum
                    End If
                    If strCreditNote Is Nothing Then
                        sqlCommand.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = strCreditNote
                    End If
                    If Not intCreditReasonID.HasValue Then
                        sqlCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
                    End If
                    If Not intSalesRepID.HasValue Then
                        sqlCommand.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = intSalesRepID
                    End If
                    If Not intFreightCompanyID.HasValue Then
                        sqlCommand.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
                    End If
                    ' OrderDiscount is bound as Money, unlike the Decimal columns, so its value is
                    ' limited to four decimal places on the server.
                    If Not decOrderDiscount.HasValue Then
                        sqlCommand.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = decOrderDiscount
                    End If
                    If Not intOrdersLocationID.HasValue Then
                        sqlCommand.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = intOrdersLocationID
                    End If
                    If Not blnOrderPrinted.HasValue Then
                        sqlCommand.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = blnOrderPrinted
                    End If
                    If Not dtOrderExportedDate.HasValue Then
                        sqlCommand.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = dtOrderExportedDate
                    End If
                    ' This is the only parameter bound as NVarChar, matching the OrderSource
                    ' column type.
                    If strOrderSource Is Nothing Then
                        sqlCommand.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = strOrderSource
                    End If
                    If Not decOrderTotalInc.HasValue Then
                        sqlCommand.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = decOrderTotalInc
                    End If
                    ' OrderCreditID passes through the same Decimal-with-DBNull pattern as the
                    ' amount columns, even though its name ends in ID.
                    If Not decOrderCreditID.HasValue Then
                        sqlCommand.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = decOrderCreditID
                    End If
                    If Not intOrderFreshCarton.HasValue Then
                        sqlCommand.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = intOrderFreshCarton
                    End If
                    If Not intOrderFrozenCarton.HasValue Then
                        sqlCommand.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = intOrderFrozenCarton
                    End If
                    If Not intOrderPalletCount.HasValue Then
                        sqlCommand.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = intOrderPalletCount
                    End If
                    If Not blnOrderIsFromStore.HasValue Then
                        sqlCommand.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = blnOrderIsFromStore
                    End If
                    ' The affected-row count returned here is discarded. A failed insert shows up
                    ' only as an exception, which skips the identity read below.
                    sqlCommand.ExecuteNonQuery()
                End Using
                ' iOrderID is declared outside the inner Using blocks, so it stays in scope until
                ' the Return after the identity command is disposed.
                Dim iOrderID As Integer
                ' This must run after the INSERT and on the same open connection. @@Identity
                ' reports the last identity value generated in this session, and a fresh
                ' connection would return NULL.
                Using sqlCommand As SqlCommand = New SqlCommand("SELECT @@Identity", sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    ' @@Identity comes back as a numeric value, and CInt converts it to Integer.
                    ' If the session generated no identity, the result is DBNull and CInt throws,
                    ' which the outer Catch wraps.
                    iOrderID = CInt(sqlCommand.ExecuteScalar())
                End Using
                ' The explicit Close happens before Return. The enclosing Using still disposes the
                ' connection on every exit path, including exceptions.
                sqlConnection.Close()
                ' Returning inside the Using still runs its disposal before control reaches the
                ' caller.
                Return iOrderID
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged instead of being wrapped. Callers and the
            ' runtime therefore still see a ThreadAbortException rather than an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the method and table name, and the original
            ' exception is kept as InnerException. For example, a timeout produces
            ' "clsRalbetoDbOrders.Insert: Error inserting record to table "Orders": " followed by
            ' the SqlException's own message.
            Throw New ApplicationException("clsRalbetoDbOrders.Insert: Error inserting record to table ""Orders"": " & ex.Message, ex)
        End Try
    End Function
End Class

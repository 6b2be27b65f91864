' Defines a strongly typed ADO.NET table and row for order records, nested inside
' clsRalbetoDbOrders. InitClass builds the column schema, and InitVars rebinds the cached m_dc
' column fields by name; the column properties, the row accessors and AddOrdersRow all depend on
' those cached fields. Every row the table creates comes from NewRowFromBuilder, so casts to
' clsRalbetoDrOrders anywhere in the table hold. Each row keeps a reference to its owning typed
' table, and its properties read and write through that table's column objects. The four row event
' overrides first run the standard DataTable events, then re-raise them with typed arguments when
' a handler is attached.
Partial Friend NotInheritable Class clsRalbetoDbOrders

Partial Friend Class clsRalbetoDtOrders
    Inherits TypedTableBase(Of clsRalbetoDrOrders)

    ''' <summary>
    ''' Each column property returns a DataColumn cached in a field, set by InitClass when the
    ''' schema is built or by InitVars after cloning. A property is only as current as the last of
    ''' those calls. This one is a nullable DateTime column.
    ''' </summary>
    Public ReadOnly Property OrderLockDateTimeColumn() As DataColumn
        Get
            Return m_dcOrderLockDateTime
        End Get
    End Property

    ''' <summary>
    ''' Nullable Boolean column, so a row can hold DBNull here as well as True or False.
    ''' </summary>
    Public ReadOnly Property OrderLockedColumn() As DataColumn
        Get
            Return m_dcOrderLocked
        End Get
    End Property

    Public ReadOnly Property OrderUploadedColumn() As DataColumn
        Get
            Return m_dcOrderUploaded
        End Get
    End Property

    ''' <summary>
    ''' Nullable DateTime column. AddOrdersRow always fills it, because its Date parameter cannot
    ''' carry DBNull.
    ''' </summary>
    Public ReadOnly Property OrderUpdatePackedDateColumn() As DataColumn
        Get
            Return m_dcOrderUpdatePackedDate
        End Get
    End Property

    ''' <summary>
    ''' This and OrderItemsPickedColumn are Decimal columns, so fractional quantities are allowed.
    ''' Both accept DBNull.
    ''' </summary>
    Public ReadOnly Property OrderItemsOrderedColumn() As DataColumn
        Get
            Return m_dcOrderItemsOrdered
        End Get
    End Property

    Public ReadOnly Property OrderItemsPickedColumn() As DataColumn
        Get
            Return m_dcOrderItemsPicked
        End Get
    End Property

    Public ReadOnly Property OrderTotalColumn() As DataColumn
        Get
            Return m_dcOrderTotal
        End Get
    End Property

    Public ReadOnly Property CreditInvoiceNumColumn() As DataColumn
        Get
            Return m_dcCreditInvoiceNum
        End Get
    End Property

    Public ReadOnly Property CreditNoteColumn() As DataColumn
        Get
            Return m_dcCreditNote
        End Get
    End Property

    ''' <summary>
    ''' This ID column and those for sales rep, freight company and location are Integer columns
    ''' that accept DBNull. A row may therefore leave any of them unset.
    ''' </summary>
    Public ReadOnly Property CreditReasonIDColumn() As DataColumn
        Get
            Return m_dcCreditReasonID
        End Get
    End Property

    Public ReadOnly Property SalesRepIDColumn() As DataColumn
        Get
            Return m_dcSalesRepID
        End Get
    End Property

    Public ReadOnly Property FreightCompanyIDColumn() As DataColumn
        Get
            Return m_dcFreightCompanyID
        End Get
    End Property

    Public ReadOnly Property OrderDiscountColumn() As DataColumn
        Get
            Return m_dcOrderDiscount
        End Get
    End Property

    Public ReadOnly Property OrdersLocationIDColumn() As DataColumn
        Get
            Return m_dcOrdersLocationID
        End Get
    End Property

    Public ReadOnly Property OrderPrintedColumn() As DataColumn
        Get
            Return m_dcOrderPrinted
        End Get
    End Property

    Public ReadOnly Property OrderExportedDateColumn() As DataColumn
        Get
            Return m_dcOrderExportedDate
        End Get
    End Property

    Public ReadOnly Property OrderSourceColumn() As DataColumn
        Get
            Return m_dcOrderSource
        End Get
    End Property

    Public ReadOnly Property OrderTotalIncColumn() As DataColumn
        Get
            Return m_dcOrderTotalInc
        End Get
    End Property

    ''' <summary>
    ''' The column behind this property is typed Decimal, not Integer like the other ID columns, so
    ''' values read from it come back as Decimal.
    ''' </summary>
    Public ReadOnly Property OrderCreditIDColumn() As DataColumn
        Get
            Return m_dcOrderCreditID
        End Get
    End Property

    Public ReadOnly Property OrderFreshCartonColumn() As DataColumn
        Get
            Return m_dcOrderFreshCarton
        End Get
    End Property

    Public ReadOnly Property OrderFrozenCartonColumn() As DataColumn
        Get
            Return m_dcOrderFrozenCarton
        End Get
    End Property

    Public ReadOnly Property OrderPalletCountColumn() As DataColumn
        Get
            Return m_dcOrderPalletCount
        End Get
    End Property

    Public ReadOnly Property OrderIsFromStoreColumn() As DataColumn
        Get
            Return m_dcOrderIsFromStore
        End Get
    End Property

    ''' <summary>
    ''' Counts every entry in Rows, which also includes rows marked Deleted but not yet accepted. It
    ''' can therefore be higher than the number of live orders.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return Me.Rows.Count
        End Get
    End Property

    ' Accesses the row at the specified index.
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrOrders
        Get
            ' Indexes Rows by position, so an index outside 0 to Count - 1 throws an
            ' IndexOutOfRangeException. The cast holds because NewRowFromBuilder creates every row
            ' in this table.
            Return CType(Me.Rows(index), clsRalbetoDrOrders)
        End Get
    End Property

    ' Occurs on every change to a row in the table.

    ' Occurs after a change to a row in the table has been committed.

    ' Occurs every time before a row is removed from the table.

    ' Occurs every time after a row is removed from the table.

    ' Adds a new row to the collection.
    Public Overloads Sub AddOrdersRow(ByVal row As clsRalbetoDrOrders)
        ' Rows.Add rejects a row that already belongs to a table or was created by another table.
        ' It also throws when a column with AllowDBNull False still holds DBNull, such as OrderID
        ' on a row fresh from NewOrdersRow.
        Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Builds, fills and adds a row in one call. Because every Date, Boolean, Integer and Decimal
    ''' parameter is a value type, this overload cannot leave a nullable column at DBNull. To keep a
    ''' column empty, use NewOrdersRow, set only the wanted fields, then call the other overload.
    ''' </summary>
    Public Overloads Function AddOrdersRow( _
                    ByVal OrderID As Integer, _
                    ByVal EmployeeID As Integer, _
                    ByVal OrderedDate As Date, _
                    ByVal OrderInstructions As String, _
                    ByVal OrderPackaged As Boolean, _
                    ByVal OrderPickup As Boolean, _
                    ByVal OrderCheckoutDate As Date, _
                    ByVal OrderInactive As Boolean, _
                    ByVal OrderNo As String, _
                    ByVal OrderHalfPackaged As Boolean, _
                    ByVal CompanyID As Integer, _
                    ByVal OrderNote As String, _
                    ByVal OrderDelivery As Boolean, _
                    ByVal OrderAccountID As String, _
                    ByVal OrderReady As Boolean, _
                    ByVal OrderExported As Boolean, _
                    ByVal OrderHookCount As Integer, _
                    ByVal OrderCartonCount As Integer, _
                    ByVal OrderSlip As Boolean, _
                    ByVal OrderLockDateTime As Date, _
                    ByVal OrderLocked As Boolean, _
                    ByVal OrderUploaded As Boolean, _
                    ByVal OrderUpdatePackedDate As Date, _
                    ByVal OrderItemsOrdered As Decimal, _
                    ByVal OrderItemsPicked As Decimal, _
                    ByVal OrderTotal As Decimal, _
                    ByVal CreditInvoiceNum As String, _
                    ByVal CreditNote As String, _
                    ByVal CreditReasonID As Integer, _
                    ByVal SalesRepID As Integer, _
                    ByVal FreightCompanyID As Integer, _
                    ByVal OrderDiscount As Decimal, _
                    ByVal OrdersLocationID As Integer, _
                    ByVal OrderPrinted As Boolean, _
                    ByVal OrderExportedDate As Date, _
                    ByVal OrderSource As String, _
                    ByVal OrderTotalInc As Decimal, _
                    ByVal OrderCreditID As Decimal, _
                    ByVal OrderFreshCarton As Integer, _
                    ByVal OrderFrozenCarton As Integer, _
                    ByVal OrderPalletCount As Integer, _
                    ByVal OrderIsFromStore As Boolean) As clsRalbetoDrOrders
        ' NewRow goes through NewRowFromBuilder, so the result is already a clsRalbetoDrOrders
        ' attached to this table's schema but not yet in Rows.
        Dim rowOrders As clsRalbetoDrOrders = CType(Me.NewRow, clsRalbetoDrOrders)
        ' ItemArray assigns values by position, so this array must list exactly as many values as
        ' the table has columns, in the order InitClass added them. Here that is 42 values, from
        ' OrderID through OrderIsFromStore. Swapping two entries silently stores data in the wrong
        ' column, or fails the type conversion when the types differ.
        Dim columnValuesArray() As Object = New Object() {OrderID, EmployeeID, OrderedDate, OrderInstructions, _
                    OrderPackaged, OrderPickup, OrderCheckoutDate, OrderInactive, OrderNo, OrderHalfPackaged, CompanyID, _
                    OrderNote, OrderDelivery, OrderAccountID, OrderReady, OrderExported, OrderHookCount, OrderCartonCount, OrderSlip, _
                    OrderLockDateTime, OrderLocked, OrderUploaded, OrderUpdatePackedDate, OrderItemsOrdered, OrderItemsPicked, _
                    OrderTotal, CreditInvoiceNum, CreditNote, CreditReasonID, SalesRepID, FreightCompanyID, OrderDiscount, _
                    OrdersLocationID, OrderPrinted, OrderExportedDate, OrderSource, OrderTotalInc, OrderCreditID, OrderFreshCarton, _
                    OrderFrozenCarton, OrderPalletCount, OrderIsFromStore}
        ' Setting ItemArray converts each value to its column's type and rejects the whole
        ' assignment if any one fails. A Nothing element counts as no value and leaves that column
        ' at its default.
        rowOrders.ItemArray = columnValuesArray
        ' Adding runs the column constraints and raises the changing and changed events, which
        ' reach OrdersRowChanging and OrdersRowChanged through the overrides below.
        Me.Rows.Add(rowOrders)
        Return rowOrders
    End Function

    ''' <summary>
    ''' MyBase.Clone copies the schema but not the rows, creating the new table through
    ''' CreateInstance.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
        Dim cln As clsRalbetoDtOrders = CType(MyBase.Clone, clsRalbetoDtOrders)
        ' Without this, the clone's cached m_dc fields would be empty or would still point at the
        ' original table's columns. Typed row properties on the clone would then index the wrong
        ' table.
        cln.InitVars()
        Return cln
    End Function

    Protected Overrides Function CreateInstance() As DataTable
        ' DataTable calls this whenever it needs a new table of the same kind, which keeps clones
        ' and copies typed as clsRalbetoDtOrders.
        Return New clsRalbetoDtOrders()
    End Function

    ''' <summary>
    ''' Looks up each column by its FieldName constant and stores it in the matching field. A name
    ''' that is not in the collection yields Nothing, and both the column property and the row
    ''' accessors for that column then fail. It must run whenever Columns has been replaced, as
    ''' after Clone.
    ''' </summary>
    Friend Sub InitVars()
        Me.m_dcOrderID = MyBase.Columns(FieldNameOrderID)
        Me.m_dcEmployeeID = MyBase.Columns(FieldNameEmployeeID)
        Me.m_dcOrderedDate = MyBase.Columns(FieldNameOrderedDate)
        Me.m_dcOrderInstructions = MyBase.Columns(FieldNameOrderInstructions)
        Me.m_dcOrderPackaged = MyBase.Columns(FieldNameOrderPackaged)
        Me.m_dcOrderPickup = MyBase.Columns(FieldNameOrderPickup)
        Me.m_dcOrderCheckoutDate = MyBase.Columns(FieldNameOrderCheckoutDate)
        Me.m_dcOrderInactive = MyBase.Columns(FieldNameOrderInactive)
        Me.m_dcOrderNo = MyBase.Columns(FieldNameOrderNo)
        Me.m_dcOrderHalfPackaged = MyBase.Columns(FieldNameOrderHalfPackaged)
        Me.m_dcCompanyID = MyBase.Columns(FieldNameCompanyID)
        Me.m_dcOrderNote = MyBase.Columns(FieldNameOrderNote)
        Me.m_dcOrderDelivery = MyBase.Columns(FieldNameOrderDelivery)
        Me.m_dcOrderAccountID = MyBase.Columns(FieldNameOrderAccountID)
        Me.m_dcOrderReady = MyBase.Columns(FieldNameOrderReady)
        Me.m_dcOrderExported = MyBase.Columns(FieldNameOrderExported)
        Me.m_dcOrderHookCount = MyBase.Columns(FieldNameOrderHookCount)
        Me.m_dcOrderCartonCount = MyBase.Columns(FieldNameOrderCartonCount)
        Me.m_dcOrderSlip = MyBase.Columns(FieldNameOrderSlip)
        Me.m_dcOrderLockDateTime = MyBase.Columns(FieldNameOrderLockDateTime)
        Me.m_dcOrderLocked = MyBase.Columns(FieldNameOrderLocked)
        Me.m_dcOrderUploaded = MyBase.Columns(FieldNameOrderUploaded)
        Me.m_dcOrderUpdatePackedDate = MyBase.Columns(FieldNameOrderUpdatePackedDate)
        Me.m_dcOrderItemsOrdered = MyBase.Columns(FieldNameOrderItemsOrdered)
        Me.m_dcOrderItemsPicked = MyBase.Columns(FieldNameOrderItemsPicked)
        Me.m_dcOrderTotal = MyBase.Columns(FieldNameOrderTotal)
        Me.m_dcCreditInvoiceNum = MyBase.Columns(FieldNameCreditInvoiceNum)
        Me.m_dcCreditNote = MyBase.Columns(FieldNameCreditNote)
        Me.m_dcCreditReasonID = MyBase.Columns(FieldNameCreditReasonID)
        Me.m_dcSalesRepID = MyBase.Columns(FieldNameSalesRepID)
        Me.m_dcFreightCompanyID = MyBase.Columns(FieldNameFreightCompanyID)
        Me.m_dcOrderDiscount = MyBase.Columns(FieldNameOrderDiscount)
        Me.m_dcOrdersLocationID = MyBase.Columns(FieldNameOrdersLocationID)
        Me.m_dcOrderPrinted = MyBase.Columns(FieldNameOrderPrinted)
        Me.m_dcOrderExportedDate = MyBase.Columns(FieldNameOrderExportedDate)
        Me.m_dcOrderSource = MyBase.Columns(FieldNameOrderSource)
        Me.m_dcOrderTotalInc = MyBase.Columns(FieldNameOrderTotalInc)
        Me.m_dcOrderCreditID = MyBase.Columns(FieldNameOrderCreditID)
        Me.m_dcOrderFreshCarton = MyBase.Columns(FieldNameOrderFreshCarton)
        Me.m_dcOrderFrozenCarton = MyBase.Columns(FieldNameOrderFrozenCarton)
        Me.m_dcOrderPalletCount = MyBase.Columns(FieldNameOrderPalletCount)
        Me.m_dcOrderIsFromStore = MyBase.Columns(FieldNameOrderIsFromStore)
    End Sub

    ''' <summary>
    ''' Creates the full schema in one fixed order, and that order is the positional layout
    ''' AddOrdersRow relies on. No column gets an expression, and MappingType.Element makes each one
    ''' serialize as a child XML element.
    ''' </summary>
    Private Sub InitClass()
        Me.m_dcOrderID = New DataColumn(FieldNameOrderID, GetType(Integer), Nothing, System.Data.MappingType.Element)
        ' OrderID through OrderHalfPackaged, plus OrderNote and OrderDelivery, are the 12 columns
        ' with AllowDBNull False. A row must give each of them a value before Rows.Add accepts it.
        Me.m_dcOrderID.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderID)
        Me.m_dcEmployeeID = New DataColumn(FieldNameEmployeeID, GetType(Integer), Nothing, System.Data.MappingType.Element)
        Me.m_dcEmployeeID.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcEmployeeID)
        Me.m_dcOrderedDate = New DataColumn(FieldNameOrderedDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderedDate.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderedDate)
        Me.m_dcOrderInstructions = New DataColumn(FieldNameOrderInstructions, GetType(String), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderInstructions.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderInstructions)
        Me.m_dcOrderPackaged = New DataColumn(FieldNameOrderPackaged, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderPackaged.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderPackaged)
        Me.m_dcOrderPickup = New DataColumn(FieldNameOrderPickup, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderPickup.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderPickup)
        Me.m_dcOrderCheckoutDate = New DataColumn(FieldNameOrderCheckoutDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderCheckoutDate.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderCheckoutDate)
        Me.m_dcOrderInactive = New DataColumn(FieldNameOrderInactive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderInactive.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderInactive)
        Me.m_dcOrderNo = New DataColumn(FieldNameOrderNo, GetType(String), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderNo.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderNo)
        Me.m_dcOrderHalfPackaged = New DataColumn(FieldNameOrderHalfPackaged, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderHalfPackaged.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderHalfPackaged)
        Me.m_dcCompanyID = New DataColumn(FieldNameCompanyID, GetType(Integer), Nothing, System.Data.MappingType.Element)
        ' CompanyID is the first column that accepts DBNull. Every column added after it also
        ' accepts DBNull, except OrderNote and OrderDelivery.
        Me.m_dcCompanyID.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcCompanyID)
        Me.m_dcOrderNote = New DataColumn(FieldNameOrderNote, GetType(String), Nothing, System.Data.MappingType.Element)
        ' OrderNote is required even though the columns around it are optional. A Nothing note
        ' passed to AddOrdersRow therefore makes the add fail.
        Me.m_dcOrderNote.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderNote)
        Me.m_dcOrderDelivery = New DataColumn(FieldNameOrderDelivery, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderDelivery.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderDelivery)
        Me.m_dcOrderAccountID = New DataColumn(FieldNameOrderAccountID, GetType(String), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderAccountID.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderAccountID)
        Me.m_dcOrderReady = New DataColumn(FieldNameOrderReady, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderReady.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderReady)
        Me.m_dcOrderExported = New DataColumn(FieldNameOrderExported, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderExported.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderExported)
        Me.m_dcOrderHookCount = New DataColumn(FieldNameOrderHookCount, GetType(Integer), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderHookCount.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderHookCount)
        Me.m_dcOrderCartonCount = New DataColumn(FieldNameOrderCartonCount, GetType(Integer), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderCartonCount.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderCartonCount)
        Me.m_dcOrderSlip = New DataColumn(FieldNameOrderSlip, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderSlip.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderSlip)
        Me.m_dcOrderLockDateTime = New DataColumn(FieldNameOrderLockDateTime, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderLockDateTime.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderLockDateTime)
        Me.m_dcOrderLocked = New DataColumn(FieldNameOrderLocked, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderLocked.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderLocked)
        Me.m_dcOrderUploaded = New DataColumn(FieldNameOrderUploaded, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderUploaded.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderUploaded)
        Me.m_dcOrderUpdatePackedDate = New DataColumn(FieldNameOrderUpdatePackedDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderUpdatePackedDate.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderUpdatePackedDate)
        Me.m_dcOrderItemsOrdered = New DataColumn(FieldNameOrderItemsOrdered, GetType(Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderItemsOrdered.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderItemsOrdered)
        Me.m_dcOrderItemsPicked = New DataColumn(FieldNameOrderItemsPicked, GetType(Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderItemsPicked.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderItemsPicked)
        Me.m_dcOrderTotal = New DataColumn(FieldNameOrderTotal, GetType(Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderTotal.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderTotal)
        Me.m_dcCreditInvoiceNum = New DataColumn(FieldNameCreditInvoiceNum, GetType(String), Nothing, System.Data.MappingType.Element)
        Me.m_dcCreditInvoiceNum.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcCreditInvoiceNum)
        Me.m_dcCreditNote = New DataColumn(FieldNameCreditNote, GetType(String), Nothing, System.Data.MappingType.Element)
        Me.m_dcCreditNote.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcCreditNote)
        Me.m_dcCreditReasonID = New DataColumn(FieldNameCreditReasonID, GetType(Integer), Nothing, System.Data.MappingType.Element)
        Me.m_dcCreditReasonID.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcCreditReasonID)
        Me.m_dcSalesRepID = New DataColumn(FieldNameSalesRepID, GetType(Integer), Nothing, System.Data.MappingType.Element)
        Me.m_dcSalesRepID.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcSalesRepID)
        Me.m_dcFreightCompanyID = New DataColumn(FieldNameFreightCompanyID, GetType(Integer), Nothing, System.Data.MappingType.Element)
        Me.m_dcFreightCompanyID.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcFreightCompanyID)
        Me.m_dcOrderDiscount = New DataColumn(FieldNameOrderDiscount, GetType(Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderDiscount.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderDiscount)
        Me.m_dcOrdersLocationID = New DataColumn(FieldNameOrdersLocationID, GetType(Integer), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrdersLocationID.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrdersLocationID)
        Me.m_dcOrderPrinted = New DataColumn(FieldNameOrderPrinted, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderPrinted.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderPrinted)
        Me.m_dcOrderExportedDate = New DataColumn(FieldNameOrderExportedDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderExportedDate.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderExportedDate)
        Me.m_dcOrderSource = New DataColumn(FieldNameOrderSource, GetType(String), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderSource.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderSource)
        Me.m_dcOrderTotalInc = New DataColumn(FieldNameOrderTotalInc, GetType(Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderTotalInc.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderTotalInc)
        ' OrderCreditID is declared Decimal, unlike the Integer ID columns around it. This matches
        ' the Decimal parameter in AddOrdersRow and the return type of OrderCreditIDColumn.
        Me.m_dcOrderCreditID = New DataColumn(FieldNameOrderCreditID, GetType(Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderCreditID.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderCreditID)
        Me.m_dcOrderFreshCarton = New DataColumn(FieldNameOrderFreshCarton, GetType(Integer), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderFreshCarton.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderFreshCarton)
        Me.m_dcOrderFrozenCarton = New DataColumn(FieldNameOrderFrozenCarton, GetType(Integer), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderFrozenCarton.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderFrozenCarton)
        Me.m_dcOrderPalletCount = New DataColumn(FieldNameOrderPalletCount, GetType(Integer), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderPalletCount.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderPalletCount)
        ' OrderIsFromStore is the last column added, which makes it the final element of the
        ' AddOrdersRow value array.
        Me.m_dcOrderIsFromStore = New DataColumn(FieldNameOrderIsFromStore, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderIsFromStore.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderIsFromStore)
    End Sub

    ' Creates a new row.
    Public Function NewOrdersRow() As clsRalbetoDrOrders
        ' The new row is detached: it is not in Rows and raises no events until it is added. Its
        ' columns start at their defaults, which here is DBNull for all of them.
        Return CType(Me.NewRow, clsRalbetoDrOrders)
    End Function

    ' Overridden. Creates a new row using a DataRowBuilder.
    Protected Overrides Function NewRowFromBuilder(ByVal builder As Data.DataRowBuilder) As Data.DataRow
        ' Every row the table creates passes through here, which is why the casts to
        ' clsRalbetoDrOrders in Item, NewOrdersRow and the event overrides hold.
        Return New clsRalbetoDrOrders(builder)
    End Function

    ' Overridden from DataTable. Used by the DataTable's internal architecture to
    ' get the runtime type of the Row.
    Protected Overrides Function GetRowType() As System.Type
        ' Lets DataTable allocate arrays and other internals with the typed row class instead of
        ' plain DataRow.
        Return GetType(clsRalbetoDrOrders)
    End Function

    ' Overridden from DataTable. Used by the DataTable's internal architecture to
    ' properly raise our custom OrdersRowChanged event.
    Protected Overrides Sub OnRowChanged(ByVal e As Data.DataRowChangeEventArgs)
        ' The base call runs first, so handlers on the standard RowChanged event see the change
        ' before typed OrdersRowChanged handlers do.
        MyBase.OnRowChanged(e)
        ' OrdersRowChangedEvent is the backing delegate field Visual Basic creates for the
        ' OrdersRowChanged event. Testing it avoids allocating event arguments when nobody is
        ' subscribed.
        If (Not (Me.OrdersRowChangedEvent) Is Nothing) Then
            RaiseEvent OrdersRowChanged(Me, New clsRalbetoDtOrdersRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrders), e.Action))
        End If
    End Sub

    ''' <summary>
    ''' Raised before a change is committed. A handler on either the base or the typed event can
    ''' throw to stop the change.
    ''' </summary>
    Protected Overrides Sub OnRowChanging(ByVal e As Data.DataRowChangeEventArgs)
        MyBase.OnRowChanging(e)
        If (Not (Me.OrdersRowChangingEvent) Is Nothing) Then
            RaiseEvent OrdersRowChanging(Me, New clsRalbetoDtOrdersRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrders), e.Action))
        End If
    End Sub

    ''' <summary>
    ''' By the time this runs, the row is in the Deleted state. Handlers can read its original
    ''' values but not its current ones.
    ''' </summary>
    Protected Overrides Sub OnRowDeleted(ByVal e As Data.DataRowChangeEventArgs)
        MyBase.OnRowDeleted(e)
        If (Not (Me.OrdersRowDeletedEvent) Is Nothing) Then
            RaiseEvent OrdersRowDeleted(Me, New clsRalbetoDtOrdersRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrders), e.Action))
        End If
    End Sub

    ''' <summary>
    ''' Runs before a row is marked Deleted, in the same base-then-typed order as the other
    ''' overrides.
    ''' </summary>
    Protected Overrides Sub OnRowDeleting(ByVal e As Data.DataRowChangeEventArgs)
        MyBase.OnRowDeleting(e)
        If (Not (Me.OrdersRowDeletingEvent) Is Nothing) Then
            RaiseEvent OrdersRowDeleting(Me, New clsRalbetoDtOrdersRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrders), e.Action))
        End If
    End Sub

    ' Removes a row from the collection.
    Public Sub RemoveOrdersRow(ByVal row As clsRalbetoDrOrders)
        ' Rows.Remove takes the row out of the collection at once instead of marking it Deleted. A
        ' data adapter will then issue no delete for it, unlike calling Delete on the row.
        Me.Rows.Remove(row)
    End Sub

    ''' <summary>
    ''' Signature shared by the four typed row events, whose arguments carry the row already cast to
    ''' clsRalbetoDrOrders along with the DataRowAction.
    ''' </summary>
    Public Delegate Sub OrdersRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtOrdersRowChangeEventArgs)

End Class

' Represents strongly named DataRow class.
Partial Friend Class clsRalbetoDrOrders
    Inherits DataRow

    ''' <summary>
    ''' Cached owning table, so each property can reach its typed column without casting Table on
    ''' every access.
    ''' </summary>
    Private m_dtOrders As clsRalbetoDtOrders

    ''' <summary>
    ''' DataTable calls this constructor through NewRowFromBuilder. The DataRowBuilder ties the row
    ''' to the table's schema and storage.
    ''' </summary>
    Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
        ' The cast holds because only clsRalbetoDtOrders creates these rows, through
        ' NewRowFromBuilder.
        Me.m_dtOrders = CType(Me.Table, clsRalbetoDtOrders)
    End Sub

#Region "Row Specific Code"

    Public Property OrderID() As Integer
        Get
            ' Reads the current version through the column object. A detached row fresh from
            ' NewOrdersRow holds DBNull here, so CType throws an InvalidCastException until
            ' OrderID has been set. Reading a Deleted row's current value throws too.
            Return CType(Me(Me.m_dtOrders.OrderIDColumn), Integer)
        End Get
        Set(ByVal value As Integer)
            ' Writing through the column indexer converts the value to Integer and, for a row in
            ' the table, raises the changing and changed events.
            Me(Me.m_dtOrders.OrderIDColumn) = value
        End Set
    End Property

    Public Property EmployeeID() As Integer
        Get
            ' Same pattern as OrderID: DBNull on an unset row makes this cast throw, even though
            ' the column itself rejects DBNull once the row is added.
            Return CType(Me(Me.m_dtOrders.EmployeeIDColumn), Integer)
        End Get
        Set(ByVal value As Integer)
            ' Assigning an Integer can never store DBNull, so this setter alone cannot clear
            ' EmployeeID.
            Me(Me.m_dtOrders.EmployeeIDColumn) = value
        End Set
    End Property

#End Region

End Class

End Class

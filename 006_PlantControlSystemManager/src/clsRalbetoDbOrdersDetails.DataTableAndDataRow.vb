' Defines a typed order-line table and its row type, nested in clsRalbetoDbOrdersDetails. The
' table builds sixteen columns in InitClass from the outer class's field-name constants and keeps
' a reference to each in a field. Rows made by NewRow pass through NewRowFromBuilder, so each is a
' clsRalbetoDrOrdersDetails that caches its table and reads values through those column fields.
' The column fields must be bound, by InitClass or by InitVars after deserialization or cloning,
' before any row accessor runs. The base DataTable row events are re-raised as typed events with
' typed argument objects.
Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails
''' <summary>
''' Typed table of order lines. Every row it creates is a clsRalbetoDrOrdersDetails, because
''' NewRowFromBuilder builds that type, so the CType casts on Rows and e.Row succeed.
''' </summary>
Friend Class clsRalbetoDtOrdersDetails
    Inherits TypedTableBase(Of clsRalbetoDrOrdersDetails)
    ''' <summary>
    ''' Column references shared with every row's accessors, which index by these objects rather
    ''' than by name. InitClass sets them when building a new table and InitVars rebinds them by
    ''' name; a field left Nothing makes the matching row property fail.
    ''' </summary>
    Private m_dcOrderID As DataColumn
    Private m_dcProductID As DataColumn
    Private m_dcOrderItemType As DataColumn
    Private m_dcItemUnitPrice As DataColumn
    Private m_dcItemQuantity As DataColumn
    Private m_dcOrderItemWeight As DataColumn
    Private m_dcProductPick As DataColumn
    Private m_dcPriceChangeReason As DataColumn
    Private m_dcOrderItemWeightBased As DataColumn
    Private m_dcInPickingList As DataColumn
    Private m_dcOrderItemNote As DataColumn
    Private m_dcOrderItemQuantity As DataColumn
    Private m_dcOrderDetailsID As DataColumn
    Private m_dcOrderItemPickInfo As DataColumn
    Private m_dcOrderItemStatusCode As DataColumn
    Private m_dcOrderItemReady As DataColumn

    ''' <summary>
    ''' Builds an empty table named OrdersDetails with all sixteen columns. InitClass runs between
    ''' BeginInit and EndInit, so the column additions happen while the table is in its
    ''' initialization state.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.TableName = "OrdersDetails"
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies only the table-level settings of an existing table and creates no columns, so the
    ''' column fields stay Nothing until InitVars runs on a table that has the expected columns.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
        MyBase.New()
        Me.TableName = table.TableName
        ' CaseSensitive, Locale and Namespace are copied only when the source overrides its
        ' DataSet's value; otherwise the new table keeps its own setting. The comparisons read
        ' table.DataSet, so the source must belong to a DataSet.
        If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
            Me.CaseSensitive = table.CaseSensitive
        End If
        If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
            Me.Locale = table.Locale
        End If
        If (table.Namespace <> table.DataSet.Namespace) Then
            Me.Namespace = table.Namespace
        End If
        ' Prefix and MinimumCapacity are copied unconditionally.
        Me.Prefix = table.Prefix
        Me.MinimumCapacity = table.MinimumCapacity
    End Sub

    ''' <summary>
    ''' The base constructor restores the columns from the serialized data. InitVars then binds the
    ''' column fields to them by name, because InitClass does not run on this path.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        Me.InitVars()
    End Sub

    Public ReadOnly Property OrderIDColumn() As DataColumn
        Get
            Return m_dcOrderID
        End Get
    End Property

    Public ReadOnly Property ProductIDColumn() As DataColumn
        Get
            Return m_dcProductID
        End Get
    End Property

    Public ReadOnly Property OrderItemTypeColumn() As DataColumn
        Get
            Return m_dcOrderItemType
        End Get
    End Property

    Public ReadOnly Property ItemUnitPriceColumn() As DataColumn
        Get
            Return m_dcItemUnitPrice
        End Get
    End Property

    Public ReadOnly Property ItemQuantityColumn() As DataColumn
        Get
            Return m_dcItemQuantity
        End Get
    End Property

    Public ReadOnly Property OrderItemWeightColumn() As DataColumn
        Get
            Return m_dcOrderItemWeight
        End Get
    End Property

    Public ReadOnly Property ProductPickColumn() As DataColumn
        Get
            Return m_dcProductPick
        End Get
    End Property

    Public ReadOnly Property PriceChangeReasonColumn() As DataColumn
        Get
            Return m_dcPriceChangeReason
        End Get
    End Property

    Public ReadOnly Property OrderItemWeightBasedColumn() As DataColumn
        Get
            Return m_dcOrderItemWeightBased
        End Get
    End Property

    Public ReadOnly Property InPickingListColumn() As DataColumn
        Get
            Return m_dcInPickingList
        End Get
    End Property

    Public ReadOnly Property OrderItemNoteColumn() As DataColumn
        Get
            Return m_dcOrderItemNote
        End Get
    End Property

    Public ReadOnly Property OrderItemQuantityColumn() As DataColumn
        Get
            Return m_dcOrderItemQuantity
        End Get
    End Property

    Public ReadOnly Property OrderDetailsIDColumn() As DataColumn
        Get
            Return m_dcOrderDetailsID
        End Get
    End Property

    Public ReadOnly Property OrderItemPickInfoColumn() As DataColumn
        Get
            Return m_dcOrderItemPickInfo
        End Get
    End Property

    Public ReadOnly Property OrderItemStatusCodeColumn() As DataColumn
        Get
            Return m_dcOrderItemStatusCode
        End Get
    End Property

    Public ReadOnly Property OrderItemReadyColumn() As DataColumn
        Get
            Return m_dcOrderItemReady
        End Get
    End Property

    ''' <summary>
    ''' Same value as Rows.Count, including rows marked deleted but not yet accepted.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return Me.Rows.Count
        End Get
    End Property

    ''' <summary>
    ''' Indexes into Rows and casts to the typed row; an index outside 0 to Count - 1 fails in Rows
    ''' before the cast.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrOrdersDetails
        Get
            Return CType(Me.Rows(index), clsRalbetoDrOrdersDetails)
        End Get
    End Property

    ''' <summary>
    ''' Typed counterparts of the base RowChanging, RowChanged, RowDeleting and RowDeleted events,
    ''' raised by the On... overrides below after the base event has fired.
    ''' </summary>
    Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler

    Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler

    Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

    Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler

    ''' <summary>
    ''' The row must be detached and created by this table, for example by NewOrdersDetailsRow.
    ''' Rows.Add rejects a row that already belongs to a table.
    ''' </summary>
    Public Overloads Sub AddOrdersDetailsRow(ByVal row As clsRalbetoDrOrdersDetails)
        Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Creates, fills and appends a row in one call and returns it, so it is already attached when
    ''' the caller receives it.
    ''' </summary>
    Public Overloads Function AddOrdersDetailsRow(ByVal OrderID As Integer, ByVal ProductID As Integer, ByVal OrderItemType As String, ByVal ItemUnitPrice As Decimal, ByVal ItemQuantity As Decimal, ByVal OrderItemWeight As Decimal, ByVal ProductPick As Boolean, _
    ByVal PriceChangeReason As String, ByVal OrderItemWeightBased As Boolean, ByVal InPickingList As Boolean, ByVal OrderItemNote As String, ByVal OrderItemQuantity As Decimal, ByVal OrderDetailsID As Integer, ByVal OrderItemPickInfo As String, ByVal OrderItemStatusCode As String, ByVal OrderItemReady As Boolean) As clsRalbetoDrOrdersDetails
        ' NewRow goes through NewRowFromBuilder, which is why the cast to the typed row holds.
        Dim rowOrdersDetailsRow As clsRalbetoDrOrdersDetails = CType(Me.NewRow, clsRalbetoDrOrdersDetails)
        ' Positions must match the order in which InitClass adds columns, because ItemArray
        ' assigns by index. For example OrderDetailsID is the 13th argument, index 12, and the
        ' 13th column added; reordering arguments or columns would store values in the wrong
        ' columns.
        Dim columnValuesArray() As Object = New Object() {OrderID, ProductID, OrderItemType, ItemUnitPrice, ItemQuantity, OrderItemWeight, ProductPick, PriceChangeReason, OrderItemWeightBased, InPickingList, OrderItemNote, OrderItemQuantity, OrderDetailsID, OrderItemPickInfo, OrderItemStatusCode, OrderItemReady}
        rowOrdersDetailsRow.ItemArray = columnValuesArray
        ' Adding raises the changing and changed events with Action Add, which reach the typed
        ' events through the overrides below.
        Me.Rows.Add(rowOrdersDetailsRow)
        Return rowOrdersDetailsRow
    End Function

    ''' <summary>
    ''' MyBase.Clone builds the new table through CreateInstance and copies the schema. InitVars
    ''' then binds the clone's column fields by name to the clone's own Columns collection, so its
    ''' row accessors read the clone's columns.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
        Dim cln As clsRalbetoDtOrdersDetails = CType(MyBase.Clone, clsRalbetoDtOrdersDetails)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Returning this type ensures that clones and other base-created copies are typed tables whose
    ''' rows come from NewRowFromBuilder.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
        Return New clsRalbetoDtOrdersDetails()
    End Function

    ''' <summary>
    ''' Looks each column up by the same field-name constant InitClass used to create it, so
    ''' renaming a constant in one place only breaks this binding. A missing column leaves its field
    ''' Nothing.
    ''' </summary>
    Friend Sub InitVars()
        Me.m_dcOrderID = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameOrderID)
        Me.m_dcProductID = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameProductID)
        Me.m_dcOrderItemType = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameOrderItemType)
        Me.m_dcItemUnitPrice = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameItemUnitPrice)
        Me.m_dcItemQuantity = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameItemQuantity)
        Me.m_dcOrderItemWeight = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameOrderItemWeight)
        Me.m_dcProductPick = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameProductPick)
        Me.m_dcPriceChangeReason = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNamePriceChangeReason)
        Me.m_dcOrderItemWeightBased = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameOrderItemWeightBased)
        Me.m_dcInPickingList = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameInPickingList)
        Me.m_dcOrderItemNote = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameOrderItemNote)
        Me.m_dcOrderItemQuantity = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameOrderItemQuantity)
        Me.m_dcOrderDetailsID = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameOrderDetailsID)
        Me.m_dcOrderItemPickInfo = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameOrderItemPickInfo)
        Me.m_dcOrderItemStatusCode = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameOrderItemStatusCode)
        Me.m_dcOrderItemReady = MyBase.Columns(clsRalbetoDbOrdersDetails.FieldNameOrderItemReady)
    End Sub

    ''' <summary>
    ''' Creates the columns in the fixed order that AddOrdersDetailsRow's value array relies on. The
    ''' first eleven columns reject DBNull and the last five accept it. No column sets a
    ''' DefaultValue, so a new row starts with DBNull everywhere.
    ''' </summary>
    Private Sub InitClass()
        Me.m_dcOrderID = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameOrderID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderID.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderID)
        Me.m_dcProductID = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameProductID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
        Me.m_dcProductID.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcProductID)
        Me.m_dcOrderItemType = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameOrderItemType, GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderItemType.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderItemType)
        Me.m_dcItemUnitPrice = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameItemUnitPrice, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcItemUnitPrice.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcItemUnitPrice)
        Me.m_dcItemQuantity = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameItemQuantity, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcItemQuantity.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcItemQuantity)
        Me.m_dcOrderItemWeight = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameOrderItemWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderItemWeight.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderItemWeight)
        Me.m_dcProductPick = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameProductPick, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcProductPick.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcProductPick)
        Me.m_dcPriceChangeReason = New DataColumn(clsRalbetoDbOrdersDetails.FieldNamePriceChangeReason, GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcPriceChangeReason.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcPriceChangeReason)
        Me.m_dcOrderItemWeightBased = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameOrderItemWeightBased, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderItemWeightBased.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderItemWeightBased)
        Me.m_dcInPickingList = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameInPickingList, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcInPickingList.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcInPickingList)
        Me.m_dcOrderItemNote = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameOrderItemNote, GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderItemNote.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcOrderItemNote)
        Me.m_dcOrderItemQuantity = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameOrderItemQuantity, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
        ' Starting here, columns allow DBNull; the row class exposes Is...Null and Set...Null
        ' helpers for this column and for OrderDetailsID and OrderItemPickInfo.
        Me.m_dcOrderItemQuantity.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderItemQuantity)
        Me.m_dcOrderDetailsID = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameOrderDetailsID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderDetailsID.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderDetailsID)
        Me.m_dcOrderItemPickInfo = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameOrderItemPickInfo, GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderItemPickInfo.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderItemPickInfo)
        Me.m_dcOrderItemStatusCode = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameOrderItemStatusCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderItemStatusCode.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderItemStatusCode)
        Me.m_dcOrderItemReady = New DataColumn(clsRalbetoDbOrdersDetails.FieldNameOrderItemReady, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcOrderItemReady.AllowDBNull = True
        MyBase.Columns.Add(Me.m_dcOrderItemReady)
    End Sub

    ''' <summary>
    ''' Returns a detached typed row that is not counted in Rows until AddOrdersDetailsRow is
    ''' called. Every non-null column must be set first, because adding a row that still holds
    ''' DBNull in such a column raises NoNullAllowedException.
    ''' </summary>
    Public Function NewOrdersDetailsRow() As clsRalbetoDrOrdersDetails
        Return CType(Me.NewRow, clsRalbetoDrOrdersDetails)
    End Function

    ''' <summary>
    ''' The DataTable calls this for every new row, which is what makes each row in this table a
    ''' clsRalbetoDrOrdersDetails.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New clsRalbetoDrOrdersDetails(builder)
    End Function

    ''' <summary>
    ''' Tells the base table which element type to use when it creates row arrays.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
        Return GetType(clsRalbetoDrOrdersDetails)
    End Function

    ''' <summary>
    ''' Base handlers run first, then the typed event.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
        MyBase.OnRowChanged(e)
        ' The backing delegate is tested first, so no typed argument object is allocated when
        ' nobody is subscribed; the same pattern is used in the three overrides below.
        If (Not (Me.OrdersDetailsRowChangedEvent) Is Nothing) Then
            RaiseEvent OrdersDetailsRowChanged(Me, New clsRalbetoDtOrdersDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersDetails), e.Action))
        End If
    End Sub

    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
        MyBase.OnRowChanging(e)
        If (Not (Me.OrdersDetailsRowChangingEvent) Is Nothing) Then
            RaiseEvent OrdersDetailsRowChanging(Me, New clsRalbetoDtOrdersDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersDetails), e.Action))
        End If
    End Sub

    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
        MyBase.OnRowDeleted(e)
        If (Not (Me.OrdersDetailsRowDeletedEvent) Is Nothing) Then
            RaiseEvent OrdersDetailsRowDeleted(Me, New clsRalbetoDtOrdersDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersDetails), e.Action))
        End If
    End Sub

    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
        MyBase.OnRowDeleting(e)
        If (Not (Me.OrdersDetailsRowDeletingEvent) Is Nothing) Then
            RaiseEvent OrdersDetailsRowDeleting(Me, New clsRalbetoDtOrdersDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersDetails), e.Action))
        End If
    End Sub

    ''' <summary>
    ''' Rows.Remove detaches the row at once instead of marking it deleted, so no deleted row
    ''' version remains for AcceptChanges or an adapter update.
    ''' </summary>
    Public Sub RemoveOrdersDetailsRow(ByVal row As clsRalbetoDrOrdersDetails)
        Me.Rows.Remove(row)
    End Sub

    ''' <summary>
    ''' Handler signature for the four typed events; e carries the typed row and the DataRowAction.
    ''' </summary>
    Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtOrdersDetailsRowChangeEventArgs)
End Class
Partial Friend Class clsRalbetoDrOrdersDetails
    Inherits DataRow
    ''' <summary>
    ''' The owning typed table, cached so each accessor can reach its column object directly.
    ''' </summary>
    Private m_dtOrdersDetails As clsRalbetoDtOrdersDetails

    Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
        ' Builder rows always belong to a clsRalbetoDtOrdersDetails, so this cast holds.
        Me.m_dtOrdersDetails = CType(Me.Table, clsRalbetoDtOrdersDetails)
    End Sub

    ''' <summary>
    ''' Properties for non-null columns cast the stored value directly. On a new row whose column
    ''' has not been assigned the value is still DBNull, and the cast throws InvalidCastException.
    ''' </summary>
    Public Property OrderID() As Integer
        Get
            Return CType(Me(Me.m_dtOrdersDetails.OrderIDColumn), Integer)
        End Get
        Set(ByVal value As Integer)
            Me(Me.m_dtOrdersDetails.OrderIDColumn) = value
        End Set
    End Property

    Public Property ProductID() As Integer
        Get
            Return CType(Me(Me.m_dtOrdersDetails.ProductIDColumn), Integer)
        End Get
        Set(ByVal value As Integer)
            Me(Me.m_dtOrdersDetails.ProductIDColumn) = value
        End Set
    End Property

    Public Property OrderItemType() As String
        Get
            Return CType(Me(Me.m_dtOrdersDetails.OrderItemTypeColumn), String)
        End Get
        Set(ByVal value As String)
            ' The column rejects DBNull, so assigning Nothing here does not clear the value the
            ' way Set...Null does for a nullable column.
            Me(Me.m_dtOrdersDetails.OrderItemTypeColumn) = value
        End Set
    End Property

    Public Property ItemUnitPrice() As Decimal
        Get
            Return CType(Me(Me.m_dtOrdersDetails.ItemUnitPriceColumn), Decimal)
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtOrdersDetails.ItemUnitPriceColumn) = value
        End Set
    End Property

    Public Property ItemQuantity() As Decimal
        Get
            Return CType(Me(Me.m_dtOrdersDetails.ItemQuantityColumn), Decimal)
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtOrdersDetails.ItemQuantityColumn) = value
        End Set
    End Property

    Public Property OrderItemWeight() As Decimal
        Get
            Return CType(Me(Me.m_dtOrdersDetails.OrderItemWeightColumn), Decimal)
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtOrdersDetails.OrderItemWeightColumn) = value
        End Set
    End Property

    Public Property ProductPick() As Boolean
        Get
            Return CType(Me(Me.m_dtOrdersDetails.ProductPickColumn), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me(Me.m_dtOrdersDetails.ProductPickColumn) = value
        End Set
    End Property

    Public Property PriceChangeReason() As String
        Get
            Return CType(Me(Me.m_dtOrdersDetails.PriceChangeReasonColumn), String)
        End Get
        Set(ByVal value As String)
            Me(Me.m_dtOrdersDetails.PriceChangeReasonColumn) = value
        End Set
    End Property

    Public Property OrderItemWeightBased() As Boolean
        Get
            Return CType(Me(Me.m_dtOrdersDetails.OrderItemWeightBasedColumn), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me(Me.m_dtOrdersDetails.OrderItemWeightBasedColumn) = value
        End Set
    End Property

    Public Property InPickingList() As Boolean
        Get
            Return CType(Me(Me.m_dtOrdersDetails.InPickingListColumn), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me(Me.m_dtOrdersDetails.InPickingListColumn) = value
        End Set
    End Property

    Public Property OrderItemNote() As String
        Get
            Return CType(Me(Me.m_dtOrdersDetails.OrderItemNoteColumn), String)
        End Get
        Set(ByVal value As String)
            Me(Me.m_dtOrdersDetails.OrderItemNoteColumn) = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable column: check IsOrderItemQuantityNull before reading, because a DBNull value makes
    ''' the getter throw.
    ''' </summary>
    Public Property OrderItemQuantity() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtOrdersDetails.OrderItemQuantityColumn), Decimal)
            Catch e As InvalidCastException
                ' A DBNull value cannot be cast to Decimal, so the InvalidCastException is
                ' rethrown as StrongTypingException, with the original kept as the inner
                ' exception.
                Throw New StrongTypingException("The value for column 'OrderItemQuantity' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtOrdersDetails.OrderItemQuantityColumn) = value
        End Set
    End Property

    ''' <summary>
    ''' The only way to test this column for null without risking the exception from the property
    ''' getter.
    ''' </summary>
    Public Function IsOrderItemQuantityNull() As Boolean
        Return Me.IsNull(Me.m_dtOrdersDetails.OrderItemQuantityColumn)
    End Function

    ''' <summary>
    ''' Writes DBNull.Value; assigning a Decimal through the property can only store a number, so
    ''' this is the way to clear the column.
    ''' </summary>
    Public Sub SetOrderItemQuantityNull()
        Me(Me.m_dtOrdersDetails.OrderItemQuantityColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable column: a row filled without an OrderDetailsID holds DBNull here, so call
    ''' IsOrderDetailsIDNull before reading.
    ''' </summary>
    Public Property OrderDetailsID() As Integer
        Get
            Try
                Return CType(Me(Me.m_dtOrdersDetails.OrderDetailsIDColumn), Integer)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'OrderDetailsID' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Integer)
            Me(Me.m_dtOrdersDetails.OrderDetailsIDColumn) = value
        End Set
    End Property

    Public Function IsOrderDetailsIDNull() As Boolean
        Return Me.IsNull(Me.m_dtOrdersDetails.OrderDetailsIDColumn)
    End Function

    Public Sub SetOrderDetailsIDNull()
        ' Clears the column to DBNull, after which IsOrderDetailsIDNull returns True and the
        ' property getter throws.
        Me(Me.m_dtOrdersDetails.OrderDetailsIDColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable string column. A DBNull value throws StrongTypingException instead of returning
    ''' Nothing, so test IsOrderItemPickInfoNull first.
    ''' </summary>
    Public Property OrderItemPickInfo() As String
        Get
            Try
                Return CType(Me(Me.m_dtOrdersDetails.OrderItemPickInfoColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'OrderItemPickInfo' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(Me.m_dtOrdersDetails.OrderItemPickInfoColumn) = value
        End Set
    End Property

    Public Function IsOrderItemPickInfoNull() As Boolean
        Return Me.IsNull(Me.m_dtOrdersDetails.OrderItemPickInfoColumn)
    End Function

    Public Sub SetOrderItemPickInfoNull()
        ' Stores DBNull rather than an empty string, so IsOrderItemPickInfoNull returns True
        ' afterwards.
        Me(Me.m_dtOrdersDetails.OrderItemPickInfoColumn) = System.Convert.DBNull
    End Sub

End Class
End Class

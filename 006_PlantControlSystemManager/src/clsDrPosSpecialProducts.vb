Partial Friend NotInheritable Class clsDbPosSpecialProducts

    Partial Friend Class clsDtPosSpecialProducts

        ''' <summary>
        ''' Raised by OnRowChanged after the base DataTable has handled the change, so handlers see
        ''' the committed values; the row arrives already cast to clsDrPosSpecialProducts, along
        ''' with its DataRowAction.
        ''' </summary>
        Public Event PosSpecialProductsRowChanged As PosSpecialProductsRowChangeEventHandler

        ''' <summary>
        ''' Raised by OnRowDeleting while the row still holds readable current values, so a handler
        ''' can inspect what is about to go.
        ''' </summary>
        Public Event PosSpecialProductsRowDeleting As PosSpecialProductsRowChangeEventHandler

        ''' <summary>
        ''' Raised by OnRowDeleted once the row is in the Deleted state; the typed properties read
        ''' current values, so using them on this row throws DeletedRowInaccessibleException.
        ''' </summary>
        Public Event PosSpecialProductsRowDeleted As PosSpecialProductsRowChangeEventHandler

        ''' <summary>
        ''' Rebinds the four column fields to columns that already exist in Columns, looking each up
        ''' by name. It is needed wherever the schema was copied rather than built by InitClass, as
        ''' in Clone. A name that is not present yields Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcSpecialProductID = MyBase.Columns(FieldNameSpecialProductID)
            Me.m_dcSpecialProductSpecialID = MyBase.Columns(FieldNameSpecialProductSpecialID)
            Me.m_dcSpecialProductProductCode = MyBase.Columns(FieldNameSpecialProductProductCode)
            Me.m_dcSpecialProductQuantity = MyBase.Columns(FieldNameSpecialProductQuantity)
        End Sub

        ''' <summary>
        ''' Builds the schema as four non-nullable columns, added in this order: ID (Guid), special
        ''' ID (Guid), product code (String) and quantity (Decimal). Because AllowDBNull is False, a
        ''' new row left with any of them unset makes Rows.Add throw NoNullAllowedException.
        ''' MappingType.Element writes each column as an XML child element.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcSpecialProductID = New DataColumn(FieldNameSpecialProductID, GetType(Guid), Nothing, MappingType.Element)
            Me.m_dcSpecialProductID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSpecialProductID)
            Me.m_dcSpecialProductSpecialID = New DataColumn(FieldNameSpecialProductSpecialID, GetType(Guid), Nothing, MappingType.Element)
            Me.m_dcSpecialProductSpecialID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSpecialProductSpecialID)
            Me.m_dcSpecialProductProductCode = New DataColumn(FieldNameSpecialProductProductCode, GetType(String), Nothing, MappingType.Element)
            Me.m_dcSpecialProductProductCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSpecialProductProductCode)
            Me.m_dcSpecialProductQuantity = New DataColumn(FieldNameSpecialProductQuantity, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcSpecialProductQuantity.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSpecialProductQuantity)
        End Sub

        ''' <summary>
        ''' The row should come from NewPosSpecialProductsRow on this table; Rows.Add throws for a
        ''' row that already belongs to another table.
        ''' </summary>
        Public Overloads Sub AddPosSpecialProductsRow(ByVal row As clsDrPosSpecialProducts)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' MyBase.Clone copies the schema into an instance made by CreateInstance, so the cast
        ''' holds. The copy's column fields stay unset until InitVars binds them to its own columns,
        ''' and until then the typed row properties would index with Nothing.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtPosSpecialProducts = CType(MyBase.Clone, clsDtPosSpecialProducts)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Ensures that the base Clone and copy paths produce this typed table rather than a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosSpecialProducts()
        End Function

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast always succeeds. The row stays
        ''' detached until it is passed to AddPosSpecialProductsRow.
        ''' </summary>
        Public Function NewPosSpecialProductsRow() As clsDrPosSpecialProducts
            Return CType(Me.NewRow, clsDrPosSpecialProducts)
        End Function

        ''' <summary>
        ''' This single hook is what makes every row created by this table a
        ''' clsDrPosSpecialProducts.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPosSpecialProducts(builder)
        End Function

        ''' <summary>
        ''' DataTable uses this type when it creates row arrays, so those arrays hold the typed row
        ''' class.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPosSpecialProducts)
        End Function

        ''' <summary>
        ''' The base call runs first so that plain RowChanged handlers fire before the typed event.
        ''' PosSpecialProductsRowChangedEvent is the backing delegate VB creates for the event, and
        ''' when it is Nothing no event args are allocated.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PosSpecialProductsRowChangedEvent) Is Nothing) Then
                RaiseEvent PosSpecialProductsRowChanged(Me, New clsDtPosSpecialProductsRowChangeEventArgs(CType(e.Row, clsDrPosSpecialProducts), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as OnRowChanged, but it fires before the change is applied, so an exception
        ''' from a handler stops the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PosSpecialProductsRowChangingEvent) Is Nothing) Then
                RaiseEvent PosSpecialProductsRowChanging(Me, New clsDtPosSpecialProductsRowChangeEventArgs(CType(e.Row, clsDrPosSpecialProducts), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for deletions: base handling first, then the typed event only if it has
        ''' handlers.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PosSpecialProductsRowDeletedEvent) Is Nothing) Then
                RaiseEvent PosSpecialProductsRowDeleted(Me, New clsDtPosSpecialProductsRowChangeEventArgs(CType(e.Row, clsDrPosSpecialProducts), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PosSpecialProductsRowDeletingEvent) Is Nothing) Then
                RaiseEvent PosSpecialProductsRowDeleting(Me, New clsDtPosSpecialProductsRowChangeEventArgs(CType(e.Row, clsDrPosSpecialProducts), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove acts as Delete followed by AcceptChanges for this row, so no pending
        ''' deletion is left for a later database update.
        ''' </summary>
        Public Sub RemovePosSpecialProductsRow(ByVal row As clsDrPosSpecialProducts)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' One signature is shared by every typed row event of this table.
        ''' </summary>
        Public Delegate Sub PosSpecialProductsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosSpecialProductsRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row whose properties read and write through the column fields of its owning table, so
    ''' those fields must already be bound by InitClass or InitVars.
    ''' </summary>
    Friend Class clsDrPosSpecialProducts
        Inherits DataRow

        Private m_dtPosSpecialProducts As clsDtPosSpecialProducts

        ''' <summary>
        ''' The builder is supplied only by NewRowFromBuilder. Table is already set by MyBase.New,
        ''' so the cast yields the owning typed table.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPosSpecialProducts = CType(Me.Table, clsDtPosSpecialProducts)
        End Sub

        ''' <summary>
        ''' A column that has not been set holds DBNull, and CType to Guid then throws
        ''' InvalidCastException; the column is non-nullable, so this happens only on a new row
        ''' before it is filled.
        ''' </summary>
        Public Property SpecialProductID() As Guid
            Get
                Return CType(Me(Me.m_dtPosSpecialProducts.SpecialProductIDColumn), Guid)
            End Get
            Set(ByVal Value As Guid)
                Me(Me.m_dtPosSpecialProducts.SpecialProductIDColumn) = Value
            End Set
        End Property

        Public Property SpecialProductSpecialID() As Guid
            Get
                Return CType(Me(Me.m_dtPosSpecialProducts.SpecialProductSpecialIDColumn), Guid)
            End Get
            Set(ByVal Value As Guid)
                Me(Me.m_dtPosSpecialProducts.SpecialProductSpecialIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Reading this before it is set throws InvalidCastException, as it does for the other
        ''' columns.
        ''' </summary>
        Public Property SpecialProductProductCode() As String
            Get
                Return CType(Me(Me.m_dtPosSpecialProducts.SpecialProductProductCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosSpecialProducts.SpecialProductProductCodeColumn) = Value
            End Set
        End Property

        Public Property SpecialProductQuantity() As Decimal
            Get
                Return CType(Me(Me.m_dtPosSpecialProducts.SpecialProductQuantityColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPosSpecialProducts.SpecialProductQuantityColumn) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and its DataRowAction to the typed event handlers; both values are
    ''' fixed at construction.
    ''' </summary>
    Friend Class clsDtPosSpecialProductsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrPosSpecialProducts
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPosSpecialProducts, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPosSpecialProducts
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class

Partial Friend NotInheritable Class clsDbPosPriceBreakQuantity

#Region "DataTable and Data Rows"
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Friend Class clsDtPosPriceBreakQuantity
        Inherits System.Data.TypedTableBase(Of clsDrPosPriceBreakQuantity)
        
        Private m_dcPriceBreakQuantityID As Global.System.Data.DataColumn
        
        Private m_dcPriceBreakID As Global.System.Data.DataColumn
        
        Private m_dcBreakQuantity As Global.System.Data.DataColumn
        
        Private m_dcPriceEachIncGst As Global.System.Data.DataColumn
        
        Private m_dcActive As Global.System.Data.DataColumn
        
        Public Event PosPriceBreakQuantityRowChanging As PosPriceBreakQuantityRowChangeEventHandler
        
        Public Event PosPriceBreakQuantityRowChanged As PosPriceBreakQuantityRowChangeEventHandler
        
        Public Event PosPriceBreakQuantityRowDeleting As PosPriceBreakQuantityRowChangeEventHandler
        
        Public Event PosPriceBreakQuantityRowDeleted As PosPriceBreakQuantityRowChangeEventHandler
        
        Public ReadOnly Property ActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcActive
            End Get
        End Property
        
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPosPriceBreakQuantity
            Get
                Return CType(Me.Rows(index),clsDrPosPriceBreakQuantity)
            End Get
        End Property
        
        Public Overloads Sub AddPosPriceBreakQuantityRow(ByVal row As clsDrPosPriceBreakQuantity)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddPosPriceBreakQuantityRow(ByVal PriceBreakQuantityID As System.Guid, ByVal PriceBreakID As System.Guid, ByVal BreakQuantity As Decimal, ByVal PriceEachIncGst As Decimal, ByVal Active As Boolean) As clsDrPosPriceBreakQuantity
            Dim rowclsDrPosPriceBreakQuantity As clsDrPosPriceBreakQuantity = CType(Me.NewRow,clsDrPosPriceBreakQuantity)
            Dim columnValuesArray() As Object = New Object() {PriceBreakQuantityID, PriceBreakID, BreakQuantity, PriceEachIncGst, Active}
            rowclsDrPosPriceBreakQuantity.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrPosPriceBreakQuantity)
            Return rowclsDrPosPriceBreakQuantity
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsDtPosPriceBreakQuantity = CType(MyBase.Clone,clsDtPosPriceBreakQuantity)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDtPosPriceBreakQuantity
        End Function
        
        Friend Sub InitVars()
            Me.m_dcPriceBreakQuantityID = MyBase.Columns(FieldNamePriceBreakQuantityID)
            Me.m_dcPriceBreakID = MyBase.Columns(FieldNamePriceBreakID)
            Me.m_dcBreakQuantity = MyBase.Columns(FieldNameBreakQuantity)
            Me.m_dcPriceEachIncGst = MyBase.Columns(FieldNamePriceEachIncGst)
            Me.m_dcActive = MyBase.Columns(FieldNameActive)
        End Sub
        
        Private Sub InitClass()
            Me.m_dcPriceBreakQuantityID = New Global.System.Data.DataColumn(FieldNamePriceBreakQuantityID, GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceBreakQuantityID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceBreakQuantityID)
            Me.m_dcPriceBreakID = New Global.System.Data.DataColumn(FieldNamePriceBreakID, GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceBreakID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceBreakID)
            Me.m_dcBreakQuantity = New Global.System.Data.DataColumn(FieldNameBreakQuantity, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcBreakQuantity.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcBreakQuantity)
            Me.m_dcPriceEachIncGst = New Global.System.Data.DataColumn(FieldNamePriceEachIncGst, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceEachIncGst.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceEachIncGst)
            Me.m_dcActive = New Global.System.Data.DataColumn(FieldNameActive, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcActive.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcActive)
        End Sub
        
        Public Function NewPosPriceBreakQuantityRow() As clsDrPosPriceBreakQuantity
            Return CType(Me.NewRow,clsDrPosPriceBreakQuantity)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrPosPriceBreakQuantity(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrPosPriceBreakQuantity)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PosPriceBreakQuantityRowChangedEvent) Is Nothing) Then
                RaiseEvent PosPriceBreakQuantityRowChanged(Me, New clsDtPosPriceBreakQuantityRowChangeEventArgs(CType(e.Row,clsDrPosPriceBreakQuantity), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PosPriceBreakQuantityRowChangingEvent) Is Nothing) Then
                RaiseEvent PosPriceBreakQuantityRowChanging(Me, New clsDtPosPriceBreakQuantityRowChangeEventArgs(CType(e.Row,clsDrPosPriceBreakQuantity), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PosPriceBreakQuantityRowDeletedEvent) Is Nothing) Then
                RaiseEvent PosPriceBreakQuantityRowDeleted(Me, New clsDtPosPriceBreakQuantityRowChangeEventArgs(CType(e.Row,clsDrPosPriceBreakQuantity), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PosPriceBreakQuantityRowDeletingEvent) Is Nothing) Then
                RaiseEvent PosPriceBreakQuantityRowDeleting(Me, New clsDtPosPriceBreakQuantityRowChangeEventArgs(CType(e.Row,clsDrPosPriceBreakQuantity), e.Action))
            End If
        End Sub
        
        Public Sub RemovePosPriceBreakQuantityRow(ByVal row As clsDrPosPriceBreakQuantity)
            Me.Rows.Remove(row)
        End Sub
        
        Public Delegate Sub PosPriceBreakQuantityRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosPriceBreakQuantityRowChangeEventArgs)
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrPosPriceBreakQuantity
        Inherits System.Data.DataRow
        
        Private m_dtPosPriceBreakQuantity As clsDtPosPriceBreakQuantity
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPosPriceBreakQuantity = CType(Me.Table,clsDtPosPriceBreakQuantity)
        End Sub
        
        Public Property PriceBreakQuantityID() As System.Guid
            Get
                Dim value As Object = Me(Me.m_dtPosPriceBreakQuantity.PriceBreakQuantityIDColumn)
                If (value Is Nothing) Then
                    Return New System.Guid()
                Else
                    Return CType(value,System.Guid)
                End If
            End Get
            Set
                Me(Me.m_dtPosPriceBreakQuantity.PriceBreakQuantityIDColumn) = value
            End Set
        End Property
        
        Public Property PriceBreakID() As System.Guid
            Get
                Dim value As Object = Me(Me.m_dtPosPriceBreakQuantity.PriceBreakIDColumn)
                If (value Is Nothing) Then
                    Return New System.Guid()
                Else
                    Return CType(value,System.Guid)
                End If
            End Get
            Set
                Me(Me.m_dtPosPriceBreakQuantity.PriceBreakIDColumn) = value
            End Set
        End Property
        
        Public Property BreakQuantity() As Decimal
            Get
                Return CType(Me(Me.m_dtPosPriceBreakQuantity.BreakQuantityColumn),Decimal)
            End Get
            Set
                Me(Me.m_dtPosPriceBreakQuantity.BreakQuantityColumn) = value
            End Set
        End Property
        
        Public Property PriceEachIncGst() As Decimal
            Get
                Return CType(Me(Me.m_dtPosPriceBreakQuantity.PriceEachIncGstColumn),Decimal)
            End Get
            Set
                Me(Me.m_dtPosPriceBreakQuantity.PriceEachIncGstColumn) = value
            End Set
        End Property
        
        Public Property Active() As Boolean
            Get
                Return CType(Me(Me.m_dtPosPriceBreakQuantity.ActiveColumn),Boolean)
            End Get
            Set
                Me(Me.m_dtPosPriceBreakQuantity.ActiveColumn) = value
            End Set
        End Property
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtPosPriceBreakQuantityRowChangeEventArgs
        Inherits Global.System.EventArgs
        
        Private eventRow As clsDrPosPriceBreakQuantity
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As clsDrPosPriceBreakQuantity, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrPosPriceBreakQuantity
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
        
    End Class
    
#End Region
    
End Class

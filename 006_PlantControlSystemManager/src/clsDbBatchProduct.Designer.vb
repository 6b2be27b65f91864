Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbBatchProduct
	
    Partial Friend Class clsDtBatchProduct
		Inherits Global.System.Data.TypedTableBase(Of clsDrBatchProduct)
		
		Private m_dcfldBatchProductID As Global.System.Data.DataColumn
		
		Private m_dcfldBatchID As Global.System.Data.DataColumn
		
		Private m_dcfldProductCode As Global.System.Data.DataColumn
		
		Private m_dcfldBatchProductQuantity As Global.System.Data.DataColumn
		
		Private m_dcfldBatchProductWeight As Global.System.Data.DataColumn
		
		Private m_dcfldBatchProductBatchNo As Global.System.Data.DataColumn
		
		Private m_dcfldBatchProductUsedBy As Global.System.Data.DataColumn
		
		Public Event BatchProductRowChanging As BatchProductRowChangeEventHandler
		
		Public Event BatchProductRowChanged As BatchProductRowChangeEventHandler
		
		Public Event BatchProductRowDeleting As BatchProductRowChangeEventHandler
		
		Public Event BatchProductRowDeleted As BatchProductRowChangeEventHandler
		
		Private Sub InitClass()
            m_dcfldBatchProductID = New Global.System.Data.DataColumn(clsDbBatchProduct.FieldNamefldBatchProductID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            m_dcfldBatchProductID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldBatchProductID)
            m_dcfldBatchID = New Global.System.Data.DataColumn(clsDbBatchProduct.FieldNamefldBatchID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            m_dcfldBatchID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldBatchID)
            m_dcfldProductCode = New Global.System.Data.DataColumn(clsDbBatchProduct.FieldNamefldProductCode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            m_dcfldProductCode.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductCode)
            m_dcfldBatchProductQuantity = New Global.System.Data.DataColumn(clsDbBatchProduct.FieldNamefldBatchProductQuantity, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            m_dcfldBatchProductQuantity.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldBatchProductQuantity)
            m_dcfldBatchProductWeight = New Global.System.Data.DataColumn(FieldNamefldBatchProductWeight, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            m_dcfldBatchProductWeight.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldBatchProductWeight)
            m_dcfldBatchProductBatchNo = New Global.System.Data.DataColumn(FieldNamefldBatchProductBatchNo, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            m_dcfldBatchProductBatchNo.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldBatchProductBatchNo)
            m_dcfldBatchProductUsedBy = New Global.System.Data.DataColumn(FieldNamefldBatchProductUsedBy, GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            m_dcfldBatchProductUsedBy.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldBatchProductUsedBy)
        End Sub
		
        Public Function NewBatchProductRow() As clsDrBatchProduct
            Return CType(Me.NewRow,clsDrBatchProduct)
        End Function
		
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrBatchProduct(builder)
        End Function
		
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrBatchProduct)
        End Function
		
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent BatchProductRowChanged(Me, New clsDtBatchProductRowChangeEventArgs(CType(e.Row,clsDrBatchProduct), e.Action))
        End Sub
		
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent BatchProductRowChanging(Me, New clsDtBatchProductRowChangeEventArgs(CType(e.Row,clsDrBatchProduct), e.Action))
        End Sub
		
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent BatchProductRowDeleted(Me, New clsDtBatchProductRowChangeEventArgs(CType(e.Row,clsDrBatchProduct), e.Action))
        End Sub
		
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent BatchProductRowDeleting(Me, New clsDtBatchProductRowChangeEventArgs(CType(e.Row,clsDrBatchProduct), e.Action))
        End Sub
		
        Public Sub RemoveBatchProductRow(ByVal row As clsDrBatchProduct)
            Me.Rows.Remove(row)
        End Sub
		
        Public Delegate Sub BatchProductRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtBatchProductRowChangeEventArgs)
    End Class
	
    Friend Class clsDrBatchProduct
        Inherits Global.System.Data.DataRow
		
        Private m_dtBatchProduct As clsDtBatchProduct
		
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            m_dtBatchProduct = CType(Me.Table,clsDtBatchProduct)
        End Sub
		
        Public Property fldBatchProductID As Long
            Get
                Return CLng(Me.Item(m_dtBatchProduct.fldBatchProductIDColumn))
            End Get
            Set(ByVal value As Long)
                Me.Item(m_dtBatchProduct.fldBatchProductIDColumn) = value
            End Set
        End Property
		
        Public Property fldBatchID As Long
            Get
                Return CLng(Me.Item(m_dtBatchProduct.fldBatchIDColumn))
            End Get
            Set(ByVal value As Long)
                Me.Item(m_dtBatchProduct.fldBatchIDColumn) = value
            End Set
        End Property
		
        Public Property fldProductCode As String
            Get
                Return CStr(Me.Item(m_dtBatchProduct.fldProductCodeColumn))
            End Get
            Set(ByVal value As String)
                Me.Item(m_dtBatchProduct.fldProductCodeColumn) = value
            End Set
        End Property
		
        Public Property fldBatchProductQuantity As Decimal
            Get
                Return CDec(Me.Item(m_dtBatchProduct.fldBatchProductQuantityColumn))
            End Get
            Set(ByVal value As Decimal)
                Me.Item(m_dtBatchProduct.fldBatchProductQuantityColumn) = value
            End Set
        End Property
		
        Public Property fldBatchProductWeight As Decimal
            Get
                Return CDec(Me.Item(m_dtBatchProduct.fldBatchProductWeightColumn))
            End Get
            Set(ByVal value As Decimal)
                Me.Item(m_dtBatchProduct.fldBatchProductWeightColumn) = value
            End Set
        End Property
		
        Public Property fldBatchProductBatchNo As String
            Get
                Return CStr(Me.Item(m_dtBatchProduct.fldBatchProductBatchNoColumn))
            End Get
            Set(ByVal value As String)
                Me.Item(m_dtBatchProduct.fldBatchProductBatchNoColumn) = value
            End Set
        End Property
		
        Public Property fldBatchProductUsedBy As Date
            Get
                Return CDate(Me.Item(m_dtBatchProduct.fldBatchProductUsedByColumn))
            End Get
            Set(ByVal value As Date)
                Me.Item(m_dtBatchProduct.fldBatchProductUsedByColumn) = value
            End Set
        End Property
    End Class
	
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtBatchProductRowChangeEventArgs
        Inherits Global.System.EventArgs
		
		Private eventRow As clsDrBatchProduct
		
		Private eventAction As Global.System.Data.DataRowAction
		
        Public Sub New(ByVal row As clsDrBatchProduct, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
		
        Public ReadOnly Property Row As clsDrBatchProduct
            Get
                Return Me.eventRow
            End Get
        End Property
		
        Public ReadOnly Property Action As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
End Class

Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml


Partial Friend NotInheritable Class clsDbBatchProductTemplateItems
    Partial Friend Class clsDtBatchProductTemplateItems
        Inherits System.Data.TypedTableBase(Of clsDrBatchProductTemplateItems)
        
        Private m_dcfldBatchProductTemplateID As DataColumn
        
        Private m_dcfldBatchProductTemplateDetailsID As DataColumn
        
        Private m_dcfldProductCode As DataColumn
        
        Private m_dcfldBatchProductTemplateQuantity As DataColumn
        
        Private m_dcfldBatchProductTemplateWeight As DataColumn
        
        Private m_dcBatchProductTemplateItemTotal As DataColumn
        
        Public Event BatchProductTemplateItemsRowDeleting As BatchProductTemplateItemsRowChangeEventHandler
        
        Public Event BatchProductTemplateItemsRowDeleted As BatchProductTemplateItemsRowChangeEventHandler
        
        Public Overloads Sub AddBatchProductTemplateItemsRow(ByVal row As clsDrBatchProductTemplateItems)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddBatchProductTemplateItemsRow(ByVal fldBatchProductTemplateID As Long, ByVal fldBatchProductTemplateDetailsID As Long, ByVal fldProductCode As String, ByVal fldBatchProductTemplateQuantity As Decimal, ByVal fldBatchProductTemplateWeight As Decimal, ByVal BatchProductTemplateItemTotal As Decimal) As clsDrBatchProductTemplateItems
            Dim rowclsDrBatchProductTemplateItems As clsDrBatchProductTemplateItems = CType(Me.NewRow,clsDrBatchProductTemplateItems)
            Dim columnValuesArray() As Object = New Object() {fldBatchProductTemplateID, fldBatchProductTemplateDetailsID, fldProductCode, fldBatchProductTemplateQuantity, fldBatchProductTemplateWeight, BatchProductTemplateItemTotal}
            rowclsDrBatchProductTemplateItems.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrBatchProductTemplateItems)
            Return rowclsDrBatchProductTemplateItems
        End Function
        
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtBatchProductTemplateItems = CType(MyBase.Clone,clsDtBatchProductTemplateItems)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtBatchProductTemplateItems()
        End Function
        
        Friend Sub InitVars()
            Me.m_dcfldBatchProductTemplateID = Me.Columns(FieldNamefldBatchProductTemplateID)
            Me.m_dcfldBatchProductTemplateDetailsID = Me.Columns(FieldNamefldBatchProductTemplateDetailsID)
            Me.m_dcfldProductCode = Me.Columns(FieldNamefldProductCode)
            Me.m_dcfldBatchProductTemplateQuantity = Me.Columns(FieldNamefldBatchProductTemplateQuantity)
            Me.m_dcfldBatchProductTemplateWeight = Me.Columns(FieldNamefldBatchProductTemplateWeight)
            Me.m_dcBatchProductTemplateItemTotal = Me.Columns(FieldNameBatchProductTemplateItemTotal)
        End Sub
        
        Private Sub InitClass()
            Me.m_dcfldBatchProductTemplateID = New DataColumn(FieldNamefldBatchProductTemplateID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchProductTemplateID.AllowDBNull = false
            Me.Columns.Add(Me.m_dcfldBatchProductTemplateID)
            
            Me.m_dcfldBatchProductTemplateDetailsID = New DataColumn(FieldNamefldBatchProductTemplateDetailsID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchProductTemplateDetailsID.AllowDBNull = false
            Me.Columns.Add(Me.m_dcfldBatchProductTemplateDetailsID)
            
            Me.m_dcfldProductCode = New DataColumn(FieldNamefldProductCode, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductCode.AllowDBNull = false
            Me.Columns.Add(Me.m_dcfldProductCode)
            
            Me.m_dcfldBatchProductTemplateQuantity = New DataColumn(FieldNamefldBatchProductTemplateQuantity, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchProductTemplateQuantity.AllowDBNull = false
            Me.Columns.Add(Me.m_dcfldBatchProductTemplateQuantity)
            
            Me.m_dcfldBatchProductTemplateWeight = New DataColumn(FieldNamefldBatchProductTemplateWeight, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchProductTemplateWeight.AllowDBNull = false
            Me.Columns.Add(Me.m_dcfldBatchProductTemplateWeight)
            
            Me.m_dcBatchProductTemplateItemTotal = New DataColumn(FieldNameBatchProductTemplateItemTotal, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcBatchProductTemplateItemTotal.AllowDBNull = true
            Me.Columns.Add(Me.m_dcBatchProductTemplateItemTotal)
        End Sub
        
        Public Function NewBatchProductTemplateItemsRow() As clsDrBatchProductTemplateItems
            Return CType(Me.NewRow,clsDrBatchProductTemplateItems)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrBatchProductTemplateItems(builder)
        End Function
        
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrBatchProductTemplateItems)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.BatchProductTemplateItemsRowChangedEvent) Is Nothing) Then
                RaiseEvent BatchProductTemplateItemsRowChanged(Me, New clsDtBatchProductTemplateItemsRowChangeEventArgs(CType(e.Row,clsDrBatchProductTemplateItems), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.BatchProductTemplateItemsRowChangingEvent) Is Nothing) Then
                RaiseEvent BatchProductTemplateItemsRowChanging(Me, New clsDtBatchProductTemplateItemsRowChangeEventArgs(CType(e.Row,clsDrBatchProductTemplateItems), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.BatchProductTemplateItemsRowDeletedEvent) Is Nothing) Then
                RaiseEvent BatchProductTemplateItemsRowDeleted(Me, New clsDtBatchProductTemplateItemsRowChangeEventArgs(CType(e.Row,clsDrBatchProductTemplateItems), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.BatchProductTemplateItemsRowDeletingEvent) Is Nothing) Then
                RaiseEvent BatchProductTemplateItemsRowDeleting(Me, New clsDtBatchProductTemplateItemsRowChangeEventArgs(CType(e.Row,clsDrBatchProductTemplateItems), e.Action))
            End If
        End Sub
        
        Public Sub RemoveBatchProductTemplateItemsRow(ByVal row As clsDrBatchProductTemplateItems)
            Me.Rows.Remove(row)
        End Sub
        
        Public Delegate Sub BatchProductTemplateItemsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtBatchProductTemplateItemsRowChangeEventArgs)
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrBatchProductTemplateItems
        Inherits System.Data.DataRow
        
        Private m_dtBatchProductTemplateItems As clsDtBatchProductTemplateItems
        
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtBatchProductTemplateItems = CType(Me.Table,clsDtBatchProductTemplateItems)
        End Sub
        
        Public Property fldBatchProductTemplateID() As Long
            Get
                Return CType(Me(Me.m_dtBatchProductTemplateItems.fldBatchProductTemplateIDColumn),Long)
            End Get
            Set
                Me(Me.m_dtBatchProductTemplateItems.fldBatchProductTemplateIDColumn) = value
            End Set
        End Property
        
        Public Property fldBatchProductTemplateDetailsID() As Long
            Get
                Return CType(Me(Me.m_dtBatchProductTemplateItems.fldBatchProductTemplateDetailsIDColumn),Long)
            End Get
            Set
                Me(Me.m_dtBatchProductTemplateItems.fldBatchProductTemplateDetailsIDColumn) = value
            End Set
        End Property
        
        Public Property fldProductCode() As String
            Get
                Return CType(Me(Me.m_dtBatchProductTemplateItems.fldProductCodeColumn),String)
            End Get
            Set
                Me(Me.m_dtBatchProductTemplateItems.fldProductCodeColumn) = value
            End Set
        End Property
        
        Public Property fldBatchProductTemplateQuantity() As Decimal
            Get
                Return CType(Me(Me.m_dtBatchProductTemplateItems.fldBatchProductTemplateQuantityColumn),Decimal)
            End Get
            Set
                Me(Me.m_dtBatchProductTemplateItems.fldBatchProductTemplateQuantityColumn) = value
            End Set
        End Property
        
        Public Property fldBatchProductTemplateWeight() As Decimal
            Get
                Return CType(Me(Me.m_dtBatchProductTemplateItems.fldBatchProductTemplateWeightColumn),Decimal)
            End Get
            Set
                Me(Me.m_dtBatchProductTemplateItems.fldBatchProductTemplateWeightColumn) = value
            End Set
        End Property
        
        Public Property BatchProductTemplateItemTotal() As Decimal
            Get
                Try 
                    Return CType(Me(Me.m_dtBatchProductTemplateItems.BatchProductTemplateItemTotalColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'BatchProductTemplateItemTotal' in table 'dtDataTable' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtBatchProductTemplateItems.BatchProductTemplateItemTotalColumn) = value
            End Set
        End Property
        
        Public Function IsBatchProductTemplateItemTotalNull() As Boolean
            Return Me.IsNull(Me.m_dtBatchProductTemplateItems.BatchProductTemplateItemTotalColumn)
        End Function
        
        Public Sub SetBatchProductTemplateItemTotalNull()
            Me(Me.m_dtBatchProductTemplateItems.BatchProductTemplateItemTotalColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtBatchProductTemplateItemsRowChangeEventArgs
        Inherits System.EventArgs
        
        Private eventRow As clsDrBatchProductTemplateItems
        
        Private eventAction As DataRowAction
        
        Public Sub New(ByVal row As clsDrBatchProductTemplateItems, ByVal action As DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrBatchProductTemplateItems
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

Friend Class clsDsBatchProductTemplateItems
    Inherits System.Data.DataSet
    
    Private dtBatchProductTemplateItems As clsDbBatchProductTemplateItems.clsDtBatchProductTemplateItems
    
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("BatchProductTemplateItems")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBatchProductTemplateItems.clsDtBatchProductTemplateItems(ds.Tables("BatchProductTemplateItems")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property BatchProductTemplateItems() As clsDbBatchProductTemplateItems.clsDtBatchProductTemplateItems
        Get
            Return Me.dtBatchProductTemplateItems
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDsBatchProductTemplateItems = CType(MyBase.Clone,clsDsBatchProductTemplateItems)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("BatchProductTemplateItems")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBatchProductTemplateItems.clsDtBatchProductTemplateItems(ds.Tables("BatchProductTemplateItems")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtBatchProductTemplateItems = CType(MyBase.Tables("BatchProductTemplateItems"),clsDbBatchProductTemplateItems.clsDtBatchProductTemplateItems)
        If (initTable = true) Then
            If (Not (Me.dtBatchProductTemplateItems) Is Nothing) Then
                Me.dtBatchProductTemplateItems.InitVars
            End If
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "BatchProductTemplateItems"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/BatchProductTemplateItems.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtBatchProductTemplateItems = New clsDbBatchProductTemplateItems.clsDtBatchProductTemplateItems()
        MyBase.Tables.Add(Me.dtBatchProductTemplateItems)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeBatchProductTemplateItems() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsBatchProductTemplateItems = New clsDsBatchProductTemplateItems()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try 
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function
    
    Public Delegate Sub BatchProductTemplateItemsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbBatchProductTemplateItems.clsDtBatchProductTemplateItemsRowChangeEventArgs)
    
End Class

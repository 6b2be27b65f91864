Partial Friend NotInheritable Class clsDbSalesProducts
    Partial Friend Class clsDrSalesProducts
        Inherits System.Data.DataRow
        
        Private m_dtSalesProducts As clsDtSalesProducts
        
        Public Property Notes() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtSalesProducts.NotesColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'Notes' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSalesProducts.NotesColumn) = value
            End Set
        End Property
        
        Public Function IsNotesNull() As Boolean
            Return Me.IsNull(Me.m_dtSalesProducts.NotesColumn)
        End Function
        
        Public Sub SetNotesNull()
            Me(Me.m_dtSalesProducts.NotesColumn) = System.Convert.DBNull
        End Sub
        
        Public Property IsSpecial() As Boolean
            Get
                Try 
                    Return CType(Me(Me.m_dtSalesProducts.IsSpecialColumn),Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'IsSpecial' in table 'dtDataTable' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSalesProducts.IsSpecialColumn) = value
            End Set
        End Property
        
        Public Function IsIsSpecialNull() As Boolean
            Return Me.IsNull(Me.m_dtSalesProducts.IsSpecialColumn)
        End Function
        
        Public Sub SetIsSpecialNull()
            Me(Me.m_dtSalesProducts.IsSpecialColumn) = System.Convert.DBNull
        End Sub
        
        Public Property PriceBreakPricePerUnitIncTax() As Decimal
            Get
                Try 
                    Return CType(Me(Me.m_dtSalesProducts.PriceBreakPricePerUnitIncTaxColumn),Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'PriceBreakPricePerUnitIncTax' in table 'dtDataTable' is"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSalesProducts.PriceBreakPricePerUnitIncTaxColumn) = value
            End Set
        End Property
        
        Public Function IsPriceBreakPricePerUnitIncTaxNull() As Boolean
            Return Me.IsNull(Me.m_dtSalesProducts.PriceBreakPricePerUnitIncTaxColumn)
        End Function
        
        Public Sub SetPriceBreakPricePerUnitIncTaxNull()
            Me(Me.m_dtSalesProducts.PriceBreakPricePerUnitIncTaxColumn) = System.Convert.DBNull
        End Sub
        
        Public Property PriceBreakTaxPerItem() As Decimal
            Get
                Try 
                    Return CType(Me(Me.m_dtSalesProducts.PriceBreakTaxPerItemColumn),Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'PriceBreakTaxPerItem' in table 'dtDataTable' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSalesProducts.PriceBreakTaxPerItemColumn) = value
            End Set
        End Property
        
        Public Function IsPriceBreakTaxPerItemNull() As Boolean
            Return Me.IsNull(Me.m_dtSalesProducts.PriceBreakTaxPerItemColumn)
        End Function
        
        Public Sub SetPriceBreakTaxPerItemNull()
            Me(Me.m_dtSalesProducts.PriceBreakTaxPerItemColumn) = System.Convert.DBNull
        End Sub
        
        Public Property Taxable() As Boolean
            Get
                Try 
                    Return CType(Me(Me.m_dtSalesProducts.TaxableColumn),Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'Taxable' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSalesProducts.TaxableColumn) = value
            End Set
        End Property
        
        Public Function IsTaxableNull() As Boolean
            Return Me.IsNull(Me.m_dtSalesProducts.TaxableColumn)
        End Function
        
        Public Sub SetTaxableNull()
            Me(Me.m_dtSalesProducts.TaxableColumn) = System.Convert.DBNull
        End Sub
        
        Public Property ProductPLU() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtSalesProducts.ProductPLUColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'ProductPLU' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSalesProducts.ProductPLUColumn) = value
            End Set
        End Property
        
        Public Function IsProductPLUNull() As Boolean
            Return Me.IsNull(Me.m_dtSalesProducts.ProductPLUColumn)
        End Function
        
        Public Sub SetProductPLUNull()
            Me(Me.m_dtSalesProducts.ProductPLUColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtSalesProductsRowChangeEventArgs
        Inherits System.EventArgs
        
        Private eventRow As clsDrSalesProducts
        
        Private eventAction As System.Data.DataRowAction
        
        Public Sub New(ByVal row As clsDrSalesProducts, ByVal action As System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrSalesProducts
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
Friend Class clsDsSalesProducts
    Inherits System.Data.DataSet
    
    Private dtSalesProducts As clsDbSalesProducts.clsDtSalesProducts
    
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("SalesProducts")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSalesProducts.clsDtSalesProducts(ds.Tables("SalesProducts")))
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
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property SalesProducts() As clsDbSalesProducts.clsDtSalesProducts
        Get
            Return Me.dtSalesProducts
        End Get
    End Property
    
    <Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsSalesProducts = CType(MyBase.Clone,clsDsSalesProducts)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("SalesProducts")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSalesProducts.clsDtSalesProducts(ds.Tables("SalesProducts")))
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
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtSalesProducts = CType(MyBase.Tables("SalesProducts"),clsDbSalesProducts.clsDtSalesProducts)
        If (initTable = true) Then
            If (Not (Me.dtSalesProducts) Is Nothing) Then
                Me.dtSalesProducts.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "SalesProducts"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SalesProducts.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtSalesProducts = New clsDbSalesProducts.clsDtSalesProducts()
        MyBase.Tables.Add(Me.dtSalesProducts)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeSalesProducts() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsSalesProducts = New clsDsSalesProducts()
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
End Class

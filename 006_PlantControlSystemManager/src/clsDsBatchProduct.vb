'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
Friend Class clsDsBatchProduct
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' Typed reference to the "BatchProduct" table held in the base Tables collection. InitClass
    ''' creates it and InitVars re-reads it by name, so after InitVars it is Nothing if no table of
    ''' that name exists.
    ''' </summary>
    Private dtBatchProduct As clsDbBatchProduct.clsDtBatchProduct
    
    ''' <summary>
    ''' Backing store for the overridden SchemaSerializationMode, starting at IncludeSchema; Clone
    ''' copies it explicitly because it lives in this class rather than in the base DataSet.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        ' BeginInit/EndInit bracket the schema setup in InitClass, and the collection handlers are
        ' attached before EndInit so they are active as soon as construction finishes.
        Me.BeginInit
        Me.InitClass
        ' One handler serves both collections; when a table or relation is removed, SchemaChanged
        ' calls InitVars so dtBatchProduct is re-read from the Tables collection.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing false tells the base constructor not to build the schema itself; the branches
        ' below supply it.
        MyBase.New(info, context, false)
        ' When IsBinarySerialized reports true, no XML schema is read here: only the field is
        ' rebound, with initTable false so the table's own InitVars is not called, and the
        ' handlers are attached before returning.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The XML path starts from the schema text stored under the "XmlSchema" key of the
        ' serialization info.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema, the schema goes into a scratch DataSet first, so its BatchProduct
        ' table can be wrapped in the typed table class, the dataset-level settings copied, and
        ' any other tables brought in by Merge with MissingSchemaAction.Add; otherwise the schema
        ' is read straight into this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("BatchProduct")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBatchProduct.clsDtBatchProduct(ds.Tables("BatchProduct")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is read from the serialization info only after the tables exist, since it is
        ' loaded into the schema built above.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property BatchProduct As clsDbBatchProduct.clsDtBatchProduct
        Get
            ' Returns the cached field rather than looking the table up, so it reflects the
            ' collection only as of the last InitVars call.
            Return Me.dtBatchProduct
        End Get
    End Property
    
    <Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = Value
        End Set
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables As Global.System.Data.DataTableCollection
        Get
            ' Shadows only changes the designer attribute; the same base collection is returned.
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the fixed schema through InitClass, bracketed by BeginInit/EndInit as in the
        ' public constructor.
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' After the base copy, InitVars points the clone's field at the table in the clone's own
        ' collection instead of leaving it unset or shared.
        Dim cln As clsDsBatchProduct = CType(MyBase.Clone,clsDsBatchProduct)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning false keeps the Tables collection out of designer serialization; the schema is
        ' recreated by InitClass instead.
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' Reset clears the built-in table first, so the table read from the reader replaces it
        ' instead of sitting alongside it. Unlike the constructor, ReadXml loads data as well as
        ' schema.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("BatchProduct")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBatchProduct.clsDtBatchProduct(ds.Tables("BatchProduct")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Without an included schema, the XML is read into the existing schema, and InitVars
            ' then rebinds the field.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        ' The stream is rewound to position 0 after writing; otherwise XmlSchema.Read would start
        ' at the end and find nothing.
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' A table named "BatchProduct" that is not the typed table class makes this cast fail; a
        ' missing table leaves the field Nothing.
        Me.dtBatchProduct = CType(MyBase.Tables("BatchProduct"),clsDbBatchProduct.clsDtBatchProduct)
        ' Passing false skips the table's own InitVars, as the binary deserialization path does.
        If (initTable = true) Then
            If (Not (Me.dtBatchProduct) Is Nothing) Then
                Me.dtBatchProduct.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        ' Fixed dataset name, empty prefix and namespace; GetTypedDataSetSchema uses this
        ' namespace for its wildcard element.
        Me.DataSetName = "BatchProduct"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/BatchProduct.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        ' The field and the collection share the same new table instance, so property access and
        ' lookup by name agree.
        Me.dtBatchProduct = New clsDbBatchProduct.clsDtBatchProduct
        MyBase.Tables.Add(Me.dtBatchProduct)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeBatchProduct() As Boolean
        ' Returning false keeps the designer from serializing the BatchProduct property.
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a rebind; adds and refreshes leave the field as it is.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' Builds a complex type containing a single wildcard element in this dataset's namespace.
        ' It adds the dataset schema to xs unless a byte-identical schema with the same target
        ' namespace is already present.
        Dim ds As clsDsBatchProduct = New clsDsBatchProduct
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            ' s1 holds the dataset schema; each existing schema for the namespace is written into
            ' s2, which SetLength(0) empties between candidates. For example, if both are 500
            ' bytes and every byte matches, s1 ends at position 500, equal to its length, so the
            ' type is returned without adding a duplicate. A 500-byte schema against a 480-byte
            ' one is skipped by the length test.
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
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
                ' The Finally block closes both streams on an early Return and on exceptions
                ' alike.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when xs has no schema for this namespace or none of them matched, so the dataset
        ' schema is registered before the type is returned.
        xs.Add(dsSchema)
        Return type
    End Function
    
    ''' <summary>
    ''' Row-change handler signature that carries the typed row-change event arguments defined in
    ''' clsDbBatchProduct.
    ''' </summary>
    Public Delegate Sub BatchProductRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbBatchProduct.clsDtBatchProductRowChangeEventArgs)
End Class

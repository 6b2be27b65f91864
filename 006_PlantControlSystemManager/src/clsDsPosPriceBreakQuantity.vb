''' <summary>
''' Typed DataSet that holds a single typed table registered under the name "PosPriceBreakQuantity",
''' plus the schema and serialization plumbing around it. A new instance builds its schema in
''' InitClass. A deserialized instance instead rebuilds it from binary data or from an XML schema
''' string. Any code path that may replace or drop the table calls InitVars, which re-reads the
''' table from Tables into a cached field so the typed property stays in step with the collection.
''' SchemaChanged runs that same refresh whenever a table or relation is removed.
''' GetTypedDataSetSchema exposes the schema to XML tooling and adds it to a schema set unless a
''' byte-identical copy is already there.
''' </summary>
Friend Class clsDsPosPriceBreakQuantity
    Inherits System.Data.DataSet
    
    ''' <summary>
    ''' Cached reference to the typed table, set by InitClass and re-read by InitVars; it is Nothing
    ''' when no table of that name is present.
    ''' </summary>
    Private dtPosPriceBreakQuantity As clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity
    
    ''' <summary>
    ''' Backing store for the overridden SchemaSerializationMode; InitClass writes IncludeSchema to
    ''' it again.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        ' BeginInit/EndInit bracket the schema setup so the table added in InitClass is treated as
        ' part of initialization.
        Me.BeginInit
        Me.InitClass
        ' Handlers are attached only after InitClass has added the table, and SchemaChanged reacts
        ' solely to removals anyway.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing false stops the base constructor from building the schema itself, because this
        ' constructor rebuilds it below.
        MyBase.New(info, context, false)
        ' On the binary path the base has already restored the tables, so InitVars(false) only
        ' rebinds the cached field without calling the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' On the XML path the schema arrives as a string stored under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema, the schema is loaded into a scratch DataSet and its table is wrapped
        ' in the typed table class; otherwise the schema is read straight into this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            ' If the serialized schema has no table by that name, no typed table is added and
            ' InitVars later leaves the cached field as Nothing.
            If (Not (ds.Tables("PosPriceBreakQuantity")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity(ds.Tables("PosPriceBreakQuantity")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add brings in any further tables or columns from the scratch set
            ' that are not already here.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is restored only after the schema is in place, so the rows have columns to land
        ' in.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property PosPriceBreakQuantity() As clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity
        Get
            ' Can return Nothing after the table has been removed, or when a loaded schema lacked
            ' it.
            Return Me.dtPosPriceBreakQuantity
        End Get
    End Property
    
    <Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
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
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' InitVars points the clone's cached field at the table found in the clone's own Tables
        ' collection, and the mode is copied across explicitly.
        Dim cln As clsDsPosPriceBreakQuantity = CType(MyBase.Clone,clsDsPosPriceBreakQuantity)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning false keeps the designer from persisting tables, which InitClass recreates
        ' anyway.
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' With IncludeSchema, Reset empties this set before the same scratch-set-and-wrap steps
        ' used by the deserializing constructor; otherwise the XML is read into the existing
        ' schema and the field is rebound.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("PosPriceBreakQuantity")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity(ds.Tables("PosPriceBreakQuantity")))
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
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinding to 0 is required; without it XmlSchema.Read would start at the end of the
        ' stream and find nothing to read.
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        ' The parameterless form also runs the table's own InitVars.
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The CType cast throws InvalidCastException if a table with this name exists but is not
        ' the typed class.
        Me.dtPosPriceBreakQuantity = CType(MyBase.Tables("PosPriceBreakQuantity"),clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity)
        If (initTable = true) Then
            If (Not (Me.dtPosPriceBreakQuantity) Is Nothing) Then
                Me.dtPosPriceBreakQuantity.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "PosPriceBreakQuantity"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PosPriceBreakQuantity.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtPosPriceBreakQuantity = New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity()
        ' InitClass adds exactly one table and defines no relations.
        MyBase.Tables.Add(Me.dtPosPriceBreakQuantity)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializePosPriceBreakQuantity() As Boolean
        ' Returning false hides the typed table property from designer serialization.
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a rebind; if the removed table was the typed one, the name lookup
        ' in InitVars yields Nothing.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' Builds a complex type whose sequence holds an xs:any restricted to this DataSet's
        ' namespace.
        Dim ds As clsDsPosPriceBreakQuantity = New clsDsPosPriceBreakQuantity()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Schemas are compared first by length and then byte by byte, so only an identical
        ' serialized schema counts as already present.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    ' Truncating s2 before each write keeps bytes left over from an earlier,
                    ' longer candidate out of the comparison.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' The loop stops at the first mismatch; for two 100-byte schemas that
                        ' differ at the 40th byte, Position ends at 40 rather than 100, so the
                        ' next candidate is tried.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' The Finally block closes both streams on every exit, including the early Return
                ' of the matching type.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when the namespace is absent from the set or no candidate matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function
    
    ''' <summary>
    ''' Handler signature for row-change events that carry the typed table's row-change event
    ''' arguments.
    ''' </summary>
    Public Delegate Sub PosPriceBreakQuantityRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantityRowChangeEventArgs)
    
End Class

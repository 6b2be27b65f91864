' Defines a typed DataSet that holds one typed table named ProductGroup and keeps a direct
' reference to it in a private field. The constructors and InitClass build the schema, and
' InitVars rebinds that field whenever the table collection may have changed: after
' deserialization, merging, cloning, XML reading, or a table removal reported through
' SchemaChanged. Binary and XML serialization paths both rebuild the typed table from a schema
' carried with the data. GetTypedDataSetSchema supplies the XML schema type and registers the
' dataset schema in a schema set at most once per identical content.
Option Strict Off
Option Explicit On

Friend Class clsRalbetoDsProductGroup
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' Cached typed table returned by ProductGroup; it is only correct after InitClass or InitVars
    ''' has run against the current Tables collection.
    ''' </summary>
    Private dtProductGroup As clsRalbetoDbProductGroup.clsRalbetoDtProductGroup
    
    ''' <summary>
    ''' Starts as IncludeSchema so serialized output carries the schema the deserializing
    ''' constructor and ReadXmlSerializable rely on.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        ' BeginInit/EndInit bracket InitClass so schema setup is applied as one initialization.
        Me.BeginInit
        Me.InitClass
        ' One handler serves both collections; it reacts only to removals so the cached table
        ' field does not outlive its table.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        ' Binary payloads already restore the tables, so only the field is rebound; passing false
        ' skips calling InitVars on the table itself.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema travels as a string entry named XmlSchema in the serialization info.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            ' The ProductGroup table, when present, is wrapped in the typed table class before
            ' merging, so the merge fills the typed table rather than adding a plain one.
            If (Not (ds.Tables("ProductGroup")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbProductGroup.clsRalbetoDtProductGroup(ds.Tables("ProductGroup")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' preserveChanges false lets incoming rows overwrite, and MissingSchemaAction.Add
            ' brings in any other tables or columns the schema defines.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            ' Rebinds the field after the merge, because the typed table was added through
            ' MyBase.Tables and not through InitClass.
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema exists, so rows land in typed columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ProductGroup() As clsRalbetoDbProductGroup.clsRalbetoDtProductGroup
        Get
            Return Me.dtProductGroup
        End Get
    End Property
    
    ''' <summary>
    ''' Overrides the base property so the mode is stored in this class's own field, which Clone
    ''' copies across.
    ''' </summary>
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
    
    ''' <summary>
    ''' Shadowed and hidden from designer serialization so the designer does not write the table
    ''' collection separately from the typed property.
    ''' </summary>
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
        Dim cln As clsRalbetoDsProductGroup = CType(MyBase.Clone,clsRalbetoDsProductGroup)
        ' The clone has its own tables; without InitVars its ProductGroup property would not refer
        ' to the table in the clone's collection.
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
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' The mode is read from the incoming XML, not from this instance's SchemaSerializationMode
        ' property.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset empties the existing schema so the incoming schema replaces it instead of
            ' clashing with the table created by InitClass.
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("ProductGroup")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbProductGroup.clsRalbetoDtProductGroup(ds.Tables("ProductGroup")))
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
            ' Without an embedded schema, data is read into the existing typed schema, then the
            ' field is rebound.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        ' The stream must be rewound to 0, or XmlSchema.Read would start at the end of what was
        ' just written and find nothing.
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        ' Default overload: rebinds the field and also initializes the table's own cached members.
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType yields Nothing when no ProductGroup table exists, and it fails with an invalid
        ' cast if one exists but is not the typed table class.
        Me.dtProductGroup = CType(MyBase.Tables("ProductGroup"),clsRalbetoDbProductGroup.clsRalbetoDtProductGroup)
        If (initTable = true) Then
            If (Not (Me.dtProductGroup) Is Nothing) Then
                Me.dtProductGroup.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        ' Name and namespace here become the schema's target namespace used by
        ' GetTypedDataSetSchema.
        Me.DataSetName = "ProductGroup"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProductGroup.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtProductGroup = New clsRalbetoDbProductGroup.clsRalbetoDtProductGroup()
        ' The table is added through MyBase.Tables, so it is the same object the field holds.
        MyBase.Tables.Add(Me.dtProductGroup)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeProductGroup() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' After a removal, InitVars finds no ProductGroup table and sets the field to Nothing;
        ' additions are ignored.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' A fresh instance supplies the namespace and schema, so the result does not depend on any
        ' caller's data.
        Dim ds As clsRalbetoDsProductGroup = New clsRalbetoDsProductGroup()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        ' The returned type is a sequence holding a single wildcard element in the dataset
        ' namespace; the real structure lives in the schema added to xs.
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When xs already has schemas in this target namespace, each is serialized and compared
        ' byte by byte so an identical schema is not added twice.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Different lengths rule out a match without reading; equal lengths lead to
                    ' the byte loop.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' Stops at the first differing byte; reaching the end of s1 is treated as
                        ' a match and returns without touching xs.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' The Finally block closes both streams on every exit path, including the early
                ' Return.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when no identical schema was found, so this dataset's schema is registered in
        ' the set.
        xs.Add(dsSchema)
        Return type
    End Function
    
    ''' <summary>
    ''' Handler signature for row-change events, whose argument type is defined in
    ''' clsRalbetoDbProductGroup.
    ''' </summary>
    Public Delegate Sub ProductGroupRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbProductGroup.clsRalbetoDtProductGroupRowChangeEventArgs)
    
End Class

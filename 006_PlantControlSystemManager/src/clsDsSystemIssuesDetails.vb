''' <summary>
''' Holds a DataSet with a single typed table named "SystemIssuesDetails" and supports its designer,
''' binary and XML serialization. The public constructor builds the schema through InitClass. The
''' serialization constructor and ReadXmlSerializable either rebuild the typed table from an
''' embedded schema or read the schema directly, and then call InitVars to rebind the cached
''' dtSystemIssuesDetails field. SchemaChanged is attached to both the Tables and Relations
''' collections, so the cached field is refreshed whenever a table or relation is removed.
''' GetTypedDataSetSchema gives the dataset's schema to an XmlSchemaSet, adding it only when no
''' byte-identical schema for the same target namespace is already there.
''' </summary>
Friend Class clsDsSystemIssuesDetails
    Inherits Global.System.Data.DataSet
    
    Private dtSystemIssuesDetails As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails
    
    ''' <summary>
    ''' This starts as IncludeSchema, and InitClass sets the same value again, so both constructors
    ''' begin from it.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        ' BeginInit and EndInit bracket the schema setup so the table is added as part of a single
        ' initialization.
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing false tells the base constructor not to build the schema from info, so the code
        ' below rebuilds it itself.
        MyBase.New(info, context, false)
        ' For binary data the base constructor has already restored the tables, so only the field
        ' is rebound; passing false skips re-reading the table's columns. The handlers are then
        ' attached and the constructor returns early.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' On the XML path the schema comes in as a string stored under the key "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With an embedded schema, the schema is first read into a scratch DataSet. The scratch
        ' table is wrapped in the typed table so its typed columns exist, and the dataset-level
        ' settings are copied. Merge with MissingSchemaAction.Add then brings in any further
        ' tables or columns, and InitVars rebinds the fields.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("SystemIssuesDetails")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails(ds.Tables("SystemIssuesDetails")))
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
            ' Without an embedded schema, the schema is read straight into this instance, and the
            ' dtSystemIssuesDetails field is not rebound on this path.
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' The row data is loaded only after the schema exists, so values land in columns that are
        ' already typed.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property SystemIssuesDetails() As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails
        Get
            ' This can be Nothing if the table was removed or never loaded from serialized data.
            Return Me.dtSystemIssuesDetails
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
            ' Shadows exists only to hide the property from designer serialization; it returns the
            ' base collection unchanged.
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
        ' This rebuilds the default schema the same way the public constructor does, but without
        ' attaching the SchemaChanged handlers.
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The base Clone copies the schema, so InitVars rebinds both the dataset field and the
        ' table's column fields. The serialization mode is copied explicitly rather than left at
        ' whatever value the new instance starts with.
        Dim cln As clsDsSystemIssuesDetails = CType(MyBase.Clone,clsDsSystemIssuesDetails)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning false keeps the designer from writing out the contents of Tables; Relations
        ' below follows the same rule.
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the current tables first, so the typed table added below does not clash
            ' with an existing table of the same name.
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("SystemIssuesDetails")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails(ds.Tables("SystemIssuesDetails")))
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
            ' When the XML carries no embedded schema, ReadXml loads into the existing typed
            ' schema and InitVars then refreshes the cached fields.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' The schema is written to memory and the stream is rewound to position 0 before parsing,
        ' because otherwise XmlSchema.Read would start at the end and find nothing.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The lookup gives Nothing when the table is absent, and the CType throws if a table of
        ' that name exists but is not the typed class.
        Me.dtSystemIssuesDetails = CType(MyBase.Tables("SystemIssuesDetails"),clsDbSystemIssuesDetails.clsDtSystemIssuesDetails)
        ' Only the binary-serialization constructor passes false, since there the table's columns
        ' were restored as they were.
        If (initTable = true) Then
            If (Not (Me.dtSystemIssuesDetails) Is Nothing) Then
                Me.dtSystemIssuesDetails.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "SystemIssuesDetails"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SystemIssuesDetails.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtSystemIssuesDetails = New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails()
        MyBase.Tables.Add(Me.dtSystemIssuesDetails)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeSystemIssuesDetails() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Additions leave the cached field valid, so only removals trigger a rebind.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' A fresh instance is built only to supply the namespace and the serialized schema.
        Dim ds As clsDsSystemIssuesDetails = New clsDsSystemIssuesDetails()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' A matching target namespace alone is not enough, so each existing schema is compared
        ' byte for byte with this one.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    ' s2 is truncated on every pass so that each candidate schema is written into
                    ' an empty stream.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' Both streams advance one byte per step. For two 10-byte schemas that
                        ' first differ at byte index 4, the loop stops with s1.Position at 5, not
                        ' 10, so no match is reported.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' The Finally block closes both streams whether the method returns a match or
                ' throws.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' The schema is added only when no identical copy was found; either way the returned type
        ' is a sequence holding a single xs:any for the dataset's namespace.
        xs.Add(dsSchema)
        Return type
    End Function
    
    Public Delegate Sub SystemIssuesDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSystemIssuesDetails.clsDtSystemIssuesDetailsRowChangeEventArgs)
    
End Class

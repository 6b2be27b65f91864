''' <summary>
''' A typed DataSet that holds one table of type clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice under
''' the name PoDDevice and keeps a cached reference to it in dtPoDDevice. InitClass builds the table
''' for a new instance, while the serialization constructor and ReadXmlSerializable rebuild it from
''' a stored schema and then call InitVars to re-bind the cached field. SchemaChanged reruns
''' InitVars whenever a table or relation is removed. GetTypedDataSetSchema publishes the schema
''' into an XmlSchemaSet and skips the add when a byte-identical schema is already there.
''' </summary>
Friend Class clsRalbetoDsPoDDevice
    Inherits DataSet

    ''' <summary>
    ''' Points at the table named PoDDevice in Tables; it is set by InitClass and reset by InitVars,
    ''' and it is Nothing when no table of that name exists.
    ''' </summary>
    Private dtPoDDevice As clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice

    ''' <summary>
    ''' Backing store for the overridden SchemaSerializationMode, so Clone has to copy it
    ''' explicitly.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' InitClass runs between BeginInit and EndInit, and the schema handlers are attached only
        ' after the table has been added.
        Me.BeginInit()
        InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' False tells the base constructor not to build the schema itself, because the code below
        ' does that.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            ' On the binary path only the field is re-bound; passing False skips the table's own
            ' InitVars.
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema text is read from the "XmlSchema" entry and used by both branches below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With an included schema, the schema is loaded into a scratch DataSet, and its PoDDevice
        ' table is wrapped as the typed table before the remaining settings and any extra tables
        ' are merged in.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            Dim schemaReader As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema))
            ' Clearing the resolver stops external references inside the schema text from being
            ' fetched.
            schemaReader.XmlResolver = Nothing
            ds.ReadXmlSchema(schemaReader)
            ' This lookup, the one in ReadXmlSerializable and the one in InitVars all rely on the table being
            ' named PoDDevice.
            If (Not (ds.Tables("PoDDevice")) Is Nothing) Then
                Me.Tables.Add(New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice(ds.Tables("PoDDevice")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add brings over any tables or columns the typed set lacks, and
            ' preserveChanges False lets incoming values win.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an included schema, the schema is read straight into this instance.
            Dim schemaReader As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema))
            schemaReader.XmlResolver = Nothing
            Me.ReadXmlSchema(schemaReader)
        End If
        ' Data is read only after the schema exists, so the rows have tables to land in.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property PoDDevice() As clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice
        Get
            ' Can return Nothing if the PoDDevice table was removed or never loaded.
            Return Me.dtPoDDevice
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the single typed table through InitClass inside an init block.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        ' The base clone creates new table objects, so InitVars points the clone's field at its
        ' own table instead of at this set's table.
        Dim cln As clsRalbetoDsPoDDevice = CType(MyBase.Clone, clsRalbetoDsPoDDevice)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the designer from writing out Tables separately.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset empties this set first, so the tables read from XML replace the existing ones
            ' rather than duplicating them.
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("PoDDevice")) Is Nothing) Then
                Me.Tables.Add(New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice(ds.Tables("PoDDevice")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an included schema, the XML is read into the current schema and the field is
            ' then re-bound.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The stream must be rewound to the start, or XmlSchema.Read would begin at the end and
        ' find nothing.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType throws if a table named PoDDevice exists but is not the typed table class; a
        ' missing table leaves the field Nothing.
        Me.dtPoDDevice = CType(Me.Tables("PoDDevice"), clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice)
        If (initTable = True) Then
            If (Not (Me.dtPoDDevice) Is Nothing) Then
                Me.dtPoDDevice.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "PoDDevice"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PoDDevice.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtPoDDevice = New clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice()
        Me.Tables.Add(Me.dtPoDDevice)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializePoDDevice() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a re-bind, which keeps the cached field from pointing at a
        ' detached table.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' The returned type is a sequence of one xs:any in this set's namespace, and the full
        ' schema travels separately in xs.
        Dim ds As clsRalbetoDsPoDDevice = New clsRalbetoDsPoDDevice()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When xs already holds schemas for the same target namespace, each is serialized and
        ' compared with this one, and the add is skipped on an exact match.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Streams of different lengths cannot match, so the byte comparison is
                    ' skipped; for example, 1200 against 1180 bytes moves straight to the next
                    ' schema.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte, so the position reaches the length
                        ' only when every byte matched.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when no identical schema was found, so the schema is added even if others share
        ' its namespace.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Signature for handlers of row change events raised with the typed table's event arguments.
    ''' </summary>
    Public Delegate Sub PoDDeviceRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbPoDDevice.clsRalbetoDtPoDDeviceRowChangeEventArgs)
End Class

' Holds one typed table, clsDtKillDamage, inside a DataSet and keeps the dtKillDamage field
' pointing at the instance that is actually in the Tables collection. Construction,
' deserialization from binary or XML data, XML reading and cloning each build or rebuild that
' table and then call InitVars, so the field and the table's own references match the live table.
' A handler on the Tables and Relations collections reruns InitVars on every removal, so the
' cached reference never outlives its table. Schema export goes through GetSchemaSerializable,
' which GetTypedDataSetSchema reuses to register the schema in a shared schema set only when an
' identical one is not already there.
Imports PlantControlSystemManager.clsDbKillDamage
Class clsDsKillDamage
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Cached reference to the table named "KillDamage". It is Nothing when a deserialization or
    ''' read yields no such table, and InitVars refreshes it.
    ''' </summary>
    Private dtKillDamage As clsDtKillDamage

    ''' <summary>
    ''' Backing field for the SchemaSerializationMode override. It starts as IncludeSchema, and
    ''' InitClass sets it again.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket InitClass, so its property changes and table add form one
        ' initialization.
        Me.BeginInit()
        Me.InitClass()
        ' The handlers are attached after InitClass, so adding the initial table never reaches
        ' SchemaChanged.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing False stops the base constructor from building the schema; this constructor does
        ' that below.
        MyBase.New(info, context, False)
        ' Binary data already restores the tables, so only the cached reference is picked up.
        ' InitVars(False) skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' On the XML path, the schema arrives as a string stored under "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With IncludeSchema, the schema goes into a plain DataSet first, so KillDamage can be
        ' wrapped in clsDtKillDamage before merging. Otherwise ReadXmlSchema applies it straight
        ' to this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("KillDamage")) Is Nothing) Then
                MyBase.Tables.Add(New clsDtKillDamage(ds.Tables("KillDamage")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add brings over any other tables or relations in the schema
            ' besides KillDamage.
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            ' This must run after the Add above, so that dtKillDamage refers to the newly added
            ' table.
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property KillDamage() As clsDtKillDamage
        Get
            Return Me.dtKillDamage
        End Get
    End Property

    <Global.System.ComponentModel.BrowsableAttribute(True), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' The base calls this when it needs the default schema. It repeats the public constructor's
    ''' setup but wires no handlers.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The clone gets its own table. InitVars re-points the clone's field to that table instead
        ' of this one's, and the mode is copied by hand because it lives in a private field.
        Dim cln As clsDsKillDamage = CType(MyBase.Clone, clsDsKillDamage)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps Tables out of designer serialization; the schema comes from
        ' InitClass instead.
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' Reset drops the table made by InitClass, so the one rebuilt from the reader replaces it
        ' rather than clashing with it.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("KillDamage")) Is Nothing) Then
                MyBase.Tables.Add(New clsDtKillDamage(ds.Tables("KillDamage")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an included schema, data is read into the existing schema and the reference
            ' is then refreshed.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' The schema is written to memory, rewound to position 0 and parsed back as an XmlSchema
        ' object.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        ' The parameterless form also initializes the table's own references.
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Yields Nothing when no table of that name exists. The CType cast throws
        ' InvalidCastException if such a table exists but is not a clsDtKillDamage.
        Me.dtKillDamage = CType(MyBase.Tables("KillDamage"), clsDtKillDamage)
        If (initTable = True) Then
            If (Not (Me.dtKillDamage) Is Nothing) Then
                Me.dtKillDamage.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' These values define the schema's identity, and GetTypedDataSetSchema reuses Namespace
        ' for its xs:any element.
        Me.DataSetName = "KillDamage"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/KillDamage.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtKillDamage = New clsDtKillDamage()
        MyBase.Tables.Add(Me.dtKillDamage)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeKillDamage() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter here. After the table is removed, InitVars re-reads the collection
        ' and dtKillDamage becomes Nothing instead of holding a detached table.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsKillDamage = New clsDsKillDamage()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                ' s1 holds this schema's bytes. Each candidate is written to s2 and compared first
                ' by length, then byte by byte.
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    ' s2 is reused for each candidate; SetLength(0) discards the previous one.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' The loop stops at the first mismatch. For example, two 500-byte schemas
                        ' that differ at the eleventh byte leave s1.Position at 11 rather than
                        ' 500, so the next candidate is tried.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            ' A full match returns without adding, so the schema is never added
                            ' twice; Finally still closes both streams.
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
        ' Reached when no schema with this namespace exists in xs or no candidate matched byte for
        ' byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Signature for KillDamage row-change handlers; they receive
    ''' clsDtKillDamageRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub KillDamageRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtKillDamageRowChangeEventArgs)

End Class

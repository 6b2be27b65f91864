' Implements a typed DataSet holding one fresh stock type table and keeps a cached reference to
' that table in step with the Tables collection. Construction, cloning, XML reading and
' deserialization all finish through InitClass or InitVars. As a result, dtFreshStockType and the
' FreshStockType property point at the table currently stored under the name FreshStockType. A
' CollectionChanged handler on Tables and Relations re-runs InitVars after a removal. The
' schema-serialization mode decides whether incoming data brings its own schema. With a schema,
' the table is rebuilt from a scratch DataSet and merged in; without one, it is read straight into
' this instance.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Friend Class clsDsFreshStockType
    Inherits DataSet

    ''' <summary>
    ''' Cached typed table; after InitVars it is Nothing when no table named FreshStockType is in
    ''' Tables.
    ''' </summary>
    Private dtFreshStockType As clsDbFreshStockType.clsDtFreshStockType
    ''' <summary>
    ''' Starts as IncludeSchema and is set again in InitClass; Clone copies it to the new instance
    ''' explicitly.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()> _
    Public Sub New()

        MyBase.New()

        ' BeginInit and EndInit bracket the setup, and the SchemaChanged handler is attached only
        ' after InitClass has added the table.
        Me.BeginInit()
        Me.InitClass()

        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler

        Me.EndInit()

    End Sub

    <DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        ' False tells the base not to construct the schema itself; the branches below do that from
        ' the serialized data.
        MyBase.New(info, context, False)

        ' Binary payloads return early: only the cached field is rebound, the table's own InitVars
        ' is skipped, and the handlers are attached.
        If (Me.IsBinarySerialized(info, context) = True) Then

            Me.InitVars(False)

            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return

        End If

        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        Dim schemaReader As New XmlTextReader(New StringReader(strSchema))
        ' With no resolver and DTDs prohibited, parsing the schema string cannot pull in external
        ' resources or DTD content.
        schemaReader.XmlResolver = Nothing
        schemaReader.DtdProcessing = DtdProcessing.Prohibit

        ' The schema is read into a scratch DataSet and its FreshStockType table is wrapped in the
        ' typed table class. The dataset-level properties are then copied, and Merge with
        ' MissingSchemaAction.Add brings in any other tables or relations before the cache is
        ' rebound.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then

            Dim ds As New DataSet
            ds.ReadXmlSchema(schemaReader)

            If Not ds.Tables("FreshStockType") Is Nothing Then
                MyBase.Tables.Add(New clsDbFreshStockType.clsDtFreshStockType(ds.Tables("FreshStockType")))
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

            ' Without an embedded schema mode, the schema is read straight into this instance.
            Me.ReadXmlSchema(schemaReader)

        End If

        ' Data is loaded only after the schema exists, so the rows land in the typed table.
        Me.GetSerializationData(info, context)

        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler

    End Sub

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property FreshStockType() As clsDbFreshStockType.clsDtFreshStockType
        Get
            ' Can be Nothing when the table was removed or was absent from the deserialized data.
            Return Me.dtFreshStockType
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal Value As SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()

        ' Repeats the public constructor's setup without attaching the SchemaChanged handler.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()

    End Sub

    <DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet

        ' The copy's cached field must be rebound with InitVars before its FreshStockType property
        ' returns the cloned table.
        Dim cln As clsDsFreshStockType = CType(MyBase.Clone, clsDsFreshStockType)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode

        Return cln

    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean

        ' The designer does not write tables or relations out, because InitClass recreates them.
        Return False

    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean

        Return False

    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)

        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then

            ' Reset clears the table built by InitClass first, so adding the table read from XML
            ' does not collide with an existing one of the same name.
            Me.Reset()
            Dim ds As New DataSet
            ds.ReadXml(reader)

            If Not ds.Tables("FreshStockType") Is Nothing Then
                MyBase.Tables.Add(New clsDbFreshStockType.clsDtFreshStockType(ds.Tables("FreshStockType")))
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

            ' With no embedded schema, the XML is read into the existing typed table and the cache
            ' is rebound.
            Me.ReadXml(reader)
            Me.InitVars()

        End If

    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema

        Dim stream As New MemoryStream
        ' The schema is written to memory, and the stream is rewound to 0 so XmlSchema.Read parses
        ' it from the start.
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0

        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)

    End Function

    <DebuggerStepThrough()> _
    Friend Sub InitVars()

        ' The parameterless overload always re-initializes the table as well.
        Me.InitVars(True)

    End Sub

    <DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)

        ' Looks the table up by name; the collection indexer yields Nothing when it is missing,
        ' which the check below guards against.
        Me.dtFreshStockType = CType(Me.Tables("FreshStockType"), clsDbFreshStockType.clsDtFreshStockType)

        If (initTable = True) Then

            If Not Me.dtFreshStockType Is Nothing Then
                Me.dtFreshStockType.InitVars()
            End If

        End If

    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()

        ' Fixed dataset identity that is written into the serialized XML and schema.
        Me.DataSetName = "FreshStockType"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/FreshStockType.xsd"

        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

        ' The field is assigned before the table is added, so the cache and the collection start
        ' in step.
        Me.dtFreshStockType = New clsDbFreshStockType.clsDtFreshStockType
        MyBase.Tables.Add(Me.dtFreshStockType)

    End Sub

    <DebuggerStepThrough()> _
    Private Function ShouldSerializeFreshStockType() As Boolean

        ' Keeps the designer from serializing the FreshStockType property.
        Return False

    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)

        ' Only removals matter. InitVars rebinds the field, leaving it Nothing if FreshStockType
        ' itself was the table removed.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If

    End Sub

    ''' <summary>
    ''' Returns a complex type that accepts any element from this dataset's namespace and keeps this
    ''' dataset's schema in xs only once. Each schema already registered under the same target
    ''' namespace is written out and compared byte by byte with this one, and an identical match
    ''' returns without adding anything.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType

        Dim ds As New clsDsFreshStockType
        Dim type As New XmlSchemaComplexType
        Dim sequence As New XmlSchemaSequence
        Dim any As New XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then

            Dim s1 As New MemoryStream
            Dim s2 As New MemoryStream
            Try

                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator()
                Do While schemas.MoveNext

                    schema = CType(schemas.Current, XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)

                    ' Streams of different lengths cannot match, so the byte loop runs only on
                    ' equal lengths; ending with s1 at its end means every byte was equal.
                    If (s1.Length = s2.Length) Then

                        s1.Position = 0
                        s2.Position = 0

                        Do While (s1.Position <> s1.Length) AndAlso (s1.ReadByte = s2.ReadByte)


                        Loop

                        If (s1.Position = s1.Length) Then
                            Return type
                        End If

                    End If

                Loop

            Finally

                If Not s1 Is Nothing Then
                    s1.Close()
                End If

                If Not s2 Is Nothing Then
                    s2.Close()
                End If

            End Try

        End If

        ' No identical schema was found, including when none existed for that namespace, so this
        ' one is added.
        xs.Add(dsSchema)

        Return type

    End Function

    ''' <summary>
    ''' Delegate signature for handlers of the typed row events, taking the table's event-argument
    ''' type.
    ''' </summary>
    Public Delegate Sub FreshStockTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbFreshStockType.clsDtFreshStockTypeRowChangeEventArgs)

End Class

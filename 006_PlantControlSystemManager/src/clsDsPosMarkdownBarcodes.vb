' Implements a typed DataSet that holds one markdown barcode table and keeps a cached reference to
' it aligned with the Tables collection across construction, cloning, XML reading and
' deserialization. Each of these paths ends in InitVars, which finds the table by the name
' "PosMarkdownBarcodes" and rebinds the table's column fields. SchemaChanged repeats that work
' whenever a table or relation is removed. By default the schema is written together with the
' data. GetTypedDataSetSchema adds this set's schema to an XmlSchemaSet unless a byte-identical
' schema is already present for the same target namespace.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Xml

Friend Class clsDsPosMarkdownBarcodes
    Inherits DataSet

    ''' <summary>
    ''' Valid only after InitClass or InitVars has run; it is Nothing when no table with the
    ''' expected name is present.
    ''' </summary>
    Private dtPosMarkdownBarcodes As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes

    ''' <summary>
    ''' Backing store for the overridden SchemaSerializationMode, which Clone copies to the new
    ''' instance by hand.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()>
    Public Sub New()
        ' InitClass builds the table between BeginInit and EndInit, and the schema handlers are
        ' attached only afterwards, so adding the table during construction does not go through
        ' SchemaChanged.
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler
        schemaChangedHandler = AddressOf Me.SchemaChanged

        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False stops the base constructor from building the schema, so this constructor
        ' can rebuild it with the typed table class.
        MyBase.New(info, context, False)
        ' The binary path only rebinds the table field, without refreshing its column fields, and
        ' returns before reaching the XML schema handling below.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler
            schemaChangedHandler1 = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' When the schema travelled with the data, it is first loaded into a scratch DataSet, and
        ' its table is wrapped in the typed class so this set holds a typed table and not a plain
        ' one.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("PosMarkdownBarcodes")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes(ds.Tables("PosMarkdownBarcodes")))
            End If

            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add also brings in any tables or columns from the
            ' scratch set that this set lacks; False means incoming values are not kept behind
            ' local changes.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Rebinds the field and the column references to the table that was just added, since
            ' InitClass never ran on this path.
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the row data from the serialization info into the schema that was set up above.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler
        schemaChangedHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' May return Nothing if the table was removed or was absent from a deserialized schema.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property PosMarkdownBarcodes() As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
        Get
            Return Me.dtPosMarkdownBarcodes
        End Get
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(Value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed only to hide the collection from designer serialization; it returns the same base
    ''' collection.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()>
    Public Overrides Function Clone() As DataSet
        ' The base Clone creates another instance of this class with copied tables, so InitVars
        ' must rebind the field to the clone's own table; the serialization mode is a plain field
        ' here and is therefore copied explicitly.
        Dim cln As clsDsPosMarkdownBarcodes = CType(MyBase.Clone, clsDsPosMarkdownBarcodes)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset removes the existing table, which fires SchemaChanged and leaves the cached
            ' field as Nothing until InitVars runs at the end.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("PosMarkdownBarcodes")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes(ds.Tables("PosMarkdownBarcodes")))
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
            ' Without an embedded schema, the XML is read straight into the existing typed schema
            ' before the references are rebound.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written into memory and the stream is rewound to position 0, because
        ' reading would otherwise start at the end and find nothing.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()>
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()>
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' CType yields Nothing when no table has this name, but throws InvalidCastException if a
        ' table of that name exists that is not the typed class; the name must match the name the
        ' typed table gets when InitClass creates it.
        Me.dtPosMarkdownBarcodes = CType(MyBase.Tables("PosMarkdownBarcodes"), clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes)
        ' Passing False skips the column rebinding, as the binary deserialization path does.
        If (initTable = True) Then
            If (Not (Me.dtPosMarkdownBarcodes) Is Nothing) Then
                Me.dtPosMarkdownBarcodes.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()>
    Private Sub InitClass()
        Me.DataSetName = "PosMarkdownBarcodes"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PosMarkdownBarcodes.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtPosMarkdownBarcodes = New clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes()
        MyBase.Tables.Add(Me.dtPosMarkdownBarcodes)
    End Sub

    <DebuggerStepThrough()>
    Private Function ShouldSerializePosMarkdownBarcodes() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
        If (e.Action = CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsPosMarkdownBarcodes = New clsDsPosMarkdownBarcodes()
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
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different length cannot be identical, for example 1200 bytes
                    ' against 1180, so the byte-by-byte comparison is skipped for them.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' The loop stops at the first differing byte or at the end of s1; reaching
                        ' the end means every byte matched, so the existing schema is reused and
                        ' nothing is added.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs on the early Return as well, so both memory streams are always closed.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is new or no registered schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub PosMarkdownBarcodesRowChangeEventHandler( _
       ByVal sender As Object, _
       ByVal e As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodesRowChangeEventArgs)
End Class

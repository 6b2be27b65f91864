' Typed DataSet holding one Delivery table and keeping a typed reference to it in dtDelivery. The
' parameterless constructor builds the schema through InitClass. The serialization constructor and
' ReadXmlSerializable instead rebuild it from a schema string or an XML reader: they wrap a plain
' Delivery table in the typed table, then merge in the rest. After each rebuild, InitVars looks
' the table up again by name. A handler on the Tables and Relations collections repeats that
' lookup whenever they report a removal, so a removed Delivery table is not kept in dtDelivery.
' GetTypedDataSetSchema supplies the XML schema that describes this type.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

Friend Class clsRalbetoDsDelivery
    Inherits DataSet

    ''' <summary>
    ''' Cached typed view of the table named Delivery; it is Nothing when no such table is present.
    ''' </summary>
    Private dtDelivery As clsRalbetoDbDelivery.clsRalbetoDtDelivery

    ''' <summary>
    ''' Starts as IncludeSchema and is read by the serialization paths through the overridden
    ''' property.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket the schema setup. The change handler is attached only
        ' after InitClass, so adding the table during setup never reaches SchemaChanged.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, False)
        ' Binary data needs no schema rebuild here. InitVars(False) only restores dtDelivery from
        ' the tables already present and skips the table's column lookup.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema arrives as an XML string under the key XmlSchema and is parsed by both
        ' branches below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Delivery")) Is Nothing) Then
                ' The plain table read from the schema is wrapped in the typed table so rows come
                ' back as clsRalbetoDrDelivery.
                Me.Tables.Add(New clsRalbetoDbDelivery.clsRalbetoDtDelivery(ds.Tables("Delivery")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with preserveChanges False and MissingSchemaAction.Add copies the parsed
            ' DataSet into this one. It also adds any tables, columns or relations beyond the
            ' typed Delivery table.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the row data stored in info, which needs the schema built above to be in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Delivery() As clsRalbetoDbDelivery.clsRalbetoDtDelivery
        Get
            ' Can return Nothing when no Delivery table is present, for example after it has been
            ' removed.
            Return Me.dtDelivery
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            ' These Shadows properties only hide the collections from designer serialization and
            ' return the base collections unchanged.
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Gives a derived instance built by base DataSet code the same Delivery schema that the
        ' constructor builds.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' Base Clone copies the schema into a new instance, and InitVars then points dtDelivery
        ' and its column fields at the copy's table. The serialization mode is copied by hand
        ' because it lives in this class's own field.
        Dim cln As clsRalbetoDsDelivery = CType(MyBase.Clone, clsRalbetoDsDelivery)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Together with ShouldSerializeRelations and ShouldSerializeDelivery, keeps designer
        ' serialization from persisting the table and relation contents.
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' With the schema included, Reset empties this DataSet first. The Delivery table read from
        ' the XML can then be added under its name without clashing with the table InitClass
        ' created.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Delivery")) Is Nothing) Then
                Me.Tables.Add(New clsRalbetoDbDelivery.clsRalbetoDtDelivery(ds.Tables("Delivery")))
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
            ' Without an embedded schema, the XML is read into the existing schema, and InitVars
            ' then rebinds the references.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written to memory, and the stream is rewound to its start so the reader
        ' sees the whole document before it is parsed back into an XmlSchema.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        ' Rebinds both the dtDelivery reference and the table's column fields.
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The lookup is by name. CType yields Nothing when no Delivery table exists, and throws if
        ' a table of that name is not the typed table.
        Me.dtDelivery = CType(MyBase.Tables("Delivery"), clsRalbetoDbDelivery.clsRalbetoDtDelivery)
        If (initTable = True) Then
            If (Not (Me.dtDelivery) Is Nothing) Then
                Me.dtDelivery.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Sets the DataSet name and namespace used in its XML and enforces constraints from the
        ' start.
        Me.DataSetName = "Delivery"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Delivery.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        ' The table is added through MyBase.Tables; the shadowing Tables property returns the same
        ' collection.
        Me.dtDelivery = New clsRalbetoDbDelivery.clsRalbetoDtDelivery()
        MyBase.Tables.Add(Me.dtDelivery)
    End Sub

    <DebuggerStepThrough()> _
    Private Function ShouldSerializeDelivery() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter here, because an added table needs no rebinding while a removed
        ' Delivery table must not stay in dtDelivery.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsDelivery = New clsRalbetoDsDelivery()
        ' The returned type is a sequence holding one xs:any element limited to the DataSet's
        ' namespace, so its actual shape comes from the schema placed in xs.
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Each schema that xs already holds for this namespace is written to s2 and compared with
        ' this one in s1. A different length skips that schema. Equal lengths are compared byte by
        ' byte, and if s1 is read to its end the schema counts as present and is not added again.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    ' SetLength(0) empties s2 so that each candidate schema is written from the
                    ' start.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Both streams are closed whether the loop returns early or runs to its end.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' No stored schema matched, so this one is added to xs.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler type at DataSet level, with the same signature as the table's own
    ''' DeliveryRowChangeEventHandler.
    ''' </summary>
    Public Delegate Sub DeliveryRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbDelivery.clsRalbetoDtDeliveryRowChangeEventArgs)
End Class

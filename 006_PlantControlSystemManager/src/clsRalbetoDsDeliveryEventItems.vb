' Builds a typed DataSet around a single DeliveryEventItems table. A new instance gets the table
' from InitClass, while the serialization constructor and ReadXmlSerializable rebuild it from a
' stored schema and data. Because tables can be replaced, InitVars re-reads the table by name into
' the cached field after cloning, after deserialization or XML reads, and, through SchemaChanged,
' after a table is removed. GetTypedDataSetSchema publishes the set's XML schema into a schema
' set, skipping the add when a byte-identical schema is already there.
Imports System.Runtime.Serialization
Imports System.Xml

Friend Class clsRalbetoDsDeliveryEventItems
    Inherits DataSet

    Private dtDeliveryEventItems As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems
    ''' <summary>
    ''' Starts as IncludeSchema, so serialization carries the schema along with the data unless a
    ''' caller changes the mode.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, False)
        ' In binary form the base has already restored the tables. Only the cached field is
        ' rebound here, and the constructor returns before reading any XmlSchema entry.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With an included schema, the schema is parsed into a plain DataSet, its
        ' DeliveryEventItems table is wrapped in the typed class, and the set-level properties are
        ' copied. Merge with MissingSchemaAction.Add then brings in any other tables. Otherwise
        ' the schema is read straight into this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New DataSet
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("DeliveryEventItems")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems(ds.Tables("DeliveryEventItems")))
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
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is read only after the schema is in place, since the data needs existing tables
        ' to land in.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property DeliveryEventItems() As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems
        Get
            Return Me.dtDeliveryEventItems
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsRalbetoDsDeliveryEventItems = CType(MyBase.Clone, clsRalbetoDsDeliveryEventItems)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("DeliveryEventItems")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems(ds.Tables("DeliveryEventItems")))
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
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        Me.dtDeliveryEventItems = CType(MyBase.Tables("DeliveryEventItems"), clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems)
        If (initTable = True) Then
            If (Not (Me.dtDeliveryEventItems) Is Nothing) Then
                Me.dtDeliveryEventItems.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "DeliveryEventItems"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DeliveryEventItems.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtDeliveryEventItems = New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems()
        MyBase.Tables.Add(Me.dtDeliveryEventItems)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeDeliveryEventItems() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsDeliveryEventItems = New clsRalbetoDsDeliveryEventItems()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New System.IO.MemoryStream()
            Dim s2 As New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' The second stream is cleared before each candidate, so leftover bytes from
                    ' an earlier candidate cannot affect the comparison.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Only schemas with equal serialized lengths are compared byte by byte.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' For two 100-byte schemas that match completely, the loop stops at
                        ' Position 100, which equals Length, so the type is returned without
                        ' adding. If byte 40 differs, the loop stops at Position 41 and the search
                        ' continues.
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
        ' Reached when no identical schema was found, including when xs has nothing in this target
        ' namespace.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub DeliveryEventItemsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItemsRowChangeEventArgs)

End Class

' Typed DataSet that holds one DeliveryItems table. It can be built fresh, rebuilt from
' serialization info (binary or XML schema) or reloaded from XML. After each path that may replace
' tables, InitVars re-points the cached dtDeliveryItems field at whatever table is named
' "DeliveryItems", which keeps the DeliveryItems property current. SchemaChanged does the same
' when a table or relation is removed. GetTypedDataSetSchema publishes this schema into an
' XmlSchemaSet, but not when a byte-identical schema for the same namespace is already there.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema
Friend Class clsDsDeliveryItems
    Inherits DataSet

    ''' <summary>
    ''' Cached typed table returned by DeliveryItems; it is Nothing whenever no table named
    ''' "DeliveryItems" is present after InitVars.
    ''' </summary>
    Private dtDeliveryItems As clsDbDeliveryItems.clsDtDeliveryItems

    ''' <summary>
    ''' IncludeSchema by default; Clone copies this value to the copy.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' The table is created inside BeginInit/EndInit, and the collection handlers are attached
        ' only after it is added.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The False argument stops the base from building the schema, because the branches below
        ' build it themselves.
        MyBase.New(info, context, False)
        ' For binary data the tables already exist, so only the field is re-pointed and the
        ' table's own InitVars is skipped.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' Schema text stored under the "XmlSchema" key; it is read in both branches below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With the schema included, it is loaded into a plain DataSet first, so the DeliveryItems
        ' table can be wrapped in the typed class before the rest is merged in.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("DeliveryItems")) Is Nothing) Then
                Me.Tables.Add(New clsDbDeliveryItems.clsDtDeliveryItems(ds.Tables("DeliveryItems")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add lets tables other than DeliveryItems join this instance as
            ' untyped tables.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an embedded schema, the schema text is read straight into this instance.
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema exists, since the rows need their columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property DeliveryItems() As clsDbDeliveryItems.clsDtDeliveryItems
        Get
            Return Me.dtDeliveryItems
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            ' Backing field rather than the base value, so a value set here is what Clone and
            ' serialization see.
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
        ' Base-class hook that runs the same table setup as the public constructor.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base clone holds its own table objects, so InitVars re-points the copy's field at
        ' the copy's DeliveryItems table instead of leaving it on an earlier table object.
        Dim cln As clsDsDeliveryItems = CType(MyBase.Clone, clsDsDeliveryItems)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Keeps the base class from serializing the Tables collection on its own.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        ' Keeps the base class from serializing the Relations collection on its own.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables first, so the typed table added below is the only
            ' one named DeliveryItems.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("DeliveryItems")) Is Nothing) Then
                Me.Tables.Add(New clsDbDeliveryItems.clsDtDeliveryItems(ds.Tables("DeliveryItems")))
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
            ' Without an embedded schema the XML goes straight into this instance; InitVars then
            ' rebinds the field.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        ' A Nothing encoding lets XmlTextWriter use its default UTF-8 for the stream.
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinding is required: after writing, the position sits at the end, and XmlSchema.Read
        ' would see no content.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' Rebinds the field and also runs the table's own InitVars.
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' Evaluates to Nothing when no table has that name; a table of that name that is not the
        ' typed class fails this cast.
        Me.dtDeliveryItems = CType(Me.Tables("DeliveryItems"), clsDbDeliveryItems.clsDtDeliveryItems)
        If (initTable = True) Then
            If (Not (Me.dtDeliveryItems) Is Nothing) Then
                Me.dtDeliveryItems.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Dataset name, namespace and constraint setting written into the schema that
        ' GetSchemaSerializable produces.
        Me.DataSetName = "DeliveryItems"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DeliveryItems.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        ' Creates the typed table and adds it, so a new instance always starts with one empty
        ' DeliveryItems table.
        Me.dtDeliveryItems = New clsDbDeliveryItems.clsDtDeliveryItems()
        Me.Tables.Add(Me.dtDeliveryItems)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeDeliveryItems() As Boolean
        ' Keeps the DeliveryItems property out of designer serialization.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter: removing the table makes InitVars set the field to Nothing, while
        ' additions are ignored.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As XmlSchemaComplexType
        ' A temporary instance supplies the namespace and the schema text.
        Dim ds As clsDsDeliveryItems = New clsDsDeliveryItems()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        ' The returned type is a sequence holding one xs:any restricted to this dataset's
        ' namespace.
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' A namespace already present in xs may hold a copy of this schema, so each schema there
        ' is compared with it.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext()
                    schema = CType(schemas.Current, XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas are compared byte by byte only when their lengths match; the loop
                    ' stops at the first difference or at the end of s1.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0


                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched, so the type is returned
                        ' and xs is left unchanged. With two 500-byte streams that differ at byte
                        ' 10, s1 stops at position 11 and the next schema is tried.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Both streams are closed even when an early Return leaves the loop.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no identical schema was found, so the schema is
        ' added.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Signature for handlers that receive a delivery-item row-change argument.
    ''' </summary>
    Public Delegate Sub DeliveryItemsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbDeliveryItems.clsDtDeliveryItemsRowChangeEventArgs)

End Class

' Wraps the discount-type table in a typed DataSet that creates it in InitClass, exposes it
' through DiscountType and keeps that reference current. Cloning, XML reading, and the binary and
' schema-included deserialization paths call InitVars, which fetches the table named DiscountType
' from Tables again and refreshes its column fields. A SchemaChanged handler on Tables and
' Relations runs InitVars again whenever an item is removed, so the cached reference follows the
' collection. GetTypedDataSetSchema supplies an XML schema type for this set and adds the set's
' schema to a shared schema set only when no byte-identical copy is already there.
Imports System.ComponentModel

Friend Class clsDsDiscountType
    Inherits DataSet

    ''' <summary>
    ''' Cached typed table, set by InitClass or InitVars; it is Nothing when Tables holds no table
    ''' named DiscountType.
    ''' </summary>
    Private dtDiscountType As clsDbDiscountType.clsDtDiscountType

    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        ' Hooked after InitClass has added the table; SchemaChanged reacts only to removals, to
        ' rebind the cached table field.
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        ' Passing False stops the base constructor from building the schema, so each branch below
        ' supplies it: the binary branch only rebinds the DataSet's table field, and the XML
        ' branch reads the schema string.
        MyBase.New(info, context, False)
        If Me.IsBinarySerialized(info, context) = True Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema travels as a string under "XmlSchema"; with IncludeSchema it is read into a
        ' scratch DataSet, its DiscountType table is wrapped in the typed table class, set-level
        ' settings are copied, and Merge with MissingSchemaAction.Add brings across any other
        ' tables.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
            If ds.Tables("DiscountType") IsNot Nothing Then Me.Tables.Add(New clsDbDiscountType.clsDtDiscountType(ds.Tables("DiscountType")))
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema above exists, so the values land in the typed
        ' columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property DiscountType() As clsDbDiscountType.clsDtDiscountType
        Get
            Return Me.dtDiscountType
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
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
        ' The copy's table field is rebound to the copy's own table, and the serialization mode is
        ' copied because it is held in this class's private field.
        Dim cln As clsDsDiscountType = CType(MyBase.Clone, clsDsDiscountType)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False here and in ShouldSerializeRelations keeps the collections out of
        ' designer serialization; the table is reached through the DiscountType property instead.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Xml.XmlReader)
        ' Same rebuild as the deserialization constructor, but Reset first clears this set so the
        ' read data replaces rather than adds to the existing tables.
        If Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If ds.Tables("DiscountType") IsNot Nothing Then Me.Tables.Add(New clsDbDiscountType.clsDtDiscountType(ds.Tables("DiscountType")))
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Xml.Schema.XmlSchema
        ' The schema is written to memory and parsed back into an XmlSchema object; Position must
        ' return to 0 or the reader would start at the end of the stream.
        Dim stream As IO.MemoryStream = New IO.MemoryStream()
        Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' CType passes Nothing through, so a missing table leaves the field Nothing; initTable
        ' False skips refreshing the table's column fields.
        Me.dtDiscountType = CType(Me.Tables("DiscountType"), clsDbDiscountType.clsDtDiscountType)
        If initTable = True Then
            If Me.dtDiscountType IsNot Nothing Then Me.dtDiscountType.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "DiscountType"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DiscountType.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtDiscountType = New clsDbDiscountType.clsDtDiscountType()
        Me.Tables.Add(Me.dtDiscountType)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeDiscountType() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
        ' Add and Refresh actions are ignored; only a removal can leave the cached table field
        ' pointing at a table no longer in the set.
        If e.Action = CollectionChangeAction.Remove Then Me.InitVars()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Xml.Schema.XmlSchemaSet) As Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsDiscountType = New clsDsDiscountType()
        Dim type As Xml.Schema.XmlSchemaComplexType = New Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Xml.Schema.XmlSchemaSequence = New Xml.Schema.XmlSchemaSequence()
        Dim any As Xml.Schema.XmlSchemaAny = New Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Our schema is written to s1 and each existing schema in the same namespace to s2. Only
        ' equal lengths go on to a byte-by-byte loop that stops at the first mismatch or at the
        ' end of s1. For two 500-byte schemas differing at index 120, the loop stops with
        ' s1.Position 121, not 500, so the next candidate is tried.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As IO.MemoryStream = New IO.MemoryStream()
            Dim s2 As IO.MemoryStream = New IO.MemoryStream()
            Try
                Dim schema As Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Xml.Schema.XmlSchema)
                    ' Truncating s2 discards the previous candidate's bytes, so its length
                    ' reflects only the current schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If s1.Length = s2.Length Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While s1.Position <> s1.Length _
                            AndAlso s1.ReadByte = s2.ReadByte

                        Loop

                        If s1.Position = s1.Length Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                If s1 IsNot Nothing Then
                    s1.Close()
                End If
                If s2 IsNot Nothing Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when xs has no schema in this namespace or none matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub DiscountTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbDiscountType.clsDtDiscountTypeRowChangeEventArgs)

End Class

' Defines a typed DataSet holding one typed fresh-stock table, kept in a field that the other
' members use. The default constructor builds the schema in InitClass inside BeginInit and
' EndInit, then watches the Tables and Relations collections so that SchemaChanged can rebind the
' field. Deserialization and ReadXmlSerializable either take a binary payload as it is or rebuild
' the typed table from an XML schema and merge in the rest, and each path then calls InitVars so
' the cached table and its column fields point at the live objects. GetSchemaSerializable and
' GetTypedDataSetSchema expose the schema to XML serialization and add it to a schema set.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports PlantControlSystemManager.clsDbFreshStock
Friend Class clsDsFreshStock
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the FreshStock table. It goes stale whenever the table is replaced or
    ''' removed until InitVars runs again.
    ''' </summary>
    Private dtFreshStock As clsDtFreshStock

    ''' <summary>
    ''' Starts as IncludeSchema, and Clone copies it to the clone.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()> _
        Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit put the schema setup in InitClass into one initialization step.
        Me.BeginInit()
        InitClass()
        ' The handlers are attached after InitClass, so adding the initial table does not call
        ' SchemaChanged.
        AddHandler MyBase.Tables.CollectionChanged, New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler MyBase.Relations.CollectionChanged, New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False stops the base from building a schema, because this constructor does that
        ' itself below.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            ' In binary form the base has already restored the tables, so only the table field is
            ' rebound, without refreshing its column fields.
            InitVars(False)
            AddHandler Me.Tables.CollectionChanged, New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            AddHandler Me.Relations.CollectionChanged, New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            Return
        End If
        ' In XML form the schema arrives as a string stored under the XmlSchema key.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            ' The schema is first read into a plain DataSet, then the FreshStock table found there
            ' is wrapped in the typed table class.
            Dim osclsDsFreshStock As DataSet = New DataSet
            osclsDsFreshStock.ReadXmlSchema(New System.Xml.XmlTextReader(New StringReader(strSchema)))
            If Not (osclsDsFreshStock.Tables("FreshStock") Is Nothing) Then
                MyBase.Tables.Add(New clsDtFreshStock(osclsDsFreshStock.Tables("FreshStock")))
            End If
            Me.DataSetName = osclsDsFreshStock.DataSetName
            Me.Prefix = osclsDsFreshStock.Prefix
            Me.Namespace = osclsDsFreshStock.Namespace
            Me.Locale = osclsDsFreshStock.Locale
            Me.CaseSensitive = osclsDsFreshStock.CaseSensitive
            Me.EnforceConstraints = osclsDsFreshStock.EnforceConstraints
            ' Merging with MissingSchemaAction.Add brings in any other tables or columns the
            ' schema defines that are not yet present.
            Me.Merge(osclsDsFreshStock, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New StringReader(strSchema)))
        End If
        ' Row data is read only now, after the schema exists to receive it.
        Me.GetSerializationData(info, context)
        AddHandler MyBase.Tables.CollectionChanged, New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Relations.CollectionChanged, New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property FreshStock() As clsDtFreshStock
        Get
            Return Me.dtFreshStock
        End Get
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designer serialization. The tables are rebuilt by InitClass, not written out as
    ''' designer code.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base clone copies the schema, but the cached table field must be bound again to the
        ' clone's own table.
        Dim osclsDsFreshStock As clsDsFreshStock = CType(MyBase.Clone, clsDsFreshStock)
        osclsDsFreshStock.InitVars()
        osclsDsFreshStock.SchemaSerializationMode = Me.SchemaSerializationMode
        Return osclsDsFreshStock
    End Function

    <DebuggerStepThrough()> _
        Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
        Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
        Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' With an embedded schema, Reset empties this DataSet, and then the same rebuild-and-merge
        ' path as the deserializing constructor runs. Otherwise the XML is read straight into the
        ' existing typed schema.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim osclsDsFreshStock As DataSet = New DataSet
            osclsDsFreshStock.ReadXml(reader)
            If Not (osclsDsFreshStock.Tables("FreshStock") Is Nothing) Then
                MyBase.Tables.Add(New clsDtFreshStock(osclsDsFreshStock.Tables("FreshStock")))
            End If
            Me.DataSetName = osclsDsFreshStock.DataSetName
            Me.Prefix = osclsDsFreshStock.Prefix
            Me.Namespace = osclsDsFreshStock.Namespace
            Me.Locale = osclsDsFreshStock.Locale
            Me.CaseSensitive = osclsDsFreshStock.CaseSensitive
            Me.EnforceConstraints = osclsDsFreshStock.EnforceConstraints
            Me.Merge(osclsDsFreshStock, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
        Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written to memory and parsed back. The position is reset to 0 first,
        ' because otherwise the reader would start at the end of the stream and read nothing.
        Dim stream As MemoryStream = New MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> _
        Friend Sub InitVars()
        ' The default overload also refreshes the table's column fields.
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()> _
        Friend Sub InitVars(ByVal initTable As Boolean)
        ' A missing table gives Nothing here. A table with this name that is not a clsDtFreshStock
        ' makes the cast throw.
        Me.dtFreshStock = CType(MyBase.Tables("FreshStock"), clsDtFreshStock)
        If (initTable = True) Then
            If Not (Me.dtFreshStock Is Nothing) Then
                Me.dtFreshStock.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "FreshStock"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/FreshStock.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtFreshStock = New clsDtFreshStock
        MyBase.Tables.Add(Me.dtFreshStock)
    End Sub

    <DebuggerStepThrough()> _
        Private Function ShouldSerializeFreshStock() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
        ' Only a removal rebinds. After the table is removed, the field becomes Nothing.
        If (e.Action = CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ods As clsDsFreshStock = New clsDsFreshStock
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny
        any.Namespace = ods.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ods.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream
            Dim s2 As MemoryStream = New MemoryStream
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Bytes are compared only when the written lengths agree, for example two
                    ' 900-byte schemas. ReadByte moves both streams forward together until s1 is
                    ' used up or a pair of bytes differs.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                        Loop
                        ' Reaching the end of s1 counts as a match, so the existing schema is kept
                        ' and nothing is added.
                        If (s1.Position = s1.Length) Then Return type
                    End If
                End While
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no stored schema passed the comparison.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Same signature as the table's delegate, declared here at the DataSet level.
    ''' </summary>
    Public Delegate Sub FreshStockRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtFreshStockRowChangeEventArgs)

End Class

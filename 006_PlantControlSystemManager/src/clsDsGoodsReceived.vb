' Defines a typed DataSet around a single table named "GoodsReceived", cached in dtGoodsReceived
' and exposed through the GoodsReceived property. A new instance runs InitClass between BeginInit
' and EndInit. The deserializing constructor, Clone and ReadXmlSerializable rebuild or merge the
' table and then call InitVars, which looks up the table by that name again and stores it in the
' field. SchemaChanged reruns InitVars when a table or relation is removed. GetTypedDataSetSchema
' adds the set's schema to an XmlSchemaSet only if no byte-identical schema for the same namespace
' is already registered.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Friend Class clsDsGoodsReceived
    Inherits DataSet

#Region "typed dataset Def"

    ''' <summary>
    ''' Becomes Nothing if InitVars finds no table by that name, for example when deserialized data
    ''' lacks it.
    ''' </summary>
    Private dtGoodsReceived As clsDbGoodsReceived.clsDtGoodsReceived

    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        BeginInit()
        Me.InitClass()
        ' Attached once the table exists; SchemaChanged reacts only to removals.
        AddHandler Me.Tables.CollectionChanged, AddressOf Me.SchemaChanged
        AddHandler Me.Relations.CollectionChanged, AddressOf Me.SchemaChanged
        EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Protected Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context, False)
        ' For binary data the branch only looks up the field, passing False so the table's own
        ' InitVars is skipped, and returns before any of the XML schema handling below.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            AddHandler Me.Tables.CollectionChanged, AddressOf Me.SchemaChanged
            AddHandler Me.Relations.CollectionChanged, AddressOf Me.SchemaChanged
            Return
        End If
        ' The schema text stored under "XmlSchema" drives both branches below.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then

            Dim ds As DataSet = New DataSet()
            Dim schemaReader As XmlTextReader = New XmlTextReader(New StringReader(strSchema))
            ' With no resolver, the reader cannot fetch external resources that the schema text
            ' references.
            schemaReader.XmlResolver = Nothing
            ds.ReadXmlSchema(schemaReader)

            ' Wraps the untyped table in the typed table class; if the schema has no such table,
            ' nothing is added and InitVars later leaves the field Nothing.
            If (Not (ds.Tables("GoodsReceived")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbGoodsReceived.clsDtGoodsReceived(ds.Tables("GoodsReceived")))
            End If

            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add brings in any tables or columns from the schema that the
            ' typed structure does not already define.
            Me.Merge(ds, False, MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Dim schemaReader As XmlTextReader = New XmlTextReader(New StringReader(strSchema))
            schemaReader.XmlResolver = Nothing
            Me.ReadXmlSchema(schemaReader)
        End If
        ' Row data is loaded only after the schema is in place, so the rows land in the typed
        ' table.
        Me.GetSerializationData(info, context)
        AddHandler Me.Tables.CollectionChanged, AddressOf Me.SchemaChanged
        AddHandler Me.Relations.CollectionChanged, AddressOf Me.SchemaChanged
    End Sub

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property GoodsReceived() As clsDbGoodsReceived.clsDtGoodsReceived
        Get
            Return Me.dtGoodsReceived
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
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

    <DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDsGoodsReceived = CType(MyBase.Clone(), clsDsGoodsReceived)
        ' Refreshes the copy's cached field from the copy's own Tables collection, so it does not
        ' refer to this instance's table.
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False stops designer serialization of Tables and Relations; InitClass builds
        ' the table again instead.
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(reader As XmlReader)
        ' Follows the same two paths as the deserializing constructor; Reset clears the existing
        ' tables first, so the typed table is not added twice.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("GoodsReceived")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbGoodsReceived.clsDtGoodsReceived(ds.Tables("GoodsReceived")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        ' The schema is written to memory and parsed back; without resetting Position to 0 the
        ' reader would start at the end of the stream and read nothing.
        Dim stream As MemoryStream = New MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The default overload refreshes both the field and the table's own state.
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()> _
    Friend Sub InitVars(initTable As Boolean)
        ' A lookup by name; when it finds nothing, the field is Nothing and the table's InitVars
        ' call is skipped.
        Me.dtGoodsReceived = CType(MyBase.Tables("GoodsReceived"), clsDbGoodsReceived.clsDtGoodsReceived)
        If (initTable = True) Then
            If (Not (Me.dtGoodsReceived) Is Nothing) Then
                Me.dtGoodsReceived.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()
        ' This name must match the "GoodsReceived" lookups in InitVars and in both deserialization
        ' paths.
        Me.DataSetName = "GoodsReceived"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/GoodsReceived.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtGoodsReceived = New clsDbGoodsReceived.clsDtGoodsReceived()
        MyBase.Tables.Add(Me.dtGoodsReceived)
    End Sub

    <DebuggerStepThrough()> _
    Private Function ShouldSerializeGoodsReceived() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(sender As Object, e As CollectionChangeEventArgs)
        ' Only a removal can leave the cached field pointing at a table that is no longer in the
        ' set.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(xs As XmlSchemaSet) As XmlSchemaComplexType
        ' A fresh instance supplies the namespace and schema text used below.
        Dim ds As clsDsGoodsReceived = New clsDsGoodsReceived()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' Comparison is needed only when the namespace is already registered; otherwise the schema
        ' is added directly.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream()
            Dim s2 As MemoryStream = New MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext()
                    schema = CType(schemas.Current, XmlSchema)
                    ' s2 is reused for each candidate, so truncating it drops the previous
                    ' candidate's bytes.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte or at the end of s1; for two 500-byte
                        ' schemas that differ at byte 10, it stops with Position 11, which is not
                        ' 500, so the next candidate is tried.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            ' An identical schema is already present, so returning here avoids
                            ' adding a duplicate.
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
        ' Reached when the namespace is new or no registered schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler signature for row-change events that carry the typed goods-received row.
    ''' </summary>
    Public Delegate Sub GoodsReceivedRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbGoodsReceived.clsDtGoodsReceivedRowChangeEventArgs)
#End Region

End Class

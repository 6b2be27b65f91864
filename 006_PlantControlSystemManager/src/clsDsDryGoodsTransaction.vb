' A typed DataSet that holds one dry goods transaction table and keeps a typed reference to it.
' Construction builds the table in InitClass. InitVars finds the table again by the name
' "DryGoodsTransaction" after cloning, deserialization, XML reading or removal of a table. The XML
' paths either rebuild from an embedded schema, wrapping the found table in the typed class before
' merging, or read the schema straight into this instance. GetTypedDataSetSchema adds this
' DataSet's XML schema to a schema set at most once per identical copy.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema


Friend Class clsDsDryGoodsTransaction
    Inherits DataSet
    ''' <summary>
    ''' Refreshed by InitVars. It is Nothing when no table of that name exists.
    ''' </summary>
    Private dtDryGoodsTransaction As clsDbDryGoodsTransaction.clsDtDryGoodsTransaction
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
    <DebuggerStepThrough()>
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()>
    Protected Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context, False)
        ' For binary payloads, only the table reference is fetched again, and InitVars(False)
        ' leaves the table's column fields unbound.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The XML-format payload carries the schema as a string under the key "XmlSchema".
        Dim strSchema As String = CStr((info.GetValue("XmlSchema", GetType(String))))
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            ' The typed table is added before Merge, so Merge finds a table with that name and
            ' fills the typed instance rather than adding a plain DataTable.
            If (Not (ds.Tables("DryGoodsTransaction")) Is Nothing) Then
                Me.Tables.Add(New clsDbDryGoodsTransaction.clsDtDryGoodsTransaction(ds.Tables("DryGoodsTransaction")))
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
            ' Without an embedded schema, the schema is read directly into this instance.
            Me.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
        End If
        ' Row data is read only after the schema is in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub
    <Browsable(False)>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property DryGoodsTransaction() As clsDbDryGoodsTransaction.clsDtDryGoodsTransaction
        Get
            Return Me.dtDryGoodsTransaction
        End Get
    End Property
    <BrowsableAttribute(True)>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    ''' <summary>
    ''' Shadowed only to change designer serialization visibility; it returns the base collection.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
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
        Dim cln As clsDsDryGoodsTransaction = CType(MyBase.Clone, clsDsDryGoodsTransaction)
        cln.InitVars()
        ' Copied explicitly because the mode is kept in a field of this class.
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
    Protected Overrides Sub ReadXmlSerializable(reader As XmlReader)
        ' When the schema is included, Reset clears everything. The data is read into a plain
        ' DataSet, wrapped and merged the same way as in the deserialization constructor.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("DryGoodsTransaction")) Is Nothing) Then
                Me.Tables.Add(New clsDbDryGoodsTransaction.clsDtDryGoodsTransaction(ds.Tables("DryGoodsTransaction")))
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
    <DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As MemoryStream = New MemoryStream()
        ' The stream must be rewound to position 0 before XmlSchema.Read, or it would read from
        ' the end.
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function
    <DebuggerStepThrough()>
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub
    <DebuggerStepThrough()>
    Friend Overloads Sub InitVars(initTable As Boolean)
        Me.dtDryGoodsTransaction = CType(Me.Tables("DryGoodsTransaction"), clsDbDryGoodsTransaction.clsDtDryGoodsTransaction)
        If (initTable = True) Then
            ' The table may be absent, for example after it has been removed, so column binding is
            ' skipped.
            If (Not (Me.dtDryGoodsTransaction) Is Nothing) Then
                Me.dtDryGoodsTransaction.InitVars()
            End If
        End If
    End Sub
    <DebuggerStepThrough()>
    Private Sub InitClass()
        ' These names and the namespace become the XML element names and namespace used when
        ' serializing.
        Me.DataSetName = "DryGoodsTransaction"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DryGoodsTransaction.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtDryGoodsTransaction = New clsDbDryGoodsTransaction.clsDtDryGoodsTransaction()
        Me.Tables.Add(Me.dtDryGoodsTransaction)
    End Sub
    <DebuggerStepThrough()>
    Private Function ShouldSerializeDryGoodsTransaction() As Boolean
        Return False
    End Function
    <DebuggerStepThrough()>
    Private Sub SchemaChanged(sender As Object, e As CollectionChangeEventArgs)
        ' Add events are ignored. On Remove, the reference is looked up again and becomes Nothing
        ' if the typed table was the one removed.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub
    <DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsDryGoodsTransaction = New clsDsDryGoodsTransaction()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream()
            Dim s2 As MemoryStream = New MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' One stream is reused for each candidate, and truncating it drops the
                    ' previous candidate's bytes.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Equal lengths are required before comparing bytes. For example, 1200 against
                    ' 1200 bytes with a mismatch at the 300th byte stops at position 300, so the
                    ' next candidate is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end means every byte matched, so the existing schema is
                        ' kept and nothing is added.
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
        ' Reached when the namespace was absent from the set or no candidate matched exactly.
        xs.Add(dsSchema)
        Return type
    End Function
    Public Delegate Sub DryGoodsTransactionRowChangeEventHandler(sender As Object, e As clsDbDryGoodsTransaction.clsDtDryGoodsTransactionRowChangeEventArgs)
End Class

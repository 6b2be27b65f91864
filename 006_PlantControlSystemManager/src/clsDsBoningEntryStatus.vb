' Typed DataSet that holds a single typed status table under the name "BoningEntryStatus" and
' keeps the field dtBoningEntryStatus pointing at it. The field is set again through InitVars
' after construction, cloning, deserialization, XML reading, and whenever a table or relation is
' removed. Deserialization takes one of two paths. A binary payload only needs the field rebound.
' An XML payload with an embedded schema rebuilds the typed table from a plain DataSet and then
' merges the rest in. GetTypedDataSetSchema publishes the schema into an XmlSchemaSet, and it
' skips the add when an identical schema is already there.
Imports System.Math
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Schema


Friend Class clsDsBoningEntryStatus
    Inherits DataSet

    ''' <summary>
    ''' Nothing whenever no table named "BoningEntryStatus" is present, for example after one is
    ''' removed.
    ''' </summary>
    Private dtBoningEntryStatus As clsDbBoningEntryStatus.clsDtBoningEntryStatus

    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        ' In the binary case the base has already rebuilt the tables, so only the field is rebound
        ' and the table's own InitVars is skipped.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ' Only a table with this exact name becomes the typed table; any other tables come in
            ' through the Merge below.
            If (Not (ds.Tables("BoningEntryStatus")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBoningEntryStatus.clsDtBoningEntryStatus(ds.Tables("BoningEntryStatus")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add lets the Merge bring in tables and columns the typed set
            ' does not yet have.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, so the values land in the typed
        ' columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property BoningEntryStatus As clsDbBoningEntryStatus.clsDtBoningEntryStatus
        Get
            Return Me.dtBoningEntryStatus
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations As DataRelationCollection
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
        ' The field copied by the base Clone still refers to the source set's table, so InitVars
        ' moves it to the clone's table before the serialization mode is copied over.
        Dim cln As clsDsBoningEntryStatus = CType(MyBase.Clone(), clsDsBoningEntryStatus)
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
    Protected Overrides Sub ReadXmlSerializable(reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables first, so the typed table added below is not a
            ' duplicate of one that is already there.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("BoningEntryStatus")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBoningEntryStatus.clsDtBoningEntryStatus(ds.Tables("BoningEntryStatus")))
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
            ' Without an embedded schema, the XML is read into the existing typed table, and
            ' InitVars then refreshes the cached column references.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The stream is rewound to its start after writing; otherwise XmlSchema.Read would start
        ' at the end and find nothing.
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(initTable As Boolean)
        ' CType throws InvalidCastException if a table with this name exists but is not the typed
        ' class.
        Me.dtBoningEntryStatus = CType(MyBase.Tables("BoningEntryStatus"), clsDbBoningEntryStatus.clsDtBoningEntryStatus)
        If (initTable = True) Then
            If (Not (Me.dtBoningEntryStatus) Is Nothing) Then
                Me.dtBoningEntryStatus.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' These settings define the default schema that the constructor and
        ' InitializeDerivedDataSet both produce.
        Me.DataSetName = "BoningEntryStatus"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/BoningEntryStatus.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtBoningEntryStatus = New clsDbBoningEntryStatus.clsDtBoningEntryStatus()
        MyBase.Tables.Add(Me.dtBoningEntryStatus)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeBoningEntryStatus() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(sender As Object, e As CollectionChangeEventArgs)
        ' Only removals trigger a refresh, so dropping the table leaves the field Nothing instead
        ' of a stale reference.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsBoningEntryStatus = New clsDsBoningEntryStatus()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim xsdSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(xsdSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                xsdSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(xsdSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first as a quick rejection, and then bytes are compared
                    ' one by one. For two 100-byte schemas that differ at byte 40, the loop stops
                    ' with s1 at position 40, not 100, and the search moves on to the next schema.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end means every byte matched, so the schema is already
                        ' present and is not added again.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' The Finally block closes both streams, including on the early Return when a
                ' match is found.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        xs.Add(xsdSchema)
        Return type
    End Function

    ''' <summary>
    ''' Same signature as the handler delegate nested in the table, but declared at the dataset
    ''' level.
    ''' </summary>
    Public Delegate Sub BoningEntryStatusRowChangeEventHandler(sender As Object, e As clsDbBoningEntryStatus.clsDtBoningEntryStatusRowChangeEventArgs)

End Class

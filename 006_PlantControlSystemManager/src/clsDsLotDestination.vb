' Provides a typed DataSet with a single LotDestination table, whose reference is cached in
' dtLotDestination. Each path that can replace that table object ends by calling InitVars to
' rebind the field: deserialization, Clone, XML reading and removal from Tables.
' SchemaSerializationMode decides whether a serialized copy is rebuilt from an embedded schema or
' has its schema read straight into this instance. GetTypedDataSetSchema adds this DataSet's
' schema to an XmlSchemaSet unless a byte-identical schema with the same target namespace is
' already there.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Friend Class clsDsLotDestination
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached typed table reference, valid only after InitVars or InitClass. It is Nothing if no
    ''' table named LotDestination is present.
    ''' </summary>
    Private dtLotDestination As clsDbLotDestination.clsDtLotDestination

    ''' <summary>
    ''' Backing field for the overridden property, set here so that Clone can copy it across.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    <DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' InitClass runs between BeginInit and EndInit, and the SchemaChanged handler is attached
        ' before EndInit. The handler is shared by both Tables and Relations.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False keeps the base from rebuilding the schema, so the code below does it. In
        ' the binary case only the table reference is rebound, because InitVars(False) skips the
        ' table's own InitVars.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler2 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler2
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler2
            Return
        End If
        ' The schema text is stored under the XmlSchema key of the SerializationInfo.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' With an embedded schema, the schema is first read into a plain DataSet. Its
            ' LotDestination table is passed to the typed table constructor, and the DataSet-level
            ' settings are copied over. Merge with MissingSchemaAction.Add then brings in anything
            ' else, and InitVars binds the field to the new typed table.
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            If (Not (ds.Tables("LotDestination")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbLotDestination.clsDtLotDestination(ds.Tables("LotDestination")))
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
            ' Without an embedded schema, the schema is read straight into this instance.
            Me.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
        End If
        ' Loads the serialized row data once the schema for either branch is in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub


    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property LotDestination() As clsDbLotDestination.clsDtLotDestination
        Get
            Return Me.dtLotDestination
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designer serialization, which together with ShouldSerializeTables returning
    ''' False leaves the table to InitClass.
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
        ' InitVars rebinds the clone's field and its table's column fields to the clone's own
        ' objects. The mode is copied by hand because it lives in this class's field and not in
        ' the base.
        Dim cln As clsDsLotDestination = CType(MyBase.Clone, clsDsLotDestination)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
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
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' With an embedded schema, Reset first empties this DataSet. It then takes the same
        ' rebuild path as the deserialization constructor, but with data read from the XML reader.
        ' The other branch reads into this instance as it is and only rebinds the field.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("LotDestination")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbLotDestination.clsDtLotDestination(ds.Tables("LotDestination")))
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

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        ' The schema is written to memory and the stream is rewound to 0 before parsing. Without
        ' the rewind, the reader would start at the end and read nothing.
        Dim stream As MemoryStream = New MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function


    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub


    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtLotDestination = CType(MyBase.Tables("LotDestination"), clsDbLotDestination.clsDtLotDestination)
        If (initTable = True) Then
            If (Not (Me.dtLotDestination) Is Nothing) Then
                Me.dtLotDestination.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Sets the DataSet name, an empty prefix and the namespace, and turns constraint checking
        ' on. It then creates the one typed table and adds it.
        Me.DataSetName = "LotDestination"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/LotDestination.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtLotDestination = New clsDbLotDestination.clsDtLotDestination
        MyBase.Tables.Add(Me.dtLotDestination)
    End Sub

    <DebuggerStepThrough()> _
    Private Function ShouldSerializeLotDestination() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsLotDestination = New clsDsLotDestination
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence
        Dim any As XmlSchemaAny = New XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream
            Dim s2 As MemoryStream = New MemoryStream
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' Clears s2 so that each candidate schema is written from an empty stream.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different length cannot match, so the byte loop runs only on
                    ' equal lengths. For two 500-byte streams that differ at the tenth byte, the
                    ' loop stops with Position 10, not 500, and the next candidate is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched, so the type is returned
                        ' without adding a duplicate schema.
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
        ' Reached when the namespace is absent from xs, or when none of its schemas matched byte
        ' for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub LotDestinationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbLotDestination.clsDtLotDestinationRowChangeEventArgs)
End Class

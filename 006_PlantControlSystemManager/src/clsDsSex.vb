' Provides a typed DataSet holding a single table named Sex as a clsDbSex.clsDtSex and keeps the
' dtSex field bound to that table. The public constructor builds the table through InitClass. The
' serialization constructor and ReadXmlSerializable instead rebuild it from the incoming schema or
' XML, then call InitVars so that dtSex and the table's column fields point at the loaded objects.
' SchemaChanged reruns InitVars whenever a table or relation is removed, so dtSex follows whether
' a table named Sex is still present. GetTypedDataSetSchema supplies the XML schema type for this
' set and adds its schema to a schema set unless a byte-identical one is already there.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Schema
Imports System.IO

Friend Class clsDsSex
    Inherits DataSet

    Private dtSex As clsDbSex.clsDtSex
    ''' <summary>
    ''' Defaults to IncludeSchema, and Clone copies this value to the new set.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' BeginInit and EndInit bracket the setup, and the schema-change handlers are attached only
    ''' after InitClass has added the table.
    ''' </summary>
    <DebuggerStepThrough()> Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Binary-serialized data already carries the tables, so this branch only rebinds dtSex.
    ''' Passing initTable False leaves the table's column fields untouched, and the method returns
    ''' before any schema handling.
    ''' </summary>
    <DebuggerStepThrough()> Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' With IncludeSchema, the schema goes into a scratch DataSet, its Sex table is wrapped in
        ' a typed clsDtSex and the set-level properties are copied over. Merge with
        ' MissingSchemaAction.Add then brings across the remaining schema. Otherwise the schema is
        ' read straight into this set.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(System.String)))
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Sex")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSex.clsDtSex(ds.Tables("Sex")))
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
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, because it is read into the tables
        ' built above.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the cached table, which is Nothing if no table named Sex is present after loading.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property Sex() As clsDbSex.clsDtSex
        Get
            Return Me.dtSex
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)> _
        Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal Value As SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Both collection properties are shadowed only to hide them from designer serialization; they
    ''' return the base collections unchanged.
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

    ''' <summary>
    ''' This base DataSet hook builds the typed table the same way the public constructor does, but
    ''' without attaching the schema-change handlers.
    ''' </summary>
    <DebuggerStepThrough()> Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' After the base copy, InitVars rebinds dtSex and its columns to the clone's own table. The
    ''' schema mode is copied separately because it is kept in a field of this class.
    ''' </summary>
    <DebuggerStepThrough()> Public Overrides Function Clone() As DataSet
        Dim cln As clsDsSex = CType(MyBase.Clone, clsDsSex)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <DebuggerStepThrough()> Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' In the IncludeSchema branch, Reset clears this set before the XML is read into a scratch
    ''' DataSet and merged in, as in the serialization constructor. Otherwise the XML is read
    ''' directly and InitVars rebinds the fields.
    ''' </summary>
    <DebuggerStepThrough()> Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Sex")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSex.clsDtSex(ds.Tables("Sex")))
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

    <DebuggerStepThrough()> Protected Overrides Function GetSchemaSerializable() As XmlSchema
        ' Writes the schema as XML into memory and rewinds to position 0 so the reader starts at
        ' the beginning, then parses it back into an XmlSchema object.
        Dim stream As New MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()> Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The cast throws if a table named Sex exists but is not a clsDtSex. With initTable False,
        ' only the dataset field is refreshed.
        Me.dtSex = CType(MyBase.Tables("Sex"), clsDbSex.clsDtSex)
        If (initTable = True) Then
            If (Not (Me.dtSex) Is Nothing) Then
                Me.dtSex.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()> Private Sub InitClass()
        Me.DataSetName = "Sex"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Sex.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtSex = New clsDbSex.clsDtSex()
        MyBase.Tables.Add(Me.dtSex)
    End Sub

    <DebuggerStepThrough()> Private Function ShouldSerializeSex() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals need rebinding here; the code paths that add tables set or rebind dtSex
        ' themselves.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Wraps the set's content in a sequence holding one xs:any element in the dataset's namespace,
    ''' and returns that type whether or not the schema gets added.
    ''' </summary>
    <DebuggerStepThrough()> Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As New clsDsSex()
        Dim type As New XmlSchemaComplexType()
        Dim sequence As New XmlSchemaSequence()
        Dim any As New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' When the schema set already holds schemas in the same target namespace, each one is
        ' serialized and compared byte for byte with this one. An exact match returns without
        ' adding, so the same schema is not added twice.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator()
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' SetLength(0) empties s2 so that each candidate is written from scratch, and
                    ' comparing lengths first skips candidates that cannot match.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Advances both streams in step while the bytes match, so reaching the end
                        ' of s1 means every byte matched. For example, two 500-byte schemas that
                        ' differ at byte 10 stop with s1.Position at 11, and the outer loop moves
                        ' on to the next candidate.
                        Do While ((s1.Position <> s1.Length) AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' The Finally block closes both streams on every exit, including the early return
                ' on a match.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when no schema with this namespace exists or none of them matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub SexRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSex.clsDtSexRowChangeEventArgs)
End Class

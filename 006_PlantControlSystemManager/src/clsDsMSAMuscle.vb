' Typed DataSet whose one table, named "MSAMuscle", is the typed clsDtMSAMuscle table. The normal
' constructor builds that table through InitClass, while the serialization constructor rebuilds it
' either from binary data or from an embedded XML schema whose plain table is wrapped in the typed
' class and merged in. The dtMSAMuscle field caches the typed table and is refreshed through
' InitVars after cloning, after XML reads and whenever a table or relation is removed.
' GetTypedDataSetSchema supplies the schema to XML tooling and adds it to a schema set only when
' no byte-identical schema is already there.
Imports System.ComponentModel

Friend Class clsDsMSAMuscle
    Inherits DataSet

    ''' <summary>
    ''' Cached typed view of Tables("MSAMuscle"); it can be Nothing after deserialization if no
    ''' table of that name was present.
    ''' </summary>
    Private dtMSAMuscle As clsDbMSAMuscle.clsDtMSAMuscle
    ''' <summary>
    ''' Backing store for the overridden SchemaSerializationMode; starts as IncludeSchema so the
    ''' schema travels with serialized data by default.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit/EndInit bracket the schema build so constraint and initialization work is
        ' deferred until the table is added.
        Me.BeginInit()
        Me.InitClass()
        ' One handler serves both collections so the cached table field is re-read whenever either
        ' changes.
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        ' In binary form the base constructor has already restored the tables, so only the cached
        ' field is re-read, without re-initializing the table's own columns (InitVars(False)).
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema string is stored under the "XmlSchema" key; reading it throws if the key is
        ' absent.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With IncludeSchema the schema is loaded into a scratch DataSet first, so the untyped
        ' "MSAMuscle" table can be replaced by the typed class before its data arrives.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("MSAMuscle")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbMSAMuscle.clsDtMSAMuscle(ds.Tables("MSAMuscle")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add brings over any remaining tables and settings;
            ' InitVars then binds the cached field to the typed table just added.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the row data after the schema is in place, and the handlers are attached only
        ' afterwards, so the rebuild itself does not trigger SchemaChanged.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property MSAMuscle() As clsDbMSAMuscle.clsDtMSAMuscle
        Get
            Return Me.dtMSAMuscle
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Called by the base class when it needs the typed schema rebuilt, reusing the constructor's
    ''' InitClass path.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base Clone copies the schema, but the copy's cached field still needs binding, and
        ' the serialization mode is copied by hand because it lives in a private field.
        Dim cln As clsDsMSAMuscle = CType(MyBase.Clone, clsDsMSAMuscle)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False here and in ShouldSerializeRelations keeps designers from writing out the
    ''' fixed tables and relations.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Reset clears current tables before reading, so the result holds only what the XML
        ' supplies, rebuilt the same way as in the serialization constructor.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("MSAMuscle")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbMSAMuscle.clsDtMSAMuscle(ds.Tables("MSAMuscle")))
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
            ' Without an embedded schema the XML is read straight into the existing typed table.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' Writes the schema to memory and rewinds the stream so XmlSchema.Read parses it from the
        ' start.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Re-reads the table by name; if it is missing or is not the typed class, the cast yields
        ' Nothing or throws, and InitVars on the table is skipped when the field is Nothing.
        Me.dtMSAMuscle = CType(MyBase.Tables("MSAMuscle"), clsDbMSAMuscle.clsDtMSAMuscle)
        If initTable Then
            If (Not (Me.dtMSAMuscle) Is Nothing) Then Me.dtMSAMuscle.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "MSAMuscle"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/MSAMuscle.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        ' The typed table is created here, so a data set built with the normal constructor always
        ' holds it.
        Me.dtMSAMuscle = New clsDbMSAMuscle.clsDtMSAMuscle()
        MyBase.Tables.Add(Me.dtMSAMuscle)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeMSAMuscle() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Only removals refresh the cache, since an added table is bound explicitly where the code
    ''' adds it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(sender As Object, e As CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Builds a complex type accepting any element from this data set's namespace, and makes sure
    ''' the full schema is registered in xs.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsMSAMuscle = New clsDsMSAMuscle()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Duplicate check: each schema already in xs under the same target namespace is written to
        ' s2 and compared byte by byte with s1; an equal length and a comparison reaching the end
        ' of s1 means an identical schema exists, so the type is returned without adding another.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator()
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' SetLength(0) empties s2 so each candidate schema is compared from a fresh
                    ' buffer.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte; the position check below then tells a
                        ' full match from a mismatch.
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
        ' Reached when the namespace is absent or no identical schema was found.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Signature for handlers that receive the typed row-change arguments.
    ''' </summary>
    Public Delegate Sub MSAMuscleRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbMSAMuscle.clsDtMSAMuscleRowChangeEventArgs)

End Class

''' <summary>
''' A typed DataSet that holds a single table named "Access", exposed through the Access property as
''' a clsDbAccess.clsDtAccess. The public constructor builds that table directly through InitClass,
''' while the serialization constructor and ReadXmlSerializable rebuild it from an incoming schema.
''' Each of these paths ends by calling InitVars, which points the cached dtAccess field at whatever
''' table named "Access" the base collection holds. SchemaChanged repeats that lookup whenever a
''' table or relation is removed, so the cache does not keep a table the set no longer owns.
''' </summary>
Friend Class clsDsAccess
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Cached reference to the "Access" table, refreshed by InitVars; it is Nothing when the base
    ''' collection has no table of that name.
    ''' </summary>
    Private dtAccess As clsDbAccess.clsDtAccess

    ''' <summary>
    ''' Starts as IncludeSchema, so serialized output carries the schema unless a caller sets
    ''' ExcludeSchema.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' The collection handlers are attached only after InitClass, so adding the initial table
        ' is never reported to SchemaChanged.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing False tells the base constructor not to build the schema, because the code below
        ' builds it.
        MyBase.New(info, context, False)
        ' For a binary payload the base has already restored the tables, so only the field is
        ' re-bound. InitVars(False) skips the table-level InitVars before the handlers are
        ' attached.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' In the XML form, the schema arrives as a string stored under "XmlSchema".
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        ' With IncludeSchema, the schema is parsed into a scratch DataSet and its "Access" table
        ' is wrapped in the typed class. Its set-level settings are copied, and the rest is merged
        ' with MissingSchemaAction.Add so that extra tables or columns are kept.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Access")) Is Nothing) Then
                ' Adding the typed wrapper before Merge lets the merge match the existing "Access"
                ' table instead of adding a plain DataTable under that name.
                MyBase.Tables.Add(New clsDbAccess.clsDtAccess(ds.Tables("Access")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, because the rows need their
        ' columns to exist.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Access() As clsDbAccess.clsDtAccess
        Get
            ' Returns Nothing if the "Access" table has been removed, because InitVars caches
            ' whatever the lookup yields.
            Return Me.dtAccess
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(True), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the typed schema in the same way as the public constructor, but attaches no
        ' collection handlers.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The base clone is already a clsDsAccess. InitVars points its field at the clone's own
        ' table rather than this instance's, and the mode is copied by hand because it lives in a
        ' field here.
        Dim cln As clsDsAccess = CType(MyBase.Clone, clsDsAccess)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the designer from writing the Tables collection; the same applies
        ' to Relations below.
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the table added by InitClass, so adding the incoming "Access" table
            ' does not collide with an existing table of the same name.
            Me.Reset()
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Access")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbAccess.clsDtAccess(ds.Tables("Access")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' With ExcludeSchema, the data is read into the existing schema and the field is then
            ' re-bound.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        ' The stream must be rewound after writing, or the reader would start at the end and find
        ' no schema.
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The default overload also runs the table's own InitVars.
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' A missing "Access" table makes the cast yield Nothing, and the initTable branch then
        ' skips the table call.
        Me.dtAccess = CType(MyBase.Tables("Access"), clsDbAccess.clsDtAccess)
        If (initTable = True) Then
            If (Not (Me.dtAccess) Is Nothing) Then
                Me.dtAccess.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "Access"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Access.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        ' The same new table object is both cached in the field and added to the collection, so
        ' the two agree from the start.
        Me.dtAccess = New clsDbAccess.clsDtAccess()
        MyBase.Tables.Add(Me.dtAccess)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeAccess() As Boolean
        ' Returning False keeps the designer from writing the contents of the Access property.
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a re-bind, covering both tables and relations. After the "Access"
        ' table is removed, dtAccess becomes Nothing.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' A throwaway instance supplies the namespace and the serialized schema.
        Dim ds As clsDsAccess = New clsDsAccess()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        ' The returned complex type contains only a wildcard element in the DataSet's namespace.
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When the set already has schemas for this namespace, each one is compared byte for byte
        ' with this schema. A match returns without adding a duplicate.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    ' The second stream is emptied and reused for each candidate schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Streams of different lengths are skipped without reading; for example, 1200
                    ' bytes against 1198 bytes is never compared.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Both streams advance together until s1 is exhausted or the first pair of
                        ' bytes differs.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Both streams are closed even when the loop returns early.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no candidate matched, so the set can end up
        ' holding more than one schema for the same namespace.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' The delegate signature takes the table's row-change event arguments from clsDbAccess.
    ''' </summary>
    Public Delegate Sub AccessRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbAccess.clsDtAccessRowChangeEventArgs)

End Class

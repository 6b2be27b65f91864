''' <summary>
''' A typed DataSet that holds one table named "PosSafeDrop", of type
''' clsDbPosSafeDrop.clsDtPosSafeDrop, and keeps a private field pointing at that table. A new
''' instance builds the table in InitClass, while binary or XML deserialization rebuilds it from the
''' stored schema and data and then calls InitVars to point the field at the restored table.
''' Handlers on Tables and Relations call InitVars whenever an item is removed, so the field never
''' refers to a table that has left the collection. GetTypedDataSetSchema publishes the set's XML
''' schema into an XmlSchemaSet for tools that read typed DataSet schemas.
''' </summary>
Friend Class clsDsPosSafeDrop
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the "PosSafeDrop" table; InitVars reassigns it and sets it to Nothing if
    ''' that table is absent.
    ''' </summary>
    Private dtPosSafeDrop As clsDbPosSafeDrop.clsDtPosSafeDrop

    ''' <summary>
    ''' Backs the overridden SchemaSerializationMode; Clone copies it to the new instance.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        ' The same handler is attached to both collections, so removing either a table or a
        ' relation re-binds the table field.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The False argument stops the base constructor from building the schema, because this
        ' constructor restores it itself below.
        MyBase.New(info, context, False)
        ' With binary serialization the base has already restored the tables, so only the field is
        ' re-bound, and InitVars(False) skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema is read before the data, because GetSerializationData further down needs the
        ' tables to exist already.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(System.String)))
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' If the stored schema has no "PosSafeDrop" table, none is added and InitVars later
            ' leaves the field as Nothing.
            If (Not (ds.Tables("PosSafeDrop")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosSafeDrop.clsDtPosSafeDrop(ds.Tables("PosSafeDrop")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging with MissingSchemaAction.Add copies in any other tables or columns from the
            ' stored schema that the typed table does not define.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the row data from info into the schema restored above.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property PosSafeDrop() As clsDbPosSafeDrop.clsDtPosSafeDrop
        Get
            Return Me.dtPosSafeDrop
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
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
        ' Called by the base class to rebuild the default schema, so it repeats the same InitClass
        ' step that the public constructor uses.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base Clone copies the structure into a new clsDsPosSafeDrop, but that copy's field
        ' does not yet point at its own table until InitVars runs.
        Dim cln As clsDsPosSafeDrop = CType(MyBase.Clone, clsDsPosSafeDrop)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Tables are not written by the designer because InitClass recreates them.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the current tables first; without it, adding a second table named
            ' "PosSafeDrop" would raise a duplicate-name error.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("PosSafeDrop")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosSafeDrop.clsDtPosSafeDrop(ds.Tables("PosSafeDrop")))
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
            ' With ExcludeSchema the XML is read into the existing schema, and the field is then
            ' re-bound.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream at its end, so it is rewound before XmlSchema.Read parses
        ' it back.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Tables returns Nothing when no table has this name; a table of another DataTable type
        ' would make the cast fail.
        Me.dtPosSafeDrop = CType(MyBase.Tables("PosSafeDrop"), clsDbPosSafeDrop.clsDtPosSafeDrop)
        ' InitVars(False) is used only where the table itself needs no re-initialisation, as in
        ' the binary deserialization path.
        If (initTable = True) Then
            If (Not (Me.dtPosSafeDrop) Is Nothing) Then
                Me.dtPosSafeDrop.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' These values must match what the XML and schema readers expect when the set is restored.
        Me.DataSetName = "PosSafeDrop"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PosSafeDrop.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtPosSafeDrop = New clsDbPosSafeDrop.clsDtPosSafeDrop()
        MyBase.Tables.Add(Me.dtPosSafeDrop)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializePosSafeDrop() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter, since an added table does not clear the existing reference.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' A fresh instance is built only to get its namespace and serialized schema.
        Dim ds As clsDsPosSafeDrop = New clsDsPosSafeDrop()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Before adding, the code checks whether the set already holds a byte-identical copy of
        ' this schema under the same target namespace.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' Truncating s2 discards the bytes of the previous candidate so that it holds
                    ' only the current schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Streams of different lengths cannot match, so the byte comparison runs only
                    ' when the lengths are equal.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Reads both streams in step until the end or a differing byte; for
                        ' example, a mismatch at byte 10 of 500 leaves s1.Position at 11.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 counts as a match, so the existing schema is
                        ' reused and nothing is added to xs.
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
        ' Reached when the namespace is missing from xs or no identical schema was found.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Signature for handlers of row change events raised with clsDtPosSafeDropRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub PosSafeDropRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbPosSafeDrop.clsDtPosSafeDropRowChangeEventArgs)
End Class

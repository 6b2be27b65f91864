''' <summary>
''' Typed DataSet around one table named "SalesPayments", cached in dtSalesPayments. The public
''' constructor builds the schema with InitClass. Deserialization and ReadXmlSerializable rebuild
''' the schema from embedded XML, then call InitVars to point the cache at whatever table now
''' carries that name. SchemaChanged calls InitVars whenever a table or relation is removed, which
''' keeps the cache in step with Tables. GetTypedDataSetSchema adds the set's schema to an
''' XmlSchemaSet unless a byte-identical schema is already registered for the same namespace.
''' </summary>
Friend Class clsDsSalesPayments : Inherits DataSet

    ''' <summary>
    ''' Nothing whenever Tables holds no "SalesPayments" table; refreshed only through InitVars.
    ''' </summary>
    Private dtSalesPayments As clsDbSalesPayments.clsDtSalesPayments

    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' The handlers are attached after InitClass has added the table, and EndInit closes the
    ''' initialisation bracket.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' In the binary case the base constructor restores the tables, so only the cached reference is
    ''' refreshed (InitVars(False)) and the handlers are attached. Otherwise the schema text comes
    ''' from the "XmlSchema" entry.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        Dim strSchema As String
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Exit Sub
        End If
        strSchema = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' The schema loads into a scratch DataSet. Its SalesPayments table is wrapped as a typed
        ' table and the set-level settings are copied. Merge with MissingSchemaAction.Add keeps
        ' any other tables.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("SalesPayments")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSalesPayments.clsDtSalesPayments(ds.Tables("SalesPayments")))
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
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is read only after the schema exists in this set.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the cached field rather than looking the table up, so it reflects the last InitVars
    ''' call.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property SalesPayments() As clsDbSalesPayments.clsDtSalesPayments
        Get
            Return Me.dtSalesPayments
        End Get
    End Property

    ''' <summary>
    ''' A plain field backs this property, which is why Clone copies it explicitly.
    ''' </summary>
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

    ''' <summary>
    ''' Shadowed only to hide the collection from designer serialization; it returns the base
    ''' collection unchanged.
    ''' </summary>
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' The base Clone copies the schema. InitVars then binds the cached table and its column fields
    ''' to the clone's table instead of this set's.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsSalesPayments = CType(MyBase.Clone, clsDsSalesPayments)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Both ShouldSerialize overrides return False, so designer code never writes Tables or
    ''' Relations; InitClass supplies them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reset clears this set first. Unlike the deserialization path, ds.ReadXml reads both schema
    ''' and data from the reader, so Merge brings the rows in too.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("SalesPayments")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSalesPayments.clsDtSalesPayments(ds.Tables("SalesPayments")))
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

    ''' <summary>
    ''' The stream must be rewound to 0 after writing, or XmlSchema.Read would start at the end and
    ''' find nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    ''' <summary>
    ''' CType throws if a table named "SalesPayments" exists but is not the typed class. initTable
    ''' False skips rebinding the table's column fields.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtSalesPayments = CType(MyBase.Tables("SalesPayments"), clsDbSalesPayments.clsDtSalesPayments)
        If (initTable = True) Then
            If (Not (Me.dtSalesPayments) Is Nothing) Then
                Me.dtSalesPayments.InitVars()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fixes the set name, namespace and mode, and adds the single typed table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "SalesPayments"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SalesPayments.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtSalesPayments = New clsDbSalesPayments.clsDtSalesPayments()
        MyBase.Tables.Add(Me.dtSalesPayments)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeSalesPayments() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Only removals refresh the cache. For example, removing the SalesPayments table leaves
    ''' dtSalesPayments as Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' The returned type accepts any element in the set's namespace. The set's schema is added to
    ''' xs unless an existing schema in that namespace serialises to the same bytes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As New clsDsSalesPayments()
        Dim type As New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As New System.Xml.Schema.XmlSchemaSequence()
        Dim any As New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New System.IO.MemoryStream()
            Dim s2 As New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' Empties s2 so each candidate schema is written from the start instead of
                    ' after the previous one.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Both streams advance while their bytes match. For two 500-byte schemas
                        ' that first differ at byte 10, the loop stops with s1.Position at 11,
                        ' which is not 500, so that candidate is not treated as a match.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched, so the schema is
                        ' already registered and is not added again.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs even on the early Return, so both streams are always closed.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when xs holds nothing for the namespace or no identical schema was found.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub SalesPaymentsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSalesPayments.clsDtSalesPaymentsRowChangeEventArgs)

End Class

''' <summary>
''' A typed DataSet that holds one Company table, wrapped as clsRalbetoDtCompany, and keeps the
''' dtCompany field pointing at it. The default constructor builds the schema in InitClass. The
''' serialization constructor and ReadXmlSerializable rebuild it from a stored schema by wrapping
''' any plain Company table in the typed table and merging the rest. Every path then calls InitVars
''' to rebind dtCompany, and SchemaChanged repeats this whenever a table or relation is removed.
''' GetTypedDataSetSchema publishes the schema to an XmlSchemaSet without adding an identical copy
''' twice.
''' </summary>
Friend Class clsRalbetoDsCompany
    Inherits DataSet

    Private dtCompany As clsRalbetoDbCompany.clsRalbetoDtCompany
    ''' <summary>
    ''' Defaults to IncludeSchema. The value lives only in this field, so Clone copies it by hand.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket the schema build. The change handlers are attached only
        ' after InitClass has added the Company table.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' False tells the base constructor not to build the schema itself; the code below restores
        ' it.
        MyBase.New(info, context, False)
        ' For binary data the base has already restored the tables, so only the field is rebound.
        ' InitVars(False) skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' IncludeSchema path: the schema is read into a scratch DataSet first, so the Company
        ' table can be replaced by the typed wrapper before merging.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet
            ds = New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Company")) Is Nothing) Then
                ' The plain Company table is wrapped in the typed table so that rows come back as
                ' clsRalbetoDrCompany. If the schema has no Company table, dtCompany stays Nothing
                ' after InitVars.
                Me.Tables.Add(New clsRalbetoDbCompany.clsRalbetoDtCompany(ds.Tables("Company")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add lets tables other than Company in the stored schema be added
            ' as plain tables.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' ExcludeSchema path: the schema string is read straight into this instance.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the serialized row data only after the schema is in place, so the rows land in the
        ' typed table.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns Nothing when a restored schema had no Company table.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> Public ReadOnly Property Company() As clsRalbetoDbCompany.clsRalbetoDtCompany
        Get
            Return Me.dtCompany
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base property only to attach the Hidden designer attribute; it returns the same
    ''' collection.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the default single-table schema through InitClass inside BeginInit and EndInit.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Public Overrides Function Clone() As DataSet
        ' The base clone copies the schema but not this class's fields. InitVars points the
        ' clone's dtCompany at the clone's own table, and the mode is copied because it is held
        ' privately.
        Dim cln As clsRalbetoDsCompany = CType(MyBase.Clone, clsRalbetoDsCompany)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False keeps the designer from writing out the tables and relations, which
    ''' InitClass recreates.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reset clears the current schema and data before reading. Unlike the constructor, ReadXml
    ''' here loads both schema and data from the reader.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Company")) Is Nothing) Then
                Me.Tables.Add(New clsRalbetoDbCompany.clsRalbetoDtCompany(ds.Tables("Company")))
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

    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' Writes the schema to a memory stream, rewinds it to 0, and parses it back as an
        ' XmlSchema object.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Friend Sub InitVars()
        ' The overload most paths use; it also lets the table refresh itself.
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Friend Sub InitVars(ByVal initTable As Boolean)
        ' This is Nothing when no Company table exists. A table of that name that is not
        ' clsRalbetoDtCompany makes this cast throw.
        Me.dtCompany = CType(Me.Tables("Company"), clsRalbetoDbCompany.clsRalbetoDtCompany)
        ' False is used only on the binary deserialization path, where the table is already
        ' complete.
        If (initTable = True) Then
            If (Not (Me.dtCompany) Is Nothing) Then
                Me.dtCompany.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitClass()
        ' Default schema: dataset name Company, constraints enforced, and one new empty typed
        ' Company table.
        Me.DataSetName = "Company"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Company.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtCompany = New clsRalbetoDbCompany.clsRalbetoDtCompany()
        Me.Tables.Add(Me.dtCompany)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Function ShouldSerializeCompany() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a rebind, so dtCompany becomes Nothing instead of keeping a table
        ' that is no longer in Tables.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returns a complex type whose content is any element in this dataset's namespace. The dataset
    ''' schema is added to xs unless a byte-identical schema with the same target namespace is
    ''' already there.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsCompany = New clsRalbetoDsCompany()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' s2 is reused for each candidate schema, so it is truncated before each
                    ' write.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different lengths cannot match, so only equal lengths are
                    ' compared byte by byte.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Advances both streams until one byte differs. With two 100-byte schemas
                        ' that differ at byte 40, the loop stops with Position 40, which is not
                        ' 100, so the next schema is tried.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end means every byte matched. The type is returned and xs
                        ' is left unchanged.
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
        ' Reached when the namespace is absent or no stored schema matched.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler signature for Company row change events, receiving the typed event arguments defined
    ''' with the row class.
    ''' </summary>
    Public Delegate Sub CompanyRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbCompany.clsRalbetoDtCompanyRowChangeEventArgs)

End Class

''' <summary>
''' Typed DataSet that holds a single operator table, bound under the name "sOperator" and reached
''' through the sOperator property. Every way an instance is filled (the default constructor, the
''' deserialization constructor, ReadXmlSerializable and Clone) ends by pointing the private
''' dtsOperator field at the table now held in Tables, and InitVars does that lookup. SchemaChanged
''' repeats the binding whenever a table or relation is removed, so the field does not keep a table
''' that has left the collection. Schema serialization defaults to IncludeSchema, and
''' GetTypedDataSetSchema publishes the data set's schema into a caller's XmlSchemaSet without
''' adding a duplicate.
''' </summary>
Friend Class clsRalbetoDssOperator
    Inherits System.Data.DataSet

    Private dtsOperator As clsRalbetoDbsOperator.clsRalbetoDtsOperator

    ''' <summary>
    ''' Backing store for the overridden SchemaSerializationMode; Clone copies it explicitly so a
    ''' clone writes its schema the same way.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    Public Delegate Sub sOperatorRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbsOperator.clsRalbetoDtsOperatorRowChangeEventArgs)

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket InitClass so the schema is built as one initialization
        ' step before the change handlers are attached.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The last argument tells the base not to build a schema itself; the branches below decide
        ' how the schema is restored.
        MyBase.New(info, context, False)
        ' For a binary payload this constructor reads no XmlSchema entry: it only binds the field,
        ' without re-initializing the table, and wires the change handlers.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' For XML payloads the schema travels as a string under the "XmlSchema" key and is parsed
        ' below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With IncludeSchema, the schema is first read into a plain DataSet. If it holds a
        ' "sOperator" table, that table is re-created as the typed table class, the data-set-level
        ' settings are copied, and the rest of the schema is merged in with
        ' MissingSchemaAction.Add. With ExcludeSchema, the schema string is read straight into
        ' this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("sOperator")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbsOperator.clsRalbetoDtsOperator(ds.Tables("sOperator")))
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
        ' Row data is loaded only after the schema is in place, because the rows need the columns
        ' to exist.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property sOperator() As clsRalbetoDbsOperator.clsRalbetoDtsOperator
        Get
            Return Me.dtsOperator
        End Get
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        ' The base Clone copies the schema; InitVars then points the clone's field at the clone's
        ' own table rather than this instance's.
        Dim cln As clsRalbetoDssOperator = CType(MyBase.Clone, clsRalbetoDssOperator)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Designers skip Tables and Relations because InitClass rebuilds them in the default
        ' constructor and in InitializeDerivedDataSet.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables first, so adding the typed "sOperator" table below
            ' cannot clash by name with the one InitClass created.
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ' ReadXml loads both the schema and the data into the temporary set, and the Merge
            ' below carries the rows over.
            ds.ReadXml(reader)
            If (Not (ds.Tables("sOperator")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbsOperator.clsRalbetoDtsOperator(ds.Tables("sOperator")))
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
            ' Without an embedded schema the XML is read against this instance's existing typed
            ' table, and InitVars rebinds the field afterward.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        ' The schema is written to memory and the stream is rewound to position 0, otherwise
        ' XmlSchema.Read would start at the end and find nothing.
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' Looks up the table by name; if it was removed the lookup yields Nothing, and CType fails
        ' if a table of that name is not the typed class.
        Me.dtsOperator = CType(MyBase.Tables("sOperator"), clsRalbetoDbsOperator.clsRalbetoDtsOperator)
        ' Pass False to bind only the field; True also lets the table refresh its own cached
        ' column references.
        If (initTable = True) Then
            If (Not (Me.dtsOperator) Is Nothing) Then
                Me.dtsOperator.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Fixed name and settings give every instance the same schema, which GetTypedDataSetSchema
        ' depends on when it compares serialized bytes.
        Me.DataSetName = "sOperator"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/sOperator.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtsOperator = New clsRalbetoDbsOperator.clsRalbetoDtsOperator()
        MyBase.Tables.Add(Me.dtsOperator)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializesOperator() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a rebind, because an added or refreshed table leaves the current
        ' field reference valid.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' A throwaway instance is created only to produce this type's schema and namespace.
        Dim ds As clsRalbetoDssOperator = New clsRalbetoDssOperator()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        ' The returned complex type is a sequence holding one xs:any in the data set's namespace,
        ' so the real element shapes come from the schema added to xs.
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Schemas already registered for the same target namespace are compared with this one byte
        ' for byte after both are serialized.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' SetLength(0) empties s2 so each candidate schema is written from a clean
                    ' buffer.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Only candidates of the same serialized length are compared byte by byte; for
                    ' example, two 500-byte schemas are scanned until the first byte that differs.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched, so the identical schema
                        ' is already in xs and the type is returned without adding another copy.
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
        ' No identical schema was found, either because the namespace was absent or because every
        ' candidate differed, so this data set's schema is added.
        xs.Add(dsSchema)
        Return type
    End Function
End Class

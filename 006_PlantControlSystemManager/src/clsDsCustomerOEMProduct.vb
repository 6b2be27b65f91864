' Option Strict Off
Option Strict Off
Option Explicit On

Friend Class clsDsCustomerOEMProduct
    Inherits DataSet

    ''' <summary>
    ''' Must be re-read by InitVars whenever the Tables collection is rebuilt; otherwise it would
    ''' still point at a table that is no longer in this DataSet.
    ''' </summary>
    Private dtCustomerOEMProduct As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
    ''' <summary>
    ''' InitClass sets this to IncludeSchema again, and Clone copies it to the new copy.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    ''' <summary>
    ''' InitClass runs between BeginInit and EndInit, and the handlers are attached only afterwards,
    ''' so adding the first table never reaches SchemaChanged.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
     Public Sub New()
        MyBase.New()
        BeginInit()
        InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    ''' <summary>
    ''' Binary payloads already hold their tables once the base constructor returns, so only the
    ''' field is re-bound. InitVars(False) skips the table's own InitVars, and the early Return also
    ''' skips GetSerializationData.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        If Me.IsBinarySerialized(info, context) = True Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' In the XML form the schema arrives as a string and is parsed into a scratch DataSet
        ' before anything is copied onto this one.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' Wrapping the scratch table in the typed table class keeps the typed accessors. Merge
            ' with MissingSchemaAction.Add then brings over any other tables the schema defines.
            If (Not ds.Tables("CustomerOEMProduct") Is Nothing) Then
                MyBase.Tables.Add(New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct(ds.Tables("CustomerOEMProduct")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Re-binds the field to the typed table just added and runs its InitVars.
            Me.InitVars()
        Else
            ' Without an included schema, the string is applied directly to this DataSet's own
            ' tables.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the serialized rows, so every table must already exist by this point.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        ' Attached last so that rebuilding the tables above does not trigger SchemaChanged
        ' part-way through.
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property CustomerOEMProduct() As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
        Get
            Return Me.dtCustomerOEMProduct
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return _schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            _schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designer serialization but still returns the base collection, so all callers
    ''' share the same tables.
    ''' </summary>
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

    ''' <summary>
    ''' Rebuilds the default single-table schema through InitClass, inside the same
    ''' BeginInit/EndInit bracket used by the constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' The base Clone produces an instance of this class with a copied schema. InitVars makes its
    ''' field point at the clone's own table rather than this one's, and the serialization mode is
    ''' copied by hand.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDsCustomerOEMProduct = CType(MyBase.Clone, clsDsCustomerOEMProduct)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False here and in ShouldSerializeRelations keeps the designer from writing out the
    ''' collections.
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
        ' With an included schema, the DataSet is cleared and the reader is loaded into a scratch
        ' DataSet. The typed table and the dataset settings are then rebuilt the same way as in
        ' the deserialization constructor.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset removes the existing tables first, so adding a new "CustomerOEMProduct" table
            ' cannot clash with one already present.
            Me.Reset()
            Dim ds As New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not ds.Tables("CustomerOEMProduct") Is Nothing) Then
                MyBase.Tables.Add(New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct(ds.Tables("CustomerOEMProduct")))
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
            ' Reads straight into the current tables, then re-binds the field in case the read
            ' replaced them.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream at its end, so it is rewound before XmlSchema.Read parses
        ' it.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Re-binds the field and also initialises the typed table's own fields.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    ''' <summary>
    ''' Looks the table up by name. If it is absent the field becomes Nothing and the table step is
    ''' skipped; initTable False re-binds only.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        Me.dtCustomerOEMProduct = CType(MyBase.Tables("CustomerOEMProduct"), clsDbCustomerOEMProduct.clsDtCustomerOEMProduct)
        If (initTable = True) Then
            If (Not Me.dtCustomerOEMProduct Is Nothing) Then
                Me.dtCustomerOEMProduct.InitVars()
            End If
        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "CustomerOEMProduct"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/CustomerOEMProduct.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtCustomerOEMProduct = New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct()
        MyBase.Tables.Add(Me.dtCustomerOEMProduct)
    End Sub

    ''' <summary>
    ''' Keeps the CustomerOEMProduct property out of designer serialization.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeCustomerOEMProduct() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Only Remove is handled. A removal leaves the field stale or pointing at a detached table,
    ''' while every add path in this class calls InitVars itself.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returns a complex type whose sequence accepts any element in this DataSet's namespace. The
    ''' real schema goes into xs only when it is not already there.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As New clsDsCustomerOEMProduct()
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
                ' Each schema under the namespace is written to s2 and compared with s1, first by
                ' length and then byte by byte. For two 100-byte streams that differ at byte 40,
                ' the loop stops with s1.Position at 40 rather than 100, so the next candidate is
                ' tried. A full match reaches 100 and returns without adding.
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' SetLength(0) empties s2 so each candidate is written from the start of the
                    ' stream.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' The Finally block closes both streams even when a match returns early.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no registered schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Signature for handlers of row change events raised by the typed table.
    ''' </summary>
    Public Delegate Sub CustomerOEMProductRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbCustomerOEMProduct.clsDtCustomerOEMProductRowChangeEventArgs)

End Class

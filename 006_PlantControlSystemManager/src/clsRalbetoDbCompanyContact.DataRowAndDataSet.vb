' Defines a typed DataSet that holds one "CompanyContact" table and reads and writes its
' mobile-number column through a typed row with explicit DBNull handling. Each typed row finds its
' column through the owning typed table, so column access never uses the column name. A row-change
' event-args class and a matching delegate carry a typed row together with its DataRowAction to
' listeners. The DataSet subclass builds the table when it is constructed and rebuilds it as a
' typed table when it is read from binary or XML serialization. It keeps a cached reference to
' that table and refreshes it through InitVars after cloning, after reading, and whenever a table
' or relation is removed.
Partial Friend NotInheritable Class clsRalbetoDbCompanyContact
    Partial Friend Class clsRalbetoDrCompanyContact
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Owning typed table, whose column objects index every read and write on this row.
        ''' </summary>
        Private m_dtCompanyContact As clsRalbetoDtCompanyContact

        Public Property CompanyContactMobile() As String
            Get
                Try
                    ' A DBNull cell makes CType fail with InvalidCastException, which is rethrown
                    ' as StrongTypingException, so callers should check IsCompanyContactMobileNull
                    ' before reading.
                    Return CType(Me(Me.m_dtCompanyContact.CompanyContactMobileColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'CompanyContactMobile' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtCompanyContact.CompanyContactMobileColumn) = value
            End Set
        End Property

        Public Function IsCompanyContactMobileNull() As Boolean
            ' Tests the cell for DBNull without casting, so it can be called before the getter to
            ' avoid its exception.
            Return Me.IsNull(Me.m_dtCompanyContact.CompanyContactMobileColumn)
        End Function

        Public Sub SetCompanyContactMobileNull()
            ' After this call IsCompanyContactMobileNull returns True and the property getter
            ' throws.
            Me(Me.m_dtCompanyContact.CompanyContactMobileColumn) = System.Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    ''' Pairs a typed row with the action that changed it; its shape matches the
    ''' CompanyContactRowChangeEventHandler delegate.
    ''' </summary>
    Friend Class clsRalbetoDtCompanyContactRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrCompanyContact
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrCompanyContact, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrCompanyContact
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class

Friend Class clsRalbetoDsCompanyContact
    Inherits DataSet

    ''' <summary>
    ''' Cached typed reference to the table named "CompanyContact"; InitVars re-resolves it by name
    ''' whenever Tables may have changed.
    ''' </summary>
    Private dtCompanyContact As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact

    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' InitClass runs inside BeginInit/EndInit, and the schema handlers are attached only
        ' afterwards.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' False tells the base constructor not to build the schema, so the branches below restore
        ' it themselves.
        MyBase.New(info, context, False)
        ' In the binary case the base has already restored the tables, so only the cached field is
        ' re-resolved and the table's own InitVars is not called.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' The loaded table is wrapped in the typed table class so its rows come back typed; if
            ' the schema has no such table, the field becomes Nothing after InitVars.
            If (Not (ds.Tables("CompanyContact")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact(ds.Tables("CompanyContact")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' preserveChanges False together with MissingSchemaAction.Add copies any remaining
            ' tables, columns and relations from the temporary set into this one.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema above is in place, because the rows need the
        ' columns to exist.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property CompanyContact() As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact
        Get
            ' Can be Nothing when a deserialized schema had no "CompanyContact" table.
            Return Me.dtCompanyContact
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overloads Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            ' Stored here so that Clone can copy it onto the new instance.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the default schema the same way the public constructor does.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        ' The base clone copies the schema into a new instance of this class, but that instance's
        ' cached field still has to be resolved from its own Tables.
        Dim cln As clsRalbetoDsCompanyContact = CType(MyBase.Clone, clsRalbetoDsCompanyContact)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' With False, Tables are left out of designer serialization, and the typed CompanyContact
        ' property describes the content instead.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Follows the same steps as the XML path of the deserialization constructor, but first
        ' calls Reset to discard the current tables.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("CompanyContact")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact(ds.Tables("CompanyContact")))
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
            ' Reads into the existing schema, then refreshes the cached field, which may point to
            ' a replaced table.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream()
        ' The stream is rewound to 0 so that XmlSchema.Read parses from the start and not from the
        ' end of the written bytes.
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
        ' If no table has this name the field becomes Nothing; a table with this name that is not
        ' the typed class makes CType throw InvalidCastException.
        Me.dtCompanyContact = CType(MyBase.Tables("CompanyContact"), clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact)
        ' The binary deserialization path passes False so the table's own InitVars is skipped.
        If (initTable = True) Then
            If (Not (Me.dtCompanyContact) Is Nothing) Then
                Me.dtCompanyContact.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "CompanyContact"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/CompanyContact.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtCompanyContact = New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact()
        ' Adding the table here makes it findable by name later in InitVars.
        MyBase.Tables.Add(Me.dtCompanyContact)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeCompanyContact() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals re-resolve the field; for example, if the typed table is removed from
        ' Tables, the field becomes Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As New clsRalbetoDsCompanyContact()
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
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator()
                Do While schemas.MoveNext()
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas are compared as serialized bytes: first by length, then byte by byte
                    ' until the first mismatch. For example, two 1200-byte outputs that differ at
                    ' the 38th byte leave s1.Position at 38, so the next schema is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte() = s2.ReadByte()))


                        Loop
                        ' Reaching the end of s1 means the schemas are identical, so the type is
                        ' returned without adding a duplicate.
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
        ' Reached when the namespace is absent from xs or no schema in it matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function


    ''' <summary>
    ''' Handler signature for row-change notifications that carry the typed event args above.
    ''' </summary>
    Public Delegate Sub CompanyContactRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContactRowChangeEventArgs)

End Class

' Wraps the receipt option table in a typed DataSet that keeps a field pointing at its table named
' "PosReceiptOptions". Normal construction builds that table through InitClass, while
' deserialization, XML reading and Clone rebuild or copy the schema and then call InitVars.
' InitVars re-finds the table by name and rebinds its column fields. Handlers on the table and
' relation collections rerun InitVars when an item is removed, so the field is refreshed then.
' Schema export and the shared GetTypedDataSetSchema let XML serialization describe the set,
' adding its schema to a schema set only when no identical one is already there.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Xml.Schema

Friend Class clsDsPosReceiptOptions
    Inherits DataSet

    ''' <summary>
    ''' Refers to the typed table inside Tables. It becomes Nothing when InitVars finds no table
    ''' with that name.
    ''' </summary>
    Private dtPosReceiptOptions As clsDbPosReceiptOptions.clsDtPosReceiptOptions

    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket setup, and the collection handlers are attached only after
        ' InitClass has put the table in place.
        BeginInit()
        InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub


    <DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False stops the base from building the schema, because this constructor restores
        ' the schema itself below.
        MyBase.New(info, context, False)

        ' On the binary path the tables are already present, so only the table field is re-found
        ' and the table's column fields are not rebound.
        If IsBinarySerialized(info, context) Then
            InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
            AddHandler Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' On the XML path the schema travels as a string under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            ' The schema is read into a plain DataSet first so the table can be recreated as the
            ' typed class. The set-level properties are then copied, and Merge with
            ' MissingSchemaAction.Add brings in any other tables or relations.
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            If (Not (ds.Tables("PosReceiptOptions")) Is Nothing) Then
                Tables.Add(New clsDbPosReceiptOptions.clsDtPosReceiptOptions(ds.Tables("PosReceiptOptions")))
            End If
            DataSetName = ds.DataSetName
            Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Locale = ds.Locale
            CaseSensitive = ds.CaseSensitive
            EnforceConstraints = ds.EnforceConstraints
            Merge(ds, False, System.Data.MissingSchemaAction.Add)
            InitVars()
        Else
            ' Without IncludeSchema, the schema is read directly into this set.
            ReadXmlSchema((New XmlTextReader(New StringReader(strSchema))))
        End If
        ' Row data is loaded only after the schema exists.
        GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub


    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property PosReceiptOptions() As clsDbPosReceiptOptions.clsDtPosReceiptOptions
        Get
            Return Me.dtPosReceiptOptions
        End Get
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designer serialization because the tables are created in code, consistent with
    ''' ShouldSerializeTables returning False.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        BeginInit()
        InitClass()
        EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base copies the schema, and InitVars rebinds the copy's field and column fields to
        ' the copy's own objects. The serialization mode lives in a field of this class, so it is
        ' copied by hand.
        Dim cln As clsDsPosReceiptOptions = CType(MyBase.Clone, clsDsPosReceiptOptions)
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
        ' Reset empties the set first, so the typed table is rebuilt from the incoming XML rather
        ' than added a second time.
        If (DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Reset()
            Dim ds As DataSet = New DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("PosReceiptOptions")) Is Nothing) Then
                Tables.Add(New clsDbPosReceiptOptions.clsDtPosReceiptOptions(ds.Tables("PosReceiptOptions")))
            End If
            DataSetName = ds.DataSetName
            Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Locale = ds.Locale
            CaseSensitive = ds.CaseSensitive
            EnforceConstraints = ds.EnforceConstraints
            Merge(ds, False, System.Data.MissingSchemaAction.Add)
            InitVars()
        Else
            ' Otherwise the XML is read straight into the existing tables, and then the fields are
            ' rebound.
            ReadXml(reader)
            InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        ' The set's own schema is round-tripped through a memory stream to get an XmlSchema
        ' object. Position goes back to 0 so the reader starts at the written schema.
        Dim stream As MemoryStream = New MemoryStream
        WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        InitVars(True)
    End Sub

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' If a table with this name exists but is a plain DataTable, the CType cast throws
        ' InvalidCastException.
        Me.dtPosReceiptOptions = CType(MyBase.Tables("PosReceiptOptions"), clsDbPosReceiptOptions.clsDtPosReceiptOptions)
        ' Passing False skips rebinding the table's column fields; the binary deserialization path
        ' uses this.
        If (initTable = True) Then
            If (Not (Me.dtPosReceiptOptions) Is Nothing) Then
                Me.dtPosReceiptOptions.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()
        DataSetName = "PosReceiptOptions"
        Prefix = ""
        Me.Namespace = "http://tempuri.org/PosReceiptOptions.xsd"
        EnforceConstraints = True
        SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtPosReceiptOptions = New clsDbPosReceiptOptions.clsDtPosReceiptOptions
        Tables.Add(Me.dtPosReceiptOptions)
    End Sub

    <DebuggerStepThrough()> _
    Private Function ShouldSerializePosReceiptOptions() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter here. After one, InitVars re-finds the table by name, so the field
        ' becomes Nothing if the removed table was this one.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        ' A throwaway instance supplies the namespace and the serialized schema.
        Dim ds As clsDsPosReceiptOptions = New clsDsPosReceiptOptions
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence
        ' The returned type is just an xs:any sequence in the set's namespace; the full schema is
        ' supplied through xs.
        Dim any As XmlSchemaAny = New XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' When the namespace is already present, each schema there is written out and compared
        ' byte for byte with this one. An identical match returns without adding anything, so
        ' repeated calls do not add duplicates.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream
            Dim s2 As MemoryStream = New MemoryStream
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different length are skipped without comparing bytes. The inner
                    ' loop stops at the first differing byte, so reaching the end of s1 means
                    ' every byte matched.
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
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' This is reached only when no identical schema was found, for example on the first call
        ' for this namespace.
        xs.Add(dsSchema)
        Return type
    End Function


    Public Delegate Sub PosReceiptOptionsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbPosReceiptOptions.clsDtPosReceiptOptionsRowChangeEventArgs)

End Class

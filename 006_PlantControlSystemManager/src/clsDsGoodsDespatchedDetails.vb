' Wraps one typed GoodsDespatchedDetails table in a DataSet that can be built in code, cloned,
' deserialized and read from XML. Each way of building it ends with the table stored in
' dtGoodsDespatchedDetails: InitClass sets it directly, and InitVars looks it up by name.
' SchemaChanged runs InitVars again when a table or relation is removed, so the field does not
' keep pointing at a removed table. GetTypedDataSetSchema publishes this dataset's XML schema into
' a schema set and avoids adding a byte-for-byte duplicate.
Imports System.ComponentModel

Friend Class clsDsGoodsDespatchedDetails
    Inherits DataSet

    ''' <summary>
    ''' InitVars refreshes this from the table named "GoodsDespatchedDetails", and it becomes
    ''' Nothing if no table with that name is present.
    ''' </summary>
    Private dtGoodsDespatchedDetails As clsDbGoodsDespatchedDetails.clsDtGoodsDespatchedDetails
    ''' <summary>
    ''' This value is held here, not in the base, which is why Clone copies it explicitly.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' InitClass runs between BeginInit and EndInit, so the table and the dataset settings are
        ' applied as one initialization.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        ' The handler is attached after InitClass has added the table, and it only reacts to
        ' removals.
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False tells the base not to build the schema from info; both branches below
        ' rebuild it themselves.
        MyBase.New(info, context, False)
        ' For binary serialization, InitVars(False) only re-reads the table reference and does not
        ' refresh the table's column fields.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The XML path reads the schema as a string stored in info under "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With IncludeSchema, the schema is parsed into a scratch DataSet, and its
        ' GoodsDespatchedDetails table is wrapped in the typed table class. The dataset settings
        ' are then copied across, and Merge with MissingSchemaAction.Add brings in any other
        ' tables the schema defines.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("GoodsDespatchedDetails")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbGoodsDespatchedDetails.clsDtGoodsDespatchedDetails(ds.Tables("GoodsDespatchedDetails")))
            End If
            MyBase.DataSetName = ds.DataSetName
            MyBase.Prefix = ds.Prefix
            MyBase.Namespace = ds.Namespace
            MyBase.Locale = ds.Locale
            MyBase.CaseSensitive = ds.CaseSensitive
            MyBase.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is restored only after the schema is in place, because the data needs the
        ' columns to exist.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property GoodsDespatchedDetails() As clsDbGoodsDespatchedDetails.clsDtGoodsDespatchedDetails
        Get
            ' Returns Nothing if the loaded schema had no table with that name.
            Return Me.dtGoodsDespatchedDetails
        End Get
    End Property

    <BrowsableAttribute(True), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' This hides the base Tables only to mark it Hidden for designer serialization; it returns the
    ''' same collection, and Relations below does the same.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property Relations() As DataRelationCollection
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
    Public Overrides Function Clone() As DataSet
        ' The base Clone copies the schema. InitVars then re-caches both the table reference and
        ' its column fields on the clone.
        Dim cln As clsDsGoodsDespatchedDetails = CType(MyBase.Clone(), clsDsGoodsDespatchedDetails)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the designer from serializing Tables, because the typed class
        ' builds them itself; Relations below follows the same rule.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Xml.XmlReader)
        ' With IncludeSchema, Reset clears the current tables first and the table is rebuilt the
        ' same way as in the deserialization constructor. Otherwise the XML is read into the
        ' existing schema and only the cached references are refreshed.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("GoodsDespatchedDetails")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbGoodsDespatchedDetails.clsDtGoodsDespatchedDetails(ds.Tables("GoodsDespatchedDetails")))
            End If
            MyBase.DataSetName = ds.DataSetName
            MyBase.Prefix = ds.Prefix
            MyBase.Namespace = ds.Namespace
            MyBase.Locale = ds.Locale
            MyBase.CaseSensitive = ds.CaseSensitive
            MyBase.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        ' The stream must be rewound after writing; otherwise the reader starts at the end and
        ' finds no schema.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The default refreshes both the dataset's table reference and the table's own column
        ' fields.
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        Me.dtGoodsDespatchedDetails = CType(MyBase.Tables("GoodsDespatchedDetails"), clsDbGoodsDespatchedDetails.clsDtGoodsDespatchedDetails)
        ' When initTable is False, the table's InitVars is skipped. The null check covers a loaded
        ' schema that lacks the table.
        If (initTable = True) Then
            If (Not (Me.dtGoodsDespatchedDetails) Is Nothing) Then
                Me.dtGoodsDespatchedDetails.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' The table name used by InitVars, the deserialization constructor and ReadXmlSerializable
        ' must match the name of the table created here.
        MyBase.DataSetName = "GoodsDespatchedDetails"
        MyBase.Prefix = ""
        MyBase.Namespace = "http://tempuri.org/GoodsDespatchedDetails.xsd"
        MyBase.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtGoodsDespatchedDetails = New clsDbGoodsDespatchedDetails.clsDtGoodsDespatchedDetails()
        MyBase.Tables.Add(Me.dtGoodsDespatchedDetails)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeGoodsDespatchedDetails() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a refresh, after which the field is either Nothing or points at
        ' whichever table now carries the name. Adding a table does not update the field.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsGoodsDespatchedDetails = New clsDsGoodsDespatchedDetails()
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
                    ' Truncating s2 lets one stream be reused for each candidate schema in the
                    ' namespace.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' The loop stops at the first byte that differs or at the end of s1, and
                        ' the lengths were already found equal. For example, with two 100-byte
                        ' streams that differ at byte index 40, the position stops at 41, which is
                        ' not 100, so the next schema is tried.
                        Do While (s1.Position <> s1.Length) AndAlso (s1.ReadByte = s2.ReadByte)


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
        ' Reached when xs has no schema for the namespace or none of its schemas matched, so the
        ' schema is added here.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Has the same shape as the table's delegate and takes the table's typed row event args.
    ''' </summary>
    Public Delegate Sub GoodsDespatchedDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbGoodsDespatchedDetails.clsDtGoodsDespatchedDetailsRowChangeEventArgs)
End Class

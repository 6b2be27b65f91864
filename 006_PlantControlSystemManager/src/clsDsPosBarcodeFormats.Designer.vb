Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Schema

Friend Class clsDsPosBarcodeFormats
    Inherits DataSet

    Private dtPosBarcodeFormats As clsDbPosBarcodeFormats.clsDtPosBarcodeFormats

    Private _schemaSerializationMode As SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()> _
    Public Sub New()

        MyBase.New()
        BeginInit()
        InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()

    End Sub

    <DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context, False)

        If IsBinarySerialized(info, context) Then

            InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf SchemaChanged
            AddHandler Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Relations.CollectionChanged, schemaChangedHandler1
            Return

        End If

        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))

        If DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema Then

            Dim ds As New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))

            If (Not ds.Tables("PosBarcodeFormats") Is Nothing) Then
                Tables.Add(New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats(ds.Tables("PosBarcodeFormats")))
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

            ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))

        End If

        GetSerializationData(info, context)

        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler

    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property PosBarcodeFormats() As clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
        Get
            Return dtPosBarcodeFormats
        End Get
    End Property

    <BrowsableAttribute(True)>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return _schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
            _schemaSerializationMode = value
        End Set
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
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

        Dim cln As clsDsPosBarcodeFormats = CType(MyBase.Clone, clsDsPosBarcodeFormats)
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

        If DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema Then

            Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)

            If (Not ds.Tables("PosBarcodeFormats") Is Nothing) Then
                Tables.Add(New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats(ds.Tables("PosBarcodeFormats")))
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

            ReadXml(reader)
            InitVars()

        End If

    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema

        Dim stream As New System.IO.MemoryStream()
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

        dtPosBarcodeFormats = CType(Tables("PosBarcodeFormats"), clsDbPosBarcodeFormats.clsDtPosBarcodeFormats)

        If initTable Then
            If (Not dtPosBarcodeFormats Is Nothing) Then
                dtPosBarcodeFormats.InitVars()
            End If
        End If

    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()

        DataSetName = "PosBarcodeFormats"
        Prefix = ""
        Me.Namespace = "http://tempuri.org/PosBarcodeFormats.xsd"
        EnforceConstraints = True
        SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

        dtPosBarcodeFormats = New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats()
        Tables.Add(dtPosBarcodeFormats)

    End Sub

    <DebuggerStepThrough()> _
    Private Function ShouldSerializePosBarcodeFormats() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(sender As Object, e As CollectionChangeEventArgs)
        If e.Action = CollectionChangeAction.Remove Then
            InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(xs As XmlSchemaSet) As XmlSchemaComplexType

        Dim ds As New clsDsPosBarcodeFormats()
        Dim type As New XmlSchemaComplexType()
        Dim sequence As New XmlSchemaSequence()
        Dim any As New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New System.IO.MemoryStream()
            Dim s2 As New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator()
                While schemas.MoveNext()
                    schema = CType(schemas.Current, XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If s1.Length = s2.Length Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While s1.Position <> s1.Length AndAlso s1.ReadByte() = s2.ReadByte()


                        Loop
                        If s1.Position = s1.Length Then
                            Return type
                        End If
                    End If

                End While
            Finally
                If (Not s1 Is Nothing) Then
                    s1.Close()
                End If
                If (Not s2 Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function
    Public Delegate Sub PosBarcodeFormatsRowChangeEventHandler(sender As Object, e As clsDbPosBarcodeFormats.clsDtPosBarcodeFormatsRowChangeEventArgs)

End Class

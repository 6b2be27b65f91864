' A typed DataSet that holds one table named "GradeFed" of the class clsDbGradeFed.clsDtGradeFed
' and exposes it through the GradeFed property. A new instance builds that table in InitClass.
' Deserialization and ReadXmlSerializable rebuild it from the stored schema and data. The cached
' field dtGradeFed must point at whatever table currently sits in Tables under that name, so
' InitVars rebinds it after clone, XML read and removals reported to SchemaChanged.
' GetTypedDataSetSchema publishes the set's XML schema into a schema set and skips the add when a
' byte-identical schema is already there.
Option Strict On
Option Explicit On

#Region " Typed Strict DataSet for GradeFed "

' DataSet
<Global.System.Serializable()> _
Friend Class clsDsGradeFed
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Cached reference to the table stored in Tables under "GradeFed". InitVars refreshes it, and
    ''' it is Nothing whenever no table of that name exists.
    ''' </summary>
    Private dtGradeFed As clsDbGradeFed.clsDtGradeFed

    ''' <summary>
    ''' Backing value for the SchemaSerializationMode override. It starts as IncludeSchema, and
    ''' Clone copies it by hand because the base clone does not carry this field.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        ' The handlers are attached only after InitClass has added the table, so only later
        ' changes to Tables or Relations reach SchemaChanged.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        ' The binary branch only rebinds dtGradeFed to the tables already in the collection. It
        ' passes False so the table's own InitVars is skipped, and it returns before any XML
        ' schema is read.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The non-binary path expects the schema text under the "XmlSchema" entry of info.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With IncludeSchema, the schema is parsed into a scratch DataSet. Its GradeFed table is
        ' wrapped in the typed class, and its set-level properties are copied. Merge with
        ' MissingSchemaAction.Add then brings in any remaining tables or columns. Otherwise the
        ' schema is read directly into this set.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            ' If the schema has no GradeFed table, the typed wrap is skipped and InitVars leaves
            ' dtGradeFed as Nothing.
            If (Not (ds.Tables("GradeFed")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbGradeFed.clsDtGradeFed(ds.Tables("GradeFed")))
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
        ' Row data is read only after one of the schema branches above has defined the tables it
        ' fills.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property GradeFed() As clsDbGradeFed.clsDtGradeFed
        Get
            ' Returns Nothing if the set was loaded from a schema without a GradeFed table.
            Return Me.dtGradeFed
        End Get
    End Property

    <Global.System.ComponentModel.BrowsableAttribute(True), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Repeats the constructor's table setup without attaching the schema-change handlers.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' MyBase.Clone builds a new clsDsGradeFed with the same structure. InitVars points the
        ' copy's field at its own table rather than at this set's table.
        Dim cln As clsDsGradeFed = CType(MyBase.Clone(), clsDsGradeFed)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function


    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False here and in ShouldSerializeRelations keeps the designer from writing the
        ' table and relation collections, matching their Hidden visibility.
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' With IncludeSchema, Reset first drops every existing table, and the typed table is
        ' rebuilt from the XML's own schema as in the deserialization constructor. Otherwise
        ' ReadXml fills the existing tables, and InitVars refreshes the cached field.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("GradeFed")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbGradeFed.clsDtGradeFed(ds.Tables("GradeFed")))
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
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        ' The schema is written to memory with default encoding. The stream is rewound to position
        ' 0 so that XmlSchema.Read parses from the start.
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType throws if a table named GradeFed exists but is not the typed class. A missing
        ' table yields Nothing.
        Me.dtGradeFed = CType(MyBase.Tables("GradeFed"), clsDbGradeFed.clsDtGradeFed)
        If (initTable = True) Then
            If (Not (Me.dtGradeFed) Is Nothing) Then
                ' The table's own InitVars runs only when initTable is True and the table exists.
                Me.dtGradeFed.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' InitClass assigns dtGradeFed directly when it creates the table, so it needs no InitVars
        ' call.
        Me.DataSetName = "GradeFed"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/GradeFed.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtGradeFed = New clsDbGradeFed.clsDtGradeFed()
        MyBase.Tables.Add(Me.dtGradeFed)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeGradeFed() As Boolean
        ' Returning False stops the designer from persisting the GradeFed property.
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a rebind, so dropping the GradeFed table sets the field to Nothing
        ' instead of leaving it on a detached table. Additions do not rebind.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' The returned complex type is a sequence that accepts any element in this set's
        ' namespace. A fresh instance supplies both the namespace and the schema.
        Dim ds As clsDsGradeFed = New clsDsGradeFed()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Schemas in xs are compared only when one shares the target namespace. Each candidate is
        ' written to s2 and compared byte by byte with s1.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first. Then bytes are read in pairs until s1 ends or a
                    ' pair differs. For example, if both schemas are 1200 bytes and every byte
                    ' matches, s1 reaches Position 1200, and the type is returned without adding
                    ' the schema again.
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
                ' The Finally block closes both streams, also on the early Return.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when xs has no schema for the namespace or none matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler signature for row-change events that carry the typed event arguments from
    ''' clsDbGradeFed.
    ''' </summary>
    Public Delegate Sub GradeFedRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbGradeFed.clsDtGradeFedRowChangeEventArgs)

End Class

#End Region

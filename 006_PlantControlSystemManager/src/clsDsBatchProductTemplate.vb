' A DataSet subclass that holds one typed table,
' clsDbBatchProductTemplate.clsDtBatchProductTemplate, named "BatchProductTemplate", and keeps a
' field pointing at it. InitClass fills that field on normal construction. InitVars rebinds it
' after deserialization, XML reading, cloning and any removal from Tables or Relations, so the
' BatchProductTemplate property returns the table currently in the set. The schema is embedded in
' serialized data by default, and both deserialization paths rebuild the typed table from that
' schema before loading data. GetTypedDataSetSchema publishes the schema to an XmlSchemaSet
' without adding a byte-identical duplicate.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
Friend Class clsDsBatchProductTemplate
    Inherits DataSet

    ''' <summary>
    ''' Reference to the table named "BatchProductTemplate"; InitVars sets it to Nothing if no such
    ''' table is present.
    ''' </summary>
    Private dtBatchProductTemplate As clsDbBatchProductTemplate.clsDtBatchProductTemplate

    ''' <summary>
    ''' Starts as IncludeSchema, which InitClass sets again.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' The schema handlers are attached only after InitClass has added the table, so that Add
        ' does not reach SchemaChanged.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' False tells the base constructor not to build the schema itself, leaving that to the
        ' branches below.
        MyBase.New(info, context, False)
        ' For binary data the base constructor has done the loading, so only the field is rebound;
        ' InitVars(False) skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' Otherwise the schema arrives as an XML string stored under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With an embedded schema, a scratch DataSet reads it and the typed table is built from
        ' its "BatchProductTemplate" table, so the field holds the typed class rather than a plain
        ' DataTable. Set-level settings are copied, and Merge with MissingSchemaAction.Add brings
        ' in any other tables the schema defines.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("BatchProductTemplate")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBatchProductTemplate.clsDtBatchProductTemplate(ds.Tables("BatchProductTemplate")))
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
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only once the schema is in place.
        Me.GetSerializationData(info, context)
        ' Attached last, so tables added during deserialization do not trigger InitVars.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property BatchProductTemplate() As clsDbBatchProductTemplate.clsDtBatchProductTemplate
        Get
            Return Me.dtBatchProductTemplate
        End Get
    End Property

    ''' <summary>
    ''' Clone copies this value to the new instance.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(True), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed only to hide the collection from designer serialization; it returns the base
    ''' collection unchanged.
    ''' </summary>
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

    ''' <summary>
    ''' The base class calls this when constructing a derived instance; rerunning InitClass makes
    ''' sure the typed table exists.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The base Clone copies the schema into a new instance of this class, and InitVars then
        ' points the clone's field at the table in the clone's own Tables collection.
        Dim cln As clsDsBatchProductTemplate = CType(MyBase.Clone, clsDsBatchProductTemplate)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' The typed table is created in InitClass, so the tables and relations are not serialized
    ''' separately.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' Same approach as the deserialization constructor. With an embedded schema the set is
        ' Reset and refilled from a scratch DataSet, so the typed table replaces a plain one;
        ' otherwise the XML is read straight in. Both paths end by rebinding the field.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("BatchProductTemplate")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBatchProductTemplate.clsDtBatchProductTemplate(ds.Tables("BatchProductTemplate")))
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

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' The schema is written to memory, rewound to position 0 and parsed back; without the
        ' rewind the reader would start at the end and find nothing.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' Rebinds the field and also lets the table refresh its own internal references.
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' The lookup by name yields Nothing when the table is absent, which the check below
        ' allows.
        Me.dtBatchProductTemplate = CType(MyBase.Tables("BatchProductTemplate"), clsDbBatchProductTemplate.clsDtBatchProductTemplate)
        If (initTable = True) Then
            If (Not (Me.dtBatchProductTemplate) Is Nothing) Then
                Me.dtBatchProductTemplate.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' The namespace set here is the one GetTypedDataSetSchema uses for its wildcard and
        ' target-namespace lookup.
        Me.DataSetName = "BatchProductTemplate"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/BatchProductTemplate.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtBatchProductTemplate = New clsDbBatchProductTemplate.clsDtBatchProductTemplate()
        MyBase.Tables.Add(Me.dtBatchProductTemplate)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeBatchProductTemplate() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' A fresh instance supplies this class's schema and namespace.
        Dim ds As clsDsBatchProductTemplate = New clsDsBatchProductTemplate()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        ' The returned type is a sequence holding one wildcard element limited to the dataset's
        ' namespace.
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Each schema already registered under the same target namespace is written out and
        ' compared with this one byte by byte. Lengths are compared first; on a match both streams
        ' are rewound and read until a byte differs or s1 ends. For example, two 900-byte streams
        ' that agree through byte 900 leave s1 at its end, so the type is returned without adding.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    ' Truncating lets one stream be reused for each candidate without leftover
                    ' bytes.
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
                ' Closing both streams in Finally also covers the early Return.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace was absent or no identical schema was found.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handlers of this type receive the typed table's row-change event arguments.
    ''' </summary>
    Public Delegate Sub BatchProductTemplateRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbBatchProductTemplate.clsDtBatchProductTemplateRowChangeEventArgs)
End Class

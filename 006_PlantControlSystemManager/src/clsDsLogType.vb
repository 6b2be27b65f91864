' A typed DataSet that holds one table named "LogType", whose typed class is
' clsDbLogType.clsDtLogType. A new instance builds that table through InitClass, while the
' serialization constructor and ReadXmlSerializable rebuild it from a binary or XML payload. After
' any step that can replace the table, InitVars re-reads the dtLogType field from Tables by name.
' SchemaChanged, hooked to both the Tables and Relations collections, keeps that field current
' when something is removed. GetTypedDataSetSchema adds this set's XML schema to a schema set
' unless a byte-identical schema is already there.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient


Friend Class clsDsLogType
    Inherits DataSet
#Region "Class Member Declarations"
    ''' <summary>
    ''' Cached typed table, re-read by name in InitVars; it becomes Nothing when no table called
    ''' "LogType" is present.
    ''' </summary>
    Private dtLogType As clsDbLogType.clsDtLogType
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
#End Region
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit wrap InitClass so the table and dataset settings are applied as a
        ' single initialization.
        Me.BeginInit()
        Me.InitClass()
        ' The handlers are attached only after InitClass, so adding the initial table does not
        ' raise SchemaChanged.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        ' In the binary format the base constructor has already restored the tables, so
        ' InitVars(False) only rebinds the field and skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' In the non-binary case the schema arrives as an XML string stored under the "XmlSchema"
        ' key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            ' The schema is first read into a plain DataSet so that its LogType table can be
            ' wrapped in the typed table class before it is merged.
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("LogType")) Is Nothing) Then
                Me.Tables.Add(New clsDbLogType.clsDtLogType(ds.Tables("LogType")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add brings over any tables or columns that the typed
            ' table does not already define.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Runs after Merge so the field and the table's own references point at the final
            ' merged table.
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Rows are loaded only after the schema exists, because the data has to fit the columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property LogType() As clsDbLogType.clsDtLogType
        Get
            Return Me.dtLogType
        End Get
    End Property
    <System.ComponentModel.BrowsableAttribute(True), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return _schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
            _schemaSerializationMode = value
        End Set
    End Property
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The clone has its own tables, so InitVars rebinds its field to its own "LogType" table
        ' instead of leaving a reference to this instance's table.
        Dim cln As clsDsLogType = CType(MyBase.Clone, clsDsLogType)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps Tables and Relations out of designer serialization.
        Return False
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            ' Reset empties the set first, so the table read from XML replaces the existing
            ' "LogType" table instead of clashing with it.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("LogType")) Is Nothing) Then
                Me.Tables.Add(New clsDbLogType.clsDtLogType(ds.Tables("LogType")))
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written into memory and the stream is rewound to position 0, so
        ' XmlSchema.Read parses from the first byte.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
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
        ' CType passes Nothing through when the table is absent, but it throws if a table named
        ' "LogType" exists and is not the typed class.
        Me.dtLogType = CType(Me.Tables("LogType"), clsDbLogType.clsDtLogType)
        If (initTable = True) Then
            If (Not (Me.dtLogType) Is Nothing) Then
                Me.dtLogType.InitVars()
            End If
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Sets the dataset name, namespace and constraint enforcement, then creates the typed
        ' table and adds it, so dtLogType and Tables share one instance.
        Me.DataSetName = "LogType"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/LogType.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtLogType = New clsDbLogType.clsDtLogType()
        Me.Tables.Add(Me.dtLogType)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeLogType() As Boolean
        Return False
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a rebind; for example, removing "LogType" sets dtLogType to
        ' Nothing, while adding a table changes nothing here.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsLogType = New clsDsLogType()
        ' The returned complex type is a sequence with a single xs:any element limited to this
        ' dataset's namespace.
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' The byte comparison runs only when the set already holds schemas for the same target
        ' namespace.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' s2 is cleared before each candidate schema is written, so no bytes from a
                    ' previous candidate remain.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first. For example, two 100-byte streams that differ at
                    ' byte 40 stop the loop at position 41, which is not 100, so the next schema
                    ' is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched, so the existing schema
                        ' is reused and nothing is added.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' The Finally block closes both streams on the early Return as well as on normal
                ' exit.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is new or when no stored schema matched byte for byte; in the
        ' second case the set ends up with another schema for the same namespace.
        xs.Add(dsSchema)
        Return type
    End Function
    ''' <summary>
    ''' Delegate signature for handlers that take the typed table's row-change event arguments.
    ''' </summary>
    Public Delegate Sub LogTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbLogType.clsDtLogTypeRowChangeEventArgs)
End Class

' Wraps a DataSet that holds one typed issue-state table named "SystemIssuesState" and caches that
' table in a field. Construction, cloning, XML reading and deserialization each rebuild or reload
' the schema, then call InitVars to rebind the field to the table under that name. If the table
' comes from a plain DataSet, it is wrapped in the typed table class before the rest is merged in.
' A handler on the table and relation collections refreshes the field whenever an item is removed.
' GetTypedDataSetSchema adds the set's XML schema to a schema set unless an identical schema is
' already there.
Option Explicit On
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema


Friend Class clsDsSystemIssuesState
    Inherits DataSet


    Private dtSystemIssuesState As clsDbSystemIssuesState.clsDtSystemIssuesState

    ''' <summary>
    ''' Defaults to embedding the schema; Clone copies the value to the new instance by hand.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema


    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' InitClass adds the table before the handlers are attached; SchemaChanged acts only on
        ' removals in any case.
        BeginInit()
        InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False tells the base not to build the schema itself, so the steps below choose
        ' how to restore it.
        MyBase.New(info, context, False)

        ' For binary payloads, only the table field is looked up again, without rebinding its
        ' columns, and the handlers are attached.
        If IsBinarySerialized(info, context) = True Then
            InitVars(False)

            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The serialized schema text comes from the "XmlSchema" entry.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet

            ' The schema is first read into a plain DataSet. A table with the expected name is
            ' wrapped as the typed table, and Merge with MissingSchemaAction.Add brings in
            ' everything else.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If Not (ds.Tables("SystemIssuesState") Is Nothing) Then
                MyBase.Tables.Add(New clsDbSystemIssuesState.clsDtSystemIssuesState(ds.Tables("SystemIssuesState")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' The merge changes Tables, so the field and columns are rebound.
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only once the schema is in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property SystemIssuesState() As clsDbSystemIssuesState.clsDtSystemIssuesState
        Get
            Return Me.dtSystemIssuesState
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property


    ''' <summary>
    ''' Hidden from designer serialization together with Relations, because InitClass recreates the
    ''' schema.
    ''' </summary>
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
        BeginInit()
        InitClass()
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base clone copies the schema, and InitVars points the clone's field at the clone's
        ' own table.
        Dim cln As clsDsSystemIssuesState = CType(MyBase.Clone, clsDsSystemIssuesState)

        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset empties the set first; otherwise adding a second table named
            ' "SystemIssuesState" would throw a duplicate name error.
            Me.Reset()
            Dim ds As DataSet = New DataSet

            ds.ReadXml(reader)
            If Not (ds.Tables("SystemIssuesState") Is Nothing) Then
                MyBase.Tables.Add(New clsDbSystemIssuesState.clsDtSystemIssuesState(ds.Tables("SystemIssuesState")))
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
            ' When the schema is not embedded, the XML is read into the existing typed schema and
            ' the field is rebound.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The stream must be rewound before reading, or the reader would start at the end and find
        ' nothing.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' If no table has this name the field becomes Nothing, and a table that is not of the
        ' typed class makes the cast throw. With initTable False, the columns are not rebound.
        Me.dtSystemIssuesState = CType(MyBase.Tables("SystemIssuesState"), clsDbSystemIssuesState.clsDtSystemIssuesState)
        If (initTable = True) Then
            If Not (Me.dtSystemIssuesState Is Nothing) Then
                Me.dtSystemIssuesState.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' The set name doubles as the table name that InitVars and the XML paths look up.
        Me.DataSetName = "SystemIssuesState"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SystemIssuesState.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtSystemIssuesState = New clsDbSystemIssuesState.clsDtSystemIssuesState
        MyBase.Tables.Add(Me.dtSystemIssuesState)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeSystemIssuesState() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsSystemIssuesState = New clsDsSystemIssuesState
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence
        Dim any As XmlSchemaAny = New XmlSchemaAny

        ' The returned type is a sequence of any element from the set's namespace; the real schema
        ' goes into the set separately.
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' An existing schema counts as a match only if its serialized bytes equal this one's.
        ' Example: two 500-byte schemas that differ at byte 10 stop the loop at Position 11 rather
        ' than 500, so the next candidate is tried.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream

            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' s2 is cleared before each candidate, so bytes from an earlier schema cannot
                    ' pad the length.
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
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' The schema is added only when no identical one is found under the same namespace.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Same signature as the table's handler delegate, taking the typed row change arguments.
    ''' </summary>
    Public Delegate Sub SystemIssuesStateRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSystemIssuesState.clsDtSystemIssuesStateRowChangeEventArgs)

End Class

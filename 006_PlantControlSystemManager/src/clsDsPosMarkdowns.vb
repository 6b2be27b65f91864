' A typed DataSet that holds one PosMarkdowns table of type clsDbPosMarkdowns.clsDtPosMarkdowns
' and keeps a cached reference to it in dtPosMarkdowns. The normal constructor builds the schema
' in InitClass. The serialization constructor and ReadXmlSerializable rebuild the schema from
' binary or XML data, then call InitVars to point the field at the restored table again.
' SchemaChanged listens on both Tables and Relations and re-runs InitVars whenever an item is
' removed. GetTypedDataSetSchema adds this set's schema to an XmlSchemaSet unless a schema with
' the same serialized bytes is already there.
Option Strict Off
Option Explicit On

Imports System

Friend Class clsDsPosMarkdowns
    Inherits DataSet

    ''' <summary>
    ''' Refreshed by InitVars, which looks up the table named "PosMarkdowns" in Tables, so it is
    ''' Nothing whenever no table of that name is present.
    ''' </summary>
    Private dtPosMarkdowns As clsDbPosMarkdowns.clsDtPosMarkdowns
	
    ''' <summary>
    ''' Backing field for the overridden SchemaSerializationMode; Clone copies it across because it
    ''' lives outside the DataSet's own state.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema


    ''' <summary>
    ''' InitClass runs between BeginInit and EndInit, and the SchemaChanged handler is attached only
    ''' after that, so the initial table Add happens before the handler is hooked.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Passing False to the base constructor means this constructor must rebuild the table
    ''' structure itself from the serialized schema.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        ' For binary payloads only the cached field is re-pointed; InitVars(False) skips the
        ' table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema travels as an XML string stored under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With IncludeSchema, the schema is read into a scratch DataSet. Its PosMarkdowns table is
        ' wrapped in the typed class, the set-level settings are copied, and Merge with
        ' MissingSchemaAction.Add brings over any other tables. In the other mode the schema is
        ' read directly into this set.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("PosMarkdowns")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosMarkdowns.clsDtPosMarkdowns(ds.Tables("PosMarkdowns")))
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
        ' Row data is loaded only after the schema exists, so the rows have columns to fill.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns Nothing after the PosMarkdowns table has been removed, because SchemaChanged re-runs
    ''' InitVars.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> Public ReadOnly Property PosMarkdowns() As clsDbPosMarkdowns.clsDtPosMarkdowns
        Get
            Return Me.dtPosMarkdowns
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designer serialization; the shadowing returns the same base collection.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' The base class calls this when it needs the typed structure rebuilt, for example during
    ''' Clone.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' After the base copy, InitVars points the clone's cached field at the clone's own
    ''' PosMarkdowns table and refreshes that table's fields.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Overrides Function Clone() As DataSet
        Dim cln As clsDsPosMarkdowns = CType(MyBase.Clone, clsDsPosMarkdowns)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False here and in ShouldSerializeRelations keeps the designer from writing tables
    ''' and relations out individually.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Follows the same pattern as the serialization constructor, except that Reset first clears
    ''' existing tables and relations, and ReadXml loads both schema and data into the scratch set
    ''' before the merge.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("PosMarkdowns")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosMarkdowns.clsDtPosMarkdowns(ds.Tables("PosMarkdowns")))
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
            ' Reads in place, then InitVars re-points the field, since ReadXml may have created
            ' the table.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' The schema is written into memory and the stream is rewound to 0 before being parsed back;
    ''' otherwise XmlSchema.Read would start at the end of the stream.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub


    ''' <summary>
    ''' With initTable True the table's InitVars is also called, so its own cached members are
    ''' refreshed; the binary path passes False.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtPosMarkdowns = CType(MyBase.Tables("PosMarkdowns"), clsDbPosMarkdowns.clsDtPosMarkdowns)
        If (initTable = True) Then
            If (Not (Me.dtPosMarkdowns) Is Nothing) Then
                Me.dtPosMarkdowns.InitVars()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fixes the set's name, namespace and constraint setting, then creates the typed table and
    ''' adds it. This is the only place a fresh empty table is created.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitClass()
        Me.DataSetName = "PosMarkdowns"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PosMarkdowns.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtPosMarkdowns = New clsDbPosMarkdowns.clsDtPosMarkdowns()
        MyBase.Tables.Add(Me.dtPosMarkdowns)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Function ShouldSerializePosMarkdowns() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Only removals re-run InitVars; adds are ignored.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returns a complex type whose sequence holds a single xs:any in this set's namespace, and
    ''' registers the full schema in xs as a side effect.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsPosMarkdowns = New clsDsPosMarkdowns()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When xs already has schemas in that namespace, each one is serialized and compared byte
        ' for byte with this set's schema.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Streams of different length cannot match, so they are skipped. For two
                    ' 500-byte streams, the loop reads pairs until a byte differs or s1.Position
                    ' reaches 500, and reaching 500 returns the type without adding a duplicate.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) AndAlso (s1.ReadByte = s2.ReadByte))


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
        ' Reached when the namespace is new or no stored schema matched.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Signature for handlers of the table's row-change events, which receive
    ''' clsDtPosMarkdownsRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub PosMarkdownsRowChangeEventHandler(sender As Object, e As clsDbPosMarkdowns.clsDtPosMarkdownsRowChangeEventArgs)

End Class

' A typed DataSet wraps one table named "Cypher" and keeps a cached typed reference to it in
' dtCypher. Every construction path (default, deserialization, Clone, XML read) first builds or
' restores the schema and then calls InitVars to rebind that reference. The constructors attach
' SchemaChanged to the Tables and Relations collections, so removing a table refreshes the
' reference. The nested event-args class carries the DataRowAction for row-change handlers
' declared by the delegate below. GetTypedDataSetSchema publishes this schema into an XmlSchemaSet
' unless a byte-identical schema is already registered there.
Option Strict On
Option Explicit On

Option Infer Off

Imports System.Runtime.Serialization
Imports System.IO
Imports System.Xml

Partial Friend NotInheritable Class clsRalbetoDbCypher

    Partial Friend Class clsRalbetoDtCypherRowChangeEventArgs
        Inherits EventArgs

        Private eventAction As DataRowAction     ' The action that caused that row changed event

        ''' <summary>
        ''' Returns the action stored in eventAction, which tells handlers whether the row was
        ''' added, changed, deleted and so on.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get 
                Return eventAction
            End Get
        End Property
    End Class

End Class

Friend Class clsRalbetoDsCypher

    Inherits DataSet

    ''' <summary>
    ''' Handlers of this shape receive the nested event-args class, so they can read the row action
    ''' through its Action property.
    ''' </summary>
    Public Delegate Sub CypherRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbCypher.clsRalbetoDtCypherRowChangeEventArgs)

    ''' <summary>
    ''' Typed shortcut to Tables("Cypher"); InitVars rebinds it, and it becomes Nothing once that
    ''' table is absent.
    ''' </summary>
    Private dtCypher As clsRalbetoDbCypher.clsRalbetoDtCypher

    ''' <summary>
    ''' Backing field for the overridden SchemaSerializationMode property; Clone copies it by hand
    ''' because it lives only here.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket InitClass so the schema is built while the DataSet is
        ' initializing; the handlers are attached afterwards.
        Me.BeginInit()
        InitClass()
        Dim schemaChangedDelegate As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedDelegate
        AddHandler Relations.CollectionChanged, schemaChangedDelegate
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False tells the base not to build the schema itself, because the branches below
        ' rebuild it.
        MyBase.New(info, context, False)
        Dim strSchema As String
        ' On the binary path the base has already restored the tables, so InitVars(False) only
        ' rebinds the field and the method returns before GetSerializationData.
        If (Me.IsBinarySerialized(info, context) = True) Then
            InitVars(False)
            Dim schemaChangedDelegate1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedDelegate1
            AddHandler Me.Relations.CollectionChanged, schemaChangedDelegate1
            Return
        End If
        ' On the XML path the schema arrives as a string under the "XmlSchema" entry.
        strSchema = CType(info.GetValue("XmlSchema", GetType(System.String)), System.String)
        ' With IncludeSchema the schema is parsed into a plain DataSet, the Cypher table is
        ' wrapped in the typed class, DataSet properties are copied, and any other tables merge in
        ' through MissingSchemaAction.Add.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            If (Not (ds.Tables("Cypher")) Is Nothing) Then
                Tables.Add(New clsRalbetoDbCypher.clsRalbetoDtCypher(ds.Tables("Cypher")))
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
            ' Otherwise the schema is read straight into this instance.
            Me.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
        End If
        ' Row data loads only after the schema exists, so the rows can find their tables and
        ' columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedDelegate As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedDelegate
        AddHandler Relations.CollectionChanged, schemaChangedDelegate
    End Sub
    
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Cypher() As clsRalbetoDbCypher.clsRalbetoDtCypher
        Get
            Return Me.dtCypher
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(True), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadowed only to attach the Hidden designer attribute; it returns the base collection
    ''' unchanged.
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
    ''' Base hook that builds this class's own schema through InitClass inside an init bracket.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        InitClass()
        Me.EndInit()
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base clone copies the schema, but its dtCypher field is still unset, so InitVars
        ' binds it to the clone's own table.
        Dim cln As clsRalbetoDsCypher = CType(MyBase.Clone, clsRalbetoDsCypher)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    ''' <summary>
    ''' Returning False keeps the designer from serializing Tables and Relations as content.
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
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' IncludeSchema input first clears the current content with Reset, then follows the same
        ' rebuild-and-merge path as the deserialization constructor.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Cypher")) Is Nothing) Then
                Tables.Add(New clsRalbetoDbCypher.clsRalbetoDtCypher(ds.Tables("Cypher")))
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
            ' Without an inline schema the XML is read against the existing schema, and the
            ' reference is rebound afterwards.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream at its end, so it must be rewound to 0 before
        ' XmlSchema.Read can parse what was written.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' If a table named "Cypher" exists but is not the typed class, CType throws; if no such
        ' table exists, dtCypher becomes Nothing.
        Me.dtCypher = CType(MyBase.Tables("Cypher"), clsRalbetoDbCypher.clsRalbetoDtCypher)
        ' With initTable False the table's own InitVars is skipped, which the binary
        ' deserialization path relies on.
        If (initTable = True) AndAlso (Not Me.dtCypher Is Nothing) Then
            Me.dtCypher.InitVars()
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Sets the DataSet identity and creates the single typed table; the default constructor
        ' and InitializeDerivedDataSet both run this.
        Me.DataSetName = "Cypher"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Cypher.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtCypher = New clsRalbetoDbCypher.clsRalbetoDtCypher()
        Tables.Add(Me.dtCypher)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeCypher() As Boolean
        Return False
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind the cached reference; additions leave it unchanged.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' A throwaway instance supplies the namespace and schema text.
        Dim ds As New clsRalbetoDsCypher()
        Dim type As New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As New System.Xml.Schema.XmlSchemaSequence()
        ' The wildcard lets the complex type accept any element in the dataset's namespace.
        Dim any As New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When schemas for this target namespace are already registered, each one is compared byte
        ' for byte with ours before anything is added.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New MemoryStream()
            Dim s2 As New MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first; the loop then stops at the first differing byte.
                    ' For example, if both are 1200 bytes and byte 40 differs, s1.Position ends at
                    ' 40, not 1200, so the next schema is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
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
        ' No identical schema was found, so ours is added to the set.
        xs.Add(dsSchema)
        Return type
    End Function
End Class

' Wraps one table named "ProductSelection" (of type clsDbProductSelection.clsDtProductSelection)
' in a typed DataSet and keeps a cached field pointing at it. The public constructor builds the
' table through InitClass. Deserialization, whether binary or XML, rebuilds the table and then
' calls InitVars to bind the field again. One handler on the Tables and Relations collections
' re-binds the field when anything is removed. The shared GetTypedDataSetSchema publishes the
' schema to an XmlSchemaSet and adds it only when no byte-identical schema is already registered
' under the same namespace.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

Friend Class clsDsProductSelection
    Inherits System.Data.DataSet
    
    ''' <summary>
    ''' Cached reference to the table found under the name "ProductSelection". InitVars looks it up
    ''' again, so it is Nothing if that table is missing.
    ''' </summary>
    Private dtProductSelection As clsDbProductSelection.clsDtProductSelection
    
    ''' <summary>
    ''' Starts as IncludeSchema. InitClass sets the same value again, and Clone copies it to the new
    ''' instance.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        ' Both collections share one handler. It reacts only to removals, so the cached field does
        ' not keep pointing at a table that has left the set.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False as constructSchema leaves reading the schema to this constructor rather
        ' than the base class.
        MyBase.New(info, context, false)
        ' For binary data the base has already restored tables and rows. Only the field needs
        ' binding, and InitVars(False) skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' For XML serialization the schema arrives as a string stored under the "XmlSchema" key.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' The schema is first read into a scratch DataSet. A typed table is then built from
            ' its ProductSelection table, so the field ends up with the typed class, not a plain
            ' DataTable.
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("ProductSelection")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbProductSelection.clsDtProductSelection(ds.Tables("ProductSelection")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add brings in any other tables or relations in the
            ' scratch schema that the typed table did not already cover.
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place on either branch, because rows need
        ' their columns to exist.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ProductSelection() As clsDbProductSelection.clsDtProductSelection
        Get
            ' Returns Nothing when the set holds no table under that name.
            Return Me.dtProductSelection
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            ' Shadowed only so the designer attribute can hide the collection. It returns the base
            ' collection unchanged.
            Return MyBase.Tables
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Runs the same BeginInit/InitClass/EndInit sequence as the public constructor, but
        ' without hooking the schema handler.
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        ' The base Clone copies the schema into a new instance of this type. The copy's field is
        ' bound by InitVars because the base copy does not set it.
        Dim cln As clsDsProductSelection = CType(MyBase.Clone,clsDsProductSelection)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' The tables are recreated by InitClass, so designer serialization of them is turned off.
        ' The same applies to relations below.
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Follows the same two paths as the deserialization constructor, reading from an
        ' XmlReader. Reset clears the current tables first, so adding the typed ProductSelection
        ' table does not clash with an existing one.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("ProductSelection")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbProductSelection.clsDtProductSelection(ds.Tables("ProductSelection")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' When the schema is excluded, data is read into the existing schema and the field is
            ' then re-bound.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The stream is rewound after writing; otherwise XmlSchema.Read would start at the end and
        ' find nothing to parse.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        ' Passing True also runs the table's own InitVars, which is needed after a load or merge
        ' has replaced its columns.
        Me.InitVars(true)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' If no table has the name "ProductSelection", the lookup yields Nothing and the field is
        ' cleared.
        Me.dtProductSelection = CType(MyBase.Tables("ProductSelection"),clsDbProductSelection.clsDtProductSelection)
        If (initTable = true) Then
            If (Not (Me.dtProductSelection) Is Nothing) Then
                Me.dtProductSelection.InitVars
            End If
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "ProductSelection"
        Me.Prefix = ""
        ' The Namespace set here becomes the target namespace of the written schema.
        ' GetTypedDataSetSchema also uses it for its xs:any element.
        Me.Namespace = "http://tempuri.org/ProductSelection.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtProductSelection = New clsDbProductSelection.clsDtProductSelection()
        MyBase.Tables.Add(Me.dtProductSelection)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeProductSelection() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals re-bind the field; additions and refreshes are ignored.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' Builds a complex type whose sequence holds a single xs:any in the dataset's namespace.
        ' The full schema is registered in xs separately.
        Dim ds As clsDsProductSelection = New clsDsProductSelection()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When xs already holds schemas for this target namespace, each one is serialized to s2
        ' and compared with s1. A length mismatch rejects a candidate without a byte comparison.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try 
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' Stops at the first differing byte or at the end of s1. For example, with
                        ' two 1200-byte streams that differ at the 40th byte, Position stops at
                        ' 40, so the check below fails and the search continues.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        ' Reaching the end of s1 means every byte matched, so the schema is
                        ' already present and is not added again.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when no registered schema matched, including when schemas for the namespace
        ' exist but all differ.
        xs.Add(dsSchema)
        Return type
    End Function
    
    ''' <summary>
    ''' Delegate signature for handlers that receive clsDtProductSelectionRowChangeEventArgs when a
    ''' ProductSelection row changes.
    ''' </summary>
    Public Delegate Sub ProductSelectionRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbProductSelection.clsDtProductSelectionRowChangeEventArgs)
    
End Class

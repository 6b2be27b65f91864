' Implements a typed DataSet that holds a single ProductExpiry table of the
' clsDbProductExpiry.clsDtProductExpiry type and keeps the dtProductExpiry field pointing at that
' table. The public constructor builds the table through InitClass. Binary or XML deserialization
' and Clone instead let the base class create the tables, then re-resolve the field with InitVars.
' Each constructor wires SchemaChanged to the Tables and Relations collections, so removing a
' table refreshes the cached field. GetTypedDataSetSchema publishes the dataset's XML schema into
' a schema set unless a byte-identical one is already there.
Imports System.Runtime.Serialization
Imports System.Xml

Friend Class clsDsProductExpiry
    Inherits DataSet
    
    ''' <summary>
    ''' Cached reference to the ProductExpiry table. It becomes Nothing when InitVars finds no table
    ''' by that name, for example after removal or when a deserialized schema lacks it.
    ''' </summary>
    Private dtProductExpiry As clsDbProductExpiry.clsDtProductExpiry
    
    ''' <summary>
    ''' Backing field for the SchemaSerializationMode override. It defaults to IncludeSchema and is
    ''' copied explicitly by Clone.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        ' BeginInit and EndInit bracket InitClass, so the table is added during initialization.
        ' The schema-change handlers are attached before EndInit.
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False stops the base from building the schema itself, which leaves this
        ' constructor to decide how tables are rebuilt.
        MyBase.New(info, context, false)
        ' In binary format the base has already restored the tables. Only the field is re-cached,
        ' and InitVars(False) skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema, the schema is read into a plain DataSet and the typed table is built
        ' from its ProductExpiry table. Dataset-level settings are then copied, and Merge with
        ' MissingSchemaAction.Add brings in any other schema elements.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("ProductExpiry")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbProductExpiry.clsDtProductExpiry(ds.Tables("ProductExpiry")))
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
            ' With ExcludeSchema, the stored schema is read straight into this instance.
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ProductExpiry() As clsDbProductExpiry.clsDtProductExpiry
        Get
            Return Me.dtProductExpiry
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
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        ' The base Clone yields an instance of this type, but its cached field must be re-resolved
        ' to the clone's own table. The mode is copied because it lives in a separate field.
        Dim cln As clsDsProductExpiry = CType(MyBase.Clone,clsDsProductExpiry)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears existing tables first, and then the same merge pattern as the deserializing
        ' constructor runs. Otherwise the XML is read directly and the field re-cached.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("ProductExpiry")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbProductExpiry.clsDtProductExpiry(ds.Tables("ProductExpiry")))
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
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written to memory and read back as an XmlSchema object. Resetting Position
        ' to 0 makes the read start at the beginning of the stream.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The cast yields Nothing if no table has that name. Table-level InitVars runs only when
        ' it is requested and the table exists.
        Me.dtProductExpiry = CType(MyBase.Tables("ProductExpiry"),clsDbProductExpiry.clsDtProductExpiry)
        If (initTable = true) Then
            If (Not (Me.dtProductExpiry) Is Nothing) Then
                Me.dtProductExpiry.InitVars
            End If
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "ProductExpiry"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProductExpiry.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        ' The field is assigned before the Add call, so it is valid as soon as the table joins the
        ' collection.
        Me.dtProductExpiry = New clsDbProductExpiry.clsDtProductExpiry()
        MyBase.Tables.Add(Me.dtProductExpiry)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeProductExpiry() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter, since a removed table would leave the field pointing at a detached
        ' table. InitVars re-resolves it, giving Nothing if the table is gone.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsProductExpiry = New clsDsProductExpiry()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Identity is tested on serialized bytes: s1 holds the dataset schema and s2 holds each
        ' candidate in the same namespace.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try 
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
                    ' SetLength(0) empties s2 so each candidate is compared without leftovers from
                    ' the previous one.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first, and bytes only on equal lengths. For two
                    ' 500-byte schemas, the loop stops at the first differing byte or when
                    ' Position reaches 500.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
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
                ' The Finally block closes both streams on every exit, including the early return
                ' inside the loop.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no candidate matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function
    
    Public Delegate Sub ProductExpiryRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbProductExpiry.clsDtProductExpiryRowChangeEventArgs)
    
End Class

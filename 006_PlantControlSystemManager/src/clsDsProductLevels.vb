' Defines a typed DataSet that holds the single ProductLevels table from clsDbProductLevels. It
' keeps its dtProductLevels field pointing at whichever table currently sits in Tables under that
' name. The normal constructor, deserialization, Clone and XML reading each end in InitClass or
' InitVars to rebind that field, and SchemaChanged rebinds it when a table or relation is removed.
' The schema-serialization mode decides the loading path: a carried schema is read into a plain
' DataSet and merged in, otherwise data loads straight into this instance. GetTypedDataSetSchema
' publishes the XML schema into a schema set without adding an identical duplicate.
Imports System.Runtime.Serialization

Friend Class clsDsProductLevels
    Inherits Global.System.Data.DataSet
    
    Private dtProductLevels As clsDbProductLevels.clsDtProductLevels
    
    ''' <summary>
    ''' Defaults to IncludeSchema, so serialized copies carry their schema unless a caller changes
    ''' the mode.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        ' The collection-changed handlers are attached only after InitClass, so adding the initial
        ' table is not seen by SchemaChanged.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' False asks the base not to build the structure itself; the code below restores it
        ' according to the payload format.
        MyBase.New(info, context, false)
        ' For binary payloads the base has already restored the tables with their data. Only the
        ' field is rebound here, and InitVars(false) skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' In an XML payload the schema travels as a string stored under XmlSchema.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' The schema is first read into a plain DataSet. Its ProductLevels table is replaced
            ' by a typed table built from it, and the dataset-level settings are copied across
            ' before merging.
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("ProductLevels")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbProductLevels.clsDtProductLevels(ds.Tables("ProductLevels")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add brings in any other tables, columns and relations
            ' from the read schema.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Otherwise the schema is read straight into this instance, without the typed-table
            ' substitution.
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Loads the row data, which needs the schema steps above to have run first.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ProductLevels() As clsDbProductLevels.clsDtProductLevels
        Get
            ' Can be Nothing after the table is removed, because InitVars rebinds by name and then
            ' finds no table.
            Return Me.dtProductLevels
        End Get
    End Property
    
    <Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadowed to hide the collection from designer serialization; it returns the same base
    ''' collection, as does Relations below.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the default name, namespace and empty ProductLevels table through InitClass,
        ' bracketed by BeginInit and EndInit.
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The base clone copies the schema into a new instance. InitVars then rebinds the clone's
        ' field to the clone's own ProductLevels table. The serialization mode lives in a field
        ' here, so it is copied by hand.
        Dim cln As clsDsProductLevels = CType(MyBase.Clone,clsDsProductLevels)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' With IncludeSchema, Reset clears the current contents first. The rest rebuilds the
        ' structure as in the XML deserialization constructor, except that schema and data both
        ' come from one ReadXml.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("ProductLevels")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbProductLevels.clsDtProductLevels(ds.Tables("ProductLevels")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Without an embedded schema the data loads into the existing typed structure.
            ' InitVars then rebinds the field and calls the table's InitVars.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        ' Writing leaves the stream at its end, so the position is reset to 0 before the schema is
        ' parsed back.
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtProductLevels = CType(MyBase.Tables("ProductLevels"),clsDbProductLevels.clsDtProductLevels)
        ' Binary deserialization passes false so that only the field is rebound. Other callers
        ' also get the table's InitVars.
        If (initTable = true) Then
            If (Not (Me.dtProductLevels) Is Nothing) Then
                Me.dtProductLevels.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        ' Sets the default identity and structure: dataset name, empty prefix, a fixed XML
        ' namespace, enforced constraints and one empty ProductLevels table.
        Me.DataSetName = "ProductLevels"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProductLevels.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtProductLevels = New clsDbProductLevels.clsDtProductLevels()
        MyBase.Tables.Add(Me.dtProductLevels)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeProductLevels() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter here. A removed ProductLevels table would leave the field stale,
        ' and InitVars re-reads it by name, which yields Nothing if the table is absent.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' Returns a complex type whose content is an xs:any in this dataset's namespace. It also
        ' adds the dataset's schema to xs unless an identical one is present. A temporary instance
        ' supplies that schema.
        Dim ds As clsDsProductLevels = New clsDsProductLevels()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' A schema with the same target namespace counts as a duplicate only if its serialized
        ' bytes match this one's. Differing schemas in that namespace do not stop the add.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    ' s2 is cleared for each candidate, while s1 holds this dataset's schema
                    ' throughout.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' Reads both streams in step and stops at the first unequal byte or at the
                        ' end of s1. s1 reaching its end is taken as a match, and the existing
                        ' schema is kept.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' The streams are closed whether the method returns early or falls through to the
                ' add.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' No identical schema was found, so this dataset's schema is added to the set.
        xs.Add(dsSchema)
        Return type
    End Function
    
    ''' <summary>
    ''' Handler signature for typed row events, taking clsDtProductLevelsRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub ProductLevelsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbProductLevels.clsDtProductLevelsRowChangeEventArgs)
    
End Class

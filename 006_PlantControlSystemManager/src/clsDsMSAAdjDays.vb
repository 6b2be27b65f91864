''' <summary>
''' Wraps the typed MSAAdjDays table in a data set that can be built fresh, deserialized from binary
''' or XML, cloned, or described to XML schema tooling. Each path that builds or restores the table
''' ends in InitVars, which refreshes the cached table field and, when asked, the table's column
''' fields. SchemaChanged repeats that refresh whenever a table or relation is removed. XML that
''' carries its schema is first read into a plain data set; the MSAAdjDays table is then recreated
''' as the typed class and the data merged in. GetTypedDataSetSchema registers this set's schema in
''' a schema set unless a byte-identical copy is already there.
''' </summary>
Friend Class clsDsMSAAdjDays
    Inherits Global.System.Data.DataSet
    
    Private dtMSAAdjDays As clsDbMSAAdjDays.clsDtMSAAdjDays
    
    ''' <summary>
    ''' Serialized output embeds the schema by default; Clone carries the current setting over.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        ' The handlers are attached after InitClass has added the table, so only later removals of
        ' tables or relations refresh the cached field.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing false leaves schema construction to this constructor rather than the base.
        MyBase.New(info, context, false)
        ' Binary payloads already hold the typed table, whose own deserialization constructor
        ' binds its columns, so InitVars(false) refreshes only the table field.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' For XML payloads the schema text is stored under the XmlSchema key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With the schema included, it is read into a plain data set so the table can be recreated
        ' as the typed class. With it excluded, the schema text is read straight into this set.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            ' If the schema has no MSAAdjDays table, none is added, and dtMSAAdjDays ends up
            ' Nothing after InitVars.
            If (Not (ds.Tables("MSAAdjDays")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbMSAAdjDays.clsDtMSAAdjDays(ds.Tables("MSAAdjDays")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add supplies the columns the freshly built typed
            ' table lacks, which is why InitVars must follow it.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property MSAAdjDays() As clsDbMSAAdjDays.clsDtMSAAdjDays
        Get
            ' Can be Nothing after a removal, or after reading a schema that has no such table.
            Return Me.dtMSAAdjDays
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
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            ' Returns the base collection unchanged; the override only hides it from designer
            ' serialization.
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
        ' Lets the base class rebuild this set's layout through the same InitClass used by the
        ' public constructor.
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The clone gets its table field and column fields refreshed. The serialization mode lives
        ' in a field of this class, so it is copied over explicitly.
        Dim cln As clsDsMSAAdjDays = CType(MyBase.Clone,clsDsMSAAdjDays)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning false keeps designer serialization from writing the collections; InitClass
        ' rebuilds them.
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' Reset drops the existing typed table, so adding it again from the incoming XML does not
        ' clash with a table of the same name.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ' Reads the inline schema and the rows together into the plain set.
            ds.ReadXml(reader)
            If (Not (ds.Tables("MSAAdjDays")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbMSAAdjDays.clsDtMSAAdjDays(ds.Tables("MSAAdjDays")))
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
            ' Without an inline schema, the rows load into the existing typed table, and InitVars
            ' then refreshes the cached fields.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' Writes the schema to memory and parses it back as an XmlSchema object; Position is reset
        ' to 0 because reading would otherwise start at the end of the stream.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        ' The default refresh also rebinds the table's column fields.
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Yields Nothing when no table by that name exists; throws an invalid cast if a plain
        ' DataTable holds the name.
        Me.dtMSAAdjDays = CType(MyBase.Tables("MSAAdjDays"),clsDbMSAAdjDays.clsDtMSAAdjDays)
        If (initTable = true) Then
            If (Not (Me.dtMSAAdjDays) Is Nothing) Then
                Me.dtMSAAdjDays.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        ' Sets the names and namespace written into the XML schema, then adds the single typed
        ' table.
        Me.DataSetName = "MSAAdjDays"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/MSAAdjDays.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtMSAAdjDays = New clsDbMSAAdjDays.clsDtMSAAdjDays()
        MyBase.Tables.Add(Me.dtMSAAdjDays)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeMSAAdjDays() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a refresh, so the cached field never keeps pointing at a table
        ' that is gone; additions are left alone.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsMSAAdjDays = New clsDsMSAAdjDays()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Schemas already registered under the same target namespace are compared byte by byte
        ' with this set's serialized schema; an exact match returns without adding a duplicate.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    ' s2 is cleared before each candidate is written, so bytes from a longer
                    ' earlier candidate cannot linger.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Streams of different lengths cannot match, so the byte loop runs only when
                    ' the lengths agree. For example, two 2,000-byte streams are compared until a
                    ' byte differs or the end is reached.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' Stops at the first differing byte; equal lengths mean s2 cannot run out
                        ' before s1.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        ' Reaching the end of s1 means every byte matched.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' Both streams are closed on the early return and on any exception.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when the namespace is new to xs or no registered schema matched exactly.
        xs.Add(dsSchema)
        Return type
    End Function
    
    Public Delegate Sub MSAAdjDaysRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbMSAAdjDays.clsDtMSAAdjDaysRowChangeEventArgs)
    
End Class

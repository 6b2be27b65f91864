''' <summary>
''' Typed DataSet that holds a single clsDtLotSchedule table named LotSchedule and keeps the
''' dtLotSchedule field pointing at it. The public constructor builds the schema through InitClass.
''' The serialization constructor and ReadXmlSerializable instead rebuild the table from an embedded
''' XML schema or data, merge it in, and call InitVars to re-point the field. SchemaChanged calls
''' InitVars whenever a table or relation is removed, so the cached table reference is refreshed
''' after removals. GetTypedDataSetSchema supplies this set's XML schema type, adding its schema to
''' a schema set unless an identical one is already there.
''' </summary>
Friend Class clsDsLotSchedule
    Inherits System.Data.DataSet
    
    ''' <summary>
    ''' Cached typed table, re-pointed by InitVars after any deserialization, clone or removal.
    ''' </summary>
    Private dtLotSchedule As clsDbLotSchedule.clsDtLotSchedule
    
    ''' <summary>
    ''' Defaults to IncludeSchema, so the schema travels with serialized data unless a caller
    ''' changes it.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        ' BeginInit and EndInit bracket the schema setup so the DataSet defers its initialisation
        ' work until EndInit.
        Me.BeginInit
        Me.InitClass
        ' The handlers are attached after InitClass, so adding the table does not reach
        ' SchemaChanged, which reacts only to removals anyway.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' False tells the base constructor not to build the schema itself, leaving that to the
        ' branches below.
        MyBase.New(info, context, false)
        ' For binary serialization the base has already restored the tables, so only the field is
        ' re-pointed. Passing false skips re-initialising the table.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema is stored as an XML string under the XmlSchema entry.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema, the schema is read into a plain DataSet, its LotSchedule table is
        ' wrapped in the typed table, and the set-level settings are copied before merging.
        ' Otherwise the schema is read straight into this set.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("LotSchedule")) Is Nothing) Then
                Me.Tables.Add(New clsDbLotSchedule.clsDtLotSchedule(ds.Tables("LotSchedule")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add keeps tables that are absent from the typed schema instead
            ' of dropping them.
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema exists.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <System.ComponentModel.BrowsableAttribute(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property LotSchedule() As clsDbLotSchedule.clsDtLotSchedule
        Get
            Return Me.dtLotSchedule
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
        ' Runs the same schema setup as the public constructor, without attaching the
        ' SchemaChanged handlers.
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        ' The base Clone produces this type with the schema but no rows. InitVars re-points the
        ' clone's field to its own table, and the mode is copied because it lives in a private
        ' field.
        Dim cln As clsDsLotSchedule = CType(MyBase.Clone,clsDsLotSchedule)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning false keeps designer serialization from writing the table collection; the
        ' schema comes from InitClass.
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables before the set is rebuilt from the reader.
            Me.Reset
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("LotSchedule")) Is Nothing) Then
                Me.Tables.Add(New clsDbLotSchedule.clsDtLotSchedule(ds.Tables("LotSchedule")))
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
            ' The data is read into the existing typed schema, then the field is refreshed.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        ' The schema is written to memory and rewound before it is parsed back as an XmlSchema
        ' object.
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' This yields Nothing if no LotSchedule table exists, for example after removal, in which
        ' case the table's own InitVars is skipped.
        Me.dtLotSchedule = CType(Me.Tables("LotSchedule"),clsDbLotSchedule.clsDtLotSchedule)
        If (initTable = true) Then
            If (Not (Me.dtLotSchedule) Is Nothing) Then
                Me.dtLotSchedule.InitVars
            End If
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "LotSchedule"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/LotSchedule.xsd"
        ' With constraints enforced, the non-nullable columns reject DBNull.
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtLotSchedule = New clsDbLotSchedule.clsDtLotSchedule()
        Me.Tables.Add(Me.dtLotSchedule)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeLotSchedule() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter, because a removed table would leave dtLotSchedule pointing at a
        ' table outside this set.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' A throwaway instance supplies the namespace and schema.
        Dim ds As clsDsLotSchedule = New clsDsLotSchedule()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        ' The returned type accepts any element from this set's namespace.
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When schemas with this target namespace already exist, each is compared byte by byte,
        ' and an identical match returns without adding a duplicate.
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
                    ' A length mismatch means the schemas are not identical. For example, with
                    ' both at 120 bytes the loop stops at the first differing byte, and only
                    ' reaching position 120 counts as a match.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' The loop has no body because ReadByte advances both streams together.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                        Loop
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
        ' No identical schema was found, so this one is added alongside any others with the same
        ' namespace.
        xs.Add(dsSchema)
        Return type
    End Function
    
    Public Delegate Sub LotScheduleRowChangeEventHandler(sender As Object, e As clsDbLotSchedule.clsDtLotScheduleRowChangeEventArgs)
    
End Class

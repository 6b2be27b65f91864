''' <summary>
''' Holds a single data table named "KillDestination" of type
''' clsDbKillDestination.clsDtKillDestination, and gives typed access to it through the
''' KillDestination property. Every path that builds or reloads the set ends by calling InitVars,
''' which re-reads the field from Tables: the constructors, Clone, XML reading and the SchemaChanged
''' handler. Serialization keeps the full schema by default, and either rebuilds the typed table
''' from that schema or reads straight into the existing one. GetTypedDataSetSchema publishes the
''' schema into a shared XmlSchemaSet and adds it only if no byte-identical schema with the same
''' target namespace is already there.
''' </summary>
Friend Class clsDsKillDestination
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached reference to the entry in Tables; InitVars reassigns it, and it becomes Nothing when
    ''' the set has no table of that name.
    ''' </summary>
    Private dtKillDestination As clsDbKillDestination.clsDtKillDestination

    ''' <summary>
    ''' Backs the overridden SchemaSerializationMode property; Clone copies it to the new set by
    ''' hand.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()>
    Public Sub New()
        MyBase.New()
        ' InitClass runs between BeginInit and EndInit, so the default table is added while the
        ' set is in initialization state.
        Me.BeginInit()
        Me.InitClass()
        ' One handler watches both collections, so removing a table or a relation makes the cached
        ' field refresh itself.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False tells the base constructor not to build the schema itself; the code below
        ' chooses how to do that.
        MyBase.New(info, context, False)
        If Me.IsBinarySerialized(info, context) Then
            ' On the binary path the base has already restored the tables, so only the field is
            ' rebound, and the table's own InitVars is not called.
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' Only the KillDestination table is wrapped in the typed class; any other tables in
            ' the schema arrive through the Merge below as plain tables, because
            ' MissingSchemaAction.Add lets them in.
            If (Not (ds.Tables("KillDestination")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbKillDestination.clsDtKillDestination(ds.Tables("KillDestination")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Rebinds the field to the typed table that was just added, and initializes that table
            ' too.
            Me.InitVars()
        Else
            ' In ExcludeSchema mode the schema string is read directly into this instance rather
            ' than into a temporary set.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Rows are loaded only after the schema is in place, so they land in the typed table.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False),
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property KillDestination() As clsDbKillDestination.clsDtKillDestination
        Get
            ' Returns Nothing if the table was removed or the loaded schema lacked it.
            Return Me.dtKillDestination
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True),
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            ' Shadowed only so the designer attribute can hide the collection; it returns the base
            ' collection unchanged.
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        ' Rebuilds the default schema (one typed table) using the same steps as the public
        ' constructor.
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsKillDestination = CType(MyBase.Clone, clsDsKillDestination)
        ' Points the clone's field at the table in the clone's own Tables, not at this instance's
        ' table.
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False stops the designer from writing out the tables; the same holds for
        ' relations and for the KillDestination property below.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the current tables before the incoming schema and data replace them.
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("KillDestination")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbKillDestination.clsDtKillDestination(ds.Tables("KillDestination")))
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
            ' Without an embedded schema the XML is read into the existing typed table, then the
            ' field is rebound.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinds to the start so XmlSchema.Read sees the whole written schema; otherwise it would
        ' start at the end of the stream.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars()
        ' Passing True also calls InitVars on the table itself.
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Nothing if there is no table of that name; CType throws InvalidCastException if the
        ' table exists but is a plain DataTable.
        Me.dtKillDestination = CType(MyBase.Tables("KillDestination"), clsDbKillDestination.clsDtKillDestination)
        If initTable Then
            If (Not (Me.dtKillDestination) Is Nothing) Then
                Me.dtKillDestination.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitClass()
        Me.DataSetName = "KillDestination"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/KillDestination.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        ' Creates the typed table and adds it to the base collection, so the field and
        ' Tables("KillDestination") refer to the same object.
        Me.dtKillDestination = New clsDbKillDestination.clsDtKillDestination()
        MyBase.Tables.Add(Me.dtKillDestination)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Function ShouldSerializeKillDestination() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter: after a Remove, InitVars finds no table and sets the field to
        ' Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' A fresh instance supplies the default namespace and schema; the returned type is a
        ' sequence holding one wildcard element in that namespace.
        Dim ds As clsDsKillDestination = New clsDsKillDestination()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Schemas already in the set under the same target namespace are compared as serialized
        ' bytes, with a cheap length check first.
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
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Advances while bytes match; for two 100-byte schemas that first differ
                        ' at byte 40, the loop stops with Position 40, so no match is found and
                        ' the next schema is tried.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end means every byte matched, so the type is returned
                        ' without adding a duplicate schema.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' The Finally block closes both streams, including on the early Return above.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no stored schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Signature for handlers of row-change events that carry the typed row-change arguments.
    ''' </summary>
    Public Delegate Sub KillDestinationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbKillDestination.clsDtKillDestinationRowChangeEventArgs)
End Class

' Typed DataSet holding a single table named "Lot" of type clsDbLot.clsDtLot, with a direct
' reference kept in dtLot. A new instance builds that table in InitClass. Deserialization instead
' either rebinds to tables the base class already restored (binary) or rebuilds them from an XML
' schema and merges them in. InitVars looks "Lot" up again by name whenever the table set may have
' changed: after cloning, after XML reads, and from SchemaChanged when a table or relation is
' removed. GetTypedDataSetSchema adds this dataset's schema to a schema set unless a
' byte-identical copy is already there.
Imports System.Runtime.Serialization
Imports System.Xml

Friend Class clsDsLot
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the "Lot" table; it stays correct only because InitVars refreshes it
    ''' after any change to Tables.
    ''' </summary>
    Private dtLot As clsDbLot.clsDtLot

    ''' <summary>
    ''' Defaults to IncludeSchema, so serialized output carries the table definition along with the
    ''' data.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit/EndInit bracket the table setup so initialization-time processing is deferred
        ' until the schema is complete.
        Me.BeginInit()
        InitClass()
        ' A single handler serves both collections; it only reacts to removals, to keep dtLot from
        ' pointing at a detached table.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' False tells the base constructor not to build the schema itself, because the branches
        ' below do that.
        MyBase.New(info, context, False)
        ' For binary payloads the base has already restored the tables, so only the dtLot
        ' reference is rebound (False skips the table's own InitVars).
        If IsBinarySerialized(info, context) = True Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Exit Sub
        End If
        ' The schema travels as an XML string under the "XmlSchema" entry of the serialization
        ' info.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Lot")) Is Nothing) Then
                ' Wraps the schema's "Lot" table in the typed class before merging, so Merge fills
                ' this typed table instead of adding a plain DataTable.
                MyBase.Tables.Add(New clsDbLot.clsDtLot(ds.Tables("Lot")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add also brings in any tables or columns in the
            ' schema beyond "Lot"; False means incoming values are not kept as pending changes.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema exists, so the values have columns to land in.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Lot() As clsDbLot.clsDtLot
        Get
            Return Me.dtLot
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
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
    Public Overrides Function Clone() As System.Data.DataSet
        ' The base Clone copies schema only; InitVars then binds the clone's dtLot to the clone's
        ' own "Lot" table.
        Dim cln As clsDsLot = CType(MyBase.Clone(), clsDsLot)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps designers from serializing the Tables collection; the typed
        ' property covers the table instead.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables first, so adding the typed "Lot" below does not
            ' clash with one of the same name.
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Lot")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbLot.clsDtLot(ds.Tables("Lot")))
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
            ' Without an embedded schema the XML is read into the existing typed table, and
            ' InitVars then rebinds the field.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The stream must be rewound after writing, or the reader would start at the end and find
        ' no schema.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' Returns Nothing when no table is named "Lot"; the Nothing check below then skips the
        ' table's own InitVars.
        Me.dtLot = CType(MyBase.Tables("Lot"), clsDbLot.clsDtLot)
        If (initTable = True) Then
            If (Not (Me.dtLot) Is Nothing) Then
                Me.dtLot.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "Lot"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Lot.xsd"
        ' Constraints are enforced from the start, so rows that break keys or nullability are
        ' rejected as they are added.
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtLot = New clsDbLot.clsDtLot()
        MyBase.Tables.Add(Me.dtLot)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeLot() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Additions are ignored; only a removal can leave dtLot referring to a table that is no
        ' longer in the set.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As New clsDsLot()
        Dim type As New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As New System.Xml.Schema.XmlSchemaSequence()
        Dim any As New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Only schemas already registered under the same target namespace are compared against
        ' this one.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New System.IO.MemoryStream()
            Dim s2 As New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' SetLength(0) empties s2 before writing each candidate, so earlier candidates
                    ' do not leak into the comparison.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different serialized length are skipped without a byte
                    ' comparison.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Advances both streams together, stopping at the end of s1 or at the
                        ' first comparison that returns unequal bytes.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Ending with s1 at its end is treated as a match, so the existing type is
                        ' returned and the schema is not added a second time.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs on the early return as well, so both memory streams are closed whichever
                ' way the method exits.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no candidate matched, so the dataset's schema is
        ' registered exactly here.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Signature for handlers of Lot row-change events, receiving the row and action through
    ''' clsDtLotRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub LotRowChangeEventHandler(sender As Object, e As clsDbLot.clsDtLotRowChangeEventArgs)


End Class

' Defines the row-change event arguments for goods-despatched rows and a typed DataSet that wraps
' a single table named "GoodsDespatched". The default constructor builds the schema through
' InitClass. The deserialization constructor and ReadXmlSerializable rebuild the schema either
' from binary data or from XML. Each construction path ends by pointing dtGoodsDespatched at the
' table in Tables, and InitVars re-reads it after cloning, XML reads and table or relation
' removals. GetTypedDataSetSchema exports the schema into an XmlSchemaSet, adding it only when no
' byte-identical schema is already there.
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbGoodsDespatched

    Partial Friend Class clsDtGoodsDespatchedRowChangeEventArgs
        Inherits System.EventArgs

        ''' <summary>
        ''' Holds the affected row and the DataRowAction so row-change handlers can read both
        ''' through the read-only properties below.
        ''' </summary>
        Public Sub New(ByVal row As clsDrGoodsDespatched, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrGoodsDespatched
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class

''****************************************************************
' * CLASS :  clsDsGoodsDespatched
' * Is a collection of clsDtGoodsDespatched.
' ****************************************************************
Friend Class clsDsGoodsDespatched
    Inherits DataSet

    ''' <summary>
    ''' Typed reference to the "GoodsDespatched" entry in Tables, cached for the GoodsDespatched
    ''' property; it is Nothing when no table of that name is present after InitVars runs.
    ''' </summary>
    Private dtGoodsDespatched As clsDbGoodsDespatched.clsDtGoodsDespatched

    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket InitClass so the table and dataset settings are applied as
        ' one initialization.
        Me.BeginInit()
        Me.InitClass()
        ' One handler watches both tables and relations, so a removal from either collection makes
        ' SchemaChanged re-run InitVars.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' False tells the base constructor not to build the schema itself, leaving that to the
        ' branches below.
        MyBase.New(info, context, False)
        ' On the binary path the base has already restored the tables, so only the field is
        ' re-bound; False skips the table's own InitVars.
        If Me.IsBinarySerialized(info, context) = True Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' On the XML path the schema text is stored in the serialization info under the
        ' "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("GoodsDespatched")) Is Nothing) Then
                ' The scratch table is wrapped in the typed table class, so Tables holds the typed
                ' version that InitVars later casts to.
                MyBase.Tables.Add(New clsDbGoodsDespatched.clsDtGoodsDespatched(ds.Tables("GoodsDespatched")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' With preserveChanges False and MissingSchemaAction.Add, any tables or columns in the
            ' scratch dataset that are not yet here are added.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, so it must follow both branches
        ' above.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property GoodsDespatched() As clsDbGoodsDespatched.clsDtGoodsDespatched
        Get
            Return Me.dtGoodsDespatched
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows only changes designer visibility; the getter returns the same collection as the
    ''' base.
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
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        ' InitVars makes the clone's field point at the table in the clone's own Tables
        ' collection.
        Dim clonedObject As clsDsGoodsDespatched = CType(MyBase.Clone, clsDsGoodsDespatched)
        clonedObject.InitVars()
        clonedObject.SchemaSerializationMode = Me.SchemaSerializationMode
        Return clonedObject
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps designers from serializing the tables; InitClass recreates them
        ' instead.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema Then
            ' Reset clears the current tables first, so the table read from the XML replaces the
            ' one that InitClass added.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("GoodsDespatched")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbGoodsDespatched.clsDtGoodsDespatched(ds.Tables("GoodsDespatched")))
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
            ' Without an included schema the XML is read into the existing schema, and the field
            ' is then re-bound.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        ' The stream is rewound after writing; otherwise the reader would start at the end and
        ' find no schema.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' If a table with this name exists but is not the typed class, the cast throws; a missing
        ' table gives Nothing.
        Me.dtGoodsDespatched = CType(MyBase.Tables("GoodsDespatched"), clsDbGoodsDespatched.clsDtGoodsDespatched)
        ' Passing True also lets the typed table re-bind its own members.
        If initTable = True Then
            If Not (Me.dtGoodsDespatched Is Nothing) Then
                Me.dtGoodsDespatched.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "GoodsDespatched"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/GoodsDespatched.xsd"
        ' Constraints are enforced by default; deserialization may overwrite this with the
        ' incoming dataset's value.
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtGoodsDespatched = New clsDbGoodsDespatched.clsDtGoodsDespatched()
        MyBase.Tables.Add(Me.dtGoodsDespatched)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeGoodsDespatched() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals are handled, since a removal can leave the field pointing at a table that
        ' is no longer in Tables.
        If e.Action = System.ComponentModel.CollectionChangeAction.Remove Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' The returned type allows any element from the dataset's namespace; the real schema goes
        ' into xs.
        Dim ds As clsDsGoodsDespatched = New clsDsGoodsDespatched()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When xs already has schemas for this namespace, each one is serialized and compared byte
        ' by byte against this dataset's schema.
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
                    ' Equal lengths are checked first. The inner loop then advances both streams
                    ' until a byte differs or s1 ends. For two 120-byte schemas that differ at
                    ' byte 40, s1 stops at position 40, not 120, so no match is reported.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            ' An identical schema is already present, so the type is returned
                            ' without adding a duplicate.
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
        ' Reached when the namespace is absent or no stored schema matches byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler signature for row-change events that carry the event arguments defined at the top of
    ''' this file.
    ''' </summary>
    Public Delegate Sub GoodsDespatchedRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbGoodsDespatched.clsDtGoodsDespatchedRowChangeEventArgs)

End Class

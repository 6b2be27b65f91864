' Provides a typed DataSet whose schema is a single table named "TradePackage", plus the
' event-args type that carries a typed row and its DataRowAction. Construction, XML reading and
' deserialization each build or restore that table, then call InitVars to point the cached table
' field at whatever "TradePackage" table the Tables collection now holds. A handler on the table
' and relation collections calls InitVars after any removal so the field does not keep a dropped
' table. GetTypedDataSetSchema exports the DataSet's schema into an XmlSchemaSet, adding it only
' when no byte-identical schema with the same target namespace is already there.
Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports System.Runtime.Serialization
Imports System.ComponentModel

Partial Friend NotInheritable Class clsDbTradePackage

    Partial Friend Class clsDtTradePackageRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Both fields are set once by the constructor and exposed only through read-only
        ''' properties, so an instance never changes after creation.
        ''' </summary>
        Private eventRow As clsDrTradePackage
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrTradePackage, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrTradePackage
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class

Friend Class clsDsTradePackage
    Inherits DataSet

    ''' <summary>
    ''' Cached table returned by the TradePackage property. It is Nothing whenever the collection
    ''' has no table of that name, and must be refreshed through InitVars after the Tables
    ''' collection changes.
    ''' </summary>
    Private dtTradePackage As clsDbTradePackage.clsDtTradePackage
    ''' <summary>
    ''' Backing field for the overridden SchemaSerializationMode property.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    <System.Diagnostics.DebuggerStepThrough()>
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket InitClass so the table is added as part of initialization.
        ' The handlers are attached afterwards, and they react only to removals anyway.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' False asks the base constructor not to build the schema itself, because the code below
        ' restores it from the serialized data.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            ' For binary serialization the base has already restored the tables, so
            ' InitVars(False) only rebinds the field and does not call the table's own InitVars.
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' XML serialization stores the schema as a string under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With an included schema, the schema is read into a scratch DataSet, its TradePackage
        ' table is wrapped in the typed table class, and the DataSet-level settings are copied.
        ' The merge with MissingSchemaAction.Add then brings in any other tables or columns before
        ' the field is rebound.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            If (Not (ds.Tables("TradePackage")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbTradePackage.clsDtTradePackage(ds.Tables("TradePackage")))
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
            Me.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema exists, so the rows have tables to land in.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property TradePackage() As clsDbTradePackage.clsDtTradePackage
        Get
            Return Me.dtTradePackage
        End Get
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designer serialization; the collections are still the base ones.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Base-class hook that rebuilds the schema the same way the parameterless constructor does.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Public Overrides Function Clone() As System.Data.DataSet
        ' InitVars rebinds the clone's field to the clone's own table. The custom mode field is
        ' then copied explicitly.
        Dim cln As clsDsTradePackage = CType(MyBase.Clone, clsDsTradePackage)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the table and relation collections out of designer-generated
        ' serialization.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset empties the current tables first; otherwise adding a second table named
            ' "TradePackage" would collide with the existing one.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("TradePackage")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbTradePackage.clsDtTradePackage(ds.Tables("TradePackage")))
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
            ' Without an included schema, the XML is read straight into the schema this instance
            ' already has.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        Dim stream As MemoryStream = New MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream at its end, so the position is rewound before
        ' XmlSchema.Read parses it back.
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' If the table is missing, the field becomes Nothing; a table of that name that is not the
        ' typed class makes CType throw.
        Me.dtTradePackage = CType(MyBase.Tables("TradePackage"), clsDbTradePackage.clsDtTradePackage)
        If (initTable = True) Then
            If (Not (Me.dtTradePackage) Is Nothing) Then
                Me.dtTradePackage.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitClass()
        Me.DataSetName = "TradePackage"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/TradePackage.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtTradePackage = New clsDbTradePackage.clsDtTradePackage()
        MyBase.Tables.Add(Me.dtTradePackage)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Function ShouldSerializeTradePackage() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub SchemaChanged(sender As Object, e As CollectionChangeEventArgs)
        ' Additions are ignored, so only removals trigger a rebind.
        If (e.Action = CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsTradePackage = New clsDsTradePackage()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream()
            Dim s2 As MemoryStream = New MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' Truncating s2 each pass stops bytes from a longer earlier schema from
                    ' counting toward the next comparison.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Equal lengths are checked first, then bytes are compared one by one until a
                    ' mismatch or the end of s1. For two 500-byte schemas that match throughout,
                    ' s1 ends at position 500, which equals its length, so the type is returned
                    ' without adding. If the first mismatch is at byte 10, ReadByte leaves the
                    ' position at 11 and the search continues.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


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
        ' Reached when the namespace is absent or no stored schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler signature for TradePackage row-change events, built on the event-args class declared
    ''' above.
    ''' </summary>
    Public Delegate Sub TradePackageRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbTradePackage.clsDtTradePackageRowChangeEventArgs)

End Class

' Wraps the dry goods table in a typed DataSet that holds one table named "DryGoods". The default
' constructor builds that table through InitClass. The deserialization constructor and
' ReadXmlSerializable rebuild it from an incoming schema. The cached dtDryGoods field is the
' shared state: deserialization, Clone, XML reading and table removal (through SchemaChanged) all
' call InitVars, so the DryGoods property returns whatever table currently holds that name.
' GetTypedDataSetSchema supplies the XML schema for this type and adds it to a schema set only
' when no byte-identical copy is already there.
Imports System.Xml
Imports System.Xml.Schema
Imports System.IO
Imports System.Runtime.Serialization
Imports System.ComponentModel
Friend Class clsDsDryGoods
    Inherits DataSet

    ''' <summary>
    ''' Points at the table named "DryGoods" in Tables. It is Nothing when no such table is present.
    ''' </summary>
    Private dtDryGoods As clsDbDryGoods.clsDtDryGoods
    ''' <summary>
    ''' Kept in its own field, which is why Clone copies it explicitly.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema


    ''' <summary>
    ''' BeginInit/EndInit bracket InitClass. The schema-change handlers are attached only after the
    ''' table has been added.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Sub New()
        MyBase.New()
        BeginInit()
        InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub


    ''' <summary>
    ''' Passing False to the base constructor leaves schema construction to the code below.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, False)
        ' In the binary format the base has already restored the tables. InitVars(False) only
        ' rebinds the field and does not call the table's InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf SchemaChanged
            AddHandler Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The "XmlSchema" entry holds the schema as a string, which is read through a StringReader
        ' below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With IncludeSchema, the schema is read into a plain DataSet. Its DryGoods table is then
        ' wrapped in the typed table, the dataset-level settings are copied, and any other tables
        ' or relations are brought in by Merge with MissingSchemaAction.Add.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            ' If the schema has no DryGoods table, no typed table is added and dtDryGoods ends up
            ' Nothing after InitVars.
            If Not (ds.Tables("DryGoods") Is Nothing) Then
                Tables.Add(New clsDbDryGoods.clsDtDryGoods(ds.Tables("DryGoods")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            InitVars()
        Else
            ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, so the rows land in the typed
        ' table.
        GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub


    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> Public ReadOnly Property DryGoods() As clsDbDryGoods.clsDtDryGoods
        Get
            ' Can return Nothing after the table has been removed or when a read schema lacked it.
            Return Me.dtDryGoods
        End Get
    End Property


    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property


    ''' <summary>
    ''' Shadows the base property only to hide it from designer serialization. It returns the same
    ''' base collection.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property


    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the schema exactly as the default constructor does, within BeginInit/EndInit.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub


    ''' <summary>
    ''' MyBase.Clone produces a new instance whose dtDryGoods field is not yet set. InitVars binds
    ''' it to the cloned table, and the serialization mode has to be copied by hand because it lives
    ''' in a private field.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Overrides Function Clone() As DataSet
        Dim cln As clsDsDryGoods = CType(MyBase.Clone, clsDsDryGoods)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function


    ''' <summary>
    ''' Returning False keeps designers from serializing the tables, since InitClass recreates them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function


    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Mirrors the deserialization constructor. Reset clears the existing DryGoods table first,
    ''' because adding a second table with the same name would fail.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If Not (ds.Tables("DryGoods") Is Nothing) Then
                Tables.Add(New clsDbDryGoods.clsDtDryGoods(ds.Tables("DryGoods")))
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
            ' Without an embedded schema, the XML is read straight into the existing typed table,
            ' then the field is rebound.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub


    ''' <summary>
    ''' Writes this dataset's schema to memory and reads it back as an XmlSchema. Setting Position
    ''' back to 0 is required, or the reader would start at the end of the stream.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As MemoryStream = New MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function


    ''' <summary>
    ''' Rebinds the field and also reinitialises the table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub


    ''' <summary>
    ''' The table's own InitVars runs only when initTable is True and the table exists.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType passes Nothing through. A table named "DryGoods" that is not a clsDtDryGoods would
        ' make this cast throw.
        Me.dtDryGoods = CType(MyBase.Tables("DryGoods"), clsDbDryGoods.clsDtDryGoods)
        If (initTable = True) Then
            If Not (Me.dtDryGoods Is Nothing) Then
                Me.dtDryGoods.InitVars()
            End If
        End If
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitClass()
        ' This name must match the "DryGoods" string used by the lookups in this class.
        Me.DataSetName = "DryGoods"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DryGoods.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        ' The only place the typed table is created for a new dataset. Other paths rebind to an
        ' existing table through InitVars.
        Me.dtDryGoods = New clsDbDryGoods.clsDtDryGoods()
        Tables.Add(Me.dtDryGoods)
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> Private Function ShouldSerializeDryGoods() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Only removals trigger a rebind, which sets dtDryGoods to Nothing once the table is gone.
    ''' Additions are not handled here.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub SchemaChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub


    ''' <summary>
    ''' Returns a complex type whose sequence holds an xs:any element for this dataset's namespace.
    ''' The full dataset schema goes into xs at most once.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsDryGoods = New clsDsDryGoods()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' When xs already has schemas for the namespace, each one is compared byte-for-byte
        ' against this dataset's schema.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream()
            Dim s2 As MemoryStream = New MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' Empties s2 so each candidate schema is written into a fresh stream.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first byte that differs or at the end of s1. With equal
                        ' lengths, reaching the end means every byte matched. For example, two
                        ' 3-byte streams that agree leave Position at 3, which equals Length.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                End While
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no identical schema was found, so this schema is
        ' added.
        xs.Add(dsSchema)
        Return type
    End Function


    ''' <summary>
    ''' Same signature as clsDtDryGoods.DryGoodsRowChangeEventHandler, declared at dataset level.
    ''' </summary>
    Public Delegate Sub DryGoodsRowChangeEventHandler( _
                ByVal sender As Object, _
                ByVal e As clsDbDryGoods.clsDtDryGoodsRowChangeEventArgs)


End Class

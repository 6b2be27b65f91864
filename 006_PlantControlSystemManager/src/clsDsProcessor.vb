' Implements a typed DataSet with one "Processor" table, a typed row exposing two contact strings
' and an active flag, and the event arguments for row changes. The dataset builds its table in
' InitClass when constructed, and rebuilds its table and data when deserialized from binary or
' XML. InitVars keeps the cached dtProcessor field pointing at whatever table is currently named
' "Processor". That field is refreshed after cloning, after reading, and whenever a table or
' relation is removed. GetTypedDataSetSchema adds the dataset's schema to a schema set unless a
' byte-identical schema for the same namespace is already there.
Imports System.Xml
Imports System.Xml.Schema
Imports System.Runtime.Serialization
Imports System.IO
Imports System.ComponentModel
Partial Friend NotInheritable Class clsDbProcessor
    Partial Friend Class clsDrProcessor
        Inherits DataRow

        ''' <summary>
        ''' Typed table whose column objects the row properties use as indexes, so values are looked
        ''' up by column object rather than by name.
        ''' </summary>
        Private m_dtProcessor As clsDtProcessor
        Public Property fldProcessorContact1() As String
            Get
                ' CType on a DBNull value throws InvalidCastException, so a contact that is null
                ' in the table must be tested before it is read here.
                Return CType(Me(Me.m_dtProcessor.fldProcessorContact1Column), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtProcessor.fldProcessorContact1Column) = value
            End Set
        End Property

        Public Property fldProcessorContact2() As String
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorContact2Column), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtProcessor.fldProcessorContact2Column) = value
            End Set
        End Property

        Public Property fldProcessorActive() As Boolean
            Get
                ' Reading a null flag throws for the same reason as the contact getters.
                Return CType(Me(Me.m_dtProcessor.fldProcessorActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtProcessor.fldProcessorActiveColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the affected row and its DataRowAction to handlers with the
    ''' ProcessorRowChangeEventHandler signature declared at the end of clsDsProcessor.
    ''' </summary>
    Friend Class clsDtProcessorRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrProcessor
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrProcessor, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrProcessor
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

Friend Class clsDsProcessor
    Inherits DataSet

    Private dtProcessor As clsDbProcessor.clsDtProcessor
    ''' <summary>
    ''' Starts as IncludeSchema. InitClass sets it again, and Clone copies it to the new instance.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    <DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit wrap InitClass so the table is added as part of initialization.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        ' The handlers are attached only after InitClass has added the table. SchemaChanged acts
        ' only on removals in any case.
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False makes the base constructor skip building the schema; this constructor
        ' restores the schema itself below.
        MyBase.New(info, context, False)
        ' In binary form the base constructor has already restored the tables. InitVars(False)
        ' only re-caches the field and does not call the table's InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema arrives as an XML string stored under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            ' The table is wrapped in the typed class so the Processor property can return it. The
            ' Merge with MissingSchemaAction.Add then brings in any remaining tables and columns
            ' from the scratch set.
            If (Not (ds.Tables("Processor")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbProcessor.clsDtProcessor(ds.Tables("Processor")))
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
            ' With schema excluded, the schema string is read straight into this instance, and no
            ' typed wrapper is applied.
            Me.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, so it has columns to fill.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Processor() As clsDbProcessor.clsDtProcessor
        Get
            Return Me.dtProcessor
        End Get
    End Property

    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property
    ''' <summary>
    ''' Shadows the base collection only to hide it from designer serialization; it returns the same
    ''' collection.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub


    <DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' MyBase.Clone produces a clsDsProcessor with the copied schema. InitVars re-points the
        ' clone's cached field at the table in the clone's own collection.
        Dim cln As clsDsProcessor = CType(MyBase.Clone, clsDsProcessor)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function


    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returns False so tables and relations are not serialized separately from the dataset.
        Return False
    End Function


    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the current tables before the typed table is rebuilt from the incoming
            ' XML.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Processor")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbProcessor.clsDtProcessor(ds.Tables("Processor")))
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
            ' Without an embedded schema, the data is read against the existing schema and the
            ' field is then re-cached.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As MemoryStream = New MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The stream is rewound because the write left its position at the end, where
        ' XmlSchema.Read would find nothing.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub


    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' If no table named "Processor" exists, the field becomes Nothing. If that table is a
        ' plain DataTable, the cast throws.
        Me.dtProcessor = CType(MyBase.Tables("Processor"), clsDbProcessor.clsDtProcessor)
        If (initTable = True) Then
            If (Not (Me.dtProcessor) Is Nothing) Then
                Me.dtProcessor.InitVars()
            End If
        End If
    End Sub


    <DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "Processor"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Processor.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtProcessor = New clsDbProcessor.clsDtProcessor()
        MyBase.Tables.Add(Me.dtProcessor)
    End Sub


    <DebuggerStepThrough()> _
    Private Function ShouldSerializeProcessor() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
        ' Only removals re-cache the field. If the Processor table is removed, the field becomes
        ' Nothing.
        If (e.Action = CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        ' A fresh instance supplies the schema and namespace without touching any caller's data.
        Dim ds As clsDsProcessor = New clsDsProcessor()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        ' The returned type's content is any element in the dataset's namespace.
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' Skipping the add when an identical schema is present avoids registering the same
        ' namespace's schema twice.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream()
            Dim s2 As MemoryStream = New MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' SetLength(0) empties s2 so it can be reused for each candidate schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first, and bytes are compared only when they match.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' The loop advances while bytes are equal. For two 10-byte schemas that
                        ' fully match, s1.Position reaches 10, equals Length, and type is
                        ' returned. A mismatch at the fifth byte leaves Position at 5, so the next
                        ' candidate is tried.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' The Finally block closes both streams on the early Return as well as at the
                ' normal end.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If Not (s2) Is Nothing Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached only when no byte-identical schema was found; type is returned either way.
        xs.Add(dsSchema)
        Return type
    End Function
    ''' <summary>
    ''' Handler signature for Processor row change events, taking the row-change arguments defined
    ''' in clsDbProcessor.
    ''' </summary>
    Public Delegate Sub ProcessorRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbProcessor.clsDtProcessorRowChangeEventArgs)

End Class

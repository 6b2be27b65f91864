Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Schema
Imports System.IO

''' <summary>
''' Typed DataSet for one "PosPaymentsTransaction" table, referenced directly through
''' dtPosPaymentsTransaction. Every construction and load path ends by calling InitVars to re-find
''' that table by name, and SchemaChanged repeats the call after any removal so the typed property
''' never points at a table that is gone.
''' </summary>
Friend Class clsDsPosPaymentsTransaction
    Inherits DataSet

    ''' <summary>
    ''' Typed table cache, looked up by the name "PosPaymentsTransaction". It holds Nothing whenever
    ''' no table with that name exists.
    ''' </summary>
    Private dtPosPaymentsTransaction As clsDbPosPaymentsTransaction.clsDtPosPaymentsTransaction
    ''' <summary>
    ''' Private backing value for SchemaSerializationMode, initially IncludeSchema.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' Default constructor: InitClass sets up the schema inside BeginInit/EndInit, and the handlers
    ''' are wired before EndInit so that later removals trigger InitVars.
    ''' </summary>
    <DebuggerStepThrough()> Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Deserializing constructor. With False passed, the base leaves schema construction to this
    ''' code, which then chooses between the binary branch and the two XML branches.
    ''' </summary>
    <DebuggerStepThrough()> Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, False)
        ' Binary data already carries the tables, so InitVars(False) only re-fetches the field and
        ' leaves the table's own InitVars uncalled.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The XML schema is read as a string from the entry "XmlSchema".
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(System.String)))
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New DataSet()
            ' Parsing into a throwaway DataSet lets the "PosPaymentsTransaction" table be wrapped
            ' as the typed class. A schema without that table adds nothing typed here.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("PosPaymentsTransaction")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosPaymentsTransaction.clsDtPosPaymentsTransaction(ds.Tables("PosPaymentsTransaction")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' The merge, with MissingSchemaAction.Add, copies in whatever else the parsed schema
            ' defines, after the DataSet properties have been taken over.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Schema excluded: it is read into this instance as it stands.
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Fills in the rows once the schema exists; reversing the order would leave nothing for
        ' the rows to attach to.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the field as cached by InitVars, which can be Nothing.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property PosPaymentsTransaction() As clsDbPosPaymentsTransaction.clsDtPosPaymentsTransaction
        Get
            Return Me.dtPosPaymentsTransaction
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base property with one stored in _schemaSerializationMode, shown in the
    ''' designer.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)> _
        Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal Value As SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the base Tables collection under a Hidden serialization attribute.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
      Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Re-runs InitClass between BeginInit and EndInit, restoring the one-table default schema.
    ''' </summary>
    <DebuggerStepThrough()> Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Rebinds the clone's field with InitVars so it refers to the clone's own table rather than
    ''' staying unset. The mode is copied separately, since it is held in a private field.
    ''' </summary>
    <DebuggerStepThrough()> Public Overrides Function Clone() As DataSet
        Dim cln As clsDsPosPaymentsTransaction = CType(MyBase.Clone, clsDsPosPaymentsTransaction)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' False, so the Tables collection is not written by designer serialization; Relations is
    ''' handled the same way below.
    ''' </summary>
    <DebuggerStepThrough()> Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' With an embedded schema, Reset wipes current content. A scratch DataSet reads the XML, its
    ''' matching table is added as the typed class, properties are copied, and the rest is merged.
    ''' Without a schema, ReadXml loads straight into this instance.
    ''' </summary>
    <DebuggerStepThrough()> Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("PosPaymentsTransaction")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosPaymentsTransaction.clsDtPosPaymentsTransaction(ds.Tables("PosPaymentsTransaction")))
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
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Produces the schema as an XmlSchema object by writing it to memory, rewinding to the start,
    ''' and reading it back.
    ''' </summary>
    <DebuggerStepThrough()> Protected Overrides Function GetSchemaSerializable() As XmlSchema
        Dim stream As New MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Same as InitVars(True).
    ''' </summary>
    <DebuggerStepThrough()> Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    ''' <summary>
    ''' For example, after the table has been removed, the lookup returns Nothing, the field becomes
    ''' Nothing and the nested InitVars is skipped. When the table exists and initTable is True, its
    ''' own InitVars runs too.
    ''' </summary>
    <DebuggerStepThrough()> Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtPosPaymentsTransaction = CType(MyBase.Tables("PosPaymentsTransaction"), clsDbPosPaymentsTransaction.clsDtPosPaymentsTransaction)
        If (initTable = True) Then
            If (Not (Me.dtPosPaymentsTransaction) Is Nothing) Then
                Me.dtPosPaymentsTransaction.InitVars()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the starting schema: DataSet name, empty prefix, namespace, constraints on,
    ''' IncludeSchema mode, and a new typed table added to Tables.
    ''' </summary>
    <DebuggerStepThrough()> Private Sub InitClass()
        Me.DataSetName = "PosPaymentsTransaction"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PosPaymentsTransaction.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtPosPaymentsTransaction = New clsDbPosPaymentsTransaction.clsDtPosPaymentsTransaction()
        MyBase.Tables.Add(Me.dtPosPaymentsTransaction)
    End Sub

    ''' <summary>
    ''' Always False, keeping the PosPaymentsTransaction property out of designer serialization.
    ''' </summary>
    <DebuggerStepThrough()> Private Function ShouldSerializePosPaymentsTransaction() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Handles changes to either collection, but only a Remove causes InitVars to run. Removing the
    ''' table therefore clears the field, while adds leave it untouched.
    ''' </summary>
    <DebuggerStepThrough()> Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub
End Class

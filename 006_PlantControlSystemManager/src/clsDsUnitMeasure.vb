' Defines a typed ADO.NET DataSet that holds one table of units of measure, where each row has a
' required text value and a required Boolean flag. The outer container class nests the typed
' table, its typed row and an event-args class. The table builds its two columns, makes NewRow
' produce typed rows through NewRowFromBuilder, and re-raises the base row events as typed events.
' The dataset owns one instance of that table and finds it again by the name "UnitMeasure" through
' InitVars after cloning, deserialization, XML reading or a table removal. It also produces the
' XML schema used when the dataset is serialized or added to a schema set.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbUnitMeasure

    Partial Friend Class clsDtUnitMeasure
        Inherits Global.System.Data.TypedTableBase(Of clsDbUnitMeasure.clsDrUnitMeasure)

        ''' <summary>
        ''' Cached column objects that the typed row properties read through; they must be re-bound
        ''' by InitVars whenever the table's columns are recreated, as happens on Clone.
        ''' </summary>
        Private m_dcfldUnitMeasure As Global.System.Data.DataColumn
        Private m_dcfldUnitMeasureActive As Global.System.Data.DataColumn

        ''' <summary>
        ''' Indexes into Rows and casts to the typed row, so an out-of-range index fails exactly as
        ''' Rows(index) does.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDbUnitMeasure.clsDrUnitMeasure
            Get
                Return CType(Me.Rows(index), clsDbUnitMeasure.clsDrUnitMeasure)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base row events; the On* overrides below raise them after the
        ''' base handlers have run.
        ''' </summary>
        Public Event UnitMeasureRowChanging As UnitMeasureRowChangeEventHandler

        Public Event UnitMeasureRowChanged As UnitMeasureRowChangeEventHandler

        Public Event UnitMeasureRowDeleting As UnitMeasureRowChangeEventHandler

        Public Event UnitMeasureRowDeleted As UnitMeasureRowChangeEventHandler

        ''' <summary>
        ''' Adds a row that the caller has already built, normally one obtained from
        ''' NewUnitMeasureRow so that it belongs to this table.
        ''' </summary>
        Public Overloads Sub AddUnitMeasureRow(ByVal row As clsDbUnitMeasure.clsDrUnitMeasure)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and attaches a row in one call and returns it so the caller can keep a
        ''' typed reference.
        ''' </summary>
        Public Overloads Function AddUnitMeasureRow(ByVal fldUnitMeasure As String, ByVal fldUnitMeasureActive As Boolean) As clsDbUnitMeasure.clsDrUnitMeasure
            Dim rowclsDrUnitMeasure As clsDbUnitMeasure.clsDrUnitMeasure = CType(Me.NewRow, clsDbUnitMeasure.clsDrUnitMeasure)
            ' Array order must match column order as InitClass adds them: the text column first
            ' and the Boolean second. Swapping them would put a string into the Boolean column.
            Dim columnValuesArray() As Object = New Object() {fldUnitMeasure, fldUnitMeasureActive}
            rowclsDrUnitMeasure.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrUnitMeasure)
            Return rowclsDrUnitMeasure
        End Function

        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' The base Clone builds the new instance through CreateInstance, so the cast to the
            ' typed table holds.
            Dim cln As clsDbUnitMeasure.clsDtUnitMeasure = CType(MyBase.Clone, clsDbUnitMeasure.clsDtUnitMeasure)
            ' The clone has its own column objects, so the cached column fields are re-bound to
            ' them; otherwise they would stay Nothing.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Called by the DataTable infrastructure, for example by Clone, whenever it needs an empty
        ''' instance of this exact type.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDbUnitMeasure.clsDtUnitMeasure()
        End Function

        ''' <summary>
        ''' Re-reads the cached columns by name from an existing column collection, without creating
        ''' any columns.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldUnitMeasure = MyBase.Columns(FieldNamefldUnitMeasure)
            m_dcfldUnitMeasureActive = MyBase.Columns(FieldNamefldUnitMeasureActive)
        End Sub

        ''' <summary>
        ''' Creates the schema from scratch: two element-mapped columns, both with AllowDBNull
        ''' False, so a row holding DBNull in either column is rejected.
        ''' </summary>
        Private Sub InitClass()
            m_dcfldUnitMeasure = New Global.System.Data.DataColumn(FieldNamefldUnitMeasure, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            m_dcfldUnitMeasure.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldUnitMeasure)
            m_dcfldUnitMeasureActive = New Global.System.Data.DataColumn(FieldNamefldUnitMeasureActive, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            m_dcfldUnitMeasureActive.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldUnitMeasureActive)
        End Sub

        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder makes NewRow return the typed row class.
        ''' </summary>
        Public Function NewUnitMeasureRow() As clsDbUnitMeasure.clsDrUnitMeasure
            Return CType(Me.NewRow, clsDbUnitMeasure.clsDrUnitMeasure)
        End Function

        ''' <summary>
        ''' This override makes every row created by this table, including rows made through NewRow
        ''' and during loading, an instance of the typed row.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDbUnitMeasure.clsDrUnitMeasure(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDbUnitMeasure.clsDrUnitMeasure)
        End Function

        ''' <summary>
        ''' Each of the four overrides follows the same pattern: the base handler runs first so the
        ''' untyped events still fire, then the typed event is raised with the row cast to the typed
        ''' class.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' UnitMeasureRowChangedEvent is the hidden backing field that VB creates for the
            ' event; the check skips building the event args when nobody has subscribed.
            If (Not (Me.UnitMeasureRowChangedEvent) Is Nothing) Then
                RaiseEvent UnitMeasureRowChanged(Me, New clsDbUnitMeasure.clsDtUnitMeasureRowChangeEventArgs(CType(e.Row, clsDbUnitMeasure.clsDrUnitMeasure), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.UnitMeasureRowChangingEvent) Is Nothing) Then
                RaiseEvent UnitMeasureRowChanging(Me, New clsDbUnitMeasure.clsDtUnitMeasureRowChangeEventArgs(CType(e.Row, clsDbUnitMeasure.clsDrUnitMeasure), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.UnitMeasureRowDeletedEvent) Is Nothing) Then
                RaiseEvent UnitMeasureRowDeleted(Me, New clsDbUnitMeasure.clsDtUnitMeasureRowChangeEventArgs(CType(e.Row, clsDbUnitMeasure.clsDrUnitMeasure), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.UnitMeasureRowDeletingEvent) Is Nothing) Then
                RaiseEvent UnitMeasureRowDeleting(Me, New clsDbUnitMeasure.clsDtUnitMeasureRowChangeEventArgs(CType(e.Row, clsDbUnitMeasure.clsDrUnitMeasure), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row from the collection outright rather than marking it deleted, so no
        ''' deleted-state row remains to be sent as a delete.
        ''' </summary>
        Public Sub RemoveUnitMeasureRow(ByVal row As clsDbUnitMeasure.clsDrUnitMeasure)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub UnitMeasureRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbUnitMeasure.clsDtUnitMeasureRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' A typed row whose properties read and write its two columns through the column objects
    ''' cached on the owning table.
    ''' </summary>
    Friend Class clsDrUnitMeasure
        Inherits Global.System.Data.DataRow

        Private m_dtUnitMeasure As clsDbUnitMeasure.clsDtUnitMeasure

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already attached the row to its table, so Me.Table is available here
            ' and is cached as the typed table.
            Me.m_dtUnitMeasure = CType(Me.Table, clsDbUnitMeasure.clsDtUnitMeasure)
        End Sub

        ''' <summary>
        ''' The getter casts the stored value directly, so it relies on the column never holding
        ''' DBNull, which the column's AllowDBNull setting enforces once the row is in the table.
        ''' </summary>
        Public Property fldUnitMeasure() As String
            Get
                Return CType(Me(Me.m_dtUnitMeasure.fldUnitMeasureColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtUnitMeasure.fldUnitMeasureColumn) = value
            End Set
        End Property

        Public Property fldUnitMeasureActive() As Boolean
            Get
                Return CType(Me(Me.m_dtUnitMeasure.fldUnitMeasureActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtUnitMeasure.fldUnitMeasureActiveColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction passed to the typed row events; both are fixed
    ''' at construction.
    ''' </summary>
    Friend Class clsDtUnitMeasureRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDbUnitMeasure.clsDrUnitMeasure

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDbUnitMeasure.clsDrUnitMeasure, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDbUnitMeasure.clsDrUnitMeasure
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class

''' <summary>
''' The dataset exposes the typed table through UnitMeasure and keeps that reference valid across
''' clone, deserialization and schema changes.
''' </summary>
Friend Class clsDsUnitMeasure
    Inherits Global.System.Data.DataSet

    Private dtUnitMeasure As clsDbUnitMeasure.clsDtUnitMeasure

    ''' <summary>
    ''' This field backs the overridden SchemaSerializationMode property and starts at
    ''' IncludeSchema, so serialized forms carry the schema unless a caller changes it.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket InitClass so that the property settings and the table
        ' addition are applied as one initialization.
        Me.BeginInit()
        Me.InitClass()
        ' The handlers are attached only after InitClass, so adding the initial table does not
        ' trigger SchemaChanged.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        ' For binary serialization the base constructor has already rebuilt the tables, so only
        ' the dataset's table reference is looked up, without re-binding the table's columns.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' Other serialized forms store the schema as an XML string under the key "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With IncludeSchema, the schema is read into a plain DataSet first so that its
        ' "UnitMeasure" table can be wrapped in the typed class before it is merged in.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("UnitMeasure")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbUnitMeasure.clsDtUnitMeasure(ds.Tables("UnitMeasure")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add brings over any other tables or columns in the
            ' schema that the typed table does not already define.
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Data rows are loaded only after the schema is in place, because they are read into the
        ' tables that exist at that point.
        Me.GetSerializationData(info, context)
        ' Handlers are attached last so that building the schema during deserialization does not
        ' call InitVars in the middle.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property UnitMeasure() As clsDbUnitMeasure.clsDtUnitMeasure
        Get
            Return Me.dtUnitMeasure
        End Get
    End Property

    <Global.System.ComponentModel.BrowsableAttribute(True), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Called by the base class when it needs to rebuild the typed structure; it repeats what the
    ''' public constructor does, except for attaching the handlers.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The base Clone copies the schema into a new instance of this class, then InitVars points
        ' the clone's field and columns at its own table.
        Dim cln As clsDsUnitMeasure = CType(MyBase.Clone, clsDsUnitMeasure)
        cln.InitVars()
        ' The mode is copied explicitly because it lives in this class's private field.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False stops designers from writing the Tables collection out as code; the same
        ' holds for Relations below.
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the current tables and data before the incoming document replaces them.
            Me.Reset()
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ' Schema and data are read into a plain DataSet and then moved across, the same way as
            ' in the deserialization constructor.
            ds.ReadXml(reader)
            If (Not (ds.Tables("UnitMeasure")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbUnitMeasure.clsDtUnitMeasure(ds.Tables("UnitMeasure")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an embedded schema, the XML is read straight into this instance, and
            ' InitVars then re-finds the table.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' Writes this dataset's schema into memory, rewinds the stream and parses it back as an
        ' XmlSchema object. Without resetting Position to 0, the reader would start at the end of
        ' the stream and find nothing.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtUnitMeasure = CType(MyBase.Tables("UnitMeasure"), clsDbUnitMeasure.clsDtUnitMeasure)
        ' Passing False skips re-binding the table's cached columns, which the
        ' binary-deserialization path relies on.
        If (initTable = True) Then
            If (Not (Me.dtUnitMeasure) Is Nothing) Then
                Me.dtUnitMeasure.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "UnitMeasure"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/UnitMeasure.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        ' Creates the one typed table this dataset owns and registers it in the base Tables
        ' collection, which is where InitVars later looks for it by name.
        Me.dtUnitMeasure = New clsDbUnitMeasure.clsDtUnitMeasure()
        MyBase.Tables.Add(Me.dtUnitMeasure)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeUnitMeasure() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter: after a table is removed, InitVars runs again so the field no
        ' longer points at the detached table and becomes Nothing if no table named "UnitMeasure"
        ' remains.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsUnitMeasure = New clsDsUnitMeasure()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Only schemas that share the dataset schema's target namespace are checked, by writing
        ' each one to bytes and comparing those bytes with the dataset schema.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    ' The second stream is reused for each candidate schema, so it is truncated
                    ' before each write.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Reads both streams in step and stops at the first pair of bytes that
                        ' differ or when s1 runs out. For example, two 500-byte schemas that match
                        ' throughout leave s1.Position at 500.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 is taken to mean the schemas match, so the method
                        ' returns without adding a duplicate.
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
        ' When no matching schema was found, the dataset's schema is added before the shared
        ' complex type is returned.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub UnitMeasureRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbUnitMeasure.clsDtUnitMeasureRowChangeEventArgs)

End Class

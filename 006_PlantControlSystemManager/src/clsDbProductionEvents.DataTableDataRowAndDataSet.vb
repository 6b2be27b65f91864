' Defines a typed ADO.NET model for production event records: a helper that builds a SQL Bit
' parameter for the acknowledged flag, a typed table with five non-null columns (Int64 ID,
' DateTime date, Int16 operator code, String note, Boolean acknowledged), a typed row exposing
' those columns as properties, an event-args class, and a DataSet holding one table named
' "ProductionEvents". The table creates its columns in InitClass, and every row it makes keeps a
' reference back to the table so it can reach the cached column objects. Row change notifications
' from the base DataTable are passed on as typed events. The DataSet and table cache references to
' their table and columns, and they re-run InitVars after cloning, deserialization or table
' removal so those references match the live schema.
Partial Friend NotInheritable Class clsDbProductionEvents

    ''' <summary>
    ''' Builds a named input parameter typed as Bit; SqlClient sends True as 1 and False as 0.
    ''' </summary>
    Friend Shared Function ParamfldProductionEventAcknowledged(ByVal blnfldProductionEventAcknowledged As Boolean) As SqlClient.SqlParameter
        Dim prmfldProductionEventAcknowledged As New SqlClient.SqlParameter
        prmfldProductionEventAcknowledged.ParameterName = "@fldProductionEventAcknowledged"
        prmfldProductionEventAcknowledged.SqlDbType = SqlDbType.Bit
        prmfldProductionEventAcknowledged.Value = blnfldProductionEventAcknowledged
        Return prmfldProductionEventAcknowledged
    End Function

    ''' <summary>
    ''' Strongly typed table whose cached column fields must be set, by InitClass for a new table or
    ''' by InitVars for one rebuilt from schema, before any typed row property is used.
    ''' </summary>
    Friend Class clsDtProductionEvents
        Inherits TypedTableBase(Of clsDrProductionEvents)

        ''' <summary>
        ''' Cached column references returned by the public column properties; they stay Nothing
        ''' until InitClass or InitVars assigns them.
        ''' </summary>
        Private m_dcfldProductionEventID As DataColumn
        Private m_dcfldProductionEventDate As DataColumn
        Private m_dcfldOperatorCode As DataColumn
        Private m_dcfldProductionEventNote As DataColumn
        Private m_dcfldProductionEventAcknowledged As DataColumn


        Public Sub New()
            MyBase.New()
            Me.TableName = "ProductionEvents"
            ' BeginInit and EndInit bracket column creation, so the table treats it as a single
            ' initialization.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings, not columns or rows. The DataSet then adds this table
        ''' and merges the schema in, and after that InitVars binds the columns. CaseSensitive,
        ''' Locale and Namespace are copied only when they differ from the source's DataSet;
        ''' otherwise this table takes them from whichever DataSet it joins. The source table must
        ''' belong to a DataSet, or the comparisons fail.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name, not by object identity.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized state, so InitVars only
        ''' re-finds them by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldProductionEventIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProductionEventID
            End Get
        End Property

        Public ReadOnly Property fldProductionEventDateColumn() As DataColumn
            Get
                Return Me.m_dcfldProductionEventDate
            End Get
        End Property

        Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldOperatorCode
            End Get
        End Property

        Public ReadOnly Property fldProductionEventNoteColumn() As DataColumn
            Get
                Return Me.m_dcfldProductionEventNote
            End Get
        End Property

        Public ReadOnly Property fldProductionEventAcknowledgedColumn() As DataColumn
            Get
                Return Me.m_dcfldProductionEventAcknowledged
            End Get
        End Property

        ''' <summary>
        ''' Counts everything in Rows, including rows marked Deleted that have not yet been
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrProductionEvents
            Get
                ' An index outside the Rows range throws from the collection; the cast succeeds
                ' because NewRowFromBuilder creates only the typed row class.
                Return CType(Me.Rows(index), clsDrProductionEvents)
            End Get
        End Property

        ''' <summary>
        ''' The typed events below are raised from the OnRow overrides, after the base DataTable
        ''' events, with the row already cast.
        ''' </summary>
        Public Event ProductionEventsRowChanging As ProductionEventsRowChangeEventHandler

        Public Event ProductionEventsRowChanged As ProductionEventsRowChangeEventHandler

        Public Event ProductionEventsRowDeleting As ProductionEventsRowChangeEventHandler

        Public Event ProductionEventsRowDeleted As ProductionEventsRowChangeEventHandler

        ''' <summary>
        ''' The row should come from NewProductionEventsRow on this table; Rows.Add throws if the
        ''' row already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddProductionEventsRow(ByVal row As clsDrProductionEvents)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddProductionEventsRow(ByVal fldProductionEventID As Long, ByVal fldProductionEventDate As Date, ByVal fldOperatorCode As Short, ByVal fldProductionEventNote As String, ByVal fldProductionEventAcknowledged As Boolean) As clsDrProductionEvents
            Dim rowclsDrProductionEvents As clsDrProductionEvents = CType(Me.NewRow, clsDrProductionEvents)
            ' The values are assigned by position, so this array order must match the order of the
            ' Columns.Add calls in InitClass. For example, (42, Now, 7, "Stop", False) places 42
            ' in the ID column and 7 in the operator code column.
            Dim columnValuesArray() As Object = New Object() {fldProductionEventID, fldProductionEventDate, fldOperatorCode, fldProductionEventNote, fldProductionEventAcknowledged}
            rowclsDrProductionEvents.ItemArray = columnValuesArray
            ' The row is attached here and then returned to the caller. Every column is marked
            ' AllowDBNull = False, so a row whose note ends up null cannot be added.
            Me.Rows.Add(rowclsDrProductionEvents)
            Return rowclsDrProductionEvents
        End Function

        Public Overrides Function Clone() As DataTable
            ' The base Clone copies the schema into a new instance obtained from CreateInstance.
            Dim cln As clsDtProductionEvents = CType(MyBase.Clone, clsDtProductionEvents)
            ' Points the cached column fields at the clone's own columns, so typed access on the
            ' clone never reaches this table's columns.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Makes base operations that create a new table, such as Clone, produce this typed class
        ''' instead of a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtProductionEvents()
        End Function

        ''' <summary>
        ''' Looks each column up by its field-name constant. The string indexer returns Nothing for
        ''' a name that is not present, so any column the schema lacks leaves its field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldProductionEventID = MyBase.Columns(FieldNamefldProductionEventID)
            Me.m_dcfldProductionEventDate = MyBase.Columns(FieldNamefldProductionEventDate)
            Me.m_dcfldOperatorCode = MyBase.Columns(FieldNamefldOperatorCode)
            Me.m_dcfldProductionEventNote = MyBase.Columns(FieldNamefldProductionEventNote)
            Me.m_dcfldProductionEventAcknowledged = MyBase.Columns(FieldNamefldProductionEventAcknowledged)
        End Sub

        ''' <summary>
        ''' The order of these Add calls sets each column's ordinal, which the ItemArray assignment
        ''' in AddProductionEventsRow depends on. MappingType.Element makes each column serialize as
        ''' a child XML element, and every column rejects DBNull.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldProductionEventID = New DataColumn(FieldNamefldProductionEventID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductionEventID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldProductionEventID)

            Me.m_dcfldProductionEventDate = New DataColumn(FieldNamefldProductionEventDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductionEventDate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldProductionEventDate)

            Me.m_dcfldOperatorCode = New DataColumn(FieldNamefldOperatorCode, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldOperatorCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldOperatorCode)

            Me.m_dcfldProductionEventNote = New DataColumn(FieldNamefldProductionEventNote, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductionEventNote.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldProductionEventNote)

            Me.m_dcfldProductionEventAcknowledged = New DataColumn(FieldNamefldProductionEventAcknowledged, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductionEventAcknowledged.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldProductionEventAcknowledged)
        End Sub

        ''' <summary>
        ''' Returns a detached typed row with its columns at their defaults; it joins Rows only once
        ''' it is added.
        ''' </summary>
        Public Function NewProductionEventsRow() As clsDrProductionEvents
            Return CType(Me.NewRow, clsDrProductionEvents)
        End Function

        ''' <summary>
        ''' DataTable calls this for every new row, which is why NewRow and the Rows indexer produce
        ''' clsDrProductionEvents instances.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrProductionEvents(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type to use when it builds typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrProductionEvents)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' Base handlers run first, then the typed event is raised with the same action, such
            ' as Add or Change.
            MyBase.OnRowChanged(e)
            If (Not (Me.ProductionEventsRowChangedEvent) Is Nothing) Then
                RaiseEvent ProductionEventsRowChanged(Me, New clsDtProductionEventsRowChangeEventArgs(CType(e.Row, clsDrProductionEvents), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ProductionEventsRowChangingEvent) Is Nothing) Then
                RaiseEvent ProductionEventsRowChanging(Me, New clsDtProductionEventsRowChangeEventArgs(CType(e.Row, clsDrProductionEvents), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ProductionEventsRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProductionEventsRowDeleted(Me, New clsDtProductionEventsRowChangeEventArgs(CType(e.Row, clsDrProductionEvents), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Deleting is raised while the row's values can still be read; Deleted follows after the
        ''' row state has changed.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ProductionEventsRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProductionEventsRowDeleting(Me, New clsDtProductionEventsRowChangeEventArgs(CType(e.Row, clsDrProductionEvents), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out at once instead of marking it Deleted as row.Delete does,
        ''' so no pending delete is left for a data adapter to send.
        ''' </summary>
        Public Sub RemoveProductionEventsRow(ByVal row As clsDrProductionEvents)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub ProductionEventsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProductionEventsRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row whose properties cast the stored boxed value to the column's type; reading a cell
    ''' that holds DBNull would fail the cast.
    ''' </summary>
    Friend Class clsDrProductionEvents
        Inherits DataRow

        Private m_dtProductionEvents As clsDtProductionEvents

        ''' <summary>
        ''' A DataRowBuilder is supplied only through NewRowFromBuilder, so Me.Table is always the
        ''' typed table and this cast holds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtProductionEvents = CType(Me.Table, clsDtProductionEvents)
        End Sub

        ''' <summary>
        ''' Stored as Int64, so Long casts directly both ways.
        ''' </summary>
        Public Property fldProductionEventID() As Long
            Get
                Return CType(Me(Me.m_dtProductionEvents.fldProductionEventIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtProductionEvents.fldProductionEventIDColumn) = value
            End Set
        End Property

        Public Property fldProductionEventDate() As Date
            Get
                Return CType(Me(Me.m_dtProductionEvents.fldProductionEventDateColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtProductionEvents.fldProductionEventDateColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The column type is Int16, so the Short setter stores a value that already matches the
        ''' column.
        ''' </summary>
        Public Property fldOperatorCode() As Short
            Get
                Return CType(Me(Me.m_dtProductionEvents.fldOperatorCodeColumn), Short)
            End Get
            Set(ByVal value As Short)
                Me(Me.m_dtProductionEvents.fldOperatorCodeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The column disallows DBNull, so a stored note is a String and the cast does not meet
        ''' DBNull for rows that passed Add.
        ''' </summary>
        Public Property fldProductionEventNote() As String
            Get
                Return CType(Me(Me.m_dtProductionEvents.fldProductionEventNoteColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtProductionEvents.fldProductionEventNoteColumn) = value
            End Set
        End Property

        Public Property fldProductionEventAcknowledged() As Boolean
            Get
                Return CType(Me(Me.m_dtProductionEvents.fldProductionEventAcknowledgedColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtProductionEvents.fldProductionEventAcknowledgedColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Immutable pair of row and action, filled once by the constructor and read through the two
    ''' properties.
    ''' </summary>
    Friend Class clsDtProductionEventsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrProductionEvents
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrProductionEvents, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrProductionEvents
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

''' <summary>
''' DataSet wrapper that holds the single typed ProductionEvents table and keeps its cached table
''' reference in step with the Tables collection.
''' </summary>
Friend Class clsDsProductionEvents
    Inherits DataSet

    Private dtProductionEvents As clsDbProductionEvents.clsDtProductionEvents

    ''' <summary>
    ''' Backs the overridden SchemaSerializationMode property; InitClass sets the same IncludeSchema
    ''' value again.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        ' The handler is attached after InitClass adds the table, so building the default schema
        ' does not trigger it.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False stops the base class from building the schema, so this constructor
        ' restores it itself, by one of the paths below.
        MyBase.New(info, context, False)
        ' For binary serialization the base has already rebuilt the typed tables; InitVars(False)
        ' binds only the DataSet's table field and leaves the columns as restored.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema arrives as an XML string stored under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' The schema is parsed into a plain DataSet first. The typed table is added before
            ' Merge, so Merge fills it with columns instead of adding a plain table of the same
            ' name. InitVars then binds the merged columns.
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
            If Not (ds.Tables("ProductionEvents") Is Nothing) Then
                MyBase.Tables.Add(New clsDbProductionEvents.clsDtProductionEvents(ds.Tables("ProductionEvents")))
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
            ' When the schema is excluded, it is read straight into this existing typed structure.
            Me.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
        End If
        ' Rows are loaded only after the schema is in place, because they need matching columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns Nothing after the table has been removed, because SchemaChanged re-runs InitVars.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ProductionEvents() As clsDbProductionEvents.clsDtProductionEvents
        Get
            Return Me.dtProductionEvents
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base property with a plain field so the designer can show and set it.
    ''' </summary>
    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Tables and Relations are hidden from designer serialization because InitClass already
    ''' recreates them.
    ''' </summary>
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
    Public Overrides Function Clone() As DataSet
        ' The base Clone makes a new instance of this class with its own tables; InitVars then
        ' binds the cached fields to them.
        Dim cln As clsDsProductionEvents = CType(MyBase.Clone, clsDsProductionEvents)
        cln.InitVars()
        ' The mode lives in a field of this class, so it is copied across explicitly.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the current tables, so re-adding a table named "ProductionEvents" does
            ' not collide with the one InitClass created.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If Not (ds.Tables("ProductionEvents") Is Nothing) Then
                MyBase.Tables.Add(New clsDbProductionEvents.clsDtProductionEvents(ds.Tables("ProductionEvents")))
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
            ' Without an embedded schema the data is read into the existing typed table, and
            ' InitVars then rebinds the fields.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        ' The stream is rewound so the reader parses the schema from its first byte.
        stream.Position = 0
        Return Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtProductionEvents = CType(MyBase.Tables("ProductionEvents"), clsDbProductionEvents.clsDtProductionEvents)
        If (initTable = True) Then
            If Not (Me.dtProductionEvents Is Nothing) Then
                Me.dtProductionEvents.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Sets the DataSet identity and constraint enforcement before the typed table is created
        ' and registered.
        Me.DataSetName = "ProductionEvents"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProductionEvents.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtProductionEvents = New clsDbProductionEvents.clsDtProductionEvents()
        MyBase.Tables.Add(Me.dtProductionEvents)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeProductionEvents() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Xml.Schema.XmlSchemaSet) As Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsProductionEvents = New clsDsProductionEvents()
        Dim type As Xml.Schema.XmlSchemaComplexType = New Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Xml.Schema.XmlSchemaSequence = New Xml.Schema.XmlSchemaSequence()
        Dim any As Xml.Schema.XmlSchemaAny = New Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Existing schemas are compared by serializing each one and checking its length and then
        ' its bytes against this DataSet's schema.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As IO.MemoryStream = New IO.MemoryStream()
            Dim s2 As IO.MemoryStream = New IO.MemoryStream()
            Try
                Dim schema As Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Xml.Schema.XmlSchemaObjectCollection = xs.Schemas(dsSchema.TargetNamespace)
                Dim schemasEnumerator As Global.System.Collections.IEnumerator = schemas.GetEnumerator
                Do While schemasEnumerator.MoveNext
                    schema = CType(schemasEnumerator.Current, Xml.Schema.XmlSchema)
                    ' The length is cleared so each candidate overwrites the previous candidate's
                    ' bytes.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte. For example, with two 500-byte
                        ' schemas that differ at byte 120, Position ends at 120, not 500, so the
                        ' next candidate is checked.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end means every byte matched, so the schema is already
                        ' present and is not added again.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs on the early return as well, so both streams are always closed.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no candidate matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub ProductionEventsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbProductionEvents.clsDtProductionEventsRowChangeEventArgs)

End Class

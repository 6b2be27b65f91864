' Defines a strongly typed in-memory table of service task records, its typed row, the argument
' type for its row events, and a DataSet that hosts the table and handles its serialization. The
' table defines ten columns and keeps each DataColumn in a field, so the row properties can index
' by column object instead of by name. It also turns the base DataTable row notifications into
' typed events. Rows reach those cached columns through the owning table they capture when built,
' so InitVars must refresh the cache whenever a table is cloned or rebuilt. The DataSet looks up
' the table named ServiceTasks again after deserialization, XML reading, cloning or removal from
' its Tables collection.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbServiceTasks

    Partial Friend Class clsDtServiceTasks
        Inherits TypedTableBase(Of clsDrServiceTasks)

        '''<summary>
        '''Událost nastává, je-li řádek smazán.
        '''</summary>
        Public Event ServiceTasksRowDeleted As ServiceTasksRowChangeEventHandler

        '''<summary>
        '''Voláním metody bude do DataTable přidán dodaný DataRow.
        '''</summary>
        Public Sub AddServiceTasksRow(ByVal row As clsDrServiceTasks)
            ' The row should come from NewServiceTasksRow or NewRow on this table, because
            ' DataRowCollection.Add rejects a row that belongs to another table. Adding it raises
            ' the typed changing and changed events with the Add action.
            Rows.Add(row)
        End Sub

        '''<summary>
        '''Voláním metody bude do DataTable přidán nový DataRow s danými parametry.
        '''</summary>
        Public Function AddServiceTasksRow(ByVal fldServiceTasksID As Long, _
                                                     ByVal fldServiceTasksDescription As String, _
                                                     ByVal fldServiceTasksSchedule As Date, _
                                                     ByVal fldServiceTasksExecuted As Date, _
                                                     ByVal fldServiceTasksActive As Boolean, _
                                                     ByVal fldServiceTasksDays As String, _
                                                     ByVal fldServiceTasksTypeID As Long, _
                                                     ByVal fldServiceTasksPriority As Integer, _
                                                     ByVal fldServiceTasksNote As String, _
                                                     ByVal fldServiceTasksParameters As String) As clsDrServiceTasks
            ' NewRow builds its row through NewRowFromBuilder, so this cast always gets a
            ' clsDrServiceTasks.
            Dim rowServiceTasksRow As clsDrServiceTasks = CType(NewRow(), clsDrServiceTasks)
            ' ItemArray assigns by position, so this order must match the order InitClass adds the
            ' columns: index 0 is the ID and index 9 is Parameters.
            Dim columnValuesArray() As Object = New Object() {fldServiceTasksID, _
                    fldServiceTasksDescription, fldServiceTasksSchedule, fldServiceTasksExecuted, _
                    fldServiceTasksActive, fldServiceTasksDays, fldServiceTasksTypeID, fldServiceTasksPriority, _
                    fldServiceTasksNote, fldServiceTasksParameters}
            rowServiceTasksRow.ItemArray = columnValuesArray
            ' Non-null columns are checked when the row joins the table, so a disallowed null
            ' makes Rows.Add throw and the row is not added.
            Rows.Add(rowServiceTasksRow)
            Return rowServiceTasksRow
        End Function

        '''<summary>
        '''Metoda provádí přenos informací o struktuře tabulky do
        '''nově vytvořené tabulky, která je vráceno jako návratová
        '''hodnota funkce.
        '''</summary>
        Public Overrides Function Clone() As DataTable
            ' The base Clone copies only the schema into a new instance from CreateInstance, and
            ' the copy's column fields are still unset. InitVars reads them from the copy's own
            ' Columns, so rows of the copy never use this table's column objects.
            Dim cln As clsDtServiceTasks = CType(MyBase.Clone(), clsDtServiceTasks)
            cln.InitVars()
            Return cln
        End Function

        '''<summary>
        '''Metoda vytvoří novou instanci tabulky.
        '''</summary>
        Protected Overrides Function CreateInstance() As DataTable
            ' Gives the base cloning a clsDtServiceTasks instead of a plain DataTable, which is
            ' why the cast in Clone succeeds.
            Return New clsDtServiceTasks()
        End Function

        '''<summary>
        '''Metoda inicializuje proměnné pro indexování sloupců.
        '''</summary>
        Friend Sub InitVars()
            ' The Columns indexer returns Nothing for an unknown name, so a missing column leaves
            ' its field Nothing and fails later on row access rather than here.
            m_dcfldServiceTasksID = Columns(FieldNamefldServiceTasksID)
            m_dcfldServiceTasksDescription = Columns(FieldNamefldServiceTasksDescription)
            m_dcfldServiceTasksSchedule = Columns(FieldNamefldServiceTasksSchedule)
            m_dcfldServiceTasksExecuted = Columns(FieldNamefldServiceTasksExecuted)
            m_dcfldServiceTasksActive = Columns(FieldNamefldServiceTasksActive)
            m_dcfldServiceTasksDays = Columns(FieldNamefldServiceTasksDays)
            m_dcfldServiceTasksTypeID = Columns(FieldNamefldServiceTasksTypeID)
            m_dcfldServiceTasksPriority = Columns(FieldNamefldServiceTasksPriority)
            m_dcfldServiceTasksNote = Columns(FieldNamefldServiceTasksNote)
            m_dcfldServiceTasksParameters = Columns(FieldNamefldServiceTasksParameters)
        End Sub

        '''<summary>
        '''Inicializace schémat jednotlivých sloupců a primárních a cizích klíčů tabulky.
        '''</summary>
        Private Sub InitClass()
            'Schéma sloupce m_dcfldServiceTasksID
            m_dcfldServiceTasksID = New DataColumn(FieldNamefldServiceTasksID, GetType(Long), Nothing, MappingType.Element)
            m_dcfldServiceTasksID.AllowDBNull = False
            ' The order of these Columns.Add calls sets the column ordinals that
            ' AddServiceTasksRow relies on.
            Columns.Add(m_dcfldServiceTasksID)
            'Schéma sloupce m_dcfldServiceTasksDescription
            m_dcfldServiceTasksDescription = New DataColumn(FieldNamefldServiceTasksDescription, GetType(String), Nothing, MappingType.Element)
            m_dcfldServiceTasksDescription.AllowDBNull = False
            Columns.Add(m_dcfldServiceTasksDescription)
            'Schéma sloupce m_dcfldServiceTasksSchedule
            m_dcfldServiceTasksSchedule = New DataColumn(FieldNamefldServiceTasksSchedule, GetType(Date), Nothing, MappingType.Element)
            m_dcfldServiceTasksSchedule.AllowDBNull = False
            Columns.Add(m_dcfldServiceTasksSchedule)
            'Schéma sloupce m_dcfldServiceTasksExecuted
            m_dcfldServiceTasksExecuted = New DataColumn(FieldNamefldServiceTasksExecuted, GetType(Date), Nothing, MappingType.Element)
            m_dcfldServiceTasksExecuted.AllowDBNull = False
            Columns.Add(m_dcfldServiceTasksExecuted)
            'Schéma sloupce m_dcfldServiceTasksActive
            m_dcfldServiceTasksActive = New DataColumn(FieldNamefldServiceTasksActive, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldServiceTasksActive.AllowDBNull = False
            Columns.Add(m_dcfldServiceTasksActive)
            'Schéma sloupce m_dcfldServiceTasksDays
            m_dcfldServiceTasksDays = New DataColumn(FieldNamefldServiceTasksDays, GetType(String), Nothing, MappingType.Element)
            ' Days, Note and Parameters are the only nullable columns, which is why only their row
            ' properties catch the cast error and have Is...Null and Set...Null helpers.
            m_dcfldServiceTasksDays.AllowDBNull = True
            Columns.Add(m_dcfldServiceTasksDays)
            'Schéma sloupce m_dcfldServiceTasksTypeID
            m_dcfldServiceTasksTypeID = New DataColumn(FieldNamefldServiceTasksTypeID, GetType(Long), Nothing, MappingType.Element)
            m_dcfldServiceTasksTypeID.AllowDBNull = False
            Columns.Add(m_dcfldServiceTasksTypeID)
            'Schéma sloupce m_dcfldServiceTasksPriority
            m_dcfldServiceTasksPriority = New DataColumn(FieldNamefldServiceTasksPriority, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldServiceTasksPriority.AllowDBNull = False
            Columns.Add(m_dcfldServiceTasksPriority)
            'Schéma sloupce m_dcfldServiceTasksNote
            m_dcfldServiceTasksNote = New DataColumn(FieldNamefldServiceTasksNote, GetType(String), Nothing, MappingType.Element)
            m_dcfldServiceTasksNote.AllowDBNull = True
            Columns.Add(m_dcfldServiceTasksNote)
            'Schéma sloupce m_dcfldServiceTasksParameters
            m_dcfldServiceTasksParameters = New DataColumn(FieldNamefldServiceTasksParameters, GetType(String), Nothing, MappingType.Element)
            m_dcfldServiceTasksParameters.AllowDBNull = True
            Columns.Add(m_dcfldServiceTasksParameters)

        End Sub

        '''<summary>
        '''Metoda vytváří novou instanci řádku tabulky.
        '''</summary>
        Public Function NewServiceTasksRow() As clsDrServiceTasks
            ' Returns a detached row that the caller fills and then passes to AddServiceTasksRow.
            Return CType(NewRow(), clsDrServiceTasks)
        End Function

        '''<summary>
        '''Metoda vytváří novou instanci řádku tabulky
        '''na základě objektu builder třídy DataRowBuilder.
        '''</summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' DataTable calls this for each new row, so every row of this table is a
            ' clsDrServiceTasks. That makes the casts here and in the event handlers valid.
            Return New clsDrServiceTasks(builder)
        End Function

        '''<summary>
        '''Metoda vrací typ řádku tabulky.
        '''</summary>
        Protected Overrides Function GetRowType() As System.Type
            ' The base class uses this type when it builds row arrays, for example in Select, so
            ' those arrays hold typed rows.
            Return GetType(clsDrServiceTasks)
        End Function

        '''<summary>
        '''Metoda nastane po změně řádku.
        '''</summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base call comes first, so ordinary RowChanged subscribers are notified before
            ' the typed event.
            MyBase.OnRowChanged(e)
            ' The hidden backing field of the event is Nothing while no handler is attached, so
            ' the typed argument object is only created when someone listens.
            If (Not (ServiceTasksRowChangedEvent) Is Nothing) Then
                RaiseEvent ServiceTasksRowChanged(Me, New clsDtServiceTasksRowChangeEventArgs(CType(e.Row, clsDrServiceTasks), e.Action))
            End If
        End Sub

        '''<summary>
        '''Metoda nastane při změně řádku.
        '''</summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (ServiceTasksRowChangingEvent) Is Nothing) Then
                ' This runs before the change is applied. An exception thrown by a typed handler
                ' propagates out of the operation that requested the change.
                RaiseEvent ServiceTasksRowChanging(Me, New clsDtServiceTasksRowChangeEventArgs(CType(e.Row, clsDrServiceTasks), e.Action))
            End If
        End Sub

        '''<summary>
        '''Metoda nastane po smazání řádku.
        '''</summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (ServiceTasksRowDeletedEvent) Is Nothing) Then
                ' By now the row is in the Deleted state, so a handler that reads its typed
                ' properties gets DeletedRowInaccessibleException, because no current version
                ' exists.
                RaiseEvent ServiceTasksRowDeleted(Me, New clsDtServiceTasksRowChangeEventArgs(CType(e.Row, clsDrServiceTasks), e.Action))
            End If
        End Sub

        '''<summary>
        '''Metoda nastane při mazání řádku.
        '''</summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (ServiceTasksRowDeletingEvent) Is Nothing) Then
                ' The row is still readable here, so handlers that need its values must read them
                ' in this event, not in the deleted one.
                RaiseEvent ServiceTasksRowDeleting(Me, New clsDtServiceTasksRowChangeEventArgs(CType(e.Row, clsDrServiceTasks), e.Action))
            End If
        End Sub

        '''<summary>
        '''Odstranění daného řádku z tabulky.
        '''</summary>
        Public Sub RemoveServiceTasksRow(ByVal row As clsDrServiceTasks)
            ' Rows.Remove detaches the row at once, unlike DataRow.Delete, so no Deleted row is
            ' left for a data adapter to send to a database.
            Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' All four typed row events share this signature.
        ''' </summary>
        Public Delegate Sub ServiceTasksRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtServiceTasksRowChangeEventArgs)

    End Class

    Friend Class clsDrServiceTasks
        Inherits DataRow

        ''' <summary>
        ''' The owning table, cast once, so each property can reach that table's cached DataColumn
        ''' fields.
        ''' </summary>
        Private m_dtServiceTasks As clsDtServiceTasks

        '''<summary>
        '''Inicializace proměnných.
        '''</summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already attached Table. The cast holds because these rows are only
            ' created by NewRowFromBuilder of clsDtServiceTasks.
            m_dtServiceTasks = CType(Table, clsDtServiceTasks)
        End Sub

        '''<summary>
        '''Přístupové metody pro jednotlivé položky řádku tabulky.
        '''</summary>
        Public Property fldServiceTasksID() As Long
            Get
                ' The non-null columns use a plain cast. On a fresh NewRow whose value is still
                ' DBNull, this throws an uncaught InvalidCastException.
                Return CType(Me(m_dtServiceTasks.fldServiceTasksIDColumn),Long)
            End Get
            Set
                ' For a row attached to the table, assigning through the indexer raises the
                ' changing and changed events and checks the value against the column type.
                Me(m_dtServiceTasks.fldServiceTasksIDColumn) = value
            End Set
        End Property

        '''<summary>
        '''Přístupové metody pro jednotlivé položky řádku tabulky.
        '''</summary>
        Public Property fldServiceTasksDescription() As String
            Get
                Return CType(Me(m_dtServiceTasks.fldServiceTasksDescriptionColumn),String)
            End Get
            Set
                Me(m_dtServiceTasks.fldServiceTasksDescriptionColumn) = value
            End Set
        End Property

        '''<summary>
        '''Přístupové metody pro jednotlivé položky řádku tabulky.
        '''</summary>
        Public Property fldServiceTasksSchedule() As Date
            Get
                Return CType(Me(m_dtServiceTasks.fldServiceTasksScheduleColumn),Date)
            End Get
            Set
                Me(m_dtServiceTasks.fldServiceTasksScheduleColumn) = value
            End Set
        End Property

        '''<summary>
        '''Přístupové metody pro jednotlivé položky řádku tabulky.
        '''</summary>
        Public Property fldServiceTasksExecuted() As Date
            Get
                Return CType(Me(m_dtServiceTasks.fldServiceTasksExecutedColumn),Date)
            End Get
            Set
                Me(m_dtServiceTasks.fldServiceTasksExecutedColumn) = value
            End Set
        End Property

        '''<summary>
        '''Přístupové metody pro jednotlivé položky řádku tabulky.
        '''</summary>
        Public Property fldServiceTasksActive() As Boolean
            Get
                Return CType(Me(m_dtServiceTasks.fldServiceTasksActiveColumn),Boolean)
            End Get
            Set
                Me(m_dtServiceTasks.fldServiceTasksActiveColumn) = value
            End Set
        End Property

        '''<summary>
        '''Přístupové metody pro jednotlivé položky řádku tabulky.
        '''</summary>
        Public Property fldServiceTasksDays() As String
            Get
                Try 
                    ' Casting DBNull to String throws InvalidCastException, which is rethrown as
                    ' StrongTypingException. Callers check IsfldServiceTasksDaysNull first.
                    Return CType(Me(m_dtServiceTasks.fldServiceTasksDaysColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldServiceTasksDays' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(m_dtServiceTasks.fldServiceTasksDaysColumn) = value
            End Set
        End Property

        '''<summary>
        '''Test je-li hodnota DBNull.
        '''</summary>
        Public Function IsfldServiceTasksDaysNull() As Boolean
            ' True when the stored value is DBNull, which is the case the getter above turns into
            ' an exception.
            Return IsNull(m_dtServiceTasks.fldServiceTasksDaysColumn)
        End Function

        '''<summary>
        '''Nastav hodnotu na DBNull.
        '''</summary>
        Public Sub SetfldServiceTasksDaysNull()
            ' Convert.DBNull is DBNull.Value, so afterwards IsfldServiceTasksDaysNull returns
            ' True.
            Me(m_dtServiceTasks.fldServiceTasksDaysColumn) = Convert.DBNull
        End Sub

        '''<summary>
        '''Přístupové metody pro jednotlivé položky řádku tabulky.
        '''</summary>
        Public Property fldServiceTasksTypeID() As Long
            Get
                Return CType(Me(m_dtServiceTasks.fldServiceTasksTypeIDColumn),Long)
            End Get
            Set
                Me(m_dtServiceTasks.fldServiceTasksTypeIDColumn) = value
            End Set
        End Property

        '''<summary>
        '''Přístupové metody pro jednotlivé položky řádku tabulky.
        '''</summary>
        Public Property fldServiceTasksPriority() As Integer
            Get
                Return CType(Me(m_dtServiceTasks.fldServiceTasksPriorityColumn),Integer)
            End Get
            Set
                Me(m_dtServiceTasks.fldServiceTasksPriorityColumn) = value
            End Set
        End Property

        '''<summary>
        '''Přístupové metody pro jednotlivé položky řádku tabulky.
        '''</summary>
        Public Property fldServiceTasksNote() As String
            Get
                Try 
                    ' Same pattern as Days: a DBNull value surfaces as StrongTypingException, so
                    ' test IsfldServiceTasksNoteNull before reading.
                    Return CType(Me(m_dtServiceTasks.fldServiceTasksNoteColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldServiceTasksNote' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(m_dtServiceTasks.fldServiceTasksNoteColumn) = value
            End Set
        End Property

        '''<summary>
        '''Test je-li hodnota DBNull.
        '''</summary>
        Public Function IsfldServiceTasksNoteNull() As Boolean
            Return IsNull(m_dtServiceTasks.fldServiceTasksNoteColumn)
        End Function

        '''<summary>
        '''Nastav hodnotu na DBNull.
        '''</summary>
        Public Sub SetfldServiceTasksNoteNull()
            ' Clears the note to DBNull, the state IsfldServiceTasksNoteNull reports.
            Me(m_dtServiceTasks.fldServiceTasksNoteColumn) = Convert.DBNull
        End Sub

        '''<summary>
        '''Přístupové metody pro jednotlivé položky řádku tabulky.
        '''</summary>
        Public Property fldServiceTasksParameters() As String
            Get
                Try 
                    ' A DBNull value surfaces as StrongTypingException. Guard with
                    ' IsfldServiceTasksParametersNull.
                    Return CType(Me(m_dtServiceTasks.fldServiceTasksParametersColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldServiceTasksParameters' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(m_dtServiceTasks.fldServiceTasksParametersColumn) = value
            End Set
        End Property

        '''<summary>
        '''Test je-li hodnota DBNull.
        '''</summary>
        Public Function IsfldServiceTasksParametersNull() As Boolean
            Return IsNull(m_dtServiceTasks.fldServiceTasksParametersColumn)
        End Function

        '''<summary>
        '''Nastav hodnotu na DBNull.
        '''</summary>
        Public Sub SetfldServiceTasksParametersNull()
            ' Stores DBNull, after which the getter above throws until a string is assigned.
            Me(m_dtServiceTasks.fldServiceTasksParametersColumn) = Convert.DBNull
        End Sub

    End Class

    '''<summary>
    '''Argument události - řádek tabulky
    '''</summary>
    Friend Class clsDtServiceTasksRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Set only in the constructor and exposed read-only, so a handler cannot swap the row or
        ''' action it received.
        ''' </summary>
        Private eventRow As clsDrServiceTasks
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrServiceTasks, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        '''<summary>
        '''Přístupová metoda.
        '''</summary>
        Public ReadOnly Property Row() As clsDrServiceTasks
            Get
                Return eventRow
            End Get
        End Property

        '''<summary>
        '''Přístupová metoda.
        '''</summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property

    End Class

End Class

''' <summary>
''' A DataSet that holds a single clsDtServiceTasks table and keeps its typed field bound to that
''' table across every way the set is rebuilt.
''' </summary>
Friend Class clsDsServiceTasks
    Inherits DataSet

    ''' <summary>
    ''' Bound to the table named ServiceTasks by InitVars. It is Nothing whenever no such table is
    ''' present.
    ''' </summary>
    Private dtServiceTasks As clsDbServiceTasks.clsDtServiceTasks

    ''' <summary>
    ''' Starts as IncludeSchema, and Clone copies it to the new set.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <ComponentModel.Browsable(False)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ServiceTasks() As clsDbServiceTasks.clsDtServiceTasks
        Get
            ' Can return Nothing after deserialization or XML reading if the incoming schema had
            ' no ServiceTasks table.
            Return dtServiceTasks
        End Get
    End Property

    ''' <summary>
    ''' The property only stores the value here. The deserialization paths read the mode from the
    ''' incoming data through DetermineSchemaSerializationMode instead.
    ''' </summary>
    <ComponentModel.BrowsableAttribute(True)> _
    <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the base collection unchanged. The attribute only hides it from designer
    ''' serialization.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <DebuggerStepThrough()> _
    Public Sub New()

        ' BeginInit and EndInit bracket the schema build in InitClass.
        BeginInit()
        InitClass()
        ' Handlers are attached after InitClass, so adding the initial table does not call
        ' SchemaChanged. SchemaChanged reacts only to removals anyway.
        AddHandler Tables.CollectionChanged, AddressOf SchemaChanged

        AddHandler Relations.CollectionChanged, AddressOf SchemaChanged
        EndInit()

    End Sub

    <DebuggerStepThrough()> _
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, _
                      ByVal context As Runtime.Serialization.StreamingContext)
        ' Passing False leaves building the schema to this constructor instead of the base one.
        MyBase.New(info, context, False)
        ' In the binary format the base constructor has already restored the tables from info, so
        ' only the typed field is rebound, without refreshing the column cache.
        If IsBinarySerialized(info, context) = True Then
            InitVars(False)
            AddHandler Tables.CollectionChanged, AddressOf SchemaChanged
            AddHandler Relations.CollectionChanged, AddressOf SchemaChanged
            Return
        End If
        ' For the XML format, the schema text is stored in info under the key XmlSchema.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
            ' The table from the plain schema-only set is wrapped in the typed table type, so
            ' later lookups and casts find a clsDtServiceTasks.
            If (Not (ds.Tables("ServiceTasks")) Is Nothing) Then
                Tables.Add(New clsDbServiceTasks.clsDtServiceTasks(ds.Tables("ServiceTasks")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging with MissingSchemaAction.Add brings over any other tables or columns from
            ' the schema that are not yet present.
            Me.Merge(ds, False, Data.MissingSchemaAction.Add)
            ' Runs after the typed table is in Tables, so the field and column cache point at it.
            Me.InitVars()
        Else
            ' Without an included schema, the schema text is read directly into this set.
            Me.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
        End If
        ' Row data is loaded from info only after the schema exists to receive it.
        Me.GetSerializationData(info, context)
        AddHandler Tables.CollectionChanged, AddressOf SchemaChanged
        AddHandler Relations.CollectionChanged, AddressOf SchemaChanged
    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the typed schema through InitClass, inside BeginInit and EndInit.
        BeginInit()
        InitClass()
        EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base Clone copies the schema. InitVars then rebinds the clone's field to its own
        ' table and refreshes that table's column cache.
        Dim cln As clsDsServiceTasks = CType(MyBase.Clone, clsDsServiceTasks)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the designer from writing the Tables collection out separately.
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Xml.XmlReader)
        ' The mode is taken from the incoming XML, not from this set's property.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            ' Reset removes the existing tables, which raises SchemaChanged and leaves the typed
            ' field Nothing until InitVars runs below.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            ' As in the deserialization constructor, the table named ServiceTasks is rewrapped as
            ' the typed table before merging.
            If (Not (ds.Tables("ServiceTasks")) Is Nothing) Then
                Tables.Add(New clsDbServiceTasks.clsDtServiceTasks(ds.Tables("ServiceTasks")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Reads into the existing schema, then rebinds the typed field in case the read
            ' changed the tables.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Xml.Schema.XmlSchema
        ' The schema is written to memory and parsed back, producing an XmlSchema object.
        Dim stream As IO.MemoryStream = New IO.MemoryStream()
        Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        ' The stream must be rewound after writing, or the reader would start at the end and find
        ' no schema.
        stream.Position = 0
        Return Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        ' The usual refresh: rebinds the field and also refreshes the table's cached columns.
        InitVars(True)
    End Sub

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Tables returns Nothing for a missing name, so the field becomes Nothing and the guard
        ' below skips the column refresh.
        dtServiceTasks = CType(Tables("ServiceTasks"), clsDbServiceTasks.clsDtServiceTasks)
        If (initTable = True) Then
            If (Not (dtServiceTasks) Is Nothing) Then
                dtServiceTasks.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()
        ' InitVars and the read paths look the table up as ServiceTasks, so the table added here
        ' must keep that name.
        Me.DataSetName = "ServiceTasks"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ServiceTasks.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        dtServiceTasks = New clsDbServiceTasks.clsDtServiceTasks()
        Tables.Add(dtServiceTasks)
    End Sub

    <DebuggerStepThrough()> _
    Private Function ShouldSerializeServiceTasks() As Boolean
        ' Returning False keeps the designer from serializing the ServiceTasks property.
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind the field. Additions are handled by the explicit InitVars calls in
        ' the read and clone paths.
        If (e.Action = ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Xml.Schema.XmlSchemaSet) As Xml.Schema.XmlSchemaComplexType
        ' A throwaway instance supplies the namespace and the schema for the published type.
        Dim ds As clsDsServiceTasks = New clsDsServiceTasks()
        Dim type As Xml.Schema.XmlSchemaComplexType = New Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Xml.Schema.XmlSchemaSequence = New Xml.Schema.XmlSchemaSequence()
        ' An xs:any particle in the set's namespace lets the complex type accept any element from
        ' that namespace.
        Dim any As Xml.Schema.XmlSchemaAny = New Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' A schema with the same target namespace may already be registered. It is compared byte
        ' by byte so an identical copy is not added twice.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As IO.MemoryStream = New IO.MemoryStream()
            Dim s2 As IO.MemoryStream = New IO.MemoryStream()
            Try
                Dim schema As Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Equal length is a cheap first filter. For example, a 900-byte and a 950-byte
                    ' schema are never compared byte by byte.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Both streams advance together until s1 ends or the first differing byte.
                        ' If two 900-byte schemas differ at byte 40, the loop stops with s1 at
                        ' position 40.
                        Do While ((s1.Position <> s1.Length) _
                                  AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched, so the type is returned
                        ' without adding the schema.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Both memory streams are closed whether the loop returns early or finishes.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when no registered schema matched byte for byte, so this schema is added to the
        ' set.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Has the same signature as the table's delegate and takes the same event argument type.
    ''' </summary>
    Public Delegate Sub ServiceTasksRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbServiceTasks.clsDtServiceTasksRowChangeEventArgs)

End Class

' Defines a strongly typed ADO.NET table, row and event-argument class for batch detail records,
' plus a DataSet wrapper that hosts one such table under the name "BatchDetails". The table builds
' thirteen columns in a fixed order and caches them in fields. The row properties read and write
' through those cached fields, and InitVars re-caches them after cloning or a schema reload. Row
' changes pass through the overridden On* handlers, which re-raise them as typed events carrying
' the typed row and its action. The DataSet creates its table in InitClass and re-links its cached
' table field whenever a table or relation is removed. It rebuilds itself from binary or XML
' serialized data, merging a plain DataSet's contents into the typed table.
Partial Friend NotInheritable Class clsDbBatchDetails
    Partial Friend Class clsDtBatchDetails
        Inherits TypedTableBase(Of clsDrBatchDetails)

        ''' <summary>
        ''' Raised from OnRowDeleted only when at least one handler is attached; the handler
        ''' receives the typed row and the DataRowAction.
        ''' </summary>
        Public Event BatchDetailsRowDeleted As BatchDetailsRowChangeEventHandler

        ''' <summary>
        ''' Attaches a row the caller already built, normally one from NewBatchDetailsRow so it
        ''' carries this table's schema; Rows.Add raises the changing and changed events and rejects
        ''' DBNull in the ten required columns.
        ''' </summary>
        Public Overloads Sub AddBatchDetailsRow(ByVal row As clsDrBatchDetails)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are placed by position through ItemArray, so the parameter order must match the
        ''' column order created in InitClass; swapping two Decimal parameters or columns would
        ''' silently store, for example, a price as a kill fee. Because the Decimal parameters are
        ''' value types, this overload cannot leave the offal charge or hot weight as DBNull; use
        ''' NewBatchDetailsRow with the Set...Null methods for that.
        ''' </summary>
        Public Overloads Function AddBatchDetailsRow(ByVal fldBatchDetailsID As Long, ByVal fldBatchDetailsDate As Date, ByVal fldKillNumber As Long, ByVal fldSizeID As Long, ByVal fldBatchDetailsWeight As Decimal, ByVal fldBatchID As Long, ByVal fldBatchDetailsPrice As Decimal, ByVal fldBatchDetailsKillFee As Decimal, ByVal fldBatchDetailsBoningFee As Decimal, ByVal fldBatchDetailsHideRabate As Decimal, ByVal fldBatchDetailsOffalCharge As Decimal, ByVal BatchDetailsStatus As String, ByVal BatchDetailsHotWgt As Decimal) As clsDrBatchDetails
            ' NewRow goes through NewRowFromBuilder, which is why this cast to the typed row
            ' succeeds.
            Dim rowclsDrBatchDetails As clsDrBatchDetails = CType(Me.NewRow, clsDrBatchDetails)
            Dim columnValuesArray() As Object = New Object() {fldBatchDetailsID, fldBatchDetailsDate, fldKillNumber, fldSizeID, fldBatchDetailsWeight, fldBatchID, fldBatchDetailsPrice, fldBatchDetailsKillFee, fldBatchDetailsBoningFee, fldBatchDetailsHideRabate, fldBatchDetailsOffalCharge, BatchDetailsStatus, BatchDetailsHotWgt}
            ' Assigning ItemArray converts each value to its column type; a value that cannot be
            ' converted throws here, before the row is added.
            rowclsDrBatchDetails.ItemArray = columnValuesArray
            ' Until this call the row is detached and does not appear in Rows.
            Me.Rows.Add(rowclsDrBatchDetails)
            Return rowclsDrBatchDetails
        End Function

        ''' <summary>
        ''' MyBase.Clone copies the schema into a fresh instance produced by CreateInstance; the
        ''' copy's cached column fields are still unset, so InitVars must run before its typed row
        ''' properties are used.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtBatchDetails = CType(MyBase.Clone, clsDtBatchDetails)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets cloning and other base-class copy operations produce this typed table rather than a
        ''' plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtBatchDetails
        End Function

        ''' <summary>
        ''' Re-fetches every cached column reference by name from Columns. The names must match
        ''' those InitClass used; a name not found leaves its field Nothing, and the matching row
        ''' property then fails when used.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldBatchDetailsID = Me.Columns(clsDbBatchDetails.FieldNamefldBatchDetailsID)
            Me.m_dcfldBatchDetailsDate = Me.Columns(clsDbBatchDetails.FieldNamefldBatchDetailsDate)
            Me.m_dcfldKillNumber = Me.Columns(clsDbBatchDetails.FieldNamefldKillNumber)
            Me.m_dcfldSizeID = Me.Columns(clsDbBatchDetails.FieldNamefldSizeID)
            Me.m_dcfldBatchDetailsWeight = Me.Columns(clsDbBatchDetails.FieldNamefldBatchDetailsWeight)
            Me.m_dcfldBatchID = Me.Columns(clsDbBatchDetails.FieldNamefldBatchID)
            Me.m_dcfldBatchDetailsPrice = Me.Columns(clsDbBatchDetails.FieldNamefldBatchDetailsPrice)
            Me.m_dcfldBatchDetailsKillFee = Me.Columns(clsDbBatchDetails.FieldNamefldBatchDetailsKillFee)
            Me.m_dcfldBatchDetailsBoningFee = Me.Columns(clsDbBatchDetails.FieldNamefldBatchDetailsBoningFee)
            Me.m_dcfldBatchDetailsHideRabate = Me.Columns(clsDbBatchDetails.FieldNamefldBatchDetailsHideRabate)
            Me.m_dcfldBatchDetailsOffalCharge = Me.Columns(clsDbBatchDetails.FieldNamefldBatchDetailsOffalCharge)
            Me.m_dcBatchDetailsStatus = Me.Columns(clsDbBatchDetails.FieldNameBatchDetailsStatus)
            Me.m_dcBatchDetailsHotWgt = Me.Columns(clsDbBatchDetails.FieldNameBatchDetailsHotWgt)
        End Sub

        ''' <summary>
        ''' Creates the schema. The first ten columns reject DBNull, and the last three (offal
        ''' charge, status, hot weight) accept it. That is why only those three have Is...Null and
        ''' Set...Null helpers and guarded getters. The order of Columns.Add calls here fixes the
        ''' ItemArray order that AddBatchDetailsRow relies on.
        ''' </summary>
        Private Sub InitClass()
            ' MappingType.Element makes each column serialize to XML as a child element of the row
            ' rather than as an attribute.
            Me.m_dcfldBatchDetailsID = New DataColumn(clsDbBatchDetails.FieldNamefldBatchDetailsID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchDetailsID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldBatchDetailsID)
            Me.m_dcfldBatchDetailsDate = New DataColumn(clsDbBatchDetails.FieldNamefldBatchDetailsDate, GetType(Date), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchDetailsDate.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldBatchDetailsDate)
            Me.m_dcfldKillNumber = New DataColumn(clsDbBatchDetails.FieldNamefldKillNumber, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldKillNumber.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldKillNumber)
            Me.m_dcfldSizeID = New DataColumn(clsDbBatchDetails.FieldNamefldSizeID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSizeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldSizeID)
            Me.m_dcfldBatchDetailsWeight = New DataColumn(clsDbBatchDetails.FieldNamefldBatchDetailsWeight, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchDetailsWeight.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldBatchDetailsWeight)
            Me.m_dcfldBatchID = New DataColumn(clsDbBatchDetails.FieldNamefldBatchID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldBatchID)
            Me.m_dcfldBatchDetailsPrice = New DataColumn(clsDbBatchDetails.FieldNamefldBatchDetailsPrice, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchDetailsPrice.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldBatchDetailsPrice)
            Me.m_dcfldBatchDetailsKillFee = New DataColumn(clsDbBatchDetails.FieldNamefldBatchDetailsKillFee, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchDetailsKillFee.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldBatchDetailsKillFee)
            Me.m_dcfldBatchDetailsBoningFee = New DataColumn(clsDbBatchDetails.FieldNamefldBatchDetailsBoningFee, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchDetailsBoningFee.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldBatchDetailsBoningFee)
            Me.m_dcfldBatchDetailsHideRabate = New DataColumn(clsDbBatchDetails.FieldNamefldBatchDetailsHideRabate, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchDetailsHideRabate.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldBatchDetailsHideRabate)
            Me.m_dcfldBatchDetailsOffalCharge = New DataColumn(clsDbBatchDetails.FieldNamefldBatchDetailsOffalCharge, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldBatchDetailsOffalCharge.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldBatchDetailsOffalCharge)
            Me.m_dcBatchDetailsStatus = New DataColumn(clsDbBatchDetails.FieldNameBatchDetailsStatus, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBatchDetailsStatus.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBatchDetailsStatus)
            Me.m_dcBatchDetailsHotWgt = New DataColumn(clsDbBatchDetails.FieldNameBatchDetailsHotWgt, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcBatchDetailsHotWgt.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBatchDetailsHotWgt)
        End Sub

        ''' <summary>
        ''' Returns a detached row with this table's schema; set at least the required columns, then
        ''' pass it to AddBatchDetailsRow.
        ''' </summary>
        Public Function NewBatchDetailsRow() As clsDrBatchDetails
            Return CType(Me.NewRow, clsDrBatchDetails)
        End Function

        ''' <summary>
        ''' DataTable.NewRow calls this, so every row the table creates is a clsDrBatchDetails; the
        ''' casts in AddBatchDetailsRow and the event overrides depend on it.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrBatchDetails(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to the base table.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrBatchDetails)
        End Function

        ''' <summary>
        ''' The base call runs first, so ordinary RowChanged subscribers are notified before the
        ''' typed event fires.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' VB exposes an event's delegate as a field named after the event plus "Event";
            ' Nothing means no subscribers, and building the typed event arguments is skipped.
            If (Not (Me.BatchDetailsRowChangedEvent) Is Nothing) Then
                RaiseEvent BatchDetailsRowChanged(Me, New clsDtBatchDetailsRowChangeEventArgs(CType(e.Row, clsDrBatchDetails), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Fires before the change is committed; an exception thrown by a handler propagates to the
        ''' code that made the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.BatchDetailsRowChangingEvent) Is Nothing) Then
                RaiseEvent BatchDetailsRowChanging(Me, New clsDtBatchDetailsRowChangeEventArgs(CType(e.Row, clsDrBatchDetails), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' By this point the row's state is Deleted, so handlers reading current values from e.Row
        ''' get DeletedRowInaccessibleException; read DataRowVersion.Original instead.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.BatchDetailsRowDeletedEvent) Is Nothing) Then
                RaiseEvent BatchDetailsRowDeleted(Me, New clsDtBatchDetailsRowChangeEventArgs(CType(e.Row, clsDrBatchDetails), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Fires before the row is marked deleted, so handlers can still read its current values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.BatchDetailsRowDeletingEvent) Is Nothing) Then
                RaiseEvent BatchDetailsRowDeleting(Me, New clsDtBatchDetailsRowChangeEventArgs(CType(e.Row, clsDrBatchDetails), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once, unlike Row.Delete which only marks it Deleted; a
        ''' removed row therefore leaves no pending delete for a data adapter to send.
        ''' </summary>
        Public Sub RemoveBatchDetailsRow(ByVal row As clsDrBatchDetails)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by the typed row events of this table.
        ''' </summary>
        Public Delegate Sub BatchDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtBatchDetailsRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Each property converts between the column's stored object and its CLR type, using the column
    ''' references cached in the owning table.
    ''' </summary>
    Friend Class clsDrBatchDetails
        Inherits DataRow

        ''' <summary>
        ''' Captured once at construction; every property goes through it to reach its column.
        ''' </summary>
        Private m_dtBatchDetails As clsDtBatchDetails

        ''' <summary>
        ''' Rows are built through clsDtBatchDetails.NewRowFromBuilder, so Me.Table is that typed
        ''' table and the cast succeeds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtBatchDetails = CType(Me.Table, clsDtBatchDetails)
        End Sub

        Public Property fldBatchDetailsID() As Long
            Get
                ' The required columns have no guard: reading one from a new row whose value has
                ' not yet been set finds DBNull, and the cast throws InvalidCastException.
                Return CType(Me(Me.m_dtBatchDetails.fldBatchDetailsIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtBatchDetails.fldBatchDetailsIDColumn) = value
            End Set
        End Property

        Public Property fldBatchDetailsDate() As Date
            Get
                Return CType(Me(Me.m_dtBatchDetails.fldBatchDetailsDateColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtBatchDetails.fldBatchDetailsDateColumn) = value
            End Set
        End Property

        Public Property fldKillNumber() As Long
            Get
                Return CType(Me(Me.m_dtBatchDetails.fldKillNumberColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtBatchDetails.fldKillNumberColumn) = value
            End Set
        End Property

        Public Property fldSizeID() As Long
            Get
                Return CType(Me(Me.m_dtBatchDetails.fldSizeIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtBatchDetails.fldSizeIDColumn) = value
            End Set
        End Property

        Public Property fldBatchDetailsWeight() As Decimal
            Get
                Return CType(Me(Me.m_dtBatchDetails.fldBatchDetailsWeightColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtBatchDetails.fldBatchDetailsWeightColumn) = value
            End Set
        End Property

        Public Property fldBatchID() As Long
            Get
                Return CType(Me(Me.m_dtBatchDetails.fldBatchIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtBatchDetails.fldBatchIDColumn) = value
            End Set
        End Property

        Public Property fldBatchDetailsPrice() As Decimal
            Get
                Return CType(Me(Me.m_dtBatchDetails.fldBatchDetailsPriceColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtBatchDetails.fldBatchDetailsPriceColumn) = value
            End Set
        End Property

        Public Property fldBatchDetailsKillFee() As Decimal
            Get
                Return CType(Me(Me.m_dtBatchDetails.fldBatchDetailsKillFeeColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtBatchDetails.fldBatchDetailsKillFeeColumn) = value
            End Set
        End Property

        Public Property fldBatchDetailsBoningFee() As Decimal
            Get
                Return CType(Me(Me.m_dtBatchDetails.fldBatchDetailsBoningFeeColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtBatchDetails.fldBatchDetailsBoningFeeColumn) = value
            End Set
        End Property

        Public Property fldBatchDetailsHideRabate() As Decimal
            Get
                Return CType(Me(Me.m_dtBatchDetails.fldBatchDetailsHideRabateColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtBatchDetails.fldBatchDetailsHideRabateColumn) = value
            End Set
        End Property

        Public Property fldBatchDetailsOffalCharge() As Decimal
            Get
                ' The column accepts DBNull, and casting DBNull to Decimal throws
                ' InvalidCastException, which is rethrown as StrongTypingException with the
                ' original as inner exception; call IsfldBatchDetailsOffalChargeNull first.
                Try
                    Return CType(Me(Me.m_dtBatchDetails.fldBatchDetailsOffalChargeColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldBatchDetailsOffalCharge' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' A Decimal argument can never be DBNull, so this setter cannot clear the value;
                ' SetfldBatchDetailsOffalChargeNull does that.
                Me(Me.m_dtBatchDetails.fldBatchDetailsOffalChargeColumn) = value
            End Set
        End Property

        Public Property BatchDetailsStatus() As String
            Get
                Try
                    ' In VB, converting DBNull to String also throws InvalidCastException, so a
                    ' null status is reported the same way; check IsBatchDetailsStatusNull first.
                    Return CType(Me(Me.m_dtBatchDetails.BatchDetailsStatusColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'BatchDetailsStatus' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtBatchDetails.BatchDetailsStatusColumn) = value
            End Set
        End Property

        Public Property BatchDetailsHotWgt() As Decimal
            Get
                Try
                    ' Same guard as the offal charge: a DBNull hot weight surfaces as
                    ' StrongTypingException; check IsBatchDetailsHotWgtNull first.
                    Return CType(Me(Me.m_dtBatchDetails.BatchDetailsHotWgtColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'BatchDetailsHotWgt' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtBatchDetails.BatchDetailsHotWgtColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Tests the current value for DBNull without converting it, so it never throws for a null
        ''' value.
        ''' </summary>
        Public Function IsfldBatchDetailsOffalChargeNull() As Boolean
            Return Me.IsNull(Me.m_dtBatchDetails.fldBatchDetailsOffalChargeColumn)
        End Function

        ''' <summary>
        ''' System.Convert.DBNull is DBNull.Value; writing it is how the nullable Decimal columns
        ''' are cleared, since their typed setters cannot express a null.
        ''' </summary>
        Public Sub SetfldBatchDetailsOffalChargeNull()
            Me(Me.m_dtBatchDetails.fldBatchDetailsOffalChargeColumn) = System.Convert.DBNull
        End Sub

        Public Function IsBatchDetailsStatusNull() As Boolean
            Return Me.IsNull(Me.m_dtBatchDetails.BatchDetailsStatusColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull so IsBatchDetailsStatusNull returns True and the guarded getter throws
        ''' until a value is set again.
        ''' </summary>
        Public Sub SetBatchDetailsStatusNull()
            Me(Me.m_dtBatchDetails.BatchDetailsStatusColumn) = System.Convert.DBNull
        End Sub

        Public Function IsBatchDetailsHotWgtNull() As Boolean
            Return Me.IsNull(Me.m_dtBatchDetails.BatchDetailsHotWgtColumn)
        End Function

        ''' <summary>
        ''' Clears the hot weight to DBNull; pair with IsBatchDetailsHotWgtNull before reading.
        ''' </summary>
        Public Sub SetBatchDetailsHotWgtNull()
            Me(Me.m_dtBatchDetails.BatchDetailsHotWgtColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the row reference and the DataRowAction exactly as passed; no row values are copied,
    ''' so handlers see the live row.
    ''' </summary>
    Friend Class clsDtBatchDetailsRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsDrBatchDetails

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrBatchDetails, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrBatchDetails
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
''' The only table it builds is a clsDtBatchDetails, and the typed BatchDetails property exposes it.
''' </summary>
Friend Class clsDsBatchDetails
    Inherits DataSet

    ''' <summary>
    ''' Refreshed by InitVars from Tables("BatchDetails"); becomes Nothing once that table is
    ''' removed from the set.
    ''' </summary>
    Private dtBatchDetails As clsDbBatchDetails.clsDtBatchDetails

    ''' <summary>
    ''' IncludeSchema by default, so serialized data carries the schema and deserialization takes
    ''' the merge path that rebuilds the typed table.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' BeginInit and EndInit bracket the setup. The schema handlers are attached only after
    ''' InitClass adds the table, and they react only to removals anyway.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. For binary data the base constructor has already restored the
    ''' tables, so only the cached table field is re-linked; passing False skips refreshing the
    ''' table's column cache.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The False argument leaves building the schema to this constructor instead of the base
        ' class.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If

        ' The schema arrives as an XML string stored under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With IncludeSchema the schema is loaded into a plain DataSet, and its "BatchDetails"
        ' table is wrapped in the typed class and merged in; otherwise the schema is read straight
        ' into this set.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("BatchDetails")) Is Nothing) Then
                ' Uses the clsDtBatchDetails constructor that takes an existing DataTable,
                ' producing a typed table with the incoming definition.
                Me.Tables.Add(New clsDbBatchDetails.clsDtBatchDetails(ds.Tables("BatchDetails")))
            End If

            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add adds any table or column in the incoming schema that this
            ' set lacks; preserveChanges False lets incoming values overwrite existing ones.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Merging may add tables, so the cached table and column fields are re-linked
            ' afterwards.
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If

        ' Loads the serialized rows into the schema prepared above, so it must come after the
        ' schema steps.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Typed access to the single table; Browsable(False) hides it from property grids.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property BatchDetails() As clsDbBatchDetails.clsDtBatchDetails
        Get
            Return Me.dtBatchDetails
        End Get
    End Property

    ''' <summary>
    ''' Keeps the mode in a private field, which Clone copies explicitly.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed only to mark the collection Hidden for designer serialization; it returns the base
    ''' collection unchanged.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    ''' <summary>
    ''' Same as Tables: hidden from designer serialization, and it returns the base relations
    ''' collection.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the default schema inside an init bracket when the base class asks the derived set
    ''' to initialize itself.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' InitVars binds the copy's cached table and column fields to the copy's own table; the
    ''' serialization mode is copied separately because it lives in a private field.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Overrides Function Clone() As DataSet
        Dim cln As clsDsBatchDetails = CType(MyBase.Clone, clsDsBatchDetails)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False keeps designer code from serializing the table collection, which InitClass
    ''' recreates.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Relations are likewise left out of designer serialization.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' XML counterpart of the deserialization constructor. On the IncludeSchema path, Reset first
    ''' discards existing tables so the incoming "BatchDetails" table can be added without a
    ''' duplicate name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub ReadXmlSerializable(ByVal reader As Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("BatchDetails")) Is Nothing) Then
                Me.Tables.Add(New clsDbBatchDetails.clsDtBatchDetails(ds.Tables("BatchDetails")))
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
            ' Without an embedded schema the XML is read into the existing typed schema, and the
            ' cached fields are then refreshed.
            Me.ReadXml(reader)
            Me.InitVars()
        End If

    End Sub

    ''' <summary>
    ''' Writes the schema to memory and parses it back into an XmlSchema object; the position is
    ''' reset to 0, otherwise the reader would start at the end of the stream and find nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function GetSchemaSerializable() As Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Full refresh: re-links the table and re-caches its column fields.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    ''' <summary>
    ''' With initTable False only the table reference is re-fetched, and the column cache is left as
    ''' is.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtBatchDetails = CType(Me.Tables("BatchDetails"), clsDbBatchDetails.clsDtBatchDetails)
        If (initTable = True) Then
            If (Not (Me.dtBatchDetails) Is Nothing) Then
                Me.dtBatchDetails.InitVars()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Default schema for a new set. InitVars and both deserialization paths look the table up by
    ''' the name "BatchDetails", so the table must keep that name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitClass()
        Me.DataSetName = "BatchDetails"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/BatchDetails.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtBatchDetails = New clsDbBatchDetails.clsDtBatchDetails()
        Me.Tables.Add(Me.dtBatchDetails)
    End Sub

    ''' <summary>
    ''' Follows the ShouldSerialize naming pattern, so designer serialization skips the BatchDetails
    ''' property.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Function ShouldSerializeBatchDetails() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Only removals matter: after a table removal, InitVars sets dtBatchDetails to Nothing if
    ''' "BatchDetails" was the table removed.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If

    End Sub

    ''' <summary>
    ''' Builds a complex type holding a single xs:any for this set's namespace. It adds the set's
    ''' schema to xs unless a byte-identical schema with the same target namespace is already
    ''' registered, so repeated calls do not register it twice.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsBatchDetails = New clsDsBatchDetails()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Existing schemas are compared only when the target namespace is already present;
        ' otherwise the schema is simply added.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' SetLength(0) empties s2 so it can be reused for each candidate schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Only serializations of equal length can match. The loop then advances both
                    ' streams while the bytes agree, and reaching the end of s1 means they are
                    ' identical. For example, two 1200-byte schemas that differ at byte 40 stop
                    ' near position 40, not 1200, and the next candidate is tried.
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
                ' Runs even when the Return inside the loop exits early, so both streams are
                ' always closed.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If

        ' Reached when the namespace is new or no registered schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Delegate type taking the table's typed event arguments, with the same signature as the one
    ''' nested in the table class.
    ''' </summary>
    Public Delegate Sub BatchDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbBatchDetails.clsDtBatchDetailsRowChangeEventArgs)

End Class

' Builds typed SqlParameter objects for several order columns and defines the strongly typed
' DataTable that holds order rows. Each Param function sends a Nothing argument to the database as
' NULL. Each LikeParam function turns text into an escaped contains pattern under the same
' parameter name as its Param twin, so one command text can take either form. clsDtOrder creates
' its 24 columns in InitClass for a new table, or points its column fields at existing columns by
' name in InitVars after deserialization or cloning. The Column properties and AddOrderRow depend
' on those fields and on the column order. Rows are created through NewRowFromBuilder, so every
' row is a clsDrOrder, and the overridden row-event methods pass the base events on as typed
' events.
Imports System.Data
Imports System.Data.Common
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOrder

    '*** Parameters *********************************************************************
    Friend Shared Function ParamOrderShipTo(ByVal strOrderShipTo As String) As SqlParameter

        ' Assigning to the function name sets the return value, so the With block below configures
        ' the same parameter object the caller receives.
        ParamOrderShipTo = New SqlParameter
        With ParamOrderShipTo
            ' The name must match the placeholder in the command text. LikeParamOrderShipTo uses
            ' this same name, so one command can bind either an exact value or a pattern.
            .ParameterName = "@OrderShipTo"

            ' No Size is set, so SqlClient infers the length from the value. A 40-character
            ' address is sent as a 40-character NVarChar.
            .SqlDbType = Data.SqlDbType.NVarChar

            ' Only Nothing becomes SQL NULL. An empty string is not Nothing, so "" is stored as an
            ' empty string rather than as NULL. DBNull.Value is used because a parameter whose
            ' Value is left as Nothing is not sent as a NULL value.
            If strOrderShipTo Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strOrderShipTo
            End If
        End With
    End Function
    ''' <summary>
    ''' Builds the pattern form of the ship-to parameter for a LIKE comparison instead of an
    ''' equality comparison.
    ''' </summary>
    Friend Shared Function LikeParamOrderShipTo(ByVal strOrderShipTo As String) As SqlParameter

        LikeParamOrderShipTo = New SqlParameter
        With LikeParamOrderShipTo
            .ParameterName = "@OrderShipTo"

            .SqlDbType = Data.SqlDbType.NVarChar


            ' Escapes literal percent signs, underscores and brackets as [%], [_] and [[] so they
            ' match themselves, then wraps the text in % wildcards for a contains search: "50%"
            ' becomes "%50[%]%". An empty string gives "%%", which matches every non-NULL value.
            ' This method has no Nothing branch, so the caller must pass a string, because calling
            ' Replace on Nothing throws.
            .Value = "%" & EscapeLikeWildcards(strOrderShipTo) & "%"

        End With
    End Function
    ''' <summary>
    ''' A Nullable with no value compares equal to Nothing and becomes DBNull. Otherwise the stored
    ''' value is the Decimal itself, so 12.50 is sent as 12.50.
    ''' </summary>
    Friend Shared Function ParamOrderShippingCost(ByVal decOrderShippingCost As Nullable(Of Decimal)) As SqlParameter

        ParamOrderShippingCost = New SqlParameter
        With ParamOrderShippingCost
            .ParameterName = "@OrderShippingCost"

            .SqlDbType = Data.SqlDbType.Decimal

            If decOrderShippingCost Is Nothing Then
                .Value = DBNull.Value
            Else
                ' Boxing a Nullable that has a value yields the plain Decimal, so the parameter
                ' carries an ordinary Decimal rather than a Nullable wrapper.
                .Value = decOrderShippingCost
            End If
        End With
    End Function
    Friend Shared Function ParamOrderOtherCost(ByVal decOrderOtherCost As Nullable(Of Decimal)) As SqlParameter

        ParamOrderOtherCost = New SqlParameter
        With ParamOrderOtherCost
            .ParameterName = "@OrderOtherCost"

            .SqlDbType = Data.SqlDbType.Decimal

            If decOrderOtherCost Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decOrderOtherCost
            End If
        End With
    End Function
    Friend Shared Function ParamOrderInternalNote(ByVal strOrderInternalNote As String) As SqlParameter

        ParamOrderInternalNote = New SqlParameter
        With ParamOrderInternalNote
            .ParameterName = "@OrderInternalNote"

            .SqlDbType = Data.SqlDbType.NVarChar

            If strOrderInternalNote Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strOrderInternalNote
            End If
        End With
    End Function
    Friend Shared Function LikeParamOrderInternalNote(ByVal strOrderInternalNote As String) As SqlParameter

        LikeParamOrderInternalNote = New SqlParameter
        With LikeParamOrderInternalNote
            .ParameterName = "@OrderInternalNote"

            .SqlDbType = Data.SqlDbType.NVarChar


            ' The outer % signs are added after escaping, so they stay active as wildcards while
            ' any % in the note text is escaped. This method has no DBNull branch, so the caller
            ' decides what a missing note means before calling it.
            .Value = "%" & EscapeLikeWildcards(strOrderInternalNote) & "%"

        End With
    End Function
    Friend Shared Function ParamOrderShipTo1(ByVal strOrderShipTo1 As String) As SqlParameter

        ParamOrderShipTo1 = New SqlParameter
        With ParamOrderShipTo1
            .ParameterName = "@OrderShipTo1"

            .SqlDbType = Data.SqlDbType.NVarChar

            If strOrderShipTo1 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strOrderShipTo1
            End If
        End With
    End Function
    Friend Shared Function LikeParamOrderShipTo1(ByVal strOrderShipTo1 As String) As SqlParameter

        LikeParamOrderShipTo1 = New SqlParameter
        With LikeParamOrderShipTo1
            .ParameterName = "@OrderShipTo1"

            .SqlDbType = Data.SqlDbType.NVarChar


            ' Wildcards are added around the escaped text, not inside it, so only a contains
            ' search is possible through this method, not a starts-with search.
            .Value = "%" & EscapeLikeWildcards(strOrderShipTo1) & "%"

        End With
    End Function
    Friend Shared Function ParamOrderShipTo2(ByVal strOrderShipTo2 As String) As SqlParameter

        ParamOrderShipTo2 = New SqlParameter
        With ParamOrderShipTo2
            .ParameterName = "@OrderShipTo2"

            .SqlDbType = Data.SqlDbType.NVarChar

            If strOrderShipTo2 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strOrderShipTo2
            End If
        End With
    End Function
    Friend Shared Function LikeParamOrderShipTo2(ByVal strOrderShipTo2 As String) As SqlParameter

        LikeParamOrderShipTo2 = New SqlParameter
        With LikeParamOrderShipTo2
            .ParameterName = "@OrderShipTo2"

            .SqlDbType = Data.SqlDbType.NVarChar


            .Value = "%" & EscapeLikeWildcards(strOrderShipTo2) & "%"

        End With
    End Function
    Friend Shared Function ParamOrderShipTo3(ByVal strOrderShipTo3 As String) As SqlParameter

        ParamOrderShipTo3 = New SqlParameter
        With ParamOrderShipTo3
            .ParameterName = "@OrderShipTo3"

            .SqlDbType = Data.SqlDbType.NVarChar

            If strOrderShipTo3 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strOrderShipTo3
            End If
        End With
    End Function
    Friend Shared Function LikeParamOrderShipTo3(ByVal strOrderShipTo3 As String) As SqlParameter

        LikeParamOrderShipTo3 = New SqlParameter
        With LikeParamOrderShipTo3
            .ParameterName = "@OrderShipTo3"

            .SqlDbType = Data.SqlDbType.NVarChar


            .Value = "%" & EscapeLikeWildcards(strOrderShipTo3) & "%"

        End With
    End Function
    ''' <summary>
    ''' Bit parameter with three possible states: True is sent as 1, False as 0, and Nothing as
    ''' NULL. A caller can therefore store "not known" as distinct from False.
    ''' </summary>
    Friend Shared Function ParamOrderIsCollect(ByVal blnOrderIsCollect As Nullable(Of Boolean)) As SqlParameter

        ParamOrderIsCollect = New SqlParameter
        With ParamOrderIsCollect
            .ParameterName = "@OrderIsCollect"

            .SqlDbType = Data.SqlDbType.Bit

            If blnOrderIsCollect Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = blnOrderIsCollect
            End If
        End With
    End Function
    ''' <summary>
    ''' Decimal parameter that passes negative values unchanged. For example, -18.5 is sent as
    ''' -18.5, and only Nothing becomes NULL.
    ''' </summary>
    Friend Shared Function ParamOrderTemperature(ByVal decOrderTemperature As Nullable(Of Decimal)) As SqlParameter

        ParamOrderTemperature = New SqlParameter
        With ParamOrderTemperature
            .ParameterName = "@OrderTemperature"

            .SqlDbType = Data.SqlDbType.Decimal

            If decOrderTemperature Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decOrderTemperature
            End If
        End With
    End Function
    Partial Friend Class clsDtOrder
        Inherits TypedTableBase(Of clsDrOrder)

        '*** Definizione colonne ************************************************************
        Private m_dcOrderID As DataColumn
        ''' <summary>
        ''' Each field holds the column object for one order column. InitClass creates and sets them
        ''' on a new table, InitVars sets them again by name after cloning or deserialization, and
        ''' the Column properties return them.
        ''' </summary>
        Private m_dcOrderDate As DataColumn
        Private m_dcOrderRequiredDate As DataColumn
        Private m_dcOrderReceivedDate As DataColumn
        Private m_dcOperatorCode As DataColumn
        Private m_dcOrderIsCompleted As DataColumn
        Private m_dcOrderNote As DataColumn
        Private m_dcOrderIsExported As DataColumn
        Private m_dcOrderIsLocked As DataColumn
        Private m_dcOrderLockDatetime As DataColumn
        Private m_dcOrderIsInactive As DataColumn
        Private m_dcSupplierCode As DataColumn
        Private m_dcOrderNumber As DataColumn
        Private m_dcOrderInvoiceNumber As DataColumn
        Private m_dcOrderBillTo As DataColumn
        Private m_dcOrderShipTo As DataColumn
        Private m_dcOrderShippingCost As DataColumn
        Private m_dcOrderOtherCost As DataColumn
        Private m_dcOrderInternalNote As DataColumn
        Private m_dcOrderShipTo1 As DataColumn
        Private m_dcOrderShipTo2 As DataColumn
        Private m_dcOrderShipTo3 As DataColumn
        Private m_dcOrderIsCollect As DataColumn
        Private m_dcOrderTemperature As DataColumn
        ''' <summary>
        ''' BeginInit and EndInit wrap the column creation, so the table finishes setting itself up
        ''' only after all 24 columns exist.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            ' The table name is set before the columns are built. It is the name under which this
            ' table appears in a DataSet and in its XML.
            TableName = "Order"

            BeginInit()

            ' InitClass both creates the columns and assigns the fields, so this path does not
            ' need InitVars.
            InitClass()

            EndInit()
        End Sub
        ''' <summary>
        ''' Copies table-level settings from an existing table. It creates no columns and does not
        ''' call InitVars, so the column fields stay Nothing until InitVars is called on this
        ''' instance.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()

            TableName = table.TableName

            ' Each setting is copied only when it differs from the table's DataSet, so the
            ' instance otherwise keeps the value it inherits. Every comparison reads
            ' table.DataSet, so the source table must belong to a DataSet.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                CaseSensitive = table.CaseSensitive
            End If

            ' Locales are compared by their culture name text. For example, "it-IT" against
            ' "en-US" differs, so the table's own locale is copied.
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Locale = table.Locale
            End If

            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If

            ' Prefix and MinimumCapacity are copied whatever value the DataSet has.
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub
        ''' <summary>
        ''' The base constructor restores the columns from the serialized data. InitVars then points
        ''' the fields at those restored columns by name; without it, every Column property would
        ''' return Nothing.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

            InitVars()
        End Sub
        '*** Definizione proprietà **********************************************************
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return m_dcOrderID
            End Get
        End Property
        ''' <summary>
        ''' Like every Column property here, this returns the cached field rather than looking up
        ''' the Columns collection. It returns Nothing on an instance where neither InitClass nor
        ''' InitVars has run.
        ''' </summary>
        Public ReadOnly Property OrderDateColumn() As DataColumn
            Get
                Return m_dcOrderDate
            End Get
        End Property
        Public ReadOnly Property OrderRequiredDateColumn() As DataColumn
            Get
                Return m_dcOrderRequiredDate
            End Get
        End Property
        Public ReadOnly Property OrderReceivedDateColumn() As DataColumn
            Get
                Return m_dcOrderReceivedDate
            End Get
        End Property
        Public ReadOnly Property OperatorCodeColumn() As DataColumn
            Get
                Return m_dcOperatorCode
            End Get
        End Property
        Public ReadOnly Property OrderIsCompletedColumn() As DataColumn
            Get
                Return m_dcOrderIsCompleted
            End Get
        End Property
        Public ReadOnly Property OrderNoteColumn() As DataColumn
            Get
                Return m_dcOrderNote
            End Get
        End Property
        Public ReadOnly Property OrderIsExportedColumn() As DataColumn
            Get
                Return m_dcOrderIsExported
            End Get
        End Property
        Public ReadOnly Property OrderIsLockedColumn() As DataColumn
            Get
                Return m_dcOrderIsLocked
            End Get
        End Property
        Public ReadOnly Property OrderLockDatetimeColumn() As DataColumn
            Get
                Return m_dcOrderLockDatetime
            End Get
        End Property
        Public ReadOnly Property OrderIsInactiveColumn() As DataColumn
            Get
                Return m_dcOrderIsInactive
            End Get
        End Property
        Public ReadOnly Property SupplierCodeColumn() As DataColumn
            Get
                Return m_dcSupplierCode
            End Get
        End Property
        Public ReadOnly Property OrderNumberColumn() As DataColumn
            Get
                Return m_dcOrderNumber
            End Get
        End Property
        Public ReadOnly Property OrderInvoiceNumberColumn() As DataColumn
            Get
                Return m_dcOrderInvoiceNumber
            End Get
        End Property
        Public ReadOnly Property OrderBillToColumn() As DataColumn
            Get
                Return m_dcOrderBillTo
            End Get
        End Property
        Public ReadOnly Property OrderShipToColumn() As DataColumn
            Get
                Return m_dcOrderShipTo
            End Get
        End Property
        Public ReadOnly Property OrderShippingCostColumn() As DataColumn
            Get
                Return m_dcOrderShippingCost
            End Get
        End Property
        Public ReadOnly Property OrderOtherCostColumn() As DataColumn
            Get
                Return m_dcOrderOtherCost
            End Get
        End Property
        Public ReadOnly Property OrderInternalNoteColumn() As DataColumn
            Get
                Return m_dcOrderInternalNote
            End Get
        End Property
        Public ReadOnly Property OrderShipTo1Column() As DataColumn
            Get
                Return m_dcOrderShipTo1
            End Get
        End Property
        Public ReadOnly Property OrderShipTo2Column() As DataColumn
            Get
                Return m_dcOrderShipTo2
            End Get
        End Property
        Public ReadOnly Property OrderShipTo3Column() As DataColumn
            Get
                Return m_dcOrderShipTo3
            End Get
        End Property
        Public ReadOnly Property OrderIsCollectColumn() As DataColumn
            Get
                Return m_dcOrderIsCollect
            End Get
        End Property
        Public ReadOnly Property OrderTemperatureColumn() As DataColumn
            Get
                Return m_dcOrderTemperature
            End Get
        End Property
        ''' <summary>
        ''' Counts every entry in Rows, including rows marked deleted that have not yet been
        ''' accepted. Five rows with one deleted still give 5.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder makes every row a clsDrOrder. An index
        ''' outside 0 to Count - 1 throws from the Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrOrder
            Get
                Return CType(Me.Rows(index), clsDrOrder)
            End Get
        End Property
        ''' <summary>
        ''' Typed versions of the table's row events. Their handlers receive a
        ''' clsDtOrderRowChangeEventArgs that already holds the row as clsDrOrder.
        ''' </summary>
        Public Event OrderRowChanging As OrderRowChangeEventHandler
        Public Event OrderRowChanged As OrderRowChangeEventHandler
        Public Event OrderRowDeleting As OrderRowChangeEventHandler
        Public Event OrderRowDeleted As OrderRowChangeEventHandler
        ''' <summary>
        ''' The row should come from NewOrderRow on this table. Rows.Add rejects a row that belongs
        ''' to another table or has already been added.
        ''' </summary>
        Public Overloads Sub AddOrderRow(ByVal row As clsDrOrder)
            Me.Rows.Add(row)
        End Sub
        ''' <summary>
        ''' Every value-type argument is non-nullable, so this overload cannot leave a date, flag or
        ''' amount NULL. Only OrderID is required by the schema, yet the caller must supply all 24
        ''' values.
        ''' </summary>
        Public Overloads Function AddOrderRow(ByVal OrderID As System.Guid, _
                    ByVal OrderDate As Date, _
                    ByVal OrderRequiredDate As Date, _
                    ByVal OrderReceivedDate As Date, _
                    ByVal OperatorCode As Decimal, _
                    ByVal OrderIsCompleted As Boolean, _
                    ByVal OrderNote As String, _
                    ByVal OrderIsExported As Boolean, _
                    ByVal OrderIsLocked As Boolean, _
                    ByVal OrderLockDatetime As Date, _
                    ByVal OrderIsInactive As Boolean, _
                    ByVal SupplierCode As String, _
                    ByVal OrderNumber As String, _
                    ByVal OrderInvoiceNumber As String, _
                    ByVal OrderBillTo As String, _
                    ByVal OrderShipTo As String, _
                    ByVal OrderShippingCost As Decimal, _
                    ByVal OrderOtherCost As Decimal, _
                    ByVal OrderInternalNote As String, _
                    ByVal OrderShipTo1 As String, _
                    ByVal OrderShipTo2 As String, _
                    ByVal OrderShipTo3 As String, _
                    ByVal OrderIsCollect As Boolean, _
                    ByVal OrderTemperature As Decimal) As clsDrOrder
            ' NewRow returns a detached clsDrOrder with this table's schema. It is not counted in
            ' Rows until it is added.
            Dim rowcls As clsDrOrder = CType(NewRow(), clsDrOrder)
            ' fields(23) declares indexes 0 through 23, which gives 24 slots, one per column.
            Dim fields(23) As Object
            ' ItemArray assigns values by position, so these indexes must follow the order in
            ' which InitClass adds the columns. Inserting a column in InitClass without shifting
            ' these indexes would put every later value in the wrong column.
            fields(0) = OrderID
            fields(1) = OrderDate
            fields(2) = OrderRequiredDate
            fields(3) = OrderReceivedDate
            fields(4) = OperatorCode
            fields(5) = OrderIsCompleted
            fields(6) = OrderNote
            fields(7) = OrderIsExported
            fields(8) = OrderIsLocked
            fields(9) = OrderLockDatetime
            fields(10) = OrderIsInactive
            fields(11) = SupplierCode
            fields(12) = OrderNumber
            fields(13) = OrderInvoiceNumber
            fields(14) = OrderBillTo
            fields(15) = OrderShipTo
            fields(16) = OrderShippingCost
            fields(17) = OrderOtherCost
            fields(18) = OrderInternalNote
            fields(19) = OrderShipTo1
            fields(20) = OrderShipTo2
            fields(21) = OrderShipTo3
            fields(22) = OrderIsCollect
            fields(23) = OrderTemperature
            ' Each value is converted to its column's type as it is assigned. A value that cannot
            ' be converted makes this line throw, and the row is never added.
            rowcls.ItemArray = fields
            ' Adding the row raises the changing and changed events, which reach OnRowChanging and
            ' OnRowChanged below with the Add action.
            Me.Rows.Add(rowcls)

            Return rowcls
        End Function
        ''' <summary>
        ''' The base Clone copies the schema without the rows. InitVars then reads the column fields
        ''' from the clone's own Columns, so each Column property on the copy returns a column of
        ''' the copy.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtOrder = CType(MyBase.Clone(), clsDtOrder)

            cln.InitVars()

            Return cln
        End Function
        ''' <summary>
        ''' The base class calls this when it needs a new instance, for example during Clone. That
        ''' is why the clone is a clsDtOrder and the CType in Clone succeeds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtOrder()
        End Function
        ''' <summary>
        ''' Looks up each column by name in the columns that already exist instead of creating new
        ''' ones. A name that is not present leaves its field Nothing rather than throwing.
        ''' </summary>
        Friend Sub InitVars()

            '*** Definizione colonne ********************************************************
            m_dcOrderID = MyBase.Columns(FieldNameOrderID)
            m_dcOrderDate = MyBase.Columns(FieldNameOrderDate)
            m_dcOrderRequiredDate = MyBase.Columns(FieldNameOrderRequiredDate)
            m_dcOrderReceivedDate = MyBase.Columns(FieldNameOrderReceivedDate)
            m_dcOperatorCode = MyBase.Columns(FieldNameOperatorCode)
            m_dcOrderIsCompleted = MyBase.Columns(FieldNameOrderIsCompleted)
            m_dcOrderNote = MyBase.Columns(FieldNameOrderNote)
            m_dcOrderIsExported = MyBase.Columns(FieldNameOrderIsExported)
            m_dcOrderIsLocked = MyBase.Columns(FieldNameOrderIsLocked)
            m_dcOrderLockDatetime = MyBase.Columns(FieldNameOrderLockDatetime)
            m_dcOrderIsInactive = MyBase.Columns(FieldNameOrderIsInactive)
            m_dcSupplierCode = MyBase.Columns(FieldNameSupplierCode)
            m_dcOrderNumber = MyBase.Columns(FieldNameOrderNumber)
            m_dcOrderInvoiceNumber = MyBase.Columns(FieldNameOrderInvoiceNumber)
            m_dcOrderBillTo = MyBase.Columns(FieldNameOrderBillTo)
            m_dcOrderShipTo = MyBase.Columns(FieldNameOrderShipTo)
            m_dcOrderShippingCost = MyBase.Columns(FieldNameOrderShippingCost)
            m_dcOrderOtherCost = MyBase.Columns(FieldNameOrderOtherCost)
            m_dcOrderInternalNote = MyBase.Columns(FieldNameOrderInternalNote)
            m_dcOrderShipTo1 = MyBase.Columns(FieldNameOrderShipTo1)
            m_dcOrderShipTo2 = MyBase.Columns(FieldNameOrderShipTo2)
            m_dcOrderShipTo3 = MyBase.Columns(FieldNameOrderShipTo3)
            m_dcOrderIsCollect = MyBase.Columns(FieldNameOrderIsCollect)
            m_dcOrderTemperature = MyBase.Columns(FieldNameOrderTemperature)
        End Sub
        ''' <summary>
        ''' Adds the columns in the order that AddOrderRow's positional array expects. No primary
        ''' key or unique constraint is defined here, so this table itself accepts duplicate OrderID
        ''' values.
        ''' </summary>
        Private Sub InitClass()

            '*** Definizione colonne ********************************************************
            m_dcOrderID = New DataColumn(FieldNameOrderID, GetType(System.Guid), Nothing, MappingType.Element)
            ' OrderID is the only column that refuses DBNull. A row without an OrderID fails when
            ' it is added, while every other column accepts NULL.
            m_dcOrderID.AllowDBNull = False
            MyBase.Columns.Add(m_dcOrderID)

            m_dcOrderDate = New DataColumn(FieldNameOrderDate, GetType(System.DateTime), Nothing, MappingType.Element)
            m_dcOrderDate.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderDate)

            m_dcOrderRequiredDate = New DataColumn(FieldNameOrderRequiredDate, GetType(System.DateTime), Nothing, MappingType.Element)
            m_dcOrderRequiredDate.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderRequiredDate)

            m_dcOrderReceivedDate = New DataColumn(FieldNameOrderReceivedDate, GetType(System.DateTime), Nothing, MappingType.Element)
            m_dcOrderReceivedDate.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderReceivedDate)

            m_dcOperatorCode = New DataColumn(FieldNameOperatorCode, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcOperatorCode.AllowDBNull = True
            MyBase.Columns.Add(m_dcOperatorCode)

            m_dcOrderIsCompleted = New DataColumn(FieldNameOrderIsCompleted, GetType(System.Boolean), Nothing, MappingType.Element)
            m_dcOrderIsCompleted.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderIsCompleted)

            m_dcOrderNote = New DataColumn(FieldNameOrderNote, GetType(System.String), Nothing, MappingType.Element)
            m_dcOrderNote.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderNote)

            m_dcOrderIsExported = New DataColumn(FieldNameOrderIsExported, GetType(System.Boolean), Nothing, MappingType.Element)
            m_dcOrderIsExported.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderIsExported)

            m_dcOrderIsLocked = New DataColumn(FieldNameOrderIsLocked, GetType(System.Boolean), Nothing, MappingType.Element)
            m_dcOrderIsLocked.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderIsLocked)

            m_dcOrderLockDatetime = New DataColumn(FieldNameOrderLockDatetime, GetType(System.DateTime), Nothing, MappingType.Element)
            m_dcOrderLockDatetime.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderLockDatetime)

            m_dcOrderIsInactive = New DataColumn(FieldNameOrderIsInactive, GetType(System.Boolean), Nothing, MappingType.Element)
            m_dcOrderIsInactive.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderIsInactive)

            m_dcSupplierCode = New DataColumn(FieldNameSupplierCode, GetType(System.String), Nothing, MappingType.Element)
            m_dcSupplierCode.AllowDBNull = True
            MyBase.Columns.Add(m_dcSupplierCode)

            m_dcOrderNumber = New DataColumn(FieldNameOrderNumber, GetType(System.String), Nothing, MappingType.Element)
            m_dcOrderNumber.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderNumber)

            m_dcOrderInvoiceNumber = New DataColumn(FieldNameOrderInvoiceNumber, GetType(System.String), Nothing, MappingType.Element)
            m_dcOrderInvoiceNumber.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderInvoiceNumber)

            m_dcOrderBillTo = New DataColumn(FieldNameOrderBillTo, GetType(System.String), Nothing, MappingType.Element)
            m_dcOrderBillTo.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderBillTo)

            m_dcOrderShipTo = New DataColumn(FieldNameOrderShipTo, GetType(System.String), Nothing, MappingType.Element)
            m_dcOrderShipTo.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderShipTo)

            m_dcOrderShippingCost = New DataColumn(FieldNameOrderShippingCost, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcOrderShippingCost.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderShippingCost)

            m_dcOrderOtherCost = New DataColumn(FieldNameOrderOtherCost, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcOrderOtherCost.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderOtherCost)

            m_dcOrderInternalNote = New DataColumn(FieldNameOrderInternalNote, GetType(System.String), Nothing, MappingType.Element)
            m_dcOrderInternalNote.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderInternalNote)

            m_dcOrderShipTo1 = New DataColumn(FieldNameOrderShipTo1, GetType(System.String), Nothing, MappingType.Element)
            m_dcOrderShipTo1.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderShipTo1)

            m_dcOrderShipTo2 = New DataColumn(FieldNameOrderShipTo2, GetType(System.String), Nothing, MappingType.Element)
            m_dcOrderShipTo2.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderShipTo2)

            m_dcOrderShipTo3 = New DataColumn(FieldNameOrderShipTo3, GetType(System.String), Nothing, MappingType.Element)
            m_dcOrderShipTo3.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderShipTo3)

            m_dcOrderIsCollect = New DataColumn(FieldNameOrderIsCollect, GetType(System.Boolean), Nothing, MappingType.Element)
            m_dcOrderIsCollect.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderIsCollect)

            m_dcOrderTemperature = New DataColumn(FieldNameOrderTemperature, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcOrderTemperature.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderTemperature)
        End Sub
        ''' <summary>
        ''' Returns a detached row whose columns hold their defaults. It appears in Rows and Count
        ''' only after AddOrderRow(row).
        ''' </summary>
        Public Function NewOrderRow() As clsDrOrder
            Return CType(NewRow(), clsDrOrder)
        End Function
        ''' <summary>
        ''' The base class builds every new row through this override, which is what makes the
        ''' clsDrOrder casts in NewOrderRow, Item and the event methods valid.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrOrder(builder)
        End Function
        ''' <summary>
        ''' Reports clsDrOrder as the row type, so arrays of rows that the base class builds hold
        ''' clsDrOrder rather than plain DataRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrOrder)
        End Function
        ''' <summary>
        ''' The base call runs first, so handlers of the untyped RowChanged event run before the
        ''' typed ones. OrderRowChangedEvent is the event's hidden backing field, and checking it
        ''' skips building the event args when nobody is listening.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)

            If Not (OrderRowChangedEvent Is Nothing) Then
                RaiseEvent OrderRowChanged(Me, New clsDtOrderRowChangeEventArgs(CType(e.Row, clsDrOrder), e.Action))
            End If
        End Sub
        ''' <summary>
        ''' Runs before a change is committed, so a typed handler sees the row's state as it was
        ''' before the pending change. The Nothing check avoids creating event args when no handler
        ''' is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)

            If Not (OrderRowChangingEvent Is Nothing) Then
                RaiseEvent OrderRowChanging(Me, New clsDtOrderRowChangeEventArgs(CType(e.Row, clsDrOrder), e.Action))
            End If
        End Sub
        ''' <summary>
        ''' By the time this runs, the row is marked deleted and its current values can no longer be
        ''' read. Handlers should rely on e.Action or the row's original version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)

            If Not (OrderRowDeletedEvent Is Nothing) Then
                RaiseEvent OrderRowDeleted(Me, New clsDtOrderRowChangeEventArgs(CType(e.Row, clsDrOrder), e.Action))
            End If
        End Sub
    End Class

End Class

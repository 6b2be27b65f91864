' Holds the typed table, typed row and event-argument classes for records that link a sale to a
' payment and carry the amount paid. The table builds three non-null columns: sale ID and payment
' ID as Int64, and payment amount as Decimal. DataTable.NewRow routes through NewRowFromBuilder,
' so every row it makes is a clsDrSalesPayments. Each row caches its owning table and reads and
' writes values through that table's column objects. Row change and delete notifications from the
' base DataTable are raised again as typed events that carry the typed row and the DataRowAction.
Partial Friend NotInheritable Class clsDbSalesPayments
    Partial Friend Class clsDtSalesPayments : Inherits TypedTableBase(Of clsDrSalesPayments)

        ''' <summary>
        ''' Raised from OnRowDeleted after the base handling, and only when at least one handler is
        ''' attached.
        ''' </summary>
        Public Event SalesPaymentsRowDeleted As SalesPaymentsRowChangeEventHandler

        Public Delegate Sub SalesPaymentsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtSalesPaymentsRowChangeEventArgs)

        ''' <summary>
        ''' The row must come from this table's NewRow or NewSalesPaymentsRow; Rows.Add throws if
        ''' the row already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddSalesPaymentsRow(ByVal row As clsDrSalesPayments)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' ItemArray assigns by position, so the array order must match the column order built in
        ''' InitClass. For example, (12, 7, 50.00D) gives fldSaleID 12, fldPaymentID 7 and
        ''' fldPaymentAmount 50.00.
        ''' </summary>
        Public Overloads Function AddSalesPaymentsRow(ByVal fldSaleID As Long, ByVal fldPaymentID As Long, ByVal fldPaymentAmount As Decimal) As clsDrSalesPayments
            Dim rowSalesPaymentsRow As clsDrSalesPayments = CType(Me.NewRow, clsDrSalesPayments)
            Dim columnValuesArray() As Object = New Object() {fldSaleID, fldPaymentID, fldPaymentAmount}
            rowSalesPaymentsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowSalesPaymentsRow)
            Return rowSalesPaymentsRow
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new instance made by CreateInstance; InitVars
        ''' then points the cached column fields at the clone's own columns instead of this table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtSalesPayments = CType(MyBase.Clone, clsDtSalesPayments)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets base-class copying produce this typed class rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtSalesPayments()
        End Function

        ''' <summary>
        ''' Looks up columns that already exist by name instead of creating them; the column indexer
        ''' returns Nothing for an unknown name, and that Nothing is what the field then holds.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldSaleID = MyBase.Columns(clsDbSalesPayments.FieldNamefldSaleID)
            Me.m_dcfldPaymentID = MyBase.Columns(clsDbSalesPayments.FieldNamefldPaymentID)
            Me.m_dcfldPaymentAmount = MyBase.Columns(clsDbSalesPayments.FieldNamefldPaymentAmount)
        End Sub

        ''' <summary>
        ''' None of the columns allows DBNull, so adding a row that leaves any of them unset throws.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldSaleID = New DataColumn(clsDbSalesPayments.FieldNamefldSaleID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSaleID)
            Me.m_dcfldPaymentID = New DataColumn(clsDbSalesPayments.FieldNamefldPaymentID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPaymentID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPaymentID)
            Me.m_dcfldPaymentAmount = New DataColumn(clsDbSalesPayments.FieldNamefldPaymentAmount, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPaymentAmount.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPaymentAmount)
        End Sub

        ''' <summary>
        ''' The returned row stays detached until it is passed to AddSalesPaymentsRow.
        ''' </summary>
        Public Function NewSalesPaymentsRow() As clsDrSalesPayments
            Return CType(Me.NewRow, clsDrSalesPayments)
        End Function

        ''' <summary>
        ''' DataTable.NewRow calls this, which is why the CType casts to clsDrSalesPayments
        ''' elsewhere succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrSalesPayments(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrSalesPayments)
        End Function

        ''' <summary>
        ''' The base runs first, so ordinary RowChanged subscribers see the change before the typed
        ''' event. The Nothing check skips building event args when no handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SalesPaymentsRowChangedEvent) Is Nothing) Then
                RaiseEvent SalesPaymentsRowChanged(Me, New clsDtSalesPaymentsRowChangeEventArgs(CType(e.Row, clsDrSalesPayments), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SalesPaymentsRowChangingEvent) Is Nothing) Then
                RaiseEvent SalesPaymentsRowChanging(Me, New clsDtSalesPaymentsRowChangeEventArgs(CType(e.Row, clsDrSalesPayments), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' e.Row is already deleted here, so reading its typed properties, which use the current
        ''' version, throws.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SalesPaymentsRowDeletedEvent) Is Nothing) Then
                RaiseEvent SalesPaymentsRowDeleted(Me, New clsDtSalesPaymentsRowChangeEventArgs(CType(e.Row, clsDrSalesPayments), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SalesPaymentsRowDeletingEvent) Is Nothing) Then
                RaiseEvent SalesPaymentsRowDeleting(Me, New clsDtSalesPaymentsRowChangeEventArgs(CType(e.Row, clsDrSalesPayments), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes and accepts in one step, so the row leaves the table instead of
        ''' staying in the Deleted state.
        ''' </summary>
        Public Sub RemoveSalesPaymentsRow(ByVal row As clsDrSalesPayments)
            Me.Rows.Remove(row)
        End Sub

    End Class

    Friend Class clsDrSalesPayments : Inherits DataRow

        ''' <summary>
        ''' Set once in the constructor so each property access skips casting Table again.
        ''' </summary>
        Private m_dtSalesPayments As clsDtSalesPayments

        ''' <summary>
        ''' Reached through NewRowFromBuilder; the builder has already attached the row to its
        ''' table.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtSalesPayments = CType(Me.Table, clsDtSalesPayments)
        End Sub

        ''' <summary>
        ''' Each getter casts the stored object directly; the columns reject DBNull, so a current
        ''' value is never null.
        ''' </summary>
        Public Property fldSaleID() As Long
            Get
                Return CType(Me(Me.m_dtSalesPayments.fldSaleIDColumn), System.Int64)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtSalesPayments.fldSaleIDColumn) = value
            End Set
        End Property

        Public Property fldPaymentID() As Long
            Get
                Return CType(Me(Me.m_dtSalesPayments.fldPaymentIDColumn), System.Int64)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtSalesPayments.fldPaymentIDColumn) = value
            End Set
        End Property

        Public Property fldPaymentAmount() As Decimal
            Get
                Return CType(Me(Me.m_dtSalesPayments.fldPaymentAmountColumn), System.Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtSalesPayments.fldPaymentAmountColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Holds the row and the action fixed at construction; both are exposed read-only.
    ''' </summary>
    Friend Class clsDtSalesPaymentsRowChangeEventArgs : Inherits EventArgs

        Private eventRow As clsDrSalesPayments
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrSalesPayments, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrSalesPayments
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

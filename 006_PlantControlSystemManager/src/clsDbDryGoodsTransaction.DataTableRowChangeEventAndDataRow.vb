' Defines the strongly typed table, row and event-argument types for dry goods transaction
' records, nested in the outer class. The table builds eight columns, keeps each DataColumn in a
' field, and creates every row as the typed row class through NewRowFromBuilder. Each row property
' then reads or writes its value by indexing with those cached column objects. The DataTable
' base's row change and delete notifications are raised again as typed events that carry the typed
' row and its DataRowAction. After Clone, or anything else that rebuilds Columns, InitVars must
' run so the cached column fields point at the new table's columns.
Option Explicit On
Option Strict On


Partial Friend NotInheritable Class clsDbDryGoodsTransaction

    Partial Friend Class clsDtDryGoodsTransaction
        Inherits TypedTableBase(Of clsDrDryGoodsTransaction)

        ''' <summary>
        ''' Raised from OnRowDeleted after a row has been deleted, with the typed row and the
        ''' action.
        ''' </summary>
        Public Event DryGoodsTransactionRowDeleted As DryGoodsTransactionRowChangeEventHandler

        ''' <summary>
        ''' Expects a row from NewDryGoodsTransactionRow; Rows.Add throws if the row already belongs
        ''' to a table.
        ''' </summary>
        Public Overloads Sub AddDryGoodsTransactionRow(row As clsDrDryGoodsTransaction)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' ItemArray assigns by position, so the arguments must follow the column order set up in
        ''' InitClass: ID, code, operator, date/time, quantity, weight, in/out flag, order number.
        ''' </summary>
        Public Overloads Function AddDryGoodsTransactionRow(fldDryGoodTransactionID As Long, fldDryGoodCode As String, fldOperatorCode As Int16, fldDryGoodTransactionDateTime As Date, fldDryGoodTransactionQty As [Decimal], fldDryGoodTransactionWeight As [Decimal], fldDryGoodTransactionInOut As Boolean, fldDryGoodsTransactionOrderNo As String) As clsDrDryGoodsTransaction
            Dim rowclsDrDryGoodsTransaction As clsDrDryGoodsTransaction = DirectCast(NewRow(), clsDrDryGoodsTransaction)
            Dim columnValuesArray() As Object = New Object() {fldDryGoodTransactionID, fldDryGoodCode, fldOperatorCode, fldDryGoodTransactionDateTime, fldDryGoodTransactionQty, fldDryGoodTransactionWeight, fldDryGoodTransactionInOut, fldDryGoodsTransactionOrderNo}
            ' Each value is checked against its column's type here, so a value that cannot be
            ' stored throws before the row reaches the table.
            rowclsDrDryGoodsTransaction.ItemArray = columnValuesArray
            ' Adding raises the changing and changed events with action Add, and the columns that
            ' disallow DBNull are enforced at this point.
            Rows.Add(rowclsDrDryGoodsTransaction)
            Return rowclsDrDryGoodsTransaction
        End Function

        ''' <summary>
        ''' The base Clone copies only the schema, creating the copy through CreateInstance. The
        ''' copy's cached column fields stay empty until InitVars binds them by name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtDryGoodsTransaction = DirectCast(MyBase.Clone(), clsDtDryGoodsTransaction)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' DataTable's copy machinery calls this, so clones are of this typed class and not a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtDryGoodsTransaction()
        End Function

        ''' <summary>
        ''' Looks up each cached column by name in the existing Columns. A name that is not found
        ''' leaves its field Nothing, and any row property that uses that field then fails.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldDryGoodTransactionID = Me.Columns(FieldNamefldDryGoodTransactionID)
            m_dcfldDryGoodCode = Me.Columns(FieldNamefldDryGoodCode)
            m_dcfldOperatorCode = Me.Columns(FieldNamefldOperatorCode)
            m_dcfldDryGoodTransactionDateTime = Me.Columns(FieldNamefldDryGoodTransactionDateTime)
            m_dcfldDryGoodTransactionQty = Me.Columns(FieldNamefldDryGoodTransactionQty)
            m_dcfldDryGoodTransactionWeight = Me.Columns(FieldNamefldDryGoodTransactionWeight)
            m_dcfldDryGoodTransactionInOut = Me.Columns(FieldNamefldDryGoodTransactionInOut)
            m_dcfldDryGoodsTransactionOrderNo = Me.Columns(FieldNamefldDryGoodsTransactionOrderNo)
        End Sub

        ''' <summary>
        ''' Builds the schema from scratch in the order that AddDryGoodsTransactionRow depends on.
        ''' Only the order number column accepts DBNull; the other seven need a value before the row
        ''' is added.
        ''' </summary>
        Private Sub InitClass()
            m_dcfldDryGoodTransactionID = New DataColumn(FieldNamefldDryGoodTransactionID, GetType(Long), Nothing, MappingType.Element)
            m_dcfldDryGoodTransactionID.AllowDBNull = False
            Me.Columns.Add(m_dcfldDryGoodTransactionID)
            m_dcfldDryGoodCode = New DataColumn(FieldNamefldDryGoodCode, GetType(String), Nothing, MappingType.Element)
            m_dcfldDryGoodCode.AllowDBNull = False
            Me.Columns.Add(m_dcfldDryGoodCode)
            m_dcfldOperatorCode = New DataColumn(FieldNamefldOperatorCode, GetType(Int16), Nothing, MappingType.Element)
            m_dcfldOperatorCode.AllowDBNull = False
            Me.Columns.Add(m_dcfldOperatorCode)
            m_dcfldDryGoodTransactionDateTime = New DataColumn(FieldNamefldDryGoodTransactionDateTime, GetType(Date), Nothing, MappingType.Element)
            m_dcfldDryGoodTransactionDateTime.AllowDBNull = False
            Me.Columns.Add(m_dcfldDryGoodTransactionDateTime)
            m_dcfldDryGoodTransactionQty = New DataColumn(FieldNamefldDryGoodTransactionQty, GetType([Decimal]), Nothing, MappingType.Element)
            m_dcfldDryGoodTransactionQty.AllowDBNull = False
            Me.Columns.Add(m_dcfldDryGoodTransactionQty)
            m_dcfldDryGoodTransactionWeight = New DataColumn(FieldNamefldDryGoodTransactionWeight, GetType([Decimal]), Nothing, MappingType.Element)
            m_dcfldDryGoodTransactionWeight.AllowDBNull = False
            Me.Columns.Add(m_dcfldDryGoodTransactionWeight)
            m_dcfldDryGoodTransactionInOut = New DataColumn(FieldNamefldDryGoodTransactionInOut, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldDryGoodTransactionInOut.AllowDBNull = False
            Me.Columns.Add(m_dcfldDryGoodTransactionInOut)
            m_dcfldDryGoodsTransactionOrderNo = New DataColumn(FieldNamefldDryGoodsTransactionOrderNo, GetType(String), Nothing, MappingType.Element)
            m_dcfldDryGoodsTransactionOrderNo.AllowDBNull = True
            Me.Columns.Add(m_dcfldDryGoodsTransactionOrderNo)
        End Sub

        ''' <summary>
        ''' Returns a detached row with this schema. It is not in Rows until passed to
        ''' AddDryGoodsTransactionRow, and columns without a default hold DBNull until they are set.
        ''' </summary>
        Public Function NewDryGoodsTransactionRow() As clsDrDryGoodsTransaction
            Return DirectCast(Me.NewRow(), clsDrDryGoodsTransaction)
        End Function

        ''' <summary>
        ''' DataTable calls this for each new row, which is why every row is the typed class and why
        ''' the casts in the On... overrides hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New clsDrDryGoodsTransaction(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(clsDrDryGoodsTransaction)
        End Function

        ''' <summary>
        ''' The base handlers run first. The typed event is raised only when it has subscribers, and
        ''' it wraps the same row and action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (DryGoodsTransactionRowChangedEvent) Is Nothing Then RaiseEvent DryGoodsTransactionRowChanged(Me, New clsDtDryGoodsTransactionRowChangeEventArgs(DirectCast(e.Row, clsDrDryGoodsTransaction), e.Action))
        End Sub

        ''' <summary>
        ''' Runs before the change is applied. An exception thrown by a handler propagates out of
        ''' the operation that triggered it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (DryGoodsTransactionRowChangingEvent) Is Nothing Then RaiseEvent DryGoodsTransactionRowChanging(Me, New clsDtDryGoodsTransactionRowChangeEventArgs(DirectCast(e.Row, clsDrDryGoodsTransaction), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (DryGoodsTransactionRowDeletedEvent) Is Nothing Then RaiseEvent DryGoodsTransactionRowDeleted(Me, New clsDtDryGoodsTransactionRowChangeEventArgs(DirectCast(e.Row, clsDrDryGoodsTransaction), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (DryGoodsTransactionRowDeletingEvent) Is Nothing Then RaiseEvent DryGoodsTransactionRowDeleting(Me, New clsDtDryGoodsTransactionRowChangeEventArgs(DirectCast(e.Row, clsDrDryGoodsTransaction), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection entirely rather than leaving it in the
        ''' Deleted state, so the row does not remain as a pending deletion.
        ''' </summary>
        Public Sub RemoveDryGoodsTransactionRow(row As clsDrDryGoodsTransaction)
            Rows.Remove(row)
        End Sub

        Public Delegate Sub DryGoodsTransactionRowChangeEventHandler(sender As Object, e As clsDtDryGoodsTransactionRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Each property goes through the column object cached on the owning table, not through a name
    ''' lookup.
    ''' </summary>
    Friend Class clsDrDryGoodsTransaction
        Inherits DataRow

        ''' <summary>
        ''' Set once, from the table that built the row.
        ''' </summary>
        Private m_dtDryGoodsTransaction As clsDtDryGoodsTransaction

        ''' <summary>
        ''' DataRowBuilder instances come only from DataTable internals, through NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtDryGoodsTransaction = DirectCast(Me.Table, clsDtDryGoodsTransaction)
        End Sub


        ''' <summary>
        ''' The cast fails with InvalidCastException if the column still holds DBNull, as it does on
        ''' a new row that has not been set.
        ''' </summary>
        Public Property fldDryGoodTransactionID() As Long
            Get
                Return CLng(Me(m_dtDryGoodsTransaction.fldDryGoodTransactionIDColumn))
            End Get
            Set(value As Long)
                Me(m_dtDryGoodsTransaction.fldDryGoodTransactionIDColumn) = value
            End Set
        End Property

        Public Property fldDryGoodCode() As String
            Get
                Return CStr(Me(m_dtDryGoodsTransaction.fldDryGoodCodeColumn))
            End Get
            Set(value As String)
                Me(m_dtDryGoodsTransaction.fldDryGoodCodeColumn) = value
            End Set
        End Property

        Public Property fldOperatorCode() As Int16
            Get
                Return CShort(Me(m_dtDryGoodsTransaction.fldOperatorCodeColumn))
            End Get
            Set(value As Int16)
                Me(m_dtDryGoodsTransaction.fldOperatorCodeColumn) = value
            End Set
        End Property

        Public Property fldDryGoodTransactionDateTime() As Date
            Get
                Return CDate(Me(m_dtDryGoodsTransaction.fldDryGoodTransactionDateTimeColumn))
            End Get
            Set(value As Date)
                Me(m_dtDryGoodsTransaction.fldDryGoodTransactionDateTimeColumn) = value
            End Set
        End Property

        Public Property fldDryGoodTransactionQty() As [Decimal]
            Get
                Return CDec(Me(m_dtDryGoodsTransaction.fldDryGoodTransactionQtyColumn))
            End Get
            Set(value As [Decimal])
                Me(m_dtDryGoodsTransaction.fldDryGoodTransactionQtyColumn) = value
            End Set
        End Property

        Public Property fldDryGoodTransactionWeight() As [Decimal]
            Get
                Return CDec(Me(m_dtDryGoodsTransaction.fldDryGoodTransactionWeightColumn))
            End Get
            Set(value As [Decimal])
                Me(m_dtDryGoodsTransaction.fldDryGoodTransactionWeightColumn) = value
            End Set
        End Property

        Public Property fldDryGoodTransactionInOut() As Boolean
            Get
                Return CBool(Me(m_dtDryGoodsTransaction.fldDryGoodTransactionInOutColumn))
            End Get
            Set(value As Boolean)
                Me(m_dtDryGoodsTransaction.fldDryGoodTransactionInOutColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' This is the only column that may hold DBNull. Call IsfldDryGoodsTransactionOrderNoNull
        ''' before reading, because the getter turns the failed cast into a StrongTypingException.
        ''' </summary>
        Public Property fldDryGoodsTransactionOrderNo() As String
            Get
                Try
                    Return CStr(Me(m_dtDryGoodsTransaction.fldDryGoodsTransactionOrderNoColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException(
                              "The value for column 'fldDryGoodsTransactionOrderNo' in table 'dtDataTable' is DBNull.",
                              e
                          )
                End Try
            End Get
            Set(value As String)
                Me(m_dtDryGoodsTransaction.fldDryGoodsTransactionOrderNoColumn) = value
            End Set
        End Property

        Public Function IsfldDryGoodsTransactionOrderNoNull() As Boolean
            Return IsNull(m_dtDryGoodsTransaction.fldDryGoodsTransactionOrderNoColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull; after this the getter throws until a string is assigned.
        ''' </summary>
        Public Sub SetfldDryGoodsTransactionOrderNoNull()
            Me(m_dtDryGoodsTransaction.fldDryGoodsTransactionOrderNoColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Immutable carrier for the typed events; both values are fixed in the constructor.
    ''' </summary>
    Friend Class clsDtDryGoodsTransactionRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrDryGoodsTransaction
        Private eventAction As DataRowAction

        Public Sub New(row As clsDrDryGoodsTransaction, action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrDryGoodsTransaction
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

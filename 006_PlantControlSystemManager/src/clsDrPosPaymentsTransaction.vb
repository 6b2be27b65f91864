Partial Friend NotInheritable Class clsDbPosPaymentsTransaction

    Partial Friend Class clsDtPosPaymentsTransaction

        ''' <summary>
        ''' Rebinds each cached column field by looking its name up in the existing Columns
        ''' collection, for a table whose columns are already in place. An unknown name makes the
        ''' string indexer return Nothing, and any later property access through that field then
        ''' fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcTransactionGuid = MyBase.Columns(FieldNameTransactionGuid)
            Me.m_dcTransactionSaleID = MyBase.Columns(FieldNameTransactionSaleID)
            Me.m_dcTransactionPaymentID = MyBase.Columns(FieldNameTransactionPaymentID)
            Me.m_dcTransactionAmount = MyBase.Columns(FieldNameTransactionAmount)
            Me.m_dcTransactionAmount2 = MyBase.Columns(FieldNameTransactionAmount2)
            Me.m_dcTransactonReceipt = MyBase.Columns(FieldNameTransactonReceipt)
            Me.m_dcTransactionRef = MyBase.Columns(FieldNameTransactionRef)
            Me.m_dcTransactionAuthNo = MyBase.Columns(FieldNameTransactionAuthNo)
            Me.m_dcTransactionTimestamp = MyBase.Columns(FieldNameTransactionTimestamp)
            Me.m_dcTransactionReversed = MyBase.Columns(FieldNameTransactionReversed)
            Me.m_dcTransactionReversal = MyBase.Columns(FieldNameTransactionReversal)
            Me.m_dcTransactionReversalOf = MyBase.Columns(FieldNameTransactionReversalOf)
            Me.m_dcTransactionAmountRounded = MyBase.Columns(FieldNameTransactionAmountRounded)
        End Sub

        ''' <summary>
        ''' Builds the schema from scratch, adding thirteen columns in this order, which fixes their
        ''' ordinals. The first four (guid, sale ID, payment ID, amount) disallow DBNull, so a row
        ''' missing any of them is refused when it is added to the table. The other nine accept
        ''' DBNull, and their row getters wrap the failed cast.
        ''' </summary>
        Private Sub InitClass()
            ' No expression is given, so each column holds stored values only, and
            ' MappingType.Element writes it as an XML element.
            Me.m_dcTransactionGuid = New DataColumn(FieldNameTransactionGuid, GetType(Guid), Nothing, MappingType.Element)
            Me.m_dcTransactionGuid.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcTransactionGuid)
            Me.m_dcTransactionSaleID = New DataColumn(FieldNameTransactionSaleID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcTransactionSaleID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcTransactionSaleID)
            Me.m_dcTransactionPaymentID = New DataColumn(FieldNameTransactionPaymentID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcTransactionPaymentID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcTransactionPaymentID)
            Me.m_dcTransactionAmount = New DataColumn(FieldNameTransactionAmount, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcTransactionAmount.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcTransactionAmount)
            Me.m_dcTransactionAmount2 = New DataColumn(FieldNameTransactionAmount2, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcTransactionAmount2.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTransactionAmount2)
            Me.m_dcTransactonReceipt = New DataColumn(FieldNameTransactonReceipt, GetType(String), Nothing, MappingType.Element)
            Me.m_dcTransactonReceipt.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTransactonReceipt)
            Me.m_dcTransactionRef = New DataColumn(FieldNameTransactionRef, GetType(String), Nothing, MappingType.Element)
            Me.m_dcTransactionRef.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTransactionRef)
            Me.m_dcTransactionAuthNo = New DataColumn(FieldNameTransactionAuthNo, GetType(String), Nothing, MappingType.Element)
            Me.m_dcTransactionAuthNo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTransactionAuthNo)
            Me.m_dcTransactionTimestamp = New DataColumn(FieldNameTransactionTimestamp, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcTransactionTimestamp.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTransactionTimestamp)
            Me.m_dcTransactionReversed = New DataColumn(FieldNameTransactionReversed, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcTransactionReversed.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTransactionReversed)
            Me.m_dcTransactionReversal = New DataColumn(FieldNameTransactionReversal, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcTransactionReversal.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTransactionReversal)
            Me.m_dcTransactionReversalOf = New DataColumn(FieldNameTransactionReversalOf, GetType(Guid), Nothing, MappingType.Element)
            Me.m_dcTransactionReversalOf.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTransactionReversalOf)
            Me.m_dcTransactionAmountRounded = New DataColumn(FieldNameTransactionAmountRounded, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcTransactionAmountRounded.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcTransactionAmountRounded)
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder below, so the cast to the typed row holds. The row
        ''' comes back detached with every column DBNull, and it must be filled in and added to Rows
        ''' before the table holds it.
        ''' </summary>
        Public Function NewPosPaymentsTransactionRow() As clsDrPosPaymentsTransaction
            Return CType(Me.NewRow, clsDrPosPaymentsTransaction)
        End Function

        ''' <summary>
        ''' DataTable calls this hook to construct each new row, which is why rows created by this
        ''' table are clsDrPosPaymentsTransaction.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPosPaymentsTransaction(builder)
        End Function

        ''' <summary>
        ''' Tells DataTable which row class to use when it makes typed row arrays, consistent with
        ''' NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPosPaymentsTransaction)
        End Function

        ''' <summary>
        ''' Each of these four overrides lets the base DataTable raise its own event first and only
        ''' then raises the typed event. The Is Nothing test on the hidden event field skips
        ''' allocating the args object when nobody is listening.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PosPaymentsTransactionRowChangedEvent) Is Nothing) Then
                RaiseEvent PosPaymentsTransactionRowChanged(Me, New clsDtPosPaymentsTransactionRowChangeEventArgs(CType(e.Row, clsDrPosPaymentsTransaction), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' This is raised before a change is committed, so an exception thrown from a handler here
        ''' aborts the change. The args' Action says whether it is an add, change, commit and so on.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PosPaymentsTransactionRowChangingEvent) Is Nothing) Then
                RaiseEvent PosPaymentsTransactionRowChanging(Me, New clsDtPosPaymentsTransactionRowChangeEventArgs(CType(e.Row, clsDrPosPaymentsTransaction), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By this point the row's state has already changed, so handlers should not read its
        ''' current column values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PosPaymentsTransactionRowDeletedEvent) Is Nothing) Then
                RaiseEvent PosPaymentsTransactionRowDeleted(Me, New clsDtPosPaymentsTransactionRowChangeEventArgs(CType(e.Row, clsDrPosPaymentsTransaction), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' This is raised before the delete takes effect, so the row's values are still readable
        ''' here.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PosPaymentsTransactionRowDeletingEvent) Is Nothing) Then
                RaiseEvent PosPaymentsTransactionRowDeleting(Me, New clsDtPosPaymentsTransactionRowChangeEventArgs(CType(e.Row, clsDrPosPaymentsTransaction), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove drops the row at once instead of marking it Deleted, so no delete is left
        ''' pending for a later save. The deleting and deleted events above still fire.
        ''' </summary>
        Public Sub RemovePosPaymentsTransactionRow(ByVal row As clsDrPosPaymentsTransaction)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature for the typed row events, taking the typed args class below.
        ''' </summary>
        Public Delegate Sub PosPaymentsTransactionRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosPaymentsTransactionRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row over the transaction table: each property reads or writes one column through the
    ''' column objects cached from the owning table. Getters for the four required columns cast
    ''' directly. Getters for the nullable ones turn the InvalidCastException from a DBNull cell
    ''' into a StrongTypingException naming the column.
    ''' </summary>
    Friend Class clsDrPosPaymentsTransaction
        Inherits DataRow

        Private m_dtPosPaymentsTransaction As clsDtPosPaymentsTransaction

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning table, cast from Me.Table, so the properties can reach its column
            ' objects; a builder from any other table type makes this cast throw.
            Me.m_dtPosPaymentsTransaction = CType(Me.Table, clsDtPosPaymentsTransaction)
        End Sub

        Public Property TransactionGuid() As Guid
            Get
                ' There is no Try here because the column disallows DBNull once the row is in the
                ' table. On a detached new row not yet filled in, this cast still throws a plain
                ' InvalidCastException.
                Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactionGuidColumn), Guid)
            End Get
            Set(ByVal Value As Guid)
                ' Setting a value on a row that is in the table raises the table's row change
                ' events, including the typed ones above. Inside BeginEdit, the row events wait
                ' until EndEdit.
                Me(Me.m_dtPosPaymentsTransaction.TransactionGuidColumn) = Value
            End Set
        End Property

        Public Property TransactionSaleID() As Long
            Get
                Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactionSaleIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtPosPaymentsTransaction.TransactionSaleIDColumn) = Value
            End Set
        End Property

        Public Property TransactionPaymentID() As Long
            Get
                Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactionPaymentIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtPosPaymentsTransaction.TransactionPaymentIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Amount is a required Decimal. TransactionAmount2 and TransactionAmountRounded below are
        ''' separate Decimal columns that may be DBNull, and nothing in this class computes one from
        ''' another.
        ''' </summary>
        Public Property TransactionAmount() As Decimal
            Get
                Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactionAmountColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPosPaymentsTransaction.TransactionAmountColumn) = Value
            End Set
        End Property

        Public Property TransactionAmount2() As Decimal
            Get
                ' The Try catches only InvalidCastException, which is what the cast raises on a
                ' DBNull cell. It is rethrown as a StrongTypingException with the original kept as
                ' its inner exception.
                Try
                    Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactionAmount2Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TransactionAmount2' in table 'PosPaymentsTransaction' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' A Decimal argument can never put DBNull into the column, so this setter only
                ' stores real amounts.
                Me(Me.m_dtPosPaymentsTransaction.TransactionAmount2Column) = Value
            End Set
        End Property

        Public Property TransactonReceipt() As String
            Get
                Try
                    ' For string columns a DBNull cell also makes the cast fail, so the same
                    ' wrapping applies; an empty string stored in the column is returned as is.
                    Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactonReceiptColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TransactonReceipt' in table 'PosPaymentsTransaction' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosPaymentsTransaction.TransactonReceiptColumn) = Value
            End Set
        End Property

        Public Property TransactionRef() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactionRefColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TransactionRef' in table 'PosPaymentsTransaction' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosPaymentsTransaction.TransactionRefColumn) = Value
            End Set
        End Property

        Public Property TransactionAuthNo() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactionAuthNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TransactionAuthNo' in table 'PosPaymentsTransaction' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosPaymentsTransaction.TransactionAuthNoColumn) = Value
            End Set
        End Property

        Public Property TransactionTimestamp() As Date
            Get
                Try
                    ' A DBNull timestamp surfaces as StrongTypingException, not as Date.MinValue
                    ' or any other default.
                    Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactionTimestampColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TransactionTimestamp' in table 'PosPaymentsTransaction' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dtPosPaymentsTransaction.TransactionTimestampColumn) = Value
            End Set
        End Property

        Public Property TransactionReversed() As Boolean
            Get
                Try
                    ' Reversed and Reversal are independent nullable flags. A DBNull flag throws
                    ' here rather than reading as False, so callers cannot treat a missing flag as
                    ' False through this getter.
                    Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactionReversedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TransactionReversed' in table 'PosPaymentsTransaction' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPosPaymentsTransaction.TransactionReversedColumn) = Value
            End Set
        End Property

        Public Property TransactionReversal() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactionReversalColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TransactionReversal' in table 'PosPaymentsTransaction' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPosPaymentsTransaction.TransactionReversalColumn) = Value
            End Set
        End Property

        Public Property TransactionReversalOf() As Guid
            Get
                Try
                    ' Same pattern for a Guid column: DBNull throws rather than yielding
                    ' Guid.Empty.
                    Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactionReversalOfColumn), Guid)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TransactionReversalOf' in table 'PosPaymentsTransaction' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Guid)
                Me(Me.m_dtPosPaymentsTransaction.TransactionReversalOfColumn) = Value
            End Set
        End Property

        Public Property TransactionAmountRounded() As Decimal
            Get
                Try
                    ' Same wrapping: a DBNull rounded amount throws rather than reading as zero.
                    Return CType(Me(Me.m_dtPosPaymentsTransaction.TransactionAmountRoundedColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TransactionAmountRounded' in table 'PosPaymentsTransaction' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPosPaymentsTransaction.TransactionAmountRoundedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Tests the cell against DBNull without casting, so it never throws for a null receipt.
        ''' Check it before reading TransactonReceipt to avoid the StrongTypingException.
        ''' </summary>
        Public Function IsTransactonReceiptNull() As Boolean
            Return Me.IsNull(Me.m_dtPosPaymentsTransaction.TransactonReceiptColumn)
        End Function

    End Class

    ''' <summary>
    ''' Pairs the typed transaction row with the DataRowAction from the base event, so typed
    ''' handlers get the row without casting from DataRow.
    ''' </summary>
    Friend Class clsDtPosPaymentsTransactionRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrPosPaymentsTransaction
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPosPaymentsTransaction, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPosPaymentsTransaction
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

Partial Friend NotInheritable Class clsRalbetoDbOrders
    Partial Friend Class clsRalbetoDrOrders
        Inherits DataRow

        ''' <summary>
        ''' OrderedDate starts the group of properties that have no Is...Null or Set...Null pair.
        ''' Code that holds this row type therefore has no typed way to test or clear these cells.
        ''' It must call DataRow.IsNull on the column, or assign Convert.DBNull through the indexer.
        ''' </summary>
        Public Property OrderedDate As DateTime
            Get
                ' This column has no try/catch and no null helpers, so a DBNull cell surfaces as a
                ' bare InvalidCastException rather than StrongTypingException. The same holds for
                ' every unguarded property through OrderHalfPackaged, and for OrderNote and
                ' OrderDelivery.
                Return CType(Me(m_dtOrders.OrderedDateColumn), DateTime)
            End Get
            Set(value As DateTime)
                ' Assignment goes through the DataRow indexer, which raises the column change
                ' events and rejects a value the column's data type cannot hold.
                Me(m_dtOrders.OrderedDateColumn) = value
            End Set
        End Property

        Public Property OrderInstructions As String
            Get
                ' A DBNull cell fails this cast even though the column is text, so these unguarded
                ' string columns must hold a value before they are read.
                Return CType(Me(m_dtOrders.OrderInstructionsColumn), String)
            End Get
            Set(value As String)
                ' Text is stored exactly as passed, with no trimming or length check in this row.
                ' An empty string stays an empty string and is not DBNull, so IsNull on this
                ' column returns False after "" is written.
                Me(m_dtOrders.OrderInstructionsColumn) = value
            End Set
        End Property

        Public Property OrderPackaged As Boolean
            Get
                ' The indexer reads the Default row version. Between BeginEdit and EndEdit that is
                ' the proposed value just assigned, not the one last accepted.
                Return CType(Me(m_dtOrders.OrderPackagedColumn), Boolean)
            End Get
            Set(value As Boolean)
                ' Assigning to an attached row in the Unchanged state marks it Modified. The
                ' previous value stays readable through the Original version until AcceptChanges.
                Me(m_dtOrders.OrderPackagedColumn) = value
            End Set
        End Property

        Public Property OrderPickup As Boolean
            Get
                Return CType(Me(m_dtOrders.OrderPickupColumn), Boolean)
            End Get
            Set(value As Boolean)
                ' OrderPickup and OrderDelivery are separate columns, and nothing in this row
                ' links them. Both can be True, or both False, so code that treats them as a
                ' single choice must handle all four combinations.
                Me(m_dtOrders.OrderPickupColumn) = value
            End Set
        End Property

        Public Property OrderCheckoutDate As DateTime
            Get
                ' This date is read without reference to OrderedDate. The row compares neither
                ' date, so a checkout date earlier than the ordered date is stored and returned
                ' unchanged.
                Return CType(Me(m_dtOrders.OrderCheckoutDateColumn), DateTime)
            End Get
            Set(value As DateTime)
                ' The whole DateTime is written, including the time of day. A caller that wants
                ' only the date must pass value.Date, otherwise a 14:30 timestamp is kept as
                ' 14:30.
                Me(m_dtOrders.OrderCheckoutDateColumn) = value
            End Set
        End Property

        Public Property OrderInactive As Boolean
            Get
                ' This is a plain flag on the row. Setting it to True does not remove the row from
                ' the table or hide it from selects, so any filtering on inactive orders is left
                ' to the caller.
                Return CType(Me(m_dtOrders.OrderInactiveColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(m_dtOrders.OrderInactiveColumn) = value
            End Set
        End Property

        Public Property OrderNo As String
            Get
                ' The order number comes back as text. If rows are sorted by this property, string
                ' ordering applies, so "10" sorts before "9".
                Return CType(Me(m_dtOrders.OrderNoColumn), String)
            End Get
            Set(value As String)
                ' The row stores the order number exactly as given and checks nothing itself; any
                ' limit on length or duplicates comes from the table's column definition.
                Me(m_dtOrders.OrderNoColumn) = value
            End Set
        End Property

        Public Property OrderHalfPackaged As Boolean
            Get
                ' OrderHalfPackaged and OrderPackaged live in separate columns and are not linked
                ' here, so both can be True at once. Code that derives one packing state from them
                ' must decide which flag takes precedence.
                Return CType(Me(m_dtOrders.OrderHalfPackagedColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(m_dtOrders.OrderHalfPackagedColumn) = value
            End Set
        End Property

        Public Property CompanyID As Integer
            Get
                Try
                    ' Only InvalidCastException is caught. Other failures from the indexer pass
                    ' through unwrapped instead of becoming StrongTypingException, for example the
                    ' DeletedRowInaccessibleException raised when reading a deleted row.
                    Return CType(Me(m_dtOrders.CompanyIDColumn), Integer)
                Catch e As InvalidCastException
                    ' The cast error is rethrown as StrongTypingException, with the original kept
                    ' as InnerException. Callers reading optional columns must catch this type, or
                    ' call IsCompanyIDNull first, rather than catching InvalidCastException. Every
                    ' guarded getter below follows the same rule.
                    Throw New StrongTypingException("The value for column 'CompanyID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                ' Writing a value replaces any DBNull, so IsCompanyIDNull returns False
                ' afterwards.
                Me(m_dtOrders.CompanyIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' IsNull reads the same Default row version as the getter. True here means the CompanyID
        ''' getter would throw; False means the getter returns the stored number.
        ''' </summary>
        Public Function IsCompanyIDNull() As Boolean
            ' True when the cell holds DBNull. Call this before reading CompanyID to avoid the
            ' exception.
            Return Me.IsNull(m_dtOrders.CompanyIDColumn)
        End Function

        ''' <summary>
        ''' Inside an edit opened with BeginEdit, the DBNull is only proposed. CancelEdit restores
        ''' the previous ID, and IsCompanyIDNull then returns False again.
        ''' </summary>
        Public Sub SetCompanyIDNull()
            ' Convert.DBNull is DBNull.Value, so IsCompanyIDNull returns True after this. The
            ' assignment throws NoNullAllowedException if the column does not allow nulls.
            Me(m_dtOrders.CompanyIDColumn) = Convert.DBNull
        End Sub

        Public Property OrderNote As String
            Get
                ' OrderNote has no null helper. A caller that wants to blank a note can assign an
                ' empty string, which this getter then returns without error. Assigning
                ' Convert.DBNull instead makes this getter throw.
                Return CType(Me(m_dtOrders.OrderNoteColumn), String)
            End Get
            Set(value As String)
                Me(m_dtOrders.OrderNoteColumn) = value
            End Set
        End Property

        Public Property OrderDelivery As Boolean
            Get
                Return CType(Me(m_dtOrders.OrderDeliveryColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(m_dtOrders.OrderDeliveryColumn) = value
            End Set
        End Property

        Public Property OrderAccountID As String
            Get
                Try
                    ' An empty cell here is DBNull, not an empty string, so test
                    ' IsOrderAccountIDNull instead of comparing the returned text.
                    Return CType(Me(m_dtOrders.OrderAccountIDColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderAccountID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                ' Any string written here, the empty string included, makes IsOrderAccountIDNull
                ' return False. The cell becomes DBNull again only through SetOrderAccountIDNull
                ' or a direct Convert.DBNull assignment.
                Me(m_dtOrders.OrderAccountIDColumn) = value
            End Set
        End Property

        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderAccountIDColumn)
        End Function

        Public Sub SetOrderAccountIDNull()
            Me(m_dtOrders.OrderAccountIDColumn) = Convert.DBNull
        End Sub

        Public Property OrderReady As Boolean
            Get
                Try
                    ' In storage this flag has three states: True, False or DBNull. An unset flag
                    ' throws rather than reading as False, so check IsOrderReadyNull when the row
                    ' may not have been filled.
                    Return CType(Me(m_dtOrders.OrderReadyColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderReady' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                ' False is a stored value and is not the empty state. After OrderReady = False,
                ' IsOrderReadyNull returns False and the getter returns False instead of throwing.
                Me(m_dtOrders.OrderReadyColumn) = value
            End Set
        End Property

        Public Function IsOrderReadyNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderReadyColumn)
        End Function

        Public Sub SetOrderReadyNull()
            ' After this call any read of OrderReady throws. Code that resets a row and later
            ' reads the flag needs IsOrderReadyNull first.
            Me(m_dtOrders.OrderReadyColumn) = Convert.DBNull
        End Sub

        Public Property OrderExported As Boolean
            Get
                Try
                    ' Export state is held in two columns, this flag and OrderExportedDate.
                    ' Writing one never touches the other, so a row can hold True here with a
                    ' DBNull date, and code that marks an order exported must write both.
                    Return CType(Me(m_dtOrders.OrderExportedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderExported' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(m_dtOrders.OrderExportedColumn) = value
            End Set
        End Property

        Public Function IsOrderExportedNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderExportedColumn)
        End Function

        Public Sub SetOrderExportedNull()
            Me(m_dtOrders.OrderExportedColumn) = Convert.DBNull
        End Sub

        Public Property OrderHookCount As Integer
            Get
                Try
                    ' An empty count throws rather than reading as 0, so code that totals counts
                    ' across rows needs the null test first. The same applies to the carton and
                    ' pallet counts.
                    Return CType(Me(m_dtOrders.OrderHookCountColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderHookCount' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                ' The hook count is stored as given. This row checks no range and relates the
                ' count neither to the carton count nor to the pallet count.
                Me(m_dtOrders.OrderHookCountColumn) = value
            End Set
        End Property

        Public Function IsOrderHookCountNull() As Boolean
            ' This returns True only for DBNull. A stored hook count of 0 gives False, and the
            ' getter returns 0.
            Return Me.IsNull(m_dtOrders.OrderHookCountColumn)
        End Function

        Public Sub SetOrderHookCountNull()
            Me(m_dtOrders.OrderHookCountColumn) = Convert.DBNull
        End Sub

        Public Property OrderCartonCount As Integer
            Get
                Try
                    ' OrderCartonCount sits beside OrderFreshCarton and OrderFrozenCarton, but no
                    ' code here adds those two into it. With fresh 4 and frozen 3, the stored
                    ' carton count can still read 5.
                    Return CType(Me(m_dtOrders.OrderCartonCountColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderCartonCount' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(m_dtOrders.OrderCartonCountColumn) = value
            End Set
        End Property

        Public Function IsOrderCartonCountNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderCartonCountColumn)
        End Function

        Public Sub SetOrderCartonCountNull()
            Me(m_dtOrders.OrderCartonCountColumn) = Convert.DBNull
        End Sub

        Public Property OrderSlip As Boolean
            Get
                Try
                    ' When the column gives no default value, a new row starts with DBNull here.
                    ' Reading OrderSlip before any write therefore throws StrongTypingException.
                    Return CType(Me(m_dtOrders.OrderSlipColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderSlip' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(m_dtOrders.OrderSlipColumn) = value
            End Set
        End Property

        Public Function IsOrderSlipNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderSlipColumn)
        End Function

        Public Sub SetOrderSlipNull()
            Me(m_dtOrders.OrderSlipColumn) = Convert.DBNull
        End Sub

        Public Property OrderLockDateTime As DateTime
            Get
                Try
                    ' A DateTime cannot be empty, so an unset time can only be detected through
                    ' IsOrderLockDateTimeNull. This getter maps DBNull to no default date.
                    Return CType(Me(m_dtOrders.OrderLockDateTimeColumn), DateTime)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderLockDateTime' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As DateTime)
                ' Writing a time makes IsOrderLockDateTimeNull return False until
                ' SetOrderLockDateTimeNull is called.
                Me(m_dtOrders.OrderLockDateTimeColumn) = value
            End Set
        End Property

        Public Function IsOrderLockDateTimeNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderLockDateTimeColumn)
        End Function

        Public Sub SetOrderLockDateTimeNull()
            Me(m_dtOrders.OrderLockDateTimeColumn) = Convert.DBNull
        End Sub

        Public Property OrderLocked As Boolean
            Get
                Try
                    ' OrderLocked and OrderLockDateTime are independent columns. Setting the flag
                    ' records no time, and clearing the time leaves the flag as it was, so code
                    ' that locks or unlocks an order writes both itself.
                    Return CType(Me(m_dtOrders.OrderLockedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderLocked' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(m_dtOrders.OrderLockedColumn) = value
            End Set
        End Property

        Public Function IsOrderLockedNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderLockedColumn)
        End Function

        Public Sub SetOrderLockedNull()
            Me(m_dtOrders.OrderLockedColumn) = Convert.DBNull
        End Sub

        Public Property OrderUploaded As Boolean
            Get
                Try
                    ' OrderUploaded is kept apart from OrderExported and OrderPrinted. Each flag
                    ' is written and cleared on its own, and no member here sets one from another.
                    Return CType(Me(m_dtOrders.OrderUploadedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderUploaded' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(m_dtOrders.OrderUploadedColumn) = value
            End Set
        End Property

        Public Function IsOrderUploadedNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderUploadedColumn)
        End Function

        Public Sub SetOrderUploadedNull()
            Me(m_dtOrders.OrderUploadedColumn) = Convert.DBNull
        End Sub

        Public Property OrderUpdatePackedDate As DateTime
            Get
                Try
                    ' The packed date is separate from OrderPackaged and OrderHalfPackaged.
                    ' Changing either flag leaves this date as it was, and a row can carry a
                    ' packed date while both flags are False.
                    Return CType(Me(m_dtOrders.OrderUpdatePackedDateColumn), DateTime)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderUpdatePackedDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As DateTime)
                Me(m_dtOrders.OrderUpdatePackedDateColumn) = value
            End Set
        End Property

        Public Function IsOrderUpdatePackedDateNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderUpdatePackedDateColumn)
        End Function

        Public Sub SetOrderUpdatePackedDateNull()
            Me(m_dtOrders.OrderUpdatePackedDateColumn) = Convert.DBNull
        End Sub

        Public Property OrderItemsOrdered As Decimal
            Get
                Try
                    ' Quantities are Decimal, so fractional amounts such as 2.5 round-trip
                    ' exactly. Assigning the result to an Integer rounds to even, so 2.5 becomes
                    ' 2.
                    Return CType(Me(m_dtOrders.OrderItemsOrderedColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderItemsOrdered' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtOrders.OrderItemsOrderedColumn) = value
            End Set
        End Property

        Public Function IsOrderItemsOrderedNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderItemsOrderedColumn)
        End Function

        Public Sub SetOrderItemsOrderedNull()
            Me(m_dtOrders.OrderItemsOrderedColumn) = Convert.DBNull
        End Sub

        Public Property OrderItemsPicked As Decimal
            Get
                Try
                    ' Picked and ordered quantities are separate cells that this row never
                    ' compares. Picking 7 against 5 ordered stores 7, and any difference, such as
                    ' 5 minus 7 giving -2, is computed by the caller.
                    Return CType(Me(m_dtOrders.OrderItemsPickedColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderItemsPicked' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtOrders.OrderItemsPickedColumn) = value
            End Set
        End Property

        Public Function IsOrderItemsPickedNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderItemsPickedColumn)
        End Function

        Public Sub SetOrderItemsPickedNull()
            Me(m_dtOrders.OrderItemsPickedColumn) = Convert.DBNull
        End Sub

        Public Property OrderTotal As Decimal
            Get
                Try
                    ' The total is read as stored; this row derives nothing from the item
                    ' quantities, the discount or OrderTotalInc, so keeping them consistent is the
                    ' writer's job.
                    Return CType(Me(m_dtOrders.OrderTotalColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderTotal' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtOrders.OrderTotalColumn) = value
            End Set
        End Property

        Public Function IsOrderTotalNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderTotalColumn)
        End Function

        Public Sub SetOrderTotalNull()
            Me(m_dtOrders.OrderTotalColumn) = Convert.DBNull
        End Sub

        Public Property CreditInvoiceNum As String
            Get
                Try
                    ' This column is optional text, so DBNull and stored text are the only states
                    ' this getter tells apart. Test with IsCreditInvoiceNumNull before reading.
                    Return CType(Me(m_dtOrders.CreditInvoiceNumColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CreditInvoiceNum' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                ' An empty string written here counts as a value, so IsCreditInvoiceNumNull
                ' returns False for "". A caller testing for "no credit invoice" must check both
                ' the null state and the empty text.
                Me(m_dtOrders.CreditInvoiceNumColumn) = value
            End Set
        End Property

        Public Function IsCreditInvoiceNumNull() As Boolean
            Return Me.IsNull(m_dtOrders.CreditInvoiceNumColumn)
        End Function

        Public Sub SetCreditInvoiceNumNull()
            Me(m_dtOrders.CreditInvoiceNumColumn) = Convert.DBNull
        End Sub

        Public Property CreditNote As String
            Get
                Try
                    ' CreditNote is read and written separately from OrderNote. Of the two, only
                    ' CreditNote has null helpers, so it is the only note column that can be
                    ' tested or cleared through a typed call.
                    Return CType(Me(m_dtOrders.CreditNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CreditNote' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(m_dtOrders.CreditNoteColumn) = value
            End Set
        End Property

        Public Function IsCreditNoteNull() As Boolean
            Return Me.IsNull(m_dtOrders.CreditNoteColumn)
        End Function

        Public Sub SetCreditNoteNull()
            Me(m_dtOrders.CreditNoteColumn) = Convert.DBNull
        End Sub

        Public Property CreditReasonID As Integer
            Get
                Try
                    ' The reason ID is a bare number, and no lookup happens in this property. An
                    ' ID with no matching reason is stored and read back unchanged.
                    Return CType(Me(m_dtOrders.CreditReasonIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CreditReasonID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(m_dtOrders.CreditReasonIDColumn) = value
            End Set
        End Property

        Public Function IsCreditReasonIDNull() As Boolean
            Return Me.IsNull(m_dtOrders.CreditReasonIDColumn)
        End Function

        Public Sub SetCreditReasonIDNull()
            Me(m_dtOrders.CreditReasonIDColumn) = Convert.DBNull
        End Sub

        Public Property SalesRepID As Integer
            Get
                Try
                    ' SalesRepID, like FreightCompanyID and OrdersLocationID below, is an Integer
                    ' key that these properties do not check against any other table. A value such
                    ' as 0 is stored and returned like any other number, and only DBNull counts as
                    ' empty.
                    Return CType(Me(m_dtOrders.SalesRepIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SalesRepID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(m_dtOrders.SalesRepIDColumn) = value
            End Set
        End Property

        Public Function IsSalesRepIDNull() As Boolean
            Return Me.IsNull(m_dtOrders.SalesRepIDColumn)
        End Function

        Public Sub SetSalesRepIDNull()
            Me(m_dtOrders.SalesRepIDColumn) = Convert.DBNull
        End Sub

        Public Property FreightCompanyID As Integer
            Get
                Try
                    Return CType(Me(m_dtOrders.FreightCompanyIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'FreightCompanyID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(m_dtOrders.FreightCompanyIDColumn) = value
            End Set
        End Property

        Public Function IsFreightCompanyIDNull() As Boolean
            Return Me.IsNull(m_dtOrders.FreightCompanyIDColumn)
        End Function

        Public Sub SetFreightCompanyIDNull()
            Me(m_dtOrders.FreightCompanyIDColumn) = Convert.DBNull
        End Sub

        Public Property OrderDiscount As Decimal
            Get
                Try
                    ' The discount and OrderTotal each have their own null helpers. Either can be
                    ' DBNull while the other holds a value, so code that combines them must test
                    ' both before reading.
                    Return CType(Me(m_dtOrders.OrderDiscountColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderDiscount' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtOrders.OrderDiscountColumn) = value
            End Set
        End Property

        Public Function IsOrderDiscountNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderDiscountColumn)
        End Function

        Public Sub SetOrderDiscountNull()
            Me(m_dtOrders.OrderDiscountColumn) = Convert.DBNull
        End Sub

        Public Property OrdersLocationID As Integer
            Get
                Try
                    Return CType(Me(m_dtOrders.OrdersLocationIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrdersLocationID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(m_dtOrders.OrdersLocationIDColumn) = value
            End Set
        End Property

        Public Function IsOrdersLocationIDNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrdersLocationIDColumn)
        End Function

        Public Sub SetOrdersLocationIDNull()
            Me(m_dtOrders.OrdersLocationIDColumn) = Convert.DBNull
        End Sub

        Public Property OrderPrinted As Boolean
            Get
                Try
                    ' No member of this row sets OrderPrinted as a side effect. A caller that
                    ' prints the order must assign it, and DBNull here means the flag was never
                    ' written or was later cleared.
                    Return CType(Me(m_dtOrders.OrderPrintedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderPrinted' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(m_dtOrders.OrderPrintedColumn) = value
            End Set
        End Property

        Public Function IsOrderPrintedNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderPrintedColumn)
        End Function

        Public Sub SetOrderPrintedNull()
            Me(m_dtOrders.OrderPrintedColumn) = Convert.DBNull
        End Sub

        Public Property OrderExportedDate As DateTime
            Get
                Try
                    ' This date has no fallback either: an unset export time throws. A list that
                    ' shows export dates must call IsOrderExportedDateNull for each row before
                    ' reading.
                    Return CType(Me(m_dtOrders.OrderExportedDateColumn), DateTime)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderExportedDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As DateTime)
                Me(m_dtOrders.OrderExportedDateColumn) = value
            End Set
        End Property

        Public Function IsOrderExportedDateNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderExportedDateColumn)
        End Function

        Public Sub SetOrderExportedDateNull()
            Me(m_dtOrders.OrderExportedDateColumn) = Convert.DBNull
        End Sub

        Public Property OrderSource As String
            Get
                Try
                    ' OrderSource is optional text returned exactly as stored. An empty source and
                    ' a DBNull source are two different states, and only the second makes this
                    ' getter throw.
                    Return CType(Me(m_dtOrders.OrderSourceColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderSource' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(m_dtOrders.OrderSourceColumn) = value
            End Set
        End Property

        Public Function IsOrderSourceNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderSourceColumn)
        End Function

        Public Sub SetOrderSourceNull()
            Me(m_dtOrders.OrderSourceColumn) = Convert.DBNull
        End Sub

        Public Property OrderTotalInc As Decimal
            Get
                Try
                    ' This value is read independently of OrderTotal, and the row stores whatever
                    ' inclusive total is written. With OrderTotal 100 and OrderTotalInc 110,
                    ' setting OrderTotal to 90 afterwards leaves OrderTotalInc at 110.
                    Return CType(Me(m_dtOrders.OrderTotalIncColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderTotalInc' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtOrders.OrderTotalIncColumn) = value
            End Set
        End Property

        Public Function IsOrderTotalIncNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderTotalIncColumn)
        End Function

        Public Sub SetOrderTotalIncNull()
            Me(m_dtOrders.OrderTotalIncColumn) = Convert.DBNull
        End Sub

        Public Property OrderCreditID As Decimal
            Get
                Try
                    ' This ID is held as Decimal, unlike the Integer IDs above. Narrowing it with
                    ' CInt rounds to even, so 15.5 becomes 16; compare it as Decimal where the
                    ' exact value matters.
                    Return CType(Me(m_dtOrders.OrderCreditIDColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderCreditID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                ' An Integer passed here widens to Decimal without loss. Writing 15 reads back as
                ' 15, which compares equal to the Integer 15.
                Me(m_dtOrders.OrderCreditIDColumn) = value
            End Set
        End Property

        Public Function IsOrderCreditIDNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderCreditIDColumn)
        End Function

        Public Sub SetOrderCreditIDNull()
            Me(m_dtOrders.OrderCreditIDColumn) = Convert.DBNull
        End Sub

        Public Property OrderFreshCarton As Integer
            Get
                Try
                    ' The fresh and frozen carton counts are independent cells with their own null
                    ' helpers, so one can be DBNull while the other holds a number. Summing them
                    ' needs both IsOrderFreshCartonNull and IsOrderFrozenCartonNull.
                    Return CType(Me(m_dtOrders.OrderFreshCartonColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderFreshCarton' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(m_dtOrders.OrderFreshCartonColumn) = value
            End Set
        End Property

        Public Function IsOrderFreshCartonNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderFreshCartonColumn)
        End Function

        Public Sub SetOrderFreshCartonNull()
            Me(m_dtOrders.OrderFreshCartonColumn) = Convert.DBNull
        End Sub

        Public Property OrderFrozenCarton As Integer
            Get
                Try
                    Return CType(Me(m_dtOrders.OrderFrozenCartonColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderFrozenCarton' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(m_dtOrders.OrderFrozenCartonColumn) = value
            End Set
        End Property

        Public Function IsOrderFrozenCartonNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderFrozenCartonColumn)
        End Function

        Public Sub SetOrderFrozenCartonNull()
            Me(m_dtOrders.OrderFrozenCartonColumn) = Convert.DBNull
        End Sub

        Public Property OrderPalletCount As Integer
            Get
                Try
                    ' Setting the pallet count leaves the hook and carton counts unchanged. A
                    ' stored 0 is a real count, distinct from DBNull, so IsOrderPalletCountNull
                    ' returns False for it.
                    Return CType(Me(m_dtOrders.OrderPalletCountColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderPalletCount' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(m_dtOrders.OrderPalletCountColumn) = value
            End Set
        End Property

        Public Function IsOrderPalletCountNull() As Boolean
            Return Me.IsNull(m_dtOrders.OrderPalletCountColumn)
        End Function

        Public Sub SetOrderPalletCountNull()
            Me(m_dtOrders.OrderPalletCountColumn) = Convert.DBNull
        End Sub

        Public Property OrderIsFromStore As Boolean
            Get
                Try
                    ' Like the other optional columns, this throws StrongTypingException when the
                    ' cell is empty, but the row has no Is or Set helper for it. Test with
                    ' IsNull(m_dtOrders.OrderIsFromStoreColumn) before reading, and assign
                    ' Convert.DBNull to clear it.
                    Return CType(Me(m_dtOrders.OrderIsFromStoreColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderIsFromStore' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                ' Writing either True or False fills the cell. After that, only a direct
                ' Convert.DBNull assignment through the indexer can empty it, because this column
                ' has no Set...Null method.
                Me(m_dtOrders.OrderIsFromStoreColumn) = value
            End Set
        End Property

    End Class

End Class

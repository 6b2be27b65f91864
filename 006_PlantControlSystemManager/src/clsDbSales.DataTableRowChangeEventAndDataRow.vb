' Defines a strongly typed sales table and its row class on top of ADO.NET, plus the argument type
' for its row events. The table builds 22 columns in a fixed order and makes every row it creates
' a clsDrSales. Each row reaches its cells through the owning table's column accessors, so a row
' and its table always work as a pair. Nullable columns get a typed property that turns a DBNull
' read into a StrongTypingException, plus a pair of Is...Null and Set...Null helpers. Each row
' event is raised first through the base DataTable and then again as a typed event carrying the
' clsDrSales row.
Imports System.Data.SqlTypes
Imports PlantControlSystemManager.clsDbConnection

Partial Friend NotInheritable Class clsDbSales

    Partial Friend Class clsDtSales
        Inherits System.Data.TypedTableBase(Of clsDrSales)

        ''' <summary>
        ''' Builds the schema by creating and adding each column in turn, so the order of
        ''' Columns.Add fixes the ordinals: fldSaleID is ordinal 0, fldCustomerID is 3, and
        ''' SaleInTenderTimestampUtc is 21. Code that reads cells by position or through ItemArray
        ''' depends on this order, so a new column should go at the end. MappingType.Element makes
        ''' each column a child element when the table is written as XML. The schema must be
        ''' complete before rows are created, because new rows take one slot per column.
        ''' </summary>
        Private Sub InitClass()
            ' Initiate the Columns
            Me.m_dcfldSaleID = New DataColumn(FieldNamefldSaleID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            ' fldSaleID, fldSaleDateTime, fldCustomerID and fldSaleMoneyReceived are the only four
            ' columns with AllowDBNull False. A row that still holds DBNull in any of them is
            ' rejected with NoNullAllowedException when it is added to the table or when such a
            ' value is stored after it joins.
            Me.m_dcfldSaleID.AllowDBNull = False
            Columns.Add(Me.m_dcfldSaleID)
            Me.m_dcfldSaleDateTime = New DataColumn(FieldNamefldSaleDateTime, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleDateTime.AllowDBNull = False
            Columns.Add(Me.m_dcfldSaleDateTime)
            Me.m_dcfldOperatorCode = New DataColumn(FieldNamefldOperatorCode, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            ' Every column from here on accepts DBNull, so its row property catches the failed
            ' cast and the row also gets Is...Null and Set...Null helpers.
            Me.m_dcfldOperatorCode.AllowDBNull = True
            Columns.Add(Me.m_dcfldOperatorCode)
            Me.m_dcfldCustomerID = New DataColumn(FieldNamefldCustomerID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldCustomerID.AllowDBNull = False
            Columns.Add(Me.m_dcfldCustomerID)
            Me.m_dcfldSaleMoneyReceived = New DataColumn(FieldNamefldSaleMoneyReceived, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleMoneyReceived.AllowDBNull = False
            Columns.Add(Me.m_dcfldSaleMoneyReceived)
            Me.m_dcfldDiscountResonID = New DataColumn(FieldNamefldDiscountResonID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldDiscountResonID.AllowDBNull = True
            Columns.Add(Me.m_dcfldDiscountResonID)
            Me.m_dcfldDiscountTypeID = New DataColumn(FieldNamefldDiscountTypeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldDiscountTypeID.AllowDBNull = True
            Columns.Add(Me.m_dcfldDiscountTypeID)
            Me.m_dcfldSaleDiscount = New DataColumn(FieldNamefldSaleDiscount, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleDiscount.AllowDBNull = True
            Columns.Add(Me.m_dcfldSaleDiscount)
            ' MaxLength is left at its default, so the table sets no length limit on this string
            ' and will not truncate it. Any width limit applies only where the data is stored.
            Me.m_dcfldSaleInvoiceNumber = New DataColumn(FieldNamefldSaleInvoiceNumber, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleInvoiceNumber.AllowDBNull = True
            Columns.Add(Me.m_dcfldSaleInvoiceNumber)
            Me.m_dcfldSaleMarkDown = New DataColumn(FieldNamefldSaleMarkDown, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleMarkDown.AllowDBNull = True
            Columns.Add(Me.m_dcfldSaleMarkDown)
            Me.m_dcfldSaleComputerName = New DataColumn(FieldNamefldSaleComputerName, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleComputerName.AllowDBNull = True
            Columns.Add(Me.m_dcfldSaleComputerName)
            Me.m_dcfldSalesShiftID = New DataColumn(FieldNamefldSalesShiftID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSalesShiftID.AllowDBNull = True
            Columns.Add(Me.m_dcfldSalesShiftID)
            Me.m_dcfldSaleGrandTotalEx = New DataColumn(FieldNamefldSaleGrandTotalEx, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleGrandTotalEx.AllowDBNull = True
            Columns.Add(Me.m_dcfldSaleGrandTotalEx)
            Me.m_dcfldSaleHoldComment = New DataColumn(FieldNamefldSaleHoldComment, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleHoldComment.AllowDBNull = True
            Columns.Add(Me.m_dcfldSaleHoldComment)
            ' A nullable Boolean has three states: True, False and DBNull. A caller that wants to
            ' treat DBNull as False must call IsfldSaledHoldNull first, because reading
            ' fldSaledHold on DBNull throws.
            Me.m_dcfldSaledHold = New DataColumn(FieldNamefldSaledHold, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaledHold.AllowDBNull = True
            Columns.Add(Me.m_dcfldSaledHold)
            Me.m_dcfldSalePostcode = New DataColumn(FieldNamefldSalePostcode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSalePostcode.AllowDBNull = True
            Columns.Add(Me.m_dcfldSalePostcode)
            Me.m_dcfldSaleComplete = New DataColumn(FieldNamefldSaleComplete, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleComplete.AllowDBNull = True
            Columns.Add(Me.m_dcfldSaleComplete)
            Me.m_dcfldSaleInTender = New DataColumn(FieldNamefldSaleInTender, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleInTender.AllowDBNull = True
            Columns.Add(Me.m_dcfldSaleInTender)
            Me.m_dcfldSaleTaxTotal = New DataColumn(FieldNamefldSaleTaxTotal, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleTaxTotal.AllowDBNull = True
            Columns.Add(Me.m_dcfldSaleTaxTotal)
            Me.m_dcfldSaleExported = New DataColumn(FieldNamefldSaleExported, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSaleExported.AllowDBNull = True
            Columns.Add(Me.m_dcfldSaleExported)
            ' The last two columns have no fld prefix, and their row accessors follow the same
            ' naming.
            Me.m_dcSaleNotes = New DataColumn(FieldNameSaleNotes, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSaleNotes.AllowDBNull = True
            Columns.Add(Me.m_dcSaleNotes)
            Me.m_dcSaleInTenderTimestampUtc = New DataColumn(FieldNameSaleInTenderTimestampUtc, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcSaleInTenderTimestampUtc.AllowDBNull = True
            Columns.Add(Me.m_dcSaleInTenderTimestampUtc)
        End Sub

        ''' <summary>
        ''' NewRow calls back into NewRowFromBuilder below, so the cast here cannot fail. The
        ''' returned row is detached, and every cell still holds its column default (DBNull here).
        ''' Set the four required columns before passing the row to Rows.Add.
        ''' </summary>
        Public Function NewSalesRow() As clsDrSales
            Return CType(NewRow, clsDrSales)
        End Function

        ''' <summary>
        ''' The base DataTable calls this for every row it builds, whether through NewRow, a fill, a
        ''' merge or a load. That is why every row in this table can be cast to clsDrSales.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New clsDrSales(builder)
        End Function

        ''' <summary>
        ''' The base DataTable uses this type when it allocates row arrays, for example in results
        ''' from Select. Such arrays can therefore hold clsDrSales without conversion.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrSales)
        End Function

        ''' <summary>
        ''' The base event is raised first, so handlers attached to the untyped RowChanged run
        ''' before handlers of the typed SalesRowChanged. Because of the cast, e.Row is handed on as
        ''' a clsDrSales.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent SalesRowChanged(Me, New clsDtSalesRowChangeEventArgs(CType(e.Row, clsDrSales), e.Action))
        End Sub

        ''' <summary>
        ''' The Changing step runs before the new value is committed. An exception from any handler,
        ''' untyped or typed, propagates out of the assignment and the change is not applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent SalesRowChanging(Me, New clsDtSalesRowChangeEventArgs(CType(e.Row, clsDrSales), e.Action))
        End Sub

        ''' <summary>
        ''' Raised after a row has been marked deleted. Reading its current values in a handler then
        ''' throws, and only the Original version is readable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent SalesRowDeleted(Me, New clsDtSalesRowChangeEventArgs(CType(e.Row, clsDrSales), e.Action))
        End Sub

        ''' <summary>
        ''' Raised before the delete takes effect, so handlers can still read the row's current
        ''' values here.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent SalesRowDeleting(Me, New clsDtSalesRowChangeEventArgs(CType(e.Row, clsDrSales), e.Action))
        End Sub

        ''' <summary>
        ''' DataRowCollection.Remove deletes the row and accepts the change at once. The row leaves
        ''' the table without being kept as a pending delete, so a later adapter update will not
        ''' delete it at the source. Call Delete on the row when the delete has to be sent to the
        ''' source.
        ''' </summary>
        Public Sub RemoveSalesRow(row As clsDrSales)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' This delegate matches the four typed row events raised above, so their handlers receive
        ''' the row already typed.
        ''' </summary>
        Public Delegate Sub SalesRowChangeEventHandler(sender As Object, e As clsDtSalesRowChangeEventArgs)
    End Class

    ''' <summary>
    ''' A typed row that exposes each sales column as a property. Required columns cast directly,
    ''' and nullable ones wrap the cast and offer Is...Null and Set...Null helpers.
    ''' </summary>
    Friend Class clsDrSales
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Holds the owning table, so each property can look up its column object instead of using
        ''' a name or ordinal.
        ''' </summary>
        Private m_dtSales As clsDtSales

        ''' <summary>
        ''' DataRowBuilder links the row to its table before MyBase.New returns, so Me.Table is
        ''' valid here. The cast succeeds because only clsDtSales creates this row type.
        ''' </summary>
        Friend Sub New(rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtSales = CType(Me.Table, clsDtSales)
        End Sub

        ''' <summary>
        ''' Required columns have no Try block. If the row is still new and the cell holds DBNull,
        ''' the getter throws a plain InvalidCastException, not a StrongTypingException.
        ''' </summary>
        Public Property fldSaleID As Long
            Get
                Return CType(Me(Me.m_dtSales.fldSaleIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtSales.fldSaleIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Also a required column, so the same unguarded cast applies to a row that has not yet
        ''' been filled.
        ''' </summary>
        Public Property fldSaleDateTime As Date
            Get
                Return CType(Me(Me.m_dtSales.fldSaleDateTimeColumn), Date)
            End Get
            Set(value As Date)
                Me(Me.m_dtSales.fldSaleDateTimeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' When the cell holds DBNull, the cast throws InvalidCastException. It is rethrown as
        ''' StrongTypingException with the cast error as the inner exception. For example, after
        ''' SetfldOperatorCodeNull, reading fldOperatorCode throws, while IsfldOperatorCodeNull
        ''' returns True.
        ''' </summary>
        Public Property fldOperatorCode As Short
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldOperatorCodeColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldOperatorCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Short)
                Me(Me.m_dtSales.fldOperatorCodeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Call this before reading the property. It is the only read here that does not throw on
        ''' DBNull.
        ''' </summary>
        Public Function IsfldOperatorCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldOperatorCodeColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull.Value through the indexer, so it raises the same Changing and Changed
        ''' events as any other assignment.
        ''' </summary>
        Public Sub SetfldOperatorCodeNull()
            Me(Me.m_dtSales.fldOperatorCodeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Required column, so a value read here needs no null check once the row is in the table.
        ''' </summary>
        Public Property fldCustomerID As Long
            Get
                Return CType(Me(Me.m_dtSales.fldCustomerIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtSales.fldCustomerIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Required Decimal column with no try block, like fldSaleID.
        ''' </summary>
        Public Property fldSaleMoneyReceived As Decimal
            Get
                Return CType(Me(Me.m_dtSales.fldSaleMoneyReceivedColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtSales.fldSaleMoneyReceivedColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Same guarded pattern as fldOperatorCode, but for a 64-bit value.
        ''' </summary>
        Public Property fldDiscountResonID As Long
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldDiscountResonIDColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldDiscountResonID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Long)
                Me(Me.m_dtSales.fldDiscountResonIDColumn) = value
            End Set
        End Property

        Public Function IsfldDiscountResonIDNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldDiscountResonIDColumn)
        End Function

        Public Sub SetfldDiscountResonIDNull()
            Me(Me.m_dtSales.fldDiscountResonIDColumn) = System.Convert.DBNull
        End Sub

        Public Property fldDiscountTypeID As Long
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldDiscountTypeIDColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldDiscountTypeID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Long)
                Me(Me.m_dtSales.fldDiscountTypeIDColumn) = value
            End Set
        End Property

        Public Function IsfldDiscountTypeIDNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldDiscountTypeIDColumn)
        End Function

        Public Sub SetfldDiscountTypeIDNull()
            Me(Me.m_dtSales.fldDiscountTypeIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' DBNull here is not 0. A discount that was never set reads as an exception, so callers
        ''' needing 0 must test IsfldSaleDiscountNull first.
        ''' </summary>
        Public Property fldSaleDiscount As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSaleDiscountColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleDiscount' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtSales.fldSaleDiscountColumn) = value
            End Set
        End Property

        Public Function IsfldSaleDiscountNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSaleDiscountColumn)
        End Function

        Public Sub SetfldSaleDiscountNull()
            Me(Me.m_dtSales.fldSaleDiscountColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' An empty string and DBNull are different states here. The empty string reads back
        ''' normally, while DBNull makes the getter throw.
        ''' </summary>
        Public Property fldSaleInvoiceNumber As String
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSaleInvoiceNumberColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleInvoiceNumber' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtSales.fldSaleInvoiceNumberColumn) = value
            End Set
        End Property

        Public Function IsfldSaleInvoiceNumberNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSaleInvoiceNumberColumn)
        End Function

        Public Sub SetfldSaleInvoiceNumberNull()
            Me(Me.m_dtSales.fldSaleInvoiceNumberColumn) = System.Convert.DBNull
        End Sub

        Public Property fldSaleMarkDown As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSaleMarkDownColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleMarkDown' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtSales.fldSaleMarkDownColumn) = value
            End Set
        End Property

        Public Function IsfldSaleMarkDownNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSaleMarkDownColumn)
        End Function

        Public Sub SetfldSaleMarkDownNull()
            Me(Me.m_dtSales.fldSaleMarkDownColumn) = System.Convert.DBNull
        End Sub

        Public Property fldSaleComputerName As String
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSaleComputerNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleComputerName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtSales.fldSaleComputerNameColumn) = value
            End Set
        End Property

        Public Function IsfldSaleComputerNameNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSaleComputerNameColumn)
        End Function

        Public Sub SetfldSaleComputerNameNull()
            Me(Me.m_dtSales.fldSaleComputerNameColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Nullable 64-bit value read through the same try/catch wrapper as the other optional IDs.
        ''' </summary>
        Public Property fldSalesShiftID As Long
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSalesShiftIDColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSalesShiftID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Long)
                Me(Me.m_dtSales.fldSalesShiftIDColumn) = value
            End Set
        End Property

        Public Function IsfldSalesShiftIDNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSalesShiftIDColumn)
        End Function

        Public Sub SetfldSalesShiftIDNull()
            Me(Me.m_dtSales.fldSalesShiftIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Nullable Decimal, so a missing total reads as an exception, not 0.
        ''' </summary>
        Public Property fldSaleGrandTotalEx As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSaleGrandTotalExColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleGrandTotalEx' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtSales.fldSaleGrandTotalExColumn) = value
            End Set
        End Property

        Public Function IsfldSaleGrandTotalExNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSaleGrandTotalExColumn)
        End Function

        Public Sub SetfldSaleGrandTotalExNull()
            Me(Me.m_dtSales.fldSaleGrandTotalExColumn) = System.Convert.DBNull
        End Sub

        Public Property fldSaleHoldComment As String
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSaleHoldCommentColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleHoldComment' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtSales.fldSaleHoldCommentColumn) = value
            End Set
        End Property

        Public Function IsfldSaleHoldCommentNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSaleHoldCommentColumn)
        End Function

        Public Sub SetfldSaleHoldCommentNull()
            Me(Me.m_dtSales.fldSaleHoldCommentColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' For the three-state Boolean, reading DBNull throws here rather than returning False.
        ''' </summary>
        Public Property fldSaledHold As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSaledHoldColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaledHold' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(Me.m_dtSales.fldSaledHoldColumn) = value
            End Set
        End Property

        Public Function IsfldSaledHoldNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSaledHoldColumn)
        End Function

        Public Sub SetfldSaledHoldNull()
            Me(Me.m_dtSales.fldSaledHoldColumn) = System.Convert.DBNull
        End Sub

        Public Property fldSalePostcode As String
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSalePostcodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSalePostcode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtSales.fldSalePostcodeColumn) = value
            End Set
        End Property

        Public Function IsfldSalePostcodeNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSalePostcodeColumn)
        End Function

        Public Sub SetfldSalePostcodeNull()
            Me(Me.m_dtSales.fldSalePostcodeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same three-state rule as fldSaledHold: check IsfldSaleCompleteNull before treating the
        ''' value as False.
        ''' </summary>
        Public Property fldSaleComplete As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSaleCompleteColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleComplete' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(Me.m_dtSales.fldSaleCompleteColumn) = value
            End Set
        End Property

        Public Function IsfldSaleCompleteNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSaleCompleteColumn)
        End Function

        Public Sub SetfldSaleCompleteNull()
            Me(Me.m_dtSales.fldSaleCompleteColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' An optional text column using the same DBNull-to-StrongTypingException wrapper.
        ''' </summary>
        Public Property fldSaleInTender As String
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSaleInTenderColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleInTender' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtSales.fldSaleInTenderColumn) = value
            End Set
        End Property

        Public Function IsfldSaleInTenderNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSaleInTenderColumn)
        End Function

        Public Sub SetfldSaleInTenderNull()
            Me(Me.m_dtSales.fldSaleInTenderColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Nullable Decimal: a missing value and 0 stay distinct, as with fldSaleGrandTotalEx.
        ''' </summary>
        Public Property fldSaleTaxTotal As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSaleTaxTotalColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleTaxTotal' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtSales.fldSaleTaxTotalColumn) = value
            End Set
        End Property

        Public Function IsfldSaleTaxTotalNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSaleTaxTotalColumn)
        End Function

        Public Sub SetfldSaleTaxTotalNull()
            Me(Me.m_dtSales.fldSaleTaxTotalColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Three-state Boolean like fldSaleComplete, so DBNull has to be tested separately.
        ''' </summary>
        Public Property fldSaleExported As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtSales.fldSaleExportedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleExported' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(Me.m_dtSales.fldSaleExportedColumn) = value
            End Set
        End Property

        Public Function IsfldSaleExportedNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.fldSaleExportedColumn)
        End Function

        Public Sub SetfldSaleExportedNull()
            Me(Me.m_dtSales.fldSaleExportedColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The getter throws on DBNull rather than returning an empty string.
        ''' </summary>
        Public Property SaleNotes As String
            Get
                Try
                    Return CType(Me(Me.m_dtSales.SaleNotesColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SaleNotes' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtSales.SaleNotesColumn) = value
            End Set
        End Property

        Public Function IsSaleNotesNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.SaleNotesColumn)
        End Function

        Public Sub SetSaleNotesNull()
            Me(Me.m_dtSales.SaleNotesColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A DBNull cell cannot be cast to Date, so the catch covers the unset case. The property
        ''' does not convert time zones, so whatever Date is stored here is returned unchanged.
        ''' </summary>
        Public Property SaleInTenderTimestampUtc As Date
            Get
                Try
                    Return CType(Me(Me.m_dtSales.SaleInTenderTimestampUtcColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SaleInTenderTimestampUtc' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Date)
                Me(Me.m_dtSales.SaleInTenderTimestampUtcColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' This is the only way to tell an unset timestamp apart from a stored one without catching
        ''' an exception.
        ''' </summary>
        Public Function IsSaleInTenderTimestampUtcNull() As Boolean
            Return Me.IsNull(Me.m_dtSales.SaleInTenderTimestampUtcColumn)
        End Function

        ''' <summary>
        ''' Clearing the timestamp goes through the indexer, so the row's change events fire as for
        ''' any other write.
        ''' </summary>
        Public Sub SetSaleInTenderTimestampUtcNull()
            Me(Me.m_dtSales.SaleInTenderTimestampUtcColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the typed row and the action of a single change to the typed event handlers.
    ''' </summary>
    Friend Class clsDtSalesRowChangeEventArgs
        Inherits System.EventArgs

        ''' <summary>
        ''' Set once in the constructor and exposed read-only, so handlers cannot replace the row
        ''' they are given.
        ''' </summary>
        Private eventRow As clsDrSales

        Private eventAction As DataRowAction

        ''' <summary>
        ''' Both values are captured when the event is raised.
        ''' </summary>
        Public Sub New(row As clsDrSales, action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' The same row object that the table changed, not a copy, so writes made through it in a
        ''' handler affect the table.
        ''' </summary>
        Public ReadOnly Property Row As clsDrSales
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The kind of change, such as Add, Change, Delete or Commit, copied from the base
        ''' DataRowChangeEventArgs.
        ''' </summary>
        Public ReadOnly Property Action As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class

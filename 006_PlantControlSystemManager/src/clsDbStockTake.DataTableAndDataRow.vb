' Defines a strongly typed stock-take table and row class on top of ADO.NET's DataTable and
' DataRow. The table's InitClass creates nineteen columns in a fixed order and caches each
' DataColumn in a field; InitVars re-reads those fields by column name, and Clone runs it on every
' copy. Callers add rows either as a prebuilt row or from nineteen values copied by position into
' ItemArray. The table's NewRowFromBuilder makes each row it creates a clsDrStockTake, which
' caches its owning table and reads and writes values through that table's column properties. The
' first ten columns reject DBNull and the other nine accept it; nullable values have getters that
' turn a DBNull cast failure into a StrongTypingException, plus Is...Null checks and Set...Null
' writers. Row change and delete notifications are raised again as typed events that carry the row
' already cast to the row class.
Friend NotInheritable Partial Class clsDbStockTake

    Friend Partial Class clsDtStockTake
        Inherits TypedTableBase(Of clsDrStockTake)

        'All Columns

        'Column Properties
        ReadOnly Property fldStockTakeProductQtyCurrentColumn() As DataColumn
            Get
                ' Each column property hands back the DataColumn cached by InitClass or InitVars,
                ' so row accessors can index by column object rather than look the column up by
                ' name on every read or write.
                Return m_dcfldStockTakeProductQtyCurrent
            End Get
        End Property
        ReadOnly Property fldStockTakeProductWeightCurrentColumn() As DataColumn
            Get
                Return m_dcfldStockTakeProductWeightCurrent
            End Get
        End Property
        ReadOnly Property fldStockTakeProductSpecieColumn() As DataColumn
            Get
                Return m_dcfldStockTakeProductSpecie
            End Get
        End Property
        ReadOnly Property fldStockTakeDateColumn() As DataColumn
            Get
                Return m_dcfldStockTakeDate
            End Get
        End Property
        ReadOnly Property fldStockTakeSerialColumn() As DataColumn
            Get
                Return m_dcfldStockTakeSerial
            End Get
        End Property
        ReadOnly Property fldStockTakeLocationIDColumn() As DataColumn
            Get
                Return m_dcfldStockTakeLocationID
            End Get
        End Property
        ReadOnly Property StockTakeScannedCodeColumn() As DataColumn
            Get
                Return m_dcStockTakeScannedCode
            End Get
        End Property


        Public ReadOnly Property Count() As Integer
            Get
                ' Counts every row in the collection, including rows marked Deleted but not yet
                ' accepted, because it reads Rows.Count directly.
                Return Rows.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrStockTake
            Get
                ' Indexes the underlying Rows collection, so a table with 3 rows accepts indexes 0
                ' to 2, and index 3 throws from the collection. The cast holds because
                ' NewRowFromBuilder builds each row as clsDrStockTake.
                Return CType(Rows(index), clsDrStockTake)
            End Get
        End Property
        Public Sub AddStockTakeRow(ByVal row As clsDrStockTake)
            ' The row should come from NewStockTakeRow on this same table; DataRowCollection.Add
            ' rejects a row that belongs to another table or is already in a collection.
            Rows.Add(row)
        End Sub
        Public Function AddStockTakeRow(ByVal fldStockTakeID As Long, ByVal fldStockTakeProductDescription As String, ByVal fldStockTakeProductPackage As String, ByVal fldStockTakeProductWeight As Decimal, ByVal fldStockTakeProductQty As Integer, ByVal fldStockTakeProductCode As String, ByVal fldStockTakeProductBarCode As String, ByVal fldStockTakeGrade As String, ByVal fldStockTakeBBD As Date, ByVal fldStockTakeEAN As Long, ByVal fldStockTakeProductPrice As Decimal, ByVal fldStockTakeProductType As String, ByVal fldStockTakeProductQtyCurrent As Integer, ByVal fldStockTakeProductWeightCurrent As Decimal, ByVal fldStockTakeProductSpecie As String, ByVal fldStockTakeDate As Date, ByVal fldStockTakeSerial As Long, ByVal fldStockTakeLocationID As Long, ByVal StockTakeScannedCode As String) As clsDrStockTake
            ' NewRow goes through NewRowFromBuilder, so the result is already a clsDrStockTake
            ' that has cached this table.
            Dim rowclsDrStockTake As clsDrStockTake = CType(NewRow(), clsDrStockTake)
            ' The array order must match the order in which InitClass adds the columns, because
            ' ItemArray assigns by position. For example, the 13th value,
            ' fldStockTakeProductQtyCurrent, lands at index 12, the 13th column created.
            ' Reordering either list would silently store values in the wrong columns.
            Dim columnValuesArray() As Object = New Object() {fldStockTakeID, fldStockTakeProductDescription, fldStockTakeProductPackage, fldStockTakeProductWeight, fldStockTakeProductQty, fldStockTakeProductCode, fldStockTakeProductBarCode, fldStockTakeGrade, fldStockTakeBBD, fldStockTakeEAN, fldStockTakeProductPrice, fldStockTakeProductType, fldStockTakeProductQtyCurrent, fldStockTakeProductWeightCurrent, fldStockTakeProductSpecie, fldStockTakeDate, fldStockTakeSerial, fldStockTakeLocationID, StockTakeScannedCode}
            ' Setting ItemArray checks each value against its column type and the AllowDBNull
            ' rules. A Nothing string in one of the first ten columns makes the assignment fail
            ' before the row is added.
            rowclsDrStockTake.ItemArray = columnValuesArray
            ' Adding the row raises the RowChanging and RowChanged notifications with
            ' DataRowAction.Add, which the overrides below forward as typed events.
            Rows.Add(rowclsDrStockTake)
            Return rowclsDrStockTake
        End Function
        Public Overrides Function Clone() As DataTable
            ' The base Clone copies the schema into a new instance obtained from CreateInstance,
            ' which is why the result can be cast to clsDtStockTake.
            Dim cln As clsDtStockTake = CType(MyBase.Clone, clsDtStockTake)
            ' The cached column fields of the copy must be rebound to the copy's own columns by
            ' name. Otherwise its row accessors would use whatever those fields held after
            ' construction instead of the cloned columns.
            cln.InitVars()
            Return cln
        End Function
        Protected Overrides Function CreateInstance() As DataTable
            ' The DataTable machinery calls this whenever it needs an empty table of the same
            ' kind, as Clone does. Returning the typed class keeps copies typed.
            Return New clsDtStockTake()
        End Function
        Friend Sub InitVars()
            ' DataColumnCollection returns Nothing for a name it does not hold, so a schema
            ' without one of these columns leaves that field empty, and the matching accessors
            ' fail only when first used.
            m_dcfldStockTakeID = Columns(FieldNamefldStockTakeID)
            m_dcfldStockTakeProductDescription = Columns(FieldNamefldStockTakeProductDescription)
            m_dcfldStockTakeProductPackage = Columns(FieldNamefldStockTakeProductPackage)
            m_dcfldStockTakeProductWeight = Columns(FieldNamefldStockTakeProductWeight)
            m_dcfldStockTakeProductQty = Columns(FieldNamefldStockTakeProductQty)
            m_dcfldStockTakeProductCode = Columns(FieldNamefldStockTakeProductCode)
            m_dcfldStockTakeProductBarCode = Columns(FieldNamefldStockTakeProductBarCode)
            m_dcfldStockTakeGrade = Columns(FieldNamefldStockTakeGrade)
            m_dcfldStockTakeBBD = Columns(FieldNamefldStockTakeBBD)
            m_dcfldStockTakeEAN = Columns(FieldNamefldStockTakeEAN)
            m_dcfldStockTakeProductPrice = Columns(FieldNamefldStockTakeProductPrice)
            m_dcfldStockTakeProductType = Columns(FieldNamefldStockTakeProductType)
            m_dcfldStockTakeProductQtyCurrent = Columns(FieldNamefldStockTakeProductQtyCurrent)
            m_dcfldStockTakeProductWeightCurrent = Columns(FieldNamefldStockTakeProductWeightCurrent)
            m_dcfldStockTakeProductSpecie = Columns(FieldNamefldStockTakeProductSpecie)
            m_dcfldStockTakeDate = Columns(FieldNamefldStockTakeDate)
            m_dcfldStockTakeSerial = Columns(FieldNamefldStockTakeSerial)
            m_dcfldStockTakeLocationID = Columns(FieldNamefldStockTakeLocationID)
            m_dcStockTakeScannedCode = Columns(FieldNameStockTakeScannedCode)
        End Sub
        Private Sub InitClass()


            ' MappingType.Element serializes the column as an XML child element. Each column is
            ' created, given its null rule, and added in turn, and this order defines the
            ' positions used by AddStockTakeRow's ItemArray.
            m_dcfldStockTakeID = New DataColumn(FieldNamefldStockTakeID, GetType(Long), Nothing, System.Data.MappingType.Element)
            ' The ten columns from fldStockTakeID through fldStockTakeEAN are required. A row
            ' whose value is still DBNull in any of them cannot be added to the table.
            m_dcfldStockTakeID.AllowDBNull = False
            Columns.Add(m_dcfldStockTakeID)

            m_dcfldStockTakeProductDescription = New DataColumn(FieldNamefldStockTakeProductDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeProductDescription.AllowDBNull = False
            Columns.Add(m_dcfldStockTakeProductDescription)

            m_dcfldStockTakeProductPackage = New DataColumn(FieldNamefldStockTakeProductPackage, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeProductPackage.AllowDBNull = False
            Columns.Add(m_dcfldStockTakeProductPackage)

            m_dcfldStockTakeProductWeight = New DataColumn(FieldNamefldStockTakeProductWeight, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeProductWeight.AllowDBNull = False
            Columns.Add(m_dcfldStockTakeProductWeight)

            m_dcfldStockTakeProductQty = New DataColumn(FieldNamefldStockTakeProductQty, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeProductQty.AllowDBNull = False
            Columns.Add(m_dcfldStockTakeProductQty)

            m_dcfldStockTakeProductCode = New DataColumn(FieldNamefldStockTakeProductCode, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeProductCode.AllowDBNull = False
            Columns.Add(m_dcfldStockTakeProductCode)

            m_dcfldStockTakeProductBarCode = New DataColumn(FieldNamefldStockTakeProductBarCode, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeProductBarCode.AllowDBNull = False
            Columns.Add(m_dcfldStockTakeProductBarCode)

            m_dcfldStockTakeGrade = New DataColumn(FieldNamefldStockTakeGrade, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeGrade.AllowDBNull = False
            Columns.Add(m_dcfldStockTakeGrade)

            m_dcfldStockTakeBBD = New DataColumn(FieldNamefldStockTakeBBD, GetType(Date), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeBBD.AllowDBNull = False
            Columns.Add(m_dcfldStockTakeBBD)

            m_dcfldStockTakeEAN = New DataColumn(FieldNamefldStockTakeEAN, GetType(Long), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeEAN.AllowDBNull = False
            Columns.Add(m_dcfldStockTakeEAN)

            m_dcfldStockTakeProductPrice = New DataColumn(FieldNamefldStockTakeProductPrice, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            ' From fldStockTakeProductPrice onward, all nine remaining columns accept DBNull.
            ' Their row getters therefore guard the cast and come with Is...Null helpers.
            m_dcfldStockTakeProductPrice.AllowDBNull = True
            Columns.Add(m_dcfldStockTakeProductPrice)

            m_dcfldStockTakeProductType = New DataColumn(FieldNamefldStockTakeProductType, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeProductType.AllowDBNull = True
            Columns.Add(m_dcfldStockTakeProductType)

            m_dcfldStockTakeProductQtyCurrent = New DataColumn(FieldNamefldStockTakeProductQtyCurrent, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeProductQtyCurrent.AllowDBNull = True
            Columns.Add(m_dcfldStockTakeProductQtyCurrent)

            m_dcfldStockTakeProductWeightCurrent = New DataColumn(FieldNamefldStockTakeProductWeightCurrent, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeProductWeightCurrent.AllowDBNull = True
            Columns.Add(m_dcfldStockTakeProductWeightCurrent)

            m_dcfldStockTakeProductSpecie = New DataColumn(FieldNamefldStockTakeProductSpecie, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeProductSpecie.AllowDBNull = True
            Columns.Add(m_dcfldStockTakeProductSpecie)

            m_dcfldStockTakeDate = New DataColumn(FieldNamefldStockTakeDate, GetType(Date), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeDate.AllowDBNull = True
            Columns.Add(m_dcfldStockTakeDate)

            m_dcfldStockTakeSerial = New DataColumn(FieldNamefldStockTakeSerial, GetType(Long), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeSerial.AllowDBNull = True
            Columns.Add(m_dcfldStockTakeSerial)

            m_dcfldStockTakeLocationID = New DataColumn(FieldNamefldStockTakeLocationID, GetType(Long), Nothing, System.Data.MappingType.Element)
            m_dcfldStockTakeLocationID.AllowDBNull = True
            Columns.Add(m_dcfldStockTakeLocationID)

            m_dcStockTakeScannedCode = New DataColumn(FieldNameStockTakeScannedCode, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcStockTakeScannedCode.AllowDBNull = True
            Columns.Add(m_dcStockTakeScannedCode)

        End Sub
        Public Function NewStockTakeRow() As clsDrStockTake
            ' Returns a detached row built by NewRowFromBuilder. Its required columns hold DBNull
            ' until they are set, so it must be filled before AddStockTakeRow(row) will accept it.
            Return CType(NewRow(), clsDrStockTake)
        End Function
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' This is the single point where rows of this table are built, which guarantees that
            ' every row is a clsDrStockTake and that the casts in Item and the event overrides
            ' succeed.
            Return New clsDrStockTake(builder)
        End Function
        Protected Overrides Function GetRowType() As System.Type
            ' Tells the base DataTable which row class to use when it creates typed row arrays.
            Return GetType(clsDrStockTake)
        End Function
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base call runs first, so handlers of the standard RowChanged event see the
            ' change before the typed event fires.
            MyBase.OnRowChanged(e)
            ' StockTakeRowChangedEvent is the event's implicit backing delegate. Checking it for
            ' Nothing skips building the event args when nobody has subscribed.
            If Not (StockTakeRowChangedEvent Is Nothing) Then
                RaiseEvent StockTakeRowChanged(Me, New clsDtStockTakeRowChangeEventArgs(CType(e.Row, clsDrStockTake), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Raised before a change is committed, so a typed handler that throws here stops the
            ' change, just as a handler of the base event would.
            MyBase.OnRowChanging(e)
            If Not (StockTakeRowChangingEvent Is Nothing) Then
                RaiseEvent StockTakeRowChanging(Me, New clsDtStockTakeRowChangeEventArgs(CType(e.Row, clsDrStockTake), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            ' The row passed here is already in the Deleted state, so reading its current values
            ' in a handler throws DeletedRowInaccessibleException.
            MyBase.OnRowDeleted(e)
            If Not (StockTakeRowDeletedEvent Is Nothing) Then
                RaiseEvent StockTakeRowDeleted(Me, New clsDtStockTakeRowChangeEventArgs(CType(e.Row, clsDrStockTake), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Fires while the row's values can still be read, which makes this the place to
            ' inspect a row that is about to be deleted.
            MyBase.OnRowDeleting(e)
            If Not (StockTakeRowDeletingEvent Is Nothing) Then
                RaiseEvent StockTakeRowDeleting(Me, New clsDtStockTakeRowChangeEventArgs(CType(e.Row, clsDrStockTake), e.Action))
            End If
        End Sub
        Public Sub RemoveStockTakeRow(ByVal row As clsDrStockTake)
            ' Rows.Remove deletes the row and accepts that change at once, so the row leaves the
            ' table entirely instead of staying as a pending deletion for a later database update.
            Rows.Remove(row)
        End Sub
        ''' <summary>
        ''' This is the signature shared by the four typed row events, whose arguments carry the
        ''' typed row and the DataRowAction.
        ''' </summary>
        Public Delegate Sub StockTakeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtStockTakeRowChangeEventArgs)

    End Class
    Friend Partial Class clsDrStockTake
        Inherits DataRow

        ''' <summary>
        ''' This caches the owning table in typed form, so each accessor can reach its column object
        ''' without casting Table on every call.
        ''' </summary>
        Private m_dtStockTake As clsDtStockTake

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The cast holds because rows are built only through clsDtStockTake.NewRowFromBuilder.
            ' The table reference lets accessors index by DataColumn.
            m_dtStockTake = CType(Table, clsDtStockTake)
        End Sub

        Public Property fldStockTakeID() As Long
            Get
                ' Required columns have no null guard. Reading one while it still holds DBNull, as
                ' in a fresh row from NewStockTakeRow, throws InvalidCastException directly.
                Return CType(Item(m_dtStockTake.fldStockTakeIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                ' Writing through the indexer raises the table's RowChanging and RowChanged
                ' notifications for a row that is already attached.
                Item(m_dtStockTake.fldStockTakeIDColumn) = Value
            End Set
        End Property
        Public Property fldStockTakeProductDescription() As String
            Get
                Return CType(Item(m_dtStockTake.fldStockTakeProductDescriptionColumn), String)
            End Get
            Set(ByVal Value As String)
                Item(m_dtStockTake.fldStockTakeProductDescriptionColumn) = Value
            End Set
        End Property
        Public Property fldStockTakeProductPackage() As String
            Get
                Return CType(Item(m_dtStockTake.fldStockTakeProductPackageColumn), String)
            End Get
            Set(ByVal Value As String)
                Item(m_dtStockTake.fldStockTakeProductPackageColumn) = Value
            End Set
        End Property
        Public Property fldStockTakeProductWeight() As Decimal
            Get
                Return CType(Item(m_dtStockTake.fldStockTakeProductWeightColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Item(m_dtStockTake.fldStockTakeProductWeightColumn) = Value
            End Set
        End Property
        Public Property fldStockTakeProductQty() As Integer
            Get
                Return CType(Item(m_dtStockTake.fldStockTakeProductQtyColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Item(m_dtStockTake.fldStockTakeProductQtyColumn) = Value
            End Set
        End Property
        Public Property fldStockTakeProductCode() As String
            Get
                Return CType(Item(m_dtStockTake.fldStockTakeProductCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Item(m_dtStockTake.fldStockTakeProductCodeColumn) = Value
            End Set
        End Property
        Public Property fldStockTakeProductBarCode() As String
            Get
                Return CType(Item(m_dtStockTake.fldStockTakeProductBarCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Item(m_dtStockTake.fldStockTakeProductBarCodeColumn) = Value
            End Set
        End Property
        Public Property fldStockTakeGrade() As String
            Get
                Return CType(Item(m_dtStockTake.fldStockTakeGradeColumn), String)
            End Get
            Set(ByVal Value As String)
                Item(m_dtStockTake.fldStockTakeGradeColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' The best-before date is stored as a required Date. Like the other required columns, it
        ''' cannot be cleared to DBNull through this class.
        ''' </summary>
        Public Property fldStockTakeBBD() As Date
            Get
                Return CType(Item(m_dtStockTake.fldStockTakeBBDColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Item(m_dtStockTake.fldStockTakeBBDColumn) = Value
            End Set
        End Property
        Public Property fldStockTakeEAN() As Long
            Get
                Return CType(Item(m_dtStockTake.fldStockTakeEANColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Item(m_dtStockTake.fldStockTakeEANColumn) = Value
            End Set
        End Property
        Public Property fldStockTakeProductPrice() As Decimal
            Get
                Try
                    ' If the column holds DBNull, the Decimal cast throws InvalidCastException,
                    ' which is wrapped below. Callers should test IsfldStockTakeProductPriceNull
                    ' first.
                    Return CType(Item(m_dtStockTake.fldStockTakeProductPriceColumn), Decimal)
                Catch e As InvalidCastException
                    ' The StrongTypingException keeps the cast failure as its inner exception, so
                    ' the original error stays available to whoever catches it.
                    Throw New StrongTypingException("The value for column 'fldStockTakeProductPrice' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Item(m_dtStockTake.fldStockTakeProductPriceColumn) = Value
            End Set
        End Property
        Public Function IsfldStockTakeProductPriceNull() As Boolean
            ' IsNull tests the current value for DBNull. It is the only way to tell an absent
            ' price from a stored price of zero.
            Return IsNull(m_dtStockTake.fldStockTakeProductPriceColumn)
        End Function
        Public Sub SetfldStockTakeProductPriceNull()
            ' System.Convert.DBNull is DBNull.Value. This is the only route to an empty price,
            ' because the typed setter accepts only a Decimal.
            Item(m_dtStockTake.fldStockTakeProductPriceColumn) = System.Convert.DBNull
        End Sub
        Public Property fldStockTakeProductType() As String
            Get
                Try
                    ' VB's String conversion rejects DBNull with an InvalidCastException, so an
                    ' empty product type reaches the wrapper below instead of coming back as
                    ' Nothing.
                    Return CType(Item(m_dtStockTake.fldStockTakeProductTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldStockTakeProductType' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Item(m_dtStockTake.fldStockTakeProductTypeColumn) = Value
            End Set
        End Property
        Public Function IsfldStockTakeProductTypeNull() As Boolean
            Return IsNull(m_dtStockTake.fldStockTakeProductTypeColumn)
        End Function
        Public Sub SetfldStockTakeProductTypeNull()
            Item(m_dtStockTake.fldStockTakeProductTypeColumn) = System.Convert.DBNull
        End Sub
        Public Property fldStockTakeProductQtyCurrent() As Integer
            Get
                Try
                    ' An empty current quantity raises the wrapped exception rather than returning
                    ' 0, which keeps a missing count distinct from a counted zero.
                    Return CType(Item(m_dtStockTake.fldStockTakeProductQtyCurrentColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldStockTakeProductQtyCurrent' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Item(m_dtStockTake.fldStockTakeProductQtyCurrentColumn) = Value
            End Set
        End Property
        Public Function IsfldStockTakeProductQtyCurrentNull() As Boolean
            Return IsNull(m_dtStockTake.fldStockTakeProductQtyCurrentColumn)
        End Function
        Public Sub SetfldStockTakeProductQtyCurrentNull()
            ' Clearing the current quantity writes DBNull, after which
            ' IsfldStockTakeProductQtyCurrentNull returns True and the getter throws.
            Item(m_dtStockTake.fldStockTakeProductQtyCurrentColumn) = System.Convert.DBNull
        End Sub
        Public Property fldStockTakeProductWeightCurrent() As Decimal
            Get
                Try
                    ' The same guard applies to the current weight. DBNull surfaces as a
                    ' StrongTypingException, never as a default Decimal.
                    Return CType(Item(m_dtStockTake.fldStockTakeProductWeightCurrentColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldStockTakeProductWeightCurrent' in table 'dtDataTable' is DBNul" & _
                            "l.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Item(m_dtStockTake.fldStockTakeProductWeightCurrentColumn) = Value
            End Set
        End Property
        Public Function IsfldStockTakeProductWeightCurrentNull() As Boolean
            Return IsNull(m_dtStockTake.fldStockTakeProductWeightCurrentColumn)
        End Function
        Public Sub SetfldStockTakeProductWeightCurrentNull()
            Item(m_dtStockTake.fldStockTakeProductWeightCurrentColumn) = System.Convert.DBNull
        End Sub
        Public Property fldStockTakeProductSpecie() As String
            Get
                Try
                    ' The species column is optional text, guarded like the other nullable string
                    ' columns.
                    Return CType(Item(m_dtStockTake.fldStockTakeProductSpecieColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldStockTakeProductSpecie' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Item(m_dtStockTake.fldStockTakeProductSpecieColumn) = Value
            End Set
        End Property
        Public Function IsfldStockTakeProductSpecieNull() As Boolean
            Return IsNull(m_dtStockTake.fldStockTakeProductSpecieColumn)
        End Function
        Public Sub SetfldStockTakeProductSpecieNull()
            Item(m_dtStockTake.fldStockTakeProductSpecieColumn) = System.Convert.DBNull
        End Sub
        Public Property fldStockTakeDate() As Date
            Get
                Try
                    ' The stock-take date may be absent, unlike the required best-before date.
                    ' Check IsfldStockTakeDateNull before reading it.
                    Return CType(Item(m_dtStockTake.fldStockTakeDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldStockTakeDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Item(m_dtStockTake.fldStockTakeDateColumn) = Value
            End Set
        End Property
        Public Function IsfldStockTakeDateNull() As Boolean
            Return IsNull(m_dtStockTake.fldStockTakeDateColumn)
        End Function
        Public Sub SetfldStockTakeDateNull()
            Item(m_dtStockTake.fldStockTakeDateColumn) = System.Convert.DBNull
        End Sub
        Public Property fldStockTakeSerial() As Long
            Get
                Try
                    ' The serial is an optional Long. A DBNull value raises the wrapped exception
                    ' instead of yielding 0.
                    Return CType(Item(m_dtStockTake.fldStockTakeSerialColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldStockTakeSerial' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Item(m_dtStockTake.fldStockTakeSerialColumn) = Value
            End Set
        End Property
        Public Function IsfldStockTakeSerialNull() As Boolean
            ' This returns True only while the serial column holds DBNull for this row's current
            ' version.
            Return IsNull(m_dtStockTake.fldStockTakeSerialColumn)
        End Function
    End Class
End Class

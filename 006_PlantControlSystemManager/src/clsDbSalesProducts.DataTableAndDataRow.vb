Option Explicit On
Option Infer Off
Option Strict On

Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbSalesProducts

#Region " Typed DataTable and DataRow for Table SalesProducts: the members the other pieces lack "

    Partial Friend Class clsDtSalesProducts

        ''' <summary>
        ''' Holds the typed table and row classes for sale product lines. The table builds 26 typed
        ''' columns in a fixed order and creates every row as its own row class. It also passes each
        ''' row change and delete on as a typed event. Each row property reads and writes its field
        ''' through the column references the table keeps, so those references must point at the
        ''' table's own columns. InitClass sets them while building the columns, and InitVars finds
        ''' them again by name, which Clone relies on. Nullable fields can only be read without an
        ''' exception after the matching Is...Null check returns False.
        ''' </summary>
        Public Overloads Sub AddSalesProductsRow(ByVal row As clsDrSalesProducts)
            ' Rows.Add attaches the row and raises the Changing and Changed events with the Add
            ' action. It throws if the row already belongs to a table. While constraints are
            ' enforced, it also throws if a column that rejects DBNull is still DBNull.
            Rows.Add(row)
        End Sub
        ''' <summary>
        ''' Builds and attaches a complete row in one call, so every value-type column gets the
        ''' passed value rather than DBNull. For example, passing 0 for GiftCardID stores 0, and
        ''' IsGiftCardIDNull then returns False. To leave such a column null, call its Set...Null
        ''' method on the returned row, or start from NewSalesProductsRow instead.
        ''' </summary>
        Public Overloads Function AddSalesProductsRow(ByVal fldSaleID As Long, ByVal fldSaleProductID As Integer, ByVal fldSaleProductCode As String, ByVal fldSaleProductWeight As Decimal, ByVal fldSaleProductPrice As Decimal, ByVal fldSaleProductQuantity As Integer, ByVal fldSaleProductDescription As String, ByVal fldSaleProductTax As Decimal, ByVal fldSaleProductPriceOrg As Decimal, ByVal fldSaleProductPricePerUnit As Decimal, ByVal fldSaleProductManualWeight As Boolean, ByVal fldSaleProductManualPrice As Boolean, ByVal fldSaleProductWeightBased As Boolean, ByVal fldSaleProductCostPrice As Decimal, ByVal GiftCardID As Integer, ByVal ScannedBarcode As String, ByVal IsWeightCalculated As Boolean, ByVal ParentSaleProductID As Integer, ByVal PosKitItemID As Guid, ByVal PosKitID As Guid, ByVal Notes As String, ByVal IsSpecial As Boolean, ByVal PriceBreakPricePerUnitIncTax As Decimal, ByVal PriceBreakTaxPerItem As Decimal, ByVal Taxable As Boolean, ByVal ProductPLU As String) As clsDrSalesProducts
            ' NewRow goes through NewRowFromBuilder, so this DirectCast to the typed row succeeds.
            ' The row stays detached until Rows.Add below.
            Dim adrowNew As clsDrSalesProducts = DirectCast(NewRow(), clsDrSalesProducts)
            ' The values must follow the column order set up in InitClass.
            adrowNew.ItemArray = New Object() {fldSaleID, fldSaleProductID, fldSaleProductCode, fldSaleProductWeight, fldSaleProductPrice, fldSaleProductQuantity, fldSaleProductDescription, fldSaleProductTax, fldSaleProductPriceOrg, fldSaleProductPricePerUnit, fldSaleProductManualWeight, fldSaleProductManualPrice, fldSaleProductWeightBased, fldSaleProductCostPrice, GiftCardID, ScannedBarcode, IsWeightCalculated, ParentSaleProductID, PosKitItemID, PosKitID, Notes, IsSpecial, PriceBreakPricePerUnitIncTax, PriceBreakTaxPerItem, Taxable, ProductPLU}
            ' Adding only after ItemArray is filled means the not-null checks see the final values
            ' and the Add events carry a complete row.
            Rows.Add(adrowNew)
            ' The returned row is already in Rows, so later property sets on it raise change
            ' events through this table's overrides.
            Return adrowNew
        End Function
        ''' <summary>
        ''' Copies the schema only, without rows. The base call gets the new instance from
        ''' CreateInstance, so the DirectCast to the typed table succeeds.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtSalesProducts = DirectCast(MyBase.Clone(), clsDtSalesProducts)
            ' Looks each column up by name in the clone's own Columns, so the clone's rows index
            ' the clone's columns and not columns held by some other table instance.
            cln.InitVars()
            Return cln
        End Function
        ''' <summary>
        ''' DataTable calls this whenever it needs a fresh instance of the same class, as in Clone
        ''' or Copy, which keeps those results typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtSalesProducts()
        End Function
        ''' <summary>
        ''' Points every column field at the column of the same name in Columns, so it must run
        ''' after the columns exist. The DataColumnCollection indexer returns Nothing for an absent
        ''' name, so a schema without one of these columns leaves that field Nothing, and the
        ''' matching row accessor then fails.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldSaleID = Columns(FieldNamefldSaleID)
            m_dcfldSaleProductID = Columns(FieldNamefldSaleProductID)
            m_dcfldSaleProductCode = Columns(FieldNamefldSaleProductCode)
            m_dcfldSaleProductWeight = Columns(FieldNamefldSaleProductWeight)
            m_dcfldSaleProductPrice = Columns(FieldNamefldSaleProductPrice)
            m_dcfldSaleProductQuantity = Columns(FieldNamefldSaleProductQuantity)
            m_dcfldSaleProductDescription = Columns(FieldNamefldSaleProductDescription)
            m_dcfldSaleProductTax = Columns(FieldNamefldSaleProductTax)
            m_dcfldSaleProductPriceOrg = Columns(FieldNamefldSaleProductPriceOrg)
            m_dcfldSaleProductPricePerUnit = Columns(FieldNamefldSaleProductPricePerUnit)
            m_dcfldSaleProductManualWeight = Columns(FieldNamefldSaleProductManualWeight)
            m_dcfldSaleProductManualPrice = Columns(FieldNamefldSaleProductManualPrice)
            m_dcfldSaleProductWeightBased = Columns(FieldNamefldSaleProductWeightBased)
            m_dcfldSaleProductCostPrice = Columns(FieldNamefldSaleProductCostPrice)
            m_dcGiftCardID = Columns(FieldNameGiftCardID)
            m_dcScannedBarcode = Columns(FieldNameScannedBarcode)
            m_dcIsWeightCalculated = Columns(FieldNameIsWeightCalculated)
            m_dcParentSaleProductID = Columns(FieldNameParentSaleProductID)
            m_dcPosKitItemID = Columns(FieldNamePosKitItemID)
            m_dcPosKitID = Columns(FieldNamePosKitID)
            m_dcNotes = Columns(FieldNameNotes)
            m_dcIsSpecial = Columns(FieldNameIsSpecial)
            m_dcPriceBreakPricePerUnitIncTax = Columns(FieldNamePriceBreakPricePerUnitIncTax)
            m_dcPriceBreakTaxPerItem = Columns(FieldNamePriceBreakTaxPerItem)
            m_dcTaxable = Columns(FieldNameTaxable)
            m_dcProductPLU = Columns(FieldNameProductPLU)
        End Sub
        ''' <summary>
        ''' Creates the 26 columns, and the order they are added in fixes their ordinals: fldSaleID
        ''' is 0, fldSaleProductTax is 7, PosKitItemID is 18 and ProductPLU is 25, matching the
        ''' array in the value overload of AddSalesProductsRow. It must run only once per table,
        ''' because adding a column with a name already present throws a DuplicateNameException.
        ''' </summary>
        Private Sub InitClass()
            ' Nothing as the expression means the value is stored rather than computed.
            ' MappingType.Element writes the column as a child element in XML output.
            m_dcfldSaleID = New DataColumn(FieldNamefldSaleID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            ' The first seven columns reject DBNull, so a row cannot be added until its sale id,
            ' product id, code, weight, price, quantity and description are all set.
            m_dcfldSaleID.AllowDBNull = False
            Columns.Add(m_dcfldSaleID)
            m_dcfldSaleProductID = New DataColumn(FieldNamefldSaleProductID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldSaleProductID.AllowDBNull = False
            Columns.Add(m_dcfldSaleProductID)
            m_dcfldSaleProductCode = New DataColumn(FieldNamefldSaleProductCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldSaleProductCode.AllowDBNull = False
            Columns.Add(m_dcfldSaleProductCode)
            m_dcfldSaleProductWeight = New DataColumn(FieldNamefldSaleProductWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldSaleProductWeight.AllowDBNull = False
            Columns.Add(m_dcfldSaleProductWeight)
            m_dcfldSaleProductPrice = New DataColumn(FieldNamefldSaleProductPrice, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldSaleProductPrice.AllowDBNull = False
            Columns.Add(m_dcfldSaleProductPrice)
            m_dcfldSaleProductQuantity = New DataColumn(FieldNamefldSaleProductQuantity, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldSaleProductQuantity.AllowDBNull = False
            Columns.Add(m_dcfldSaleProductQuantity)
            m_dcfldSaleProductDescription = New DataColumn(FieldNamefldSaleProductDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldSaleProductDescription.AllowDBNull = False
            Columns.Add(m_dcfldSaleProductDescription)
            m_dcfldSaleProductTax = New DataColumn(FieldNamefldSaleProductTax, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            ' From fldSaleProductTax through PosKitID, every column except
            ' fldSaleProductManualPrice accepts DBNull. Each has an Is...Null and Set...Null pair
            ' on the row.
            m_dcfldSaleProductTax.AllowDBNull = True
            Columns.Add(m_dcfldSaleProductTax)
            m_dcfldSaleProductPriceOrg = New DataColumn(FieldNamefldSaleProductPriceOrg, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldSaleProductPriceOrg.AllowDBNull = True
            Columns.Add(m_dcfldSaleProductPriceOrg)
            m_dcfldSaleProductPricePerUnit = New DataColumn(FieldNamefldSaleProductPricePerUnit, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldSaleProductPricePerUnit.AllowDBNull = True
            Columns.Add(m_dcfldSaleProductPricePerUnit)
            m_dcfldSaleProductManualWeight = New DataColumn(FieldNamefldSaleProductManualWeight, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldSaleProductManualWeight.AllowDBNull = True
            Columns.Add(m_dcfldSaleProductManualWeight)
            m_dcfldSaleProductManualPrice = New DataColumn(FieldNamefldSaleProductManualPrice, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            ' This is the one Boolean column that rejects DBNull, unlike
            ' fldSaleProductManualWeight above, so it must be given True or False before the row
            ' is added.
            m_dcfldSaleProductManualPrice.AllowDBNull = False
            Columns.Add(m_dcfldSaleProductManualPrice)
            m_dcfldSaleProductWeightBased = New DataColumn(FieldNamefldSaleProductWeightBased, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldSaleProductWeightBased.AllowDBNull = True
            Columns.Add(m_dcfldSaleProductWeightBased)
            m_dcfldSaleProductCostPrice = New DataColumn(FieldNamefldSaleProductCostPrice, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldSaleProductCostPrice.AllowDBNull = True
            Columns.Add(m_dcfldSaleProductCostPrice)
            m_dcGiftCardID = New DataColumn(FieldNameGiftCardID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcGiftCardID.AllowDBNull = True
            Columns.Add(m_dcGiftCardID)
            m_dcScannedBarcode = New DataColumn(FieldNameScannedBarcode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcScannedBarcode.AllowDBNull = True
            Columns.Add(m_dcScannedBarcode)
            m_dcIsWeightCalculated = New DataColumn(FieldNameIsWeightCalculated, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcIsWeightCalculated.AllowDBNull = True
            Columns.Add(m_dcIsWeightCalculated)
            m_dcParentSaleProductID = New DataColumn(FieldNameParentSaleProductID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcParentSaleProductID.AllowDBNull = True
            Columns.Add(m_dcParentSaleProductID)
            ' Values are stored as System.Guid, and because the Guid parameters and properties
            ' cannot carry Nothing, DBNull is the only way to leave this column empty.
            m_dcPosKitItemID = New DataColumn(FieldNamePosKitItemID, GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            m_dcPosKitItemID.AllowDBNull = True
            Columns.Add(m_dcPosKitItemID)
            m_dcPosKitID = New DataColumn(FieldNamePosKitID, GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            m_dcPosKitID.AllowDBNull = True
            Columns.Add(m_dcPosKitID)
            m_dcNotes = New DataColumn(FieldNameNotes, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcNotes.AllowDBNull = True
            Columns.Add(m_dcNotes)
            m_dcIsSpecial = New DataColumn(FieldNameIsSpecial, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcIsSpecial.AllowDBNull = True
            Columns.Add(m_dcIsSpecial)
            m_dcPriceBreakPricePerUnitIncTax = New DataColumn(FieldNamePriceBreakPricePerUnitIncTax, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcPriceBreakPricePerUnitIncTax.AllowDBNull = True
            Columns.Add(m_dcPriceBreakPricePerUnitIncTax)
            m_dcPriceBreakTaxPerItem = New DataColumn(FieldNamePriceBreakTaxPerItem, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcPriceBreakTaxPerItem.AllowDBNull = True
            Columns.Add(m_dcPriceBreakTaxPerItem)
            m_dcTaxable = New DataColumn(FieldNameTaxable, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcTaxable.AllowDBNull = True
            Columns.Add(m_dcTaxable)
            m_dcProductPLU = New DataColumn(FieldNameProductPLU, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcProductPLU.AllowDBNull = True
            Columns.Add(m_dcProductPLU)
        End Sub
        ''' <summary>
        ''' Returns a detached row that is not in Rows and raises no table events until it is passed
        ''' to AddSalesProductsRow. Its columns start as DBNull, so the getters of the required
        ''' columns throw InvalidCastException until those columns are set.
        ''' </summary>
        Public Function NewSalesProductsRow() As clsDrSalesProducts
            Return DirectCast(NewRow(), clsDrSalesProducts)
        End Function
        ''' <summary>
        ''' DataTable.NewRow calls this to construct every row. That is why each row this table
        ''' creates is a clsDrSalesProducts, and why the casts in NewSalesProductsRow,
        ''' AddSalesProductsRow and the event overrides succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrSalesProducts(builder)
        End Function
        ''' <summary>
        ''' Reports to the base DataTable the same row class that NewRowFromBuilder constructs.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrSalesProducts)
        End Function
        ''' <summary>
        ''' The base call runs first, so handlers of the plain RowChanged event see the change
        ''' before handlers of SalesProductsRowChanged. Both receive the same row and action, the
        ''' typed event with the row already cast.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent SalesProductsRowChanged(Me, New clsDtSalesProductsRowChangeEventArgs(DirectCast(e.Row, clsDrSalesProducts), e.Action))
        End Sub
        ''' <summary>
        ''' Same order as OnRowChanged: plain RowChanging handlers run first, then
        ''' SalesProductsRowChanging handlers, all before the change is committed.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent SalesProductsRowChanging(Me, New clsDtSalesProductsRowChangeEventArgs(DirectCast(e.Row, clsDrSalesProducts), e.Action))
        End Sub
        ''' <summary>
        ''' By the time this runs, the row is already deleted. Reading its typed properties uses the
        ''' current version, which a deleted row no longer has, so the getters throw instead of
        ''' returning the old values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent SalesProductsRowDeleted(Me, New clsDtSalesProductsRowChangeEventArgs(DirectCast(e.Row, clsDrSalesProducts), e.Action))
        End Sub
        ''' <summary>
        ''' Runs before the delete takes effect, so this is the last point where handlers can still
        ''' read the row's current values through the typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent SalesProductsRowDeleting(Me, New clsDtSalesProductsRowChangeEventArgs(DirectCast(e.Row, clsDrSalesProducts), e.Action))
        End Sub
        ''' <summary>
        ''' Rows.Remove detaches the row at once instead of marking it Deleted, so a data adapter
        ''' update will not send a delete for it; the row's Delete method is the one that marks it
        ''' Deleted. Removing a row that is not in this table throws.
        ''' </summary>
        Public Sub RemoveSalesProductsRow(ByVal row As clsDrSalesProducts)
            Rows.Remove(row)
        End Sub
    End Class

    Partial Friend Class clsDrSalesProducts

        ''' <summary>
        ''' The table builds rows through NewRowFromBuilder with this constructor, and the builder
        ''' supplies Table.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Caching Table as the typed table gives every property direct access to the typed
            ' column references. The CType throws if the builder came from a table of another
            ' class.
            m_dtSalesProducts = CType(Table, clsDtSalesProducts)
        End Sub

        ''' <summary>
        ''' Required column, so the getter has no DBNull wrapper. Reading it before fldSaleID is set
        ''' throws InvalidCastException, not StrongTypingException.
        ''' </summary>
        Public Property fldSaleID() As Long
            Get
                Return CType(Me(m_dtSalesProducts.fldSaleIDColumn), System.Int64)
            End Get
            Set(ByVal value As Long)
                ' On an attached row outside BeginEdit, this assignment raises the Changing and
                ' Changed events with the Change action through the table's overrides.
                Me(m_dtSalesProducts.fldSaleIDColumn) = value
            End Set
        End Property

        Public Property fldSaleProductID() As Integer
            Get
                ' The Integer property maps to the column's Int32 type, so the cast back to Int32
                ' does not lose range.
                Return CType(Me(m_dtSalesProducts.fldSaleProductIDColumn), System.Int32)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtSalesProducts.fldSaleProductIDColumn) = value
            End Set
        End Property

        Public Property fldSaleProductCode() As String
            Get
                ' CType to String also fails on DBNull, so this getter throws
                ' InvalidCastException, like the numeric ones, when the code was never set.
                Return CType(Me(m_dtSalesProducts.fldSaleProductCodeColumn), System.String)
            End Get
            Set(ByVal value As String)
                Me(m_dtSalesProducts.fldSaleProductCodeColumn) = value
            End Set
        End Property

        Public Property fldSaleProductWeight() As Decimal
            Get
                Return CType(Me(m_dtSalesProducts.fldSaleProductWeightColumn), System.Decimal)
            End Get
            Set(ByVal value As Decimal)
                ' A set value goes into the column, which holds Decimal, so no rounding happens
                ' between setting and reading the weight.
                Me(m_dtSalesProducts.fldSaleProductWeightColumn) = value
            End Set
        End Property

        Public Property fldSaleProductPrice() As Decimal
            Get
                Return CType(Me(m_dtSalesProducts.fldSaleProductPriceColumn), System.Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtSalesProducts.fldSaleProductPriceColumn) = value
            End Set
        End Property

        Public Property fldSaleProductQuantity() As Integer
            Get
                ' Required column, read without a DBNull wrapper. For example, a row from
                ' NewSalesProductsRow whose quantity was never assigned throws
                ' InvalidCastException here.
                Return CType(Me(m_dtSalesProducts.fldSaleProductQuantityColumn), System.Int32)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtSalesProducts.fldSaleProductQuantityColumn) = value
            End Set
        End Property

        Public Property fldSaleProductDescription() As String
            Get
                Return CType(Me(m_dtSalesProducts.fldSaleProductDescriptionColumn), System.String)
            End Get
            Set(ByVal value As String)
                Me(m_dtSalesProducts.fldSaleProductDescriptionColumn) = value
            End Set
        End Property

        Public Property fldSaleProductTax() As Decimal
            Get
                ' Only InvalidCastException is caught, so any other error from the indexer, such
                ' as reading a deleted row, passes through unchanged.
                Try
                    ' A DBNull value fails the cast. Call IsfldSaleProductTaxNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtSalesProducts.fldSaleProductTaxColumn), System.Decimal)
                Catch e As InvalidCastException
                    ' The message names DBNull, and the original InvalidCastException is kept as
                    ' the inner exception for diagnosis.
                    Throw New StrongTypingException("The value for column 'fldSaleProductTax' in table 'SalesProducts' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtSalesProducts.fldSaleProductTaxColumn) = value
            End Set
        End Property

        Public Property fldSaleProductPriceOrg() As Decimal
            Get
                Try
                    ' A DBNull value fails the cast. Call IsfldSaleProductPriceOrgNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtSalesProducts.fldSaleProductPriceOrgColumn), System.Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleProductPriceOrg' in table 'SalesProducts' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' Setting any Decimal here replaces a previous DBNull, after which
                ' IsfldSaleProductPriceOrgNull returns False.
                Me(m_dtSalesProducts.fldSaleProductPriceOrgColumn) = value
            End Set
        End Property

        Public Property fldSaleProductPricePerUnit() As Decimal
            Get
                Try
                    ' A DBNull value fails the cast. Call IsfldSaleProductPricePerUnitNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtSalesProducts.fldSaleProductPricePerUnitColumn), System.Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleProductPricePerUnit' in table 'SalesProducts' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtSalesProducts.fldSaleProductPricePerUnitColumn) = value
            End Set
        End Property

        Public Property fldSaleProductManualWeight() As Boolean
            Get
                Try
                    ' A DBNull value fails the cast. Call IsfldSaleProductManualWeightNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtSalesProducts.fldSaleProductManualWeightColumn), System.Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleProductManualWeight' in table 'SalesProducts' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtSalesProducts.fldSaleProductManualWeightColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' There is no Try/Catch here because the column rejects DBNull. A detached row that never
        ''' set this value still throws InvalidCastException on read.
        ''' </summary>
        Public Property fldSaleProductManualPrice() As Boolean
            Get
                Return CType(Me(m_dtSalesProducts.fldSaleProductManualPriceColumn), System.Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtSalesProducts.fldSaleProductManualPriceColumn) = value
            End Set
        End Property

        Public Property fldSaleProductWeightBased() As Boolean
            Get
                Try
                    ' A DBNull value fails the cast. Call IsfldSaleProductWeightBasedNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtSalesProducts.fldSaleProductWeightBasedColumn), System.Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleProductWeightBased' in table 'SalesProducts' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtSalesProducts.fldSaleProductWeightBasedColumn) = value
            End Set
        End Property

        Public Property fldSaleProductCostPrice() As Decimal
            Get
                Try
                    ' A DBNull value fails the cast. Call IsfldSaleProductCostPriceNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtSalesProducts.fldSaleProductCostPriceColumn), System.Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSaleProductCostPrice' in table 'SalesProducts' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtSalesProducts.fldSaleProductCostPriceColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Writing 0 stores 0, not DBNull, so 0 and an empty gift card id stay two different
        ''' states, told apart by IsGiftCardIDNull.
        ''' </summary>
        Public Property GiftCardID() As Integer
            Get
                Try
                    ' A DBNull value fails the cast. Call IsGiftCardIDNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtSalesProducts.GiftCardIDColumn), System.Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'GiftCardID' in table 'SalesProducts' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(m_dtSalesProducts.GiftCardIDColumn) = value
            End Set
        End Property

        Public Property ScannedBarcode() As String
            Get
                Try
                    ' A DBNull value fails the cast. Call IsScannedBarcodeNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtSalesProducts.ScannedBarcodeColumn), System.String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ScannedBarcode' in table 'SalesProducts' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtSalesProducts.ScannedBarcodeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' A DBNull here is neither True nor False: IsIsWeightCalculatedNull returns True, and the
        ''' getter throws rather than returning False.
        ''' </summary>
        Public Property IsWeightCalculated() As Boolean
            Get
                Try
                    ' A DBNull value fails the cast. Call IsIsWeightCalculatedNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtSalesProducts.IsWeightCalculatedColumn), System.Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'IsWeightCalculated' in table 'SalesProducts' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtSalesProducts.IsWeightCalculatedColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Works like GiftCardID: 0 is a stored value, and only SetParentSaleProductIDNull makes
        ''' the column DBNull.
        ''' </summary>
        Public Property ParentSaleProductID() As Integer
            Get
                Try
                    ' A DBNull value fails the cast. Call IsParentSaleProductIDNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtSalesProducts.ParentSaleProductIDColumn), System.Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ParentSaleProductID' in table 'SalesProducts' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(m_dtSalesProducts.ParentSaleProductIDColumn) = value
            End Set
        End Property

        Public Property PosKitItemID() As Guid
            Get
                Try
                    ' A DBNull value fails the cast. Call IsPosKitItemIDNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtSalesProducts.PosKitItemIDColumn), System.Guid)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PosKitItemID' in table 'SalesProducts' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Guid)
                ' Assigning a Guid always stores a value, so once set, this column can only be
                ' cleared through SetPosKitItemIDNull.
                Me(m_dtSalesProducts.PosKitItemIDColumn) = value
            End Set
        End Property

        Public Property PosKitID() As Guid
            Get
                Try
                    ' A DBNull value fails the cast. Call IsPosKitIDNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtSalesProducts.PosKitIDColumn), System.Guid)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PosKitID' in table 'SalesProducts' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Guid)
                Me(m_dtSalesProducts.PosKitIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Returns True both for a row loaded with a null tax value and for one where
        ''' SetfldSaleProductTaxNull was called.
        ''' </summary>
        Public Function IsfldSaleProductTaxNull() As Boolean
            Return IsNull(m_dtSalesProducts.fldSaleProductTaxColumn)
        End Function

        ''' <summary>
        ''' Writing System.Convert.DBNull is the way to clear the column, because assigning Nothing
        ''' to the Decimal property stores 0. Like any setter, it raises the change events on an
        ''' attached row.
        ''' </summary>
        Public Sub SetfldSaleProductTaxNull()
            Me(m_dtSalesProducts.fldSaleProductTaxColumn) = System.Convert.DBNull
        End Sub

        Public Function IsfldSaleProductPriceOrgNull() As Boolean
            Return IsNull(m_dtSalesProducts.fldSaleProductPriceOrgColumn)
        End Function

        Public Sub SetfldSaleProductPriceOrgNull()
            Me(m_dtSalesProducts.fldSaleProductPriceOrgColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Example: after SetfldSaleProductPricePerUnitNull this returns True, and the getter
        ''' throws StrongTypingException. After assigning 2.5, it returns False, and the getter
        ''' returns 2.5.
        ''' </summary>
        Public Function IsfldSaleProductPricePerUnitNull() As Boolean
            Return IsNull(m_dtSalesProducts.fldSaleProductPricePerUnitColumn)
        End Function

        Public Sub SetfldSaleProductPricePerUnitNull()
            Me(m_dtSalesProducts.fldSaleProductPricePerUnitColumn) = System.Convert.DBNull
        End Sub

        Public Function IsfldSaleProductManualWeightNull() As Boolean
            Return IsNull(m_dtSalesProducts.fldSaleProductManualWeightColumn)
        End Function

        ''' <summary>
        ''' Clearing the manual weight flag is allowed. fldSaleProductManualPrice has no such method
        ''' because its column rejects DBNull.
        ''' </summary>
        Public Sub SetfldSaleProductManualWeightNull()
            Me(m_dtSalesProducts.fldSaleProductManualWeightColumn) = System.Convert.DBNull
        End Sub

        Public Function IsfldSaleProductWeightBasedNull() As Boolean
            Return IsNull(m_dtSalesProducts.fldSaleProductWeightBasedColumn)
        End Function

        Public Sub SetfldSaleProductWeightBasedNull()
            Me(m_dtSalesProducts.fldSaleProductWeightBasedColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Checked the same way as the other nullable columns: the cost price getter is only usable
        ''' when this returns False.
        ''' </summary>
        Public Function IsfldSaleProductCostPriceNull() As Boolean
            Return IsNull(m_dtSalesProducts.fldSaleProductCostPriceColumn)
        End Function

        Public Sub SetfldSaleProductCostPriceNull()
            Me(m_dtSalesProducts.fldSaleProductCostPriceColumn) = System.Convert.DBNull
        End Sub

        Public Function IsGiftCardIDNull() As Boolean
            Return IsNull(m_dtSalesProducts.GiftCardIDColumn)
        End Function

        ''' <summary>
        ''' Assigning Nothing to the GiftCardID property would store 0, because Nothing converts to
        ''' 0 for Integer; this method stores DBNull instead.
        ''' </summary>
        Public Sub SetGiftCardIDNull()
            Me(m_dtSalesProducts.GiftCardIDColumn) = System.Convert.DBNull
        End Sub

        Public Function IsScannedBarcodeNull() As Boolean
            Return IsNull(m_dtSalesProducts.ScannedBarcodeColumn)
        End Function

        Public Sub SetScannedBarcodeNull()
            Me(m_dtSalesProducts.ScannedBarcodeColumn) = System.Convert.DBNull
        End Sub

        Public Function IsIsWeightCalculatedNull() As Boolean
            Return IsNull(m_dtSalesProducts.IsWeightCalculatedColumn)
        End Function

        ''' <summary>
        ''' Leaves the flag neither True nor False; later reads of IsWeightCalculated throw
        ''' StrongTypingException until a Boolean is assigned.
        ''' </summary>
        Public Sub SetIsWeightCalculatedNull()
            Me(m_dtSalesProducts.IsWeightCalculatedColumn) = System.Convert.DBNull
        End Sub

        Public Function IsParentSaleProductIDNull() As Boolean
            Return IsNull(m_dtSalesProducts.ParentSaleProductIDColumn)
        End Function

        ''' <summary>
        ''' After this, reading ParentSaleProductID throws StrongTypingException until a new Integer
        ''' is assigned.
        ''' </summary>
        Public Sub SetParentSaleProductIDNull()
            Me(m_dtSalesProducts.ParentSaleProductIDColumn) = System.Convert.DBNull
        End Sub

        Public Function IsPosKitItemIDNull() As Boolean
            Return IsNull(m_dtSalesProducts.PosKitItemIDColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull, which the Guid-typed property itself can never write.
        ''' </summary>
        Public Sub SetPosKitItemIDNull()
            Me(m_dtSalesProducts.PosKitItemIDColumn) = System.Convert.DBNull
        End Sub

        Public Function IsPosKitIDNull() As Boolean
            Return IsNull(m_dtSalesProducts.PosKitIDColumn)
        End Function

        ''' <summary>
        ''' Like the other Set...Null methods, this goes through the row indexer, so on an attached
        ''' row it raises SalesProductsRowChanging and SalesProductsRowChanged with the Change
        ''' action.
        ''' </summary>
        Public Sub SetPosKitIDNull()
            Me(m_dtSalesProducts.PosKitIDColumn) = System.Convert.DBNull
        End Sub
    End Class

#End Region

End Class

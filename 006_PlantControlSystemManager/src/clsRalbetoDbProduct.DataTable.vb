' Defines the typed product table nested in clsRalbetoDbProduct, where each row is a
' clsRalbetoDrProduct. Callers add a row either as a ready-made typed row or as one long list of
' typed values, and that list is written into a new row by column position. The table keeps its
' columns in m_dc* fields that InitVars fills by looking up each FieldName* column by name. Clone
' and CreateInstance work together so that a copied table has the same concrete type. Each copy
' then re-runs InitVars, so its cached columns belong to the copy and not to the source table.
Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region "ProductTable"

    Partial Friend Class clsRalbetoDtProduct
        Inherits TypedTableBase(Of clsRalbetoDrProduct)

        ''' <summary>
        ''' All three events use the same ProductRowChangeEventHandler delegate, so one handler
        ''' method can subscribe to the changed, deleting and deleted notifications alike.
        ''' </summary>
        Public Event ProductRowChanged As ProductRowChangeEventHandler
        Public Event ProductRowDeleting As ProductRowChangeEventHandler
        Public Event ProductRowDeleted As ProductRowChangeEventHandler


        ''' <summary>
        ''' Appends a row the caller already built, usually one taken from this table's NewRow.
        ''' DataRowCollection.Add throws if the row belongs to another table or is already in this
        ''' one. It also throws if the row's values break one of the table's constraints.
        ''' </summary>
        Public Overloads Sub AddProductRow(ByVal row As clsRalbetoDrProduct)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and appends a row in one call, and returns it typed so the caller needs no
        ''' cast. The parameters are positional, so their order must follow the table's column order
        ''' exactly. Price levels 21 to 30 come after ProductCurrentWeight and do not follow level
        ''' 20. Putting a parameter in the wrong slot either writes the value into the wrong column
        ''' or fails the type conversion. The Date parameters cannot carry DBNull, so this overload
        ''' always stores a date in the three last-sync columns.
        ''' </summary>
        Public Overloads Function AddProductRow(ByVal ProductID As Int32, _
                                                ByVal ProductPLUCode As String, _
                                                ByVal ProductTypeID As Int32, _
                                                ByVal ProductDescription As String, _
                                                ByVal ProductPackagingID As Int32, _
                                                ByVal ProductPrice As Decimal, _
                                                ByVal PriceLvl1 As Decimal, _
                                                ByVal PriceLvl2 As Decimal, _
                                                ByVal PriceLvl3 As Decimal, _
                                                ByVal PriceLvl4 As Decimal, _
                                                ByVal PriceLvl5 As Decimal, _
                                                ByVal PriceLvl6 As Decimal, _
                                                ByVal PriceLvl7 As Decimal, _
                                                ByVal PriceLvl8 As Decimal, _
                                                ByVal PriceLvl9 As Decimal, _
                                                ByVal PriceLvl10 As Decimal, _
                                                ByVal PriceLvl11 As Decimal, _
                                                ByVal PriceLvl12 As Decimal, _
                                                ByVal PriceLvl13 As Decimal, _
                                                ByVal PriceLvl14 As Decimal, _
                                                ByVal PriceLvl15 As Decimal, _
                                                ByVal PriceLvl16 As Decimal, _
                                                ByVal PriceLvl17 As Decimal, _
                                                ByVal PriceLvl18 As Decimal, _
                                                ByVal PriceLvl19 As Decimal, _
                                                ByVal PriceLvl20 As Decimal, _
                                                ByVal ProductInactive As Boolean, _
                                                ByVal ProductWeightBased As Boolean, _
                                                ByVal ProductEANBarcode As Int64, _
                                                ByVal CyhperType As String, _
                                                ByVal CompanyTypeID As Int16, _
                                                ByVal ProductAccountingCode As String, _
                                                ByVal ProductTax As Boolean, _
                                                ByVal ProductLocationID As Int32, _
                                                ByVal ProductWeight As Decimal, _
                                                ByVal ProductTypeOrder As String, _
                                                ByVal SpecieCode As Int16, _
                                                ByVal ProductAreaID As Int32, _
                                                ByVal ProductGroupID As Int32, _
                                                ByVal ProductCost As Decimal, _
                                                ByVal ProductOrderWarn As Boolean, _
                                                ByVal ProductCustomText1 As String, _
                                                ByVal ProductCustomText2 As String, _
                                                ByVal ProductCustomerCode As String, _
                                                ByVal ProductIsSynch As Boolean, _
                                                ByVal PackSizeID As Int32, _
                                                ByVal ProductLastSyncBL As Date, _
                                                ByVal ProductLastSyncBN As Date, _
                                                ByVal ProductLastSyncFS As Date, _
                                                ByVal ProductBrandName As String, _
                                                ByVal UnitOfMeasureID As Int32, _
                                                ByVal ProductCurrentQTY As Decimal, _
                                                ByVal ProductCurrentWeight As Decimal, _
                                                ByVal PriceLvl21 As Decimal, _
                                                ByVal PriceLvl22 As Decimal, _
                                                ByVal PriceLvl23 As Decimal, _
                                                ByVal PriceLvl24 As Decimal, _
                                                ByVal PriceLvl25 As Decimal, _
                                                ByVal PriceLvl26 As Decimal, _
                                                ByVal PriceLvl27 As Decimal, _
                                                ByVal PriceLvl28 As Decimal, _
                                                ByVal PriceLvl29 As Decimal, _
                                                ByVal PriceLvl30 As Decimal, _
                                                ByVal ProductCustomText3 As String, _
                                                ByVal ProductCustomText4 As String, _
                                                ByVal ProductCustomText5 As String, _
                                                ByVal ProductReplacementCode1 As String, _
                                                ByVal ProductReplacementCode2 As String, _
                                                ByVal ProductMinPrice As Decimal) As clsRalbetoDrProduct

            ' Holds the typed row from creation through filling to insertion, and is the same
            ' object the caller gets back.
            Dim rowClsRalbetoDrProduct As clsRalbetoDrProduct
            ' NewRow returns a detached row that already holds the column defaults. The CType
            ' throws InvalidCastException unless this table creates clsRalbetoDrProduct rows.
            rowClsRalbetoDrProduct = CType(Me.NewRow, clsRalbetoDrProduct)
            ' The array mirrors the parameter list: 6 leading product fields, 20 price levels, 27
            ' mixed fields, 10 more price levels and 6 trailing fields, for 69 values. Short
            ' values such as CompanyTypeID and SpecieCode are boxed as Int16. Each one is
            ' converted to its column's DataType when assigned, and a value that cannot be
            ' converted throws ArgumentException.
            Dim columnValuesArray() As Object = New Object() {ProductID, ProductPLUCode, ProductTypeID, ProductDescription, ProductPackagingID, ProductPrice, _
                                                              PriceLvl1, PriceLvl2, PriceLvl3, PriceLvl4, PriceLvl5, PriceLvl6, PriceLvl7, PriceLvl8, PriceLvl9, PriceLvl10, _
                                                              PriceLvl11, PriceLvl12, PriceLvl13, PriceLvl14, PriceLvl15, PriceLvl16, PriceLvl17, PriceLvl18, PriceLvl19, PriceLvl20, _
                                                              ProductInactive, ProductWeightBased, ProductEANBarcode, CyhperType, CompanyTypeID, _
                                                              ProductAccountingCode, ProductTax, ProductLocationID, ProductWeight, ProductTypeOrder, _
                                                              SpecieCode, ProductAreaID, ProductGroupID, ProductCost, ProductOrderWarn, ProductCustomText1, ProductCustomText2, ProductCustomerCode, ProductIsSynch, PackSizeID, _
                                                              ProductLastSyncBL, ProductLastSyncBN, ProductLastSyncFS, ProductBrandName, UnitOfMeasureID, ProductCurrentQTY, ProductCurrentWeight, _
                                                              PriceLvl21, PriceLvl22, PriceLvl23, PriceLvl24, PriceLvl25, PriceLvl26, PriceLvl27, PriceLvl28, PriceLvl29, PriceLvl30, _
                                                              ProductCustomText3, ProductCustomText4, ProductCustomText5, ProductReplacementCode1, ProductReplacementCode2, ProductMinPrice}

            ' ItemArray sets the columns by index, starting from the first. If the array holds
            ' more values than the table has columns, it throws ArgumentException. The values are
            ' set while the row is still detached, so key and uniqueness checks wait until the Add
            ' below.
            rowClsRalbetoDrProduct.ItemArray = columnValuesArray

            ' This is the point where constraints are enforced. A duplicate under any unique
            ' constraint, or a null in a column that disallows it, throws here. In that case the
            ' row is not added and the function does not return.
            Me.Rows.Add(rowClsRalbetoDrProduct)
            Return rowClsRalbetoDrProduct
        End Function

        ''' <summary>
        ''' DataTable.Clone copies the schema and constraints but no rows. It obtains the new table
        ''' from CreateInstance, so the cast to clsRalbetoDtProduct succeeds. The base class copies
        ''' the columns into the new table only after construction, so the clone's m_dc* fields must
        ''' be refreshed by InitVars. Otherwise typed access on the clone would go through fields
        ''' that do not point at its own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtProduct = CType(MyBase.Clone, clsRalbetoDtProduct)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Base cloning and copying call this to get an empty table of the right type. Without this
        ''' override they would create a plain DataTable, and the cast in Clone would throw
        ''' InvalidCastException.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtProduct()
        End Function

        ''' <summary>
        ''' Caches a reference to each column, found by its FieldName* name, so row properties can
        ''' reach columns without a lookup by name on every access. Call this after the columns have
        ''' been added to this table, and again whenever the table is cloned. The
        ''' DataColumnCollection name indexer returns Nothing for an unknown name, so a missing
        ''' column leaves its field Nothing rather than failing here. The error then appears only
        ''' when that field is used.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcProductID = Me.Columns(FieldNameProductID)
            Me.m_dcProductPLUCode = Me.Columns(FieldNameProductPLUCode)
            Me.m_dcProductTypeID = Me.Columns(FieldNameProductTypeID)
            Me.m_dcProductDescription = Me.Columns(FieldNameProductDescription)
            Me.m_dcProductPackagingID = Me.Columns(FieldNameProductPackagingID)
            Me.m_dcProductPrice = Me.Columns(FieldNameProductPrice)

            ' The first twenty price levels are bound as one block, level 1 through level 20.
            Me.m_dcPriceLvl1 = Me.Columns(FieldNamePriceLvl1)
            Me.m_dcPriceLvl2 = Me.Columns(FieldNamePriceLvl2)
            Me.m_dcPriceLvl3 = Me.Columns(FieldNamePriceLvl3)
            Me.m_dcPriceLvl4 = Me.Columns(FieldNamePriceLvl4)
            Me.m_dcPriceLvl5 = Me.Columns(FieldNamePriceLvl5)
            Me.m_dcPriceLvl6 = Me.Columns(FieldNamePriceLvl6)
            Me.m_dcPriceLvl7 = Me.Columns(FieldNamePriceLvl7)
            Me.m_dcPriceLvl8 = Me.Columns(FieldNamePriceLvl8)
            Me.m_dcPriceLvl9 = Me.Columns(FieldNamePriceLvl9)
            Me.m_dcPriceLvl10 = Me.Columns(FieldNamePriceLvl10)
            Me.m_dcPriceLvl11 = Me.Columns(FieldNamePriceLvl11)
            Me.m_dcPriceLvl12 = Me.Columns(FieldNamePriceLvl12)
            Me.m_dcPriceLvl13 = Me.Columns(FieldNamePriceLvl13)
            Me.m_dcPriceLvl14 = Me.Columns(FieldNamePriceLvl14)
            Me.m_dcPriceLvl15 = Me.Columns(FieldNamePriceLvl15)
            Me.m_dcPriceLvl16 = Me.Columns(FieldNamePriceLvl16)
            Me.m_dcPriceLvl17 = Me.Columns(FieldNamePriceLvl17)
            Me.m_dcPriceLvl18 = Me.Columns(FieldNamePriceLvl18)
            Me.m_dcPriceLvl19 = Me.Columns(FieldNamePriceLvl19)
            Me.m_dcPriceLvl20 = Me.Columns(FieldNamePriceLvl20)

            ' These five fields sit between the two price-level blocks in the table's layout, in
            ' the same order as the AddProductRow parameters.
            Me.m_dcProductInactive = Me.Columns(FieldNameProductInactive)
            Me.m_dcProductWeightBased = Me.Columns(FieldNameProductWeightBased)
            Me.m_dcProductEANBarcode = Me.Columns(FieldNameProductEANBarcode)
            Me.m_dcCyhperType = Me.Columns(FieldNameCyhperType)
            Me.m_dcCompanyTypeID = Me.Columns(FieldNameCompanyTypeID)

            Me.m_dcProductAccountingCode = Me.Columns(FieldNameProductAccountingCode)
            Me.m_dcProductTax = Me.Columns(FieldNameProductTax)
            Me.m_dcProductLocationID = Me.Columns(FieldNameProductLocationID)


            ' The weight, type-order, species, area, group, cost and custom-text fields follow in
            ' the same position order that AddProductRow uses for its value array.
            Me.m_dcProductWeight = Me.Columns(FieldNameProductWeight)
            Me.m_dcProductTypeOrder = Me.Columns(FieldNameProductTypeOrder)
            Me.m_dcSpecieCode = Me.Columns(FieldNameSpecieCode)
            Me.m_dcProductAreaID = Me.Columns(FieldNameProductAreaID)
            Me.m_dcProductGroupID = Me.Columns(FieldNameProductGroupID)
            Me.m_dcProductCost = Me.Columns(FieldNameProductCost)
            Me.m_dcProductOrderWarn = Me.Columns(FieldNameProductOrderWarn)
            Me.m_dcProductCustomText1 = Me.Columns(FieldNameProductCustomText1)
            Me.m_dcProductCustomText2 = Me.Columns(FieldNameProductCustomText2)
            Me.m_dcProductCustomerCode = Me.Columns(FieldNameProductCustomerCode)

            ' The sync flag and the three last-sync date columns are bound here. AddProductRow
            ' always fills the date columns with a Date value.
            Me.m_dcProductIsSynch = Me.Columns(FieldNameProductIsSynch)
            Me.m_dcPackSizeID = Me.Columns(FieldNamePackSizeID)
            Me.m_dcProductLastSyncBL = Me.Columns(FieldNameProductLastSyncBL)
            Me.m_dcProductLastSyncBN = Me.Columns(FieldNameProductLastSyncBN)
            Me.m_dcProductLastSyncFS = Me.Columns(FieldNameProductLastSyncFS)
            Me.m_dcProductBrandName = Me.Columns(FieldNameProductBrandName)
            Me.m_dcUnitOfMeasureID = Me.Columns(FieldNameUnitOfMeasureID)
            Me.m_dcProductCurrentQTY = Me.Columns(FieldNameProductCurrentQTY)
            Me.m_dcProductCurrentWeight = Me.Columns(FieldNameProductCurrentWeight)

            ' Price levels 21 to 30 are bound after the current-quantity and current-weight
            ' columns. This matches where AddProductRow places them in its value array.
            Me.m_dcPriceLvl21 = Me.Columns(FieldNamePriceLvl21)
            Me.m_dcPriceLvl22 = Me.Columns(FieldNamePriceLvl22)
            Me.m_dcPriceLvl23 = Me.Columns(FieldNamePriceLvl23)
            Me.m_dcPriceLvl24 = Me.Columns(FieldNamePriceLvl24)
            Me.m_dcPriceLvl25 = Me.Columns(FieldNamePriceLvl25)
            Me.m_dcPriceLvl26 = Me.Columns(FieldNamePriceLvl26)
            Me.m_dcPriceLvl27 = Me.Columns(FieldNamePriceLvl27)
            Me.m_dcPriceLvl28 = Me.Columns(FieldNamePriceLvl28)
            Me.m_dcPriceLvl29 = Me.Columns(FieldNamePriceLvl29)
            Me.m_dcPriceLvl30 = Me.Columns(FieldNamePriceLvl30)

            ' The last custom-text, replacement-code and minimum-price columns close the list.
            ' They match the final six values that AddProductRow writes.
            Me.m_dcProductCustomText3 = Me.Columns(FieldNameProductCustomText3)
            Me.m_dcProductCustomText4 = Me.Columns(FieldNameProductCustomText4)
            Me.m_dcProductCustomText5 = Me.Columns(FieldNameProductCustomText5)
            Me.m_dcProductReplacementCode1 = Me.Columns(FieldNameProductReplacementCode1)
            Me.m_dcProductReplacementCode2 = Me.Columns(FieldNameProductReplacementCode2)
            Me.m_dcProductMinPrice = Me.Columns(FieldNameProductMinPrice)
        End Sub

    End Class

#End Region

End Class

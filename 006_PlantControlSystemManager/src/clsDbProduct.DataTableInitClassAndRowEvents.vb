' Defines the typed product table's columns and connects its row-lifecycle notifications to typed
' events. InitClass creates one DataColumn per product field, named by constants on the enclosing
' clsDbProduct. It keeps each column in a member field, sets its nullability and appends it to
' Columns, so each column's ordinal follows the order of the Add calls. NewProductRow,
' NewRowFromBuilder and GetRowType make the base DataTable create clsDrProduct instances instead
' of plain DataRow objects; the casts in NewProductRow and in the event overrides depend on that.
' Each row-event override first runs the base DataTable handler and then raises a typed event that
' carries the row, already cast, and the action.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Bitmap


Partial Friend NotInheritable Class clsDbProduct
#Region "--- Typed dataset ---"
    Partial Friend Class clsDtProduct
        Inherits TypedTableBase(Of clsDbProduct.clsDrProduct)

        ''' <summary>
        ''' Builds the complete column schema in one pass. Column ordinals follow the order of the
        ''' Columns.Add calls, so the first column added gets ordinal 0, the next 1, and so on. Any
        ''' code that reads columns by index depends on this sequence; inserting a column in the
        ''' middle shifts every later ordinal by one. Each column keeps the DataColumn default of
        ''' DBNull because no DefaultValue is set, so every column marked AllowDBNull False must be
        ''' given a value before a new row can be added.
        ''' </summary>
        Private Sub InitClass()

            ' The product code is a required string. An empty string meets the AllowDBNull rule;
            ' only DBNull is rejected, with a NoNullAllowedException when the value is set or when
            ' the row is added.
            m_dcfldProductCode = New DataColumn(clsDbProduct.FieldNamefldProductCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductCode.AllowDBNull = False
            Me.Columns.Add(m_dcfldProductCode)

            ' The barcode is stored as Int64 rather than as text, so leading zeros are not kept. A
            ' code entered as 0012345678905 reads back as 12345678905, and any formatting to a
            ' fixed width has to happen when the value is read.
            m_dcfldProductEANBarcode = New DataColumn(clsDbProduct.FieldNamefldProductEANBarcode, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldProductEANBarcode.AllowDBNull = False
            Me.Columns.Add(m_dcfldProductEANBarcode)

            ' The general statement and the description are both required strings. As with the
            ' product code, an empty string is accepted and only DBNull fails.
            m_dcfldProductGeneralStatement = New DataColumn(clsDbProduct.FieldNamefldProductGeneralStatement, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductGeneralStatement.AllowDBNull = False
            Me.Columns.Add(m_dcfldProductGeneralStatement)

            m_dcfldProductDescription = New DataColumn(clsDbProduct.FieldNamefldProductDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductDescription.AllowDBNull = False
            Me.Columns.Add(m_dcfldProductDescription)

            ' The fixed, minimum and maximum weights are nullable decimals. No expression or
            ' constraint on this table links them, so a row can hold a minimum above its maximum,
            ' or a fixed weight with no limits.
            m_dcfldProductFixWeight = New DataColumn(clsDbProduct.FieldNamefldProductFixWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductFixWeight.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductFixWeight)

            m_dcfldProductMinWeight = New DataColumn(clsDbProduct.FieldNamefldProductMinWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductMinWeight.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductMinWeight)

            m_dcfldProductMaxWeight = New DataColumn(clsDbProduct.FieldNamefldProductMaxWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductMaxWeight.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductMaxWeight)

            ' This grade is a nullable Int16, so it can hold values from -32768 to 32767. It is
            ' separate from the required Int64 grade-ID columns that follow.
            m_dcfldProductMSAGrade = New DataColumn(clsDbProduct.FieldNamefldProductMSAGrade, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            m_dcfldProductMSAGrade.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductMSAGrade)

            m_dcfldProductHungStyle = New DataColumn(clsDbProduct.FieldNamefldProductHungStyle, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductHungStyle.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductHungStyle)

            ' Starts a group of required Int64 grade IDs, one per cooking method. Because none of
            ' them has a default, a new row fails on Rows.Add until every one of them has been
            ' assigned.
            m_dcfldMSAGrillGradeID = New DataColumn(clsDbProduct.FieldNamefldMSAGrillGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldMSAGrillGradeID.AllowDBNull = False
            Me.Columns.Add(m_dcfldMSAGrillGradeID)

            m_dcfldMSACornGradeID = New DataColumn(clsDbProduct.FieldNamefldMSACornGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldMSACornGradeID.AllowDBNull = False
            Me.Columns.Add(m_dcfldMSACornGradeID)

            m_dcfldMSARoastGradeID = New DataColumn(clsDbProduct.FieldNamefldMSARoastGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldMSARoastGradeID.AllowDBNull = False
            Me.Columns.Add(m_dcfldMSARoastGradeID)

            m_dcfldMSAStirFryGradeID = New DataColumn(clsDbProduct.FieldNamefldMSAStirFryGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldMSAStirFryGradeID.AllowDBNull = False
            Me.Columns.Add(m_dcfldMSAStirFryGradeID)

            m_dcfldMSASlowCookGradeID = New DataColumn(clsDbProduct.FieldNamefldMSASlowCookGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldMSASlowCookGradeID.AllowDBNull = False
            Me.Columns.Add(m_dcfldMSASlowCookGradeID)

            m_dcfldMSAThinSliceGradeID = New DataColumn(clsDbProduct.FieldNamefldMSAThinSliceGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldMSAThinSliceGradeID.AllowDBNull = False
            Me.Columns.Add(m_dcfldMSAThinSliceGradeID)

            ' Active and EnterPieces are required Booleans. A new row starts with DBNull rather
            ' than False in both, so each must be set explicitly before the row is added.
            m_dcfldProductActive = New DataColumn(clsDbProduct.FieldNamefldProductActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductActive.AllowDBNull = False
            Me.Columns.Add(m_dcfldProductActive)

            m_dcfldProductEnterPieces = New DataColumn(clsDbProduct.FieldNamefldProductEnterPieces, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductEnterPieces.AllowDBNull = False
            Me.Columns.Add(m_dcfldProductEnterPieces)

            ' The price is nullable, so a product with no price holds DBNull, which is distinct
            ' from 0.
            m_dcfldProductPrice = New DataColumn(clsDbProduct.FieldNamefldProductPrice, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductPrice.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductPrice)

            ' UseExpiry is required, like Active and EnterPieces. The remaining Boolean flags
            ' further down are nullable and therefore have three states: True, False and DBNull.
            m_dcfldProductUseExpiry = New DataColumn(clsDbProduct.FieldNamefldProductUseExpiry, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductUseExpiry.AllowDBNull = False
            Me.Columns.Add(m_dcfldProductUseExpiry)

            m_dcfldProductTareWeight = New DataColumn(clsDbProduct.FieldNamefldProductTareWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductTareWeight.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductTareWeight)

            ' The type ID is Int32, unlike the Int64 ID columns, so values above 2147483647 cannot
            ' be stored here even when they come from an Int64 source.
            m_dcfldProductTypeID = New DataColumn(clsDbProduct.FieldNamefldProductTypeID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldProductTypeID.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductTypeID)

            m_dcfldProductTax = New DataColumn(clsDbProduct.FieldNamefldProductTax, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductTax.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductTax)

            m_dcfldProductWeightBase = New DataColumn(clsDbProduct.FieldNamefldProductWeightBase, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductWeightBase.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductWeightBase)

            ' The species code is an Int16, which limits it to the range -32768 to 32767.
            m_dcfldSpecieCode = New DataColumn(clsDbProduct.FieldNamefldSpecieCode, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            m_dcfldSpecieCode.AllowDBNull = True
            Me.Columns.Add(m_dcfldSpecieCode)

            m_dcfldProductPackage = New DataColumn(clsDbProduct.FieldNamefldProductPackage, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductPackage.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductPackage)

            m_dcfldProductGrade = New DataColumn(clsDbProduct.FieldNamefldProductGrade, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductGrade.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductGrade)

            m_dcfldProductAccountingCode = New DataColumn(clsDbProduct.FieldNamefldProductAccountingCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductAccountingCode.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductAccountingCode)

            ' The stock-level figures (minimum level, value, current level and their variants
            ' below) are nullable decimals, so DBNull and 0 remain distinct states.
            m_dcfldProductMinLevel = New DataColumn(clsDbProduct.FieldNamefldProductMinLevel, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductMinLevel.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductMinLevel)

            m_dcfldProductValue = New DataColumn(clsDbProduct.FieldNamefldProductValue, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductValue.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductValue)

            m_dcfldProductLevel = New DataColumn(clsDbProduct.FieldNamefldProductLevel, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductLevel.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductLevel)

            m_dcfldProductPieces = New DataColumn(clsDbProduct.FieldNamefldProductPieces, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldProductPieces.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductPieces)

            m_dcfldProductMinLevel2 = New DataColumn(clsDbProduct.FieldNamefldProductMinLevel2, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductMinLevel2.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductMinLevel2)

            m_dcfldProductMaxLevel = New DataColumn(clsDbProduct.FieldNamefldProductMaxLevel, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductMaxLevel.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductMaxLevel)

            ' The day-based level settings are stored as strings, not numbers, so arithmetic on
            ' them needs an explicit conversion wherever they are read.
            m_dcfldProductLevelDays = New DataColumn(clsDbProduct.FieldNamefldProductLevelDays, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductLevelDays.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductLevelDays)

            m_dcfldProductLevelDays2 = New DataColumn(clsDbProduct.FieldNamefldProductLevelDays2, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductLevelDays2.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductLevelDays2)

            ' The last-print timestamp is nullable. A product that has never been set holds
            ' DBNull, not DateTime.MinValue.
            m_dcfldProductLastPrint = New DataColumn(clsDbProduct.FieldNamefldProductLastPrint, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            m_dcfldProductLastPrint.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductLastPrint)

            ' Triger is a nullable Boolean flag; the column is registered under the name held in
            ' FieldNamefldProductTriger.
            m_dcfldProductTriger = New DataColumn(clsDbProduct.FieldNamefldProductTriger, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductTriger.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductTriger)

            ' The last-warning timestamp follows the same nullable DateTime rule as the last-print
            ' timestamp above.
            m_dcfldProductLastWarning = New DataColumn(clsDbProduct.FieldNamefldProductLastWarning, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            m_dcfldProductLastWarning.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductLastWarning)

            m_dcfldProductMaxLevel2 = New DataColumn(clsDbProduct.FieldNamefldProductMaxLevel2, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductMaxLevel2.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductMaxLevel2)

            m_dcfldProductLevelWeight = New DataColumn(clsDbProduct.FieldNamefldProductLevelWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductLevelWeight.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductLevelWeight)

            m_dcfldProductCounter = New DataColumn(clsDbProduct.FieldNamefldProductCounter, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductCounter.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductCounter)

            ' The shelf size and picked count are Int32 columns, so each is limited to 2147483647.
            m_dcfldProductShelfSize = New DataColumn(clsDbProduct.FieldNamefldProductShelfSize, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldProductShelfSize.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductShelfSize)

            m_dcfldProductPicked = New DataColumn(clsDbProduct.FieldNamefldProductPicked, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldProductPicked.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductPicked)

            ' The location ID is a nullable Int64, so a product can exist with no location
            ' assigned.
            m_dcfldProductLocationID = New DataColumn(clsDbProduct.FieldNamefldProductLocationID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldProductLocationID.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductLocationID)

            m_dcfldProductCustCode = New DataColumn(clsDbProduct.FieldNamefldProductCustCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductCustCode.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductCustCode)

            ' NonInventory is a nullable flag, so a check for True must also treat DBNull as a
            ' separate state.
            m_dcfldProductNonInventory = New DataColumn(clsDbProduct.FieldNamefldProductNonInventory, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNonInventory.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNonInventory)

            ' The packet and packed quantities, and the packed weight below, are decimals rather
            ' than integers, so fractional amounts are accepted.
            m_dcfldProductPackets = New DataColumn(clsDbProduct.FieldNamefldProductPackets, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductPackets.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductPackets)

            m_dcfldProductPacked = New DataColumn(clsDbProduct.FieldNamefldProductPacked, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductPacked.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductPacked)

            m_dcfldProductPackedWeight = New DataColumn(clsDbProduct.FieldNamefldProductPackedWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductPackedWeight.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductPackedWeight)

            ' The allergen and ingredient texts are nullable strings. The nutrient values that
            ' follow are nullable decimals, so a missing figure is DBNull rather than 0.
            m_dcfldProductNutritionAllergens = New DataColumn(clsDbProduct.FieldNamefldProductNutritionAllergens, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNutritionAllergens.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNutritionAllergens)

            m_dcfldProductNutritionIngredients = New DataColumn(clsDbProduct.FieldNamefldProductNutritionIngredients, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNutritionIngredients.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNutritionIngredients)

            m_dcfldProductNutritionPotassium = New DataColumn(clsDbProduct.FieldNamefldProductNutritionPotassium, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNutritionPotassium.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNutritionPotassium)

            m_dcfldProductNutritionSodium = New DataColumn(clsDbProduct.FieldNamefldProductNutritionSodium, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNutritionSodium.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNutritionSodium)

            m_dcfldProductNutritionSugars = New DataColumn(clsDbProduct.FieldNamefldProductNutritionSugars, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNutritionSugars.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNutritionSugars)

            m_dcfldProductNutritionCarbTotal = New DataColumn(clsDbProduct.FieldNamefldProductNutritionCarbTotal, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNutritionCarbTotal.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNutritionCarbTotal)

            m_dcfldProductNutritionFat = New DataColumn(clsDbProduct.FieldNamefldProductNutritionFat, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNutritionFat.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNutritionFat)

            m_dcfldProductNutritionFatTotal = New DataColumn(clsDbProduct.FieldNamefldProductNutritionFatTotal, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNutritionFatTotal.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNutritionFatTotal)

            m_dcfldProductNutritionProtein = New DataColumn(clsDbProduct.FieldNamefldProductNutritionProtein, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNutritionProtein.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNutritionProtein)

            m_dcfldProductNutritionEnergy = New DataColumn(clsDbProduct.FieldNamefldProductNutritionEnergy, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNutritionEnergy.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNutritionEnergy)

            ' The serving size and the number of servings are also decimals, so fractional values
            ' such as 2.5 servings can be stored.
            m_dcfldProductNutritionSize = New DataColumn(clsDbProduct.FieldNamefldProductNutritionSize, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNutritionSize.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNutritionSize)

            m_dcfldProductNutritionServes = New DataColumn(clsDbProduct.FieldNamefldProductNutritionServes, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductNutritionServes.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductNutritionServes)

            ' The category ID is a nullable Int64, matching the width of the location ID.
            m_dcfldProductCategoryID = New DataColumn(clsDbProduct.FieldNamefldProductCategoryID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldProductCategoryID.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductCategoryID)

            ' Custom1 to Custom3 and the two custom text fields are free nullable strings; nothing
            ' in this table constrains their content.
            m_dcfldProductCustom1 = New DataColumn(clsDbProduct.FieldNamefldProductCustom1, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductCustom1.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductCustom1)

            m_dcfldProductCustom2 = New DataColumn(clsDbProduct.FieldNamefldProductCustom2, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductCustom2.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductCustom2)

            m_dcfldProductCustom3 = New DataColumn(clsDbProduct.FieldNamefldProductCustom3, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductCustom3.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductCustom3)

            m_dcfldProductCustomText1 = New DataColumn(clsDbProduct.FieldNamefldProductCustomText1, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductCustomText1.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductCustomText1)

            m_dcfldProductCustomText2 = New DataColumn(clsDbProduct.FieldNamefldProductCustomText2, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductCustomText2.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductCustomText2)

            ' The retail-ready package and the retail-ready description further down are nullable
            ' strings.
            m_dcfldProductRetailReadyPackage = New DataColumn(clsDbProduct.FieldNamefldProductRetailReadyPackage, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductRetailReadyPackage.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductRetailReadyPackage)

            ' The retail cost and price tiers 1 to 6 are nullable decimals added in sequence.
            ' Tiers 7 to 10 are added further down, after other columns, so the tier ordinals are
            ' not contiguous.
            m_dcfldPriceRetailCost = New DataColumn(clsDbProduct.FieldNamefldPriceRetailCost, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPriceRetailCost.AllowDBNull = True
            Me.Columns.Add(m_dcfldPriceRetailCost)

            m_dcfldPriceRetailPrice1 = New DataColumn(clsDbProduct.FieldNamefldPriceRetailPrice1, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPriceRetailPrice1.AllowDBNull = True
            Me.Columns.Add(m_dcfldPriceRetailPrice1)

            m_dcfldPriceRetailPrice2 = New DataColumn(clsDbProduct.FieldNamefldPriceRetailPrice2, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPriceRetailPrice2.AllowDBNull = True
            Me.Columns.Add(m_dcfldPriceRetailPrice2)

            m_dcfldPriceRetailPrice3 = New DataColumn(clsDbProduct.FieldNamefldPriceRetailPrice3, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPriceRetailPrice3.AllowDBNull = True
            Me.Columns.Add(m_dcfldPriceRetailPrice3)

            m_dcfldPriceRetailPrice4 = New DataColumn(clsDbProduct.FieldNamefldPriceRetailPrice4, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPriceRetailPrice4.AllowDBNull = True
            Me.Columns.Add(m_dcfldPriceRetailPrice4)

            m_dcfldPriceRetailPrice5 = New DataColumn(clsDbProduct.FieldNamefldPriceRetailPrice5, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPriceRetailPrice5.AllowDBNull = True
            Me.Columns.Add(m_dcfldPriceRetailPrice5)

            m_dcfldPriceRetailPrice6 = New DataColumn(clsDbProduct.FieldNamefldPriceRetailPrice6, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPriceRetailPrice6.AllowDBNull = True
            Me.Columns.Add(m_dcfldPriceRetailPrice6)

            m_dcfldProductRetailReadyDescription = New DataColumn(clsDbProduct.FieldNamefldProductRetailReadyDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductRetailReadyDescription.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductRetailReadyDescription)

            ' The picked target is an Int32 count, while the picked target weight below is a
            ' decimal, so the two are stored and compared in different types.
            m_dcfldProductPickedTarget = New DataColumn(clsDbProduct.FieldNamefldProductPickedTarget, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldProductPickedTarget.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductPickedTarget)

            m_dcfldProductPickedTargetWeight = New DataColumn(clsDbProduct.FieldNamefldProductPickedTargetWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductPickedTargetWeight.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductPickedTargetWeight)

            ' The retail-ready fixed weight is a separate nullable decimal, independent of the
            ' fixed weight column near the top.
            m_dcfldProductRetailReadyFixWeight = New DataColumn(clsDbProduct.FieldNamefldProductRetailReadyFixWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductRetailReadyFixWeight.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductRetailReadyFixWeight)

            ' PiecesDependent is a nullable Boolean, so it can be True, False or DBNull.
            m_dcfldProductPiecesDependent = New DataColumn(clsDbProduct.FieldNamefldProductPiecesDependent, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductPiecesDependent.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductPiecesDependent)

            ' Price tiers 7 to 10 come after PiecesDependent rather than after tier 6. Code that
            ' walks the tiers by ordinal must not assume they sit next to tiers 1 to 6.
            m_dcfldPriceRetailPrice7 = New DataColumn(clsDbProduct.FieldNamefldPriceRetailPrice7, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPriceRetailPrice7.AllowDBNull = True
            Me.Columns.Add(m_dcfldPriceRetailPrice7)

            m_dcfldPriceRetailPrice8 = New DataColumn(clsDbProduct.FieldNamefldPriceRetailPrice8, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPriceRetailPrice8.AllowDBNull = True
            Me.Columns.Add(m_dcfldPriceRetailPrice8)

            m_dcfldPriceRetailPrice9 = New DataColumn(clsDbProduct.FieldNamefldPriceRetailPrice9, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPriceRetailPrice9.AllowDBNull = True
            Me.Columns.Add(m_dcfldPriceRetailPrice9)

            m_dcfldPriceRetailPrice10 = New DataColumn(clsDbProduct.FieldNamefldPriceRetailPrice10, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPriceRetailPrice10.AllowDBNull = True
            Me.Columns.Add(m_dcfldPriceRetailPrice10)

            ' HideReplenishment is a nullable flag, while WarningDays below is a nullable Int32
            ' count.
            m_dcfldProductHideReplenishment = New DataColumn(clsDbProduct.FieldNamefldProductHideReplenishment, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductHideReplenishment.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductHideReplenishment)

            m_dcfldProductWarningDays = New DataColumn(clsDbProduct.FieldNamefldProductWarningDays, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldProductWarningDays.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductWarningDays)

            ' These two grade IDs are required Int64 columns, like the earlier grade-ID group,
            ' even though they are added late. A new row also needs values in both before Rows.Add
            ' succeeds.
            m_dcfldMSAShabuShabuGradeID = New DataColumn(clsDbProduct.FieldNamefldMSAShabuShabuGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldMSAShabuShabuGradeID.AllowDBNull = False
            Me.Columns.Add(m_dcfldMSAShabuShabuGradeID)

            m_dcfldMSAYakinikuGradeID = New DataColumn(clsDbProduct.FieldNamefldMSAYakinikuGradeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldMSAYakinikuGradeID.AllowDBNull = False
            Me.Columns.Add(m_dcfldMSAYakinikuGradeID)

            ' The frozen and export flags are nullable Booleans, so each can be True, False or
            ' DBNull.
            m_dcfldProductFrozen = New DataColumn(clsDbProduct.FieldNamefldProductFrozen, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductFrozen.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductFrozen)

            m_dcfldProductExport = New DataColumn(clsDbProduct.FieldNamefldProductExport, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductExport.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductExport)

            ' add local fields
            m_dcfldProductCustom4 = New DataColumn(clsDbProduct.FieldNamefldProductCustom4, GetType(System.String), Nothing, System.Data.MappingType.Element)
            ' Every column from here to the end of the method is nullable, so rows that never set
            ' these fields still pass the table's null checks.
            m_dcfldProductCustom4.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductCustom4)

            m_dcfldProductCustom5 = New DataColumn(clsDbProduct.FieldNamefldProductCustom5, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductCustom5.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductCustom5)

            ' The sync marker is a nullable Boolean, so DBNull is a third state that is separate
            ' from False.
            m_dcProductIsSynch = New DataColumn(clsDbProduct.FieldNameProductIsSynch, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcProductIsSynch.AllowDBNull = True
            Me.Columns.Add(m_dcProductIsSynch)

            ' The label is held as a nullable string.
            m_dcProductLabel = New DataColumn(clsDbProduct.FieldNameProductLabel, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcProductLabel.AllowDBNull = True
            Me.Columns.Add(m_dcProductLabel)

            ' This second price is a decimal column distinct from the price column and from the
            ' retail price tiers.
            m_dcProductPrice2 = New DataColumn(clsDbProduct.FieldNameProductPrice2, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcProductPrice2.AllowDBNull = True
            Me.Columns.Add(m_dcProductPrice2)

            m_dcProductPosForeColor = New DataColumn(FieldNameProductPosForeColor, GetType(String), Nothing, System.Data.MappingType.Element)
            ' The foreground and background colours are stored as strings, not as Color values, so
            ' they must be converted wherever they are used.
            m_dcProductPosForeColor.AllowDBNull = True
            Me.Columns.Add(m_dcProductPosForeColor)

            m_dcProductPosBackColor = New DataColumn(FieldNameProductPosBackColor, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcProductPosBackColor.AllowDBNull = True
            Me.Columns.Add(m_dcProductPosBackColor)

            'Pos sort order
            m_dcProductPosSortOrder = New DataColumn(FieldNameProductPosSortOrder, GetType(Int32), Nothing, System.Data.MappingType.Element)
            ' The sort order is a nullable Int32. Rows without a value hold DBNull, so any sort or
            ' comparison on this column must account for missing values.
            m_dcProductPosSortOrder.AllowDBNull = True
            Me.Columns.Add(m_dcProductPosSortOrder)

            'Min price
            m_dcProductMinPrice = New DataColumn(FieldNameProductMinPrice, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            ' The minimum price is a nullable decimal, so DBNull means no minimum has been set,
            ' which is different from a minimum of 0.
            m_dcProductMinPrice.AllowDBNull = True
            Me.Columns.Add(m_dcProductMinPrice)

        End Sub

        ''' <summary>
        ''' Defines the signature of the typed row events. Handlers receive a
        ''' clsDtProductRowChangeEventArgs that already holds the row as clsDrProduct, together with
        ''' the action, so they need no cast of their own.
        ''' </summary>
        Public Delegate Sub ProductRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProductRowChangeEventArgs)

        ''' <summary>
        ''' Returns a new detached row that already has the full schema built by InitClass. NewRow
        ''' goes through NewRowFromBuilder, which builds a clsDrProduct, so the DirectCast succeeds.
        ''' The row does not belong to the table until it is passed to Rows.Add, and at that point
        ''' every required column must hold a value.
        ''' </summary>
        Public Function NewProductRow() As clsDrProduct
            Return DirectCast(Me.NewRow, clsDrProduct)
        End Function

        ''' <summary>
        ''' This is the hook the base DataTable uses to build each row it creates itself, including
        ''' rows from NewRow and rows created during a load. Returning clsDrProduct here is what
        ''' makes the casts in NewProductRow and in the event overrides valid.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New clsDrProduct(builder)
        End Function

        ''' <summary>
        ''' Reports the row type to the base DataTable, which uses it for example when creating
        ''' arrays of rows. It must stay consistent with NewRowFromBuilder, or arrays and rows of
        ''' different types would be mixed.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrProduct)
        End Function

        ''' <summary>
        ''' The base handler runs first, so untyped RowChanged subscribers are notified before the
        ''' typed event is raised. The CType cannot fail because every row in this table is built by
        ''' NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ProductRowChanged(Me, New clsDtProductRowChangeEventArgs(CType(e.Row, clsDrProduct), e.Action))
        End Sub

        ''' <summary>
        ''' RowChanging is raised before the change is committed. An exception thrown by a handler
        ''' of the typed event propagates out through this override and stops the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ProductRowChanging(Me, New clsDtProductRowChangeEventArgs(CType(e.Row, clsDrProduct), e.Action))
        End Sub

        ''' <summary>
        ''' By the time RowDeleted is raised, the row is in the Deleted state. Reading its current
        ''' values throws DeletedRowInaccessibleException, so handlers must read
        ''' DataRowVersion.Original instead.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ProductRowDeleted(Me, New clsDtProductRowChangeEventArgs(CType(e.Row, clsDrProduct), e.Action))
        End Sub

        ''' <summary>
        ''' RowDeleting is raised while the row's values are still readable, so this is the point at
        ''' which handlers can inspect a row that is about to be deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ProductRowDeleting(Me, New clsDtProductRowChangeEventArgs(CType(e.Row, clsDrProduct), e.Action))
        End Sub

        ''' <summary>
        ''' Detaches the row from the table completely. Unlike Delete, no row in the Deleted state
        ''' is left behind, so a later data-adapter update has no deletion to send for it. Passing a
        ''' row that is not in this table raises an ArgumentException from Rows.Remove.
        ''' </summary>
        Public Sub RemoveProductRow(ByVal row As clsDrProduct)

            Me.Rows.Remove(row)

        End Sub

    End Class
#End Region

End Class

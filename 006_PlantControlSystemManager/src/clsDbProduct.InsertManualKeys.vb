' Inserts one product row into the Product table from a clsDrProduct row. The caller supplies
' every column value, including fldProductCode, and nothing is read back from the database
' afterwards. InsertManualKeys builds a single parameterized INSERT from a constant SQL string and
' binds one typed SqlParameter per column, reading each value from drRow by its column-name
' constant. It then runs the statement on a connection that is opened and disposed inside the
' call, so no connection or command state outlives it. A thread abort propagates unchanged, and
' every other failure is rethrown as an ApplicationException that carries the original exception.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbProduct


#Region "Insert"

    ''' <summary>
    ''' Shared, so it uses no instance state; drRow must already hold a value for every column named
    ''' below, because each parameter reads its value from drRow.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrProduct)

        ' The Try covers building the command, binding the values and executing it, so a failure
        ' at any of these steps reaches the same two handlers at the end.
        Try
            ' The column list and the VALUES list are matched by position, so a column added here
            ' needs its @name at the same place in both lists and a matching Parameters.Add below;
            ' if a name in VALUES has no parameter, the server rejects the statement.
            ' Concatenating literal strings keeps this a compile-time Const, and no caller data is
            ' ever spliced into the SQL text.
            Const SqlStrInsertRow As String = "INSERT INTO [Product] " & _
              "([fldProductCode], " & _
              "[fldProductEANBarcode], " & _
              "[fldProductGeneralStatement], " & _
              "[fldProductDescription], " & _
              "[fldProductFixWeight], " & _
              "[fldProductMinWeight], " & _
              "[fldProductMaxWeight], " & _
              "[fldProductMSAGrade], " & _
              "[fldProductHungStyle], " & _
              "[fldMSAGrillGradeID], " & _
              "[fldMSACornGradeID], " & _
              "[fldMSARoastGradeID], " & _
              "[fldMSAStirFryGradeID], " & _
              "[fldMSASlowCookGradeID], " & _
              "[fldMSAThinSliceGradeID], " & _
              "[fldProductActive], " & _
              "[fldProductEnterPieces], " & _
              "[fldProductPrice], " & _
              "[fldProductUseExpiry], " & _
              "[fldProductTareWeight], " & _
              "[fldProductTypeID], " & _
              "[fldProductTax], " & _
              "[fldProductWeightBase], " & _
              "[fldSpecieCode], " & _
              "[fldProductPackage], " & _
              "[fldProductGrade], " & _
              "[fldProductAccountingCode], " & _
              "[fldProductMinLevel], " & _
              "[fldProductValue], " & _
              "[fldProductLevel], " & _
              "[fldProductPieces], " & _
              "[fldProductMinLevel2], " & _
              "[fldProductMaxLevel], " & _
              "[fldProductLevelDays], " & _
              "[fldProductLevelDays2], " & _
              "[fldProductLastPrint], " & _
              "[fldProductTriger], " & _
              "[fldProductLastWarning], " & _
              "[fldProductMaxLevel2], " & _
              "[fldProductLevelWeight], " & _
              "[fldProductCounter], " & _
              "[fldProductShelfSize], " & _
              "[fldProductPicked], " & _
              "[fldProductLocationID], " & _
              "[fldProductCustCode], " & _
              "[fldProductNonInventory], " & _
              "[fldProductPackets], " & _
              "[fldProductPacked], " & _
              "[fldProductPackedWeight], " & _
              "[fldProductNutritionAllergens], " & _
              "[fldProductNutritionIngredients], " & _
              "[fldProductNutritionPotassium], " & _
              "[fldProductNutritionSodium], " & _
              "[fldProductNutritionSugars], " & _
              "[fldProductNutritionCarbTotal], " & _
              "[fldProductNutritionFat], " & _
              "[fldProductNutritionFatTotal], " & _
              "[fldProductNutritionProtein], " & _
              "[fldProductNutritionEnergy], " & _
              "[fldProductNutritionSize], " & _
              "[fldProductNutritionServes], " & _
              "[fldProductCategoryID], " & _
              "[fldProductCustom1], " & _
              "[fldProductCustom2], " & _
              "[fldProductCustom3], " & _
              "[fldProductCustomText1], " & _
              "[fldProductCustomText2], " & _
              "[fldProductRetailReadyPackage], " & _
              "[fldPriceRetailCost], " & _
              "[fldPriceRetailPrice1], " & _
              "[fldPriceRetailPrice2], " & _
              "[fldPriceRetailPrice3], " & _
              "[fldPriceRetailPrice4], " & _
              "[fldPriceRetailPrice5], " & _
              "[fldPriceRetailPrice6], " & _
              "[fldProductRetailReadyDescription], " & _
              "[fldProductPickedTarget], " & _
              "[fldProductPickedTargetWeight], " & _
              "[fldProductRetailReadyFixWeight], " & _
              "[fldProductPiecesDependent], " & _
              "[fldPriceRetailPrice7], " & _
              "[fldPriceRetailPrice8], " & _
              "[fldPriceRetailPrice9], " & _
              "[fldPriceRetailPrice10], " & _
              "[fldProductHideReplenishment], " & _
              "[fldProductWarningDays], " & _
              "[fldMSAShabuShabuGradeID], " & _
              "[fldMSAYakinikuGradeID], " & _
              "[fldProductFrozen], " & _
              "[fldProductExport], " & _
              "[fldProductCustom4], " & _
              "[fldProductCustom5], " & _
              "[ProductIsSynch], " & _
              "[ProductLabel], " & _
              "[ProductPrice2], " & _
              "[ProductPosForeColor], " & _
              "[ProductPosBackColor], " & _
              "[ProductPosSortOrder], " & _
              "[ProductMinPrice]) " & _
              "VALUES " & _
              "(@fldProductCode, " & _
              "@fldProductEANBarcode, " & _
              "@fldProductGeneralStatement, " & _
              "@fldProductDescription, " & _
              "@fldProductFixWeight, " & _
              "@fldProductMinWeight, " & _
              "@fldProductMaxWeight, " & _
              "@fldProductMSAGrade, " & _
              "@fldProductHungStyle, " & _
              "@fldMSAGrillGradeID, " & _
              "@fldMSACornGradeID, " & _
              "@fldMSARoastGradeID, " & _
              "@fldMSAStirFryGradeID, " & _
              "@fldMSASlowCookGradeID, " & _
              "@fldMSAThinSliceGradeID, " & _
              "@fldProductActive, " & _
              "@fldProductEnterPieces, " & _
              "@fldProductPrice, " & _
              "@fldProductUseExpiry, " & _
              "@fldProductTareWeight, " & _
              "@fldProductTypeID, " & _
              "@fldProductTax, " & _
              "@fldProductWeightBase, " & _
              "@fldSpecieCode, " & _
              "@fldProductPackage, " & _
              "@fldProductGrade, " & _
              "@fldProductAccountingCode, " & _
              "@fldProductMinLevel, " & _
              "@fldProductValue, " & _
              "@fldProductLevel, " & _
              "@fldProductPieces, " & _
              "@fldProductMinLevel2, " & _
              "@fldProductMaxLevel, " & _
              "@fldProductLevelDays, " & _
              "@fldProductLevelDays2, " & _
              "@fldProductLastPrint, " & _
              "@fldProductTriger, " & _
              "@fldProductLastWarning, " & _
              "@fldProductMaxLevel2, " & _
              "@fldProductLevelWeight, " & _
              "@fldProductCounter, " & _
              "@fldProductShelfSize, " & _
              "@fldProductPicked, " & _
              "@fldProductLocationID, " & _
              "@fldProductCustCode, " & _
              "@fldProductNonInventory, " & _
              "@fldProductPackets, " & _
              "@fldProductPacked, " & _
              "@fldProductPackedWeight, " & _
              "@fldProductNutritionAllergens, " & _
              "@fldProductNutritionIngredients, " & _
              "@fldProductNutritionPotassium, " & _
              "@fldProductNutritionSodium, " & _
              "@fldProductNutritionSugars, " & _
              "@fldProductNutritionCarbTotal, " & _
              "@fldProductNutritionFat, " & _
              "@fldProductNutritionFatTotal, " & _
              "@fldProductNutritionProtein, " & _
              "@fldProductNutritionEnergy, " & _
              "@fldProductNutritionSize, " & _
              "@fldProductNutritionServes, " & _
              "@fldProductCategoryID, " & _
              "@fldProductCustom1, " & _
              "@fldProductCustom2, " & _
              "@fldProductCustom3, " & _
              "@fldProductCustomText1, " & _
              "@fldProductCustomText2, " & _
              "@fldProductRetailReadyPackage, " & _
              "@fldPriceRetailCost, " & _
              "@fldPriceRetailPrice1, " & _
              "@fldPriceRetailPrice2, " & _
              "@fldPriceRetailPrice3, " & _
              "@fldPriceRetailPrice4, " & _
              "@fldPriceRetailPrice5, " & _
              "@fldPriceRetailPrice6, " & _
              "@fldProductRetailReadyDescription, " & _
              "@fldProductPickedTarget, " & _
              "@fldProductPickedTargetWeight, " & _
              "@fldProductRetailReadyFixWeight, " & _
              "@fldProductPiecesDependent, " & _
              "@fldPriceRetailPrice7, " & _
              "@fldPriceRetailPrice8, " & _
              "@fldPriceRetailPrice9, " & _
              "@fldPriceRetailPrice10, " & _
              "@fldProductHideReplenishment, " & _
              "@fldProductWarningDays, " & _
              "@fldMSAShabuShabuGradeID, " & _
              "@fldMSAYakinikuGradeID, " & _
              "@fldProductFrozen, " & _
              "@fldProductExport, " & _
              "@fldProductCustom4, " & _
              "@fldProductCustom5, " & _
              "@ProductIsSynch, " & _
              "@ProductLabel, " & _
              "@ProductPrice2, " & _
              "@ProductPosForeColor, " & _
              "@ProductPosBackColor, " & _
              "@ProductPosSortOrder, " & _
              "@ProductMinPrice)"

            ' A new SqlConnection is created on each call, and the Using disposes it on every exit
            ' path, including the exception paths caught below.
            Using cn As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open must succeed before the command can run; if the server cannot be reached,
                ' the exception goes to the general handler and is wrapped.
                cn.Open()

                ' The command is bound to the connection that was just opened, and its own Using
                ' disposes it before the connection is closed.
                Using cmdInsert As SqlCommand = New SqlCommand(SqlStrInsertRow, cn)
                    ' The timeout is in seconds; a statement that runs longer raises a
                    ' SqlException, which the general handler wraps.
                    cmdInsert.CommandTimeout = 30

                    ' SqlClient binds parameters by name, not by position, so the order of these
                    ' Add calls does not need to match the VALUES list; only the names must match.
                    ' VarChar is given no Size, so SqlClient takes the size from each value's
                    ' length.
                    cmdInsert.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    ' BigInt stores the barcode as a 64-bit integer, so any leading zeros in a
                    ' code are not kept as characters, and drRow must hold something that converts
                    ' to a whole number.
                    cmdInsert.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = drRow(FieldNamefldProductEANBarcode)
                    cmdInsert.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGeneralStatement)
                    cmdInsert.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductDescription)
                    ' The Money parameter type is fixed-point with four decimal places, which is
                    ' how the weights, levels, prices and nutrition figures in this method are
                    ' sent.
                    cmdInsert.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductFixWeight)
                    cmdInsert.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMinWeight)
                    cmdInsert.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxWeight)
                    ' SmallInt only holds -32768 to 32767; a value such as 40000 cannot be
                    ' converted, and the resulting exception reaches the general handler.
                    cmdInsert.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = drRow(FieldNamefldProductMSAGrade)
                    cmdInsert.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = drRow(FieldNamefldProductHungStyle)
                    ' The MSA grade IDs are all sent as BigInt, so each one must convert to a
                    ' 64-bit integer.
                    cmdInsert.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAGrillGradeID)
                    cmdInsert.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSACornGradeID)
                    cmdInsert.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSARoastGradeID)
                    cmdInsert.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAStirFryGradeID)
                    cmdInsert.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSASlowCookGradeID)
                    cmdInsert.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAThinSliceGradeID)
                    ' Bit columns take Boolean-compatible values; every flag in this method is
                    ' bound the same way.
                    cmdInsert.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductActive)
                    cmdInsert.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = drRow(FieldNamefldProductEnterPieces)
                    cmdInsert.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldProductPrice)
                    cmdInsert.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = drRow(FieldNamefldProductUseExpiry)
                    cmdInsert.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductTareWeight)
                    ' Int parameters take 32-bit values; the type ID, pieces, shelf size, picked
                    ' counts, warning days and sort order all use this type.
                    cmdInsert.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
                    cmdInsert.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = drRow(FieldNamefldProductTax)
                    cmdInsert.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = drRow(FieldNamefldProductWeightBase)
                    cmdInsert.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                    ' The package, grade and accounting code are text and are sent as VarChar with
                    ' an inferred length, like the other VarChar values.
                    cmdInsert.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductPackage)
                    cmdInsert.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGrade)
                    cmdInsert.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductAccountingCode)
                    cmdInsert.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductMinLevel)
                    cmdInsert.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = drRow(FieldNamefldProductValue)
                    cmdInsert.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductLevel)
                    cmdInsert.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = drRow(FieldNamefldProductPieces)
                    cmdInsert.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = drRow(FieldNamefldProductMinLevel2)
                    cmdInsert.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxLevel)
                    ' The level-days values are sent as text, not as numbers, so whatever string
                    ' form drRow holds is stored unchanged.
                    cmdInsert.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays)
                    cmdInsert.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays2)
                    ' SQL Server DateTime has a narrower range than .NET DateTime, so
                    ' DateTime.MinValue cannot be stored here; a row with no date needs
                    ' DBNull.Value in this field.
                    cmdInsert.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLastPrint)
                    cmdInsert.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = drRow(FieldNamefldProductTriger)
                    ' The last-warning date follows the same DateTime range rule as the last-print
                    ' date.
                    cmdInsert.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLastWarning)
                    cmdInsert.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxLevel2)
                    cmdInsert.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductLevelWeight)
                    ' The counter flag is a Bit, not a number, even though its name might suggest
                    ' a count.
                    cmdInsert.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = drRow(FieldNamefldProductCounter)
                    cmdInsert.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = drRow(FieldNamefldProductShelfSize)
                    cmdInsert.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = drRow(FieldNamefldProductPicked)
                    ' The location ID is a BigInt, the same type as the category and grade IDs.
                    cmdInsert.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductLocationID)
                    cmdInsert.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustCode)
                    cmdInsert.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = drRow(FieldNamefldProductNonInventory)
                    ' Packets and packed counts are sent as Money, so they may hold fractional
                    ' values with up to four decimal places.
                    cmdInsert.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = drRow(FieldNamefldProductPackets)
                    cmdInsert.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = drRow(FieldNamefldProductPacked)
                    cmdInsert.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductPackedWeight)
                    ' VarChar converts text to the server's code page, so characters that the code
                    ' page cannot represent may be changed on the way in; only ProductLabel below
                    ' is sent as NVarChar.
                    cmdInsert.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = drRow(FieldNamefldProductNutritionAllergens)
                    cmdInsert.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = drRow(FieldNamefldProductNutritionIngredients)
                    ' The nutrition amounts from potassium through serves are all sent as Money
                    ' with the same four-decimal scale.
                    cmdInsert.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionPotassium)
                    cmdInsert.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionSodium)
                    cmdInsert.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionSugars)
                    cmdInsert.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionCarbTotal)
                    cmdInsert.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionFat)
                    cmdInsert.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionFatTotal)
                    cmdInsert.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionProtein)
                    cmdInsert.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionEnergy)
                    cmdInsert.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionSize)
                    cmdInsert.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionServes)
                    ' The category ID is a BigInt, like the other ID columns.
                    cmdInsert.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductCategoryID)
                    ' The custom and custom-text fields are free text, sent as VarChar with an
                    ' inferred length.
                    cmdInsert.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom1)
                    cmdInsert.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom2)
                    cmdInsert.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom3)
                    cmdInsert.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustomText1)
                    cmdInsert.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustomText2)
                    ' The retail-ready package name is text; its description and fixed weight are
                    ' bound further down.
                    cmdInsert.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyPackage)
                    ' The retail cost and the numbered retail prices are Money; prices 7 to 10 are
                    ' bound further down, in the same order as they appear in the SQL.
                    cmdInsert.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailCost)
                    cmdInsert.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice1)
                    cmdInsert.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice2)
                    cmdInsert.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice3)
                    cmdInsert.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice4)
                    cmdInsert.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice5)
                    cmdInsert.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice6)
                    ' The retail-ready description is VarChar like the other descriptive text.
                    cmdInsert.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyDescription)
                    ' The picked target is a whole number (Int), while the target weight on the
                    ' next line is Money.
                    cmdInsert.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = drRow(FieldNamefldProductPickedTarget)
                    cmdInsert.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductPickedTargetWeight)
                    cmdInsert.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailReadyFixWeight)
                    ' The pieces-dependent flag is a Bit, like the other yes/no columns.
                    cmdInsert.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = drRow(FieldNamefldProductPiecesDependent)
                    ' Prices 7 to 10 continue the numbered retail price series and use the same
                    ' Money type as prices 1 to 6.
                    cmdInsert.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice7)
                    cmdInsert.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice8)
                    cmdInsert.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice9)
                    cmdInsert.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice10)
                    ' The replenishment-hiding flag is a Bit; the warning days on the next line
                    ' are an Int.
                    cmdInsert.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = drRow(FieldNamefldProductHideReplenishment)
                    cmdInsert.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = drRow(FieldNamefldProductWarningDays)
                    ' The remaining MSA grade IDs use BigInt, the same type as the earlier grade
                    ' IDs.
                    cmdInsert.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAShabuShabuGradeID)
                    cmdInsert.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAYakinikuGradeID)
                    ' The frozen and export flags are Bits.
                    cmdInsert.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = drRow(FieldNamefldProductFrozen)
                    cmdInsert.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = drRow(FieldNamefldProductExport)
                    ' Custom fields 4 and 5 are VarChar, like custom fields 1 to 3.
                    cmdInsert.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom4)
                    cmdInsert.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom5)
                    ' The columns from here on have no fld prefix; the names in the SQL, in these
                    ' Add calls and in drRow's column-name constants must still match exactly.
                    cmdInsert.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(FieldNameProductIsSynch)
                    ' NVarChar sends the label as Unicode, so its characters are not converted to
                    ' the server code page the way the VarChar fields are.
                    cmdInsert.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = drRow(FieldNameProductLabel)
                    ' Decimal is given no Precision or Scale, so SqlClient takes them from the
                    ' value itself; the column's own precision then decides what the server
                    ' stores.
                    cmdInsert.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = drRow(FieldNameProductPrice2)
                    ' Char columns are fixed-length; with no Size set, the length comes from the
                    ' value, and the server pads a shorter value to the column width.
                    cmdInsert.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = drRow(FieldNameProductPosForeColor)
                    cmdInsert.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = drRow(FieldNameProductPosBackColor)
                    ' The sort order is an Int, the same type as the other whole-number counts.
                    cmdInsert.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = drRow(FieldNameProductPosSortOrder)
                    ' The minimum price is bound as Decimal, not Money, matching ProductPrice2
                    ' rather than the older price columns.
                    cmdInsert.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductMinPrice)

                    ' Runs the INSERT as one statement. The count of rows affected is ignored, and
                    ' any rejection by the server comes back as a SqlException, which the general
                    ' handler wraps.
                    cmdInsert.ExecuteNonQuery()
                End Using
                ' Closes the connection on the success path; if an exception skips this line, the
                ' enclosing Using still disposes the connection.
                cn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrowing here lets a thread abort propagate as itself rather than being wrapped by
            ' the general handler below, which would otherwise catch it because Catch clauses are
            ' tested in order.
            Throw
        Catch ex As Exception
            ' The original exception becomes the InnerException, so a caller looking for a
            ' SqlException, such as one from a key conflict or a timeout, must inspect
            ' InnerException rather than the exception's own type.
            Throw New ApplicationException("clsDbProduct.Insert: Error inserting record to table ""Product"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


End Class

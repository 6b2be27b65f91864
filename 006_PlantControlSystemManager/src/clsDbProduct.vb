' Holds the column names and SQL Server parameter types for product records, with one pair of
' constants per column: a FieldName string giving the exact column name, and a FieldType SqlDbType
' giving the type to declare for it. The only link between the two members of a pair is the shared
' suffix after FieldName and FieldType, so code that builds a parameter has to take both members
' with the same suffix. The class keeps no state and runs no code, and because every member is a
' Const, each value is fixed when the code is compiled. Most columns carry an fld prefix, but the
' group at the end uses a Product prefix and brings in NVarChar, Decimal and Char types that
' appear nowhere earlier in the list.
Partial Friend NotInheritable Class clsDbProduct

    'Setup fields
    Public Const FieldNamefldProductCode As String = "fldProductCode"
    ''' <summary>
    ''' VarChar is the non-Unicode string type, so characters that the column's code page cannot
    ''' represent are not stored as written.
    ''' </summary>
    Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductEANBarcode As String = "fldProductEANBarcode"
    ''' <summary>
    ''' BigInt is a signed 64-bit integer and reads back as a Long. A 13-digit code such as
    ''' 9300000000000 sits far below the limit of about 9.2 quintillion. As a number, though, the
    ''' column keeps no leading zeros, so a code written as 0012345678905 comes back as 12345678905.
    ''' </summary>
    Public Const FieldTypefldProductEANBarcode As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldProductGeneralStatement As String = "fldProductGeneralStatement"
    Public Const FieldTypefldProductGeneralStatement As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductDescription As String = "fldProductDescription"
    Public Const FieldTypefldProductDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductFixWeight As String = "fldProductFixWeight"
    ''' <summary>
    ''' Money keeps exactly four decimal places. A weight of 12.34567 is therefore stored as
    ''' 12.3457, and the same limit applies to every weight, level, price and nutrition amount
    ''' declared as Money in this class.
    ''' </summary>
    Public Const FieldTypefldProductFixWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductMinWeight As String = "fldProductMinWeight"
    Public Const FieldTypefldProductMinWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductMaxWeight As String = "fldProductMaxWeight"
    Public Const FieldTypefldProductMaxWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductMSAGrade As String = "fldProductMSAGrade"
    ''' <summary>
    ''' SmallInt is a 16-bit integer from -32768 to 32767 and reads back as a Short. This makes it
    ''' much narrower than the BigInt grade ID columns that follow.
    ''' </summary>
    Public Const FieldTypefldProductMSAGrade As SqlDbType = SqlDbType.SmallInt
    Public Const FieldNamefldProductHungStyle As String = "fldProductHungStyle"
    Public Const FieldTypefldProductHungStyle As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldMSAGrillGradeID As String = "fldMSAGrillGradeID"
    ''' <summary>
    ''' The grade ID columns from here through ThinSlice, and the ShabuShabu and Yakiniku ones
    ''' further down, are all 64-bit. A value read from any of them fits fldProductMSAGrade only
    ''' when it lies between -32768 and 32767.
    ''' </summary>
    Public Const FieldTypefldMSAGrillGradeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldMSACornGradeID As String = "fldMSACornGradeID"
    Public Const FieldTypefldMSACornGradeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldMSARoastGradeID As String = "fldMSARoastGradeID"
    Public Const FieldTypefldMSARoastGradeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldMSAStirFryGradeID As String = "fldMSAStirFryGradeID"
    Public Const FieldTypefldMSAStirFryGradeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldMSASlowCookGradeID As String = "fldMSASlowCookGradeID"
    Public Const FieldTypefldMSASlowCookGradeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldMSAThinSliceGradeID As String = "fldMSAThinSliceGradeID"
    Public Const FieldTypefldMSAThinSliceGradeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldProductActive As String = "fldProductActive"
    ''' <summary>
    ''' Bit stores True as 1 and False as 0 and reads back as a Boolean. The same holds for every
    ''' Bit flag in this list.
    ''' </summary>
    Public Const FieldTypefldProductActive As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldProductEnterPieces As String = "fldProductEnterPieces"
    Public Const FieldTypefldProductEnterPieces As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldProductPrice As String = "fldProductPrice"
    Public Const FieldTypefldProductPrice As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductUseExpiry As String = "fldProductUseExpiry"
    Public Const FieldTypefldProductUseExpiry As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldProductTareWeight As String = "fldProductTareWeight"
    Public Const FieldTypefldProductTareWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductTypeID As String = "fldProductTypeID"
    ''' <summary>
    ''' Int is a signed 32-bit integer and reads back as an Integer, from -2147483648 to 2147483647.
    ''' </summary>
    Public Const FieldTypefldProductTypeID As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldProductTax As String = "fldProductTax"
    Public Const FieldTypefldProductTax As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldProductWeightBase As String = "fldProductWeightBase"
    Public Const FieldTypefldProductWeightBase As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldSpecieCode As String = "fldSpecieCode"
    ''' <summary>
    ''' fldSpecieCode has the same 16-bit SmallInt range as fldProductMSAGrade.
    ''' </summary>
    Public Const FieldTypefldSpecieCode As SqlDbType = SqlDbType.SmallInt
    Public Const FieldNamefldProductPackage As String = "fldProductPackage"
    Public Const FieldTypefldProductPackage As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductGrade As String = "fldProductGrade"
    Public Const FieldTypefldProductGrade As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductAccountingCode As String = "fldProductAccountingCode"
    Public Const FieldTypefldProductAccountingCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductMinLevel As String = "fldProductMinLevel"
    ''' <summary>
    ''' The stock level columns (MinLevel, Level, MinLevel2, MaxLevel, MaxLevel2 and LevelWeight)
    ''' all use Money, so each one keeps four decimal places rather than whole counts.
    ''' </summary>
    Public Const FieldTypefldProductMinLevel As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductValue As String = "fldProductValue"
    Public Const FieldTypefldProductValue As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductLevel As String = "fldProductLevel"
    Public Const FieldTypefldProductLevel As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductPieces As String = "fldProductPieces"
    Public Const FieldTypefldProductPieces As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldProductMinLevel2 As String = "fldProductMinLevel2"
    Public Const FieldTypefldProductMinLevel2 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductMaxLevel As String = "fldProductMaxLevel"
    Public Const FieldTypefldProductMaxLevel As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductLevelDays As String = "fldProductLevelDays"
    ''' <summary>
    ''' The two LevelDays columns are declared as text, not as a number, so whatever they hold is
    ''' passed as a string.
    ''' </summary>
    Public Const FieldTypefldProductLevelDays As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductLevelDays2 As String = "fldProductLevelDays2"
    Public Const FieldTypefldProductLevelDays2 As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductLastPrint As String = "fldProductLastPrint"
    ''' <summary>
    ''' SqlDbType.DateTime maps to the SQL Server datetime type, which is precise to about 3.33
    ''' milliseconds, so times come back rounded. Its range starts well after DateTime.MinValue, so
    ''' passing that .NET value in a parameter of this type raises an error.
    ''' </summary>
    Public Const FieldTypefldProductLastPrint As SqlDbType = SqlDbType.DateTime
    Public Const FieldNamefldProductTriger As String = "fldProductTriger"
    Public Const FieldTypefldProductTriger As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldProductLastWarning As String = "fldProductLastWarning"
    Public Const FieldTypefldProductLastWarning As SqlDbType = SqlDbType.DateTime
    Public Const FieldNamefldProductMaxLevel2 As String = "fldProductMaxLevel2"
    Public Const FieldTypefldProductMaxLevel2 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductLevelWeight As String = "fldProductLevelWeight"
    Public Const FieldTypefldProductLevelWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductCounter As String = "fldProductCounter"
    Public Const FieldTypefldProductCounter As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldProductShelfSize As String = "fldProductShelfSize"
    ''' <summary>
    ''' fldProductShelfSize and fldProductPicked are whole-number Int columns. This differs from
    ''' fldProductPackets and fldProductPacked below, which use Money.
    ''' </summary>
    Public Const FieldTypefldProductShelfSize As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldProductPicked As String = "fldProductPicked"
    Public Const FieldTypefldProductPicked As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldProductLocationID As String = "fldProductLocationID"
    Public Const FieldTypefldProductLocationID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldProductCustCode As String = "fldProductCustCode"
    Public Const FieldTypefldProductCustCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductNonInventory As String = "fldProductNonInventory"
    Public Const FieldTypefldProductNonInventory As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldProductPackets As String = "fldProductPackets"
    ''' <summary>
    ''' fldProductPackets and fldProductPacked are Money, so a value such as 2.5 is kept as 2.5000
    ''' rather than being cut to a whole number.
    ''' </summary>
    Public Const FieldTypefldProductPackets As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductPacked As String = "fldProductPacked"
    Public Const FieldTypefldProductPacked As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductPackedWeight As String = "fldProductPackedWeight"
    Public Const FieldTypefldProductPackedWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductNutritionAllergens As String = "fldProductNutritionAllergens"
    ''' <summary>
    ''' The allergen and ingredient columns are free text. The nutrition amounts from Potassium down
    ''' to Serves are all Money with four decimal places.
    ''' </summary>
    Public Const FieldTypefldProductNutritionAllergens As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductNutritionIngredients As String = "fldProductNutritionIngredients"
    Public Const FieldTypefldProductNutritionIngredients As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductNutritionPotassium As String = "fldProductNutritionPotassium"
    Public Const FieldTypefldProductNutritionPotassium As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductNutritionSodium As String = "fldProductNutritionSodium"
    Public Const FieldTypefldProductNutritionSodium As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductNutritionSugars As String = "fldProductNutritionSugars"
    Public Const FieldTypefldProductNutritionSugars As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductNutritionCarbTotal As String = "fldProductNutritionCarbTotal"
    Public Const FieldTypefldProductNutritionCarbTotal As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductNutritionFat As String = "fldProductNutritionFat"
    Public Const FieldTypefldProductNutritionFat As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductNutritionFatTotal As String = "fldProductNutritionFatTotal"
    Public Const FieldTypefldProductNutritionFatTotal As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductNutritionProtein As String = "fldProductNutritionProtein"
    Public Const FieldTypefldProductNutritionProtein As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductNutritionEnergy As String = "fldProductNutritionEnergy"
    Public Const FieldTypefldProductNutritionEnergy As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductNutritionSize As String = "fldProductNutritionSize"
    Public Const FieldTypefldProductNutritionSize As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductNutritionServes As String = "fldProductNutritionServes"
    Public Const FieldTypefldProductNutritionServes As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductCategoryID As String = "fldProductCategoryID"
    Public Const FieldTypefldProductCategoryID As SqlDbType = SqlDbType.BigInt
    ''' <summary>
    ''' The custom columns Custom1 to Custom3, CustomText1 and CustomText2, and Custom4 and Custom5
    ''' further down are all VarChar, so any value is passed to them as non-Unicode text.
    ''' </summary>
    Public Const FieldNamefldProductCustom1 As String = "fldProductCustom1"
    Public Const FieldTypefldProductCustom1 As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductCustom2 As String = "fldProductCustom2"
    Public Const FieldTypefldProductCustom2 As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductCustom3 As String = "fldProductCustom3"
    Public Const FieldTypefldProductCustom3 As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductCustomText1 As String = "fldProductCustomText1"
    Public Const FieldTypefldProductCustomText1 As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductCustomText2 As String = "fldProductCustomText2"
    Public Const FieldTypefldProductCustomText2 As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductRetailReadyPackage As String = "fldProductRetailReadyPackage"
    Public Const FieldTypefldProductRetailReadyPackage As SqlDbType = SqlDbType.VarChar
    ''' <summary>
    ''' Retail prices 1 to 6 are declared here and 7 to 10 come later in the list. The order of
    ''' these constants has no effect, because each one is reached by its own name.
    ''' </summary>
    Public Const FieldNamefldPriceRetailCost As String = "fldPriceRetailCost"
    Public Const FieldTypefldPriceRetailCost As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPriceRetailPrice1 As String = "fldPriceRetailPrice1"
    Public Const FieldTypefldPriceRetailPrice1 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPriceRetailPrice2 As String = "fldPriceRetailPrice2"
    Public Const FieldTypefldPriceRetailPrice2 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPriceRetailPrice3 As String = "fldPriceRetailPrice3"
    Public Const FieldTypefldPriceRetailPrice3 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPriceRetailPrice4 As String = "fldPriceRetailPrice4"
    Public Const FieldTypefldPriceRetailPrice4 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPriceRetailPrice5 As String = "fldPriceRetailPrice5"
    Public Const FieldTypefldPriceRetailPrice5 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPriceRetailPrice6 As String = "fldPriceRetailPrice6"
    Public Const FieldTypefldPriceRetailPrice6 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductRetailReadyDescription As String = "fldProductRetailReadyDescription"
    Public Const FieldTypefldProductRetailReadyDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductPickedTarget As String = "fldProductPickedTarget"
    ''' <summary>
    ''' fldProductPickedTarget is an Int count, while fldProductPickedTargetWeight next to it is a
    ''' Money amount.
    ''' </summary>
    Public Const FieldTypefldProductPickedTarget As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldProductPickedTargetWeight As String = "fldProductPickedTargetWeight"
    Public Const FieldTypefldProductPickedTargetWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductRetailReadyFixWeight As String = "fldProductRetailReadyFixWeight"
    Public Const FieldTypefldProductRetailReadyFixWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductPiecesDependent As String = "fldProductPiecesDependent"
    Public Const FieldTypefldProductPiecesDependent As SqlDbType = SqlDbType.Bit
    ''' <summary>
    ''' These constants continue the retail price series started above, using the same
    ''' fldPriceRetailPrice prefix and the same Money type.
    ''' </summary>
    Public Const FieldNamefldPriceRetailPrice7 As String = "fldPriceRetailPrice7"
    Public Const FieldTypefldPriceRetailPrice7 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPriceRetailPrice8 As String = "fldPriceRetailPrice8"
    Public Const FieldTypefldPriceRetailPrice8 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPriceRetailPrice9 As String = "fldPriceRetailPrice9"
    Public Const FieldTypefldPriceRetailPrice9 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPriceRetailPrice10 As String = "fldPriceRetailPrice10"
    Public Const FieldTypefldPriceRetailPrice10 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldProductHideReplenishment As String = "fldProductHideReplenishment"
    Public Const FieldTypefldProductHideReplenishment As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldProductWarningDays As String = "fldProductWarningDays"
    ''' <summary>
    ''' fldProductWarningDays is a whole-number Int, unlike the LevelDays columns above, which are
    ''' text.
    ''' </summary>
    Public Const FieldTypefldProductWarningDays As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldMSAShabuShabuGradeID As String = "fldMSAShabuShabuGradeID"
    ''' <summary>
    ''' These two grade ID columns use the same 64-bit type as the other MSA grade IDs declared
    ''' earlier.
    ''' </summary>
    Public Const FieldTypefldMSAShabuShabuGradeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldMSAYakinikuGradeID As String = "fldMSAYakinikuGradeID"
    Public Const FieldTypefldMSAYakinikuGradeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldProductFrozen As String = "fldProductFrozen"
    Public Const FieldTypefldProductFrozen As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldProductExport As String = "fldProductExport"
    Public Const FieldTypefldProductExport As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldProductCustom4 As String = "fldProductCustom4"
    Public Const FieldTypefldProductCustom4 As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldProductCustom5 As String = "fldProductCustom5"
    Public Const FieldTypefldProductCustom5 As SqlDbType = SqlDbType.VarChar
    ''' <summary>
    ''' From here to the end, the column names have no fld prefix, so each member name is just
    ''' FieldName or FieldType followed directly by the column name, for example
    ''' FieldNameProductIsSynch.
    ''' </summary>
    Public Const FieldNameProductIsSynch As String = "ProductIsSynch"
    Public Const FieldTypeProductIsSynch As SqlDbType = SqlDbType.Bit
    Public Const FieldNameProductLabel As String = "ProductLabel"
    ''' <summary>
    ''' NVarChar is the Unicode string type, taking two bytes per character. ProductLabel is the
    ''' only column declared with it, so it alone keeps text that the VarChar columns could not
    ''' represent.
    ''' </summary>
    Public Const FieldTypeProductLabel As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameProductPrice2 As String = "ProductPrice2"
    ''' <summary>
    ''' SqlDbType.Decimal on its own sets no precision or scale, unlike Money and its fixed four
    ''' places. The number of decimal places kept therefore follows the column definition.
    ''' </summary>
    Public Const FieldTypeProductPrice2 As SqlDbType = SqlDbType.Decimal
    Public Const FieldNameProductPosForeColor As String = "ProductPosForeColor"
    ''' <summary>
    ''' Char is a fixed-length, non-Unicode type, and SQL Server pads shorter values with trailing
    ''' spaces. A stored value may therefore read back longer than it was written, and comparing it
    ''' with an unpadded string fails unless the value is trimmed first.
    ''' </summary>
    Public Const FieldTypeProductPosForeColor As SqlDbType = SqlDbType.Char
    Public Const FieldNameProductPosBackColor As String = "ProductPosBackColor"
    ''' <summary>
    ''' The background colour column has the same fixed-length Char padding as the foreground colour
    ''' column above.
    ''' </summary>
    Public Const FieldTypeProductPosBackColor As SqlDbType = SqlDbType.Char
    Public Const FieldNameProductPosSortOrder As String = "ProductPosSortOrder"
    ''' <summary>
    ''' ProductPosSortOrder is a 32-bit Int, so negative values and values beyond Short's range are
    ''' both valid.
    ''' </summary>
    Public Const FieldTypeProductPosSortOrder As SqlDbType = SqlDbType.Int
    Public Const FieldNameProductMinPrice As String = "ProductMinPrice"
    ''' <summary>
    ''' ProductMinPrice uses Decimal like ProductPrice2, not the Money type used by fldProductPrice
    ''' and the retail price columns, so its scale comes from the column rather than being fixed at
    ''' four places.
    ''' </summary>
    Public Const FieldTypeProductMinPrice As SqlDbType = SqlDbType.Decimal

End Class

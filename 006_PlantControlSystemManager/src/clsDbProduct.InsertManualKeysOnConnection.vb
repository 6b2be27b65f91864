' Writes one product record into the Product table over a SqlConnection the caller supplies,
' copying every column from a clsDrProduct row into a parameterised INSERT. The single shared
' method builds a constant statement, binds each placeholder to the row value looked up through
' this class's field-name members, and runs it once. The caller owns the connection: it must
' already be open, and it is neither opened nor closed here. Any failure other than a thread abort
' comes back to the caller as an ApplicationException, with the original error kept as its inner
' exception.
Option Strict On

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbProduct

#Region " Class Member Declarations "
#End Region

#Region "Instance management Methods"
    ''' <summary>
    ''' Inserts drRow as a new Product record on scConnection and returns nothing. The product code
    ''' is taken from the row and written like any other column, and no generated value is read
    ''' back. Because the SqlCommand gets no Transaction, the connection must not have a pending
    ''' local SqlTransaction, since SqlClient refuses to run a command on such a connection without
    ''' one. Success is signalled only by returning without an exception.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrProduct)
        ' Everything, including building the command and binding values from the row, sits inside
        ' this Try. An error raised while reading a row value is therefore wrapped in the same way
        ' as a server error.
        Try
            ' The column list and the VALUES list pair up by position, so the Nth column receives
            ' the Nth placeholder. Adding a column takes three matching edits: a name here, a
            ' placeholder at the same position in VALUES, and a Parameters.Add with the same name.
            ' If the Add is left out, the server reports an undeclared scalar variable and the
            ' call fails with an ApplicationException. A placeholder put at the wrong position
            ' silently writes the value into the neighbouring column.
            Const sqlCmd As String = "INSERT INTO [Product] " & _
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
    "VALUES (" & _
        "@fldProductCode, " & _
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

            ' Using disposes only the command. The connection passed in stays open and remains the
            ' caller's to close.
            Using scCommand As New SqlCommand(sqlCmd, scConnection)
                ' Setup the command parameters.
                scCommand.CommandTimeout = 30
                ' Parameters are added without a size, so for VarChar, NVarChar and Char SqlClient
                ' infers the length from each value. A value longer than the column is then
                ' rejected by the server instead of being trimmed on the client.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                ' A BigInt parameter needs a value that converts to a 64-bit integer. A row value
                ' that does not convert fails here, before anything is sent, and is wrapped in the
                ' Catch below.
                scCommand.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = drRow(FieldNamefldProductEANBarcode)
                scCommand.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGeneralStatement)
                scCommand.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductDescription)
                ' The Money parameters carry the weights, levels, nutrition amounts and prices.
                ' SQL money keeps four decimal places, so a value stored this way comes back with
                ' at most four fractional digits.
                scCommand.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductFixWeight)
                scCommand.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMinWeight)
                scCommand.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxWeight)
                ' SmallInt accepts only -32768 to 32767. A row value of 40000 for this grade or
                ' for fldSpecieCode fails the conversion and aborts the whole insert.
                scCommand.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = drRow(FieldNamefldProductMSAGrade)
                scCommand.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = drRow(FieldNamefldProductHungStyle)
                scCommand.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAGrillGradeID)
                scCommand.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSACornGradeID)
                scCommand.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSARoastGradeID)
                scCommand.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAStirFryGradeID)
                scCommand.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSASlowCookGradeID)
                scCommand.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAThinSliceGradeID)
                ' The Bit parameters take Boolean row values, and True is stored as 1. Nothing in
                ' the row is defaulted here, so every flag must already hold a value or DBNull.
                scCommand.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductActive)
                scCommand.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = drRow(FieldNamefldProductEnterPieces)
                scCommand.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldProductPrice)
                scCommand.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = drRow(FieldNamefldProductUseExpiry)
                scCommand.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductTareWeight)
                ' Int parameters need values within the 32-bit range, otherwise the conversion
                ' fails.
                scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
                scCommand.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = drRow(FieldNamefldProductTax)
                scCommand.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = drRow(FieldNamefldProductWeightBase)
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                scCommand.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductPackage)
                scCommand.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGrade)
                scCommand.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductAccountingCode)
                scCommand.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductMinLevel)
                scCommand.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = drRow(FieldNamefldProductValue)
                scCommand.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductLevel)
                scCommand.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = drRow(FieldNamefldProductPieces)
                scCommand.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = drRow(FieldNamefldProductMinLevel2)
                scCommand.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxLevel)
                ' The level-day columns are bound as text, not numbers, so whatever string the row
                ' holds is stored unchanged.
                scCommand.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays)
                scCommand.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays2)
                ' SQL datetime accepts only dates from 1753 onward. A row holding
                ' DateTime.MinValue for fldProductLastPrint or fldProductLastWarning raises an
                ' overflow instead of storing a value, so an unset date must be DBNull.Value.
                scCommand.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLastPrint)
                scCommand.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = drRow(FieldNamefldProductTriger)
                scCommand.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLastWarning)
                scCommand.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxLevel2)
                scCommand.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductLevelWeight)
                scCommand.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = drRow(FieldNamefldProductCounter)
                scCommand.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = drRow(FieldNamefldProductShelfSize)
                scCommand.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = drRow(FieldNamefldProductPicked)
                scCommand.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductLocationID)
                scCommand.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustCode)
                scCommand.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = drRow(FieldNamefldProductNonInventory)
                scCommand.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = drRow(FieldNamefldProductPackets)
                scCommand.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = drRow(FieldNamefldProductPacked)
                scCommand.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductPackedWeight)
                ' The allergen and ingredient text goes in as VarChar, the non-Unicode type.
                ' Characters the column's code page cannot hold may not survive the round trip.
                scCommand.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = drRow(FieldNamefldProductNutritionAllergens)
                scCommand.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = drRow(FieldNamefldProductNutritionIngredients)
                scCommand.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionPotassium)
                scCommand.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionSodium)
                scCommand.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionSugars)
                scCommand.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionCarbTotal)
                scCommand.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionFat)
                scCommand.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionFatTotal)
                scCommand.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionProtein)
                scCommand.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionEnergy)
                scCommand.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionSize)
                scCommand.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionServes)
                ' Category and location IDs are 64-bit values. Nothing here checks that the
                ' referenced records exist, so any such rule rests with the database.
                scCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductCategoryID)
                scCommand.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom1)
                scCommand.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom2)
                scCommand.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom3)
                scCommand.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustomText1)
                scCommand.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustomText2)
                scCommand.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyPackage)
                ' Retail cost and prices 1 to 6 are bound here. Prices 7 to 10 follow further
                ' down, because their columns come later in the statement, after
                ' fldProductPiecesDependent.
                scCommand.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailCost)
                scCommand.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice1)
                scCommand.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice2)
                scCommand.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice3)
                scCommand.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice4)
                scCommand.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice5)
                scCommand.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice6)
                scCommand.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyDescription)
                scCommand.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = drRow(FieldNamefldProductPickedTarget)
                scCommand.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductPickedTargetWeight)
                scCommand.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailReadyFixWeight)
                scCommand.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = drRow(FieldNamefldProductPiecesDependent)
                ' These positions must stay aligned with the later part of the column list, where
                ' prices 7 to 10 also appear after fldProductPiecesDependent.
                scCommand.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice7)
                scCommand.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice8)
                scCommand.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice9)
                scCommand.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice10)
                scCommand.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = drRow(FieldNamefldProductHideReplenishment)
                scCommand.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = drRow(FieldNamefldProductWarningDays)
                scCommand.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAShabuShabuGradeID)
                scCommand.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAYakinikuGradeID)
                scCommand.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = drRow(FieldNamefldProductFrozen)
                scCommand.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = drRow(FieldNamefldProductExport)
                scCommand.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom4)
                scCommand.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom5)
                ' From here on the columns have no fld prefix, and the placeholders follow them
                ' exactly. Each parameter name must match its placeholder character for character,
                ' since the server resolves parameters by name.
                scCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(FieldNameProductIsSynch)
                ' This is the only parameter bound as NVarChar, so the label keeps Unicode text
                ' that the VarChar columns would not.
                scCommand.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = drRow(FieldNameProductLabel)
                ' Decimal is added without precision or scale, so SqlClient takes them from the
                ' value itself. The server then converts that value to the column's declared type,
                ' which can round or overflow.
                scCommand.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = drRow(FieldNameProductPrice2)
                ' The colour values are bound as fixed-length Char. A value shorter than the
                ' column is padded with trailing spaces when stored.
                scCommand.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = drRow(FieldNameProductPosForeColor)
                scCommand.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = drRow(FieldNameProductPosBackColor)
                scCommand.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = drRow(FieldNameProductPosSortOrder)
                ' Every value goes in as given. There is no check here that a price is at or above
                ' this minimum.
                scCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductMinPrice)
                ' This runs the single INSERT. The affected-row count it returns is discarded, so
                ' the only sign of failure is an exception.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown bare, so the caller sees a ThreadAbortException and not
            ' an ApplicationException. The runtime would raise it again at the end of the handler
            ' anyway, and wrapping it would only hide its type.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped, whether it is a conversion error, a closed
            ' connection, a timeout or a constraint rejection. The message begins with the fixed
            ' table text followed by the original message, and the original exception is kept as
            ' InnerException. A caller that handles SqlException must therefore look at
            ' InnerException, because nothing thrown from here has that type.
            Throw New ApplicationException("clsDbProduct.Insert: Error inserting record to table ""Product"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class

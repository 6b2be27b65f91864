' Writes product records back to the SQL Server table Product, selected by product code, through
' two overloads of Update. The first binds every column from a typed product row into one fixed
' UPDATE statement. The second builds the SET list from whatever SqlParameter objects the caller
' passes. Each call opens its own connection from Connection.PcsConnectionString, runs a single
' UPDATE with a 30-second timeout and disposes everything before returning. Failures reach the
' caller as an ApplicationException that names the method and wraps the original error, while
' ThreadAbortException passes through with its type intact.
Option Strict On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbProduct

    ''' <summary>
    ''' Updates the matching record(s) in the table "Product" in the database.
    ''' </summary>
    ''' <param name="drRow">The data row containing the values to update. The product code is used to find the row(s) to update.</param>
    Friend Shared Sub Update(ByVal drRow As clsDbProduct.clsDrProduct)
        ' The WHERE clause matches on fldProductCode only, so every row sharing that code receives
        ' the same values, and a code with no row changes nothing without raising an error. Each
        ' @name here must have a parameter of the same name added below, or SQL Server rejects the
        ' statement. The order of the SET items does not have to follow the order of the Add
        ' calls, because parameters bind by name.
        Const cstrSQL As String = "" & _
"UPDATE [Product] SET " & _
"[fldProductEANBarcode] = @fldProductEANBarcode, " & _
"[fldProductGeneralStatement] = @fldProductGeneralStatement, " & _
"[fldProductDescription] = @fldProductDescription, " & _
"[fldProductFixWeight] = @fldProductFixWeight, " & _
"[fldProductMinWeight] = @fldProductMinWeight, " & _
"[fldProductMaxWeight] = @fldProductMaxWeight, " & _
"[fldProductMSAGrade] = @fldProductMSAGrade, " & _
"[fldProductHungStyle] = @fldProductHungStyle, " & _
"[fldMSAGrillGradeID] = @fldMSAGrillGradeID, " & _
"[fldMSACornGradeID] = @fldMSACornGradeID, " & _
"[fldMSARoastGradeID] = @fldMSARoastGradeID, " & _
"[fldMSAStirFryGradeID] = @fldMSAStirFryGradeID, " & _
"[fldMSASlowCookGradeID] = @fldMSASlowCookGradeID, " & _
"[fldMSAThinSliceGradeID] = @fldMSAThinSliceGradeID, " & _
"[fldProductActive] = @fldProductActive, " & _
"[fldProductEnterPieces] = @fldProductEnterPieces, " & _
"[fldProductPrice] = @fldProductPrice, " & _
"[fldProductUseExpiry] = @fldProductUseExpiry, " & _
"[fldProductTareWeight] = @fldProductTareWeight, " & _
"[fldProductTypeID] = @fldProductTypeID, " & _
"[fldProductTax] = @fldProductTax, " & _
"[fldProductWeightBase] = @fldProductWeightBase, " & _
"[fldSpecieCode] = @fldSpecieCode, " & _
"[fldProductPackage] = @fldProductPackage, " & _
"[fldProductGrade] = @fldProductGrade, " & _
"[fldProductAccountingCode] = @fldProductAccountingCode, " & _
"[fldProductMinLevel] = @fldProductMinLevel, " & _
"[fldProductValue] = @fldProductValue, " & _
"[fldProductLevel] = @fldProductLevel, " & _
"[fldProductPieces] = @fldProductPieces, " & _
"[fldProductMinLevel2] = @fldProductMinLevel2, " & _
"[fldProductMaxLevel] = @fldProductMaxLevel, " & _
"[fldProductLevelDays] = @fldProductLevelDays, " & _
"[fldProductLevelDays2] = @fldProductLevelDays2, " & _
"[fldProductLastPrint] = @fldProductLastPrint, " & _
"[fldProductTriger] = @fldProductTriger, " & _
"[fldProductLastWarning] = @fldProductLastWarning, " & _
"[fldProductMaxLevel2] = @fldProductMaxLevel2, " & _
"[fldProductLevelWeight] = @fldProductLevelWeight, " & _
"[fldProductCounter] = @fldProductCounter, " & _
"[fldProductShelfSize] = @fldProductShelfSize, " & _
"[fldProductPicked] = @fldProductPicked, " & _
"[fldProductLocationID] = @fldProductLocationID, " & _
"[fldProductCustCode] = @fldProductCustCode, " & _
"[fldProductNonInventory] = @fldProductNonInventory, " & _
"[fldProductPackets] = @fldProductPackets, " & _
"[fldProductPacked] = @fldProductPacked, " & _
"[fldProductPackedWeight] = @fldProductPackedWeight, " & _
"[fldProductNutritionAllergens] = @fldProductNutritionAllergens, " & _
"[fldProductNutritionIngredients] = @fldProductNutritionIngredients, " & _
"[fldProductNutritionPotassium] = @fldProductNutritionPotassium, " & _
"[fldProductNutritionSodium] = @fldProductNutritionSodium, " & _
"[fldProductNutritionSugars] = @fldProductNutritionSugars, " & _
"[fldProductNutritionCarbTotal] = @fldProductNutritionCarbTotal, " & _
"[fldProductNutritionFat] = @fldProductNutritionFat, " & _
"[fldProductNutritionFatTotal] = @fldProductNutritionFatTotal, " & _
"[fldProductNutritionProtein] = @fldProductNutritionProtein, " & _
"[fldProductNutritionEnergy] = @fldProductNutritionEnergy, " & _
"[fldProductNutritionSize] = @fldProductNutritionSize, " & _
"[fldProductNutritionServes] = @fldProductNutritionServes, " & _
"[fldProductCategoryID] = @fldProductCategoryID, " & _
"[fldProductCustom1] = @fldProductCustom1, " & _
"[fldProductCustom2] = @fldProductCustom2, " & _
"[fldProductCustom3] = @fldProductCustom3, " & _
"[fldProductCustomText1] = @fldProductCustomText1, " & _
"[fldProductCustomText2] = @fldProductCustomText2, " & _
"[fldProductRetailReadyPackage] = @fldProductRetailReadyPackage, " & _
"[fldPriceRetailCost] = @fldPriceRetailCost, " & _
"[fldPriceRetailPrice1] = @fldPriceRetailPrice1, " & _
"[fldPriceRetailPrice2] = @fldPriceRetailPrice2, " & _
"[fldPriceRetailPrice3] = @fldPriceRetailPrice3, " & _
"[fldPriceRetailPrice4] = @fldPriceRetailPrice4, " & _
"[fldPriceRetailPrice5] = @fldPriceRetailPrice5, " & _
"[fldPriceRetailPrice6] = @fldPriceRetailPrice6, " & _
"[fldProductRetailReadyDescription] = @fldProductRetailReadyDescription, " & _
"[fldProductPickedTarget] = @fldProductPickedTarget, " & _
"[fldProductPickedTargetWeight] = @fldProductPickedTargetWeight, " & _
"[fldProductRetailReadyFixWeight] = @fldProductRetailReadyFixWeight, " & _
"[fldProductPiecesDependent] = @fldProductPiecesDependent, " & _
"[fldPriceRetailPrice7] = @fldPriceRetailPrice7, " & _
"[fldPriceRetailPrice8] = @fldPriceRetailPrice8, " & _
"[fldPriceRetailPrice9] = @fldPriceRetailPrice9, " & _
"[fldPriceRetailPrice10] = @fldPriceRetailPrice10, " & _
"[fldProductHideReplenishment] = @fldProductHideReplenishment, " & _
"[fldProductWarningDays] = @fldProductWarningDays, " & _
"[fldMSAShabuShabuGradeID] = @fldMSAShabuShabuGradeID, " & _
"[fldMSAYakinikuGradeID] = @fldMSAYakinikuGradeID, " & _
"[fldProductFrozen] = @fldProductFrozen, " & _
"[fldProductExport] = @fldProductExport, " & _
"[fldProductCustom4] = @fldProductCustom4, " & _
"[fldProductCustom5] = @fldProductCustom5, " & _
"[ProductIsSynch] = @ProductIsSynch, " & _
"[ProductLabel] = @ProductLabel, " & _
"[ProductPrice2] = @ProductPrice2, " & _
"[ProductPosForeColor] = @ProductPosForeColor, " & _
"[ProductPosBackColor] = @ProductPosBackColor, " & _
"[ProductPosSortOrder] = @ProductPosSortOrder, " & _
"[ProductMinPrice] = @ProductMinPrice " & _
"WHERE [fldProductCode] = @fldProductCode"

        ' Connecting, binding and executing all sit inside this Try, so a failure at any of these
        ' steps is reported through the same wrapped exception.
        Try


            ' A new connection is made for each call, and Using disposes it even when a step
            ' inside throws.
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(cstrSQL, sqlConn)
                    ' If the statement runs longer than 30 seconds, SqlClient raises a
                    ' SqlException, and the general Catch below wraps it.
                    sqlCmd.CommandTimeout = 30
                    ' The key is bound like the other columns, but it only feeds the WHERE clause.
                    ' The fixed SQL never sets the product code itself, so this overload cannot
                    ' rename a product. Each value is passed as the object stored in the row, and
                    ' a DBNull there is sent to the server as SQL NULL.
                    sqlCmd.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                    ' The declared SqlDbType decides how the row's object is converted when the
                    ' command runs. A value that will not convert, such as text in a BigInt
                    ' column, fails at ExecuteNonQuery, not at this line.
                    sqlCmd.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductEANBarcode)
                    sqlCmd.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductGeneralStatement)
                    sqlCmd.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductDescription)
                    ' Money keeps four decimal places, so a weight such as 1.23456 is stored as
                    ' 1.2346. The same applies to every Money parameter below.
                    sqlCmd.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductFixWeight)
                    sqlCmd.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductMinWeight)
                    sqlCmd.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductMaxWeight)
                    ' SmallInt accepts only -32768 to 32767, so a larger grade value fails when
                    ' the command executes.
                    sqlCmd.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldProductMSAGrade)
                    sqlCmd.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductHungStyle)
                    sqlCmd.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAGrillGradeID)
                    sqlCmd.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSACornGradeID)
                    sqlCmd.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSARoastGradeID)
                    sqlCmd.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAStirFryGradeID)
                    sqlCmd.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSASlowCookGradeID)
                    sqlCmd.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAThinSliceGradeID)
                    ' Bit parameters take Boolean values; True is stored as 1 and False as 0.
                    sqlCmd.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductActive)
                    sqlCmd.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductEnterPieces)
                    sqlCmd.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductPrice)
                    sqlCmd.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductUseExpiry)
                    sqlCmd.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductTareWeight)
                    ' Int parameters hold 32-bit values, unlike the BigInt ID columns above.
                    sqlCmd.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductTypeID)
                    sqlCmd.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTax)
                    sqlCmd.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductWeightBase)
                    sqlCmd.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldSpecieCode)
                    sqlCmd.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductPackage)
                    sqlCmd.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductGrade)
                    sqlCmd.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductAccountingCode)
                    sqlCmd.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductMinLevel)
                    sqlCmd.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductValue)
                    sqlCmd.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevel)
                    sqlCmd.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductPieces)
                    sqlCmd.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductMinLevel2)
                    sqlCmd.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductMaxLevel)
                    ' Both level-day columns are bound as text, not as numbers, so whatever string
                    ' the row holds is written unchanged.
                    sqlCmd.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductLevelDays)
                    sqlCmd.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductLevelDays2)
                    ' SQL Server datetime cannot hold dates before the year 1753, so a
                    ' DateTime.MinValue in the row fails at execution. The same holds for
                    ' fldProductLastWarning.
                    sqlCmd.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductLastPrint)
                    sqlCmd.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductTriger)
                    sqlCmd.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductLastWarning)
                    sqlCmd.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductMaxLevel2)
                    sqlCmd.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevelWeight)
                    sqlCmd.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductCounter)
                    sqlCmd.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductShelfSize)
                    sqlCmd.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductPicked)
                    sqlCmd.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductLocationID)
                    sqlCmd.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCustCode)
                    sqlCmd.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductNonInventory)
                    sqlCmd.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductPackets)
                    sqlCmd.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductPacked)
                    sqlCmd.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductPackedWeight)
                    ' Allergen and ingredient text is sent as VarChar, so characters outside the
                    ' column's code page are not kept as typed.
                    sqlCmd.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductNutritionAllergens)
                    sqlCmd.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductNutritionIngredients)
                    sqlCmd.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionPotassium)
                    sqlCmd.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionSodium)
                    sqlCmd.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionSugars)
                    sqlCmd.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionCarbTotal)
                    sqlCmd.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionFat)
                    sqlCmd.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionFatTotal)
                    sqlCmd.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionProtein)
                    sqlCmd.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionEnergy)
                    sqlCmd.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionSize)
                    sqlCmd.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductNutritionServes)
                    ' Category and location IDs are bound as BigInt, matching the wider MSA grade
                    ' ID columns.
                    sqlCmd.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductCategoryID)
                    sqlCmd.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCustom1)
                    sqlCmd.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCustom2)
                    sqlCmd.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCustom3)
                    sqlCmd.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCustomText1)
                    sqlCmd.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCustomText2)
                    sqlCmd.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductRetailReadyPackage)
                    sqlCmd.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailCost)
                    ' The ten retail price columns are each bound separately as Money. Price7 to
                    ' Price10 come later in the list, but binding by name makes the position
                    ' irrelevant.
                    sqlCmd.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice1)
                    sqlCmd.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice2)
                    sqlCmd.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice3)
                    sqlCmd.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice4)
                    sqlCmd.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice5)
                    sqlCmd.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice6)
                    sqlCmd.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductRetailReadyDescription)
                    sqlCmd.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductPickedTarget)
                    sqlCmd.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductPickedTargetWeight)
                    sqlCmd.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductRetailReadyFixWeight)
                    sqlCmd.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductPiecesDependent)
                    sqlCmd.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice7)
                    sqlCmd.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice8)
                    sqlCmd.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice9)
                    sqlCmd.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceRetailPrice10)
                    ' fldProductHideReplenishment is a Bit, and fldProductWarningDays on the next
                    ' line is an Int count.
                    sqlCmd.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductHideReplenishment)
                    sqlCmd.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductWarningDays)
                    sqlCmd.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAShabuShabuGradeID)
                    sqlCmd.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAYakinikuGradeID)
                    sqlCmd.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductFrozen)
                    sqlCmd.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductExport)
                    sqlCmd.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCustom4)
                    sqlCmd.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCustom5)
                    ' From this point the column names drop the fld prefix, and the parameter
                    ' names follow the columns exactly, since the SQL text uses the same spelling.
                    sqlCmd.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow.Item(FieldNameProductIsSynch)
                    ' ProductLabel is the only NVarChar parameter here, so it keeps Unicode text
                    ' that the VarChar columns above would not.
                    sqlCmd.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = drRow.Item(FieldNameProductLabel)
                    ' No precision or scale is set on this Decimal parameter, so both are taken
                    ' from the value supplied. The column's own definition then governs how the
                    ' value is stored.
                    sqlCmd.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductPrice2)
                    ' Char parameters without a size take their length from the value, and a
                    ' fixed-width char column pads shorter colour strings with trailing spaces.
                    sqlCmd.Parameters.Add("@ProductPosForeColor", SqlDbType.[Char]).Value = drRow.Item(FieldNameProductPosForeColor)
                    sqlCmd.Parameters.Add("@ProductPosBackColor", SqlDbType.[Char]).Value = drRow.Item(FieldNameProductPosBackColor)
                    sqlCmd.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = drRow.Item(FieldNameProductPosSortOrder)
                    sqlCmd.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductMinPrice)
                    ' ExecuteNonQuery returns the number of rows changed, but the count is
                    ' dropped, so a caller cannot tell zero matches from several.
                    sqlCmd.ExecuteNonQuery()
                End Using
                ' Close runs only when the update succeeds. On an exception, the Using block's
                ' disposal closes the connection instead.
                sqlConn.Close()
            End Using 

        Catch Ex As System.Threading.ThreadAbortException
            ' This Catch must come before the general one, so that a thread abort keeps its own
            ' type and is not wrapped as an ApplicationException.
            Throw                                                                                          ' Just let this one bubble up.

        Catch Ex As Exception
            ' The original exception travels as InnerException. Code that wants the SqlException
            ' must read it there, because the type thrown here is ApplicationException.
            Throw New ApplicationException("clsDbProduct.Update: Error updating record in table ""Product"": " & Ex.Message, Ex)
        End Try

    End Sub


    ''' <summary>
    ''' Updates the matching table(s) in the Plant Control System database. There may be multiple matches.
    ''' </summary>
    ''' <param name="strfldProductCode">Selection key for the records to update.</param>
    ''' <param name="aspParams">Column names (with the @ prefix) and updated values for the record fields.</param>
    Friend Shared Sub Update(ByVal strfldProductCode As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Collects one "[column] = @column" fragment per caller parameter. These fragments become
        ' the SET list.
        Dim aList As New List(Of String)
        ' The validation loop is inside the Try, so a badly named parameter is also reported
        ' through the wrapped ApplicationException.
        Try

            ' ***************************************************************
            ' * Build and check the list of columns to write to.
            ' ***************************************************************
            For Each pParam As SqlParameter In aspParams
                ' The parameter name doubles as the SQL placeholder, so it must carry the '@'. The
                ' check runs before any connection is opened, so bad input never reaches the
                ' database. Because it throws inside the Try, the caller sees a message such as
                ' "clsDbProduct.Update: Error updating record in table "Product": Parameter name
                ' missing leading '@'. Parameter: fldProductPrice".
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' The column name comes from the parameter name. For example, "@fldProductPrice"
                ' becomes "[fldProductPrice] = @fldProductPrice". Names are not checked against
                ' the table, so an unknown column fails only when the statement executes.
                aList.Add("[" & pParam.ParameterName.TrimStart("@"c) & "] = " & pParam.ParameterName)
            Next

            ' With two parameters, @fldProductPrice and @fldProductActive, this yields "UPDATE
            ' [Product] SET [fldProductPrice] = @fldProductPrice, [fldProductActive] =
            ' @fldProductActive WHERE [fldProductCode] = @fldProductCode". With no parameters the
            ' SET list is empty, the statement is invalid, and the error arrives wrapped from
            ' ExecuteNonQuery.
            Dim strSQL As String = "UPDATE [Product] SET " & String.Join(", ", aList.ToArray) & " WHERE [fldProductCode] = @fldProductCode"

            ' ****************************************************************
            ' * Connect to the database and update the information.
            ' ****************************************************************
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                ' The connection opens only after the whole SQL text has been built and every
                ' parameter name has passed the check.
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    ' Uses the same 30-second limit as the row-based overload.
                    sqlCmd.CommandTimeout = 30
                    ' As in the other overload, the key is bound as VarChar and matched against
                    ' every row, so several rows sharing the code are all updated.
                    sqlCmd.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    ' The caller's own SqlParameter objects join this command's collection. Their
                    ' SqlDbType, size and value are exactly what the server receives, and no
                    ' conversion from a data row takes place.
                    sqlCmd.Parameters.AddRange(aspParams)
                    ' The affected-row count is discarded here too, so an unmatched product code
                    ' passes silently.
                    sqlCmd.ExecuteNonQuery()
                End Using
                ' Close runs on success only. On failure, the Using block's disposal closes the
                ' connection.
                sqlConn.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Lets a thread abort pass unchanged, ahead of the general handler that would wrap it.
            Throw                                                                                          ' Just let this one bubble up.

        Catch Ex As Exception
            ' The message is the same as the row-based overload's, so a log entry alone does not
            ' show which overload failed. The InnerException carries the specific cause.
            Throw New ApplicationException("clsDbProduct.Update: Error updating record in table ""Product"": " & Ex.Message, Ex)
        End Try
    End Sub

End Class

' Writes product records back to the Product table over a connection the caller supplies. One
' overload replaces every mapped column from a product row object; the other sets only the columns
' named by parameters the caller builds. Both find the row by fldProductCode, build a
' parameterised UPDATE, run it with a 30-second timeout and ignore the affected-row count, so a
' code that matches no row changes nothing and raises no error. Neither method opens, closes or
' enlists the connection in a transaction. Failures other than thread aborts are rethrown as
' ApplicationException, with the method and table names in the message and the original error kept
' as the inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProduct
    ''' <summary>
    ''' Updates a record in the Product table.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsDrProduct)

        ' The Try covers building the parameters as well as running the statement, so a failed
        ' field lookup on drRow reaches the same wrapping handler as a database error.
        Try
            ' Each placeholder has the same spelling as its column, and that is what ties this
            ' text to the parameters added below. To add a column, extend this string and add a
            ' parameter of the same name; a placeholder with no matching parameter makes SQL
            ' Server report an undeclared variable when the command runs.
            Dim strSQL As String = _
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

            ' Using disposes the command when the block ends, even after an exception, but leaves
            ' scConnection open for the caller. The connection must already be open, because a
            ' closed one makes ExecuteNonQuery throw, and the handler below wraps that error. If a
            ' local SqlTransaction is pending on the connection, the command would need its
            ' Transaction property set, and this method does not set it.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds and equals the SqlCommand default, so this line only
                ' states the limit openly.
                scCommand.CommandTimeout = 30

                ' Supply parameters for record affected by UPDATE statement.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                ' SqlClient binds parameters by name, not by position, so the order here does not
                ' have to follow the SET list; the key parameter added just above feeds the WHERE
                ' clause. Because the barcode is bound as BigInt, a value with leading zeros such
                ' as 0012345678905 reaches the table as 12345678905.
                scCommand.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = drRow(FieldNamefldProductEANBarcode)
                ' Text fields are bound as VarChar with no size, so SqlClient sizes each parameter
                ' from its value. A value longer than the target column fails when the command
                ' runs and arrives at the caller wrapped.
                scCommand.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGeneralStatement)
                scCommand.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductDescription)
                ' Weights, levels, prices and nutrition figures use SqlDbType.Money, which keeps
                ' at most four decimal places, so digits beyond the fourth are not stored.
                scCommand.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductFixWeight)
                scCommand.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMinWeight)
                scCommand.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxWeight)
                ' SmallInt holds -32768 to 32767. A row value outside that range fails to convert
                ' when the command executes, not when it is assigned here.
                scCommand.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = drRow(FieldNamefldProductMSAGrade)
                scCommand.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = drRow(FieldNamefldProductHungStyle)
                ' The grade ID fields are bound as 64-bit BigInt, while fldProductTypeID further
                ' down is bound as Int, so its values must fit in 32 bits.
                scCommand.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAGrillGradeID)
                scCommand.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSACornGradeID)
                scCommand.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSARoastGradeID)
                scCommand.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAStirFryGradeID)
                scCommand.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSASlowCookGradeID)
                scCommand.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAThinSliceGradeID)
                ' Bit parameters carry the row's flags: a Boolean True is sent as 1 and False as
                ' 0.
                scCommand.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductActive)
                scCommand.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = drRow(FieldNamefldProductEnterPieces)
                scCommand.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldProductPrice)
                scCommand.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = drRow(FieldNamefldProductUseExpiry)
                scCommand.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductTareWeight)
                scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
                scCommand.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = drRow(FieldNamefldProductTax)
                scCommand.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = drRow(FieldNamefldProductWeightBase)
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                scCommand.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductPackage)
                scCommand.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGrade)
                scCommand.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductAccountingCode)
                ' Stock levels, minimums and maximums are Money like the weights, so a fractional
                ' level such as 12.5 is stored as it is, not rounded to a whole count.
                scCommand.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductMinLevel)
                scCommand.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = drRow(FieldNamefldProductValue)
                scCommand.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductLevel)
                scCommand.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = drRow(FieldNamefldProductPieces)
                scCommand.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = drRow(FieldNamefldProductMinLevel2)
                scCommand.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxLevel)
                scCommand.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays)
                scCommand.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays2)
                ' This and fldProductLastWarning are bound as SQL Server datetime.
                ' DateTime.MinValue lies outside that type's range and fails when the command
                ' executes.
                scCommand.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLastPrint)
                scCommand.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = drRow(FieldNamefldProductTriger)
                scCommand.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLastWarning)
                scCommand.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxLevel2)
                scCommand.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductLevelWeight)
                scCommand.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = drRow(FieldNamefldProductCounter)
                ' Shelf size and picked count are whole numbers bound as Int, unlike the
                ' Money-typed levels above.
                scCommand.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = drRow(FieldNamefldProductShelfSize)
                scCommand.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = drRow(FieldNamefldProductPicked)
                scCommand.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductLocationID)
                scCommand.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustCode)
                scCommand.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = drRow(FieldNamefldProductNonInventory)
                scCommand.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = drRow(FieldNamefldProductPackets)
                scCommand.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = drRow(FieldNamefldProductPacked)
                scCommand.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductPackedWeight)
                ' Allergen and ingredient text is sent as non-Unicode VarChar, so characters
                ' outside the database's code page are converted on the way in.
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
                ' Category and location IDs are BigInt, the same as the grade IDs.
                scCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductCategoryID)
                scCommand.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom1)
                scCommand.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom2)
                scCommand.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom3)
                scCommand.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustomText1)
                scCommand.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustomText2)
                scCommand.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyPackage)
                ' The retail cost and the first six retail prices are Money, the same as
                ' fldProductPrice.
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
                ' Retail prices 7 to 10 sit here, after other fields, to mirror their place in the
                ' SET list. Because binding is by name, moving them in either list would not
                ' change the result.
                scCommand.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice7)
                scCommand.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice8)
                scCommand.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice9)
                scCommand.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice10)
                scCommand.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = drRow(FieldNamefldProductHideReplenishment)
                ' The warning-days count is bound as Int, whereas fldProductLevelDays and
                ' fldProductLevelDays2 above are bound as VarChar text.
                scCommand.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = drRow(FieldNamefldProductWarningDays)
                scCommand.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAShabuShabuGradeID)
                scCommand.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAYakinikuGradeID)
                scCommand.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = drRow(FieldNamefldProductFrozen)
                scCommand.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = drRow(FieldNamefldProductExport)
                scCommand.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom4)
                scCommand.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom5)

                ' These last seven columns have no fld prefix in the table or in the field-name
                ' constants, so their placeholders leave it out too. Each name must match its
                ' entry at the end of the SET list exactly.
                scCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(FieldNameProductIsSynch)
                ' Of the text fields, only the label is bound as Unicode NVarChar, so only it
                ' keeps characters that the VarChar fields would convert.
                scCommand.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = drRow(FieldNameProductLabel)
                ' This and ProductMinPrice use Decimal, not the Money type used for the other
                ' prices. No precision or scale is set on the parameter, so SqlClient infers both
                ' from the value.
                scCommand.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = drRow(FieldNameProductPrice2)
                ' The two colour fields are bound as Char, a fixed-length non-Unicode type.
                scCommand.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = drRow(FieldNameProductPosForeColor)
                scCommand.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = drRow(FieldNameProductPosBackColor)
                scCommand.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = drRow(FieldNameProductPosSortOrder)
                scCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductMinPrice)

                ' Execute the UPDATE statement.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so callers see the original exception type and
            ' not an ApplicationException.
            Throw

        Catch exp As Exception
            ' Every other failure is wrapped. For example, a timeout becomes "clsDbProduct.Update:
            ' Error updating record in table "Product": " followed by the original message, and
            ' the original exception stays available as InnerException.
            Throw New ApplicationException( _
                "clsDbProduct.Update: " & _
                "Error updating record in table ""Product"": " & _
                exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Allows the caller to update a record in the Product with
    ''' only the fields they want to update.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
        ByVal strfldProductCode As String, _
        ByVal ParamArray aspParams() As SqlParameter)

        ' Holds one "column = @parameter" fragment for each caller parameter, in the order of
        ' aspParams, and that order becomes the order of the SET list.
        Dim astrFieldNames As New List(Of String)

        ' The validation loop is inside this Try, so a missing-@ error raised there is caught by
        ' the handler below and wrapped a second time.
        Try
            ' Build a list of fields to be updated.
            For Each spParam As SqlParameter In aspParams
                ' Column names are taken from parameter names, so each parameter must be named "@"
                ' followed by the exact column name. A name without the prefix is rejected before
                ' any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' TrimStart removes leading @ characters, so "@fldProductPrice" becomes
                ' "[fldProductPrice] = @fldProductPrice". The column name comes straight from the
                ' caller's parameter name, so a misspelt name is only caught when SQL Server
                ' reports an invalid column.
                astrFieldNames.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With parameters @fldProductPrice and @fldProductActive, this yields "UPDATE
            ' [Product] SET [fldProductPrice] = @fldProductPrice, [fldProductActive] =
            ' @fldProductActive WHERE [fldProductCode] = @fldProductCode". With no parameters the
            ' SET list is empty, SQL Server rejects the statement as a syntax error, and the
            ' caller receives that error wrapped.
            Dim strSQL As String = _
                "UPDATE [Product] SET " & _
                String.Join(", ", astrFieldNames.ToArray()) & _
                " WHERE [fldProductCode] = @fldProductCode"

            ' Disposes the command but not the connection, which must already be open. AddRange
            ' attaches the caller's own SqlParameter objects, and a SqlParameter can belong to
            ' only one collection at a time, so callers need new parameter objects for each call.
            Using cmdUpdate As New SqlCommand(strSQL, scConnection)
                ' Same 30-second limit as the row-based overload.
                cmdUpdate.CommandTimeout = 30

                ' Supply a parameter for the WHERE clause.
                cmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode

                ' Supply parameters for record to be UPDATEd.
                cmdUpdate.Parameters.AddRange(aspParams)

                ' Execute the UPDATE statement.
                cmdUpdate.ExecuteNonQuery()
            End Using


        Catch exp As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged here too, so it is not wrapped.
            Throw

        Catch exp As Exception
            ' The missing-@ error also ends up here, nested inside this message. For example:
            ' "clsDbProduct.Update: Error updating record in table "Product": Parameter name
            ' missing leading '@'. Parameter: fldProductPrice".
            Throw New ApplicationException( _
                "clsDbProduct.Update: " & _
                "Error updating record in table ""Product"": " & _
                exp.Message, exp)

        End Try
    End Sub

End Class

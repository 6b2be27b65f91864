' Inserts one product row into the Product table inside a transaction the caller already holds,
' copying every column value straight from a typed product data row. InsertManualKeys builds a
' single parameterised INSERT, binds one typed SqlParameter per column from drRow, and runs it on
' the supplied connection and transaction. It never opens, commits, rolls back or closes anything,
' so the caller must open the connection and begin the transaction before the call, and must
' commit or roll back afterwards. Any failure other than a thread abort comes back as an
' ApplicationException that wraps the original error.
Imports PlantControlSystemManager.clsEnums
Partial Friend NotInheritable Class clsDbProduct

#Region "  Insert Methods  "

    ''' <summary>
    ''' Writes drRow as a new Product record. Each column, fldProductCode included, takes its value
    ''' from the row; nothing is generated or read back, so the caller supplies any key values.
    ''' scConnection must be open and stTransaction must have been begun on that same connection, or
    ''' SqlClient throws when the command runs. The caller must call Commit on stTransaction for the
    ''' row to persist. Several of these calls can share one transaction, so a batch commits or
    ''' rolls back as a whole.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                       ByVal stTransaction As SqlClient.SqlTransaction, _
                                       ByVal drRow As clsDbProduct.clsDrProduct)

        ' The Try covers both building and running the command, so a missing row column, a value
        ' conversion failure and a server error all reach the same handlers at the end.
        Try

            ' The column list and the VALUES list are matched by position, and each @name must
            ' also match one Parameters.Add call below. To add or remove a column, change all
            ' three places together. A count mismatch makes SQL Server reject the statement. A
            ' name with no matching parameter fails at execute time with a "must declare the
            ' scalar variable" error.
            Dim cINSERT_STATEMENT As String = _
                    "INSERT INTO [Product] " & _
                            "([fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], " & _
                            "[fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], " & _
                            "[fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], " & _
                            "[fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], " & _
                            "[fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], " & _
                            "[fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], " & _
                            "[fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], " & _
                            "[fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], " & _
                            "[fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], " & _
                            "[fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], " & _
                            "[fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], " & _
                            "[fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], " & _
                            "[fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], " & _
                            "[fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], " & _
                            "[fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], " & _
                            "[fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], " & _
                            "[fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice]) " & _
                    "VALUES " & _
                            "(@fldProductCode, @fldProductEANBarcode, @fldProductGeneralStatement, @fldProductDescription, @fldProductFixWeight, " & _
                            "@fldProductMinWeight, @fldProductMaxWeight, @fldProductMSAGrade, @fldProductHungStyle, @fldMSAGrillGradeID, @fldMSACornGradeID, @fldMSARoastGradeID, " & _
                            "@fldMSAStirFryGradeID, @fldMSASlowCookGradeID, @fldMSAThinSliceGradeID, @fldProductActive, @fldProductEnterPieces, @fldProductPrice, @fldProductUseExpiry, " & _
                            "@fldProductTareWeight, @fldProductTypeID, @fldProductTax, @fldProductWeightBase, @fldSpecieCode, @fldProductPackage, " & _
                            "@fldProductGrade, @fldProductAccountingCode, @fldProductMinLevel, @fldProductValue, @fldProductLevel, @fldProductPieces, " & _
                            "@fldProductMinLevel2, @fldProductMaxLevel, @fldProductLevelDays, @fldProductLevelDays2, @fldProductLastPrint, @fldProductTriger, " & _
                            "@fldProductLastWarning, @fldProductMaxLevel2, @fldProductLevelWeight, @fldProductCounter, @fldProductShelfSize, @fldProductPicked, " & _
                            "@fldProductLocationID, @fldProductCustCode, @fldProductNonInventory, @fldProductPackets, @fldProductPacked, @fldProductPackedWeight, " & _
                            "@fldProductNutritionAllergens, @fldProductNutritionIngredients, @fldProductNutritionPotassium, @fldProductNutritionSodium, " & _
                            "@fldProductNutritionSugars, @fldProductNutritionCarbTotal, @fldProductNutritionFat, @fldProductNutritionFatTotal, " & _
                            "@fldProductNutritionProtein, @fldProductNutritionEnergy, @fldProductNutritionSize, @fldProductNutritionServes, @fldProductCategoryID, " & _
                            "@fldProductCustom1, @fldProductCustom2, @fldProductCustom3, @fldProductCustomText1, @fldProductCustomText2, " & _
                            "@fldProductRetailReadyPackage, @fldPriceRetailCost, @fldPriceRetailPrice1, @fldPriceRetailPrice2, @fldPriceRetailPrice3, " & _
                            "@fldPriceRetailPrice4, @fldPriceRetailPrice5, @fldPriceRetailPrice6, @fldProductRetailReadyDescription, @fldProductPickedTarget, " & _
                            "@fldProductPickedTargetWeight, @fldProductRetailReadyFixWeight, @fldProductPiecesDependent, @fldPriceRetailPrice7, " & _
                            "@fldPriceRetailPrice8, @fldPriceRetailPrice9, @fldPriceRetailPrice10, @fldProductHideReplenishment, @fldProductWarningDays, @fldMSAShabuShabuGradeID, @fldMSAYakinikuGradeID, @fldProductFrozen, @fldProductExport, @fldProductCustom4, " & _
                            "@fldProductCustom5, @ProductIsSynch, @ProductLabel, @ProductPrice2, @ProductPosForeColor, @ProductPosBackColor, @ProductPosSortOrder, @ProductMinPrice)"

            ' The command is created with both the connection and the transaction, because
            ' SqlClient refuses to run a command on a connection that has a pending local
            ' transaction unless that transaction is attached. The Using block disposes only the
            ' command; the connection and the transaction still belong to the caller.
            Using scCommand As New SqlClient.SqlCommand(cINSERT_STATEMENT, scConnection, stTransaction)

                ' Thirty seconds is also the SqlCommand default. Setting it here keeps the limit
                ' fixed if the default is ever set somewhere else. If the insert waits on a lock
                ' longer than this, it fails with a timeout that is wrapped below.
                scCommand.CommandTimeout = 30

                ' Parameters are bound by name, so the order of these Add calls does not have to
                ' follow the column order. Each Value is the object stored in the row. A
                ' DBNull.Value there is sent as SQL NULL, and then the column's nullability
                ' decides whether the insert succeeds. VarChar parameters have no size, so
                ' SqlClient sizes each one from its value. A string longer than the column is
                ' rejected by the server and never silently cut short.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                ' The barcode is sent as a 64-bit integer, so it is stored as a number. For
                ' example, a row value of 0012345678905 is stored as 12345678905, and readers must
                ' pad it again if they need a fixed number of digits.
                scCommand.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = drRow(FieldNamefldProductEANBarcode)
                scCommand.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGeneralStatement)
                scCommand.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductDescription)
                ' Weights, levels and prices go out as Money, which keeps four decimal places. A
                ' weight of 1.23456 therefore arrives as 1.2346. The row value must convert to a
                ' decimal, or the conversion error is wrapped below.
                scCommand.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductFixWeight)
                scCommand.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMinWeight)
                scCommand.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxWeight)
                ' SmallInt accepts only -32768 to 32767. A larger row value fails with an overflow
                ' when the command runs, and no partial row is written.
                scCommand.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = drRow(FieldNamefldProductMSAGrade)
                scCommand.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = drRow(FieldNamefldProductHungStyle)
                scCommand.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAGrillGradeID)
                scCommand.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSACornGradeID)
                scCommand.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSARoastGradeID)
                scCommand.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAStirFryGradeID)
                scCommand.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSASlowCookGradeID)
                scCommand.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAThinSliceGradeID)
                ' Bit parameters take Boolean row values, written as 1 for True and 0 for False.
                scCommand.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductActive)
                scCommand.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = drRow(FieldNamefldProductEnterPieces)
                scCommand.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldProductPrice)
                scCommand.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = drRow(FieldNamefldProductUseExpiry)
                scCommand.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductTareWeight)
                ' Int parameters accept any 32-bit integer value. Whether that value matches an
                ' existing product type is left to the database.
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
                ' Both level-days columns are bound as text, not as numbers, so the row value is
                ' passed through as a string.
                scCommand.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays)
                scCommand.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays2)
                ' SqlDbType.DateTime covers only the years 1753 to 9999. An unset .NET date,
                ' DateTime.MinValue in year 1, fails here. A row that has no date must hold
                ' DBNull.Value instead.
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
                ' Allergen and ingredient text go out as VarChar, a non-Unicode type. Characters
                ' outside the server code page may be changed on storage, unlike ProductLabel
                ' further down, which is NVarChar.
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
                ' Category and location IDs are bound as BigInt. The value is passed exactly as
                ' the row holds it, with no check here that the referenced record exists.
                scCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductCategoryID)
                scCommand.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom1)
                scCommand.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom2)
                scCommand.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom3)
                scCommand.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustomText1)
                scCommand.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustomText2)
                scCommand.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyPackage)
                ' The retail cost and the ten retail price slots are all sent as Money. This
                ' includes the slots bound after the pieces-dependent flag.
                scCommand.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailCost)
                scCommand.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice1)
                scCommand.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice2)
                scCommand.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice3)
                scCommand.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice4)
                scCommand.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice5)
                scCommand.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice6)
                scCommand.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyDescription)
                ' The picked target is a count and is bound as Int. The picked target weight on
                ' the next line is a Money amount.
                scCommand.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = drRow(FieldNamefldProductPickedTarget)
                scCommand.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductPickedTargetWeight)
                scCommand.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailReadyFixWeight)
                scCommand.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = drRow(FieldNamefldProductPiecesDependent)
                scCommand.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice7)
                scCommand.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice8)
                scCommand.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice9)
                scCommand.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice10)
                scCommand.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = drRow(FieldNamefldProductHideReplenishment)
                scCommand.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = drRow(FieldNamefldProductWarningDays)

                ' The columns bound from here to the end sit last in both the column list and the
                ' VALUES list, and they follow the same one-to-one rule as the parameters above.
                ' The two grade IDs are BigInt, like the other grade IDs.
                scCommand.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAShabuShabuGradeID)
                scCommand.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAYakinikuGradeID)
                scCommand.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = drRow(FieldNamefldProductFrozen)
                scCommand.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = drRow(FieldNamefldProductExport)
                scCommand.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom4)
                scCommand.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom5)
                ' The ProductIsSynch column, like the other unprefixed columns below, is filled
                ' from the row the same way as the fld-prefixed ones. Whatever synch state the
                ' caller sets is the state stored.
                scCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(FieldNameProductIsSynch)
                ' NVarChar keeps Unicode characters in the label. As with the VarChar parameters,
                ' no size is set, so the size follows the value.
                scCommand.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = drRow(FieldNameProductLabel)
                ' Decimal parameters have no precision or scale set here, so SqlClient takes them
                ' from the value. The Product column's own definition then decides how the number
                ' is rounded or whether it overflows.
                scCommand.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = drRow(FieldNameProductPrice2)
                ' Char parameters without a size take their length from the value. A fixed-length
                ' column pads a shorter value with trailing spaces, so code that compares colour
                ' strings after reading them back may need to trim them.
                scCommand.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = drRow(FieldNameProductPosForeColor)
                scCommand.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = drRow(FieldNameProductPosBackColor)
                scCommand.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = drRow(FieldNameProductPosSortOrder)
                scCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductMinPrice)
                ' Runs the insert inside stTransaction. The affected-row count that
                ' ExecuteNonQuery returns is not used. A duplicate key, a NULL in a non-null
                ' column or a type overflow raises an SqlException here, which the general handler
                ' wraps. The transaction is left for the caller to roll back.
                scCommand.ExecuteNonQuery()

            End Using


        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that the wrapping handler below does not
            ' turn it into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other exception is wrapped, with the original kept as InnerException so that
            ' SqlException details such as the error number stay available. The message text says
            ' clsDbProduct.Insert, so log searches for failures from this method need to use that
            ' wording.
            Throw New ApplicationException("clsDbProduct.Insert: Error inserting record to table ""Product"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class

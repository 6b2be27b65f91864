' Overwrites one row of the Product table, chosen by product code, with a full set of column
' values supplied by the caller over a connection the caller owns. A single parameterized UPDATE
' is built as a constant, each argument is bound under the placeholder name that the statement
' uses, and the statement runs once. Nullable arguments and string arguments that are Nothing
' become database NULL; non-nullable arguments always write their value. Every column in the SET
' list is overwritten on each call, so a caller that means to change one field must still pass the
' current values of all the others. Any failure other than a thread abort comes back as an
' ApplicationException that wraps the original error.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Imports System
Imports System.Data.SqlClient

Imports PlantControlSystemManager.Extensions
Imports System.Threading

Partial Friend NotInheritable Class clsDbProduct

    ''' <summary>
    ''' Arguments are positional and most share a type, so two adjacent Decimal or String arguments
    ''' swapped at a call site compile without error and write into each other's columns.
    ''' strfldProductCode selects the row and is never written. The Int64 grade IDs, the EAN
    ''' barcode, and the Active, EnterPieces and UseExpiry flags cannot express "no value", so these
    ''' columns always receive a concrete value. A caller that wants to clear one of these columns
    ''' cannot do it through this method.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal strfldProductCode As String, _
                             ByVal lngfldProductEANBarcode As Int64, _
                             ByVal strfldProductGeneralStatement As String, _
                             ByVal strfldProductDescription As String, _
                             ByVal decfldProductFixWeight As Nullable(Of Decimal), _
                             ByVal decfldProductMinWeight As Nullable(Of Decimal), _
                             ByVal decfldProductMaxWeight As Nullable(Of Decimal), _
                             ByVal shtfldProductMSAGrade As Nullable(Of Short), _
                             ByVal strfldProductHungStyle As String, _
                             ByVal lngfldMSAGrillGradeID As Int64, _
                             ByVal lngfldMSACornGradeID As Int64, _
                             ByVal lngfldMSARoastGradeID As Int64, _
                             ByVal lngfldMSAStirFryGradeID As Int64, _
                             ByVal lngfldMSASlowCookGradeID As Int64, _
                             ByVal lngfldMSAThinSliceGradeID As Int64, _
                             ByVal blnfldProductActive As Boolean, _
                             ByVal blnfldProductEnterPieces As Boolean, _
                             ByVal decfldProductPrice As Nullable(Of Decimal), _
                             ByVal blnfldProductUseExpiry As Boolean, _
                             ByVal decfldProductTareWeight As Nullable(Of Decimal), _
                             ByVal intfldProductTypeID As Nullable(Of Int32), _
                             ByVal blnfldProductTax As Nullable(Of Boolean), _
                             ByVal blnfldProductWeightBase As Nullable(Of Boolean), _
                             ByVal shtfldSpecieCode As Nullable(Of Short), _
                             ByVal strfldProductPackage As String, _
                             ByVal strfldProductGrade As String, _
                             ByVal strfldProductAccountingCode As String, _
                             ByVal decfldProductMinLevel As Nullable(Of Decimal), _
                             ByVal decfldProductValue As Nullable(Of Decimal), _
                             ByVal decfldProductLevel As Nullable(Of Decimal), _
                             ByVal intfldProductPieces As Nullable(Of Int32), _
                             ByVal decfldProductMinLevel2 As Nullable(Of Decimal), _
                             ByVal decfldProductMaxLevel As Nullable(Of Decimal), _
                             ByVal strfldProductLevelDays As String, _
                             ByVal strfldProductLevelDays2 As String, _
                             ByVal dtfldProductLastPrint As Nullable(Of Date), _
                             ByVal blnfldProductTriger As Nullable(Of Boolean), _
                             ByVal dtfldProductLastWarning As Nullable(Of Date), _
                             ByVal decfldProductMaxLevel2 As Nullable(Of Decimal), _
                             ByVal decfldProductLevelWeight As Nullable(Of Decimal), _
                             ByVal blnfldProductCounter As Nullable(Of Boolean), _
                             ByVal intfldProductShelfSize As Nullable(Of Int32), _
                             ByVal intfldProductPicked As Nullable(Of Int32), _
                             ByVal lngfldProductLocationID As Nullable(Of Int64), _
                             ByVal strfldProductCustCode As String, _
                             ByVal blnfldProductNonInventory As Nullable(Of Boolean), _
                             ByVal decfldProductPackets As Nullable(Of Decimal), _
                             ByVal decfldProductPacked As Nullable(Of Decimal), _
                             ByVal decfldProductPackedWeight As Nullable(Of Decimal), _
                             ByVal strfldProductNutritionAllergens As String, _
                             ByVal strfldProductNutritionIngredients As String, _
                             ByVal decfldProductNutritionPotassium As Nullable(Of Decimal), _
                             ByVal decfldProductNutritionSodium As Nullable(Of Decimal), _
                             ByVal decfldProductNutritionSugars As Nullable(Of Decimal), _
                             ByVal decfldProductNutritionCarbTotal As Nullable(Of Decimal), _
                             ByVal decfldProductNutritionFat As Nullable(Of Decimal), _
                             ByVal decfldProductNutritionFatTotal As Nullable(Of Decimal), _
                             ByVal decfldProductNutritionProtein As Nullable(Of Decimal), _
                             ByVal decfldProductNutritionEnergy As Nullable(Of Decimal), _
                             ByVal decfldProductNutritionSize As Nullable(Of Decimal), _
                             ByVal decfldProductNutritionServes As Nullable(Of Decimal), _
                             ByVal lngfldProductCategoryID As Nullable(Of Int64), _
                             ByVal strfldProductCustom1 As String, _
                             ByVal strfldProductCustom2 As String, _
                             ByVal strfldProductCustom3 As String, _
                             ByVal strfldProductCustomText1 As String, _
                             ByVal strfldProductCustomText2 As String, _
                             ByVal strfldProductRetailReadyPackage As String, _
                             ByVal decfldPriceRetailCost As Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice1 As Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice2 As Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice3 As Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice4 As Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice5 As Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice6 As Nullable(Of Decimal), _
                             ByVal strfldProductRetailReadyDescription As String, _
                             ByVal intfldProductPickedTarget As Nullable(Of Int32), _
                             ByVal decfldProductPickedTargetWeight As Nullable(Of Decimal), _
                             ByVal decfldProductRetailReadyFixWeight As Nullable(Of Decimal), _
                             ByVal blnfldProductPiecesDependent As Nullable(Of Boolean), _
                             ByVal decfldPriceRetailPrice7 As Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice8 As Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice9 As Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice10 As Nullable(Of Decimal), _
                             ByVal blnfldProductHideReplenishment As Nullable(Of Boolean), _
                             ByVal intfldProductWarningDays As Nullable(Of Int32), _
                             ByVal lngfldMSAShabuShabuGradeID As Int64, _
                             ByVal lngfldMSAYakinikuGradeID As Int64, _
                             ByVal blnfldProductFrozen As Nullable(Of Boolean), _
                             ByVal blnfldProductExport As Nullable(Of Boolean), _
                             ByVal strfldProductCustom4 As String, _
                             ByVal strfldProductCustom5 As String, _
                             ByVal blnProductIsSynch As Nullable(Of Boolean), _
                             ByVal strProductLabel As String, _
                             ByVal decProductPrice2 As Nullable(Of Decimal), _
                             ByVal strProductPosForeColor As String, _
                             ByVal strProductPosBackColor As String, _
                             ByVal intProductPosSortOrder As Nullable(Of Int32), _
                             ByVal decProductMinPrice As Nullable(Of Decimal))
        ' The Try covers building the command, binding the parameters and executing it. A failure
        ' at any of these steps, including an overflow while converting a value for a parameter,
        ' reaches the same handlers below.
        Try
            ' The product code appears only in the WHERE clause, so this method can never rename a
            ' product; it can only rewrite the other columns. Each @name here must match exactly
            ' one Parameters.Add call below, including the columns without the fld prefix near the
            ' end. A placeholder with no matching parameter makes the server reject the statement.
            ' A parameter with no placeholder is sent but ignored. To add a column, the SET list,
            ' the method signature and a binding must all be changed together.
            Const ccstrCommand As String = "UPDATE [Product] " & _
                    "SET [fldProductEANBarcode] = @fldProductEANBarcode, " & _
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
            ' The Using block disposes only the command. The connection passed in is neither
            ' opened nor closed here, so it must already be open when ExecuteNonQuery runs and it
            ' stays open afterwards. The command's Transaction property is never set, so SqlClient
            ' refuses to run it on a connection that has a pending local transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(ccstrCommand, scConnection)
                ' The value is in seconds. If the server has not finished the UPDATE in time,
                ' SqlClient raises a SqlException, and the general handler below wraps it.
                cmdToExecute.CommandTimeout = 30
                ' The key is bound without a Nothing check. If Nothing is assigned to Value
                ' (rather than DBNull.Value), SqlClient treats the parameter as not supplied and
                ' the command fails, so callers must always pass a code. No size is set, so the
                ' parameter length follows the string that is passed.
                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' BigInt covers the whole Int64 range, so any barcode number the caller holds fits
                ' without conversion. Zero is written as zero, not as NULL.
                cmdToExecute.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = lngfldProductEANBarcode

                ' This column and the description below are bound directly. An empty string is
                ' stored as an empty string, and Nothing fails for the same reason as the product
                ' code. The "Is Nothing then DBNull" pattern used for the later string columns
                ' does not apply to these two.
                cmdToExecute.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = strfldProductGeneralStatement

                ' This binding follows the same rule as the general statement above: it is written
                ' as given and requires a non-Nothing string.
                cmdToExecute.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = strfldProductDescription

                ' Each optional column is bound in one of two branches that add the same parameter
                ' name. Exactly one Add per name runs, so no name is ever declared twice.
                ' DBNull.Value is what SqlClient sends as SQL NULL; a plain Nothing would count as
                ' a missing parameter.
                If Not decfldProductFixWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Assigning the Nullable to Value boxes its inner Decimal. Money keeps four
                    ' decimal places, so 1.23456 is sent as 1.2346. A value outside the money
                    ' range of roughly plus or minus 922 trillion raises an exception, which ends
                    ' up wrapped by the handler below.
                    cmdToExecute.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = decfldProductFixWeight
                End If

                ' The minimum and maximum weights are written independently. Nothing here compares
                ' them or the fixed weight above, so any rule about how they relate is left to the
                ' caller or the database.
                If Not decfldProductMinWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' The weight is bound with four-place money precision, the same as the fixed
                    ' weight.
                    cmdToExecute.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = decfldProductMinWeight
                End If

                ' Nothing passes NULL; any value is written as given, even one below the minimum
                ' weight.
                If Not decfldProductMaxWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = decfldProductMaxWeight
                End If

                ' SmallInt matches Short exactly, so any Short value fits with no range check
                ' needed. A missing grade becomes NULL rather than zero.
                If Not shtfldProductMSAGrade.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = shtfldProductMSAGrade
                End If

                ' Only Nothing becomes NULL. An empty string is written as an empty string, so a
                ' caller that wants to clear the field to NULL must pass Nothing. This rule holds
                ' for every string column checked this way below.
                If strfldProductHungStyle Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = strfldProductHungStyle
                End If

                ' The grade IDs are non-nullable Int64 values. Each call writes whatever number
                ' arrives, and 0 is stored as 0. A caller cannot leave any of these grade columns
                ' NULL.
                cmdToExecute.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = lngfldMSAGrillGradeID

                ' This grade ID follows the same rule: an always-present Int64 written as BigInt.
                cmdToExecute.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = lngfldMSACornGradeID

                cmdToExecute.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = lngfldMSARoastGradeID

                cmdToExecute.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = lngfldMSAStirFryGradeID

                cmdToExecute.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = lngfldMSASlowCookGradeID

                cmdToExecute.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = lngfldMSAThinSliceGradeID

                ' SqlDbType.Bit maps True to 1 and False to 0. Because the argument is a plain
                ' Boolean, this flag is always written as one of those two values.
                cmdToExecute.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = blnfldProductActive

                ' This flag is written as 1 or 0 on every call, like Active.
                cmdToExecute.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = blnfldProductEnterPieces

                ' Price uses the same money binding as the weights. For example, a price of 9.99
                ' is sent unchanged, and 9.999 is sent as 9.9990.
                If Not decfldProductPrice.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = decfldProductPrice
                End If

                ' This flag is a plain Boolean and is bound without a HasValue check, unlike the
                ' nullable flags that follow.
                cmdToExecute.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = blnfldProductUseExpiry

                ' A missing tare weight is stored as NULL, not as zero. Code that reads it back
                ' therefore has to tell the two apart.
                If Not decfldProductTareWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = decfldProductTareWeight
                End If

                ' Int is a 32-bit column, matching Int32. A missing type ID writes NULL, so no
                ' default is supplied here.
                If Not intfldProductTypeID.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                End If

                ' A nullable Boolean has three states: Nothing gives NULL, True gives 1 and False
                ' gives 0. The same mapping applies to every Nullable(Of Boolean) bound with Bit
                ' below.
                If Not blnfldProductTax.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = blnfldProductTax
                End If

                ' The three-state mapping from the tax flag applies here too.
                If Not blnfldProductWeightBase.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = blnfldProductWeightBase
                End If

                ' A missing code is stored as NULL. As with the grade above, SmallInt holds every
                ' Short value.
                If Not shtfldSpecieCode.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                End If

                ' Nothing gives NULL and an empty string is written as empty. VarChar sends
                ' non-Unicode text.
                If strfldProductPackage Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = strfldProductPackage
                End If

                ' This string follows the same rule as the package: only Nothing becomes NULL.
                If strfldProductGrade Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = strfldProductGrade
                End If

                ' The accounting code is stored exactly as given, with no trimming or case change
                ' applied here.
                If strfldProductAccountingCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = strfldProductAccountingCode
                End If

                ' The level values are money-typed, so quantities keep four decimal places. Each
                ' value is written on its own without comparison to the others, so nothing here
                ' requires a minimum level to stay below a maximum.
                If Not decfldProductMinLevel.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = decfldProductMinLevel
                End If

                ' The value is rounded to four decimal places by the money type and overflows
                ' outside its range, like the other money columns.
                If Not decfldProductValue.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = decfldProductValue
                End If

                ' The level value is written as given. A missing value becomes NULL rather than
                ' zero.
                If Not decfldProductLevel.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = decfldProductLevel
                End If

                ' Pieces is a whole number held in a 32-bit Int column. A missing count becomes
                ' NULL.
                If Not intfldProductPieces.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = intfldProductPieces
                End If

                ' This second minimum level is written independently of the first and of the
                ' second maximum further down.
                If Not decfldProductMinLevel2.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = decfldProductMinLevel2
                End If

                ' The maximum is written without being compared to either minimum.
                If Not decfldProductMaxLevel.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = decfldProductMaxLevel
                End If

                ' The days value is a string written as supplied. Whatever format it uses is not
                ' parsed or checked here.
                If strfldProductLevelDays Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = strfldProductLevelDays
                End If

                ' The second days string follows the same Nothing-to-NULL rule and is also not
                ' checked.
                If strfldProductLevelDays2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = strfldProductLevelDays2
                End If

                ' SqlDbType.DateTime has a narrower range than .NET Date, so a value such as
                ' Date.MinValue passed here would be rejected. Stored times are rounded to steps
                ' of about 3 milliseconds, for example 12:00:00.001 becomes 12:00:00.000.
                If Not dtfldProductLastPrint.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = dtfldProductLastPrint
                End If

                ' The flag is three-state: NULL, 1 or 0, following the nullable Boolean mapping
                ' above.
                If Not blnfldProductTriger.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = blnfldProductTriger
                End If

                ' The same DateTime range and rounding rules apply as for the last print time.
                ' Nothing clears the column to NULL.
                If Not dtfldProductLastWarning.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = dtfldProductLastWarning
                End If

                ' The second maximum is money-typed and independent of the other level columns.
                If Not decfldProductMaxLevel2.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = decfldProductMaxLevel2
                End If

                ' The weight is stored with four decimal places. A missing value becomes NULL.
                If Not decfldProductLevelWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = decfldProductLevelWeight
                End If

                ' The counter flag follows the nullable Boolean mapping used above.
                If Not blnfldProductCounter.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = blnfldProductCounter
                End If

                ' The shelf size is a 32-bit integer. Nothing writes NULL, and zero is kept as
                ' zero.
                If Not intfldProductShelfSize.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = intfldProductShelfSize
                End If

                ' The picked count is overwritten with exactly what the caller passes. Nothing
                ' here adds to or subtracts from the stored count.
                If Not intfldProductPicked.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = intfldProductPicked
                End If

                ' The location ID is optional, unlike the Int64 grade IDs. Nothing writes NULL
                ' here, while the grade IDs can only receive a number.
                If Not lngfldProductLocationID.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = lngfldProductLocationID
                End If

                ' The customer code is written as given, and only Nothing becomes NULL.
                If strfldProductCustCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = strfldProductCustCode
                End If

                ' The flag follows the three-state nullable Boolean mapping.
                If Not blnfldProductNonInventory.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = blnfldProductNonInventory
                End If

                ' The value is money-typed, so a fractional count keeps up to four decimal places.
                If Not decfldProductPackets.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = decfldProductPackets
                End If

                ' The value is written as passed, with four-place money precision.
                If Not decfldProductPacked.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = decfldProductPacked
                End If

                ' The packed weight is stored independently of the packed count. Nothing here
                ' derives one from the other.
                If Not decfldProductPackedWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = decfldProductPackedWeight
                End If

                ' The allergen and ingredient texts use VarChar, which is non-Unicode. Characters
                ' the column's code page cannot hold may not be stored as entered. Only
                ' ProductLabel below is sent as NVarChar.
                If strfldProductNutritionAllergens Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = strfldProductNutritionAllergens
                End If

                ' The ingredients text follows the same non-Unicode VarChar binding as the
                ' allergens.
                If strfldProductNutritionIngredients Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = strfldProductNutritionIngredients
                End If

                ' All nutrition amounts use money binding, so each is kept to four decimal places.
                ' For example, 0.00015 is sent as 0.0002. A missing amount is stored as NULL
                ' rather than zero.
                If Not decfldProductNutritionPotassium.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = decfldProductNutritionPotassium
                End If

                ' The nutrition money binding applies here: four decimal places, and NULL when
                ' absent.
                If Not decfldProductNutritionSodium.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = decfldProductNutritionSodium
                End If

                ' This amount is also bound as money.
                If Not decfldProductNutritionSugars.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = decfldProductNutritionSugars
                End If

                ' The amount is written independently. Nothing here checks that totals equal the
                ' sum of their parts.
                If Not decfldProductNutritionCarbTotal.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = decfldProductNutritionCarbTotal
                End If

                ' This amount and the total fat below are separate columns, each written exactly
                ' as passed.
                If Not decfldProductNutritionFat.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = decfldProductNutritionFat
                End If

                ' The total is not computed from the other fields here; it is simply stored as
                ' given.
                If Not decfldProductNutritionFatTotal.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = decfldProductNutritionFatTotal
                End If

                ' Protein uses the same money binding as the other nutrition columns.
                If Not decfldProductNutritionProtein.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = decfldProductNutritionProtein
                End If

                ' Energy is stored as a money value with four decimal places.
                If Not decfldProductNutritionEnergy.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = decfldProductNutritionEnergy
                End If

                ' The serving size is written as passed. A missing value becomes NULL.
                If Not decfldProductNutritionSize.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = decfldProductNutritionSize
                End If

                ' The serves count is money-typed, so fractional counts are kept to four places.
                If Not decfldProductNutritionServes.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = decfldProductNutritionServes
                End If

                ' The category ID is an optional BigInt. Nothing writes NULL.
                If Not lngfldProductCategoryID.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
                End If

                ' The custom text columns all follow the Nothing-to-NULL rule. An empty string
                ' stays empty.
                If strfldProductCustom1 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = strfldProductCustom1
                End If

                ' The same rule applies to this custom column.
                If strfldProductCustom2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = strfldProductCustom2
                End If

                ' This column is bound the same way as the first two custom columns.
                If strfldProductCustom3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = strfldProductCustom3
                End If

                ' The custom text is VarChar, so it is sent as non-Unicode, like the other fld
                ' text columns.
                If strfldProductCustomText1 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = strfldProductCustomText1
                End If

                ' Only Nothing becomes NULL here.
                If strfldProductCustomText2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = strfldProductCustomText2
                End If

                ' The package text is written as given.
                If strfldProductRetailReadyPackage Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = strfldProductRetailReadyPackage
                End If

                ' The retail cost and the numbered retail prices are each money-typed and
                ' optional. Each column is written on its own, with no ordering or margin rule
                ' checked here.
                If Not decfldPriceRetailCost.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = decfldPriceRetailCost
                End If

                ' Each numbered price is bound the same way: four-place money, or NULL when
                ' absent.
                If Not decfldPriceRetailPrice1.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = decfldPriceRetailPrice1
                End If

                ' This price is independent of the other tiers.
                If Not decfldPriceRetailPrice2.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = decfldPriceRetailPrice2
                End If

                ' This tier uses the same binding as tiers 1 and 2.
                If Not decfldPriceRetailPrice3.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = decfldPriceRetailPrice3
                End If

                ' A missing value sends NULL rather than zero.
                If Not decfldPriceRetailPrice4.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = decfldPriceRetailPrice4
                End If

                ' This tier uses four-place money precision.
                If Not decfldPriceRetailPrice5.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = decfldPriceRetailPrice5
                End If

                ' This is the last of the first block of price tiers. Tiers 7 to 10 come later in
                ' the argument list.
                If Not decfldPriceRetailPrice6.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = decfldPriceRetailPrice6
                End If

                ' The description text is VarChar and non-Unicode. Nothing becomes NULL.
                If strfldProductRetailReadyDescription Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = strfldProductRetailReadyDescription
                End If

                ' The target count is a 32-bit integer and is optional.
                If Not intfldProductPickedTarget.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = intfldProductPickedTarget
                End If

                ' The target weight is money-typed and is written independently of the target
                ' count above.
                If Not decfldProductPickedTargetWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = decfldProductPickedTargetWeight
                End If

                ' This fixed weight is a separate column from fldProductFixWeight, and each is
                ' written from its own argument.
                If Not decfldProductRetailReadyFixWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = decfldProductRetailReadyFixWeight
                End If

                ' The flag follows the three-state nullable Boolean mapping.
                If Not blnfldProductPiecesDependent.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = blnfldProductPiecesDependent
                End If

                ' Tiers 7 to 10 are separated from tiers 1 to 6 in the argument list, but the
                ' binding is by name, so the order of these Add calls has no effect on which
                ' column receives which value.
                If Not decfldPriceRetailPrice7.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = decfldPriceRetailPrice7
                End If

                ' Tier 8 uses the same money binding as the other tiers.
                If Not decfldPriceRetailPrice8.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = decfldPriceRetailPrice8
                End If

                ' Tier 9 is stored as NULL when absent.
                If Not decfldPriceRetailPrice9.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = decfldPriceRetailPrice9
                End If

                ' Tier 10 is the last tier, and its binding matches the others.
                If Not decfldPriceRetailPrice10.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = decfldPriceRetailPrice10
                End If

                ' The flag follows the three-state mapping used above.
                If Not blnfldProductHideReplenishment.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = blnfldProductHideReplenishment
                End If

                ' The warning days value is a 32-bit integer and is optional.
                If Not intfldProductWarningDays.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = intfldProductWarningDays
                End If

                ' These two grade IDs, like the earlier ones, are non-nullable Int64 values, so a
                ' value is always written and 0 stays 0.
                cmdToExecute.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = lngfldMSAShabuShabuGradeID

                ' This grade ID is always written as BigInt.
                cmdToExecute.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = lngfldMSAYakinikuGradeID

                ' The flag follows the nullable Boolean mapping.
                If Not blnfldProductFrozen.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = blnfldProductFrozen
                End If

                ' The flag can hold NULL, 1 or 0.
                If Not blnfldProductExport.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = blnfldProductExport
                End If

                ' These custom strings follow the Nothing-to-NULL rule of the earlier custom
                ' columns.
                If strfldProductCustom4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = strfldProductCustom4
                End If

                ' This column follows the same rule as the previous custom column.
                If strfldProductCustom5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = strfldProductCustom5
                End If

                ' From here the column and parameter names drop the fld prefix. The placeholder
                ' spelling in the SQL text has to match these names exactly, not the fld pattern.
                If Not blnProductIsSynch.HasValue Then
                    cmdToExecute.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
                End If

                ' NVarChar sends the label as Unicode, so characters outside a single-byte code
                ' page keep their form on the way to the server. This is the only NVarChar
                ' parameter in the method.
                If strProductLabel Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = strProductLabel
                End If

                ' SqlDbType.Decimal is used here instead of Money. Precision and Scale are not
                ' set, so SqlClient takes them from the value supplied, and the column's own scale
                ' decides the stored rounding.
                If Not decProductPrice2.HasValue Then
                    cmdToExecute.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = decProductPrice2
                End If

                ' SqlDbType.Char is a fixed-length, non-Unicode type. No size is set, so the
                ' length follows the string passed, and the column pads or rejects it according to
                ' its own definition.
                If strProductPosForeColor Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = strProductPosForeColor
                End If

                ' The back colour string uses the same Char binding as the fore colour.
                If strProductPosBackColor Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = strProductPosBackColor
                End If

                ' The sort order is a 32-bit integer and is optional. NULL is written when absent.
                If Not intProductPosSortOrder.HasValue Then
                    cmdToExecute.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = intProductPosSortOrder
                End If

                ' Like the second price, the minimum price is bound as Decimal, with precision and
                ' scale taken from the value. Nothing compares it with any of the other price
                ' columns here.
                If Not decProductMinPrice.HasValue Then
                    cmdToExecute.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = decProductMinPrice
                End If

                ' The affected-row count is discarded. A product code that matches no row
                ' completes without an error and changes nothing, and a code matching several rows
                ' updates each of them.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            ' A thread abort is re-thrown unchanged so that it is not turned into an
            ' ApplicationException. The bare Throw keeps the original stack trace.
            Throw

        Catch ex As Exception
            ' Every other failure, such as a SqlException, a timeout, a money overflow or a closed
            ' connection, is wrapped. The message names this method and the table, adds the
            ' original message, and keeps the original as the inner exception so that callers can
            ' still inspect it.
            Throw New ApplicationException("clsDbProduct.Update: Error updating record in table ""Product"": " & ex.Message, ex)

        End Try
    End Sub

End Class

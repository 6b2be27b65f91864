' Overwrites every editable column of one Product row, chosen by its product code, with the values
' passed in. It does this as a single parameterized UPDATE run inside a transaction the caller
' already holds. The one Shared method builds the fixed statement text, binds one typed parameter
' per placeholder, and executes it without reading any result. Absent nullable values and Nothing
' strings are mapped to database NULL. Committing or rolling back stays with the caller, so this
' write can succeed or fail together with the caller's other writes. Any failure other than a
' thread abort comes back as an ApplicationException that keeps the original error as its inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProduct

    ''' <summary>
    ''' Precondition: scConnection must be open and stTransaction must be the transaction currently
    ''' running on it, because SqlClient refuses to run a command on a connection with a pending
    ''' local transaction unless the command is enlisted in that transaction. Every column is
    ''' written on each call; there is no partial update, so a caller changing one field must load
    ''' the current row and pass all the other values back unchanged. Long and non-nullable Boolean
    ''' arguments are always written as values, so those columns can never be cleared to NULL
    ''' through this method.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductEANBarcode As Long, ByVal strfldProductGeneralStatement As String, ByVal strfldProductDescription As String, ByVal decfldProductFixWeight As Decimal?, ByVal decfldProductMinWeight As Decimal?, ByVal decfldProductMaxWeight As Decimal?, ByVal shtfldProductMSAGrade As Short?, ByVal strfldProductHungStyle As String, ByVal lngfldMSAGrillGradeID As Long, ByVal lngfldMSACornGradeID As Long, ByVal lngfldMSARoastGradeID As Long, ByVal lngfldMSAStirFryGradeID As Long, ByVal lngfldMSASlowCookGradeID As Long, ByVal lngfldMSAThinSliceGradeID As Long, ByVal blnfldProductActive As Boolean, ByVal blnfldProductEnterPieces As Boolean, ByVal decfldProductPrice As Decimal?, ByVal blnfldProductUseExpiry As Boolean, ByVal decfldProductTareWeight As Decimal?, ByVal intfldProductTypeID As Integer?, ByVal blnfldProductTax As Boolean?, ByVal blnfldProductWeightBase As Boolean?, ByVal shtfldSpecieCode As Short?, ByVal strfldProductPackage As String, ByVal strfldProductGrade As String, ByVal strfldProductAccountingCode As String, ByVal decfldProductMinLevel As Decimal?, ByVal decfldProductValue As Decimal?, ByVal decfldProductLevel As Decimal?, ByVal intfldProductPieces As Integer?, ByVal decfldProductMinLevel2 As Decimal?, ByVal decfldProductMaxLevel As Decimal?, ByVal strfldProductLevelDays As String, ByVal strfldProductLevelDays2 As String, ByVal dtfldProductLastPrint As Date?, ByVal blnfldProductTriger As Boolean?, ByVal dtfldProductLastWarning As Date?, ByVal decfldProductMaxLevel2 As Decimal?, ByVal decfldProductLevelWeight As Decimal?, ByVal blnfldProductCounter As Boolean?, ByVal intfldProductShelfSize As Integer?, ByVal intfldProductPicked As Integer?, ByVal lngfldProductLocationID As Long?, ByVal strfldProductCustCode As String, ByVal blnfldProductNonInventory As Boolean?, ByVal decfldProductPackets As Decimal?, ByVal decfldProductPacked As Decimal?, ByVal decfldProductPackedWeight As Decimal?, ByVal strfldProductNutritionAllergens As String, ByVal strfldProductNutritionIngredients As String, ByVal decfldProductNutritionPotassium As Decimal?, ByVal decfldProductNutritionSodium As Decimal?, ByVal decfldProductNutritionSugars As Decimal?, ByVal decfldProductNutritionCarbTotal As Decimal?, ByVal decfldProductNutritionFat As Decimal?, ByVal decfldProductNutritionFatTotal As Decimal?, ByVal decfldProductNutritionProtein As Decimal?, ByVal decfldProductNutritionEnergy As Decimal?, ByVal decfldProductNutritionSize As Decimal?, ByVal decfldProductNutritionServes As Decimal?, ByVal lngfldProductCategoryID As Long?, ByVal strfldProductCustom1 As String, ByVal strfldProductCustom2 As String, ByVal strfldProductCustom3 As String, ByVal strfldProductCustomText1 As String, ByVal strfldProductCustomText2 As String, ByVal strfldProductRetailReadyPackage As String, ByVal decfldPriceRetailCost As Decimal?, ByVal decfldPriceRetailPrice1 As Decimal?, ByVal decfldPriceRetailPrice2 As Decimal?, ByVal decfldPriceRetailPrice3 As Decimal?, ByVal decfldPriceRetailPrice4 As Decimal?, ByVal decfldPriceRetailPrice5 As Decimal?, ByVal decfldPriceRetailPrice6 As Decimal?, ByVal strfldProductRetailReadyDescription As String, ByVal intfldProductPickedTarget As Integer?, ByVal decfldProductPickedTargetWeight As Decimal?, ByVal decfldProductRetailReadyFixWeight As Decimal?, ByVal blnfldProductPiecesDependent As Boolean?, ByVal decfldPriceRetailPrice7 As Decimal?, ByVal decfldPriceRetailPrice8 As Decimal?, ByVal decfldPriceRetailPrice9 As Decimal?, ByVal decfldPriceRetailPrice10 As Decimal?, ByVal blnfldProductHideReplenishment As Boolean?, ByVal intfldProductWarningDays As Integer?, ByVal lngfldMSAShabuShabuGradeID As Long, ByVal lngfldMSAYakinikuGradeID As Long, ByVal blnfldProductFrozen As Boolean?, ByVal blnfldProductExport As Boolean?, ByVal strfldProductCustom4 As String, ByVal strfldProductCustom5 As String, ByVal blnProductIsSynch As Boolean?, ByVal strProductLabel As String, ByVal decProductPrice2 As Decimal?, ByVal strProductPosForeColor As String, ByVal strProductPosBackColor As String, ByVal intProductPosSortOrder As Integer?, ByVal decProductMinPrice As Decimal?)
        ' The Try wraps both building and executing the command, so a failure at any step reaches
        ' the handlers at the bottom of the method.
        Try
            ' The statement text never varies; every value travels as a parameter, so quotes or
            ' other SQL characters in descriptions or custom text are stored literally and never
            ' change the statement. Each @name must match a parameter added below, because
            ' SqlClient matches parameters by name, not by position; a placeholder left without a
            ' parameter makes execution fail. fldProductCode appears only in the WHERE clause, so
            ' this method never changes the key. If no row has that code, nothing is updated and
            ' no error is raised; if several rows share it, all of them are overwritten.
            Dim strQuery As String =
             "UPDATE [Product]" &
          " SET [fldProductEANBarcode] = @fldProductEANBarcode" &
              ", [fldProductGeneralStatement] = @fldProductGeneralStatement" &
              ", [fldProductDescription] = @fldProductDescription" &
              ", [fldProductFixWeight] = @fldProductFixWeight" &
              ", [fldProductMinWeight] = @fldProductMinWeight" &
              ", [fldProductMaxWeight] = @fldProductMaxWeight" &
              ", [fldProductMSAGrade] = @fldProductMSAGrade" &
              ", [fldProductHungStyle] = @fldProductHungStyle" &
              ", [fldMSAGrillGradeID] = @fldMSAGrillGradeID" &
              ", [fldMSACornGradeID] = @fldMSACornGradeID" &
              ", [fldMSARoastGradeID] = @fldMSARoastGradeID" &
              ", [fldMSAStirFryGradeID] = @fldMSAStirFryGradeID" &
              ", [fldMSASlowCookGradeID] = @fldMSASlowCookGradeID" &
              ", [fldMSAThinSliceGradeID] = @fldMSAThinSliceGradeID" &
              ", [fldProductActive] = @fldProductActive" &
              ", [fldProductEnterPieces] = @fldProductEnterPieces" &
              ", [fldProductPrice] = @fldProductPrice" &
              ", [fldProductUseExpiry] = @fldProductUseExpiry" &
              ", [fldProductTareWeight] = @fldProductTareWeight" &
              ", [fldProductTypeID] = @fldProductTypeID" &
              ", [fldProductTax] = @fldProductTax" &
              ", [fldProductWeightBase] = @fldProductWeightBase" &
              ", [fldSpecieCode] = @fldSpecieCode" &
              ", [fldProductPackage] = @fldProductPackage" &
              ", [fldProductGrade] = @fldProductGrade" &
              ", [fldProductAccountingCode] = @fldProductAccountingCode" &
              ", [fldProductMinLevel] = @fldProductMinLevel" &
              ", [fldProductValue] = @fldProductValue" &
              ", [fldProductLevel] = @fldProductLevel" &
              ", [fldProductPieces] = @fldProductPieces" &
              ", [fldProductMinLevel2] = @fldProductMinLevel2" &
              ", [fldProductMaxLevel] = @fldProductMaxLevel" &
              ", [fldProductLevelDays] = @fldProductLevelDays" &
              ", [fldProductLevelDays2] = @fldProductLevelDays2" &
              ", [fldProductLastPrint] = @fldProductLastPrint" &
              ", [fldProductTriger] = @fldProductTriger" &
              ", [fldProductLastWarning] = @fldProductLastWarning" &
              ", [fldProductMaxLevel2] = @fldProductMaxLevel2" &
              ", [fldProductLevelWeight] = @fldProductLevelWeight" &
              ", [fldProductCounter] = @fldProductCounter" &
              ", [fldProductShelfSize] = @fldProductShelfSize" &
              ", [fldProductPicked] = @fldProductPicked" &
              ", [fldProductLocationID] = @fldProductLocationID" &
              ", [fldProductCustCode] = @fldProductCustCode" &
              ", [fldProductNonInventory] = @fldProductNonInventory" &
              ", [fldProductPackets] = @fldProductPackets" &
              ", [fldProductPacked] = @fldProductPacked" &
              ", [fldProductPackedWeight] = @fldProductPackedWeight" &
              ", [fldProductNutritionAllergens] = @fldProductNutritionAllergens" &
              ", [fldProductNutritionIngredients] = @fldProductNutritionIngredients" &
              ", [fldProductNutritionPotassium] = @fldProductNutritionPotassium" &
              ", [fldProductNutritionSodium] = @fldProductNutritionSodium" &
              ", [fldProductNutritionSugars] = @fldProductNutritionSugars" &
              ", [fldProductNutritionCarbTotal] = @fldProductNutritionCarbTotal" &
              ", [fldProductNutritionFat] = @fldProductNutritionFat" &
              ", [fldProductNutritionFatTotal] = @fldProductNutritionFatTotal" &
              ", [fldProductNutritionProtein] = @fldProductNutritionProtein" &
              ", [fldProductNutritionEnergy] = @fldProductNutritionEnergy" &
              ", [fldProductNutritionSize] = @fldProductNutritionSize" &
              ", [fldProductNutritionServes] = @fldProductNutritionServes" &
              ", [fldProductCategoryID] = @fldProductCategoryID" &
              ", [fldProductCustom1] = @fldProductCustom1" &
              ", [fldProductCustom2] = @fldProductCustom2" &
              ", [fldProductCustom3] = @fldProductCustom3" &
              ", [fldProductCustomText1] = @fldProductCustomText1" &
              ", [fldProductCustomText2] = @fldProductCustomText2" &
              ", [fldProductRetailReadyPackage] = @fldProductRetailReadyPackage" &
              ", [fldPriceRetailCost] = @fldPriceRetailCost" &
              ", [fldPriceRetailPrice1] = @fldPriceRetailPrice1" &
              ", [fldPriceRetailPrice2] = @fldPriceRetailPrice2" &
              ", [fldPriceRetailPrice3] = @fldPriceRetailPrice3" &
              ", [fldPriceRetailPrice4] = @fldPriceRetailPrice4" &
              ", [fldPriceRetailPrice5] = @fldPriceRetailPrice5" &
              ", [fldPriceRetailPrice6] = @fldPriceRetailPrice6" &
              ", [fldProductRetailReadyDescription] = @fldProductRetailReadyDescription" &
              ", [fldProductPickedTarget] = @fldProductPickedTarget" &
              ", [fldProductPickedTargetWeight] = @fldProductPickedTargetWeight" &
              ", [fldProductRetailReadyFixWeight] = @fldProductRetailReadyFixWeight" &
              ", [fldProductPiecesDependent] = @fldProductPiecesDependent" &
              ", [fldPriceRetailPrice7] = @fldPriceRetailPrice7" &
              ", [fldPriceRetailPrice8] = @fldPriceRetailPrice8" &
              ", [fldPriceRetailPrice9] = @fldPriceRetailPrice9" &
              ", [fldPriceRetailPrice10] = @fldPriceRetailPrice10" &
              ", [fldProductHideReplenishment] = @fldProductHideReplenishment" &
              ", [fldProductWarningDays] = @fldProductWarningDays" &
              ", [fldMSAShabuShabuGradeID] = @fldMSAShabuShabuGradeID" &
              ", [fldMSAYakinikuGradeID] = @fldMSAYakinikuGradeID" &
              ", [fldProductFrozen] = @fldProductFrozen" &
              ", [fldProductExport] = @fldProductExport" &
              ", [fldProductCustom4] = @fldProductCustom4" &
              ", [fldProductCustom5] = @fldProductCustom5" &
              ", [ProductIsSynch] = @ProductIsSynch" &
              ", [ProductLabel] = @ProductLabel" &
              ", [ProductPrice2] = @ProductPrice2" &
              ", [ProductPosForeColor] = @ProductPosForeColor" &
              ", [ProductPosBackColor] = @ProductPosBackColor" &
              ", [ProductPosSortOrder] = @ProductPosSortOrder" &
              ", [ProductMinPrice] = @ProductMinPrice" &
              " WHERE [fldProductCode] = @fldProductCode"

            ' The command is created on the caller's connection and enlisted in the caller's
            ' transaction. Using disposes only the command, whether the block ends normally or by
            ' exception, and leaves the connection open and the transaction pending for the caller
            ' to finish.
            Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                ' If the server has not finished the statement within 30 seconds, for example
                ' because another transaction holds a lock on the row, the client cancels it and
                ' raises a SqlException, which the general handler below wraps.
                scCommand.CommandTimeout = 30

                ' The key is bound first, though the order of binding does not matter because
                ' names are matched. It is assigned without a Nothing check, so callers must
                ' always supply it: SqlClient treats a parameter whose Value is Nothing as not
                ' supplied, and execution then fails.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' The barcode is a Long bound as BigInt, so any Int64 value fits. Because the
                ' argument is not nullable, a number is always written and the column is never set
                ' to NULL here.
                scCommand.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = lngfldProductEANBarcode
                ' Like the key, the general statement and description are bound without a Nothing
                ' check, so callers must pass a string for each. Any string, including a blank
                ' one, is written exactly as given.
                scCommand.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = strfldProductGeneralStatement
                ' No Size is set on these VarChar parameters, so SqlClient sizes each one from the
                ' length of the value being sent. If the text is longer than the column allows,
                ' the server rejects the statement.
                scCommand.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = strfldProductDescription
                ' This is the pattern for every nullable value below: a Nullable with no value
                ' becomes DBNull.Value so the column is set to NULL, and otherwise the Decimal
                ' itself is sent. The two halves of the test agree for a Nullable, since comparing
                ' one with Nothing checks HasValue. DBNull must be assigned explicitly because a
                ' Value of Nothing would count as a missing parameter.
                If decfldProductFixWeight Is Nothing OrElse Not decfldProductFixWeight.HasValue Then
                    scCommand.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' The parameter is typed Money, which carries four decimal places. A fixed
                    ' weight of 2.5 is therefore stored as 2.5000, and a value with more
                    ' fractional digits is cut down to four places.
                    scCommand.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = decfldProductFixWeight
                End If
                ' Minimum and maximum weight are written independently. Nothing here checks that
                ' the minimum does not exceed the maximum, or that the fixed weight lies between
                ' them; whatever pair is passed is stored.
                If decfldProductMinWeight Is Nothing OrElse Not decfldProductMinWeight.HasValue Then
                    scCommand.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = decfldProductMinWeight
                End If
                ' As with the minimum, an absent maximum writes NULL rather than keeping the
                ' stored value, because every call replaces every column.
                If decfldProductMaxWeight Is Nothing OrElse Not decfldProductMaxWeight.HasValue Then
                    scCommand.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = decfldProductMaxWeight
                End If
                ' The grade is a Short? bound as SmallInt, so the whole Int16 range fits without
                ' conversion errors.
                If shtfldProductMSAGrade Is Nothing OrElse Not shtfldProductMSAGrade.HasValue Then
                    scCommand.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = shtfldProductMSAGrade
                End If
                ' This is the pattern for optional strings: only Nothing is turned into NULL, and
                ' any other string is written as given.
                If strfldProductHungStyle Is Nothing Then
                    scCommand.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = strfldProductHungStyle
                End If
                ' The grade IDs, like the Shabu Shabu and Yakiniku ones further down, are
                ' non-nullable Longs. Each call always writes a number into all eight of these
                ' columns.
                scCommand.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = lngfldMSAGrillGradeID
                scCommand.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = lngfldMSACornGradeID
                scCommand.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = lngfldMSARoastGradeID
                scCommand.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = lngfldMSAStirFryGradeID
                scCommand.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = lngfldMSASlowCookGradeID
                scCommand.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = lngfldMSAThinSliceGradeID
                ' Booleans are bound as Bit, so True is stored as 1 and False as 0. Active,
                ' enter-pieces and use-expiry are plain Booleans and therefore never become NULL.
                scCommand.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = blnfldProductActive
                scCommand.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = blnfldProductEnterPieces
                ' The price is Money, like the weights. Nothing stops a negative value or one
                ' above the minimum price bound further down; the value is stored as given.
                If decfldProductPrice Is Nothing OrElse Not decfldProductPrice.HasValue Then
                    scCommand.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = decfldProductPrice
                End If
                ' Use-expiry is a plain Boolean, so, unlike the three-state flags below, it is
                ' always written as 1 or 0.
                scCommand.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = blnfldProductUseExpiry
                ' Tare weight is stored as given. No relation to the fixed, minimum or maximum
                ' weight is enforced here.
                If decfldProductTareWeight Is Nothing OrElse Not decfldProductTareWeight.HasValue Then
                    scCommand.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = decfldProductTareWeight
                End If
                ' The type ID is an Integer? bound as Int. A missing value clears the column
                ' rather than leaving the earlier type in place.
                If intfldProductTypeID Is Nothing OrElse Not intfldProductTypeID.HasValue Then
                    scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                End If
                ' Nullable Booleans such as tax and weight base have three possible stored states:
                ' True gives 1, False gives 0, and no value gives NULL.
                If blnfldProductTax Is Nothing OrElse Not blnfldProductTax.HasValue Then
                    scCommand.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = blnfldProductTax
                End If
                If blnfldProductWeightBase Is Nothing OrElse Not blnfldProductWeightBase.HasValue Then
                    scCommand.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = blnfldProductWeightBase
                End If
                ' The specie code is a Short? bound as SmallInt, handled like the MSA grade above.
                If shtfldSpecieCode Is Nothing OrElse Not shtfldSpecieCode.HasValue Then
                    scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                End If
                ' Package, grade and accounting code are optional strings. Each is NULL only when
                ' the argument is Nothing.
                If strfldProductPackage Is Nothing Then
                    scCommand.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = strfldProductPackage
                End If
                If strfldProductGrade Is Nothing Then
                    scCommand.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = strfldProductGrade
                End If
                If strfldProductAccountingCode Is Nothing Then
                    scCommand.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = strfldProductAccountingCode
                End If
                ' The level fields (min level, value, level, min level 2, max level, max level 2,
                ' level weight) are each bound as Money with four decimal places. Nothing checks
                ' that a minimum stays below its maximum.
                If decfldProductMinLevel Is Nothing OrElse Not decfldProductMinLevel.HasValue Then
                    scCommand.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = decfldProductMinLevel
                End If
                If decfldProductValue Is Nothing OrElse Not decfldProductValue.HasValue Then
                    scCommand.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = decfldProductValue
                End If
                If decfldProductLevel Is Nothing OrElse Not decfldProductLevel.HasValue Then
                    scCommand.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = decfldProductLevel
                End If
                ' Pieces is an Integer? bound as Int; values beyond the Int32 range cannot be
                ' passed in the first place.
                If intfldProductPieces Is Nothing OrElse Not intfldProductPieces.HasValue Then
                    scCommand.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = intfldProductPieces
                End If
                If decfldProductMinLevel2 Is Nothing OrElse Not decfldProductMinLevel2.HasValue Then
                    scCommand.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = decfldProductMinLevel2
                End If
                If decfldProductMaxLevel Is Nothing OrElse Not decfldProductMaxLevel.HasValue Then
                    scCommand.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = decfldProductMaxLevel
                End If
                ' The two level-day strings are written as given, and their format is not checked
                ' here.
                If strfldProductLevelDays Is Nothing Then
                    scCommand.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = strfldProductLevelDays
                End If
                If strfldProductLevelDays2 Is Nothing Then
                    scCommand.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = strfldProductLevelDays2
                End If
                ' SQL DateTime has a lower bound and a precision of about 3.33 milliseconds. A
                ' Date earlier than that bound, such as Date.MinValue, makes execution fail, and
                ' other times are rounded to the nearest .000, .003 or .007 second when stored.
                If dtfldProductLastPrint Is Nothing OrElse Not dtfldProductLastPrint.HasValue Then
                    scCommand.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = dtfldProductLastPrint
                End If
                ' This is a three-state flag like tax above: True, False or NULL.
                If blnfldProductTriger Is Nothing OrElse Not blnfldProductTriger.HasValue Then
                    scCommand.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = blnfldProductTriger
                End If
                ' The last-warning time follows the same DateTime range and rounding rules as the
                ' last-print time above.
                If dtfldProductLastWarning Is Nothing OrElse Not dtfldProductLastWarning.HasValue Then
                    scCommand.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = dtfldProductLastWarning
                End If
                ' The second maximum level is Money and is stored without any comparison against
                ' the second minimum level.
                If decfldProductMaxLevel2 Is Nothing OrElse Not decfldProductMaxLevel2.HasValue Then
                    scCommand.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = decfldProductMaxLevel2
                End If
                If decfldProductLevelWeight Is Nothing OrElse Not decfldProductLevelWeight.HasValue Then
                    scCommand.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = decfldProductLevelWeight
                End If
                ' The counter flag is nullable, so passing no value clears it to NULL.
                If blnfldProductCounter Is Nothing OrElse Not blnfldProductCounter.HasValue Then
                    scCommand.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = blnfldProductCounter
                End If
                ' Shelf size and picked count are Integer? values bound as Int, with no value
                ' giving NULL.
                If intfldProductShelfSize Is Nothing OrElse Not intfldProductShelfSize.HasValue Then
                    scCommand.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = intfldProductShelfSize
                End If
                If intfldProductPicked Is Nothing OrElse Not intfldProductPicked.HasValue Then
                    scCommand.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = intfldProductPicked
                End If
                ' The location ID is a Long? bound as BigInt. This differs from the grade IDs
                ' above, because here no value clears the column.
                If lngfldProductLocationID Is Nothing OrElse Not lngfldProductLocationID.HasValue Then
                    scCommand.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = lngfldProductLocationID
                End If
                ' The customer code is an optional string; Nothing gives NULL.
                If strfldProductCustCode Is Nothing Then
                    scCommand.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = strfldProductCustCode
                End If
                ' The non-inventory flag follows the three-state pattern.
                If blnfldProductNonInventory Is Nothing OrElse Not blnfldProductNonInventory.HasValue Then
                    scCommand.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = blnfldProductNonInventory
                End If
                ' Packets, packed and packed weight are all bound as Money, so even count-like
                ' values are stored with four decimal places, for example 3 becomes 3.0000.
                If decfldProductPackets Is Nothing OrElse Not decfldProductPackets.HasValue Then
                    scCommand.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = decfldProductPackets
                End If
                If decfldProductPacked Is Nothing OrElse Not decfldProductPacked.HasValue Then
                    scCommand.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = decfldProductPacked
                End If
                If decfldProductPackedWeight Is Nothing OrElse Not decfldProductPackedWeight.HasValue Then
                    scCommand.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = decfldProductPackedWeight
                End If
                ' Allergens and ingredients can be long texts. The parameter size is inferred from
                ' each value, so the column's own length limit is the only bound applied.
                If strfldProductNutritionAllergens Is Nothing Then
                    scCommand.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = strfldProductNutritionAllergens
                End If
                If strfldProductNutritionIngredients Is Nothing Then
                    scCommand.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = strfldProductNutritionIngredients
                End If
                ' Each nutrition figure below is Money with four decimal places. A sodium value of
                ' 0.12345, for example, keeps only four fractional digits. None of these figures
                ' is checked against the others here.
                If decfldProductNutritionPotassium Is Nothing OrElse Not decfldProductNutritionPotassium.HasValue Then
                    scCommand.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = decfldProductNutritionPotassium
                End If
                If decfldProductNutritionSodium Is Nothing OrElse Not decfldProductNutritionSodium.HasValue Then
                    scCommand.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = decfldProductNutritionSodium
                End If
                If decfldProductNutritionSugars Is Nothing OrElse Not decfldProductNutritionSugars.HasValue Then
                    scCommand.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = decfldProductNutritionSugars
                End If
                If decfldProductNutritionCarbTotal Is Nothing OrElse Not decfldProductNutritionCarbTotal.HasValue Then
                    scCommand.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = decfldProductNutritionCarbTotal
                End If
                If decfldProductNutritionFat Is Nothing OrElse Not decfldProductNutritionFat.HasValue Then
                    scCommand.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = decfldProductNutritionFat
                End If
                ' Fat and fat total are written as two separate columns. Nothing keeps one below
                ' the other.
                If decfldProductNutritionFatTotal Is Nothing OrElse Not decfldProductNutritionFatTotal.HasValue Then
                    scCommand.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = decfldProductNutritionFatTotal
                End If
                If decfldProductNutritionProtein Is Nothing OrElse Not decfldProductNutritionProtein.HasValue Then
                    scCommand.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = decfldProductNutritionProtein
                End If
                If decfldProductNutritionEnergy Is Nothing OrElse Not decfldProductNutritionEnergy.HasValue Then
                    scCommand.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = decfldProductNutritionEnergy
                End If
                If decfldProductNutritionSize Is Nothing OrElse Not decfldProductNutritionSize.HasValue Then
                    scCommand.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = decfldProductNutritionSize
                End If
                ' Serving size and serves are stored as given; no per-serving values are worked
                ' out from them here.
                If decfldProductNutritionServes Is Nothing OrElse Not decfldProductNutritionServes.HasValue Then
                    scCommand.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = decfldProductNutritionServes
                End If
                ' The category ID is a Long? bound as BigInt; no value writes NULL.
                If lngfldProductCategoryID Is Nothing OrElse Not lngfldProductCategoryID.HasValue Then
                    scCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
                End If
                ' The five custom fields and two custom text fields are optional strings. Custom4
                ' and Custom5 are bound further down but follow the same Nothing-to-NULL rule.
                If strfldProductCustom1 Is Nothing Then
                    scCommand.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = strfldProductCustom1
                End If
                If strfldProductCustom2 Is Nothing Then
                    scCommand.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = strfldProductCustom2
                End If
                If strfldProductCustom3 Is Nothing Then
                    scCommand.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = strfldProductCustom3
                End If
                If strfldProductCustomText1 Is Nothing Then
                    scCommand.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = strfldProductCustomText1
                End If
                If strfldProductCustomText2 Is Nothing Then
                    scCommand.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = strfldProductCustomText2
                End If
                ' The retail-ready package string follows the optional-string rule.
                If strfldProductRetailReadyPackage Is Nothing Then
                    scCommand.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = strfldProductRetailReadyPackage
                End If
                ' Retail cost and prices 1 to 10 are each independent Money values. Nothing
                ' compares the cost with any price, so any combination is stored as passed.
                If decfldPriceRetailCost Is Nothing OrElse Not decfldPriceRetailCost.HasValue Then
                    scCommand.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = decfldPriceRetailCost
                End If
                If decfldPriceRetailPrice1 Is Nothing OrElse Not decfldPriceRetailPrice1.HasValue Then
                    scCommand.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = decfldPriceRetailPrice1
                End If
                If decfldPriceRetailPrice2 Is Nothing OrElse Not decfldPriceRetailPrice2.HasValue Then
                    scCommand.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = decfldPriceRetailPrice2
                End If
                If decfldPriceRetailPrice3 Is Nothing OrElse Not decfldPriceRetailPrice3.HasValue Then
                    scCommand.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = decfldPriceRetailPrice3
                End If
                If decfldPriceRetailPrice4 Is Nothing OrElse Not decfldPriceRetailPrice4.HasValue Then
                    scCommand.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = decfldPriceRetailPrice4
                End If
                If decfldPriceRetailPrice5 Is Nothing OrElse Not decfldPriceRetailPrice5.HasValue Then
                    scCommand.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = decfldPriceRetailPrice5
                End If
                If decfldPriceRetailPrice6 Is Nothing OrElse Not decfldPriceRetailPrice6.HasValue Then
                    scCommand.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = decfldPriceRetailPrice6
                End If
                ' The retail-ready description follows the optional-string rule.
                If strfldProductRetailReadyDescription Is Nothing Then
                    scCommand.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = strfldProductRetailReadyDescription
                End If
                ' The picked target is Integer? and the picked target weight is Decimal? bound as
                ' Money; each becomes NULL on its own when it has no value.
                If intfldProductPickedTarget Is Nothing OrElse Not intfldProductPickedTarget.HasValue Then
                    scCommand.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = intfldProductPickedTarget
                End If
                If decfldProductPickedTargetWeight Is Nothing OrElse Not decfldProductPickedTargetWeight.HasValue Then
                    scCommand.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = decfldProductPickedTargetWeight
                End If
                ' The retail-ready fixed weight is separate from fldProductFixWeight. Setting one
                ' does not change the other.
                If decfldProductRetailReadyFixWeight Is Nothing OrElse Not decfldProductRetailReadyFixWeight.HasValue Then
                    scCommand.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = decfldProductRetailReadyFixWeight
                End If
                ' The pieces-dependent flag follows the three-state pattern.
                If blnfldProductPiecesDependent Is Nothing OrElse Not blnfldProductPiecesDependent.HasValue Then
                    scCommand.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = blnfldProductPiecesDependent
                End If
                ' Prices 7 to 10 are bound after the other fields but still match their
                ' placeholders by name.
                If decfldPriceRetailPrice7 Is Nothing OrElse Not decfldPriceRetailPrice7.HasValue Then
                    scCommand.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = decfldPriceRetailPrice7
                End If
                If decfldPriceRetailPrice8 Is Nothing OrElse Not decfldPriceRetailPrice8.HasValue Then
                    scCommand.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = decfldPriceRetailPrice8
                End If
                If decfldPriceRetailPrice9 Is Nothing OrElse Not decfldPriceRetailPrice9.HasValue Then
                    scCommand.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = decfldPriceRetailPrice9
                End If
                If decfldPriceRetailPrice10 Is Nothing OrElse Not decfldPriceRetailPrice10.HasValue Then
                    scCommand.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = decfldPriceRetailPrice10
                End If
                ' Hide-replenishment is a three-state flag, and warning days is an Integer? that
                ' becomes NULL when absent.
                If blnfldProductHideReplenishment Is Nothing OrElse Not blnfldProductHideReplenishment.HasValue Then
                    scCommand.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = blnfldProductHideReplenishment
                End If
                If intfldProductWarningDays Is Nothing OrElse Not intfldProductWarningDays.HasValue Then
                    scCommand.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = intfldProductWarningDays
                End If
                ' These two grade IDs are non-nullable, like the six bound near the top, and are
                ' always written as numbers.
                scCommand.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = lngfldMSAShabuShabuGradeID
                scCommand.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = lngfldMSAYakinikuGradeID
                ' Frozen and export are three-state flags: True, False or NULL.
                If blnfldProductFrozen Is Nothing OrElse Not blnfldProductFrozen.HasValue Then
                    scCommand.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = blnfldProductFrozen
                End If
                If blnfldProductExport Is Nothing OrElse Not blnfldProductExport.HasValue Then
                    scCommand.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = blnfldProductExport
                End If
                ' Custom4 and Custom5 follow the same optional-string rule as Custom1 to Custom3.
                If strfldProductCustom4 Is Nothing Then
                    scCommand.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = strfldProductCustom4
                End If
                If strfldProductCustom5 Is Nothing Then
                    scCommand.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = strfldProductCustom5
                End If
                ' The synch flag is nullable, so a caller passing no value clears it to NULL
                ' rather than leaving it as it was.
                If blnProductIsSynch Is Nothing OrElse Not blnProductIsSynch.HasValue Then
                    scCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
                End If
                ' The label is the only text bound as NVarChar, so Unicode characters reach the
                ' server intact. The other text fields are sent as non-Unicode VarChar.
                If strProductLabel Is Nothing Then
                    scCommand.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = strProductLabel
                End If
                ' Price2 is typed Decimal rather than Money like fldProductPrice, so it is not
                ' held to Money's four-place form on the way in. The column's own type decides how
                ' it is stored.
                If decProductPrice2 Is Nothing OrElse Not decProductPrice2.HasValue Then
                    scCommand.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = decProductPrice2
                End If
                ' The foreground and background colors are bound as fixed-length Char. The string
                ' is passed unchanged, and nothing checks its format or length.
                If strProductPosForeColor Is Nothing Then
                    scCommand.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = strProductPosForeColor
                End If
                If strProductPosBackColor Is Nothing Then
                    scCommand.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = strProductPosBackColor
                End If
                ' The sort order is an Integer? bound as Int; no value writes NULL.
                If intProductPosSortOrder Is Nothing OrElse Not intProductPosSortOrder.HasValue Then
                    scCommand.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = intProductPosSortOrder
                End If
                ' The minimum price is Decimal like Price2. Nothing checks it against
                ' fldProductPrice or Price2, so a price below the minimum is stored without
                ' complaint.
                If decProductMinPrice Is Nothing OrElse Not decProductMinPrice.HasValue Then
                    scCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = decProductMinPrice
                End If

                ' Values are converted and sent here, so an out-of-range Money, Int or DateTime
                ' value fails at this call and not when the parameter is added. The number of rows
                ' affected is discarded, so an unknown product code passes silently.
                scCommand.ExecuteNonQuery()

            End Using
        Catch Ex As System.Threading.ThreadAbortException
            'Do Nothing - Let thread be stopped
            Throw
        Catch Ex As Exception
            ' Reached for every exception except ThreadAbortException, which the earlier handler
            ' rethrows unchanged. That handler must stay above this one because the first matching
            ' Catch wins. A timeout, for example, gives "clsDbProduct.Update: Error updating
            ' record in table "Product": " followed by the timeout text. The original exception is
            ' kept as InnerException, so callers can still read SQL error numbers. The transaction
            ' is not rolled back here, so the caller must roll it back.
            Throw New System.ApplicationException("clsDbProduct.Update: Error updating record in table ""Product"": " & Ex.Message, Ex)
        End Try
    End Sub

End Class

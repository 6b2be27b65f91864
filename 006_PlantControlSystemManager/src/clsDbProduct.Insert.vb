Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProduct
    ''' <summary>
    ''' Inserts one row into Product, with each argument going to the column of the same name.
    ''' Nullable arguments with no value and string arguments that are Nothing are stored as NULL.
    ''' The Long and non-nullable Boolean arguments always store the value passed. Nothing is
    ''' returned, and any generated key is not read back.
    ''' </summary>
    Friend Shared Sub Insert(ByVal strfldProductCode As String, ByVal lngfldProductEANBarcode As Long, ByVal strfldProductGeneralStatement As String, ByVal strfldProductDescription As String, ByVal decfldProductFixWeight As Nullable(Of Decimal), ByVal decfldProductMinWeight As Nullable(Of Decimal), ByVal decfldProductMaxWeight As Nullable(Of Decimal), ByVal shtfldProductMSAGrade As Nullable(Of Int16), ByVal strfldProductHungStyle As String, ByVal lngfldMSAGrillGradeID As Long, ByVal lngfldMSACornGradeID As Long, ByVal lngfldMSARoastGradeID As Long, ByVal lngfldMSAStirFryGradeID As Long, ByVal lngfldMSASlowCookGradeID As Long, ByVal lngfldMSAThinSliceGradeID As Long, ByVal blnfldProductActive As Boolean, ByVal blnfldProductEnterPieces As Boolean, ByVal decfldProductPrice As Nullable(Of Decimal), ByVal blnfldProductUseExpiry As Boolean, ByVal decfldProductTareWeight As Nullable(Of Decimal), ByVal intfldProductTypeID As Nullable(Of Int32), ByVal blnfldProductTax As Nullable(Of Boolean), ByVal blnfldProductWeightBase As Nullable(Of Boolean), ByVal shtfldSpecieCode As Nullable(Of Int16), ByVal strfldProductPackage As String, ByVal strfldProductGrade As String, ByVal strfldProductAccountingCode As String, ByVal decfldProductMinLevel As Nullable(Of Decimal), ByVal decfldProductValue As Nullable(Of Decimal), ByVal decfldProductLevel As Nullable(Of Decimal), ByVal intfldProductPieces As Nullable(Of Int32), ByVal decfldProductMinLevel2 As Nullable(Of Decimal), ByVal decfldProductMaxLevel As Nullable(Of Decimal), ByVal strfldProductLevelDays As String, ByVal strfldProductLevelDays2 As String, ByVal dtfldProductLastPrint As Nullable(Of DateTime), ByVal blnfldProductTriger As Nullable(Of Boolean), ByVal dtfldProductLastWarning As Nullable(Of DateTime), ByVal decfldProductMaxLevel2 As Nullable(Of Decimal), ByVal decfldProductLevelWeight As Nullable(Of Decimal), ByVal blnfldProductCounter As Nullable(Of Boolean), ByVal intfldProductShelfSize As Nullable(Of Int32), ByVal intfldProductPicked As Nullable(Of Int32), ByVal lngfldProductLocationID As Nullable(Of Int64), ByVal strfldProductCustCode As String, ByVal blnfldProductNonInventory As Nullable(Of Boolean), ByVal decfldProductPackets As Nullable(Of Decimal), ByVal decfldProductPacked As Nullable(Of Decimal), ByVal decfldProductPackedWeight As Nullable(Of Decimal), ByVal strfldProductNutritionAllergens As String, ByVal strfldProductNutritionIngredients As String, ByVal decfldProductNutritionPotassium As Nullable(Of Decimal), ByVal decfldProductNutritionSodium As Nullable(Of Decimal), ByVal decfldProductNutritionSugars As Nullable(Of Decimal), ByVal decfldProductNutritionCarbTotal As Nullable(Of Decimal), ByVal decfldProductNutritionFat As Nullable(Of Decimal), ByVal decfldProductNutritionFatTotal As Nullable(Of Decimal), ByVal decfldProductNutritionProtein As Nullable(Of Decimal), ByVal decfldProductNutritionEnergy As Nullable(Of Decimal), ByVal decfldProductNutritionSize As Nullable(Of Decimal), ByVal decfldProductNutritionServes As Nullable(Of Decimal), ByVal lngfldProductCategoryID As Nullable(Of Int64), ByVal strfldProductCustom1 As String, ByVal strfldProductCustom2 As String, ByVal strfldProductCustom3 As String, ByVal strfldProductCustomText1 As String, ByVal strfldProductCustomText2 As String, ByVal strfldProductRetailReadyPackage As String, ByVal decfldPriceRetailCost As Nullable(Of Decimal), ByVal decfldPriceRetailPrice1 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice2 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice3 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice4 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice5 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice6 As Nullable(Of Decimal), ByVal strfldProductRetailReadyDescription As String, ByVal intfldProductPickedTarget As Nullable(Of Int32), ByVal decfldProductPickedTargetWeight As Nullable(Of Decimal), ByVal decfldProductRetailReadyFixWeight As Nullable(Of Decimal), ByVal blnfldProductPiecesDependent As Nullable(Of Boolean), ByVal decfldPriceRetailPrice7 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice8 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice9 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice10 As Nullable(Of Decimal), ByVal blnfldProductHideReplenishment As Nullable(Of Boolean), ByVal intfldProductWarningDays As Nullable(Of Int32), ByVal lngfldMSAShabuShabuGradeID As Long, ByVal lngfldMSAYakinikuGradeID As Long, ByVal blnfldProductFrozen As Nullable(Of Boolean), ByVal blnfldProductExport As Nullable(Of Boolean), ByVal strfldProductCustom4 As String, ByVal strfldProductCustom5 As String, ByVal blnProductIsSynch As Nullable(Of Boolean), ByVal strProductLabel As String, ByVal decProductPrice2 As Nullable(Of Decimal), ByVal strProductPosForeColor As String, ByVal strProductPosBackColor As String, ByVal intProductPosSortOrder As Nullable(Of Int32), ByVal decProductMinPrice As Nullable(Of Decimal))

        ' Every exception inside this block is either rethrown as it stands or wrapped, so a
        ' failed insert never returns quietly.
        Try

            ' The column list and the VALUES list pair up by position: the nth column receives the
            ' nth @name. Adding, removing or moving a column means editing both lists in step and
            ' adding a matching parameter below.
            Dim strSQL As String = "INSERT INTO [Product] ([fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice]) VALUES (@fldProductCode, @fldProductEANBarcode, @fldProductGeneralStatement, @fldProductDescription, @fldProductFixWeight, @fldProductMinWeight, @fldProductMaxWeight, @fldProductMSAGrade, @fldProductHungStyle, @fldMSAGrillGradeID, @fldMSACornGradeID, @fldMSARoastGradeID, @fldMSAStirFryGradeID, @fldMSASlowCookGradeID, @fldMSAThinSliceGradeID, @fldProductActive, @fldProductEnterPieces, @fldProductPrice, @fldProductUseExpiry, @fldProductTareWeight, @fldProductTypeID, @fldProductTax, @fldProductWeightBase, @fldSpecieCode, @fldProductPackage, @fldProductGrade, @fldProductAccountingCode, @fldProductMinLevel, @fldProductValue, @fldProductLevel, @fldProductPieces, @fldProductMinLevel2, @fldProductMaxLevel, @fldProductLevelDays, @fldProductLevelDays2, @fldProductLastPrint, @fldProductTriger, @fldProductLastWarning, @fldProductMaxLevel2, @fldProductLevelWeight, @fldProductCounter, @fldProductShelfSize, @fldProductPicked, @fldProductLocationID, @fldProductCustCode, @fldProductNonInventory, @fldProductPackets, @fldProductPacked, @fldProductPackedWeight, @fldProductNutritionAllergens, @fldProductNutritionIngredients, @fldProductNutritionPotassium, @fldProductNutritionSodium, @fldProductNutritionSugars, @fldProductNutritionCarbTotal, @fldProductNutritionFat, @fldProductNutritionFatTotal, @fldProductNutritionProtein, @fldProductNutritionEnergy, @fldProductNutritionSize, @fldProductNutritionServes, @fldProductCategoryID, @fldProductCustom1, @fldProductCustom2, @fldProductCustom3, @fldProductCustomText1, @fldProductCustomText2, @fldProductRetailReadyPackage, @fldPriceRetailCost, @fldPriceRetailPrice1, @fldPriceRetailPrice2, @fldPriceRetailPrice3, @fldPriceRetailPrice4, @fldPriceRetailPrice5, @fldPriceRetailPrice6, @fldProductRetailReadyDescription, @fldProductPickedTarget, @fldProductPickedTargetWeight, @fldProductRetailReadyFixWeight, @fldProductPiecesDependent, @fldPriceRetailPrice7, @fldPriceRetailPrice8, @fldPriceRetailPrice9, @fldPriceRetailPrice10, @fldProductHideReplenishment, @fldProductWarningDays, @fldMSAShabuShabuGradeID, @fldMSAYakinikuGradeID, @fldProductFrozen, @fldProductExport, @fldProductCustom4, @fldProductCustom5, @ProductIsSynch, @ProductLabel, @ProductPrice2, @ProductPosForeColor, @ProductPosBackColor, @ProductPosSortOrder, @ProductMinPrice)"

            ' Using disposes the connection even when a parameter or the insert throws. The
            ' connection string always comes from modGlobals.Connection.PcsConnectionString.
            Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' The connection must be open before ExecuteNonQuery, which is why it opens before
                ' the command is built.
                sqlConnection.Open()

                ' The command runs against the connection opened above and executes the text as a
                ' plain SQL statement, which is the default CommandType. The inner Using disposes
                ' the command before the outer one disposes the connection. The command's
                ' parameter collection starts empty, so each Add below supplies one of the names
                ' the VALUES list expects.
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)

                    ' If the insert runs longer than 30 seconds, SqlClient raises a timeout
                    ' SqlException. That exception is wrapped like any other failure.
                    sqlCommand.CommandTimeout = 30
                    ' Parameters bind by name, so these Add calls need not follow the column
                    ' order. Each @name in VALUES needs exactly one parameter with that name, and
                    ' a missing or repeated name fails the insert. Code, general statement and
                    ' description are not checked for Nothing. A parameter whose Value is Nothing
                    ' is not sent at all, so SQL Server rejects the statement as missing that
                    ' parameter, and the caller gets the wrapped error below.
                    sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    ' The barcode is stored as a number, so leading zeros are not kept. For
                    ' example, 0012345678905 is stored as 12345678905. Any 13-digit value fits
                    ' within BigInt's range.
                    sqlCommand.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = lngfldProductEANBarcode
                    ' General statement is sent as VarChar with no Size set, so SqlClient sizes
                    ' the parameter from the length of the string passed. Unlike the optional text
                    ' columns further down, there is no Nothing branch here, so this method can
                    ' never write NULL into this column.
                    sqlCommand.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = strfldProductGeneralStatement
                    ' Description follows the same pattern as code and general statement. It is
                    ' bound directly, with no branch that could put DBNull.Value in its place. An
                    ' empty string is a valid value and is stored as empty text.
                    sqlCommand.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = strfldProductDescription

                    ' Each nullable argument becomes DBNull.Value when it has no value. Otherwise
                    ' it is boxed with its underlying value. Each branch adds the parameter
                    ' exactly once, which keeps the name unique. Money keeps four decimal places,
                    ' so a weight such as 1.23456 cannot be stored exactly. A value outside
                    ' money's range fails the whole insert.
                    If Not decfldProductFixWeight.HasValue Then
                        ' The SQL Server money type covers roughly plus or minus 922 trillion, so
                        ' any realistic weight fits and only the number of decimal places is
                        ' limited. A fixed weight of 2.5 is stored as 2.5000, which compares equal
                        ' to 2.5.
                        sqlCommand.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' This branch runs only when HasValue is true, so the boxed object is a
                        ' plain Decimal and never Nothing. Merging both branches into one
                        ' assignment of the Nullable would box an empty argument to Nothing. That
                        ' parameter would then go unsent and the statement would fail, which is
                        ' why each nullable field keeps the explicit DBNull branch.
                        sqlCommand.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = decfldProductFixWeight
                    End If
                    ' Minimum and maximum weight are written independently. Nothing here checks
                    ' that the minimum is not above the maximum, or that the pair brackets the
                    ' fixed weight. A minimum of 5 and a maximum of 3 would both be stored as
                    ' given.
                    If Not decfldProductMinWeight.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = decfldProductMinWeight
                    End If
                    ' Maximum weight follows the same two-branch rule as the minimum, so either
                    ' one can be NULL while the other holds a number.
                    If Not decfldProductMaxWeight.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = decfldProductMaxWeight
                    End If
                    ' The argument is already Int16, so any value it holds fits SmallInt, which
                    ' covers -32768 to 32767.
                    If Not shtfldProductMSAGrade.HasValue Then
                        ' With no grade supplied, the column is stored as NULL, which stays
                        ' distinct from a grade of 0. A caller that wants zero must pass 0
                        ' explicitly.
                        sqlCommand.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = shtfldProductMSAGrade
                    End If
                    ' Only Nothing becomes NULL. An empty string is sent and stored as empty text,
                    ' so code that reads this column back may see either NULL or an empty value.
                    If strfldProductHungStyle Is Nothing Then
                        ' Hung style is the first optional text column. From here on, every String
                        ' argument goes through this same Is Nothing test, unlike the three text
                        ' arguments bound above.
                        sqlCommand.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = strfldProductHungStyle
                    End If
                    ' A Long has no empty state, so these six grade columns never receive NULL
                    ' from this method. Whatever number the caller passes is stored as it stands.
                    sqlCommand.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = lngfldMSAGrillGradeID
                    ' Each grade ID is bound as BigInt, which matches the 64-bit Long argument, so
                    ' no value can overflow on the way to the server. A caller with no grade to
                    ' record still has to pass some number, for instance 0, and that number is
                    ' what the row holds.
                    sqlCommand.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = lngfldMSACornGradeID
                    sqlCommand.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = lngfldMSARoastGradeID
                    sqlCommand.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = lngfldMSAStirFryGradeID
                    sqlCommand.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = lngfldMSASlowCookGradeID
                    ' The six grade IDs are added in the order the columns appear in the INSERT
                    ' list. Only their names, not this order, decide which column each value
                    ' reaches.
                    sqlCommand.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = lngfldMSAThinSliceGradeID
                    ' These Booleans are not nullable, so Active and EnterPieces are always
                    ' written as 0 or 1. By contrast, the nullable Bit columns further down can
                    ' also be NULL.
                    sqlCommand.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = blnfldProductActive
                    ' A Bit parameter sends True as 1 and False as 0, so an EnterPieces value of
                    ' False is stored as 0, never as NULL.
                    sqlCommand.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = blnfldProductEnterPieces
                    ' Price uses the same money type as the weights. A price of 12.995 keeps all
                    ' three decimals, while 12.99999 loses its fifth decimal place.
                    If Not decfldProductPrice.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = decfldProductPrice
                    End If
                    ' UseExpiry sits between two nullable fields but is itself a plain Boolean, so
                    ' it is always sent as 0 or 1.
                    sqlCommand.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = blnfldProductUseExpiry
                    ' A tare that is not supplied is stored as NULL rather than 0, so a missing
                    ' tare and a zero tare stay distinguishable in the row.
                    If Not decfldProductTareWeight.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = decfldProductTareWeight
                    End If
                    ' Type ID is a 32-bit Int, unlike the 64-bit location and category IDs further
                    ' down. The Int32 argument always fits Int's range of about plus or minus 2.1
                    ' billion.
                    If Not intfldProductTypeID.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                    End If
                    ' A nullable Boolean gives this Bit column three possible stored states: NULL,
                    ' 0 or 1. Readers of the column have to handle all three.
                    If Not blnfldProductTax.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = blnfldProductTax
                    End If
                    ' WeightBase follows the same three-state rule as Tax: an empty argument gives
                    ' NULL, True gives 1 and False gives 0.
                    If Not blnfldProductWeightBase.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = blnfldProductWeightBase
                    End If
                    ' Specie code is a SmallInt like the MSA grade, so the Int16 argument always
                    ' fits. A missing code is stored as NULL rather than 0.
                    If Not shtfldSpecieCode.HasValue Then
                        sqlCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                    End If
                    ' Package, grade and accounting code each get their own Is Nothing test, so
                    ' any one of them can be NULL while the others hold text.
                    If strfldProductPackage Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = strfldProductPackage
                    End If
                    If strfldProductGrade Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = strfldProductGrade
                    End If
                    If strfldProductAccountingCode Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = strfldProductAccountingCode
                    End If
                    ' MinLevel, Value and Level all use the money type. A stock level of 10.5 is
                    ' stored as 10.5000. A negative figure passes through unchanged, because
                    ' nothing here checks the sign.
                    If Not decfldProductMinLevel.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = decfldProductMinLevel
                    End If
                    If Not decfldProductValue.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = decfldProductValue
                    End If
                    If Not decfldProductLevel.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = decfldProductLevel
                    End If
                    ' Pieces is a whole-number Int, unlike the money-typed levels around it. A
                    ' count such as 12 is stored exactly, and the Int32 argument cannot carry a
                    ' fraction at all.
                    If Not intfldProductPieces.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = intfldProductPieces
                    End If
                    ' MinLevel2 and MaxLevel are bound from their own arguments. Nothing here
                    ' relates them to MinLevel or to each other.
                    If Not decfldProductMinLevel2.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = decfldProductMinLevel2
                    End If
                    If Not decfldProductMaxLevel.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = decfldProductMaxLevel
                    End If
                    ' Both level-days fields are stored as text rather than numbers, so whatever
                    ' format the caller builds into the string is kept as it stands. An empty
                    ' string stays an empty string, and only Nothing becomes NULL.
                    If strfldProductLevelDays Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = strfldProductLevelDays
                    End If
                    If strfldProductLevelDays2 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = strfldProductLevelDays2
                    End If
                    ' DateTime.MinValue falls before the earliest value the SQL datetime type
                    ' accepts, so passing it fails the insert rather than storing NULL. Only a
                    ' Nullable with no value becomes NULL. Stored times are rounded to about a
                    ' three-hundredth of a second.
                    If Not dtfldProductLastPrint.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        ' The DateTime is sent as it stands, with no conversion between local time
                        ' and UTC, so the Kind of the value passed has no effect on what is
                        ' stored. Under the datetime type's rounding, a time ending in .002
                        ' seconds is stored as .003.
                        sqlCommand.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = dtfldProductLastPrint
                    End If
                    ' Triger is another three-state Bit. Because binding is by name, the name
                    ' @fldProductTriger must match the VALUES list character for character.
                    If Not blnfldProductTriger.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = blnfldProductTriger
                    End If
                    ' LastWarning follows the same rules as LastPrint. An empty argument gives
                    ' NULL, and a supplied time is rounded to the datetime type's increments with
                    ' no time-zone adjustment.
                    If Not dtfldProductLastWarning.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = dtfldProductLastWarning
                    End If
                    ' MaxLevel2 relates to MinLevel2 above only by name. The two are bound
                    ' separately, and neither value is compared with the other.
                    If Not decfldProductMaxLevel2.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = decfldProductMaxLevel2
                    End If
                    ' LevelWeight uses the money type like the other weights, so a value such as
                    ' 3.75 is stored exactly as 3.7500.
                    If Not decfldProductLevelWeight.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = decfldProductLevelWeight
                    End If
                    ' Counter is nullable, so unlike Active it can be left NULL when the caller
                    ' passes no value.
                    If Not blnfldProductCounter.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = blnfldProductCounter
                    End If
                    ' ShelfSize and Picked are whole-number Ints. A count of 0 is stored as 0, and
                    ' only an empty argument gives NULL.
                    If Not intfldProductShelfSize.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = intfldProductShelfSize
                    End If
                    If Not intfldProductPicked.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = intfldProductPicked
                    End If
                    ' Unlike the MSA grade IDs, the location and category IDs are nullable and can
                    ' be stored as NULL.
                    If Not lngfldProductLocationID.HasValue Then
                        ' Location ID is bound as BigInt, which matches the Int64 argument, so any
                        ' supplied ID fits. Nothing in this method checks that the ID exists
                        ' elsewhere. Any such rule would come from the table itself and would
                        ' surface as a wrapped SqlException.
                        sqlCommand.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = lngfldProductLocationID
                    End If
                    ' Customer code is optional text, stored as NULL only when the argument is
                    ' Nothing and otherwise sent as VarChar sized to the string.
                    If strfldProductCustCode Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = strfldProductCustCode
                    End If
                    ' NonInventory has the same three stored states as the other nullable Bit
                    ' columns: NULL, 0 or 1.
                    If Not blnfldProductNonInventory.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = blnfldProductNonInventory
                    End If
                    ' Packets and Packed also go through money, so fractional amounts are accepted
                    ' and kept to four decimal places.
                    If Not decfldProductPackets.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = decfldProductPackets
                    End If
                    ' Packed is bound from its own argument, separate from Packets above. Neither
                    ' count is derived from or checked against the other.
                    If Not decfldProductPacked.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = decfldProductPacked
                    End If
                    ' PackedWeight relates to Packed only through its place in the argument list.
                    ' The two values are not checked against each other, so a weight can be stored
                    ' with a NULL count or the other way round.
                    If Not decfldProductPackedWeight.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = decfldProductPackedWeight
                    End If
                    ' Allergens and ingredients are free text sent as non-Unicode VarChar, each
                    ' with a length taken from its string. No trimming or change of case happens
                    ' before binding.
                    If strfldProductNutritionAllergens Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = strfldProductNutritionAllergens
                    End If
                    If strfldProductNutritionIngredients Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = strfldProductNutritionIngredients
                    End If
                    ' Every nutrition figure from potassium through serves uses the money type and
                    ' keeps four decimal places, so a sodium value of 0.4 is stored as 0.4000.
                    ' Each one is optional on its own, so a row may hold some nutrition figures
                    ' and NULL for the rest.
                    If Not decfldProductNutritionPotassium.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = decfldProductNutritionPotassium
                    End If
                    If Not decfldProductNutritionSodium.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = decfldProductNutritionSodium
                    End If
                    If Not decfldProductNutritionSugars.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = decfldProductNutritionSugars
                    End If
                    If Not decfldProductNutritionCarbTotal.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = decfldProductNutritionCarbTotal
                    End If
                    ' Fat and FatTotal are two separate columns, each bound from its own argument.
                    ' This method does not derive either one from the other.
                    If Not decfldProductNutritionFat.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = decfldProductNutritionFat
                    End If
                    If Not decfldProductNutritionFatTotal.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = decfldProductNutritionFatTotal
                    End If
                    If Not decfldProductNutritionProtein.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = decfldProductNutritionProtein
                    End If
                    If Not decfldProductNutritionEnergy.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = decfldProductNutritionEnergy
                    End If
                    ' Size and Serves also go through money, so a fractional serving count such as
                    ' 2.5 is accepted and stored as 2.5000.
                    If Not decfldProductNutritionSize.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = decfldProductNutritionSize
                    End If
                    If Not decfldProductNutritionServes.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = decfldProductNutritionServes
                    End If
                    ' Category ID, like location ID, is a nullable Int64 bound as BigInt, so it
                    ' can be left NULL when no category is given.
                    If Not lngfldProductCategoryID.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
                    End If
                    ' The custom text columns each take their own optional string. Custom4 and
                    ' Custom5 are bound further down, after the export flag. Their place in this
                    ' sequence has no effect, because each binds by name.
                    If strfldProductCustom1 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = strfldProductCustom1
                    End If
                    If strfldProductCustom2 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = strfldProductCustom2
                    End If
                    If strfldProductCustom3 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = strfldProductCustom3
                    End If
                    If strfldProductCustomText1 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = strfldProductCustomText1
                    End If
                    If strfldProductCustomText2 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = strfldProductCustomText2
                    End If
                    ' RetailReadyPackage is optional text like the custom fields. Nothing becomes
                    ' NULL, and any other string, including an empty one, is sent as it stands.
                    If strfldProductRetailReadyPackage Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = strfldProductRetailReadyPackage
                    End If
                    ' Retail cost and the ten retail prices are independent money values. Nothing
                    ' here requires them to rise in order, or compares any of them with the cost
                    ' or with the main price bound earlier.
                    If Not decfldPriceRetailCost.HasValue Then
                        sqlCommand.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = decfldPriceRetailCost
                    End If
                    If Not decfldPriceRetailPrice1.HasValue Then
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = decfldPriceRetailPrice1
                    End If
                    If Not decfldPriceRetailPrice2.HasValue Then
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = decfldPriceRetailPrice2
                    End If
                    If Not decfldPriceRetailPrice3.HasValue Then
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = decfldPriceRetailPrice3
                    End If
                    If Not decfldPriceRetailPrice4.HasValue Then
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = decfldPriceRetailPrice4
                    End If
                    If Not decfldPriceRetailPrice5.HasValue Then
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = decfldPriceRetailPrice5
                    End If
                    If Not decfldPriceRetailPrice6.HasValue Then
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = decfldPriceRetailPrice6
                    End If
                    ' RetailReadyDescription is separate from the description bound near the top,
                    ' and unlike that one it can be NULL. Nothing becomes NULL, and any other
                    ' string is sent as VarChar.
                    If strfldProductRetailReadyDescription Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = strfldProductRetailReadyDescription
                    End If
                    ' PickedTarget is a count bound as Int, while PickedTargetWeight just below is
                    ' a money-typed weight. Each can be NULL independently of the other.
                    If Not intfldProductPickedTarget.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = intfldProductPickedTarget
                    End If
                    If Not decfldProductPickedTargetWeight.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = decfldProductPickedTargetWeight
                    End If
                    ' RetailReadyFixWeight is a separate column from the fixed weight bound near
                    ' the top. The two are filled from different arguments and never copied from
                    ' one to the other.
                    If Not decfldProductRetailReadyFixWeight.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = decfldProductRetailReadyFixWeight
                    End If
                    ' PiecesDependent is a nullable Bit, so it stores NULL for an empty argument,
                    ' 1 for True and 0 for False.
                    If Not blnfldProductPiecesDependent.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = blnfldProductPiecesDependent
                    End If
                    ' Retail prices 7 to 10 are bound here, after PiecesDependent, rather than
                    ' next to prices 1 to 6. This follows the column list only, because binding is
                    ' by name.
                    If Not decfldPriceRetailPrice7.HasValue Then
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = decfldPriceRetailPrice7
                    End If
                    If Not decfldPriceRetailPrice8.HasValue Then
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = decfldPriceRetailPrice8
                    End If
                    If Not decfldPriceRetailPrice9.HasValue Then
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = decfldPriceRetailPrice9
                    End If
                    If Not decfldPriceRetailPrice10.HasValue Then
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = decfldPriceRetailPrice10
                    End If
                    ' HideReplenishment has the same three stored states as the other nullable Bit
                    ' columns.
                    If Not blnfldProductHideReplenishment.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = blnfldProductHideReplenishment
                    End If
                    ' Warning days is a whole-number Int. An empty argument gives NULL rather than
                    ' 0, which keeps a missing value separate from a value of zero.
                    If Not intfldProductWarningDays.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = intfldProductWarningDays
                    End If
                    ' These two grade IDs follow the same rule as the other six: they are
                    ' non-nullable Longs and are never sent as NULL.
                    sqlCommand.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = lngfldMSAShabuShabuGradeID
                    ' Both of these grade IDs are bound as BigInt to match their Long arguments,
                    ' so any value passed fits.
                    sqlCommand.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = lngfldMSAYakinikuGradeID
                    ' Frozen and Export are each nullable Bits bound from their own arguments.
                    ' Either can be NULL while the other holds 0 or 1.
                    If Not blnfldProductFrozen.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = blnfldProductFrozen
                    End If
                    If Not blnfldProductExport.HasValue Then
                        sqlCommand.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = blnfldProductExport
                    End If
                    ' Custom4 and Custom5 follow the same Is Nothing rule as Custom1 to Custom3,
                    ' so each becomes NULL only when its argument is Nothing.
                    If strfldProductCustom4 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = strfldProductCustom4
                    End If
                    If strfldProductCustom5 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = strfldProductCustom5
                    End If
                    ' From here on, the column and parameter names have no fld prefix. The @name
                    ' must still match the VALUES list exactly.
                    If Not blnProductIsSynch.HasValue Then
                        ' IsSynch is three-state like the other nullable Bit columns. Its argument
                        ' name also drops the fld prefix, which matches the parameter name.
                        sqlCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
                    End If
                    ' This is the only NVarChar parameter. The label keeps Unicode characters that
                    ' the VarChar parameters, being non-Unicode, may not carry.
                    If strProductLabel Is Nothing Then
                        ' NVarChar sends the label as Unicode text. With no Size set, the
                        ' parameter length comes from the number of characters in the string.
                        sqlCommand.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = strProductLabel
                    End If
                    ' Decimal is used here rather than the money type used for the other prices.
                    ' No precision or scale is set, so SqlClient derives them from the value
                    ' passed.
                    If Not decProductPrice2.HasValue Then
                        ' A value such as 12.50 carries scale 2 in .NET's Decimal, so SqlClient
                        ' sends it with scale 2. The column's own declared precision and scale
                        ' then decide what is stored. ProductPrice2 is bound from its own
                        ' argument, separate from the money-typed price earlier.
                        sqlCommand.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = decProductPrice2
                    End If
                    ' Both colour values are sent as fixed-length, non-Unicode Char with no size
                    ' set, so the length comes from the string passed.
                    If strProductPosForeColor Is Nothing Then
                        ' Char with no size set takes its length from the string, so a
                        ' seven-character colour string is sent as seven characters.
                        sqlCommand.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = strProductPosForeColor
                    End If
                    ' The back colour follows the same rule as the fore colour. Each is tested for
                    ' Nothing separately, so one can be NULL while the other holds a value.
                    If strProductPosBackColor Is Nothing Then
                        sqlCommand.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = strProductPosBackColor
                    End If
                    ' Sort order is an Int. An empty argument gives NULL rather than a default
                    ' position, and nothing here checks whether another product already uses the
                    ' same number.
                    If Not intProductPosSortOrder.HasValue Then
                        sqlCommand.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = intProductPosSortOrder
                    End If
                    If Not decProductMinPrice.HasValue Then
                        ' MinPrice uses Decimal like ProductPrice2 rather than money. Nothing here
                        ' compares it with the main price, ProductPrice2 or any of the retail
                        ' prices.
                        sqlCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = decProductMinPrice
                    End If
                    ' Exactly one row is attempted, and the affected-row count is ignored. No
                    ' check for an existing product code is made here. Any constraint the table
                    ' enforces surfaces as a SqlException and is wrapped below.
                    sqlCommand.ExecuteNonQuery()
                End Using
                ' The Using block disposes the connection on every path, including exceptions.
                ' This Close runs only when the insert succeeded.
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A bare Throw passes the abort on unchanged, with its original stack trace. This
            ' stops it from being reported as a Product table error by the handler below.
            Throw
        Catch ex As Exception
            ' Every other failure reaches the caller as an ApplicationException, with the original
            ' exception as InnerException. A caller that needs to tell a SqlException apart, such
            ' as a timeout or a constraint violation, must inspect InnerException. The doubled
            ' quotes produce the message clsDbProduct.Insert: Error inserting record to table
            ' "Product": followed by the original message.
            Throw New ApplicationException("clsDbProduct.Insert: Error inserting record to table ""Product"": " & ex.Message, ex)
        End Try
    End Sub
End Class

Imports PlantControlSystemManager.clsCommon
Imports PlantControlSystemManager.clsCashRegisterLogic
Imports PlantControlSystemManager.clsDatabase

Partial Friend NotInheritable Class clsDbProduct

#Region "Public Methods"

#Region "Inserting"

    ''' <summary>
    ''' Inserts one row into Product from the given values. It uses the caller's open connection and
    ''' transaction, and it never commits, rolls back or closes them, so the row becomes permanent
    ''' only when the caller commits. The parameters follow the column order of the INSERT below.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductEANBarcode As Long, ByVal strfldProductGeneralStatement As String, ByVal strfldProductDescription As String, ByVal decfldProductFixWeight As Nullable(Of Decimal), ByVal decfldProductMinWeight As Nullable(Of Decimal), ByVal decfldProductMaxWeight As Nullable(Of Decimal), ByVal shtfldProductMSAGrade As Nullable(Of Int16), ByVal strfldProductHungStyle As String, ByVal lngfldMSAGrillGradeID As Long, ByVal lngfldMSACornGradeID As Long, ByVal lngfldMSARoastGradeID As Long, ByVal lngfldMSAStirFryGradeID As Long, ByVal lngfldMSASlowCookGradeID As Long, ByVal lngfldMSAThinSliceGradeID As Long, ByVal blnfldProductActive As Boolean, ByVal blnfldProductEnterPieces As Boolean, ByVal decfldProductPrice As Nullable(Of Decimal), ByVal blnfldProductUseExpiry As Boolean, ByVal decfldProductTareWeight As Nullable(Of Decimal), ByVal intfldProductTypeID As Nullable(Of Int32), ByVal blnfldProductTax As Nullable(Of Boolean), ByVal blnfldProductWeightBase As Nullable(Of Boolean), ByVal shtfldSpecieCode As Nullable(Of Int16), ByVal strfldProductPackage As String, ByVal strfldProductGrade As String, ByVal strfldProductAccountingCode As String, ByVal decfldProductMinLevel As Nullable(Of Decimal), ByVal decfldProductValue As Nullable(Of Decimal), ByVal decfldProductLevel As Nullable(Of Decimal), ByVal intfldProductPieces As Nullable(Of Int32), ByVal decfldProductMinLevel2 As Nullable(Of Decimal), ByVal decfldProductMaxLevel As Nullable(Of Decimal), ByVal strfldProductLevelDays As String, ByVal strfldProductLevelDays2 As String, ByVal dtfldProductLastPrint As Nullable(Of Date), ByVal blnfldProductTriger As Nullable(Of Boolean), ByVal dtfldProductLastWarning As Nullable(Of Date), ByVal decfldProductMaxLevel2 As Nullable(Of Decimal), ByVal decfldProductLevelWeight As Nullable(Of Decimal), ByVal blnfldProductCounter As Nullable(Of Boolean), ByVal intfldProductShelfSize As Nullable(Of Int32), ByVal intfldProductPicked As Nullable(Of Int32), ByVal lngfldProductLocationID As Nullable(Of Int64), ByVal strfldProductCustCode As String, ByVal blnfldProductNonInventory As Nullable(Of Boolean), ByVal decfldProductPackets As Nullable(Of Decimal), ByVal decfldProductPacked As Nullable(Of Decimal), ByVal decfldProductPackedWeight As Nullable(Of Decimal), ByVal strfldProductNutritionAllergens As String, ByVal strfldProductNutritionIngredients As String, ByVal decfldProductNutritionPotassium As Nullable(Of Decimal), ByVal decfldProductNutritionSodium As Nullable(Of Decimal), ByVal decfldProductNutritionSugars As Nullable(Of Decimal), ByVal decfldProductNutritionCarbTotal As Nullable(Of Decimal), ByVal decfldProductNutritionFat As Nullable(Of Decimal), ByVal decfldProductNutritionFatTotal As Nullable(Of Decimal), ByVal decfldProductNutritionProtein As Nullable(Of Decimal), ByVal decfldProductNutritionEnergy As Nullable(Of Decimal), ByVal decfldProductNutritionSize As Nullable(Of Decimal), ByVal decfldProductNutritionServes As Nullable(Of Decimal), ByVal lngfldProductCategoryID As Nullable(Of Int64), ByVal strfldProductCustom1 As String, ByVal strfldProductCustom2 As String, ByVal strfldProductCustom3 As String, ByVal strfldProductCustomText1 As String, ByVal strfldProductCustomText2 As String, ByVal strfldProductRetailReadyPackage As String, ByVal decfldPriceRetailCost As Nullable(Of Decimal), ByVal decfldPriceRetailPrice1 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice2 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice3 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice4 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice5 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice6 As Nullable(Of Decimal), ByVal strfldProductRetailReadyDescription As String, ByVal intfldProductPickedTarget As Nullable(Of Int32), ByVal decfldProductPickedTargetWeight As Nullable(Of Decimal), ByVal decfldProductRetailReadyFixWeight As Nullable(Of Decimal), ByVal blnfldProductPiecesDependent As Nullable(Of Boolean), ByVal decfldPriceRetailPrice7 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice8 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice9 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice10 As Nullable(Of Decimal), ByVal blnfldProductHideReplenishment As Nullable(Of Boolean), ByVal intfldProductWarningDays As Nullable(Of Int32), ByVal lngfldMSAShabuShabuGradeID As Long, ByVal lngfldMSAYakinikuGradeID As Long, ByVal blnfldProductFrozen As Nullable(Of Boolean), ByVal blnfldProductExport As Nullable(Of Boolean), ByVal strfldProductCustom4 As String, ByVal strfldProductCustom5 As String, ByVal blnProductIsSynch As Nullable(Of Boolean), ByVal strProductLabel As String, ByVal decProductPrice2 As Nullable(Of Decimal), ByVal strProductPosForeColor As String, ByVal strProductPosBackColor As String, ByVal intProductPosSortOrder As Nullable(Of Int32), ByVal decProductMinPrice As Nullable(Of Decimal))
        ' The Try covers building the parameters as well as running the command, so a failure
        ' while a value is still being converted, such as a Decimal too large for Money, reaches
        ' the caller through the same wrapping as an error raised by the server.
        Try
            ' strData is built only from literal text. Caller values never enter the statement
            ' itself; each one reaches the server through a named parameter. An apostrophe or
            ' bracket in a description is therefore stored as typed and does not change the
            ' statement.
            Dim strData As String

            ' The column list and the VALUES list must stay in the same order and have the same
            ' count, or the statement breaks. The last seven columns have no fld prefix, and their
            ' placeholders follow the column names exactly.
            strData = "INSERT INTO [Product] ([fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice]) VALUES (@fldProductCode, @fldProductEANBarcode, @fldProductGeneralStatement, @fldProductDescription, @fldProductFixWeight, @fldProductMinWeight, @fldProductMaxWeight, @fldProductMSAGrade, @fldProductHungStyle, @fldMSAGrillGradeID, @fldMSACornGradeID, @fldMSARoastGradeID, @fldMSAStirFryGradeID, @fldMSASlowCookGradeID, @fldMSAThinSliceGradeID, @fldProductActive, @fldProductEnterPieces, @fldProductPrice, @fldProductUseExpiry, @fldProductTareWeight, @fldProductTypeID, @fldProductTax, @fldProductWeightBase, @fldSpecieCode, @fldProductPackage, @fldProductGrade, @fldProductAccountingCode, @fldProductMinLevel, @fldProductValue, @fldProductLevel, @fldProductPieces, @fldProductMinLevel2, @fldProductMaxLevel, @fldProductLevelDays, @fldProductLevelDays2, @fldProductLastPrint, @fldProductTriger, @fldProductLastWarning, @fldProductMaxLevel2, @fldProductLevelWeight, @fldProductCounter, @fldProductShelfSize, @fldProductPicked, @fldProductLocationID, @fldProductCustCode, @fldProductNonInventory, @fldProductPackets, @fldProductPacked, @fldProductPackedWeight, @fldProductNutritionAllergens, @fldProductNutritionIngredients, @fldProductNutritionPotassium, @fldProductNutritionSodium, @fldProductNutritionSugars, @fldProductNutritionCarbTotal, @fldProductNutritionFat, @fldProductNutritionFatTotal, @fldProductNutritionProtein, @fldProductNutritionEnergy, @fldProductNutritionSize, @fldProductNutritionServes, @fldProductCategoryID, @fldProductCustom1, @fldProductCustom2, @fldProductCustom3, @fldProductCustomText1, @fldProductCustomText2, @fldProductRetailReadyPackage, @fldPriceRetailCost, @fldPriceRetailPrice1, @fldPriceRetailPrice2, @fldPriceRetailPrice3, @fldPriceRetailPrice4, @fldPriceRetailPrice5, @fldPriceRetailPrice6, @fldProductRetailReadyDescription, @fldProductPickedTarget, @fldProductPickedTargetWeight, @fldProductRetailReadyFixWeight, @fldProductPiecesDependent, @fldPriceRetailPrice7, @fldPriceRetailPrice8, @fldPriceRetailPrice9, @fldPriceRetailPrice10, @fldProductHideReplenishment, @fldProductWarningDays, @fldMSAShabuShabuGradeID, @fldMSAYakinikuGradeID, @fldProductFrozen, @fldProductExport, @fldProductCustom4, @fldProductCustom5, @ProductIsSynch, @ProductLabel, @ProductPrice2, @ProductPosForeColor, @ProductPosBackColor, @ProductPosSortOrder, @ProductMinPrice)"
            ' The Using disposes only the command. The connection must already be open, and the
            ' transaction must be the one active on that connection, or SqlClient refuses to run
            ' the command.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strData, scConnection, stTransaction)
                ' Thirty seconds matches SqlClient's default. When the limit is exceeded,
                ' ExecuteNonQuery throws a SqlException, which the catch below wraps. The caller
                ' then decides whether to roll back.
                cmdToExecute.CommandTimeout = 30
                ' Parameters are matched by name, not by position. The order of the Add calls does
                ' not matter, but every placeholder in strData needs exactly one Add with the same
                ' name, or the command fails.
                With cmdToExecute.Parameters
                    ' Product code, general statement and description have no Nothing check,
                    ' unlike the other strings. Callers must pass a string for each one. A Nothing
                    ' string leaves the parameter without a value, and the insert fails with the
                    ' wrapped error below. An empty string is stored as an empty string, not as
                    ' NULL.
                    .Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    ' The barcode is stored as a number, so leading zeros are not kept. A barcode
                    ' written as 0012345678905 arrives here as the Long 12345678905 and is stored
                    ' that way.
                    .Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = lngfldProductEANBarcode
                    ' The general statement is added the same way as the product code: VarChar
                    ' with no Size, so SqlClient sizes the parameter from the string it is given.
                    ' Under SqlClient's default settings, the server rejects a string longer than
                    ' the column rather than cutting it short, and that error reaches the caller
                    ' wrapped.
                    .Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = strfldProductGeneralStatement
                    ' The description follows the same rules as the general statement. It is the
                    ' last argument sent with no Nothing test. From here on, every string or
                    ' Nullable argument goes through an If/Else that can write NULL.
                    .Add("@fldProductDescription", SqlDbType.VarChar).Value = strfldProductDescription
                    ' A Nullable with no value boxes to Nothing, and SqlClient treats a parameter
                    ' whose Value is Nothing as not supplied, which makes the command fail. Each
                    ' optional value is therefore mapped to DBNull.Value, which writes SQL NULL.
                    ' Every If/Else block below follows the same rule.
                    If decfldProductFixWeight Is Nothing Then
                        ' Money keeps four decimal places. A weight of 1.25 fits exactly, but
                        ' digits past the fourth decimal place are not kept. This holds for every
                        ' Money parameter below, including weights, stock levels, packed counts,
                        ' nutrition values and retail prices.
                        .Add("@fldProductFixWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' Add returns the new SqlParameter, so the Value assignment on the same
                        ' line sets that parameter. Here the Nullable holds a value and boxes to a
                        ' plain Decimal, so 1.25 goes out as 1.25 and reads back from the column
                        ' as 1.2500.
                        .Add("@fldProductFixWeight", SqlDbType.Money).Value = decfldProductFixWeight
                    End If
                    ' The minimum and maximum weights are written independently. Nothing here
                    ' compares them, so a minimum of 5 with a maximum of 3, or a minimum with no
                    ' maximum, is stored exactly as passed.
                    If decfldProductMinWeight Is Nothing Then
                        .Add("@fldProductMinWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductMinWeight", SqlDbType.Money).Value = decfldProductMinWeight
                    End If
                    ' A maximum of zero is not treated as missing. It is stored as 0.0000, which
                    ' stays distinct from the NULL that Nothing produces.
                    If decfldProductMaxWeight Is Nothing Then
                        .Add("@fldProductMaxWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductMaxWeight", SqlDbType.Money).Value = decfldProductMaxWeight
                    End If
                    ' Nullable(Of Int16) maps one to one onto SmallInt, so any value it can hold,
                    ' from -32768 to 32767, fits the parameter without a range error.
                    If shtfldProductMSAGrade Is Nothing Then
                        .Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        .Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = shtfldProductMSAGrade
                    End If
                    ' The hung style is the first optional string. The test is only for Nothing,
                    ' so a string of spaces is not treated as missing and is sent as it is.
                    If strfldProductHungStyle Is Nothing Then
                        .Add("@fldProductHungStyle", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductHungStyle", SqlDbType.VarChar).Value = strfldProductHungStyle
                    End If
                    ' The MSA grade IDs here are plain Long, so they can never be written as NULL.
                    ' A caller with no grade still stores whatever number it passes, such as 0.
                    .Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = lngfldMSAGrillGradeID
                    ' Long and BigInt share the same 64-bit range, so none of these grade IDs can
                    ' overflow on the way to the server. A value of -1 or 0 is stored as that
                    ' number.
                    .Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = lngfldMSACornGradeID
                    ' Nothing in this method checks that a grade ID refers to an existing row.
                    ' Whether an unknown ID is accepted depends on the table's own constraints,
                    ' and a rejection surfaces as the wrapped error.
                    .Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = lngfldMSARoastGradeID
                    .Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = lngfldMSAStirFryGradeID
                    .Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = lngfldMSASlowCookGradeID
                    .Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = lngfldMSAThinSliceGradeID
                    ' Active, enter pieces and use expiry are plain Boolean and are always stored
                    ' as 0 or 1. The nullable flags below, such as tax and weight base, can be
                    ' stored as NULL instead.
                    .Add("@fldProductActive", SqlDbType.Bit).Value = blnfldProductActive
                    ' Like the active flag, enter pieces is a value-type Boolean, so False is
                    ' stored as 0 and never as NULL. The caller has no way to leave this column
                    ' unset.
                    .Add("@fldProductEnterPieces", SqlDbType.Bit).Value = blnfldProductEnterPieces
                    ' The main price is optional. Nothing stores NULL rather than 0, so a missing
                    ' price and a price of zero stay distinct in the table.
                    If decfldProductPrice Is Nothing Then
                        .Add("@fldProductPrice", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' The boxed Decimal is converted to Money by SqlClient. An amount outside
                        ' Money's range, roughly plus or minus 922 trillion, cannot be converted,
                        ' and the call ends in the wrapped error.
                        .Add("@fldProductPrice", SqlDbType.Money).Value = decfldProductPrice
                    End If
                    ' Use expiry is the third plain Boolean: True is sent as 1 and False as 0,
                    ' with no NULL state.
                    .Add("@fldProductUseExpiry", SqlDbType.Bit).Value = blnfldProductUseExpiry
                    ' The tare weight is optional and stored independently of the fixed, minimum
                    ' and maximum weights. No arithmetic links them here, so a tare above the
                    ' fixed weight is stored as passed.
                    If decfldProductTareWeight Is Nothing Then
                        .Add("@fldProductTareWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductTareWeight", SqlDbType.Money).Value = decfldProductTareWeight
                    End If
                    ' Nullable(Of Int32) matches Int exactly, so the type ID goes through with no
                    ' range loss. As with the other IDs, nothing here checks that the number names
                    ' an existing type.
                    If intfldProductTypeID Is Nothing Then
                        .Add("@fldProductTypeID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                    End If
                    ' Tax has three states here: True stores 1, False stores 0 and Nothing stores
                    ' NULL. A NULL tax flag is therefore a separate stored state from False.
                    If blnfldProductTax Is Nothing Then
                        .Add("@fldProductTax", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldProductTax", SqlDbType.Bit).Value = blnfldProductTax
                    End If
                    ' The weight base flag has the same three states as tax, and each branch still
                    ' adds exactly one parameter under the same name.
                    If blnfldProductWeightBase Is Nothing Then
                        .Add("@fldProductWeightBase", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldProductWeightBase", SqlDbType.Bit).Value = blnfldProductWeightBase
                    End If
                    ' The specie code is an optional SmallInt handled like the MSA grade. Nothing
                    ' stores NULL, and any Int16 value fits.
                    If shtfldSpecieCode Is Nothing Then
                        .Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        .Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                    End If
                    ' Optional strings follow the same rule as the optional numbers: Nothing
                    ' writes NULL. An empty string is sent as it is, so a field can end up either
                    ' NULL or empty depending on what the caller passes.
                    If strfldProductPackage Is Nothing Then
                        .Add("@fldProductPackage", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductPackage", SqlDbType.VarChar).Value = strfldProductPackage
                    End If
                    ' This grade is free text sent as VarChar, written from its own argument and
                    ' separate from the numeric MSA grade above. Nothing here keeps the two
                    ' consistent.
                    If strfldProductGrade Is Nothing Then
                        .Add("@fldProductGrade", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductGrade", SqlDbType.VarChar).Value = strfldProductGrade
                    End If
                    ' The accounting code is passed through unchanged. No trimming or case change
                    ' happens, so " A1" and "A1" are stored as different values.
                    If strfldProductAccountingCode Is Nothing Then
                        .Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = strfldProductAccountingCode
                    End If
                    ' The stock levels that follow (minimum level, value, level, pieces, second
                    ' minimum and maximum levels) are each written from their own argument. A
                    ' maximum below its minimum is stored as passed.
                    If decfldProductMinLevel Is Nothing Then
                        .Add("@fldProductMinLevel", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductMinLevel", SqlDbType.Money).Value = decfldProductMinLevel
                    End If
                    ' The product value is stored as given. It is not computed here from the price
                    ' or the level.
                    If decfldProductValue Is Nothing Then
                        .Add("@fldProductValue", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductValue", SqlDbType.Money).Value = decfldProductValue
                    End If
                    ' Like every Money field in this method, the level accepts negative numbers:
                    ' -2.5 is stored as -2.5000. Only Nothing produces NULL.
                    If decfldProductLevel Is Nothing Then
                        .Add("@fldProductLevel", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductLevel", SqlDbType.Money).Value = decfldProductLevel
                    End If
                    ' Pieces is a whole count sent as Int. The argument is Int32, so a fractional
                    ' piece count cannot reach this column.
                    If intfldProductPieces Is Nothing Then
                        .Add("@fldProductPieces", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@fldProductPieces", SqlDbType.Int).Value = intfldProductPieces
                    End If
                    ' The second minimum level is a separate column and is not derived from the
                    ' first minimum. Both must be passed explicitly, and either can be NULL while
                    ' the other holds a number.
                    If decfldProductMinLevel2 Is Nothing Then
                        .Add("@fldProductMinLevel2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductMinLevel2", SqlDbType.Money).Value = decfldProductMinLevel2
                    End If
                    ' The maximum level has no default. Nothing stores NULL, and 0 stores 0.0000.
                    If decfldProductMaxLevel Is Nothing Then
                        .Add("@fldProductMaxLevel", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductMaxLevel", SqlDbType.Money).Value = decfldProductMaxLevel
                    End If
                    ' Level days is stored as text, not as a number. A value such as "7" is kept
                    ' as characters and is not checked for digits.
                    If strfldProductLevelDays Is Nothing Then
                        .Add("@fldProductLevelDays", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductLevelDays", SqlDbType.VarChar).Value = strfldProductLevelDays
                    End If
                    ' The second level days follows the same text rule. An empty string and
                    ' Nothing end up as different stored values: an empty string and NULL.
                    If strfldProductLevelDays2 Is Nothing Then
                        .Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = strfldProductLevelDays2
                    End If
                    ' SqlDbType.DateTime covers a narrower range than .NET Date and keeps time
                    ' only in steps of about 3 ms. Date.MinValue lies outside that range and makes
                    ' the insert fail, so pass Nothing rather than an unset Date when there is no
                    ' last print.
                    If dtfldProductLastPrint Is Nothing Then
                        ' This branch is the only way to store no last-print date. No default date
                        ' is substituted when the argument is Nothing.
                        .Add("@fldProductLastPrint", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        ' The Date is sent with its time of day, rounded to the DateTime step
                        ' described above. No time zone conversion happens, so the stored value
                        ' reflects whatever clock the caller used.
                        .Add("@fldProductLastPrint", SqlDbType.DateTime).Value = dtfldProductLastPrint
                    End If
                    ' Triger is an optional flag with the same three states as the other nullable
                    ' flags: 1, 0 or NULL.
                    If blnfldProductTriger Is Nothing Then
                        .Add("@fldProductTriger", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldProductTriger", SqlDbType.Bit).Value = blnfldProductTriger
                    End If
                    ' The same DateTime range and rounding rule as the last print date applies
                    ' here.
                    If dtfldProductLastWarning Is Nothing Then
                        .Add("@fldProductLastWarning", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        ' The caller's Date is stored as given. This method never substitutes the
                        ' current time for a missing or old warning date.
                        .Add("@fldProductLastWarning", SqlDbType.DateTime).Value = dtfldProductLastWarning
                    End If
                    ' The second maximum level is written from its own argument. It is placed
                    ' after the warning date in both the column list and these Adds, but that
                    ' position has no tie to the first maximum level.
                    If decfldProductMaxLevel2 Is Nothing Then
                        .Add("@fldProductMaxLevel2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductMaxLevel2", SqlDbType.Money).Value = decfldProductMaxLevel2
                    End If
                    ' The level weight is optional Money and independent of the level. A level
                    ' with no level weight, or the reverse, is stored as passed.
                    If decfldProductLevelWeight Is Nothing Then
                        .Add("@fldProductLevelWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductLevelWeight", SqlDbType.Money).Value = decfldProductLevelWeight
                    End If
                    ' The counter flag has three states. Nothing stores NULL, not False.
                    If blnfldProductCounter Is Nothing Then
                        .Add("@fldProductCounter", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldProductCounter", SqlDbType.Bit).Value = blnfldProductCounter
                    End If
                    ' The shelf size and picked count are Int. A negative number is not rejected
                    ' here and is stored as passed.
                    If intfldProductShelfSize Is Nothing Then
                        .Add("@fldProductShelfSize", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@fldProductShelfSize", SqlDbType.Int).Value = intfldProductShelfSize
                    End If
                    ' Picked is the current picked count as the caller supplies it. This method
                    ' only writes it; nothing here increments it.
                    If intfldProductPicked Is Nothing Then
                        .Add("@fldProductPicked", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@fldProductPicked", SqlDbType.Int).Value = intfldProductPicked
                    End If
                    ' The location and category IDs are nullable here, unlike the MSA grade IDs.
                    ' Nothing stores NULL rather than 0.
                    If lngfldProductLocationID Is Nothing Then
                        ' The location ID goes as BigInt, the same 64-bit type as Nullable(Of
                        ' Int64), so any ID the caller holds fits without conversion loss.
                        .Add("@fldProductLocationID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        .Add("@fldProductLocationID", SqlDbType.BigInt).Value = lngfldProductLocationID
                    End If
                    ' The customer code is optional VarChar. An empty string is stored as empty,
                    ' while Nothing stores NULL.
                    If strfldProductCustCode Is Nothing Then
                        .Add("@fldProductCustCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductCustCode", SqlDbType.VarChar).Value = strfldProductCustCode
                    End If
                    ' The non-inventory flag has three states: True, False or NULL.
                    If blnfldProductNonInventory Is Nothing Then
                        .Add("@fldProductNonInventory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldProductNonInventory", SqlDbType.Bit).Value = blnfldProductNonInventory
                    End If
                    ' The packet and packed counts go as Money rather than Int, so fractional
                    ' values such as 2.5 are accepted and kept, up to four decimal places.
                    If decfldProductPackets Is Nothing Then
                        .Add("@fldProductPackets", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductPackets", SqlDbType.Money).Value = decfldProductPackets
                    End If
                    If decfldProductPacked Is Nothing Then
                        .Add("@fldProductPacked", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductPacked", SqlDbType.Money).Value = decfldProductPacked
                    End If
                    ' The packed weight is taken from its own argument. It is not computed from
                    ' the packed count or from any weight above.
                    If decfldProductPackedWeight Is Nothing Then
                        .Add("@fldProductPackedWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductPackedWeight", SqlDbType.Money).Value = decfldProductPackedWeight
                    End If
                    ' Allergens and ingredients are VarChar with no Size, so SqlClient sizes each
                    ' from its string. Long text is sent in full, and the column's own length
                    ' decides whether it fits.
                    If strfldProductNutritionAllergens Is Nothing Then
                        .Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = strfldProductNutritionAllergens
                    End If
                    ' The ingredients follow the allergens rule: Nothing writes NULL and any other
                    ' string is sent unchanged.
                    If strfldProductNutritionIngredients Is Nothing Then
                        .Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = strfldProductNutritionIngredients
                    End If
                    ' The nutrition values from potassium down to serves are all optional Money.
                    ' Each is stored as passed, with no unit conversion and no check against the
                    ' others.
                    If decfldProductNutritionPotassium Is Nothing Then
                        .Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = decfldProductNutritionPotassium
                    End If
                    If decfldProductNutritionSodium Is Nothing Then
                        .Add("@fldProductNutritionSodium", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductNutritionSodium", SqlDbType.Money).Value = decfldProductNutritionSodium
                    End If
                    If decfldProductNutritionSugars Is Nothing Then
                        .Add("@fldProductNutritionSugars", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductNutritionSugars", SqlDbType.Money).Value = decfldProductNutritionSugars
                    End If
                    ' The carbohydrate total comes from its own argument and is not checked
                    ' against sugars, so a total below sugars is stored as passed.
                    If decfldProductNutritionCarbTotal Is Nothing Then
                        .Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = decfldProductNutritionCarbTotal
                    End If
                    If decfldProductNutritionFat Is Nothing Then
                        .Add("@fldProductNutritionFat", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductNutritionFat", SqlDbType.Money).Value = decfldProductNutritionFat
                    End If
                    ' The fat total and fat are separate columns, both written from their own
                    ' arguments. Neither is computed from the other.
                    If decfldProductNutritionFatTotal Is Nothing Then
                        .Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = decfldProductNutritionFatTotal
                    End If
                    If decfldProductNutritionProtein Is Nothing Then
                        .Add("@fldProductNutritionProtein", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductNutritionProtein", SqlDbType.Money).Value = decfldProductNutritionProtein
                    End If
                    ' Energy is not computed from fat, protein or carbohydrate. It is stored as
                    ' passed, including NULL when the others hold values.
                    If decfldProductNutritionEnergy Is Nothing Then
                        .Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = decfldProductNutritionEnergy
                    End If
                    ' Size and serves are Money, so a serving size of 150.5 or 2.5 serves keeps
                    ' its fraction.
                    If decfldProductNutritionSize Is Nothing Then
                        .Add("@fldProductNutritionSize", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductNutritionSize", SqlDbType.Money).Value = decfldProductNutritionSize
                    End If
                    If decfldProductNutritionServes Is Nothing Then
                        .Add("@fldProductNutritionServes", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductNutritionServes", SqlDbType.Money).Value = decfldProductNutritionServes
                    End If
                    ' The category ID follows the location ID rule: BigInt, with Nothing storing
                    ' NULL rather than 0.
                    If lngfldProductCategoryID Is Nothing Then
                        .Add("@fldProductCategoryID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        .Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
                    End If
                    ' The three custom fields and the two custom text fields are plain VarChar
                    ' slots with the Nothing-to-NULL rule. This method gives them no meaning of
                    ' its own.
                    If strfldProductCustom1 Is Nothing Then
                        .Add("@fldProductCustom1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductCustom1", SqlDbType.VarChar).Value = strfldProductCustom1
                    End If
                    If strfldProductCustom2 Is Nothing Then
                        .Add("@fldProductCustom2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductCustom2", SqlDbType.VarChar).Value = strfldProductCustom2
                    End If
                    If strfldProductCustom3 Is Nothing Then
                        .Add("@fldProductCustom3", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductCustom3", SqlDbType.VarChar).Value = strfldProductCustom3
                    End If
                    ' The custom text fields use VarChar like the custom fields, so the same
                    ' code-page limit on characters applies to them.
                    If strfldProductCustomText1 Is Nothing Then
                        .Add("@fldProductCustomText1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductCustomText1", SqlDbType.VarChar).Value = strfldProductCustomText1
                    End If
                    If strfldProductCustomText2 Is Nothing Then
                        .Add("@fldProductCustomText2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductCustomText2", SqlDbType.VarChar).Value = strfldProductCustomText2
                    End If
                    ' The retail-ready package text is optional and independent of the package
                    ' string above.
                    If strfldProductRetailReadyPackage Is Nothing Then
                        .Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = strfldProductRetailReadyPackage
                    End If
                    ' The retail cost and each numbered retail price are optional one by one. A
                    ' caller can set price 1 and leave prices 2 to 10 as NULL.
                    If decfldPriceRetailCost Is Nothing Then
                        .Add("@fldPriceRetailCost", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldPriceRetailCost", SqlDbType.Money).Value = decfldPriceRetailCost
                    End If
                    ' Price 1 is Money, unlike the second product price near the end, which goes
                    ' as Decimal. The two can therefore keep a different number of decimal places.
                    If decfldPriceRetailPrice1 Is Nothing Then
                        .Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = decfldPriceRetailPrice1
                    End If
                    If decfldPriceRetailPrice2 Is Nothing Then
                        .Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = decfldPriceRetailPrice2
                    End If
                    If decfldPriceRetailPrice3 Is Nothing Then
                        .Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = decfldPriceRetailPrice3
                    End If
                    If decfldPriceRetailPrice4 Is Nothing Then
                        .Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = decfldPriceRetailPrice4
                    End If
                    If decfldPriceRetailPrice5 Is Nothing Then
                        .Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = decfldPriceRetailPrice5
                    End If
                    If decfldPriceRetailPrice6 Is Nothing Then
                        .Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = decfldPriceRetailPrice6
                    End If
                    ' The retail-ready description is VarChar like the main description but,
                    ' unlike it, can be Nothing and then stores NULL.
                    If strfldProductRetailReadyDescription Is Nothing Then
                        .Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = strfldProductRetailReadyDescription
                    End If
                    ' The picked target is a whole-number Int, while the picked target weight
                    ' below is Money. The two are written from separate arguments.
                    If intfldProductPickedTarget Is Nothing Then
                        .Add("@fldProductPickedTarget", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@fldProductPickedTarget", SqlDbType.Int).Value = intfldProductPickedTarget
                    End If
                    If decfldProductPickedTargetWeight Is Nothing Then
                        .Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = decfldProductPickedTargetWeight
                    End If
                    ' The retail-ready fixed weight is a separate column from the fixed weight
                    ' above. Setting one does not set the other.
                    If decfldProductRetailReadyFixWeight Is Nothing Then
                        .Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = decfldProductRetailReadyFixWeight
                    End If
                    ' The pieces-dependent flag has three states. Nothing stores NULL, distinct
                    ' from False.
                    If blnfldProductPiecesDependent Is Nothing Then
                        .Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = blnfldProductPiecesDependent
                    End If
                    ' Prices 7 to 10 sit later in the column list than prices 1 to 6 but are
                    ' written the same way: Money, or NULL for Nothing.
                    If decfldPriceRetailPrice7 Is Nothing Then
                        .Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = decfldPriceRetailPrice7
                    End If
                    If decfldPriceRetailPrice8 Is Nothing Then
                        .Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = decfldPriceRetailPrice8
                    End If
                    If decfldPriceRetailPrice9 Is Nothing Then
                        .Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = decfldPriceRetailPrice9
                    End If
                    If decfldPriceRetailPrice10 Is Nothing Then
                        .Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = decfldPriceRetailPrice10
                    End If
                    ' The hide-replenishment flag has three states, like the other nullable flags.
                    If blnfldProductHideReplenishment Is Nothing Then
                        .Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = blnfldProductHideReplenishment
                    End If
                    ' Warning days is a whole-number Int, unlike the text level-days fields.
                    ' Nothing stores NULL, not 0.
                    If intfldProductWarningDays Is Nothing Then
                        .Add("@fldProductWarningDays", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@fldProductWarningDays", SqlDbType.Int).Value = intfldProductWarningDays
                    End If
                    ' These two grade IDs follow the same rule as the other MSA grade IDs: always
                    ' a number, never NULL.
                    .Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = lngfldMSAShabuShabuGradeID
                    ' The Yakiniku grade ID is plain Long, so a caller with no grade still
                    ' supplies a number.
                    .Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = lngfldMSAYakinikuGradeID
                    ' The frozen and export flags each store 1, 0 or NULL from their own
                    ' arguments.
                    If blnfldProductFrozen Is Nothing Then
                        .Add("@fldProductFrozen", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldProductFrozen", SqlDbType.Bit).Value = blnfldProductFrozen
                    End If
                    If blnfldProductExport Is Nothing Then
                        .Add("@fldProductExport", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldProductExport", SqlDbType.Bit).Value = blnfldProductExport
                    End If
                    ' Custom 4 and 5 sit apart from custom 1 to 3 in the column list but follow
                    ' the same VarChar and Nothing-to-NULL rule.
                    If strfldProductCustom4 Is Nothing Then
                        .Add("@fldProductCustom4", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductCustom4", SqlDbType.VarChar).Value = strfldProductCustom4
                    End If
                    If strfldProductCustom5 Is Nothing Then
                        .Add("@fldProductCustom5", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldProductCustom5", SqlDbType.VarChar).Value = strfldProductCustom5
                    End If
                    ' The sync flag is set from the caller like any other nullable flag. This
                    ' method does not force a value for a new row, so Nothing stores NULL.
                    If blnProductIsSynch Is Nothing Then
                        .Add("@ProductIsSynch", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
                    End If
                    If strProductLabel Is Nothing Then
                        ' Only the label is sent as NVarChar, so it keeps Unicode text. The
                        ' VarChar parameters are sent in a single-byte code page, and characters
                        ' outside that code page may not survive.
                        .Add("@ProductLabel", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        ' The label is NVarChar with no Size, so SqlClient sizes it from the
                        ' string. An empty string stores an empty label, not NULL.
                        .Add("@ProductLabel", SqlDbType.NVarChar).Value = strProductLabel
                    End If
                    If decProductPrice2 Is Nothing Then
                        ' Unlike the other prices, this value and the minimum price go as Decimal
                        ' with no precision or scale set. SqlClient takes both from each value,
                        ' and the column's own type decides how the value is stored.
                        .Add("@ProductPrice2", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        ' The second price keeps the scale the Decimal carries. For example,
                        ' 1.23456 is sent with scale 5 rather than limited to four places as the
                        ' Money prices are.
                        .Add("@ProductPrice2", SqlDbType.Decimal).Value = decProductPrice2
                    End If
                    If strProductPosForeColor Is Nothing Then
                        ' Char with no Size takes its length from the string passed. Nothing
                        ' writes NULL, while an empty string writes an empty value.
                        .Add("@ProductPosForeColor", SqlDbType.Char).Value = DBNull.Value
                    Else
                        ' The fore colour text is sent as given, with no format check. The column
                        ' decides whether a string of that length fits.
                        .Add("@ProductPosForeColor", SqlDbType.Char).Value = strProductPosForeColor
                    End If
                    If strProductPosBackColor Is Nothing Then
                        ' The same Char rule as the fore colour applies here.
                        .Add("@ProductPosBackColor", SqlDbType.Char).Value = DBNull.Value
                    Else
                        ' The back colour is written from its own argument. Nothing ties it to the
                        ' fore colour, so one can be NULL while the other is set.
                        .Add("@ProductPosBackColor", SqlDbType.Char).Value = strProductPosBackColor
                    End If
                    ' The sort order is an optional Int. Nothing stores NULL, so a row without a
                    ' sort order stays distinct from one with order 0.
                    If intProductPosSortOrder Is Nothing Then
                        .Add("@ProductPosSortOrder", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@ProductPosSortOrder", SqlDbType.Int).Value = intProductPosSortOrder
                    End If
                    If decProductMinPrice Is Nothing Then
                        ' The same Decimal rule as the second price applies here: no precision or
                        ' scale is set on the parameter.
                        .Add("@ProductMinPrice", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        ' A minimum price of 9.99 goes with scale 2. The column's type then fixes
                        ' the stored scale, and nothing here compares it with the other prices.
                        .Add("@ProductMinPrice", SqlDbType.Decimal).Value = decProductMinPrice
                    End If
                End With
                ' The affected-row count is ignored and no generated key is read back. Callers get
                ' no identifier for the new row from this method.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' The exception is rethrown unchanged so that a thread abort is not turned into an
            ' ApplicationException by the catch below.
            Throw
        Catch exp As Exception
            ' Every other failure is wrapped, including SQL errors such as constraint violations
            ' and timeouts. The table name goes into the message, and the original exception is
            ' kept as InnerException. Nothing here rolls back the transaction; that stays with the
            ' caller.
            Throw New ApplicationException("clsDbProduct.Insert: Error inserting record to table ""Product"": " & exp.Message, exp)
        End Try
    End Sub

#End Region


#End Region

End Class

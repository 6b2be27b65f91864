' Writes an edited product back to the Product table, overwriting every listed column of the row
' or rows whose fldProductCode matches. Update takes one argument per column and binds each to a
' named SQL parameter, turning Nothing into DBNull.Value for the optional ones. It then runs a
' single UPDATE on a connection that is opened and disposed inside the call, so nothing is shared
' between calls. The SQL text, the argument list and the parameter list must be kept in step by
' hand. Failures reach the caller as an ApplicationException that wraps the original, except
' thread aborts, which pass through unchanged.
Partial Friend NotInheritable Class clsDbProduct

    ''' <summary>
    ''' Callers pass every value by position, with the product code first and the rest mostly in the
    ''' column order of the SET clause. Two neighbouring arguments of the same type, such as the
    ''' Long grade IDs or the Nullable(Of Decimal) retail prices, can be swapped without a compile
    ''' error and would silently land in each other's columns. Arguments declared as plain Long or
    ''' Boolean cannot express NULL, so their columns always receive a concrete value. Nullable and
    ''' String arguments can clear a column by passing Nothing.
    ''' </summary>
    Friend Shared Sub Update(ByVal strfldProductCode As String, ByVal lngfldProductEANBarcode As Long, ByVal strfldProductGeneralStatement As String, ByVal strfldProductDescription As String, ByVal decfldProductFixWeight As Nullable(Of Decimal), ByVal decfldProductMinWeight As Nullable(Of Decimal), ByVal decfldProductMaxWeight As Nullable(Of Decimal), ByVal shtfldProductMSAGrade As Nullable(Of Short), ByVal strfldProductHungStyle As String, ByVal lngfldMSAGrillGradeID As Long, ByVal lngfldMSACornGradeID As Long, ByVal lngfldMSARoastGradeID As Long, ByVal lngfldMSAStirFryGradeID As Long, ByVal lngfldMSASlowCookGradeID As Long, ByVal lngfldMSAThinSliceGradeID As Long, ByVal blnfldProductActive As Boolean, ByVal blnfldProductEnterPieces As Boolean, ByVal decfldProductPrice As Nullable(Of Decimal), ByVal blnfldProductUseExpiry As Boolean, ByVal decfldProductTareWeight As Nullable(Of Decimal), ByVal intfldProductTypeID As Nullable(Of Integer), ByVal blnfldProductTax As Nullable(Of Boolean), ByVal blnfldProductWeightBase As Nullable(Of Boolean), ByVal shtfldSpecieCode As Nullable(Of Short), ByVal strfldProductPackage As String, ByVal strfldProductGrade As String, ByVal strfldProductAccountingCode As String, ByVal decfldProductMinLevel As Nullable(Of Decimal), ByVal decfldProductValue As Nullable(Of Decimal), ByVal decfldProductLevel As Nullable(Of Decimal), ByVal intfldProductPieces As Nullable(Of Integer), ByVal decfldProductMinLevel2 As Nullable(Of Decimal), ByVal decfldProductMaxLevel As Nullable(Of Decimal), ByVal strfldProductLevelDays As String, ByVal strfldProductLevelDays2 As String, ByVal dtfldProductLastPrint As Nullable(Of DateTime), ByVal blnfldProductTriger As Nullable(Of Boolean), ByVal dtfldProductLastWarning As Nullable(Of DateTime), ByVal decfldProductMaxLevel2 As Nullable(Of Decimal), ByVal decfldProductLevelWeight As Nullable(Of Decimal), ByVal blnfldProductCounter As Nullable(Of Boolean), ByVal intfldProductShelfSize As Nullable(Of Integer), ByVal intfldProductPicked As Nullable(Of Integer), ByVal lngfldProductLocationID As Nullable(Of Long), ByVal strfldProductCustCode As String, ByVal blnfldProductNonInventory As Nullable(Of Boolean), ByVal decfldProductPackets As Nullable(Of Decimal), ByVal decfldProductPacked As Nullable(Of Decimal), ByVal decfldProductPackedWeight As Nullable(Of Decimal), ByVal strfldProductNutritionAllergens As String, ByVal strfldProductNutritionIngredients As String, ByVal decfldProductNutritionPotassium As Nullable(Of Decimal), ByVal decfldProductNutritionSodium As Nullable(Of Decimal), ByVal decfldProductNutritionSugars As Nullable(Of Decimal), ByVal decfldProductNutritionCarbTotal As Nullable(Of Decimal), ByVal decfldProductNutritionFat As Nullable(Of Decimal), ByVal decfldProductNutritionFatTotal As Nullable(Of Decimal), ByVal decfldProductNutritionProtein As Nullable(Of Decimal), ByVal decfldProductNutritionEnergy As Nullable(Of Decimal), ByVal decfldProductNutritionSize As Nullable(Of Decimal), ByVal decfldProductNutritionServes As Nullable(Of Decimal), ByVal lngfldProductCategoryID As Nullable(Of Long), ByVal strfldProductCustom1 As String, ByVal strfldProductCustom2 As String, ByVal strfldProductCustom3 As String, ByVal strfldProductCustomText1 As String, ByVal strfldProductCustomText2 As String, ByVal strfldProductRetailReadyPackage As String, ByVal decfldPriceRetailCost As Nullable(Of Decimal), ByVal decfldPriceRetailPrice1 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice2 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice3 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice4 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice5 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice6 As Nullable(Of Decimal), ByVal strfldProductRetailReadyDescription As String, ByVal intfldProductPickedTarget As Nullable(Of Integer), ByVal decfldProductPickedTargetWeight As Nullable(Of Decimal), ByVal decfldProductRetailReadyFixWeight As Nullable(Of Decimal), ByVal blnfldProductPiecesDependent As Nullable(Of Boolean), ByVal decfldPriceRetailPrice7 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice8 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice9 As Nullable(Of Decimal), ByVal decfldPriceRetailPrice10 As Nullable(Of Decimal), ByVal blnfldProductHideReplenishment As Nullable(Of Boolean), ByVal intfldProductWarningDays As Nullable(Of Integer), ByVal lngfldMSAShabuShabuGradeID As Long, ByVal lngfldMSAYakinikuGradeID As Long, ByVal blnfldProductFrozen As Nullable(Of Boolean), ByVal blnfldProductExport As Nullable(Of Boolean) _
                          , ByVal strfldProductCustom4 As String, ByVal strfldProductCustom5 As String, ByVal blnProductIsSynch As Nullable(Of Boolean), ByVal strProductLabel As String, ByVal decProductPrice2 As Nullable(Of Decimal), ByVal strProductPosForeColor As String, ByVal strProductPosBackColor As String, ByVal intProductPosSortOrder As Nullable(Of Integer), ByVal decProductMinPrice As Nullable(Of Decimal))

        ' The Try also covers building the SQL and opening the connection, so an unreachable
        ' server or a rejected login surfaces through the same wrapping handler at the end as a
        ' failed UPDATE does.
        Try
            ' Every column except fldProductCode is assigned on each call, so this is a full
            ' overwrite rather than a patch. A caller that only means to change a few fields must
            ' first read the row and pass the other current values back, because passing Nothing
            ' writes NULL. The WHERE clause matches on fldProductCode alone: if no row has that
            ' code, nothing changes and no error is raised; if several rows share it, they all get
            ' the same values. Adding a column needs an entry here, a new argument and exactly one
            ' parameter below.
            Dim strSQL As String = "UPDATE [Product] SET [fldProductEANBarcode] = @fldProductEANBarcode, [fldProductGeneralStatement] = @fldProductGeneralStatement, [fldProductDescription] = @fldProductDescription, [fldProductFixWeight] = @fldProductFixWeight, [fldProductMinWeight] = @fldProductMinWeight, [fldProductMaxWeight] = @fldProductMaxWeight, [fldProductMSAGrade] = @fldProductMSAGrade, [fldProductHungStyle] = @fldProductHungStyle, [fldMSAGrillGradeID] = @fldMSAGrillGradeID, [fldMSACornGradeID] = @fldMSACornGradeID, [fldMSARoastGradeID] = @fldMSARoastGradeID, [fldMSAStirFryGradeID] = @fldMSAStirFryGradeID, [fldMSASlowCookGradeID] = @fldMSASlowCookGradeID, [fldMSAThinSliceGradeID] = @fldMSAThinSliceGradeID, [fldProductActive] = @fldProductActive, " & _
                            "[fldProductEnterPieces] = @fldProductEnterPieces, [fldProductPrice] = @fldProductPrice, [fldProductUseExpiry] = @fldProductUseExpiry, [fldProductTareWeight] = @fldProductTareWeight, [fldProductTypeID] = @fldProductTypeID, [fldProductTax] = @fldProductTax, [fldProductWeightBase] = @fldProductWeightBase, [fldSpecieCode] = @fldSpecieCode, [fldProductPackage] = @fldProductPackage, [fldProductGrade] = @fldProductGrade, [fldProductAccountingCode] = @fldProductAccountingCode, [fldProductMinLevel] = @fldProductMinLevel, [fldProductValue] = @fldProductValue, [fldProductLevel] = @fldProductLevel, [fldProductPieces] = @fldProductPieces, [fldProductMinLevel2] = @fldProductMinLevel2, [fldProductMaxLevel] = @fldProductMaxLevel, [fldProductLevelDays] = @fldProductLevelDays, " & _
                            "[fldProductLevelDays2] = @fldProductLevelDays2, [fldProductLastPrint] = @fldProductLastPrint, [fldProductTriger] = @fldProductTriger, [fldProductLastWarning] = @fldProductLastWarning, [fldProductMaxLevel2] = @fldProductMaxLevel2, [fldProductLevelWeight] = @fldProductLevelWeight, [fldProductCounter] = @fldProductCounter, [fldProductShelfSize] = @fldProductShelfSize, [fldProductPicked] = @fldProductPicked, [fldProductLocationID] = @fldProductLocationID, [fldProductCustCode] = @fldProductCustCode, [fldProductNonInventory] = @fldProductNonInventory, [fldProductPackets] = @fldProductPackets, [fldProductPacked] = @fldProductPacked, [fldProductPackedWeight] = @fldProductPackedWeight, " & _
                            "[fldProductNutritionAllergens] = @fldProductNutritionAllergens, [fldProductNutritionIngredients] = @fldProductNutritionIngredients, [fldProductNutritionPotassium] = @fldProductNutritionPotassium, [fldProductNutritionSodium] = @fldProductNutritionSodium, [fldProductNutritionSugars] = @fldProductNutritionSugars, [fldProductNutritionCarbTotal] = @fldProductNutritionCarbTotal, [fldProductNutritionFat] = @fldProductNutritionFat, [fldProductNutritionFatTotal] = @fldProductNutritionFatTotal, [fldProductNutritionProtein] = @fldProductNutritionProtein, [fldProductNutritionEnergy] = @fldProductNutritionEnergy, [fldProductNutritionSize] = @fldProductNutritionSize, [fldProductNutritionServes] = @fldProductNutritionServes, [fldProductCategoryID] = @fldProductCategoryID, " & _
                            "[fldProductCustom1] = @fldProductCustom1, [fldProductCustom2] = @fldProductCustom2, [fldProductCustom3] = @fldProductCustom3, [fldProductCustomText1] = @fldProductCustomText1, [fldProductCustomText2] = @fldProductCustomText2, [fldProductRetailReadyPackage] = @fldProductRetailReadyPackage, [fldPriceRetailCost] = @fldPriceRetailCost, [fldPriceRetailPrice1] = @fldPriceRetailPrice1, [fldPriceRetailPrice2] = @fldPriceRetailPrice2, [fldPriceRetailPrice3] = @fldPriceRetailPrice3, [fldPriceRetailPrice4] = @fldPriceRetailPrice4, [fldPriceRetailPrice5] = @fldPriceRetailPrice5, [fldPriceRetailPrice6] = @fldPriceRetailPrice6, [fldProductRetailReadyDescription] = @fldProductRetailReadyDescription, [fldProductPickedTarget] = @fldProductPickedTarget, " & _
                            "[fldProductPickedTargetWeight] = @fldProductPickedTargetWeight, [fldProductRetailReadyFixWeight] = @fldProductRetailReadyFixWeight, [fldProductPiecesDependent] = @fldProductPiecesDependent, [fldPriceRetailPrice7] = @fldPriceRetailPrice7, [fldPriceRetailPrice8] = @fldPriceRetailPrice8, [fldPriceRetailPrice9] = @fldPriceRetailPrice9, [fldPriceRetailPrice10] = @fldPriceRetailPrice10, [fldProductHideReplenishment] = @fldProductHideReplenishment, [fldProductWarningDays] = @fldProductWarningDays, [fldMSAShabuShabuGradeID] = @fldMSAShabuShabuGradeID, [fldMSAYakinikuGradeID] = @fldMSAYakinikuGradeID, [fldProductFrozen] = @fldProductFrozen, [fldProductExport] = @fldProductExport, [fldProductCustom4] = @fldProductCustom4, [fldProductCustom5] = @fldProductCustom5, [ProductIsSynch] = @ProductIsSynch, [ProductLabel] = @ProductLabel, [ProductPrice2] = @ProductPrice2, [ProductPosForeColor] = @ProductPosForeColor, [ProductPosBackColor] = @ProductPosBackColor, [ProductPosSortOrder] = @ProductPosSortOrder, [ProductMinPrice] = @ProductMinPrice WHERE [fldProductCode] = @fldProductCode"
            ' The connection string is read from Connection.PcsConnectionString at each call. The
            ' Using block disposes the connection on every exit path, including an exception
            ' thrown while parameters are bound or while the statement runs, so a failed update
            ' does not leave a connection open.
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' ExecuteNonQuery needs an already open connection and does not open one itself,
                ' so this call must stay ahead of it. Opening here, before the parameters are
                ' bound, keeps the connection held while the parameter list is built.
                clsConnection.Open()
                ' The command is bound to this connection and disposed at the end of its own Using
                ' block, which ends before the connection is closed and disposed.
                Using clsCommand As New SqlClient.SqlCommand(strSQL, clsConnection)
                    ' The value is in seconds. If the UPDATE waits longer than 30 seconds, for
                    ' example on a row lock held by another session, SqlClient raises a timeout
                    ' SqlException, which the general handler below wraps like any other failure.
                    clsCommand.CommandTimeout = 30
                    ' SqlClient matches parameters to the SQL by name, not by position, so adding
                    ' @fldProductCode first while it appears last in the WHERE clause is fine.
                    ' Each @name in strSQL must be added exactly once. If a name is missing, SQL
                    ' Server rejects the batch because it expects a parameter that was not
                    ' supplied. If a name is added twice, it is declared twice and the batch also
                    ' fails.
                    clsCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    ' The barcode arrives as a plain Long and goes straight into a BigInt, so the
                    ' column always gets a number: passing 0 stores 0, never NULL.
                    clsCommand.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = lngfldProductEANBarcode
                    ' This argument and the description on the next line, like the product code
                    ' above, are assigned directly instead of going through the
                    ' Nothing-to-DBNull.Value mapping used for the optional strings further down.
                    ' SqlClient treats a parameter whose Value is Nothing as not supplied, so
                    ' callers need to pass a real string here, even an empty one.
                    clsCommand.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = strfldProductGeneralStatement
                    clsCommand.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = strfldProductDescription
                    ' For a Nullable(Of Decimal), Is Nothing is True exactly when HasValue is
                    ' False. In that case DBNull.Value is sent and the column becomes SQL NULL;
                    ' otherwise the boxed Decimal is sent. For example, Nothing writes NULL to
                    ' fldProductFixWeight, while 0D writes 0. Every optional argument below
                    ' repeats this two-branch shape with its own name and SqlDbType, so both
                    ' branches of a pair must keep the same name and type.
                    If decfldProductFixWeight Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' The weight is sent as SqlDbType.Money, which carries four decimal
                        ' places. A value of 12.5 therefore goes to the server as 12.5000, and
                        ' fractions finer than four places cannot be kept.
                        clsCommand.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = decfldProductFixWeight
                    End If
                    ' The minimum and maximum weights are bound independently. This method does
                    ' not compare them, so a caller that needs a minimum below the maximum has to
                    ' check that before calling.
                    If decfldProductMinWeight Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = decfldProductMinWeight
                    End If
                    If decfldProductMaxWeight Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = decfldProductMaxWeight
                    End If
                    ' A Short maps to SmallInt, and both types span the same 16-bit range. Any
                    ' value that fits in the argument therefore binds without overflow.
                    If shtfldProductMSAGrade Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = shtfldProductMSAGrade
                    End If
                    ' For the optional strings only Nothing becomes NULL. An empty string is not
                    ' Nothing in VB, so passing "" stores empty text rather than NULL, and code
                    ' that reads the column back sees the two cases differently.
                    If strfldProductHungStyle Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = strfldProductHungStyle
                    End If
                    ' The six cooking-method grade IDs are plain Longs and are always written as
                    ' BigInt. This method has no way to set them to NULL, so a caller with no
                    ' grade to record still writes some number, such as 0.
                    clsCommand.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = lngfldMSAGrillGradeID
                    clsCommand.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = lngfldMSACornGradeID
                    clsCommand.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = lngfldMSARoastGradeID
                    clsCommand.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = lngfldMSAStirFryGradeID
                    clsCommand.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = lngfldMSASlowCookGradeID
                    clsCommand.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = lngfldMSAThinSliceGradeID
                    ' A Boolean goes to a Bit column: True is sent as 1 and False as 0. Because
                    ' these arguments are not nullable, fldProductActive and fldProductEnterPieces
                    ' are always set to one of those two values.
                    clsCommand.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = blnfldProductActive
                    clsCommand.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = blnfldProductEnterPieces
                    ' The product price uses Money, like the weights. The two later price
                    ' arguments, decProductPrice2 and decProductMinPrice, use SqlDbType.Decimal
                    ' instead, so the price columns are not bound with one uniform type.
                    If decfldProductPrice Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = decfldProductPrice
                    End If
                    ' fldProductUseExpiry is a plain Boolean and is always written as 0 or 1. The
                    ' tax and weight-base flags below are nullable and can also be cleared to
                    ' NULL.
                    clsCommand.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = blnfldProductUseExpiry
                    If decfldProductTareWeight Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = decfldProductTareWeight
                    End If
                    ' A Nullable(Of Integer) maps to Int. Nothing clears the type ID, while an
                    ' actual 0 is stored as 0, so readers can tell an unset type from type 0.
                    If intfldProductTypeID Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                    End If
                    ' Nullable Boolean flags are three-state: Nothing stores NULL, True stores 1
                    ' and False stores 0. This holds for every Nullable(Of Boolean) argument in
                    ' this method.
                    If blnfldProductTax Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = blnfldProductTax
                    End If
                    If blnfldProductWeightBase Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = blnfldProductWeightBase
                    End If
                    ' The species code follows the same SmallInt mapping as the MSA grade above,
                    ' and Nothing clears it.
                    If shtfldSpecieCode Is Nothing Then
                        clsCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                    End If
                    If strfldProductPackage Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = strfldProductPackage
                    End If
                    If strfldProductGrade Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = strfldProductGrade
                    End If
                    If strfldProductAccountingCode Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = strfldProductAccountingCode
                    End If
                    ' The stock-level figures (min, level, max and their second set) use Money,
                    ' four decimal places, and are each bound on their own. No relation between a
                    ' minimum and a maximum is enforced here.
                    If decfldProductMinLevel Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = decfldProductMinLevel
                    End If
                    If decfldProductValue Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = decfldProductValue
                    End If
                    If decfldProductLevel Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = decfldProductLevel
                    End If
                    If intfldProductPieces Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = intfldProductPieces
                    End If
                    If decfldProductMinLevel2 Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = decfldProductMinLevel2
                    End If
                    If decfldProductMaxLevel Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = decfldProductMaxLevel
                    End If
                    ' The level-days values are stored as whatever text the caller passes. Nothing
                    ' here parses or checks the content, so any format rules live wherever the
                    ' text is produced or read.
                    If strfldProductLevelDays Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = strfldProductLevelDays
                    End If
                    If strfldProductLevelDays2 Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = strfldProductLevelDays2
                    End If
                    ' SqlDbType.DateTime has a narrower range and a coarser precision than .NET
                    ' DateTime. A value such as DateTime.MinValue cannot be sent and makes the
                    ' statement fail. Sub-millisecond parts are rounded to the type's steps of
                    ' about 3 ms, so a time read back may not compare equal to the one passed in.
                    If dtfldProductLastPrint Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = dtfldProductLastPrint
                    End If
                    If blnfldProductTriger Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = blnfldProductTriger
                    End If
                    ' The last-warning time follows the same DateTime rules as the last-print
                    ' time, and Nothing clears it to NULL.
                    If dtfldProductLastWarning Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = dtfldProductLastWarning
                    End If
                    If decfldProductMaxLevel2 Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = decfldProductMaxLevel2
                    End If
                    If decfldProductLevelWeight Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = decfldProductLevelWeight
                    End If
                    If blnfldProductCounter Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = blnfldProductCounter
                    End If
                    If intfldProductShelfSize Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = intfldProductShelfSize
                    End If
                    If intfldProductPicked Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = intfldProductPicked
                    End If
                    ' The location ID is an optional Long bound as BigInt. Unlike the grade IDs,
                    ' it can be cleared by passing Nothing.
                    If lngfldProductLocationID Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = lngfldProductLocationID
                    End If
                    If strfldProductCustCode Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = strfldProductCustCode
                    End If
                    If blnfldProductNonInventory Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = blnfldProductNonInventory
                    End If
                    If decfldProductPackets Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = decfldProductPackets
                    End If
                    If decfldProductPacked Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = decfldProductPacked
                    End If
                    If decfldProductPackedWeight Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = decfldProductPackedWeight
                    End If
                    ' The allergen and ingredient texts are sent as VarChar, a non-Unicode type.
                    ' Characters that the column's code page cannot hold may not survive the round
                    ' trip. ProductLabel, further down, is the one text bound as NVarChar.
                    If strfldProductNutritionAllergens Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = strfldProductNutritionAllergens
                    End If
                    If strfldProductNutritionIngredients Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = strfldProductNutritionIngredients
                    End If
                    ' Each nutrition figure is bound as Money, so it is held to four decimal
                    ' places like the weights and prices. Nothing leaves the figure NULL rather
                    ' than 0, which keeps an unknown value apart from a measured zero.
                    If decfldProductNutritionPotassium Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = decfldProductNutritionPotassium
                    End If
                    If decfldProductNutritionSodium Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = decfldProductNutritionSodium
                    End If
                    If decfldProductNutritionSugars Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = decfldProductNutritionSugars
                    End If
                    If decfldProductNutritionCarbTotal Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = decfldProductNutritionCarbTotal
                    End If
                    If decfldProductNutritionFat Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = decfldProductNutritionFat
                    End If
                    If decfldProductNutritionFatTotal Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = decfldProductNutritionFatTotal
                    End If
                    If decfldProductNutritionProtein Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = decfldProductNutritionProtein
                    End If
                    If decfldProductNutritionEnergy Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = decfldProductNutritionEnergy
                    End If
                    If decfldProductNutritionSize Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = decfldProductNutritionSize
                    End If
                    If decfldProductNutritionServes Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = decfldProductNutritionServes
                    End If
                    ' The category ID is an optional Long bound as BigInt, and Nothing clears the
                    ' link.
                    If lngfldProductCategoryID Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
                    End If
                    ' The free-form custom fields are stored as given. Custom4 and Custom5 come
                    ' from the second line of the signature and are bound further down, after the
                    ' export flag.
                    If strfldProductCustom1 Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = strfldProductCustom1
                    End If
                    If strfldProductCustom2 Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = strfldProductCustom2
                    End If
                    If strfldProductCustom3 Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = strfldProductCustom3
                    End If
                    If strfldProductCustomText1 Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = strfldProductCustomText1
                    End If
                    If strfldProductCustomText2 Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = strfldProductCustomText2
                    End If
                    If strfldProductRetailReadyPackage Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = strfldProductRetailReadyPackage
                    End If
                    ' The retail cost and prices 1 to 6 are bound as Money. Prices 7 to 10 come
                    ' later in the argument list, after the pieces-dependent flag, so callers must
                    ' place them at those later positions.
                    If decfldPriceRetailCost Is Nothing Then
                        clsCommand.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = decfldPriceRetailCost
                    End If
                    If decfldPriceRetailPrice1 Is Nothing Then
                        clsCommand.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = decfldPriceRetailPrice1
                    End If
                    If decfldPriceRetailPrice2 Is Nothing Then
                        clsCommand.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = decfldPriceRetailPrice2
                    End If
                    If decfldPriceRetailPrice3 Is Nothing Then
                        clsCommand.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = decfldPriceRetailPrice3
                    End If
                    If decfldPriceRetailPrice4 Is Nothing Then
                        clsCommand.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = decfldPriceRetailPrice4
                    End If
                    If decfldPriceRetailPrice5 Is Nothing Then
                        clsCommand.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = decfldPriceRetailPrice5
                    End If
                    If decfldPriceRetailPrice6 Is Nothing Then
                        clsCommand.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = decfldPriceRetailPrice6
                    End If
                    If strfldProductRetailReadyDescription Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = strfldProductRetailReadyDescription
                    End If
                    ' The picked target is an Int count, and the target weight on the next branch
                    ' is bound as Money.
                    If intfldProductPickedTarget Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = intfldProductPickedTarget
                    End If
                    If decfldProductPickedTargetWeight Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = decfldProductPickedTargetWeight
                    End If
                    If decfldProductRetailReadyFixWeight Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = decfldProductRetailReadyFixWeight
                    End If
                    If blnfldProductPiecesDependent Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = blnfldProductPiecesDependent
                    End If
                    ' Prices 7 to 10 are bound by name, so it does not matter that they are added
                    ' here rather than next to prices 1 to 6. Only their SET entries and parameter
                    ' names have to match.
                    If decfldPriceRetailPrice7 Is Nothing Then
                        clsCommand.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = decfldPriceRetailPrice7
                    End If
                    If decfldPriceRetailPrice8 Is Nothing Then
                        clsCommand.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = decfldPriceRetailPrice8
                    End If
                    If decfldPriceRetailPrice9 Is Nothing Then
                        clsCommand.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = decfldPriceRetailPrice9
                    End If
                    If decfldPriceRetailPrice10 Is Nothing Then
                        clsCommand.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = decfldPriceRetailPrice10
                    End If
                    ' The hide-replenishment flag and the warning-days count follow the usual
                    ' nullable rules: Nothing gives NULL, True or False give 1 or 0, and an
                    ' integer is stored as is.
                    If blnfldProductHideReplenishment Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = blnfldProductHideReplenishment
                    End If
                    If intfldProductWarningDays Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = intfldProductWarningDays
                    End If
                    ' These two grade IDs, like the six earlier ones, are plain Longs and are
                    ' always written, with no NULL option.
                    clsCommand.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = lngfldMSAShabuShabuGradeID
                    clsCommand.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = lngfldMSAYakinikuGradeID
                    If blnfldProductFrozen Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = blnfldProductFrozen
                    End If
                    If blnfldProductExport Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = blnfldProductExport
                    End If

                    ' Custom4 and Custom5 use VarChar with the same Nothing-to-NULL rule as
                    ' Custom1 to Custom3.
                    If strfldProductCustom4 Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = strfldProductCustom4
                    End If
                    If strfldProductCustom5 Is Nothing Then
                        clsCommand.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = strfldProductCustom5
                    End If


                    ' These columns and parameters have no fld prefix, and the parameter names
                    ' must match the SET clause exactly, for example @ProductIsSynch. Any
                    ' difference makes SQL Server report an unsupplied parameter.
                    If blnProductIsSynch Is Nothing Then
                        clsCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
                    End If
                    ' ProductLabel is bound as NVarChar, so it travels as Unicode text, unlike the
                    ' VarChar strings elsewhere in this method.
                    If strProductLabel Is Nothing Then
                        clsCommand.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = strProductLabel
                    End If
                    ' ProductPrice2 is bound as SqlDbType.Decimal rather than the Money type used
                    ' for fldProductPrice and the retail prices, and Nothing still maps to NULL.
                    If decProductPrice2 Is Nothing Then
                        clsCommand.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = decProductPrice2
                    End If
                    ' The POS colours are bound as Char, a fixed-length non-Unicode type. No
                    ' parameter Size is set, so the length comes from the string passed.
                    If strProductPosForeColor Is Nothing Then
                        clsCommand.Parameters.Add("@ProductPosForeColor", SqlDbType.[Char]).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@ProductPosForeColor", SqlDbType.[Char]).Value = strProductPosForeColor
                    End If
                    If strProductPosBackColor Is Nothing Then
                        clsCommand.Parameters.Add("@ProductPosBackColor", SqlDbType.[Char]).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@ProductPosBackColor", SqlDbType.[Char]).Value = strProductPosBackColor
                    End If
                    ' The POS sort order is an optional Int, and Nothing clears it rather than
                    ' storing 0.
                    If intProductPosSortOrder Is Nothing Then
                        clsCommand.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = intProductPosSortOrder
                    End If

                    ' The minimum price is bound as Decimal, like ProductPrice2. It is the last
                    ' parameter, matching the last SET entry before the WHERE clause.
                    If decProductMinPrice Is Nothing Then
                        clsCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = decProductMinPrice
                    End If
                    ' The count of affected rows that ExecuteNonQuery returns is discarded. The
                    ' caller cannot tell whether zero, one or several rows matched the product
                    ' code; only an exception signals failure.
                    clsCommand.ExecuteNonQuery()
                End Using
                ' This Close runs only when the update succeeds. On any exception the enclosing
                ' Using still disposes the connection, which closes it.
                clsConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' This clause comes before the general one so that a thread abort passes through with
            ' its own type instead of being wrapped. A bare Throw keeps the original stack trace.
            Throw
        Catch ex As Exception
            ' Every other failure, whether from SqlClient, a timeout or opening the connection,
            ' becomes an ApplicationException that keeps the original as InnerException. The
            ' doubled quotes give the message text clsDbProduct.Update: Error updating record in
            ' table "Product": followed by the original message, so a timeout reads as that prefix
            ' plus SqlClient's timeout text.
            Throw New ApplicationException("clsDbProduct.Update: Error updating record in table ""Product"": " & ex.Message, ex)
        End Try
    End Sub
End Class

' Adds one row to the Product table over a SQL Server connection that the caller supplies. The
' shared Insert method takes each column value as its own argument and builds a fixed,
' parameterized INSERT. The column list and the VALUES list are in the same order, and each
' argument is bound to the parameter named after it before the statement runs once. A Nullable
' argument with no value, or a checked string argument that is Nothing, is sent as DBNull and
' becomes SQL NULL. The caller owns the connection; the command is created and disposed inside the
' call, and failures come back as an ApplicationException that wraps the original error.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Imports PlantControlSystemManager.clsGeneral

Partial Friend NotInheritable Class clsDbProduct

#Region "Insert function"

    ''' <summary>
    ''' Precondition: scConnection must already be open, because ExecuteNonQuery throws on a closed
    ''' SqlConnection, and this method neither opens nor closes it. Several inserts can therefore
    ''' share one open connection. The command's Transaction property is never set, so if the caller
    ''' has begun a SqlTransaction on this connection, SqlClient refuses to run the command and the
    ''' refusal arrives wrapped. Callers pass arguments by position, so adding an argument in the
    ''' middle of this list shifts every later value; a later value whose type still fits would then
    ''' silently land in the wrong column.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal strfldProductCode As String, _
                             ByVal lngfldProductEANBarcode As Long, _
                             ByVal strfldProductGeneralStatement As String, _
                             ByVal strfldProductDescription As String, _
                             ByVal decfldProductFixWeight As System.Nullable(Of Decimal), _
                             ByVal decfldProductMinWeight As System.Nullable(Of Decimal), _
                             ByVal decfldProductMaxWeight As System.Nullable(Of Decimal), _
                             ByVal shtfldProductMSAGrade As System.Nullable(Of Short), _
                             ByVal strfldProductHungStyle As String, _
                             ByVal lngfldMSAGrillGradeID As Long, _
                             ByVal lngfldMSACornGradeID As Long, _
                             ByVal lngfldMSARoastGradeID As Long, _
                             ByVal lngfldMSAStirFryGradeID As Long, _
                             ByVal lngfldMSASlowCookGradeID As Long, _
                             ByVal lngfldMSAThinSliceGradeID As Long, _
                             ByVal blnfldProductActive As Boolean, _
                             ByVal blnfldProductEnterPieces As Boolean, _
                             ByVal decfldProductPrice As System.Nullable(Of Decimal), _
                             ByVal blnfldProductUseExpiry As Boolean, _
                             ByVal decfldProductTareWeight As System.Nullable(Of Decimal), _
                             ByVal intfldProductTypeID As System.Nullable(Of Integer), _
                             ByVal blnfldProductTax As System.Nullable(Of Boolean), _
                             ByVal blnfldProductWeightBase As System.Nullable(Of Boolean), _
                             ByVal shtfldSpecieCode As System.Nullable(Of Short), _
                             ByVal strfldProductPackage As String, _
                             ByVal strfldProductGrade As String, _
                             ByVal strfldProductAccountingCode As String, _
                             ByVal decfldProductMinLevel As System.Nullable(Of Decimal), _
                             ByVal decfldProductValue As System.Nullable(Of Decimal), _
                             ByVal decfldProductLevel As System.Nullable(Of Decimal), _
                             ByVal intfldProductPieces As System.Nullable(Of Integer), _
                             ByVal decfldProductMinLevel2 As System.Nullable(Of Decimal), _
                             ByVal decfldProductMaxLevel As System.Nullable(Of Decimal), _
                             ByVal strfldProductLevelDays As String, _
                             ByVal strfldProductLevelDays2 As String, _
                             ByVal dtfldProductLastPrint As System.Nullable(Of Date), _
                             ByVal blnfldProductTriger As System.Nullable(Of Boolean), _
                             ByVal dtfldProductLastWarning As System.Nullable(Of Date), _
                             ByVal decfldProductMaxLevel2 As System.Nullable(Of Decimal), _
                             ByVal decfldProductLevelWeight As System.Nullable(Of Decimal), _
                             ByVal blnfldProductCounter As System.Nullable(Of Boolean), _
                             ByVal intfldProductShelfSize As System.Nullable(Of Integer), _
                             ByVal intfldProductPicked As System.Nullable(Of Integer), _
                             ByVal lngfldProductLocationID As System.Nullable(Of Long), _
                             ByVal strfldProductCustCode As String, _
                             ByVal blnfldProductNonInventory As System.Nullable(Of Boolean), _
                             ByVal decfldProductPackets As System.Nullable(Of Decimal), _
                             ByVal decfldProductPacked As System.Nullable(Of Decimal), _
                             ByVal decfldProductPackedWeight As System.Nullable(Of Decimal), _
                             ByVal strfldProductNutritionAllergens As String, _
                             ByVal strfldProductNutritionIngredients As String, _
                             ByVal decfldProductNutritionPotassium As System.Nullable(Of Decimal), _
                             ByVal decfldProductNutritionSodium As System.Nullable(Of Decimal), _
                             ByVal decfldProductNutritionSugars As System.Nullable(Of Decimal), _
                             ByVal decfldProductNutritionCarbTotal As System.Nullable(Of Decimal), _
                             ByVal decfldProductNutritionFat As System.Nullable(Of Decimal), _
                             ByVal decfldProductNutritionFatTotal As System.Nullable(Of Decimal), _
                             ByVal decfldProductNutritionProtein As System.Nullable(Of Decimal), _
                             ByVal decfldProductNutritionEnergy As System.Nullable(Of Decimal), _
                             ByVal decfldProductNutritionSize As System.Nullable(Of Decimal), _
                             ByVal decfldProductNutritionServes As System.Nullable(Of Decimal), _
                             ByVal lngfldProductCategoryID As System.Nullable(Of Long), _
                             ByVal strfldProductCustom1 As String, _
                             ByVal strfldProductCustom2 As String, _
                             ByVal strfldProductCustom3 As String, _
                             ByVal strfldProductCustomText1 As String, _
                             ByVal strfldProductCustomText2 As String, _
                             ByVal strfldProductRetailReadyPackage As String, _
                             ByVal decfldPriceRetailCost As System.Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice1 As System.Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice2 As System.Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice3 As System.Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice4 As System.Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice5 As System.Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice6 As System.Nullable(Of Decimal), _
                             ByVal strfldProductRetailReadyDescription As String, _
                             ByVal intfldProductPickedTarget As System.Nullable(Of Integer), _
                             ByVal decfldProductPickedTargetWeight As System.Nullable(Of Decimal), _
                             ByVal decfldProductRetailReadyFixWeight As System.Nullable(Of Decimal), _
                             ByVal blnfldProductPiecesDependent As System.Nullable(Of Boolean), _
                             ByVal decfldPriceRetailPrice7 As System.Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice8 As System.Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice9 As System.Nullable(Of Decimal), _
                             ByVal decfldPriceRetailPrice10 As System.Nullable(Of Decimal), _
                             ByVal blnfldProductHideReplenishment As System.Nullable(Of Boolean), _
                             ByVal intfldProductWarningDays As System.Nullable(Of Integer), _
                             ByVal lngfldMSAShabuShabuGradeID As Long, _
                             ByVal lngfldMSAYakinikuGradeID As Long, _
                             ByVal blnfldProductFrozen As System.Nullable(Of Boolean), _
                             ByVal blnfldProductExport As System.Nullable(Of Boolean), _
                             ByVal strfldProductCustom4 As String, _
                             ByVal strfldProductCustom5 As String, _
                             ByVal blnProductIsSynch As System.Nullable(Of Boolean), _
                             ByVal strProductLabel As String, _
                             ByVal decProductPrice2 As System.Nullable(Of Decimal), _
                             ByVal strProductPosForeColor As String, _
                             ByVal strProductPosBackColor As String, _
                             ByVal intProductPosSortOrder As System.Nullable(Of Integer), _
                             ByVal decProductMinPrice As System.Nullable(Of Decimal))

        ' Everything from building the SQL text to executing it sits inside this Try, so any
        ' failure reaches the handlers at the end of the method. Because the Using block lies
        ' inside the Try, the command has already been disposed by the time a Catch clause runs. A
        ' handler therefore cannot inspect or retry the command; it only sees the exception.
        Try

            ' The SQL text is fixed: no argument is concatenated into it and every value travels
            ' as a parameter. Quotes or other SQL characters in a description, custom text or
            ' ingredient list are therefore stored literally. To add a column, add its name to the
            ' column list, add its placeholder at the same position in VALUES, and add a matching
            ' Parameters.Add below. A placeholder with no bound parameter makes SQL Server reject
            ' the whole statement because the variable is not declared. The last seven columns
            ' drop the fld prefix, and their placeholders copy those names exactly.
            Dim strSQL As String = "INSERT INTO [Product] " & _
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
                                                 "VALUES (@fldProductCode, " & _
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

            ' The command is bound to the caller's connection and disposed at End Using, whether
            ' ExecuteNonQuery succeeds or throws. Disposing a SqlCommand does not close its
            ' connection, so scConnection stays open and usable by the caller after both success
            ' and failure. Parameter names are matched by name, not by the order in which they are
            ' added, so the order of the Add calls below does not have to follow the column list.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' CommandTimeout is in seconds, and 30 is also the SqlCommand default. If the
                ' server takes longer, for example while another session holds a lock on Product,
                ' the call is cancelled with a SqlException. That exception then reaches the
                ' caller as the ApplicationException built at the end of this method.
                cmdToExecute.CommandTimeout = 30

                ' The code and the next three values are bound without any null check. SqlClient
                ' treats a parameter whose Value is Nothing as not supplied, so Nothing for
                ' strfldProductCode, strfldProductGeneralStatement or strfldProductDescription
                ' makes the insert fail instead of storing NULL. An empty string, by contrast, is
                ' sent as an empty value. VarChar is given no size, so SqlClient takes each
                ' parameter's length from the actual string.
                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' lngfldProductEANBarcode is a plain Long, so this method cannot store NULL in the
                ' barcode column. A caller with no barcode still sends some Long, for example 0,
                ' and that number is stored as is. BigInt covers the full Long range, so no value
                ' the caller can pass overflows this parameter.
                cmdToExecute.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = lngfldProductEANBarcode
                cmdToExecute.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = strfldProductGeneralStatement
                cmdToExecute.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = strfldProductDescription

                ' Most optional values follow this pattern. When HasValue is False, DBNull.Value
                ' is sent and the column gets SQL NULL; otherwise the underlying Decimal is sent.
                ' For example, decfldProductFixWeight = Nothing stores NULL, while 1.25D stores
                ' 1.25. Money holds four decimal places and a range of roughly plus or minus 922
                ' trillion. A value outside that range fails the insert and surfaces through the
                ' wrapped exception below.
                If decfldProductFixWeight.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' The Nullable can be assigned directly to Value because boxing a Nullable
                    ' that has a value yields the plain Decimal. SqlClient therefore sees an
                    ' ordinary Decimal, never a Nullable wrapper. The same holds in each Else
                    ' branch below for Short, Integer, Long, Boolean and Date.
                    cmdToExecute.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = decfldProductFixWeight
                End If

                ' The minimum and maximum weights are bound independently of each other and of the
                ' fixed weight. Nothing here checks their order, so a call with MinWeight 5 and
                ' MaxWeight 2 is passed to the database exactly as given.
                If decfldProductMinWeight.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = decfldProductMinWeight
                End If

                ' A missing maximum weight is stored as NULL, not as 0 or as a large sentinel. A
                ' reader of the row can tell "no maximum" apart from a maximum of zero.
                If decfldProductMaxWeight.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = decfldProductMaxWeight
                End If

                ' shtfldProductMSAGrade is a Short bound as SmallInt, and the two types have the
                ' same range of -32768 to 32767. Any value the caller can pass therefore fits the
                ' parameter type; Nothing stores NULL.
                If shtfldProductMSAGrade.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = shtfldProductMSAGrade
                End If

                ' Optional strings are tested with Is Nothing, not String.IsNullOrEmpty, so only
                ' Nothing becomes NULL. An empty string is stored as empty text. A reader of this
                ' column, and of each other text column checked the same way, can meet both NULL
                ' and empty text as distinct stored states.
                If strfldProductHungStyle Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = strfldProductHungStyle
                End If

                ' The six MSA grade ID arguments in this group are plain Long values with no null
                ' branch, so each of these columns always receives a number. A caller that has no
                ' grade for one of them still has to pass some value, such as 0, and it is stored
                ' literally rather than as NULL.
                cmdToExecute.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = lngfldMSAGrillGradeID
                cmdToExecute.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = lngfldMSACornGradeID
                cmdToExecute.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = lngfldMSARoastGradeID
                cmdToExecute.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = lngfldMSAStirFryGradeID
                cmdToExecute.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = lngfldMSASlowCookGradeID
                cmdToExecute.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = lngfldMSAThinSliceGradeID
                ' Boolean arguments map to Bit, with True stored as 1 and False as 0.
                ' blnfldProductActive and blnfldProductEnterPieces are not Nullable, so this
                ' method never stores NULL in these two columns; False is the only "off" state
                ' they can carry.
                cmdToExecute.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = blnfldProductActive
                cmdToExecute.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = blnfldProductEnterPieces

                ' A missing price is stored as NULL, which differs from 0D, which stores a price
                ' of zero. A reader that sums or compares prices sees these as two different
                ' cases.
                If decfldProductPrice.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = decfldProductPrice
                End If

                ' blnfldProductUseExpiry is a plain Boolean like Active, so this column is always
                ' 0 or 1 after an insert through this method.
                cmdToExecute.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = blnfldProductUseExpiry

                ' The tare weight is stored as supplied. No arithmetic here ties it to the fixed,
                ' minimum or maximum weight, so, for example, a tare of 0.35 with a fixed weight
                ' of 1.00 is stored as those two separate numbers, not as a net 0.65.
                If decfldProductTareWeight.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = decfldProductTareWeight
                End If

                ' SqlDbType.Int matches the range of a VB Integer. The type ID is inserted without
                ' any lookup, so whether the number refers to an existing type is left to the
                ' database; this method checks nothing.
                If intfldProductTypeID.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                End If

                ' Unlike blnfldProductActive, the tax flag is a Nullable(Of Boolean), which gives
                ' three stored states. HasValue False stores NULL, False stores 0, and True stores
                ' 1.
                If blnfldProductTax.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = blnfldProductTax
                End If
                ' The same three-state Bit rule applies to WeightBase and to every later
                ' Nullable(Of Boolean) argument: Triger, Counter, NonInventory, PiecesDependent,
                ' HideReplenishment, Frozen, Export and ProductIsSynch. Each of them can be left
                ' NULL by passing Nothing.
                If blnfldProductWeightBase.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = blnfldProductWeightBase
                End If
                ' The specie code is a Short sent as SmallInt, with the same full-range fit as the
                ' MSA grade above. Nothing stores NULL.
                If shtfldSpecieCode.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                End If
                ' Writing "Is Nothing = True" compares the Boolean result of Is Nothing with True,
                ' and behaves exactly like a plain Is Nothing. The package, grade and accounting
                ' code therefore follow the same string rule: Nothing stores NULL, and any other
                ' string, including an empty one, is stored as given.
                If strfldProductPackage Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = strfldProductPackage
                End If
                If strfldProductGrade Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = strfldProductGrade
                End If
                If strfldProductAccountingCode Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = strfldProductAccountingCode
                End If

                ' MinLevel, Level, MinLevel2, MaxLevel, MaxLevel2 and LevelWeight are all sent as
                ' Money, so each carries at most four decimal places. For example, 2.123456 has
                ' more precision than the type keeps. No level is computed from another here.
                If decfldProductMinLevel.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = decfldProductMinLevel
                End If

                ' fldProductValue is another independent Money field. It is not derived from the
                ' price, the level or any weight in this method, so it holds only what the caller
                ' passes.
                If decfldProductValue.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = decfldProductValue
                End If

                If decfldProductLevel.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = decfldProductLevel
                End If

                ' intfldProductPieces is a whole-number count sent as Int, so a fractional piece
                ' count cannot be expressed through this argument. Packets and Packed further down
                ' are sent as Money and can carry fractions.
                If intfldProductPieces.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = intfldProductPieces
                End If

                ' MinLevel2 and MaxLevel2 are separate columns from MinLevel and MaxLevel. Each
                ' pair is copied as given, with no check that a minimum is below its maximum or
                ' that the second pair relates to the first.
                If decfldProductMinLevel2.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = decfldProductMinLevel2
                End If

                If decfldProductMaxLevel.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = decfldProductMaxLevel
                End If

                ' LevelDays and LevelDays2 are taken as text, not numbers, so their content is
                ' whatever string the caller builds. No parsing, trimming or validation happens
                ' here, and Nothing stores NULL.
                If strfldProductLevelDays Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = strfldProductLevelDays
                End If

                If strfldProductLevelDays2 Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = strfldProductLevelDays2
                End If

                ' Dates are sent as SqlDbType.DateTime. That SQL type cannot hold dates as early
                ' as Date.MinValue, the default of an uninitialised Date. A Nullable that holds
                ' that default, instead of Nothing, therefore fails the insert with an overflow
                ' that arrives wrapped. The type also keeps time only to about a three-hundredth
                ' of a second, so milliseconds may shift slightly.
                If dtfldProductLastPrint.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = dtfldProductLastPrint
                End If

                ' fldProductTriger is spelled this way in both the column and the parameter name.
                ' A new column or parameter name must use the same spelling, or the placeholder
                ' and the parameter will not match.
                If blnfldProductTriger.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = blnfldProductTriger
                End If

                ' The last-warning time follows the same DateTime rules as the last-print time.
                ' Passing Nothing stores NULL, and the method never fills in the current time
                ' itself.
                If dtfldProductLastWarning.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = dtfldProductLastWarning
                End If

                If decfldProductMaxLevel2.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = decfldProductMaxLevel2
                End If

                If decfldProductLevelWeight.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = decfldProductLevelWeight
                End If

                ' The counter flag is a three-state Bit like the tax flag. Nothing stores NULL
                ' rather than False.
                If blnfldProductCounter.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = blnfldProductCounter
                End If

                ' The shelf size is an optional Int. It is inserted as given, with no link to the
                ' level or pieces values above.
                If intfldProductShelfSize.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = intfldProductShelfSize
                End If

                ' fldProductPicked and the picked target further down are set only from the
                ' arguments at insert time. Nothing in this method increments or derives them, so
                ' a new row starts with whatever count the caller passes, or NULL.
                If intfldProductPicked.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = intfldProductPicked
                End If

                ' Unlike the non-nullable grade IDs, the location ID is a Nullable(Of Long). A
                ' product can therefore be inserted with NULL here when HasValue is False, and a
                ' caller does not need a 0 placeholder.
                If lngfldProductLocationID.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = lngfldProductLocationID
                End If

                ' The customer code is optional text under the Is Nothing rule. Nothing stores
                ' NULL, and an empty string is stored as empty.
                If strfldProductCustCode Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = strfldProductCustCode
                End If

                ' The non-inventory flag is another three-state Bit. Leaving it as Nothing stores
                ' NULL, which is distinct from an explicit False.
                If blnfldProductNonInventory.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = blnfldProductNonInventory
                End If

                ' Packets, Packed and PackedWeight are all sent as Money. Fractional values such
                ' as 2.5 packets are accepted and kept to four decimal places.
                If decfldProductPackets.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = decfldProductPackets
                End If

                If decfldProductPacked.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = decfldProductPacked
                End If

                If decfldProductPackedWeight.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = decfldProductPackedWeight
                End If

                ' Allergen and ingredient text can be long. With no size declared, SqlClient sizes
                ' the parameter from the actual string. Text longer than the column can hold may
                ' make SQL Server reject the insert, and that rejection reaches the caller
                ' wrapped.
                If strfldProductNutritionAllergens Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = strfldProductNutritionAllergens
                End If

                ' Ingredients follow the same rule as allergens: Nothing stores NULL, and any
                ' other string is sent whole, with no trimming or splitting.
                If strfldProductNutritionIngredients Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = strfldProductNutritionIngredients
                End If

                ' Each nutrition figure, from potassium through serves, is sent as Money, so a
                ' figure like 0.12345 has more decimals than the type keeps. Every figure is bound
                ' independently; none is derived from another, so, for instance, FatTotal is not
                ' computed from Fat here.
                If decfldProductNutritionPotassium.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = decfldProductNutritionPotassium
                End If

                If decfldProductNutritionSodium.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = decfldProductNutritionSodium
                End If

                If decfldProductNutritionSugars.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = decfldProductNutritionSugars
                End If

                If decfldProductNutritionCarbTotal.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = decfldProductNutritionCarbTotal
                End If

                If decfldProductNutritionFat.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = decfldProductNutritionFat
                End If

                If decfldProductNutritionFatTotal.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = decfldProductNutritionFatTotal
                End If

                If decfldProductNutritionProtein.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = decfldProductNutritionProtein
                End If

                If decfldProductNutritionEnergy.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = decfldProductNutritionEnergy
                End If

                If decfldProductNutritionSize.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = decfldProductNutritionSize
                End If

                ' Size and serves are plain Money values like the other nutrition figures. No
                ' per-serve value is calculated from them in this method.
                If decfldProductNutritionServes.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = decfldProductNutritionServes
                End If

                ' The category ID is an optional BigInt. Nothing stores NULL, and any Long is
                ' passed on without a lookup.
                If lngfldProductCategoryID.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
                End If

                ' Custom1 to Custom3 follow the optional-text rule. Custom4 and Custom5 come much
                ' later in the argument list, after Export, so a positional caller must follow the
                ' signature order, not the numbering.
                If strfldProductCustom1 Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = strfldProductCustom1
                End If

                If strfldProductCustom2 Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = strfldProductCustom2
                End If

                If strfldProductCustom3 Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = strfldProductCustom3
                End If

                ' The two custom text fields are VarChar like the other custom fields. Unicode
                ' characters outside the column's code page may not come through unchanged.
                If strfldProductCustomText1 Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = strfldProductCustomText1
                End If

                If strfldProductCustomText2 Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = strfldProductCustomText2
                End If

                ' The retail-ready package, its description and its fixed weight are separate from
                ' fldProductPackage, fldProductDescription and fldProductFixWeight. None of the
                ' three is copied from its counterpart here.
                If strfldProductRetailReadyPackage Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = strfldProductRetailReadyPackage
                End If

                ' The retail cost and the numbered retail prices are independent Money values. No
                ' price is derived from the cost or from another price level, so each of prices 1
                ' to 10 is either supplied by the caller or left as Nothing to store NULL.
                If decfldPriceRetailCost.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = decfldPriceRetailCost
                End If

                If decfldPriceRetailPrice1.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = decfldPriceRetailPrice1
                End If

                If decfldPriceRetailPrice2.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = decfldPriceRetailPrice2
                End If

                If decfldPriceRetailPrice3.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = decfldPriceRetailPrice3
                End If

                If decfldPriceRetailPrice4.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = decfldPriceRetailPrice4
                End If

                If decfldPriceRetailPrice5.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = decfldPriceRetailPrice5
                End If

                If decfldPriceRetailPrice6.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = decfldPriceRetailPrice6
                End If

                ' Nothing stores NULL here, even when fldProductDescription above holds text. This
                ' method never falls back from the retail-ready description to the general one.
                If strfldProductRetailReadyDescription Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = strfldProductRetailReadyDescription
                End If

                ' The picked target is a whole-number Int, while the picked target weight below is
                ' Money with four decimals. The two are bound separately and not checked against
                ' each other.
                If intfldProductPickedTarget.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = intfldProductPickedTarget
                End If

                If decfldProductPickedTargetWeight.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = decfldProductPickedTargetWeight
                End If

                ' The retail-ready fixed weight is a Money value in its own column. It can differ
                ' from fldProductFixWeight, or be NULL while that one holds a value.
                If decfldProductRetailReadyFixWeight.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = decfldProductRetailReadyFixWeight
                End If

                ' The pieces-dependent flag is a three-state Bit. Nothing stores NULL.
                If blnfldProductPiecesDependent.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = blnfldProductPiecesDependent
                End If

                ' Retail prices 7 to 10 come after PiecesDependent in the argument list, not
                ' straight after price 6. Their columns and VALUES placeholders are placed at the
                ' same point, so the insert lines up. A positional caller must still follow the
                ' signature order.
                If decfldPriceRetailPrice7.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = decfldPriceRetailPrice7
                End If

                If decfldPriceRetailPrice8.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = decfldPriceRetailPrice8
                End If

                If decfldPriceRetailPrice9.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = decfldPriceRetailPrice9
                End If

                If decfldPriceRetailPrice10.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = decfldPriceRetailPrice10
                End If

                ' The hide-replenishment flag is a three-state Bit. NULL and False are different
                ' stored states.
                If blnfldProductHideReplenishment.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = blnfldProductHideReplenishment
                End If

                ' The warning days value is a whole-number Int, so a value such as 3 is stored
                ' exactly. Nothing stores NULL rather than 0.
                If intfldProductWarningDays.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = intfldProductWarningDays
                End If

                ' These two grade IDs are plain Long values like the other MSA grade IDs above, so
                ' the columns always get a number. A caller with no grade passes a value such as
                ' 0, which is stored literally.
                cmdToExecute.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = lngfldMSAShabuShabuGradeID
                cmdToExecute.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = lngfldMSAYakinikuGradeID

                ' The frozen and export flags are three-state Bits. Each can be stored as NULL, 0
                ' or 1.
                If blnfldProductFrozen.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = blnfldProductFrozen
                End If

                If blnfldProductExport.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = blnfldProductExport
                End If

                If strfldProductCustom4 Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = strfldProductCustom4
                End If

                If strfldProductCustom5 Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = strfldProductCustom5
                End If

                ' From here on, the column and parameter names have no fld prefix, and the
                ' argument names use bln, str, dec or int directly before the column name. A new
                ' parameter must copy the exact column name used in the INSERT text above.
                If blnProductIsSynch.HasValue = False Then
                    cmdToExecute.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
                End If

                ' Only the label is sent as NVarChar, which carries Unicode text unchanged. The
                ' other text parameters use VarChar, where characters outside the column's code
                ' page may not survive the conversion.
                If strProductLabel Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = strProductLabel
                End If

                ' SqlDbType.Decimal with no Precision or Scale set lets SqlClient take them from
                ' each value. 12.5D goes as scale 1, and 12.500D goes as scale 3. Unlike
                ' fldProductPrice, which uses Money, this parameter is not limited to four
                ' decimals on the way out; the column's own definition decides what is stored.
                If decProductPrice2.HasValue = False Then
                    cmdToExecute.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = decProductPrice2
                End If

                ' The colors are sent as fixed-length Char with no size set, so SqlClient uses the
                ' value's own length. If the column is wider, SQL Server pads the stored value
                ' with spaces, and a reader may see trailing blanks. Nothing stores NULL.
                If strProductPosForeColor Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = strProductPosForeColor
                End If

                If strProductPosBackColor Is Nothing = True Then
                    cmdToExecute.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = strProductPosBackColor
                End If


                ' The POS sort order is an optional Int. Duplicates are not checked here, so two
                ' products can be inserted with the same sort order.
                If intProductPosSortOrder.HasValue = False Then
                    cmdToExecute.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = intProductPosSortOrder
                End If

                ' The minimum price uses the same inferred Decimal precision and scale as
                ' ProductPrice2. Nothing here compares it with ProductPrice2 or fldProductPrice,
                ' so a minimum above the price is inserted as given.
                If decProductMinPrice.HasValue = False Then
                    cmdToExecute.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = decProductMinPrice
                End If

                ' ExecuteNonQuery returns the number of affected rows, and that number is
                ' discarded. The method returns nothing, so a caller knows the row was inserted
                ' only because no exception came back. Each call inserts one row; calling twice
                ' with the same code asks for two rows, and any rejection of the duplicate by the
                ' table arrives as the wrapped exception.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged with Throw, which keeps its original stack
            ' trace. This Catch must stay above the general System.Exception clause. Visual Basic
            ' checks Catch clauses in order, so the general clause would otherwise wrap the abort
            ' in an ApplicationException.
            Throw

        Catch ex As System.Exception

            ' Every other error, such as a closed connection, a timeout, a constraint violation or
            ' an out-of-range value, is replaced by an ApplicationException. Its message is the
            ' method and table name followed by the original message; for example, a SqlException
            ' with message M becomes clsDbProduct.Insert: Error inserting record to table
            ' "Product": M. The original exception is kept as InnerException, so a caller needing
            ' a SqlException's Number must look there.
            Throw New System.ApplicationException("clsDbProduct.Insert: Error inserting record to table ""Product"": " & _
                                                   ex.Message, ex)

        End Try

    End Sub

#End Region

End Class

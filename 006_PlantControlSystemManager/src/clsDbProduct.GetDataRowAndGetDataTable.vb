' Reads rows of the Product table from the database named by Connection.PcsConnectionString into
' the typed clsDtProduct table and its clsDrProduct rows. Every method opens its own connection
' and runs one SELECT over the same fixed column list with a 30-second timeout. It fills a fresh
' clsDtProduct through a SqlDataAdapter and lets the Using blocks release the connection, so no
' state carries from one call to the next and the methods can be called in any order. The
' GetDataRow overloads and GetDataRowLike return only the first row, or Nothing when no row comes
' back, while GetDataTable and GetDataTableSort return the whole filled table. Any failure other
' than ThreadAbortException reaches the caller as an ApplicationException with the original
' exception as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Imports DatabaseUpgrade.clsModUpgrade

Partial Friend NotInheritable Class clsDbProduct
    #Region "Table select methods"

    ''' <summary>
    ''' Reads the whole Product table with no WHERE clause and keeps only its first row. The
    ''' statement has no ORDER BY, so SQL Server does not define which product comes first, and
    ''' repeated calls are not guaranteed to return the same product.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrProduct
        Dim drRecord As clsDrProduct = Nothing

        Try
            ' Fill maps these result columns to the columns of clsDtProduct by name. The same list
            ' is repeated in all six statements of this file, so a column added to or dropped from
            ' Product must be changed in every one of them.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"
            Using cnDB As New SqlConnection(Connection.PcsConnectionString)
                cnDB.Open()
                Using cmDB As New SqlCommand(strSQL, cnDB)
                    ' The timeout is in seconds. A query that runs longer raises a SqlException,
                    ' and the general Catch below wraps it like any other error.
                    cmDB.CommandTimeout = 30
                    Using daDB As New SqlDataAdapter(cmDB)
                        Using dtRecords As New clsDtProduct
                            ' The connection is already open, so Fill uses it as it is and leaves
                            ' it open, and the Using block closes it afterwards.
                            daDB.Fill(dtRecords)
                            If dtRecords.Rows.Count > 0 Then
                                ' The cast works only because the rows that clsDtProduct holds are
                                ' clsDrProduct objects; if they were plain DataRow objects, it
                                ' would throw InvalidCastException, and the Catch would wrap that
                                ' too.
                                drRecord = CType(dtRecords.Rows(0), clsDrProduct)
                            End If
                        End Using
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch exThreads As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message begins with the method label and adds the inner message. The original
            ' exception, whether SqlException, InvalidCastException or another, stays reachable
            ' through InnerException for callers that need the details.
            Throw New System.ApplicationException("clsDbProduct.GetDataRow: " & _
                "Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        ' Nothing here means the query ran and returned no rows. Errors never reach this line
        ' because they are thrown above.
        Return drRecord
    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrProduct
        Dim drRecord As clsDrProduct = Nothing

        Try
            ' Holds one condition per parameter, in the order the caller passed them. They are
            ' joined with AND once the loop has finished.
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"
            For Each spParam As SqlParameter In aspParams
                ' Any name without a leading '@' makes the method throw before any connection is
                ' opened. The ApplicationException thrown here is also wrapped by the general
                ' Catch, so the caller sees it as the InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' characters from both ends of the name, so "@fldProductCode"
                ' becomes [fldProductCode]. The name inside the brackets must be a real Product
                ' column, or SQL Server rejects the statement when it runs.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the list stays empty and no WHERE is added, so the call behaves
            ' exactly like the parameterless GetDataRow and returns an arbitrary first row. Under
            ' the default ANSI_NULLS setting, a parameter whose value is DBNull matches no rows,
            ' because "= NULL" is never true.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using cnDB As New SqlConnection(Connection.PcsConnectionString)
                cnDB.Open()
                Using cmDB As New SqlCommand(strSQL, cnDB)
                    cmDB.CommandTimeout = 30
                    ' The same SqlParameter objects the caller passed are attached to this
                    ' command. A SqlParameter that already belongs to another command's collection
                    ' makes AddRange throw, and that error reaches the caller wrapped.
                    cmDB.Parameters.AddRange(aspParams)
                    Using daDB As New SqlDataAdapter(cmDB)
                        Using dtRecords As New clsDtProduct
                            daDB.Fill(dtRecords)
                            If dtRecords.Rows.Count > 0 Then
                                ' When several products match, only the first is returned, and
                                ' without ORDER BY the server decides which one that is.
                                drRecord = CType(dtRecords.Rows(0), clsDrProduct)
                            End If
                        End Using
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch exThreads As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProduct.GetDataRow: " & _
                "Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        Return drRecord
    End Function

    ''' <summary>
    ''' Works like the parameter overload of GetDataRow, but string values are compared with LIKE,
    ''' so the caller writes the wildcards into the value itself. Values of any other type,
    ''' including DBNull, still use "=". The result is again the first matching row or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrProduct
        Dim drRecord As clsDrProduct = Nothing

        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the value's runtime type, not on the parameter's
                ' SqlDbType. For example, "@fldProductDescription" = "BEEF%" becomes
                ' [fldProductDescription] LIKE @fldProductDescription and matches descriptions
                ' that start with BEEF. A string with no % or _ matches like equality, apart from
                ' LIKE's own handling of trailing spaces.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' An empty parameter list gives no WHERE clause, just as in GetDataRow.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using cnDB As New SqlConnection(Connection.PcsConnectionString)
                cnDB.Open()
                Using cmDB As New SqlCommand(strSQL, cnDB)
                    cmDB.CommandTimeout = 30
                    cmDB.Parameters.AddRange(aspParams)
                    Using daDB As New SqlDataAdapter(cmDB)
                        Using dtRecords As New clsDtProduct
                            daDB.Fill(dtRecords)
                            If dtRecords.Rows.Count > 0 Then
                                drRecord = CType(dtRecords.Rows(0), clsDrProduct)
                            End If
                        End Using
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch exThreads As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The label in this message comes from the string literal, not from the name of the
            ' method that threw.
            Throw New System.ApplicationException("clsDbProduct.GetDataRow: " & _
                "Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        Return drRecord
    End Function

    ''' <summary>
    ''' Looks up one product by its code through a single fixed parameter, so the statement text
    ''' never changes. It returns Nothing when no product has that code.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal strfldProductCode As String) As clsDrProduct
        Dim drRecord As clsDrProduct = Nothing

        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product] WHERE [fldProductCode] = @fldProductCode"
            Using cnDB As New SqlConnection(Connection.PcsConnectionString)
                cnDB.Open()
                Using cmDB As New SqlCommand(strSQL, cnDB)
                    cmDB.CommandTimeout = 30
                    ' AddWithValue infers NVarChar from the String argument. If strfldProductCode
                    ' is Nothing, the parameter has no value, SqlClient reports that the parameter
                    ' was not supplied, and the caller gets that error wrapped instead of Nothing.
                    cmDB.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using daDB As New SqlDataAdapter(cmDB)
                        Using dtRecords As New clsDtProduct
                            daDB.Fill(dtRecords)
                            If dtRecords.Rows.Count > 0 Then
                                ' When several rows share the code, only the first is kept. The
                                ' code itself does not check whether the code is unique.
                                drRecord = CType(dtRecords.Rows(0), clsDrProduct)
                            End If
                        End Using
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch exThreads As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProduct.GetDataRow: " & _
                "Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        Return drRecord
    End Function

    ''' <summary>
    ''' Returns every Product row in whatever order the server produces. The table is created here
    ''' and handed to the caller, who owns it from then on.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtProduct
        Dim dtRecords As clsDtProduct

        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"
            Using cnDB As New SqlConnection(Connection.PcsConnectionString)
                cnDB.Open()
                Using cmDB As New SqlCommand(strSQL, cnDB)
                    cmDB.CommandTimeout = 30
                    Using daDB As New SqlDataAdapter(cmDB)
                        ' The table is created inside the adapter's Using block but is not placed
                        ' in a Using of its own, so it outlives the adapter and can be returned.
                        dtRecords = New clsDtProduct
                        daDB.Fill(dtRecords)
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch exThreads As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProduct.GetDataTable: " & _
                "Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        ' On success this is always a table, and when Product has no rows it is empty rather than
        ' Nothing.
        Return dtRecords
    End Function

    ''' <summary>
    ''' Returns every Product row sorted by a caller-supplied ORDER BY list. The list cannot be
    ''' passed as a SQL parameter, so it is checked against SortListPattern and then placed into the
    ''' statement text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtProduct
        Dim dtRecords As clsDtProduct

        Try
            ' A Nothing, empty or rejected expression throws inside the Try, so the caller gets it
            ' wrapped in an ApplicationException with the ArgumentException as InnerException. The
            ' pattern admits only column names, each with an optional ASC or DESC. For example,
            ' "[fldProductDescription] DESC, fldProductCode" passes, while anything with quotes,
            ' parentheses, semicolons or hyphens is rejected.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then _
                Throw New System.ArgumentException("Invalid sort expression: " & strOrderBy)
            ' The checked expression is appended exactly as given. A column name that passes the
            ' pattern but does not exist in Product fails only when the query runs, and that error
            ' surfaces wrapped.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product] ORDER BY " & strOrderBy
            Using cnDB As New SqlConnection(Connection.PcsConnectionString)
                cnDB.Open()
                Using cmDB As New SqlCommand(strSQL, cnDB)
                    cmDB.CommandTimeout = 30
                    Using daDB As New SqlDataAdapter(cmDB)
                        ' As in GetDataTable, the table is created without a Using block of its
                        ' own so that it can be returned after the adapter is disposed.
                        dtRecords = New clsDtProduct
                        daDB.Fill(dtRecords)
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch exThreads As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The ArgumentException from the sort check and any SQL error both arrive here, so the
            ' caller has to look at InnerException to tell a rejected sort expression from a
            ' database failure.
            Throw New System.ApplicationException("clsDbProduct.GetDataTable: " & _
                "Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        ' A valid sort expression on an empty table yields an empty table, never Nothing.
        Return dtRecords
    End Function

    #End Region

End Class

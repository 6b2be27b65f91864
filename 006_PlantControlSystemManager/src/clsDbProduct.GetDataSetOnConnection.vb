' Builds SELECT queries against the Product table, runs them and returns the rows in a new
' clsDsProduct typed dataset, filled into its "Product" table. The ParamArray variants turn each
' SqlParameter name, with its '@' removed, into a column filter, and join the filters with AND.
' The string-key variants filter on fldProductCode alone. The Like variants compare string values
' with LIKE instead of =, and the Sort variants add an ORDER BY whose text must first pass
' CheckProductOrderBy before OrderByTerm supplies it. Each variant uses a 30-second command
' timeout, rethrows ThreadAbortException unchanged, and wraps any other failure in an
' ApplicationException that keeps the original as its inner exception.
Partial Friend NotInheritable Class clsDbProduct


#Region "Public Sub GetDataSet()"

    ''' <summary>
    ''' Retrieve the data for the selected item from the appropriate table into a strongly typed 
    '''	dataset
    ''' </summary>
    ''' <param name="scConnection">Connection to be used to retrieve the data</param>
    Friend Shared Overloads Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDsProduct

        ' The parameter-name checks run inside this Try as well. An ApplicationException they
        ' throw is therefore caught by the general Catch below and reaches the caller wrapped
        ' inside a second ApplicationException.
        Try

            Dim strSQL As String

            ' Holds one "[column] = @name" condition per parameter. When no parameters are passed
            ' it stays empty, the query gets no WHERE clause, and every Product row is returned.
            Dim aWheres As New List(Of String)

            ' The same column list is repeated in all six queries of this file. A column change
            ' has to be made in every one of them, or the variants stop returning the same shape
            ' of data.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

            ' Every parameter is validated and turned into a condition before the command is
            ' built, so a bad name stops the call before any database work happens.
            For Each oParam As SqlClient.SqlParameter In aspParams

                ' The '@' is required because one name serves two roles: it is the SQL
                ' placeholder, and with the '@' removed it is the column name.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' Trim removes '@' from both ends, so "@fldProductActive" yields
                ' "[fldProductActive] = @fldProductActive". The column comes straight from the
                ' parameter name, so a name that is not a Product column makes the query fail when
                ' it runs, and that error arrives wrapped by the general Catch.
                aWheres.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)

            Next
            ' WHERE is added only when there is at least one condition. For example,
            ' @fldProductActive and @fldProductCategoryID give " WHERE [fldProductActive] =
            ' @fldProductActive AND [fldProductCategoryID] = @fldProductCategoryID".
            If aWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(aWheres.ToArray, " AND ")
            End If

            ' The Using blocks dispose the command and the adapter on every path, including when
            ' Fill throws. The connection belongs to the caller and is not disposed here.
            Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

                ' Each query is allowed 30 seconds. A slower query raises a timeout SqlException,
                ' which the general Catch wraps like any other failure.
                scCommand.CommandTimeout = 30
                ' The same parameter objects that produced the WHERE text are attached to the
                ' command, so each placeholder in the text gets the value of the parameter with
                ' the same name.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A new dataset is created on each call, so rows from earlier calls never mix
                    ' with these.
                    GetDataSet = New clsDsProduct
                    ' Fill opens the connection if it is closed and closes it again afterwards; a
                    ' connection that is already open is left open. Callers may therefore pass the
                    ' connection in either state. The rows go into the dataset table named
                    ' "Product".
                    sdaAdapter.Fill(GetDataSet, "Product")

                End Using
            End Using

        Catch err As Threading.ThreadAbortException

            ' The thread abort is rethrown as is, so the wrapping below cannot disguise it as a
            ' data-access error.
            Throw

        Catch err As Exception

            ' The message names the table and includes the inner message. The original exception
            ' is kept as InnerException, so the SQL error or timeout is still visible to callers.
            Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & err.Message, err)

        End Try

    End Function

    ''' <summary>
    ''' Filters exactly like the ParamArray GetDataSet and then sorts. strOrderBy comes first
    ''' because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDsProduct

        Try

            Dim strSQL As String

            Dim aWheres As New List(Of String)

            ' This is the same column list as the other queries; keep them in step.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

            For Each oParam As SqlClient.SqlParameter In aspParams

                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' The condition is built from the name alone, as in GetDataSet: "@fldProductCode"
                ' becomes "[fldProductCode] = @fldProductCode".
                aWheres.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)

            Next
            ' With no parameters, the text goes straight from FROM [Product] to ORDER BY, so the
            ' whole table is returned in the requested order.
            If aWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(aWheres.ToArray, " AND ")
            End If
            ' ORDER BY has to follow WHERE in SQL, which is why it is appended last.
            ' CheckProductOrderBy throws on an invalid sort expression before the command is
            ' created, so no query runs in that case.
            strSQL &= " ORDER BY " & CheckProductOrderBy(strOrderBy)

            Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' Only the filter values travel as parameters. The sort text is inserted into the
                ' SQL itself, which is why it goes through CheckProductOrderBy.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsProduct
                    ' Fills the "Product" table of a fresh dataset, opening and closing the
                    ' connection only if it arrived closed.
                    sdaAdapter.Fill(GetDataSetSort, "Product")

                End Using
            End Using

        Catch err As Threading.ThreadAbortException

            Throw

        Catch err As Exception

            Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & err.Message, err)

        End Try

    End Function


    ''' <summary>
    ''' Works like the ParamArray GetDataSet, except that string values are matched with LIKE.
    ''' Callers put wildcards in the value itself.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDsProduct

        Try

            Dim strSQL As String

            Dim aWheres As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

            ' Every parameter must still carry a leading '@'. The LIKE choice below depends only
            ' on the type of the value.
            For Each oParam As SqlClient.SqlParameter In aspParams

                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' Only a String value gets LIKE. For example, @fldProductDescription with the
                ' value "BEEF%" gives "[fldProductDescription] LIKE @fldProductDescription" and
                ' matches descriptions starting with BEEF, while a value with no % or _ acts as an
                ' exact match.
                If TypeOf oParam.Value Is String Then
                    aWheres.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    ' Integer, Boolean, Decimal, DBNull and Nothing values are not String, so they
                    ' fall through to an equality test.
                    aWheres.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If

            Next
            ' Conditions of both kinds are joined with AND, so every filter must hold for a row to
            ' be returned.
            If aWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(aWheres.ToArray, " AND ")
            End If

            Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsDsProduct
                    sdaAdapter.Fill(GetDataSetLike, "Product")

                End Using
            End Using

        Catch err As Threading.ThreadAbortException

            Throw

        Catch err As Exception

            Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & err.Message, err)

        End Try

    End Function
    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the validated ORDER BY of GetDataSetSort.
    ''' As before, strOrderBy comes before the ParamArray.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDsProduct

        Try

            Dim strSQL As String

            Dim aWheres As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

            For Each oParam As SqlClient.SqlParameter In aspParams

                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If

                ' Same rule as in GetDataSetLike: String values use LIKE, and all other value
                ' types use =.
                If TypeOf oParam.Value Is String Then
                    aWheres.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    aWheres.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If

            Next
            If aWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(aWheres.ToArray, " AND ")
            End If
            ' Appended after the WHERE text. An invalid sort expression throws here, before any
            ' command is created.
            strSQL &= " ORDER BY " & CheckProductOrderBy(strOrderBy)

            Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsProduct
                    ' Fills a fresh dataset's "Product" table with the filtered, sorted rows.
                    sdaAdapter.Fill(GetDataSetLikeSort, "Product")

                End Using
            End Using

        Catch err As Threading.ThreadAbortException

            Throw

        Catch err As Exception

            Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & err.Message, err)

        End Try

    End Function


    ''' <summary>
    ''' Retrieve the data for the selected item from the appropriate table into a strongly typed 
    '''	dataset
    ''' </summary>
    ''' <param name="scConnection">Connection to be used to retrieve the data</param>
    Friend Shared Overloads Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal strfldProductCode As String _
            ) As clsDsProduct

        Try

            Dim strSQL As String

            ' The filter and its placeholder are fixed in the SQL text, so this variant needs no
            ' name check and no WHERE assembly. It returns the rows whose fldProductCode equals
            ' the given string.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product] WHERE [fldProductCode] = @fldProductCode"

            Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' AddWithValue takes the parameter type from the String argument. The name matches
                ' the @fldProductCode placeholder in the SQL text above.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsProduct
                    ' If no product has that code, the "Product" table of the returned dataset
                    ' simply has no rows; no exception is raised.
                    sdaAdapter.Fill(GetDataSet, "Product")

                End Using
            End Using

        Catch err As Threading.ThreadAbortException

            Throw

        Catch err As Exception

            Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & err.Message, err)

        End Try

    End Function

    ''' <summary>
    ''' The single-code lookup with a validated ORDER BY. Only strOrderBy enters the SQL text, and
    ''' it goes through CheckProductOrderBy.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal strfldProductCode As String _
            ) As clsDsProduct

        Try

            Dim strSQL As String

            ' The fixed WHERE and the checked ORDER BY are joined in one expression.
            ' CheckProductOrderBy runs while the string is built, so a bad sort expression throws
            ' before the command exists.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product] WHERE [fldProductCode] = @fldProductCode ORDER BY " & CheckProductOrderBy(strOrderBy)

            Using scCommand As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' This parameter supplies the value for the fixed @fldProductCode placeholder; the
                ' sort text is never passed as a parameter.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsProduct
                    sdaAdapter.Fill(GetDataSetSort, "Product")

                End Using
            End Using

        Catch err As Threading.ThreadAbortException

            Throw

        Catch err As Exception

            Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & err.Message, err)

        End Try

    End Function

    ''' <summary>
    ''' Accepts only sort expressions made of column names, each optionally followed by ASC or DESC
    ''' </summary>
    Private Shared Function CheckProductOrderBy(ByVal strOrderBy As String) As String

        ' When the value is Nothing, validation is skipped and Nothing is passed straight to
        ' OrderByTerm.
        If strOrderBy IsNot Nothing Then
            ' The text is split on commas, so "fldProductCode DESC, fldProductDescription" is
            ' checked as two separate items, and each item must pass on its own.
            For Each strItem As String In strOrderBy.Split(","c)
                ' Each item must be a single identifier, bare or in brackets, optionally with one
                ' dotted second part, then optionally ASC or DESC, with whitespace allowed around
                ' it. With IgnoreCase, "[Product].[fldProductCode] desc" passes, while
                ' "fldProductCode; DROP", an empty string, a bracketed name containing a space, or
                ' the empty item left by "a,,b" or a trailing comma fails.
                If Not System.Text.RegularExpressions.Regex.IsMatch(strItem, "^\s*(\[\w+\]|\w+)(\.(\[\w+\]|\w+))?(\s+(ASC|DESC))?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    ' The message quotes the whole expression, not just the failing item. The
                    ' exception is raised inside the caller's Try, so it arrives wrapped in that
                    ' method's ApplicationException.
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
            Next
        End If

        ' Only text that has passed the checks, or Nothing, reaches OrderByTerm. Its result is the
        ' exact text the callers place after " ORDER BY ".
        Return OrderByTerm(strOrderBy)

    End Function

#End Region 'Public Sub GetDataSet()


End Class

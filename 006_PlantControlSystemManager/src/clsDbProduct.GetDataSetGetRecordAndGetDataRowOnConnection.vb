' Reads rows of the Product table from SQL Server and returns them as a clsDsProduct dataset, or
' as a single clsDrProduct row. Every method runs a SELECT with the same fixed column list, binds
' its filter values as SqlParameters, and fills a table named "Product" through a SqlDataAdapter.
' The dataset methods each open and dispose their own connection built from
' modGlobals.Connection.PcsConnectionString, while GetDataRow runs on a connection the caller
' supplies. Filters come from a single product code, or from caller-built parameters whose names
' become column names, and GetDataSetSort adds an ORDER BY clause once its sort text passes a
' pattern check. Apart from thread aborts, failures reach the caller as an ApplicationException
' that wraps the original exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProduct

#Region "Methods - Public - New"

    ''' <summary>
    ''' Get Records in Table into DataSet. Returns a DataSet object containing the row.
    ''' </summary>
    ''' <param name="strfldProductCode">Value for SQL Parameter @fldProductCode of type NVarChar.</param>
    ''' <returns>Type-strongly typed ProductDataSet.</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Overloads Function GetDataSet(ByVal strfldProductCode As String) As clsDsProduct
        ' The row is found by exact equality on the product code. When nothing matches, the caller
        ' gets a dataset whose "Product" table has zero rows, not Nothing.
        Try
            ' This column list is repeated in the other queries in this file. A schema change must
            ' be made in every copy, or the results will differ between methods.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product] WHERE [fldProductCode] = @fldProductCode"

            ' Each call opens a new connection, and the Using block disposes it on both the normal
            ' path and the error path, so no connection outlives the call.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The timeout is in seconds. A query that runs longer raises a SqlException,
                    ' which the generic Catch below wraps.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the String value. The match is
                    ' by equality, so a code of "ABC" does not return "ABC1".
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' The result variable is set before Fill runs. If Fill throws, the
                        ' exception leaves the function, and this partly built object never
                        ' reaches the caller.
                        GetDataSet = New clsDsProduct
                        ' Rows are loaded into the dataset table named "Product", so callers must
                        ' read that table to see the data.
                        sdaAdapter.Fill(GetDataSet, "Product")
                    End Using
                End Using

                ' The Using block also disposes the connection, so this explicit Close only
                ' matters on the success path.
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so the generic Catch below does not turn it
            ' into an ApplicationException.
            Throw
        Catch Ex As Exception
            ' The original exception becomes InnerException, and its message is added to the text,
            ' so callers can see the database error without unwrapping.
            Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Get Records in Table into DataSet, sorted by given Sort field. Returns a DataSet object containing the row.
    ''' </summary>
    ''' <param name="strfldProductCode">Value for SQL Parameter @fldProductCode of type NVarChar.</param>
    ''' <param name="strOrderBy">The field in Table used to sort the Select statement.</param>
    ''' <returns>Type-strongly typed ProductDataSet.</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldProductCode As String) As clsDsProduct
        ' The sort check sits inside the Try, so a rejected sort expression also passes through
        ' the Catch blocks below.
        Try
            ' Only column names, each with an optional ASC or DESC, pass.
            ' "[fldProductDescription] DESC, fldProductCode" is accepted, while a quote,
            ' semicolon, parenthesis or dash is rejected before any SQL is built. Nothing skips
            ' this check.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Because this Throw is inside the Try, the generic Catch wraps it again. A
                ' rejected value "x;y" reaches the caller as "clsDbProduct.GetDataSet: Error
                ' retrieving data from table "Product": Invalid sort expression: x;y".
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' The ORDER BY text comes from OrderByTerm(strOrderBy) and is joined into the SQL as
            ' text, not as a parameter. When strOrderBy is Nothing, the pattern match above is
            ' skipped, and OrderByTerm receives Nothing directly.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product] WHERE [fldProductCode] = @fldProductCode ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection handling matches GetDataSet: a new connection per call, disposed when
            ' the Using block ends.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The product code filter is bound exactly as in GetDataSet. The sort only
                    ' orders the rows that match this code.
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' The rows land in the "Product" table of this new dataset, so the shape
                        ' of the result is the same as from GetDataSet.
                        GetDataSetSort = New clsDsProduct
                        sdaAdapter.Fill(GetDataSetSort, "Product")
                    End Using
                End Using

                ' The Using block still disposes the connection if Fill throws, so this Close only
                ' runs on success.
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' The thread abort passes through unwrapped, the same as in the other methods.
            Throw
        Catch Ex As Exception
            ' The message prefix reads GetDataSet, even though the failure came from this method.
            ' Keep that in mind when searching logs.
            Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    '''  Get a record in Table.  Returns a DataSet object containing the row.
    ''' </summary>
    ''' <param name="strfldProductCode">Value for SQL Parameter @fldProductCode of type NVarChar.</param>
    ''' <returns>Type-strongly typed ProductDataSet.</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Overloads Function GetRecord(ByVal strfldProductCode As String) As clsDsProduct
        ' The SQL and binding are identical to GetDataSet. Both return a clsDsProduct, whose
        ' "Product" table may be empty.
        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product] WHERE [fldProductCode] = @fldProductCode"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the command is built, and Fill runs on this
                ' already open connection.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' An exact-match NVarChar parameter, the same as in GetDataSet.
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsProduct
                        ' If no row matches, the returned dataset's "Product" table has zero rows.
                        ' Callers check the row count rather than comparing to Nothing.
                        sdaAdapter.Fill(GetRecord, "Product")
                    End Using
                End Using

                ' Closing here is redundant with the Dispose at End Using, but it is harmless.
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' The thread abort is rethrown as is.
            Throw
        Catch Ex As Exception
            ' The wrapped message names GetRecord and keeps the original exception as
            ' InnerException.
            Throw New ApplicationException("clsDbProduct.GetRecord: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Get record(s) in Table based on supplied Conditions.
    ''' Returns a DataSet object containing the rows.
    ''' </summary>
    ''' <param name="aspParams">Array of SQL Parameters. (Leading '@' always required).</param>
    ''' <returns>Type-strongly typed ProductDataSet.</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsProduct
        ' The WHERE clause is built from the parameters themselves. Each parameter name, without
        ' its "@", must be a column of Product.
        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

            ' One "[column] = @name" fragment is collected for each parameter, in the order the
            ' parameters were passed.
            Dim ssCriteria As New List(Of String)
            For Each spParameter As SqlParameter In aspParams
                ' A bad name is rejected before any connection is opened. Because the Throw sits
                ' inside the Try, the caller sees it wrapped with the GetRecord prefix.
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParameter.ParameterName)
                End If
                ' For "@fldSpecieCode", Trim removes the "@", and the fragment becomes
                ' "[fldSpecieCode] = @fldSpecieCode". Trim also removes trailing "@" characters.
                ssCriteria.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next

            ' When no parameters are passed, no WHERE clause is added, and every row of Product is
            ' returned.
            If ssCriteria.Count > 0 Then
                ' Two parameters, @fldProductActive and @fldSpecieCode, give "WHERE
                ' [fldProductActive] = @fldProductActive AND [fldSpecieCode] = @fldSpecieCode", so
                ' a row must satisfy all of them.
                strSQL &= " WHERE " & Join(ssCriteria.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command, so their
                    ' names must match the placeholders built above.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsProduct
                        ' Every row that meets all conditions is loaded into the "Product" table.
                        ' Zero matches give an empty table.
                        sdaAdapter.Fill(GetRecord, "Product")
                    End Using
                End Using

                ' Explicit close on success. Dispose handles the error path.
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' The thread abort is rethrown without wrapping.
            Throw
        Catch Ex As Exception
            ' Other errors, including the missing-"@" check above and unknown column names
            ' reported by the server, arrive here and are wrapped.
            Throw New ApplicationException("clsDbProduct.GetRecord: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    '''  Get a record in Table.  Returns a DataSet object containing the row.
    ''' </summary>
    ''' <param name="aspParams">Array Of SQL Parameters.  (Leading '@' always required).</param>
    ''' <returns>Type-strongly typed ProductDataSet.</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProduct
        ' Works like the parameter-based GetRecord, except that String values are matched with
        ' LIKE instead of =.
        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

            ' One fragment is collected for each parameter. Whether it uses LIKE or = is decided
            ' by the runtime type of the parameter's Value.
            Dim ssCriteria As New List(Of String)
            For Each spParameter As SqlParameter In aspParams
                ' The "@" check happens before any SQL runs, and the Catch below wraps it.
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & spParameter.ParameterName)
                End If
                ' Only a value whose runtime type is String gets LIKE, so wildcards are the
                ' caller's job. The value "BEEF%" on @fldProductDescription matches descriptions
                ' that start with BEEF, while "BEEF" alone matches only the exact text.
                If TypeOf spParameter.Value Is String Then
                    ssCriteria.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Numbers, Booleans, Nothing and DBNull are not Strings, so they fall through
                    ' to equality. For example, @fldProductActive set to True gives
                    ' "[fldProductActive] = @fldProductActive".
                    ssCriteria.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next

            If ssCriteria.Count > 0 Then
                ' The conditions are joined with AND. With no parameters, the whole table is
                ' returned, the same as in GetRecord.
                strSQL &= " WHERE " & Join(ssCriteria.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The same parameter objects that named the columns above supply the values
                    ' here.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsProduct
                        ' The matches fill the "Product" table of a new dataset.
                        sdaAdapter.Fill(GetRecordLike, "Product")
                    End Using
                End Using

                ' Closes on success. The Using block still disposes the connection if an error
                ' occurs.
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' The thread abort is rethrown unchanged.
            Throw
        Catch Ex As Exception
            ' The message prefix reads GetRecord, not GetRecordLike.
            Throw New ApplicationException("clsDbProduct.GetRecord: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

#Region "Methods - Public - Old"

    ''' <summary>
    '''  Get a single row of data from Table.
    ''' </summary>
    ''' <param name="scConnection">Open SQLConnection.</param>
    ''' <returns>First row of data in Table or Nothing.</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrProduct
        ' Starting from Nothing means an empty table makes the function return Nothing instead of
        ' throwing.
        GetDataRow = Nothing

        Try
            ' There is no WHERE and no ORDER BY. The query reads the whole table, and the order of
            ' the rows is whatever the server returns.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

            ' The caller owns scConnection. This method neither opens nor closes it, and only the
            ' command and adapter are disposed here.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Filling the typed clsDtProduct lets its rows be cast to clsDrProduct below.
                    Using dtProduct As New clsDtProduct
                        sdaAdapter.Fill(dtProduct)
                        ' Only the first row is taken, and the remaining rows are discarded.
                        If dtProduct.Rows.Count > 0 Then
                            ' Because the SELECT has no ORDER BY, which row counts as first is not
                            ' fixed by this query.
                            GetDataRow = CType(dtProduct.Rows(0), clsDrProduct)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' The thread abort passes through unwrapped, the same as in the dataset methods.
            Throw
        Catch Ex As Exception
            ' Any other failure, including a connection the adapter cannot use, is wrapped with
            ' the GetDataRow prefix and the original as InnerException.
            Throw New ApplicationException("clsDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

End Class

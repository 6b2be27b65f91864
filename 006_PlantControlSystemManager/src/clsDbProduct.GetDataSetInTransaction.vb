' Reads rows from the Product table into typed containers, clsDtProduct for the methods that
' return a table and clsDsProduct for those that return a DataSet, using a connection and
' transaction that the caller supplies and keeps ownership of. Each method follows one sequence:
' build a SELECT with the same fixed column list, then add a WHERE clause from a product code or
' from SqlParameter objects whose names double as column names. Where sorting is asked for, it
' appends an ORDER BY from OrderByTerm, then runs the command through a SqlDataAdapter with a
' 30-second timeout. Any failure except a thread abort comes back as an ApplicationException that
' names the Product table and keeps the original as its inner exception.
Imports System.Data.SqlClient

#Region "clsDbProduct (Partial)"
Partial Friend NotInheritable Class clsDbProduct

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProduct

        Dim dtReturn As clsDtProduct
        Dim strSQL As String

        Try
            ' Holds one condition per parameter, to be joined with AND later; it stays empty when
            ' aspParams is an empty array.
            Dim strWhere As New List(Of String)
            ' Each method in this file repeats this column list. Fill matches result columns to
            ' the columns of clsDtProduct by name, so a column listed here but absent from the
            ' typed table is added to it at fill time.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], " &
                     "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], " &
                     "[fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " &
                     "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " &
                     "[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], " &
                     "[fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], " &
                     "[fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], " &
                     "[fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], " &
                     "[fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], " &
                     "[fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], " &
                     "[fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], " &
                     "[fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], " &
                     "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " &
                     "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], " &
                     "[fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], " &
                     "[fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], " &
                     "[fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], " &
                     "[ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] " &
                     "FROM [Product]"

            ' If Nothing is passed instead of an array, or an element is Nothing, this loop throws
            ' NullReferenceException, and the general Catch below wraps it like any other failure.
            For Each spParam As SqlParameter In aspParams
                ' The name serves twice: as the SQL placeholder and, once stripped, as the column
                ' name. Without the "@", the text after "=" or "LIKE" would reach the server as a
                ' bare identifier rather than as a parameter placeholder.
                If spParam.ParameterName.StartsWith("@").Equals(False) Then
                    ' This is thrown inside the Try, so the general Catch below wraps it again.
                    ' The caller sees the "clsDbProduct.GetDataTable" prefix, with this message
                    ' appended and also kept as the inner exception.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice depends on the .NET type of Value, not on the parameter's SqlDbType.
                ' A Value of Nothing or DBNull is not a String, so it falls to the = branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips every "@" from both ends of the name, so "@fldProductCode"
                    ' becomes the column [fldProductCode]. A LIKE value without % or _ behaves
                    ' much like equality, while "12%" matches every code that starts with 12.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values such as numbers, booleans or dates are compared exactly.
                    ' For example, "@fldProductActive" set to True gives "[fldProductActive] =
                    ' @fldProductActive".
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' All conditions must hold together. Two parameters give, for example, " WHERE
            ' [fldProductActive] = @fldProductActive AND [fldProductDescription] LIKE
            ' @fldProductDescription". With no parameters the clause is left out and every row is
            ' returned.
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            ' T-SQL requires ORDER BY after WHERE, so this append has to stay after the filter
            ' step. The sort term comes from OrderByTerm and is placed into the command text
            ' rather than passed as a parameter.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The command runs on the caller's connection inside the caller's transaction, so it
            ' sees that transaction's uncommitted changes. While a connection has a pending local
            ' transaction, SqlClient refuses commands that are not given that transaction. The
            ' Using disposes only the command and leaves the connection and transaction to the
            ' caller.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' This is the number of seconds the server may take before the command is
                ' cancelled with a timeout error, which the Catch below wraps.
                cmdToExecute.CommandTimeout = 30
                ' Binds the same objects that the WHERE text names, so each placeholder gets its
                ' value. A SqlParameter can belong to only one command's collection at a time, so
                ' passing objects already held by another command makes this call throw.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill opens the connection if it is closed and closes it again afterwards, but
                ' leaves an already open connection open. When a transaction is given, the
                ' connection is already open.
                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    ' A new table is created for each call, so rows from an earlier call are never
                    ' mixed in.
                    dtReturn = New clsDtProduct
                    ' Rows go into the typed table; when nothing matches, the table comes back
                    ' empty rather than Nothing.
                    daToFill.Fill(dtReturn)

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            ' This handler is listed before the general Catch so that a thread abort leaves with
            ' its own type instead of being wrapped in an ApplicationException.
            Throw
        Catch Ex As Exception
            ' This message prefix names GetDataTable, as do the prefixes of the two methods below,
            ' so the message alone does not show which of the three failed; the stack trace does.
            Throw New ApplicationException("clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try

        ' Reached only after Fill has returned, since every failure leaves through a Throw.
        Return dtReturn

    End Function


    ''' <summary>
    ''' Returns the Product rows whose fldProductCode equals strfldProductCode, with no sorting and
    ''' no LIKE matching, so "12%" finds only a code written exactly that way. An unknown code gives
    ''' an empty table; more than one row comes back only if codes repeat in the table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String) As clsDtProduct

        Dim dtReturn As clsDtProduct
        Dim strSQL As String

        Try

            ' Uses the same column list as the other queries, with only the fixed WHERE on the
            ' code added.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], " &
                     "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], " &
                     "[fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " &
                     "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " &
                     "[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], " &
                     "[fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], " &
                     "[fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], " &
                     "[fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], " &
                     "[fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], " &
                     "[fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], " &
                     "[fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], " &
                     "[fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], " &
                     "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " &
                     "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], " &
                     "[fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], " &
                     "[fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], " &
                     "[fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], " &
                     "[ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] " &
                     "FROM [Product] " &
                     "WHERE [fldProductCode] = @fldProductCode"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                ' AddWithValue takes its type from the String and sends an NVarChar value. If
                ' strfldProductCode is Nothing, the parameter carries no value, the server reports
                ' it as not supplied, and the Catch below wraps that error.
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    dtReturn = New clsDtProduct
                    ' Fill maps the result columns into clsDtProduct by name; an unknown code
                    ' leaves the table with zero rows.
                    daToFill.Fill(dtReturn)

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            ' Kept ahead of the general handler for the same reason as in GetDataTableLikeSort: an
            ' abort must not be turned into an ApplicationException.
            Throw
        Catch Ex As Exception
            ' Reported under the GetDataTable name; the inner exception holds the original cause.
            Throw New ApplicationException("clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Performs the same single-code lookup as GetDataTable, followed by an ORDER BY built from
    ''' strOrderBy. The sort term only affects the order among rows that share the code.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String) As clsDtProduct

        Dim dtReturn As clsDtProduct
        Dim strSQL As String

        Try

            ' Here the ORDER BY is part of one concatenation after the WHERE clause, so
            ' OrderByTerm runs before the command exists. An exception from it is wrapped like a
            ' query failure.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], " &
                     "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], " &
                     "[fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " &
                     "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " &
                     "[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], " &
                     "[fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], " &
                     "[fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], " &
                     "[fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], " &
                     "[fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], " &
                     "[fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], " &
                     "[fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], " &
                     "[fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], " &
                     "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " &
                     "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], " &
                     "[fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], " &
                     "[fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], " &
                     "[fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], " &
                     "[ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] " &
                     "FROM [Product] " &
                     "WHERE [fldProductCode] = @fldProductCode " &
                     "ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    dtReturn = New clsDtProduct
                    ' Rows arrive in the order that the ORDER BY sets, and the DataTable keeps
                    ' that insertion order.
                    daToFill.Fill(dtReturn)

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Carries the same GetDataTable prefix as the two methods above.
            Throw New ApplicationException("clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Loads every Product row, unfiltered and unsorted, into a new clsDsProduct. A call with only
    ''' a connection and transaction picks this overload over the ParamArray one below, since VB
    ''' prefers a match that needs no ParamArray expansion. Both would run the same SQL.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProduct

        Dim dsReturn As clsDsProduct
        Dim strSQL As String

        Try

            ' There is no WHERE or ORDER BY, so row order is whatever the server returns and may
            ' differ between runs.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], " &
                     "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], " &
                     "[fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " &
                     "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " &
                     "[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], " &
                     "[fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], " &
                     "[fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], " &
                     "[fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], " &
                     "[fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], " &
                     "[fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], " &
                     "[fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], " &
                     "[fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], " &
                     "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " &
                     "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], " &
                     "[fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], " &
                     "[fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], " &
                     "[fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], " &
                     "[ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] " &
                     "FROM [Product]"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' The 30-second limit covers the whole unfiltered read; if it is exceeded, the
                ' resulting timeout is wrapped by the Catch below.
                cmdToExecute.CommandTimeout = 30

                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    dsReturn = New clsDsProduct
                    ' The name "Product" tells Fill which DataSet table receives the rows. If
                    ' clsDsProduct has no table by that name, Fill creates one, so code that reads
                    ' the result must use this name.
                    daToFill.Fill(dsReturn, "Product")

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' All four DataSet methods use the GetDataSet prefix, including the sorting ones.
            Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Loads every product sorted by strOrderBy, which is inserted into the SQL text as written; an
    ''' empty one leaves the rows unsorted.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProduct

        Dim dsReturn As clsDsProduct
        Dim strSQL As String

        Try

            ' The ORDER BY follows FROM directly with no WHERE, so every row is returned and only
            ' their order depends on strOrderBy.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], " &
                     "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], " &
                     "[fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " &
                     "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " &
                     "[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], " &
                     "[fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], " &
                     "[fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], " &
                     "[fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], " &
                     "[fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], " &
                     "[fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], " &
                     "[fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], " &
                     "[fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], " &
                     "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " &
                     "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], " &
                     "[fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], " &
                     "[fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], " &
                     "[fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], " &
                     "[ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] " &
                     "FROM [Product] " &
                     "ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    dsReturn = New clsDsProduct
                    ' Rows go into the DataSet table named "Product" in sorted order, just as
                    ' GetDataSet maps them.
                    daToFill.Fill(dsReturn, "Product")

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Uses the same GetDataSet prefix as the unsorted overloads.
            Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns the Product rows whose columns equal every supplied parameter value, where each
    ''' parameter is named "@" plus a column name. Unlike GetDataTableLikeSort, this method compares
    ''' strings with = as well, so "BEEF%" matches only that literal text. An empty parameter list
    ''' returns all rows, the same as the two-argument GetDataSet.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProduct

        Dim dsReturn As clsDsProduct
        Dim strSQL As String

        Try
            ' Receives one "[column] = @column" entry per parameter.
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], " &
                     "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], " &
                     "[fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " &
                     "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " &
                     "[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], " &
                     "[fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], " &
                     "[fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], " &
                     "[fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], " &
                     "[fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], " &
                     "[fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], " &
                     "[fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], " &
                     "[fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], " &
                     "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " &
                     "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], " &
                     "[fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], " &
                     "[fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], " &
                     "[fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], " &
                     "[ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] " &
                     "FROM [Product]"

            For Each spParam As SqlParameter In aspParams
                ' Applies the same "@" rule as GetDataTableLikeSort, and the error thrown here is
                ' wrapped by the Catch below.
                If spParam.ParameterName.StartsWith("@").Equals(False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Every parameter becomes an equality test, whatever the type of its value. With
                ' ANSI_NULLS on, which SqlClient sessions use by default, a DBNull value matches
                ' no row.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' For example, the parameters "@fldSpecieCode" and "@fldProductActive" give " WHERE
            ' [fldSpecieCode] = @fldSpecieCode AND [fldProductActive] = @fldProductActive".
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                ' Binds the same objects that the WHERE text names. The rule that a parameter
                ' belongs to one collection at a time, described in GetDataTableLikeSort, applies
                ' here too.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    dsReturn = New clsDsProduct
                    ' With no match, the "Product" table of the returned DataSet simply has no
                    ' rows.
                    daToFill.Fill(dsReturn, "Product")

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' A bad parameter name reaches the caller through this wrapper, with the "@" message
            ' inside.
            Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataSet with the ORDER BY of
    ''' GetDataSetSort; with no parameters it returns every row, sorted.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProduct

        Dim dsReturn As clsDsProduct
        Dim strSQL As String

        Try
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], " &
                     "[fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], " &
                     "[fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], " &
                     "[fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], " &
                     "[fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], " &
                     "[fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], " &
                     "[fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], " &
                     "[fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], " &
                     "[fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], " &
                     "[fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], " &
                     "[fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], " &
                     "[fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], " &
                     "[fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], " &
                     "[fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], " &
                     "[fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], " &
                     "[fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], " &
                     "[fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], " &
                     "[ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] " &
                     "FROM [Product]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@").Equals(False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only equality is used here; LIKE matching exists only in GetDataTableLikeSort,
                ' which returns a DataTable instead.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' The WHERE text must be finished before the ORDER BY is appended on the next step;
            ' swapping the two appends would put ORDER BY ahead of WHERE and give invalid SQL.
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            ' OrderByTerm is called after the parameter loop, so a bad parameter name fails before
            ' the sort term is built.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                ' The placeholders in the WHERE text are satisfied only by binding these same
                ' named objects.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    dsReturn = New clsDsProduct
                    ' Rows land in the "Product" table in the order that the ORDER BY sets.
                    daToFill.Fill(dsReturn, "Product")

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Uses the same GetDataSet prefix as the other three DataSet methods.
            Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & Ex.Message, Ex)
        End Try

        ' Reached only when the query and Fill both completed without error.
        Return dsReturn

    End Function


End Class
#End Region

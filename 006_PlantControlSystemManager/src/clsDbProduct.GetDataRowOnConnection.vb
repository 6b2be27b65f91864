' Reads rows from the Product table over a connection the caller supplies, using the same column
' list in every query and loading the results into a clsDtProduct through SqlDataAdapter.Fill. The
' single-row methods keep only the first row returned, cast to clsDrProduct, and return Nothing
' when nothing matches, while the table methods hand the whole filled table to the caller. The
' filter overloads turn each parameter name into a condition on the column of the same name, so a
' parameter named "@fldSpecieCode" filters [fldSpecieCode], and join the conditions with AND.
' Every failure other than a thread abort is rethrown as an ApplicationException that keeps the
' original as its inner exception.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbProduct


#Region "Methods to query data from the Product table."


    ' OVERVIEW: This function gets a single record from the Product table.
    '  PARAMETERS: -scConnection is a connection object that has already been initialised.
    '              -asParams are a series of parameter pairs containing a column name and corresponding
    '               column values for which rows will be retrieved. Only complete matches are returned.
    '               The comparison is done via the SQL '=' operator.
    '  REMARKS: This function will return a clsDRProduct object corresponding to the first row matched. If no rows are
    '           matched, the function will return Nothing. 
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProduct
        ' Stays Nothing unless the fill returns at least one row, which is how the caller tells
        ' "no match" apart from a found product.
        Dim drProductRow As clsDrProduct = Nothing
        ' Everything from building the SQL to filling the table sits inside this Try, so a failure
        ' at any step reaches the same handlers below.
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim liWhere As New List(Of String)

            ' The column list is repeated in every query of this class, so a column added to or
            ' removed from the table has to be changed in each copy.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"
            ' Each parameter supplies both the column to filter on and the value to compare with
            ' it, so the caller needs no separate list of column names.
            For Each sp In aspParams
                ' Precondition: every parameter name must begin with "@", because the column name
                ' is derived from the text after it and the same name is reused as the placeholder
                ' in the SQL.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Example: a parameter named "@fldProductCode" adds "[fldProductCode] =
                ' @fldProductCode". Trim removes "@" from both ends of the name. A parameter whose
                ' value is DBNull never matches, because "=" with NULL is not true in SQL.
                liWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' With two parameters the clause reads " WHERE [a] = @a AND [b] = @b". With no
            ' parameters no WHERE is added and the query reads the whole table, of which only the
            ' first row is kept.
            If liWhere.Count > 0 Then strSQL &= " WHERE " & Join(liWhere.ToArray(), " AND ")

            Using cmdDB As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds, the same as SqlCommand's default, so a slow query fails here and
                ' is wrapped below.
                cmdDB.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command as they are. A
                ' SqlParameter that already belongs to another command's collection raises an
                ' error here, and the handler below wraps it.
                cmdDB.Parameters.AddRange(aspParams)
                Using adAdapter As New SqlDataAdapter(cmdDB)
                    Using dt As New clsDtProduct
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. A connection that was already open is left open.
                        adAdapter.Fill(dt)
                        ' Without ORDER BY, "first" is whichever matching row the server returns
                        ' first. The cast relies on clsDtProduct creating its rows as
                        ' clsDrProduct.
                        If dt.Rows.Count > 0 Then drProductRow = CType(dt.Rows(0), clsDrProduct)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged instead of being wrapped like the other
            ' errors.
            Throw
        Catch ex As Exception
            ' This also catches the missing-"@" exception thrown above, so that message arrives
            ' nested inside this one. The original exception is kept as InnerException.
            Throw New ApplicationException("clsDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        ' Nothing when no row matched.
        Return drProductRow
    End Function


    ' OVERVIEW: This function gets a single record from the Product table.
    '  PARAMETERS: -scConnection is a connection object that has already been initialised.
    '              -asParams are a series of parameter pairs containing a column name and corresponding
    '               column values for which rows will be retrieved. Only complete matches are returned.
    '               The comparison for strings is done via the SQL 'LIKE' operator; the rest are '=' 
    '  REMARKS: This function will return a clsDRProduct object corresponding to the first row matched. If no rows are
    '           matched, the function will return Nothing. 
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProduct
        ' Stays Nothing when the query returns no rows.
        Dim drProductRow As clsDrProduct = Nothing
        ' Same steps as the "=" overload. Only the choice of comparison operator differs.
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim liWhere As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"
            ' Same "@" precondition and name-to-column rule as in GetDataRow.
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The operator depends on the runtime type of the value, not on the parameter's
                ' declared SqlDbType. A String value uses LIKE, so "%" and "_" in it act as
                ' wildcards: "Beef%" matches every value starting with "Beef". Numbers, dates and
                ' DBNull use "=".
                If TypeOf sp.Value Is String Then
                    liWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    liWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            ' Conditions of both kinds are joined with AND, for example " WHERE
            ' [fldProductDescription] LIKE @fldProductDescription AND [fldProductActive] =
            ' @fldProductActive".
            If liWhere.Count > 0 Then strSQL &= " WHERE " & Join(liWhere.ToArray(), " AND ")

            Using cmdDB As New SqlCommand(strSQL, scConnection)
                cmdDB.CommandTimeout = 30
                ' The same parameter objects hold the values, including any wildcards in string
                ' patterns, so nothing is spliced into the SQL text.
                cmdDB.Parameters.AddRange(aspParams)
                Using adAdapter As New SqlDataAdapter(cmdDB)
                    Using dt As New clsDtProduct
                        adAdapter.Fill(dt)
                        ' A LIKE pattern can match many rows. Only the first one returned is kept,
                        ' and with no ORDER BY which row that is isn't fixed.
                        If dt.Rows.Count > 0 Then drProductRow = CType(dt.Rows(0), clsDrProduct)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the missing-"@" check above, keeping the
            ' original as the inner exception.
            Throw New ApplicationException("clsDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        ' Nothing when no row matched the pattern.
        Return drProductRow
    End Function


    ' OVERVIEW: This function gets a single record from the Product table.
    ' PARAMETERS: strfldProductCode
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String) As clsDrProduct
        ' Stays Nothing unless a row with this product code is found.
        Dim drProductRow As clsDrProduct = Nothing
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"
            ' The filter is fixed to the product code, so no parameter-name rules apply to this
            ' overload.
            strSQL &= " WHERE [fldProductCode] = @fldProductCode"

            Using cmdDB As New SqlCommand(strSQL, scConnection)
                cmdDB.CommandTimeout = 30
                ' AddWithValue takes the parameter type from the value, so a String is sent as
                ' NVarChar. If strfldProductCode is Nothing, the parameter has no value, SqlClient
                ' reports it as not supplied, and that error is wrapped below.
                cmdDB.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using adAdapter As New SqlDataAdapter(cmdDB)
                    Using dt As New clsDtProduct
                        adAdapter.Fill(dt)
                        ' If several rows share the code, only the first one returned is kept.
                        If dt.Rows.Count > 0 Then drProductRow = CType(dt.Rows(0), clsDrProduct)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch ex As Exception
            ' Any other failure becomes an ApplicationException that carries the original as its
            ' inner exception.
            Throw New ApplicationException("clsDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        ' Nothing when the code was not found.
        Return drProductRow
    End Function

    ' OVERVIEW: This function gets all records from the Product table.
    ' PARAMETERS: None
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtProduct
        ' Assigned only inside the Try. Every path that reaches the Return has filled it, because
        ' any failure leaves by a Throw.
        Dim dtProduct As clsDtProduct
        Try
            ' Initialise variables.
            Dim strSQL As String

            ' Create and initialise database objects.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

            Using cmdDB As New SqlCommand(strSQL, scConnection)
                ' Reading the whole table can take longer than a filtered read, but the limit is
                ' the same thirty seconds.
                cmdDB.CommandTimeout = 30
                Using adAdapter As New SqlDataAdapter(cmdDB)
                    ' Created here and not disposed, because it is returned and the caller owns it
                    ' from then on.
                    dtProduct = New clsDtProduct
                    ' No WHERE clause, so every row is loaded into memory. Fill opens and closes
                    ' the connection if it was closed.
                    adAdapter.Fill(dtProduct)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch ex As Exception
            ' The original error is kept as the inner exception.
            Throw New ApplicationException("clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        ' The filled table. It is empty, not Nothing, when the table has no rows.
        Return dtProduct
    End Function

    ' OVERVIEW: This function gets all records from the Product table sorted as specified.
    ' PARAMETERS: strOrderBy is the sort order that should be applied. It can contain more than one column if 
    '             they are separated by commas.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtProduct
        ' Assigned only inside the Try and returned only after a successful fill.
        Dim dtProduct As clsDtProduct
        Try
            ' Initialise variables.
            Dim strSQL As String

            ' Only column names, each optionally followed by ASC or DESC, are accepted as sort order.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
                ' Thrown inside the Try, so the caller receives it wrapped by the handler below,
                ' not as it is.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Create and initialise database objects.
            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]" & " ORDER BY " & strOrderBy

            Using cmdDB As New SqlCommand(strSQL, scConnection)
                ' Same thirty-second limit as the unsorted read. A sort on a column without an
                ' index can take longer on the server.
                cmdDB.CommandTimeout = 30
                Using adAdapter As New SqlDataAdapter(cmdDB)
                    ' Returned to and owned by the caller, so it is not disposed here.
                    dtProduct = New clsDtProduct
                    ' Fill adds the rows in the order the server returns them, so the table keeps
                    ' the requested sort.
                    adAdapter.Fill(dtProduct)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch ex As Exception
            ' Also wraps the invalid-sort exception above, keeping the original as the inner
            ' exception.
            Throw New ApplicationException("clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        ' All rows, in the requested order.
        Return dtProduct
    End Function

    ' OVERVIEW: This function gets all records from the Product table with columns meeting the specified filter criteria.
    '  PARAMETERS: -scConnection is a connection object that has already been initialised.
    '              -asParams are a series of parameter pairs containing a column name and corresponding
    '               column values for which rows will be retrieved. Only complete matches are returned.
    '               The comparison is done via the SQL '=' operator.
    '  REMARKS: This function will return a New clsDtProduct containing one row for each row matched. If no rows are
    '           matched, the table will be empty. 
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProduct
        ' Assigned only inside the Try and returned only after a successful fill.
        Dim dt As clsDtProduct
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            ' Collects one condition per parameter. They are joined with AND after the loop.
            Dim liWhere As New List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"
            For Each sp In aspParams
                ' Same "@" precondition as the row methods. A bad name stops the query before
                ' anything is sent.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Always "=", even for strings. Example: "@fldProductActive" becomes
                ' "[fldProductActive] = @fldProductActive".
                liWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' With no parameters the query has no WHERE and returns every row, the same result as
            ' the overload without parameters.
            If liWhere.Count > 0 Then strSQL &= " WHERE " & Join(liWhere.ToArray(), " AND ")

            Using cmdDB As New SqlCommand(strSQL, scConnection)
                cmdDB.CommandTimeout = 30
                ' Parameters that already belong to another command's collection raise an error
                ' here, which is wrapped below.
                cmdDB.Parameters.AddRange(aspParams)
                Using adAdapter As New SqlDataAdapter(cmdDB)
                    ' Unlike in the row methods, the table is not disposed, because it is returned
                    ' to the caller.
                    dt = New clsDtProduct
                    ' Every matching row is loaded. When nothing matches, the table is left with
                    ' no rows.
                    adAdapter.Fill(dt)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the "@" check, with the original as the inner
            ' exception.
            Throw New ApplicationException("clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        ' Possibly empty, never Nothing, once the fill has succeeded.
        Return dt
    End Function


#End Region

End Class

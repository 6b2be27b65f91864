' Reads rows of the Product table through ADO.NET into the typed containers clsDtProduct and
' clsDsProduct. Every function builds the same explicit column list in the SQL text, may append a
' WHERE clause and an ORDER BY clause, runs the query on the caller's SqlConnection through a
' SqlDataAdapter, and returns the filled container. Where there are filters, they come from a
' single product code or from caller-supplied SqlParameters whose names also serve as column
' names. The Like variants switch string-valued filters from equality to LIKE. Each
' caller-supplied sort expression passes through CheckOrderByClause before it is joined into the
' SQL text, and every failure except a thread abort is rethrown as an ApplicationException that
' keeps the cause as InnerException.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProduct

#Region " Data Retrieval Functions - DataTable"
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtProduct

        ' strSql is built in three stages: the fixed SELECT, then an optional WHERE assembled from
        ' aList, then the ORDER BY.
        Dim strSql As String
        Dim spParam As SqlParameter

        ' The parameter-name checks and the sort check all run inside this Try. Callers therefore
        ' get ApplicationException for bad input just as they do for database errors.
        Try
            ' Holds one predicate per parameter, in the order the parameters were passed; the
            ' predicates are joined with AND once the loop ends.
            Dim aList As New List(Of String)()

            ' Each function here carries its own copy of this column list, so a change to the
            ' Product schema has to be made to every copy alike. By default the adapter adds any
            ' returned column that the typed table lacks, so copies that disagree give containers
            ' with different columns.
            strSql = _
                "SELECT " & _
                    "[fldProductCode], " & _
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
                    "[ProductMinPrice] " & _
                "FROM [Product]"

            ' Parameter names are validated because, unlike parameter values, they are pasted into
            ' the SQL text as column identifiers.
            For Each spParam In aspParams
                ' This check runs first to give a more specific message; the regex below would
                ' also reject a name that lacks the '@'.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    ' The pattern allows exactly one '@' followed only by word characters
                    ' (letters, digits, underscore). A name such as '@fld Code' or '@a]b' is
                    ' therefore rejected, and the bracketed identifier built below cannot be
                    ' closed early.
                    Throw New ApplicationException("Invalid parameter name. " & _
                        "Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips '@' from both ends; because the regex admits only the single
                    ' leading '@', the bare column name remains. For @fldProductActive this adds
                    ' "[fldProductActive] = @fldProductActive".
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The predicates are joined with AND, so each added parameter narrows the result.
            ' Passing @fldSpecieCode and @fldProductActive gives "WHERE [fldSpecieCode] =
            ' @fldSpecieCode AND [fldProductActive] = @fldProductActive". An empty list leaves the
            ' query unfiltered.
            If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            ' A sort expression cannot be sent as a parameter, so CheckOrderByClause checks it and
            ' it is inserted as given. An invalid expression throws there, and the Catch below
            ' wraps the exception.
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            ' The caller owns scConnection: it is neither disposed here nor opened directly. The
            ' Using blocks release only the command and the adapter.
            Using sqlCommand As New SqlCommand(strSql, scConnection)
                ' The value is in seconds. Thirty matches the ADO.NET default, and here it is set
                ' explicitly.
                sqlCommand.CommandTimeout = 30

                ' These are the same parameter objects whose names produced the WHERE text, so
                ' every placeholder in the SQL has a bound value. ADO.NET rejects a SqlParameter
                ' that another command's collection still holds.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' The typed table is created before Fill, so a query that matches nothing
                    ' returns an empty clsDtProduct rather than Nothing.
                    GetDataTableSort = New clsDtProduct
                    ' Fill opens a closed connection and closes it again afterwards. A connection
                    ' that was already open is left open.
                    sqlAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown as it is, so it is not hidden inside an
            ' ApplicationException. The runtime would raise it again at the end of the handler
            ' anyway.
            Throw
        Catch ex As Exception
            ' All other errors, including the name and sort validation failures, are wrapped with
            ' the table name, and the original is kept as InnerException.
            Throw New ApplicationException( _
                "clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataTableLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtProduct

        Dim strSql As String
        Dim spParam As SqlParameter

        ' The name checks run inside this Try as well, so a bad name reaches the caller wrapped
        ' like any database error.
        Try
            ' Holds one predicate per parameter; the predicates are joined with AND after the
            ' loop.
            Dim aList As New List(Of String)()

            ' This is the same column list as in the other functions; every copy must stay
            ' identical for the containers to agree.
            strSql = _
                "SELECT " & _
                    "[fldProductCode], " & _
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
                    "[ProductMinPrice] " & _
                "FROM [Product]"

            ' Names pass the same two checks as in GetDataTableSort, because here too each name
            ' becomes a column identifier in the SQL text.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. " & _
                        "Parameter: " & spParam.ParameterName)
                Else
                    ' The operator depends on the runtime type of Value, not on DbType or
                    ' SqlDbType. A String value gives LIKE. Any other value gives '=', and that
                    ' includes Nothing and DBNull.Value, since neither is a String.
                    If TypeOf spParam.Value Is String Then
                        ' Inside the value, '%' and '_' act as wildcards, so a value of "10_"
                        ' matches both "101" and "10A".
                        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Numbers, booleans and dates are compared exactly.
                        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If

                End If
            Next
            ' All predicates are joined with AND. For example, @fldProductDescription = "%Rump%"
            ' together with @fldProductActive = True yields "WHERE [fldProductDescription] LIKE
            ' @fldProductDescription AND [fldProductActive] = @fldProductActive".
            If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

            ' The command and adapter are disposed at the end of these blocks; the connection
            ' remains the caller's to manage.
            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 30

                ' The parameters are bound after the text is final, using the same objects that
                ' supplied the column names.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' Creating the typed table first means a search with no hits returns an empty
                    ' clsDtProduct, not Nothing.
                    GetDataTableLike = New clsDtProduct
                    sqlAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through without being wrapped.
            Throw
        Catch ex As Exception
            ' Validation failures and SqlExceptions alike reach the caller as
            ' ApplicationException, with the cause kept as InnerException.
            Throw New ApplicationException( _
                "clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Combines the LIKE/equality filtering of GetDataTableLike with the checked ORDER BY of
    ''' GetDataTableSort. The sort expression comes first because a ParamArray must be the last
    ''' parameter.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtProduct

        Dim strSql As String
        Dim spParam As SqlParameter

        ' The sort check and the name checks both throw inside this Try, so both kinds of failure
        ' are wrapped below.
        Try
            ' Holds one predicate per parameter, joined with AND once every name has passed its
            ' checks.
            Dim aList As New List(Of String)()

            ' This is the shared column list again; keep it in step with the other copies.
            strSql = _
                "SELECT " & _
                    "[fldProductCode], " & _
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
                    "[ProductMinPrice] " & _
                "FROM [Product]"

            ' Names must pass the same two checks as in the other filtered functions before they
            ' are spliced into the SQL text.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. " & _
                        "Parameter: " & spParam.ParameterName)
                Else
                    ' A String value selects LIKE and any other value selects '='; as in
                    ' GetDataTableLike, Nothing and DBNull.Value fall to '='.
                    If TypeOf spParam.Value Is String Then
                        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If

                End If
            Next
            ' With no parameters the query has no WHERE clause, and the ORDER BY then follows FROM
            ' directly.
            If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            ' The ORDER BY comes after the WHERE clause. A strOrderBy of "fldProductDescription,
            ' fldProductCode DESC" passes the check and is appended exactly as written.
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 30

                ' The same objects that named the columns supply the values, so no placeholder is
                ' left unbound.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' When no row matches, the result is an empty typed table, never Nothing.
                    GetDataTableLikeSort = New clsDtProduct
                    sqlAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts propagate as they are.
            Throw
        Catch ex As Exception
            ' Everything else becomes an ApplicationException that carries the original as
            ' InnerException.
            Throw New ApplicationException( _
                "clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns the rows whose [fldProductCode] equals strfldProductCode. The parameter name is
    ''' fixed in the code rather than built by the caller, so it needs no name check. An unknown
    ''' code yields an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, strfldProductCode As String) As clsDtProduct

        Dim strSql As String

        ' Only database errors can arise here, since no caller text is placed in the SQL; they are
        ' wrapped below.
        Try
            ' The WHERE clause is fixed text; only the value changes, through @fldProductCode.
            strSql = _
                "SELECT " & _
                    "[fldProductCode], " & _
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
                    "[ProductMinPrice] " & _
                "FROM [Product] " & _
                "WHERE " & _
                    "[fldProductCode] = @fldProductCode"

            ' As in the other functions, the connection is used as passed in and is not disposed
            ' here.
            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the .NET value, so a String code is sent
                ' as Unicode text.
                sqlCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' The typed table is created before Fill, so a missing code returns an empty
                    ' clsDtProduct.
                    GetDataTable = New clsDtProduct
                    sqlAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A database failure is wrapped with the table name, and the original is kept as
            ' InnerException.
            Throw New ApplicationException( _
                "clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Product-code lookup with an ORDER BY; a String third argument selects this overload rather
    ''' than the ParamArray one. The sort applies only to the rows that share the given code.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, strfldProductCode As String) As clsDtProduct

        Dim strSql As String

        ' The sort check runs while the string is being built, inside this Try, so an invalid
        ' expression is wrapped below like a database error.
        Try
            ' CheckOrderByClause is evaluated during the concatenation, so a bad sort expression
            ' throws before any command is created.
            strSql = _
                "SELECT " & _
                    "[fldProductCode], " & _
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
                    "[ProductMinPrice] " & _
                "FROM [Product] " & _
                "WHERE " & _
                    "[fldProductCode] = @fldProductCode " & _
                "ORDER BY " & CheckOrderByClause(strOrderBy)

            ' The connection belongs to the caller; Fill opens it only if it is closed and then
            ' restores that state.
            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 30

                ' Only the product code travels as a parameter; the sort text is already part of
                ' the SQL.
                sqlCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' An empty result still returns a new clsDtProduct.
                    GetDataTableSort = New clsDtProduct
                    sqlAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch ex As Exception
            ' Other failures, including an invalid sort expression, become an ApplicationException
            ' with the cause kept as InnerException.
            Throw New ApplicationException( _
                "clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region " Data Retrieval Functions - DataSet"
    ''' <summary>
    ''' Loads the whole Product table, unfiltered and unsorted, into a new typed clsDsProduct.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(scConnection As SqlConnection) As clsDsProduct

        Dim strSql As String

        ' No caller text reaches the SQL here, so only database errors can arise, and they are
        ' wrapped below.
        Try
            ' This is the same column list as the DataTable functions, so the DataSet's Product
            ' table gets the same columns.
            strSql = _
                "SELECT " & _
                    "[fldProductCode], " & _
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
                    "[ProductMinPrice] " & _
                "FROM [Product]"

            ' The connection is used as given and left for the caller to dispose.
            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 30

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' The typed DataSet is created before Fill, so an empty Product table still
                    ' returns a DataSet.
                    GetDataSet = New clsDsProduct
                    ' Passing "Product" makes the adapter fill the DataSet table of that name.
                    ' Without the name, the results would go to a table called "Table".
                    sqlAdapter.Fill(GetDataSet, "Product")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapping matches the DataTable functions, but the message uses a GetDataSet
            ' prefix.
            Throw New ApplicationException( _
                "clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads every row into a new clsDsProduct, ordered by the checked strOrderBy. There is no
    ''' filtering, so the whole table is returned.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection) As clsDsProduct

        Dim strSql As String

        ' An invalid sort expression throws inside this Try and is wrapped below.
        Try
            ' There is no WHERE clause, so the ORDER BY follows FROM directly.
            strSql = _
                "SELECT " & _
                    "[fldProductCode], " & _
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
                    "[ProductMinPrice] " & _
                "FROM [Product] " & _
                "ORDER BY " & CheckOrderByClause(strOrderBy)

            ' Fill uses the caller's connection, opening and closing it only if it was closed.
            Using sqlCommand As New SqlCommand(strSql, scConnection)
                sqlCommand.CommandTimeout = 30

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataSetSort = New clsDsProduct
                    ' Rows go into the DataSet table named "Product", in the order the ORDER BY
                    ' gives.
                    sqlAdapter.Fill(GetDataSetSort, "Product")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures reach the caller as ApplicationException, with the original kept as
            ' InnerException.
            Throw New ApplicationException( _
                "clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Accepts a comma-separated sort list only when each term is a plain or bracketed identifier.
    ''' A term may have one qualifying prefix and a trailing ASC or DESC. Anything else throws
    ''' ApplicationException. The input is returned unchanged, and no quoting is added here.
    ''' </summary>
    Private Shared Function CheckOrderByClause(strOrderBy As String) As String
        ' The text is split on commas without trimming; the regex allows the spaces around each
        ' term. An empty string gives one empty term, so every caller must pass a real sort
        ' expression. A trailing comma also gives an empty term and is rejected. A Nothing
        ' argument fails in Split, and the caller's Catch wraps that failure.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' "fldProductCode", "[fldProductDescription] desc" and "Product.fldProductCode ASC,
            ' fldProductPrice" all pass. "[fld Product]" fails because brackets may hold only word
            ' characters, and "LEN(fldProductCode)" fails because parentheses are not allowed.
            ' IgnoreCase accepts asc and Desc as well as ASC.
            If Not Regex.IsMatch(strTerm, "^\s*(\[\w+\]|\w+)(\.(\[\w+\]|\w+))?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                ' The message quotes the whole sort expression, not just the failing term.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        ' The checked text is returned as given, with its original spacing and letter case.
        Return strOrderBy
    End Function

End Class

' Loads rows of the Product table into the DataSet table named "Product" through shared overloads
' that differ in whether they filter by one product code or by caller-supplied SqlParameters,
' whether they sort, and whether they run inside a SqlTransaction. Each overload builds a SELECT
' over the same fixed column list, optionally appends a WHERE clause and then an ORDER BY clause,
' and runs the statement through a SqlDataAdapter. The parameter-driven overloads derive each
' WHERE column from a parameter's name and bind those same parameter objects to the command, so
' filter values never become part of the SQL text. Sort text that is not Nothing must pass
' IsValidOrderByClause before it is handed to OrderByTerm and appended. Every failure except a
' thread abort reaches the caller as an ApplicationException with the original exception as its
' inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbProduct
    ''' <summary>
    ''' Das DataSet wird mit Daten gefüllt welche aus der Tabelle [Product] passen
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Filters on every supplied parameter and sorts the result. String values are compared
        ' with LIKE, so a value such as "Beef%" on a parameter named "@fldProductDescription"
        ' matches every description that starts with "Beef". The command gets no transaction, so
        ' SqlClient refuses to run it on a connection that has a pending local transaction; use
        ' the transaction overloads in that case.
        Try
            ' Grows in two steps: the WHERE clause is appended after the parameter loop, then the
            ' ORDER BY clause.
            Dim strSqlStatement As String
            ' Loop variable for aspParams; each element becomes one condition in the WHERE clause.
            Dim objParameter As SqlParameter

            ' Build SQL Statement
            strSqlStatement = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

            ' Dim alstrWhere new list of array
            Dim alstrWhere As New List(Of String)

            ' Each parameter adds one condition, and the conditions are joined with AND, so "@a"
            ' and "@b" give "WHERE [a] ... @a AND [b] ... @b". An empty array adds nothing and
            ' loads the whole table. The column name comes from the parameter name, so a name that
            ' is not a Product column makes SQL Server reject the statement when it is filled.
            For Each objParameter In aspParams
                ' Check Parameter starts with "@"
                If objParameter.ParameterName.StartsWith("@") = False Then
                    ' Thrown inside the Try, so the caller receives this message wrapped by the
                    ' general catch below, appended to the "Error retrieving data" text.
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParameter.ParameterName))
                End If

                ' TypeOf on Nothing gives False, and DBNull is not a String, so null values always
                ' take the equality branch.
                If TypeOf (objParameter.Value) Is String Then
                    ' Trim("@"c) strips '@' from both ends of the name, so "@fldProductCode"
                    ' yields "[fldProductCode] LIKE @fldProductCode" and the value stays in the
                    ' parameter.
                    alstrWhere.Add("[" & objParameter.ParameterName.Trim("@"c) & "] LIKE " & objParameter.ParameterName)
                Else
                    ' Numbers, dates, booleans and every other non-string value are matched
                    ' exactly, with no wildcard handling.
                    alstrWhere.Add("[" & objParameter.ParameterName.Trim("@"c) & "] = " & objParameter.ParameterName)
                End If
            Next

            ' Check/implement arguments
            If alstrWhere.Count > 0 Then
                ' Add WHERE clause to sql statement
                strSqlStatement &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            ' Accept only column names, each with an optional sort direction, in the sort clause
            If strOrderBy IsNot Nothing AndAlso Not IsValidOrderByClause(strOrderBy) Then
                ' The check is skipped only when strOrderBy is Nothing, in which case Nothing goes
                ' on to OrderByTerm unchanged. An empty or whitespace-only string fails the
                ' pattern and is rejected here. This exception is also caught and wrapped below.
                Throw (New ApplicationException("Invalid sort order: " & strOrderBy))
            End If

            ' add order by
            strSqlStatement &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open Sql Command
            Using cmd As New SqlCommand(strSqlStatement, scConnection)

                ' The timeout is in seconds; a query running longer fails with a SqlException,
                ' which the catch below wraps.
                cmd.CommandTimeout = 30
                ' The caller's parameter objects are bound directly. A SqlParameter can belong to
                ' only one parameter collection, so an object already added to another command
                ' cannot be passed in again.
                cmd.Parameters.AddRange(aspParams)

                ' Open Sql DataAdpater
                Using objDataAdapter As New SqlDataAdapter(cmd)

                    ' Fill dsDataSet
                    objDataAdapter.Fill(dsDataSet, "Product")

                End Using

            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not turned into an ApplicationException by
            ' the general catch that follows.
            Throw
        Catch ex As Exception
            ' Every overload uses the same "clsDbProduct.Fill" prefix, so only the stack trace
            ' shows which overload failed. The original exception is kept as the inner exception.
            Throw (New ApplicationException("clsDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose fldProductCode equals the given code, with no sort and no transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal strfldProductCode As String)
        ' All work happens inside the Try so that any SqlClient or adapter failure is wrapped in
        ' the same way as in the other overloads.
        Try

            ' Build SQL Statement
            Dim strSqlStatement As String

            ' The code is compared only through the @fldProductCode placeholder; its value is
            ' bound on the command and never spliced into the statement.
            strSqlStatement = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product] WHERE [fldProductCode] = @fldProductCode"

            ' Open Sql Command
            Using cmd As New SqlCommand(strSqlStatement, scConnection)

                ' Timeout in seconds, the same as in every other overload.
                cmd.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value, so a String code is sent
                ' as nvarchar.
                cmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                ' Open Sql DataAdpater
                Using objDataAdapter As New SqlDataAdapter(cmd)

                    ' Fill dsDataSet
                    objDataAdapter.Fill(dsDataSet, "Product")

                End Using

            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through without being wrapped.
            Throw
        Catch ex As Exception
            ' Wraps everything else with the shared message and keeps the cause as the inner
            ' exception.
            Throw (New ApplicationException("clsDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex))
        End Try
    End Sub

    ''' <summary>
    ''' Same filter as the code-only Fill, plus a caller-supplied sort. The sort text is validated
    ''' before the statement is built, so invalid input never reaches SQL Server.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldProductCode As String)
        ' The validation throw below is inside the Try, so it too is wrapped by the general catch.
        Try

            ' Accept only column names, each with an optional sort direction, in the sort clause
            If strOrderBy IsNot Nothing AndAlso Not IsValidOrderByClause(strOrderBy) Then
                ' For example, "fldProductCode;" fails the pattern because the semicolon is
                ' neither a name character nor a separator.
                Throw (New ApplicationException("Invalid sort order: " & strOrderBy))
            End If

            ' Build SQL Statement
            Dim strSqlStatement As String

            ' ORDER BY follows the fixed WHERE clause; what it sorts by is whatever OrderByTerm
            ' returns for the validated text.
            strSqlStatement = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product] WHERE [fldProductCode] = @fldProductCode ORDER BY " & OrderByTerm(strOrderBy)

            ' Open Sql Command
            Using cmd As New SqlCommand(strSqlStatement, scConnection)

                ' Timeout in seconds.
                cmd.CommandTimeout = 30
                ' Bound after the statement is built; the placeholder name in the text must match
                ' "@fldProductCode" exactly.
                cmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                ' Open Sql DataAdpater
                Using objDataAdapter As New SqlDataAdapter(cmd)

                    ' Fill dsDataSet
                    objDataAdapter.Fill(dsDataSet, "Product")

                End Using

            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through without being wrapped.
            Throw
        Catch ex As Exception
            ' The message prefix is the same as Fill's even though this is FillSort.
            Throw (New ApplicationException("clsDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole table, unsorted, on the caller's connection and transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' The caller's transaction is used for the command but is never committed or rolled back
        ' here, even on failure; that stays with the caller.
        Try

            ' Build SQL Statement
            Dim strSqlStatement As String

            ' No WHERE clause, so every Product row is loaded.
            strSqlStatement = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

            ' Open Sql Command
            Using cmd As New SqlCommand(strSqlStatement, scConnection, stTransaction)

                ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards,
                ' but leaves an already open one open, which a live transaction requires. Rows are
                ' added to an existing "Product" table; if that table has a primary key, rows with
                ' matching keys are refreshed instead of duplicated.
                cmd.CommandTimeout = 30

                ' Open Sql DataAdpater
                Using objDataAdapter As New SqlDataAdapter(cmd)

                    ' Fill dsDataSet
                    objDataAdapter.Fill(dsDataSet, "Product")

                End Using

            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through without being wrapped.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the shared message.
            Throw (New ApplicationException("clsDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole table sorted, inside the caller's transaction. The sort text is validated
    ''' before the statement is built.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' The validation throw below happens inside the Try and is wrapped like every other
        ' failure.
        Try

            ' Accept only column names, each with an optional sort direction, in the sort clause
            If strOrderBy IsNot Nothing AndAlso Not IsValidOrderByClause(strOrderBy) Then
                ' For example, "fldProductPrice DESC, fldProductCode" passes, while
                ' "fldProductPrice DESCENDING" fails because only ASC or DESC may follow a column.
                Throw (New ApplicationException("Invalid sort order: " & strOrderBy))
            End If

            ' Build SQL Statement
            Dim strSqlStatement As String

            ' No filter; the only variable part of the statement is the ORDER BY term.
            strSqlStatement = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product] ORDER BY " & OrderByTerm(strOrderBy)

            ' Open Sql Command
            Using cmd As New SqlCommand(strSqlStatement, scConnection, stTransaction)

                ' Timeout in seconds.
                cmd.CommandTimeout = 30

                ' Open Sql DataAdpater
                Using objDataAdapter As New SqlDataAdapter(cmd)

                    ' Fill dsDataSet
                    objDataAdapter.Fill(dsDataSet, "Product")

                End Using

            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through without being wrapped.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the shared message and keeps its inner exception.
            Throw (New ApplicationException("clsDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex))
        End Try
    End Sub

    ''' <summary>
    ''' Filters on every supplied parameter inside the caller's transaction. Unlike FillLikeSort,
    ''' every condition uses equality, so a string value such as "Beef%" only matches the literal
    ''' text, and the '%' is not treated as a wildcard.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' The '@' check and statement building are inside the Try, so their exceptions are wrapped
        ' too.
        Try
            ' Receives the WHERE clause only; this overload adds no ORDER BY, so row order is not
            ' defined.
            Dim strSqlStatement As String
            ' Loop variable for aspParams.
            Dim objParameter As SqlParameter

            ' Build SQL Statement
            strSqlStatement = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

            ' Dim alstrWhere new list of array
            Dim alstrWhere As New List(Of String)

            ' One AND-ed condition per parameter. An empty array loads the whole table.
            For Each objParameter In aspParams
                ' Check Parameter starts with "@"
                If objParameter.ParameterName.StartsWith("@") = False Then
                    ' Wrapped by the general catch, like every other failure.
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParameter.ParameterName))
                End If

                ' Produces "[name] = @name" after stripping '@' from both ends, whatever the
                ' value's type.
                alstrWhere.Add("[" & objParameter.ParameterName.Trim("@"c) & "] = " & objParameter.ParameterName)
            Next

            ' Check/implement arguments
            If alstrWhere.Count > 0 Then
                ' Add WHERE clause to sql statement
                strSqlStatement &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            ' Open Sql Command
            Using cmd As New SqlCommand(strSqlStatement, scConnection, stTransaction)

                ' Timeout in seconds.
                cmd.CommandTimeout = 30
                ' The same parameter objects named in the WHERE text are bound here. A parameter
                ' already held by another command's collection is refused.
                cmd.Parameters.AddRange(aspParams)

                ' Open Sql DataAdpater
                Using objDataAdapter As New SqlDataAdapter(cmd)

                    ' Fill dsDataSet
                    objDataAdapter.Fill(dsDataSet, "Product")

                End Using

            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through without being wrapped.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the shared message.
            Throw (New ApplicationException("clsDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex))
        End Try
    End Sub

    ''' <summary>
    ''' Combines the equality filter, the sort and the caller's transaction. Unlike the
    ''' transaction-only FillSort, it validates the sort text after building the WHERE clause, so a
    ''' bad '@' name is reported before a bad sort.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Every exception raised below, including the validation throws, is wrapped by the general
        ' catch.
        Try
            ' Built in three steps: the column list, then the optional WHERE clause, then ORDER
            ' BY.
            Dim strSqlStatement As String
            ' Loop variable for aspParams.
            Dim objParameter As SqlParameter

            ' Build SQL Statement
            strSqlStatement = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

            ' Dim alstrWhere new list of array
            Dim alstrWhere As New List(Of String)

            ' Same rule as the unsorted filter overload: one "=" condition per parameter, joined
            ' with AND; no parameters means no WHERE clause.
            For Each objParameter In aspParams
                ' Check Parameter starts with "@"
                If objParameter.ParameterName.StartsWith("@") = False Then
                    ' The name must start with '@' because it is used unchanged as the placeholder
                    ' in the SQL text.
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParameter.ParameterName))
                End If

                ' Equality for every value type, so no LIKE matching happens here.
                alstrWhere.Add("[" & objParameter.ParameterName.Trim("@"c) & "] = " & objParameter.ParameterName)
            Next

            ' Check/implement arguments
            If alstrWhere.Count > 0 Then
                ' Add WHERE clause to sql statement
                strSqlStatement &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            ' Accept only column names, each with an optional sort direction, in the sort clause
            If strOrderBy IsNot Nothing AndAlso Not IsValidOrderByClause(strOrderBy) Then
                ' Nothing skips this check; an empty string is rejected here.
                Throw (New ApplicationException("Invalid sort order: " & strOrderBy))
            End If

            ' add order by
            strSqlStatement &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open Sql Command
            Using cmd As New SqlCommand(strSqlStatement, scConnection, stTransaction)

                ' Timeout in seconds.
                cmd.CommandTimeout = 30
                ' Binding the caller's parameters supplies the values for the placeholders written
                ' into the WHERE clause.
                cmd.Parameters.AddRange(aspParams)

                ' Open Sql DataAdpater
                Using objDataAdapter As New SqlDataAdapter(cmd)

                    ' Fill dsDataSet
                    objDataAdapter.Fill(dsDataSet, "Product")

                End Using

            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through without being wrapped.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the shared message.
            Throw (New ApplicationException("clsDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex))
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only a comma-separated list of column references, each followed by an optional ASC
    ''' or DESC, ignoring case. For example, "[fldProductCode] desc, fldProductPrice" and
    ''' "dbo.Product.fldProductCode ASC" pass, while "", "fldProductCode DESC NULLS" and
    ''' "fldProductCode)" fail.
    ''' </summary>
    Private Shared Function IsValidOrderByClause(ByVal strOrderBy As String) As Boolean
        ' A name is either bracketed, with any characters except ']', or a run of word characters,
        ' which includes digits, so "2" also passes. Dotted parts may follow, e.g.
        ' "[Product].[fldProductCode]". At least one whitespace character must come before ASC or
        ' DESC.
        Const strColumn As String = "(?:\[[^\]]+\]|\w+)(?:\.(?:\[[^\]]+\]|\w+))*(?:\s+(?:ASC|DESC))?"
        ' "^" and "\z" anchor the match to the whole string, and "\z" does not let a trailing
        ' newline through the way "$" would. Whitespace is allowed around names and commas, so "
        ' fldProductCode ,fldProductPrice " passes, but a trailing comma or two commas in a row
        ' fail because each comma must be followed by a column.
        Return Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "\s*(?:,\s*" & strColumn & "\s*)*\z", RegexOptions.IgnoreCase)
    End Function

End Class

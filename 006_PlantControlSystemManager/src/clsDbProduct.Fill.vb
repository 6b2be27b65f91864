' Reads rows of the Product table from SQL Server into a DataSet supplied by the caller, always
' into a DataTable named "Product". Six shared methods follow one pattern: check any sort
' expression and parameter names, build a SELECT with a fixed column list, optionally add a WHERE
' clause from the SqlParameter names and an ORDER BY built through OrderByTerm, then open a
' connection from modGlobals.Connection.PcsConnectionString and let a SqlDataAdapter run the
' query. Filter conditions are joined with AND and are either equality tests or, in the Like
' variants, LIKE tests for string values; column names come from the parameter names, while the
' values travel only as parameters. These methods keep no state of their own, and each call
' creates and disposes its own connection, command and adapter. Any failure except a thread abort
' reaches the caller as an ApplicationException that wraps the original exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProduct

   '''**************************************************************************
   ''' <summary>
   '''   Fill retrieves data from table "Product" without a WHERE clause. 
   ''' </summary>
   ''' <param name="dsDataSet">Data set receiving retrieved information 
   '''   </param>
   ''' <remarks>This Sub retrieves all columns and all rows from the table.
   ''' </remarks>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

      ' Reads every row with no filter and no ORDER BY, so rows come back in whatever order the
      ' server returns, and that order is not guaranteed. When no parameters are passed, VB
      ' overload resolution picks this Sub over the ParamArray Fill, because a candidate that
      ' needs no ParamArray expansion wins; both would send the same SQL anyway. Everything from
      ' building the statement to the adapter call sits inside the Try, so the Catch at the end
      ' wraps any failure.
      Try

         ' ------------------------------------------------------------------------
         ' Compose SQL Statement
         ' ------------------------------------------------------------------------

         Dim strSQL As String = _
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

         ' ------------------------------------------------------------------------
         ' Open connection.
         ' ------------------------------------------------------------------------
         Using cnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            ' The connection is opened explicitly before the adapter runs. SqlDataAdapter.Fill
            ' leaves an open connection open and only opens and closes a connection it finds
            ' closed. If the server cannot be reached, a SqlException is raised here and the Catch
            ' wraps it.
            cnDB.Open()

            ' ------------------------------------------------------------------------
            ' Create Select command.
            ' ------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnDB)

               ' Thirty seconds, the same as the SqlCommand default; a query that runs longer
               ' fails with a timeout SqlException, which the Catch wraps. A full read of a large
               ' Product table must finish within this limit.
               cmdSelect.CommandTimeout = 30

               ' ------------------------------------------------------------------------
               ' Execute query.
               ' ------------------------------------------------------------------------
               Using daData As New SqlClient.SqlDataAdapter(cmdSelect)

                  ' The adapter runs the SELECT and loads the result into the DataTable named
                  ' "Product". If the DataSet has no table by that name, one is created with its
                  ' columns in SELECT order. If the table already exists, the rows are added to
                  ' it: without a primary key on that DataTable, two calls leave every row in it
                  ' twice, and with a primary key the matching rows are updated in place. Clear
                  ' the table first if only the fresh result is wanted.
                  daData.Fill(dsDataSet, "Product")

               End Using
            End Using

            ' Close returns the connection to the pool as soon as the read is done, and End Using
            ' then disposes it. If an exception is thrown, this line is skipped and disposal alone
            ' still releases the connection.
            cnDB.Close()
         End Using

      Catch exSQL As System.Threading.ThreadAbortException
         ' A thread abort is rethrown as it is, so the general Catch below does not wrap it in an
         ' ApplicationException. This Catch must stay first, because VB tests Catch clauses in
         ' order and Exception would match the abort too.
         Throw

      Catch exSQL As Exception
         ' Every other failure, from opening the connection to filling the table, becomes an
         ' ApplicationException whose message is this prefix followed by the original message. The
         ' original is kept as InnerException, so callers can still inspect a SqlException and its
         ' error number.
         Throw New ApplicationException( _
               "clsDbProduct.Fill: Error retrieving data from " & _
               "table ""Product"": " & _
               exSQL.Message, exSQL)

   End Try
   End Sub 'Fill

   '''**************************************************************************
   ''' <summary>
   '''   FillSort retrieves data from table "Product" without a WHERE clause. 
   ''' </summary>
   ''' <param name="dsDataSet">Data set receiving retrieved information 
   '''   </param>
   ''' <remarks>This Sub retrieves all columns for all records sorted as given 
   '''   in the strOrderBy parameter.</remarks>
   Friend Shared Sub FillSort( _
         ByVal dsDataSet As DataSet, _
         ByVal strOrderBy As String)

      ' Reads all rows with the same column list as Fill and adds only an ORDER BY built from the
      ' caller's expression. The expression is pasted into the SQL text, because column names
      ' cannot be passed as parameter values. That is why it is checked against
      ' SortListOrBlankPattern before any SQL is built or any connection is opened. When only a
      ' string argument is given, overload resolution picks this Sub over the ParamArray FillSort,
      ' which would produce the same statement with no filter.
      Try

         ' Validate sort expression
         If Not System.Text.RegularExpressions.Regex.IsMatch( _
               If(strOrderBy, ""), SortListOrBlankPattern) Then
            ' Only word characters, whitespace, square brackets, dots and commas pass. For
            ' example, "[fldProductDescription] ASC, fldProductCode" passes, while anything
            ' containing a quote, semicolon, parenthesis or hyphen fails. Nothing is treated as an
            ' empty string and passes the check. This throw is inside the Try, so it reaches the
            ' caller wrapped in a second ApplicationException.
            Throw New ApplicationException( _
                  "Invalid ORDER BY expression: " & strOrderBy)
         End If

         ' ------------------------------------------------------------------------
         ' Compose SQL Statement
         ' ------------------------------------------------------------------------

         Dim strSQL As String = _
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
               "ORDER BY " & OrderByTerm(strOrderBy)

         ' ------------------------------------------------------------------------
         ' Open connection.
         ' ------------------------------------------------------------------------
         Using cnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            ' Opened before the adapter runs, as in Fill. A failed sort check never gets this far,
            ' so a rejected expression costs no trip to the database.
            cnDB.Open()

            ' ------------------------------------------------------------------------
            ' Create Select command.
            ' ------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnDB)

               ' The same thirty-second limit as Fill applies; sorting takes server time, and that
               ' time counts toward the limit.
               cmdSelect.CommandTimeout = 30

               ' ------------------------------------------------------------------------
               ' Execute query.
               ' ------------------------------------------------------------------------
               Using daData As New SqlClient.SqlDataAdapter(cmdSelect)

                  ' Rows arrive in the requested order and are added to the "Product" DataTable in
                  ' that order. If the table already holds rows from an earlier call, the new rows
                  ' are placed after them, so the whole DataTable is only guaranteed to be sorted
                  ' when it was empty beforehand.
                  daData.Fill(dsDataSet, "Product")

               End Using
            End Using

            ' Releases the connection once the data is loaded; if Fill throws, the Using block
            ' still disposes it.
            cnDB.Close()
         End Using

      Catch exSQL As System.Threading.ThreadAbortException
         ' Kept ahead of the general Catch for the same reason as in Fill, so that a thread abort
         ' is never wrapped.
         Throw

      Catch exSQL As Exception
         ' Wraps everything else, including the exception thrown for a rejected sort expression.
         ' In that case the caller sees the prefix, then "Invalid ORDER BY expression: ", then the
         ' rejected text. All six methods use the same prefix text, and the stack trace of the
         ' InnerException shows where the failure happened.
         Throw New ApplicationException( _
               "clsDbProduct.Fill: Error retrieving data from " & _
               "table ""Product"": " & _
               exSQL.Message, exSQL)

   End Try
   End Sub 'FillSort

   '''**************************************************************************
   ''' <summary>
   '''   Fill retrieves data from table "Product" WITH a WHERE clause. 
   ''' </summary>
   ''' <param name="dsDataSet">the dataset where the data is to be filled.
   ''' </param>
   ''' <param name="aspParams">array of Sql parameters</param>
   ''' <remarks>
   '''   This Sub retrieves all columns for all records fulfilling the 
   '''   SQL WHERE condition. The WHERE condition is built from the given 
   '''   parameters. NOTE: Only Parameters present are included in the WHERE 
   '''   condition.
   ''' </remarks>
   Friend Shared Sub Fill( _
         ByVal dsDataSet As DataSet, _
         ByVal ParamArray aspParams() As SqlParameter)

      ' Filters the Product table with one equality test per SqlParameter, joined with AND. Each
      ' parameter name also serves as the column name: "@fldSpecieCode" gives the condition
      ' [fldSpecieCode] = @fldSpecieCode, and the value is sent separately as a parameter instead
      ' of being written into the SQL. Because the names are placed into the statement, they must
      ' match real columns; an unknown name passes the '@' check and only fails when the server
      ' rejects the query. An explicitly empty array gives no WHERE clause, so every row is
      ' returned.
      Try

         ' Variable for dynamic query composing
         Dim aList As New List(Of String)

         ' ------------------------------------------------------------------------
         ' Compose SQL Statement
         ' ------------------------------------------------------------------------
         Dim strSQL As String = _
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

         ' Create WHERE condition with parameters given, step by step
         For Each spParam As SqlParameter In aspParams
            ' The leading '@' is required because each name is used twice: once with the '@'
            ' removed as the column name, and once in full as the placeholder. Without the '@',
            ' the placeholder would be a bare column name, and the condition would compare the
            ' column with itself instead of with a parameter. The check runs before anything is
            ' sent, so a bad name never reaches the server.
            If Not spParam.ParameterName.StartsWith("@") Then
               ' Thrown inside the Try, so the caller receives it wrapped by the Catch at the end
               ' of this Sub, with this text after the standard prefix. Earlier parameters in the
               ' array have already been added to aList, but nothing has been run.
               Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & spParam.ParameterName)
            End If

            ' Trim removes '@' from both ends of the name, so "@fldProductCode" gives
            ' "[fldProductCode] = @fldProductCode". The square brackets quote the column name,
            ' which also allows names that would otherwise clash with reserved words. The
            ' placeholder is left as it was given, because it refers to the SqlParameter that is
            ' added to the command below.
            aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                  "] = " & spParam.ParameterName)
         Next

         ' Add WHERE condition, if any
         If aList.Count > 0 Then
            ' AND means each extra parameter narrows the result: two parameters give "WHERE [a] =
            ' @a AND [b] = @b", and only rows that satisfy both are returned. When the list is
            ' empty, this If leaves the statement without a WHERE, so no empty WHERE clause is
            ' produced.
            strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
         End If

         ' ------------------------------------------------------------------------
         ' Open connection.
         ' ------------------------------------------------------------------------
         Using cnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            ' Opened only after every parameter name has passed the check above.
            cnDB.Open()

            ' ------------------------------------------------------------------------
            ' Create Select command.
            ' ------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnDB)

               ' Thirty seconds, as in the unfiltered reads.
               cmdSelect.CommandTimeout = 30

               ' The values are attached here, under the names already written into the WHERE
               ' text. Each @name placeholder has a matching parameter because both come from the
               ' same array. A SqlParameter can belong to only one parameter collection, so the
               ' caller must not pass parameters that are already attached to another command.
               cmdSelect.Parameters.AddRange(aspParams)

               ' ------------------------------------------------------------------------
               ' Execute query.
               ' ------------------------------------------------------------------------
               Using daData As New SqlClient.SqlDataAdapter(cmdSelect)

                  ' Only rows that meet all conditions are loaded into the "Product" DataTable,
                  ' and they are added to any rows it already holds, as in the unfiltered Fill.
                  daData.Fill(dsDataSet, "Product")

               End Using
            End Using

            ' Returns the connection before the Using block disposes it.
            cnDB.Close()
         End Using

      Catch exSQL As System.Threading.ThreadAbortException
         ' Thread aborts pass through without being wrapped, because this Catch comes before the
         ' general one.
         Throw

      Catch exSQL As Exception
         ' Wraps a missing '@' error, an unknown column reported by the server, a parameter value
         ' that cannot be converted, a timeout and a connection failure in the same way. The cause
         ' is kept as InnerException.
         Throw New ApplicationException( _
               "clsDbProduct.Fill: Error retrieving data from " & _
               "table ""Product"": " & _
               exSQL.Message, exSQL)

   End Try
   End Sub 'Fill

   '''**************************************************************************
   ''' <summary>
   '''   Fill retrieves data from table "Product" WITH a WHERE clause. 
   ''' </summary>
   ''' <param name="dsDataSet">the dataset where the data is to be filled.
   ''' </param>
   ''' <param name="strOrderBy">Order by expression.</param>
   ''' <param name="aspParams">array of Sql parameters</param>
   ''' <remarks>
   '''   This Sub retrieves all columns for all records fulfilling the 
   '''   SQL WHERE condition sorted as given in the strOrderBy parameter. 
   '''   The WHERE condition is built from the given 
   '''   parameters. NOTE: Only Parameters present are included in the WHERE 
   '''   condition.
   ''' </remarks>
   Friend Shared Sub FillSort( _
         ByVal dsDataSet As DataSet, _
         ByVal strOrderBy As String, _
         ByVal ParamArray aspParams() As SqlParameter)

      ' Combines the parameter-based equality filter of the ParamArray Fill with the ORDER BY of
      ' FillSort. Both inputs are checked before any connection opens: first the sort expression,
      ' then each parameter name in array order, so when both are wrong the sort error is the one
      ' reported. For example, strOrderBy "fldProductDescription" with @fldProductActive gives
      ' "... WHERE [fldProductActive] = @fldProductActive ORDER BY ", followed by the text
      ' OrderByTerm returns for that expression.
      Try

         ' Variable for dynamic query composing
         Dim aList As New List(Of String)

         ' Validate sort expression
         If Not System.Text.RegularExpressions.Regex.IsMatch( _
               If(strOrderBy, ""), SortListOrBlankPattern) Then
            ' The check is the same as in FillSort. Only letters, digits, underscores, whitespace,
            ' brackets, dots and commas are allowed; an empty expression leaves the rows unsorted.
            ' The exception is wrapped by the Catch below.
            Throw New ApplicationException( _
                  "Invalid ORDER BY expression: " & strOrderBy)
         End If

         ' ------------------------------------------------------------------------
         ' Compose SQL Statement
         ' ------------------------------------------------------------------------
         Dim strSQL As String = _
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

         ' Create WHERE condition with parameters given, step by step
         For Each spParam As SqlParameter In aspParams
            ' The same '@' rule as in Fill applies; by this point the sort expression has already
            ' passed its check.
            If Not spParam.ParameterName.StartsWith("@") Then
               ' Wrapped by the Catch like every error in this Sub, so the caller cannot tell it
               ' apart from a database failure by the outer exception type. Only the message text
               ' shows the difference, or the InnerException, which is an ApplicationException
               ' here instead of a SqlException.
               Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & spParam.ParameterName)
            End If

            ' Always an equality test, whatever the type of the value; FillLikeSort is the variant
            ' that uses pattern matching for strings.
            aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                  "] = " & spParam.ParameterName)
         Next

         ' Add WHERE condition, if any
         If aList.Count > 0 Then
            ' WHERE must be added before ORDER BY because SQL Server requires that clause order.
            ' Adding the ORDER BY above this block would give a syntax error whenever a filter is
            ' present.
            strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
         End If

         ' Add ORDER BY clause
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

         ' ------------------------------------------------------------------------
         ' Open connection.
         ' ------------------------------------------------------------------------
         Using cnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            ' Opened only after both checks have passed and the full statement is ready.
            cnDB.Open()

            ' ------------------------------------------------------------------------
            ' Create Select command.
            ' ------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnDB)

               ' The same thirty-second limit applies, and the filter and the sort together must
               ' finish within it.
               cmdSelect.CommandTimeout = 30

               ' Attaches the filter values; the ORDER BY text has no placeholders, so it needs no
               ' parameters.
               cmdSelect.Parameters.AddRange(aspParams)

               ' ------------------------------------------------------------------------
               ' Execute query.
               ' ------------------------------------------------------------------------
               Using daData As New SqlClient.SqlDataAdapter(cmdSelect)

                  ' Loads the filtered and sorted rows into "Product", after any rows the table
                  ' already holds.
                  daData.Fill(dsDataSet, "Product")

               End Using
            End Using

            ' Returns the connection early; End Using still disposes it.
            cnDB.Close()
         End Using

      Catch exSQL As System.Threading.ThreadAbortException
         ' Rethrows thread aborts unchanged, as in the other methods.
         Throw

      Catch exSQL As Exception
         ' Wraps both kinds of check failure and all database errors under the same prefix, with
         ' the cause kept as InnerException.
         Throw New ApplicationException( _
               "clsDbProduct.Fill: Error retrieving data from " & _
               "table ""Product"": " & _
               exSQL.Message, exSQL)

   End Try
   End Sub 'FillSort

   '''**************************************************************************
   ''' <summary>
   '''   Fill retrieves data from table "Product" WITH a WHERE clause 
   '''   using LIKE comparisons. 
   ''' </summary>
   ''' <param name="dsDataSet">The dataset where the data is to be filled.
   ''' </param>
   ''' <param name="aspParams">Array of Sql parameters</param>
   ''' <remarks>
   '''   This Sub retrieves all columns for all records fulfilling the 
   '''   SQL WHERE condition. The WHERE condition is built from the given 
   '''   parameters using LIKE comparisons for parameter values of type String 
   '''   and normal equality comparisons for all other parameters. 
   '''   NOTE: Only Parameters present are included in the WHERE condition.
   ''' </remarks>
   Friend Shared Sub FillLike( _
         ByVal dsDataSet As DataSet, _
         ByVal ParamArray aspParams() As SqlParameter)

      ' Works like the ParamArray Fill, but the comparison depends on each parameter's Value at
      ' run time: a String value gives LIKE, and anything else gives =. The method adds no
      ' wildcards, so the caller puts them in the value. For example, @fldProductDescription with
      ' Value "%ABC%" matches descriptions that contain ABC, while "ABC" with no wildcard is
      ' compared as plain text with no pattern. The choice looks at Value, not at SqlDbType, so a
      ' parameter typed NVarChar that holds DBNull.Value still gets =.
      Try

         ' Variable for dynamic query composing
         Dim aList As New List(Of String)

         ' ------------------------------------------------------------------------
         ' Compose SQL Statement
         ' ------------------------------------------------------------------------
         Dim strSQL As String = _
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

         ' Create WHERE condition with parameters given, step by step
         For Each spParam As SqlParameter In aspParams
            ' The same name check as in Fill; it runs before the type test below.
            If Not spParam.ParameterName.StartsWith("@") Then
               ' Reaches the caller wrapped by this Sub's Catch, before any query has run.
               Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & spParam.ParameterName)
            End If

            ' Use LIKE for string comparisons, normal equality comparisions
            ' for all other types
            If TypeOf spParam.Value Is String Then
               ' A String value gives a pattern test; for example "[fldProductCode] LIKE
               ' @fldProductCode" with Value "12%" selects codes that start with 12. SQL Server
               ' treats %, _ and square brackets in the value as pattern characters, so a literal
               ' % or _ in the search text must be escaped by the caller.
               aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] LIKE " & spParam.ParameterName)
            Else
               ' Non-string values land here, including Nothing and DBNull.Value, because TypeOf
               ' ... Is String is False for both. A DBNull value gives "= NULL", which matches no
               ' row under the ANSI_NULLS ON setting that SqlClient connections use by default.
               aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & spParam.ParameterName)
            End If
         Next

         ' Add WHERE condition, if any
         If aList.Count > 0 Then
            ' Mixed conditions are joined with AND; for example, a String parameter and an Integer
            ' parameter give "WHERE [a] LIKE @a AND [b] = @b".
            strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
         End If

         ' ------------------------------------------------------------------------
         ' Open connection.
         ' ------------------------------------------------------------------------
         Using cnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            ' Opened only after the whole WHERE text has been built.
            cnDB.Open()

            ' ------------------------------------------------------------------------
            ' Create Select command.
            ' ------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnDB)

               ' A LIKE pattern that starts with % cannot use an index seek, so the server scans
               ' instead, which makes this limit easier to reach than with the equality filters.
               cmdSelect.CommandTimeout = 30

               ' The values, including the patterns, are sent as parameters, so SQL Server never
               ' parses the pattern text as part of the statement.
               cmdSelect.Parameters.AddRange(aspParams)

               ' ------------------------------------------------------------------------
               ' Execute query.
               ' ------------------------------------------------------------------------
               Using daData As New SqlClient.SqlDataAdapter(cmdSelect)

                  ' Matching rows are added to the "Product" DataTable, as in the other methods.
                  daData.Fill(dsDataSet, "Product")

               End Using
            End Using

            ' Returns the connection early; End Using still disposes it if anything above throws.
            cnDB.Close()
         End Using

      Catch exSQL As System.Threading.ThreadAbortException
         ' Thread aborts are rethrown without being wrapped.
         Throw

      Catch exSQL As Exception
         ' Every other error, including the '@' check, is wrapped under the common prefix with the
         ' original kept as InnerException.
         Throw New ApplicationException( _
               "clsDbProduct.Fill: Error retrieving data from " & _
               "table ""Product"": " & _
               exSQL.Message, exSQL)

   End Try
   End Sub 'FillLike

   '''**************************************************************************
   ''' <summary>
   '''   Fill retrieves data from table "Product" WITH a WHERE clause 
   '''   using LIKE comparisons. 
   ''' </summary>
   ''' <param name="dsDataSet">the dataset where the data is to be filled.
   ''' </param>
   ''' <param name="strOrderBy">Order by expression.</param>
   ''' <param name="aspParams">array of Sql parameters</param>
   ''' <remarks>
   '''   This Sub retrieves all columns for all records fulfilling the 
   '''   SQL WHERE condition sorted as given in the strOrderBy parameter. 
   '''   The WHERE condition is built from the given 
   '''   parameters using LIKE comparisons for parameter values of type String 
   '''   and normal equality comparisons for all other parameters. 
   '''   NOTE: Only Parameters present are included in the WHERE condition.
   ''' </remarks>
   Friend Shared Sub FillLikeSort( _
         ByVal dsDataSet As DataSet, _
         ByVal strOrderBy As String, _
         ByVal ParamArray aspParams() As SqlParameter)

      ' Combines FillLike's choice of LIKE or = for each parameter with the ORDER BY of FillSort.
      ' The sort expression is checked first, before the loop looks at any parameter, and the
      ' statement is built in the order SELECT, WHERE, ORDER BY. For example, strOrderBy
      ' "fldProductCode" with @fldProductDescription = "%ABC%" and @fldProductActive = True gives
      ' "WHERE [fldProductDescription] LIKE @fldProductDescription AND [fldProductActive] =
      ' @fldProductActive", followed by ORDER BY and the text OrderByTerm returns.
      Try

         ' Variable for dynamic query composing
         Dim aList As New List(Of String)

         ' Validate sort expression
         If Not System.Text.RegularExpressions.Regex.IsMatch( _
               If(strOrderBy, ""), SortListOrBlankPattern) Then
            ' The same character check as the other sort methods applies, and an empty expression
            ' still passes it and leaves the rows unsorted.
            Throw New ApplicationException( _
                  "Invalid ORDER BY expression: " & strOrderBy)
         End If

         ' ------------------------------------------------------------------------
         ' Compose SQL Statement
         ' ------------------------------------------------------------------------
         Dim strSQL As String = _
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

         ' Create WHERE condition with parameters given, step by step
         For Each spParam As SqlParameter In aspParams
            ' The same '@' check as in the other filtered methods; the sort expression has already
            ' been accepted by now.
            If Not spParam.ParameterName.StartsWith("@") Then
               ' Wrapped by the Catch of this Sub, with no connection opened yet.
               Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & spParam.ParameterName)
            End If

            ' Use LIKE for string comparisons, normal equality comparisions
            ' for all other types
            If TypeOf spParam.Value Is String Then
               ' String values get LIKE, with any wildcards supplied by the caller inside the
               ' value.
               aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] LIKE " & spParam.ParameterName)
            Else
               ' Every other value, including DBNull.Value and Nothing, gets an equality test.
               aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                     "] = " & spParam.ParameterName)
            End If
         Next

         ' Add WHERE condition, if any
         If aList.Count > 0 Then
            ' The WHERE text is finished before the ORDER BY is added below, which keeps the
            ' clause order SQL Server requires.
            strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
         End If

         ' Add ORDER BY clause
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

         ' ------------------------------------------------------------------------
         ' Open connection.
         ' ------------------------------------------------------------------------
         Using cnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            ' Opened only after the sort check, the name checks and the full statement are done.
            cnDB.Open()

            ' ------------------------------------------------------------------------
            ' Create Select command.
            ' ------------------------------------------------------------------------
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnDB)

               ' Pattern matching and sorting together must finish within these thirty seconds.
               cmdSelect.CommandTimeout = 30

               ' Attaches the filter values and patterns; the ORDER BY text has no placeholders
               ' and needs no parameters.
               cmdSelect.Parameters.AddRange(aspParams)

               ' ------------------------------------------------------------------------
               ' Execute query.
               ' ------------------------------------------------------------------------
               Using daData As New SqlClient.SqlDataAdapter(cmdSelect)

                  ' Matching rows arrive sorted and are added after any rows already in the
                  ' "Product" DataTable.
                  daData.Fill(dsDataSet, "Product")

               End Using
            End Using

            ' Returns the connection early; End Using still disposes it.
            cnDB.Close()
         End Using

      Catch exSQL As System.Threading.ThreadAbortException
         ' Thread aborts pass through unchanged, ahead of the general Catch.
         Throw

      Catch exSQL As Exception
         ' Wraps both kinds of check failure and all database errors under the same prefix used by
         ' the other five methods, with the cause kept as InnerException.
         Throw New ApplicationException( _
               "clsDbProduct.Fill: Error retrieving data from " & _
               "table ""Product"": " & _
               exSQL.Message, exSQL)

   End Try
   End Sub 'FillLikeSort

End Class

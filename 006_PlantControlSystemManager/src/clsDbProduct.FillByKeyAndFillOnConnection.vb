' Reads rows of the Product table into the "Product" DataTable of a caller's DataSet, with
' overloads that differ in how the connection is obtained and how rows are filtered and ordered.
' Every method builds the same fixed column list, then adds an optional WHERE and ORDER BY and
' hands the command to a SqlDataAdapter, so repeated calls add to the same table. The two
' overloads keyed on a product code open and dispose their own connection from
' modGlobals.Connection.PcsConnectionString. The others use a connection the caller supplies. Sort
' clauses are checked against SortListPattern before they are put into the SQL text. Any failure
' other than a thread abort is rethrown as an ApplicationException with the "clsDbProduct.Fill"
' prefix and the original exception as its InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProduct
#Region " Select Statements "

#Region " Fill Records "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a dataset with all the records from the product
    ''' table matching the requested primary key values.  The
    ''' records will be appended to the existing dataset so
    ''' it is important that the dataset not contain any
    ''' records that match primary key values or duplicate
    ''' records will occur.
    ''' </summary>
    ''' <param name="dsDataSet">An instance
    ''' of the <see cref="DataSet">DataSet</see> to fill.</param>
    ''' <param name="strfldProductCode">fldProductCode</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal strfldProductCode As String)

        'create and execute the command using a new connection
        Try
            'create the select sql
            Dim strSql As String = "SELECT " & _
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
                        "WHERE [fldProductCode] = @fldProductCode"

            'create and execute the command
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the command and adapter are built.
                ' SqlDataAdapter.Fill would open a closed connection by itself, but opening it
                ' here makes a bad connection string or an unreachable server fail at this step.
                ' That failure is inside the Try, so it is reported through the same wrapped
                ' ApplicationException as a query error.
                scConnection.Open()
                ' The command text holds only the placeholder @fldProductCode and never the code
                ' itself, so any character in the product code, quotes included, reaches the
                ' server as a value. The nested Using blocks release the adapter, the command and
                ' the connection in the reverse of their creation order, and they do this also
                ' when Fill throws.
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' Thirty seconds is SqlCommand's default, so this line has no effect until the
                    ' number is changed; a query that runs longer raises a SqlException, which the
                    ' general handler below wraps. AddWithValue infers the parameter type from the
                    ' .NET String. If strfldProductCode is Nothing, the parameter has no value,
                    ' the server reports it as not supplied, and that error is wrapped too.
                    scCommand.CommandTimeout = 30

                    'add the parameters for this record
                    scCommand.Parameters.AddWithValue("@fldProductCode", _
                        strfldProductCode)

                    'ready the adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'execute the statement
                        sdaAdapter.Fill(dsDataSet, "Product")

                    End Using
                End Using
                ' Closing here returns the connection to the pool as soon as the rows are read.
                ' The enclosing Using disposes the connection anyway, and that disposal also
                ' covers the path where Open or Fill throws and this line is skipped.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort is caught ahead of the general handler and rethrown unchanged, so it
            ' keeps its type and is not reported as a data error. ThreadAbortException derives
            ' from Exception, so if this block were moved below the general one, the abort would
            ' be wrapped in an ApplicationException like any query failure.
            Throw

        Catch ex As Exception

            'an error occured
            Throw New ApplicationException("clsDbProduct.Fill: " & _
                    "Error retrieving data from table ""Product"": " & _
                    ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a dataset with all the records from the product
    ''' table matching the requested primary key values, sorted by the
    ''' sort parameter.  The records will be appended to the 
    ''' existing dataset so it is important that the dataset not contain 
    ''' any records that match primary key values or duplicate
    ''' records will occur.
    ''' </summary>
    ''' <param name="dsDataSet">An instance
    ''' of the <see cref="DataSet">DataSet</see> to fill.</param>
    ''' <param name="strOrderBy">Sort constraint.</param>
    ''' <param name="strfldProductCode">fldProductCode</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal strfldProductCode As String)

        'create and execute the command using a new connection
        Try
            'only column names, brackets, commas and sort directions are allowed
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListPattern) Then
                ' The check accepts only column names, each with an optional ASC or DESC. For
                ' example, "[fldProductDescription] DESC, fldProductCode" passes, while
                ' "LEN(fldProductDescription)" fails on its parentheses. Nothing and an empty
                ' string also fail, because the pattern needs at least one character. A clause
                ' that is well formed but names an unknown column passes here and fails at the
                ' server. The exception is raised inside the Try, so callers receive it wrapped
                ' with the "clsDbProduct.Fill" prefix, with this message inside.
                Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
            End If

            'create the select sql
            Dim strSql As String = "SELECT " & _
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
                        "WHERE [fldProductCode] = @fldProductCode " & _
                        "ORDER BY " & strOrderBy

            'create and execute the command
            Using scConnection As New SqlConnection( _
                modGlobals.Connection.PcsConnectionString)
                ' The connection is opened only after the sort check above has passed, so a
                ' rejected clause costs no round trip to the server and never opens a connection.
                scConnection.Open()
                ' The product code travels as a parameter, but the ORDER BY text is part of the
                ' command string, because a SQL parameter can supply only a value and cannot name
                ' a column to sort by. That is why the clause has to pass the pattern check before
                ' this command is built.
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' Sorting happens on the server, and the adapter adds rows to the DataTable in
                    ' the order it receives them. Rows already in the Product table from earlier
                    ' calls keep their positions, so the table is in the requested order as a
                    ' whole only when it starts empty.
                    scCommand.CommandTimeout = 30

                    'add the parameters for this record
                    scCommand.Parameters.AddWithValue("@fldProductCode", _
                        strfldProductCode)

                    'ready the adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        'execute the statement
                        sdaAdapter.Fill(dsDataSet, "Product")

                    End Using
                End Using
                ' This explicit Close and the Using disposal do the same work on the normal path.
                ' When the query fails, only the disposal runs, and it is what releases the
                ' connection.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Every failure in this method reaches the general handler below and is rewrapped,
            ' including the sort-clause rejection thrown at the top of the Try. Only a thread
            ' abort escapes with its own type. The wrapper keeps the "clsDbProduct.Fill" prefix
            ' although this method is FillSort.
            Throw

        Catch ex As Exception

            'an error occured
            Throw New ApplicationException("clsDbProduct.Fill: " & _
                    "Error retrieving data from table ""Product"": " & _
                    ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Fills a dataset with all records from the product table.  
    ''' </summary>
    ''' <param name="dsDataSet">An instance
    '''     of a strongly-typed <see cref="DataSet">DataSet</see> to 
    '''     fill.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection)

        ' The connection belongs to the caller and is neither opened nor disposed here.
        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, but it
        ' leaves an open connection open, so a caller can keep one connection open across several
        ' fills. If the connection is Nothing, Fill throws because the command has no connection,
        ' and the handler below wraps that error like any other.
        Try
            'create the select sql
            Dim strSql As String = "SELECT " & _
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

            'create and execute the command
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' With no WHERE clause, every Product row is loaded. If the dataset's Product
                ' DataTable has no primary key, calling this twice adds all the rows a second
                ' time. If it has a primary key, rows with matching keys are refreshed in place.
                scCommand.CommandTimeout = 30

                'ready the adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'execute the statement
                    sdaAdapter.Fill(dsDataSet, "Product")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Callers that need the underlying SqlException, for example to read its Number, find
            ' it as the InnerException of the wrapper thrown below. The thread abort is the only
            ' exception passed through without the wrapper.
            Throw

        Catch ex As Exception

            'an error occured
            Throw New ApplicationException("clsDbProduct.Fill: " & _
                    "Error retrieving data from table ""Product"": " & _
                    ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a dataset with all the records from the product
    ''' table sorted by the provided sort clause.
    ''' </summary>
    ''' <param name="dsDataSet">An instance
    ''' of the <see cref="DataSet">DataSet</see> to fill.</param>
    ''' <param name="strOrderBy">Sort constraint.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection)

        ' The sort check runs before any command is created, so a rejected clause never touches
        ' the caller's connection, whatever state that connection is in.
        Try
            'only column names, brackets, commas and sort directions are allowed
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListPattern) Then
                ' The message includes the clause exactly as given. When strOrderBy is Nothing,
                ' the message shows it as an empty string, because VB's & operator treats Nothing
                ' as empty. The handler at the end of this method then wraps this message.
                Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
            End If

            'create the select sql
            Dim strSql As String = "SELECT " & _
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
                        "ORDER BY " & strOrderBy

            'create and execute the command
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' The server decides the order among rows that tie on the sort columns. A clause
                ' such as "fldProductActive" alone therefore gives no fixed order within each
                ' group. Adding fldProductCode as a second key makes the order repeatable.
                scCommand.CommandTimeout = 30

                'ready the adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'execute the statement
                    sdaAdapter.Fill(dsDataSet, "Product")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Passed through unwrapped, so a caller handling ApplicationException cannot mistake
            ' an aborting thread for a failed query.
            Throw

        Catch ex As Exception

            'an error occured
            Throw New ApplicationException("clsDbProduct.Fill: " & _
                    "Error retrieving data from table ""Product"": " & _
                    ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Filters Product by exact equality on one column per parameter, where the column is named by
    ''' the parameter's own name without its '@', and fills the dataset through the caller's
    ''' connection. Several parameters are combined with AND, so a row must match all of them. With
    ''' no parameters, the whole table is read, the same as the two-argument Fill. An existing
    ''' SqlParameter() array can also be passed in place of separate arguments.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlConnection, _
                            ByVal ParamArray aspParams() As SqlParameter)

        ' Everything from the name check to the adapter runs inside this Try. A malformed
        ' parameter name is therefore reported with the same "clsDbProduct.Fill" prefix and
        ' wrapper as a database error.
        Try
            'create the select sql
            Dim strSql As String = "SELECT " & _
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

            'create the command
            Dim alParams As New List(Of String)

            ' Each parameter adds one condition, in the order the parameters were passed. For
            ' parameters named "@fldProductActive" and "@fldProductTypeID", the list becomes
            ' "[fldProductActive] = @fldProductActive" and "[fldProductTypeID] =
            ' @fldProductTypeID". When the method is called with no parameters, the array is empty
            ' and the loop does nothing.
            For Each parameter As SqlParameter In aspParams

                ' The leading '@' is required because one name serves two roles: it is the
                ' placeholder in the SQL text, and after trimming it is the column name. A name
                ' such as "fldProductCode" would produce "[fldProductCode] = fldProductCode",
                ' which compares the column with itself instead of with a value.
                If parameter.ParameterName.StartsWith("@") = False Then
                    ' This is thrown before any command exists, so the connection is never used
                    ' for a malformed call. The message names the offending parameter, and the
                    ' handler below wraps it.
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & parameter.ParameterName)
                End If

                ' Trim('@'c) removes '@' from both ends, so "@fldProductCode" yields the column
                ' name fldProductCode. The brackets let that name stand as an identifier even if
                ' it is a reserved word. The column name goes straight into the SQL text, so each
                ' parameter must be named after a real Product column, or the server rejects the
                ' statement.
                alParams.Add("[" & parameter.ParameterName.Trim("@"c) & _
                    "] = " & parameter.ParameterName)

            Next
            ' Join places " AND " only between items, so one parameter gives a single condition,
            ' and no parameters leaves out the WHERE and returns the whole table. The leading
            ' space in " WHERE " is needed because the base text ends at "FROM [Product]" with no
            ' trailing space. With the two example parameters, the statement ends "FROM [Product]
            ' WHERE [fldProductActive] = @fldProductActive AND [fldProductTypeID] =
            ' @fldProductTypeID".
            If alParams.Count > 0 Then strSql &= " WHERE " & Join(alParams.ToArray, " AND ")

            'create and execute the command
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' The caller's own SqlParameter objects are attached to this command as they are,
                ' so their values and declared types decide how each comparison is sent. ADO.NET
                ' allows a SqlParameter in only one command's collection at a time, so AddRange
                ' fails for instances still attached to another command.
                scCommand.CommandTimeout = 30

                'add the parameters for this record
                scCommand.Parameters.AddRange(aspParams)

                'ready the adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'execute the statement
                    sdaAdapter.Fill(dsDataSet, "Product")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown unchanged, so that only query and validation failures receive the
            ' "clsDbProduct.Fill" wrapper.
            Throw

        Catch ex As Exception

            'an error occured
            Throw New ApplicationException("clsDbProduct.Fill: " & _
                    "Error retrieving data from table ""Product"": " & _
                    ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Combines the equality filter of the ParamArray Fill with a checked ORDER BY clause, reading
    ''' through the caller's connection. The sort clause comes before the parameters because a
    ''' ParamArray must be the last argument. With no parameters, the result is the whole table in
    ''' the requested order.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter)

        ' The sort clause is checked before the parameter loop. A bad clause is therefore the
        ' error reported even when a parameter name is also malformed.
        Try
            'only column names, brackets, commas and sort directions are allowed
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListPattern) Then
                ' Both Nothing and an empty string fail the pattern and end up here, so this
                ' overload cannot fetch rows unsorted. The ParamArray Fill above is the form
                ' without an ORDER BY.
                Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
            End If

            'create the select sql
            Dim strSql As String = "SELECT " & _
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

            'create the command
            Dim alParams As New List(Of String)

            ' Builds one bracketed column equality per parameter, in the same way as the
            ' ParamArray Fill. The order of the parameters changes only the text of the WHERE
            ' clause, not which rows match.
            For Each parameter As SqlParameter In aspParams

                If parameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & parameter.ParameterName)
                End If

                alParams.Add("[" & parameter.ParameterName.Trim("@"c) & _
                    "] = " & parameter.ParameterName)

            Next
            ' The WHERE part is added before the sort because T-SQL requires ORDER BY to follow
            ' WHERE. With the two example parameters and "fldProductDescription DESC", the
            ' statement ends "WHERE [fldProductActive] = @fldProductActive AND [fldProductTypeID]
            ' = @fldProductTypeID ORDER BY fldProductDescription DESC".
            If alParams.Count > 0 Then strSql &= " WHERE " & Join(alParams.ToArray, " AND ")
            ' When no parameters were passed, the WHERE step is skipped and this text follows
            ' "FROM [Product]" directly, giving all rows in the requested order. The leading space
            ' keeps the keywords apart in both cases.
            strSql &= " ORDER BY " & strOrderBy

            'create and execute the command
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' This is the same 30-second limit as in every other overload in this file. Each
                ' overload sets its own value, so changing one leaves the others as they are.
                scCommand.CommandTimeout = 30

                'add the parameters for this record
                scCommand.Parameters.AddRange(aspParams)

                'ready the adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'execute the statement
                    sdaAdapter.Fill(dsDataSet, "Product")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            'an error occured
            Throw New ApplicationException("clsDbProduct.Fill: " & _
                    "Error retrieving data from table ""Product"": " & _
                    ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                          ByVal scConnection As SqlConnection, _
                          ByVal ParamArray aspParams() As SqlParameter)

        ' No ORDER BY is added, so the rows arrive in whatever order the server returns them.
        Try
            'create the select sql
            Dim strSql As String = "SELECT " & _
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

            'create the command
            Dim alParams As New List(Of String)

            ' The choice between LIKE and '=' is made separately for each parameter. One call can
            ' therefore mix a pattern on a text column with an exact match on another column, for
            ' example "@fldProductDescription" set to "%steak%" together with "@fldProductActive"
            ' set to True.
            For Each parameter As SqlParameter In aspParams

                If parameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & parameter.ParameterName)
                End If
                ' The test looks only at the runtime type of Value. A string that holds digits
                ' still gets LIKE. A Value of Nothing or DBNull.Value is not a String and gets
                ' '='. The parameter's declared SqlDbType plays no part in the choice.
                If TypeOf parameter.Value Is String Then
                    ' A value with no wildcards matches only the whole text, so "beef" finds only
                    ' descriptions equal to beef. The characters '%' and '_' in the value act as
                    ' wildcards, so a literal percent sign has to be escaped, for example as
                    ' "[%]".
                    alParams.Add("[" & parameter.ParameterName.Trim("@"c) & _
                        "] LIKE " & parameter.ParameterName)
                Else
                    ' Values that are not strings keep the exact equality that the ParamArray Fill
                    ' uses.
                    alParams.Add("[" & parameter.ParameterName.Trim("@"c) & _
                        "] = " & parameter.ParameterName)
                End If

            Next
            ' The conditions are joined with AND. For the steak example, the clause reads "WHERE
            ' [fldProductDescription] LIKE @fldProductDescription AND [fldProductActive] =
            ' @fldProductActive". With no parameters, the whole table is returned.
            If alParams.Count > 0 Then strSql &= " WHERE " & Join(alParams.ToArray, " AND ")

            'create and execute the command
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' A pattern that starts with '%' cannot use an index seek on its column. On a
                ' large Product table, such a search therefore scans every row within this
                ' 30-second limit.
                scCommand.CommandTimeout = 30

                'add the parameters for this record
                scCommand.Parameters.AddRange(aspParams)

                'ready the adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'execute the statement
                    sdaAdapter.Fill(dsDataSet, "Product")

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Every overload in this file uses the same "clsDbProduct.Fill" prefix, so the message
            ' alone does not show which one failed. The wrapper's stack trace shows which overload
            ' ran, and its InnerException holds the original error.
            Throw

        Catch ex As Exception

            'an error occured
            Throw New ApplicationException("clsDbProduct.Fill: " & _
                    "Error retrieving data from table ""Product"": " & _
                    ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

End Class

' Reads rows of the Product table into a new clsDtProduct through ADO.NET, with every query
' selecting the same fixed list of columns. Each method first composes its SQL text. It then opens
' a SqlConnection from Connection.PcsConnectionString, binds parameters to a SqlCommand and lets a
' SqlDataAdapter fill the table it returns. The ParamArray methods build the WHERE clause from the
' parameter names themselves, so a parameter named @fldX filters column [fldX], and the Like
' variants compare string values with LIKE. The Sort variants append an ORDER BY produced by
' ComposeOrderBy. Failures inside each method body, other than a thread abort, reach the caller as
' an ApplicationException wrapping the original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProduct

#Region "Public Methods"
    ''' <summary>
    ''' Returns a populated and filled DataTable object (clsDtProduct) from the Product table
    ''' that meets the specified search criteria.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtProduct
        Dim sError As String                          'Holds error messages
        ' The text grows in stages: the column list first, then an optional WHERE clause built
        ' from the parameters, and only then any ORDER BY.
        Dim sSql As String                            'Holds SQL query
        Dim aspParam As SqlParameter                  'Holds each SqlParameter object, one at a time
        ' Each entry is one complete condition, such as "[fldProductCode] = @fldProductCode". The
        ' entries are later joined with AND, so a row is returned only when it satisfies every
        ' parameter at once.
        Dim lst As New List(Of String)                'Holds individual items in the WHERE clause
        ' This is assigned only just before Fill. If anything earlier throws, the Catch rethrows,
        ' so the Return at the end of the method is never reached with this still unassigned.
        Dim daT As clsDtProduct                       'Holds the records from the Product table

        ' The Try covers composing the SQL as well as running it. Even the exception raised by the
        ' parameter-name check below is therefore caught and wrapped a second time by the general
        ' Catch.
        Try
            'Compose the beginning of the SQL statement
            sSql = "SELECT " & _
                        "[fldProductCode]" & _
                        ", [fldProductEANBarcode]" & _
                        ", [fldProductGeneralStatement]" & _
                        ", [fldProductDescription]" & _
                        ", [fldProductFixWeight]" & _
                        ", [fldProductMinWeight]" & _
                        ", [fldProductMaxWeight]" & _
                        ", [fldProductMSAGrade]" & _
                        ", [fldProductHungStyle]" & _
                        ", [fldMSAGrillGradeID]" & _
                        ", [fldMSACornGradeID]" & _
                        ", [fldMSARoastGradeID]" & _
                        ", [fldMSAStirFryGradeID]" & _
                        ", [fldMSASlowCookGradeID]" & _
                        ", [fldMSAThinSliceGradeID]" & _
                        ", [fldProductActive]" & _
                        ", [fldProductEnterPieces]" & _
                        ", [fldProductPrice]" & _
                        ", [fldProductUseExpiry]" & _
                        ", [fldProductTareWeight]" & _
                        ", [fldProductTypeID]" & _
                        ", [fldProductTax]" & _
                        ", [fldProductWeightBase]" & _
                        ", [fldSpecieCode]" & _
                        ", [fldProductPackage]" & _
                        ", [fldProductGrade]" & _
                        ", [fldProductAccountingCode]" & _
                        ", [fldProductMinLevel]" & _
                        ", [fldProductValue]" & _
                        ", [fldProductLevel]" & _
                        ", [fldProductPieces]" & _
                        ", [fldProductMinLevel2]" & _
                        ", [fldProductMaxLevel]" & _
                        ", [fldProductLevelDays]" & _
                        ", [fldProductLevelDays2]" & _
                        ", [fldProductLastPrint]" & _
                        ", [fldProductTriger]" & _
                        ", [fldProductLastWarning]" & _
                        ", [fldProductMaxLevel2]" & _
                        ", [fldProductLevelWeight]" & _
                        ", [fldProductCounter]" & _
                        ", [fldProductShelfSize]" & _
                        ", [fldProductPicked]" & _
                        ", [fldProductLocationID]" & _
                        ", [fldProductCustCode]" & _
                        ", [fldProductNonInventory]" & _
                        ", [fldProductPackets]" & _
                        ", [fldProductPacked]" & _
                        ", [fldProductPackedWeight]" & _
                        ", [fldProductNutritionAllergens]" & _
                        ", [fldProductNutritionIngredients]" & _
                        ", [fldProductNutritionPotassium]" & _
                        ", [fldProductNutritionSodium]" & _
                        ", [fldProductNutritionSugars]" & _
                        ", [fldProductNutritionCarbTotal]" & _
                        ", [fldProductNutritionFat]" & _
                        ", [fldProductNutritionFatTotal]" & _
                        ", [fldProductNutritionProtein]" & _
                        ", [fldProductNutritionEnergy]" & _
                        ", [fldProductNutritionSize]" & _
                        ", [fldProductNutritionServes]" & _
                        ", [fldProductCategoryID]" & _
                        ", [fldProductCustom1]" & _
                        ", [fldProductCustom2]" & _
                        ", [fldProductCustom3]" & _
                        ", [fldProductCustomText1]" & _
                        ", [fldProductCustomText2]" & _
                        ", [fldProductRetailReadyPackage]" & _
                        ", [fldPriceRetailCost]" & _
                        ", [fldPriceRetailPrice1]" & _
                        ", [fldPriceRetailPrice2]" & _
                        ", [fldPriceRetailPrice3]" & _
                        ", [fldPriceRetailPrice4]" & _
                        ", [fldPriceRetailPrice5]" & _
                        ", [fldPriceRetailPrice6]" & _
                        ", [fldProductRetailReadyDescription]" & _
                        ", [fldProductPickedTarget]" & _
                        ", [fldProductPickedTargetWeight]" & _
                        ", [fldProductRetailReadyFixWeight]" & _
                        ", [fldProductPiecesDependent]" & _
                        ", [fldPriceRetailPrice7]" & _
                        ", [fldPriceRetailPrice8]" & _
                        ", [fldPriceRetailPrice9]" & _
                        ", [fldPriceRetailPrice10]" & _
                        ", [fldProductHideReplenishment]" & _
                        ", [fldProductWarningDays]" & _
                        ", [fldMSAShabuShabuGradeID]" & _
                        ", [fldMSAYakinikuGradeID]" & _
                        ", [fldProductFrozen]" & _
                        ", [fldProductExport]" & _
                        ", [fldProductCustom4]" & _
                        ", [fldProductCustom5]" & _
                        ", [ProductIsSynch]" & _
                        ", [ProductLabel]" & _
                        ", [ProductPrice2]" & _
                        ", [ProductPosForeColor]" & _
                        ", [ProductPosBackColor]" & _
                        ", [ProductPosSortOrder]" & _
                        ", [ProductMinPrice]" & _
                     " FROM [Product]"

            'Add the WHERE clause to the end of the SQL statement if necessary
            For Each aspParam In aspParams
                ' The column name is taken from the parameter name, so one string has to serve
                ' both as the SQL Server parameter marker and as the column. A name without the
                ' '@' prefix is rejected before any connection is opened.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name. For example, "@fldSpecieCode"
                ' becomes "[fldSpecieCode] = @fldSpecieCode". Only the parameter name enters the
                ' SQL text, and the value travels separately as a bound parameter.
                lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
            Next aspParam
            ' With no parameters, for example GetDataTable() called with an empty argument list,
            ' the list stays empty. No WHERE is added and every row of Product is returned.
            If lst.Count > 0 Then
                ' Strings.Join puts " AND " between the entries. Two parameters @fldProductActive
                ' and @fldSpecieCode give " WHERE [fldProductActive] = @fldProductActive AND
                ' [fldSpecieCode] = @fldSpecieCode".
                sSql &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            'Open the database connection using a SqlConnection object
            Using conT As New SqlConnection(Connection.PcsConnectionString)
                With conT
                    ' The connection is opened explicitly before Fill. SqlDataAdapter.Fill leaves
                    ' an already open connection open, so it is the Close below, or the Using if
                    ' an exception intervenes, that releases it.
                    .Open()

                    'Define the SQL query parameters
                    Using cmdT As New SqlCommand(sSql, conT)
                        With cmdT
                            ' The timeout is in seconds. A query running longer raises a
                            ' SqlException, which the Catch wraps like any other failure.
                            .CommandTimeout = 30
                            ' The same SqlParameter objects that supplied the WHERE column names
                            ' are bound here, so the markers in the SQL text and the bound
                            ' collection match by construction. A SqlParameter can belong to only
                            ' one parameter collection, so callers should pass fresh parameter
                            ' objects on each call rather than reuse ones already attached to
                            ' another command.
                            .Parameters.AddRange(aspParams)
                        End With

                        'Initialize the Data Adapter with the SqlCommand object
                        Using adpT As New SqlDataAdapter(cmdT)
                            With adpT

                                'Fill the query results into the DataTable object (clsDtProduct)
                                daT = New clsDtProduct
                                ' Fill adds one DataRow per result row and, under the adapter's
                                ' default schema handling, adds any result column the table lacks.
                                ' A query matching nothing leaves a table with zero rows rather
                                ' than Nothing.
                                .Fill(daT)

                            End With
                        End Using
                    End Using
                    ' This releases the connection as soon as the rows are loaded. If an exception
                    ' skips this line, leaving the Using block still closes and disposes the
                    ' connection.
                    .Close()
                End With
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged. Without this handler, the general
            ' Catch below would turn it into an ApplicationException and hide its type from the
            ' caller.
            Throw
        Catch ex As Exception
            ' The table name and a method label are placed before the inner message text. The
            ' original exception is kept as InnerException, so a caller can still inspect the
            ' SqlException number or details.
            sError = "clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message
            Throw New ApplicationException(sError, ex)
        End Try
        ' Reaching this line means Fill completed. The returned table is therefore never Nothing,
        ' though it may hold no rows.
        Return daT
    End Function
    ''' <summary>
    ''' Filters exactly like the ParamArray GetDataTable and then appends an ORDER BY built from
    ''' strOrderBy. The sort string is required: Nothing, an empty string or any item ComposeOrderBy
    ''' cannot parse makes the call fail rather than return unsorted rows. A call whose second
    ''' argument is a String resolves to the product-code overload further down, not to this one.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProduct
        Dim sError As String                          'Holds error messages
        Dim sSql As String                            'Holds SQL query
        Dim aspParam As SqlParameter                  'Holds each SqlParameter object, one at a time
        Dim lst As New List(Of String)                'Holds individual items in the WHERE clause
        Dim daT As clsDtProduct                       'Holds the records from the Product table

        ' As in the other methods, the Try starts before the SQL is composed, so a rejected
        ' parameter name and a rejected sort string both surface as the wrapped
        ' ApplicationException from the Catch.
        Try
            'Compose the beginning of the SQL statement
            sSql = "SELECT " & _
                        "[fldProductCode]" & _
                        ", [fldProductEANBarcode]" & _
                        ", [fldProductGeneralStatement]" & _
                        ", [fldProductDescription]" & _
                        ", [fldProductFixWeight]" & _
                        ", [fldProductMinWeight]" & _
                        ", [fldProductMaxWeight]" & _
                        ", [fldProductMSAGrade]" & _
                        ", [fldProductHungStyle]" & _
                        ", [fldMSAGrillGradeID]" & _
                        ", [fldMSACornGradeID]" & _
                        ", [fldMSARoastGradeID]" & _
                        ", [fldMSAStirFryGradeID]" & _
                        ", [fldMSASlowCookGradeID]" & _
                        ", [fldMSAThinSliceGradeID]" & _
                        ", [fldProductActive]" & _
                        ", [fldProductEnterPieces]" & _
                        ", [fldProductPrice]" & _
                        ", [fldProductUseExpiry]" & _
                        ", [fldProductTareWeight]" & _
                        ", [fldProductTypeID]" & _
                        ", [fldProductTax]" & _
                        ", [fldProductWeightBase]" & _
                        ", [fldSpecieCode]" & _
                        ", [fldProductPackage]" & _
                        ", [fldProductGrade]" & _
                        ", [fldProductAccountingCode]" & _
                        ", [fldProductMinLevel]" & _
                        ", [fldProductValue]" & _
                        ", [fldProductLevel]" & _
                        ", [fldProductPieces]" & _
                        ", [fldProductMinLevel2]" & _
                        ", [fldProductMaxLevel]" & _
                        ", [fldProductLevelDays]" & _
                        ", [fldProductLevelDays2]" & _
                        ", [fldProductLastPrint]" & _
                        ", [fldProductTriger]" & _
                        ", [fldProductLastWarning]" & _
                        ", [fldProductMaxLevel2]" & _
                        ", [fldProductLevelWeight]" & _
                        ", [fldProductCounter]" & _
                        ", [fldProductShelfSize]" & _
                        ", [fldProductPicked]" & _
                        ", [fldProductLocationID]" & _
                        ", [fldProductCustCode]" & _
                        ", [fldProductNonInventory]" & _
                        ", [fldProductPackets]" & _
                        ", [fldProductPacked]" & _
                        ", [fldProductPackedWeight]" & _
                        ", [fldProductNutritionAllergens]" & _
                        ", [fldProductNutritionIngredients]" & _
                        ", [fldProductNutritionPotassium]" & _
                        ", [fldProductNutritionSodium]" & _
                        ", [fldProductNutritionSugars]" & _
                        ", [fldProductNutritionCarbTotal]" & _
                        ", [fldProductNutritionFat]" & _
                        ", [fldProductNutritionFatTotal]" & _
                        ", [fldProductNutritionProtein]" & _
                        ", [fldProductNutritionEnergy]" & _
                        ", [fldProductNutritionSize]" & _
                        ", [fldProductNutritionServes]" & _
                        ", [fldProductCategoryID]" & _
                        ", [fldProductCustom1]" & _
                        ", [fldProductCustom2]" & _
                        ", [fldProductCustom3]" & _
                        ", [fldProductCustomText1]" & _
                        ", [fldProductCustomText2]" & _
                        ", [fldProductRetailReadyPackage]" & _
                        ", [fldPriceRetailCost]" & _
                        ", [fldPriceRetailPrice1]" & _
                        ", [fldPriceRetailPrice2]" & _
                        ", [fldPriceRetailPrice3]" & _
                        ", [fldPriceRetailPrice4]" & _
                        ", [fldPriceRetailPrice5]" & _
                        ", [fldPriceRetailPrice6]" & _
                        ", [fldProductRetailReadyDescription]" & _
                        ", [fldProductPickedTarget]" & _
                        ", [fldProductPickedTargetWeight]" & _
                        ", [fldProductRetailReadyFixWeight]" & _
                        ", [fldProductPiecesDependent]" & _
                        ", [fldPriceRetailPrice7]" & _
                        ", [fldPriceRetailPrice8]" & _
                        ", [fldPriceRetailPrice9]" & _
                        ", [fldPriceRetailPrice10]" & _
                        ", [fldProductHideReplenishment]" & _
                        ", [fldProductWarningDays]" & _
                        ", [fldMSAShabuShabuGradeID]" & _
                        ", [fldMSAYakinikuGradeID]" & _
                        ", [fldProductFrozen]" & _
                        ", [fldProductExport]" & _
                        ", [fldProductCustom4]" & _
                        ", [fldProductCustom5]" & _
                        ", [ProductIsSynch]" & _
                        ", [ProductLabel]" & _
                        ", [ProductPrice2]" & _
                        ", [ProductPosForeColor]" & _
                        ", [ProductPosBackColor]" & _
                        ", [ProductPosSortOrder]" & _
                        ", [ProductMinPrice]" & _
                     " FROM [Product]"

            'Add the WHERE clause to the end of the SQL statement if necessary
            For Each aspParam In aspParams
                ' The check runs per parameter in argument order. The first badly named parameter
                ' stops the whole call before any conditions after it are considered.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Argument order decides the order of the conditions in the WHERE clause but not
                ' the rows returned, because all conditions are combined with AND.
                lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
            Next aspParam
            ' The WHERE clause is completed before the ORDER BY is appended, because SQL requires
            ' ORDER BY to come after WHERE in the statement.
            If lst.Count > 0 Then
                sSql &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            'Add the ORDER BY clause (column names with optional sort directions) to the end of the SQL statement
            sSql &= " ORDER BY " & ComposeOrderBy(strOrderBy)

            'Open the database connection using a SqlConnection object
            Using conT As New SqlConnection(Connection.PcsConnectionString)
                With conT
                    ' The connection opens only after ComposeOrderBy has accepted the sort string,
                    ' so an invalid sort never costs a round trip to the server.
                    .Open()

                    'Define the SQL query parameters
                    Using cmdT As New SqlCommand(sSql, conT)
                        With cmdT
                            .CommandTimeout = 30
                            ' AddRange with an empty array adds nothing. That matches the
                            ' statement, which then has no parameter markers because no WHERE
                            ' clause was built.
                            .Parameters.AddRange(aspParams)
                        End With

                        'Initialize the Data Adapter with the SqlCommand object
                        Using adpT As New SqlDataAdapter(cmdT)
                            With adpT

                                'Fill the query results into the DataTable object (clsDtProduct)
                                daT = New clsDtProduct
                                ' Rows are added to the table in the order the server returns
                                ' them, so the table's row order follows the ORDER BY.
                                .Fill(daT)

                            End With
                        End Using
                    End Using
                    ' The explicit Close releases the connection on the normal path, and the
                    ' enclosing Using covers the error path.
                    .Close()
                End With
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped here as well, keeping the behaviour the same as
            ' in the other query methods.
            Throw
        Catch ex As Exception
            ' Exceptions thrown by ComposeOrderBy also arrive here. A bad sort string therefore
            ' appears to the caller as this prefix followed by the "Invalid ORDER BY clause" text,
            ' with that exception as InnerException.
            sError = "clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message
            Throw New ApplicationException(sError, ex)
        End Try
        ' The result is a freshly created table for each call, so changes a caller makes to it do
        ' not affect later queries.
        Return daT
    End Function
    ''' <summary>
    ''' Builds the same kind of query as the ParamArray GetDataTable, except that a parameter whose
    ''' Value is a String is compared with LIKE. Callers therefore put SQL wildcards such as '%' or
    ''' '_' into the value itself. Every other value keeps an equality test, and the conditions are
    ''' still combined with AND.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtProduct
        Dim sError As String                          'Holds error messages
        Dim sSql As String                            'Holds SQL query
        Dim aspParam As SqlParameter                  'Holds each SqlParameter object, one at a time
        ' Each entry here may use either LIKE or '=', depending on the runtime type of that
        ' parameter's value.
        Dim lst As New List(Of String)                'Holds individual items in the WHERE clause
        Dim daT As clsDtProduct                       'Holds the records from the Product table

        Try
            'Compose the beginning of the SQL statement
            sSql = "SELECT " & _
                        "[fldProductCode]" & _
                        ", [fldProductEANBarcode]" & _
                        ", [fldProductGeneralStatement]" & _
                        ", [fldProductDescription]" & _
                        ", [fldProductFixWeight]" & _
                        ", [fldProductMinWeight]" & _
                        ", [fldProductMaxWeight]" & _
                        ", [fldProductMSAGrade]" & _
                        ", [fldProductHungStyle]" & _
                        ", [fldMSAGrillGradeID]" & _
                        ", [fldMSACornGradeID]" & _
                        ", [fldMSARoastGradeID]" & _
                        ", [fldMSAStirFryGradeID]" & _
                        ", [fldMSASlowCookGradeID]" & _
                        ", [fldMSAThinSliceGradeID]" & _
                        ", [fldProductActive]" & _
                        ", [fldProductEnterPieces]" & _
                        ", [fldProductPrice]" & _
                        ", [fldProductUseExpiry]" & _
                        ", [fldProductTareWeight]" & _
                        ", [fldProductTypeID]" & _
                        ", [fldProductTax]" & _
                        ", [fldProductWeightBase]" & _
                        ", [fldSpecieCode]" & _
                        ", [fldProductPackage]" & _
                        ", [fldProductGrade]" & _
                        ", [fldProductAccountingCode]" & _
                        ", [fldProductMinLevel]" & _
                        ", [fldProductValue]" & _
                        ", [fldProductLevel]" & _
                        ", [fldProductPieces]" & _
                        ", [fldProductMinLevel2]" & _
                        ", [fldProductMaxLevel]" & _
                        ", [fldProductLevelDays]" & _
                        ", [fldProductLevelDays2]" & _
                        ", [fldProductLastPrint]" & _
                        ", [fldProductTriger]" & _
                        ", [fldProductLastWarning]" & _
                        ", [fldProductMaxLevel2]" & _
                        ", [fldProductLevelWeight]" & _
                        ", [fldProductCounter]" & _
                        ", [fldProductShelfSize]" & _
                        ", [fldProductPicked]" & _
                        ", [fldProductLocationID]" & _
                        ", [fldProductCustCode]" & _
                        ", [fldProductNonInventory]" & _
                        ", [fldProductPackets]" & _
                        ", [fldProductPacked]" & _
                        ", [fldProductPackedWeight]" & _
                        ", [fldProductNutritionAllergens]" & _
                        ", [fldProductNutritionIngredients]" & _
                        ", [fldProductNutritionPotassium]" & _
                        ", [fldProductNutritionSodium]" & _
                        ", [fldProductNutritionSugars]" & _
                        ", [fldProductNutritionCarbTotal]" & _
                        ", [fldProductNutritionFat]" & _
                        ", [fldProductNutritionFatTotal]" & _
                        ", [fldProductNutritionProtein]" & _
                        ", [fldProductNutritionEnergy]" & _
                        ", [fldProductNutritionSize]" & _
                        ", [fldProductNutritionServes]" & _
                        ", [fldProductCategoryID]" & _
                        ", [fldProductCustom1]" & _
                        ", [fldProductCustom2]" & _
                        ", [fldProductCustom3]" & _
                        ", [fldProductCustomText1]" & _
                        ", [fldProductCustomText2]" & _
                        ", [fldProductRetailReadyPackage]" & _
                        ", [fldPriceRetailCost]" & _
                        ", [fldPriceRetailPrice1]" & _
                        ", [fldPriceRetailPrice2]" & _
                        ", [fldPriceRetailPrice3]" & _
                        ", [fldPriceRetailPrice4]" & _
                        ", [fldPriceRetailPrice5]" & _
                        ", [fldPriceRetailPrice6]" & _
                        ", [fldProductRetailReadyDescription]" & _
                        ", [fldProductPickedTarget]" & _
                        ", [fldProductPickedTargetWeight]" & _
                        ", [fldProductRetailReadyFixWeight]" & _
                        ", [fldProductPiecesDependent]" & _
                        ", [fldPriceRetailPrice7]" & _
                        ", [fldPriceRetailPrice8]" & _
                        ", [fldPriceRetailPrice9]" & _
                        ", [fldPriceRetailPrice10]" & _
                        ", [fldProductHideReplenishment]" & _
                        ", [fldProductWarningDays]" & _
                        ", [fldMSAShabuShabuGradeID]" & _
                        ", [fldMSAYakinikuGradeID]" & _
                        ", [fldProductFrozen]" & _
                        ", [fldProductExport]" & _
                        ", [fldProductCustom4]" & _
                        ", [fldProductCustom5]" & _
                        ", [ProductIsSynch]" & _
                        ", [ProductLabel]" & _
                        ", [ProductPrice2]" & _
                        ", [ProductPosForeColor]" & _
                        ", [ProductPosBackColor]" & _
                        ", [ProductPosSortOrder]" & _
                        ", [ProductMinPrice]" & _
                     " FROM [Product]"

            'Add the WHERE clause to the end of the SQL statement if necessary
            'Strings will be queried with "LIKE" and other data types will be queried with "="
            For Each aspParam In aspParams
                ' The '@' prefix is checked before the value's type is looked at, so a wrongly
                ' named parameter is rejected whether or not it would have used LIKE.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The test uses the runtime type of Value, not the parameter's DbType or
                ' SqlDbType. A Value of "%STEAK%" on @fldProductDescription matches any
                ' description containing STEAK, while "STEAK" without wildcards matches only
                ' descriptions that compare equal to it.
                If TypeOf aspParam.Value Is String Then
                    ' The value is still sent as a bound parameter, so wildcard characters inside
                    ' it act as LIKE patterns, while the value text itself never becomes part of
                    ' the statement.
                    lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Numbers, dates and booleans take this branch, as do a Value of Nothing or
                    ' DBNull, because none of them is a String at run time.
                    lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            ' As in GetDataTable, an empty argument list adds no WHERE and returns every row.
            If lst.Count > 0 Then
                sSql &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            'Open the database connection using a SqlConnection object
            Using conT As New SqlConnection(Connection.PcsConnectionString)
                With conT
                    ' The connection opens only after the whole statement has been composed, so a
                    ' naming error never reaches the database.
                    .Open()

                    'Define the SQL query parameters
                    Using cmdT As New SqlCommand(sSql, conT)
                        With cmdT
                            .CommandTimeout = 30
                            ' The parameters keep whatever values and types the caller gave them.
                            ' This method only decides between LIKE and '=' in the statement text
                            ' and does not alter the parameters.
                            .Parameters.AddRange(aspParams)
                        End With

                        'Initialize the Data Adapter with the SqlCommand object
                        Using adpT As New SqlDataAdapter(cmdT)
                            With adpT

                                'Fill the query results into the DataTable object (clsDtProduct)
                                daT = New clsDtProduct
                                ' The same new clsDtProduct is filled whether the conditions used
                                ' LIKE, '=' or a mix, because the column list does not change
                                ' between the variants.
                                .Fill(daT)

                            End With
                        End Using
                    End Using
                    ' The connection is released as soon as the rows are loaded, before the table
                    ' is returned to the caller.
                    .Close()
                End With
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts keep their own type instead of being wrapped.
            Throw
        Catch ex As Exception
            ' Pattern searches report failures with the same prefix as exact-match searches, so
            ' callers handling these errors see one message format for all of them.
            sError = "clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message
            Throw New ApplicationException(sError, ex)
        End Try
        ' An empty table, not Nothing, is returned when no row matches the pattern.
        Return daT
    End Function
    ''' <summary>
    ''' Combines the LIKE and '=' condition rules of GetDataTableLike with the ORDER BY handling of
    ''' GetDataTableSort. The filter is composed first and the sort afterwards, and both happen
    ''' before any connection is opened, so either kind of invalid input fails without touching the
    ''' database.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProduct
        Dim sError As String                          'Holds error messages
        Dim sSql As String                            'Holds SQL query
        Dim aspParam As SqlParameter                  'Holds each SqlParameter object, one at a time
        Dim lst As New List(Of String)                'Holds individual items in the WHERE clause
        Dim daT As clsDtProduct                       'Holds the records from the Product table

        ' Everything from composing the columns to filling the table runs under this Try, so
        ' errors from the filter, the sort and the server are all wrapped the same way.
        Try
            'Compose the beginning of the SQL statement
            sSql = "SELECT " & _
                        "[fldProductCode]" & _
                        ", [fldProductEANBarcode]" & _
                        ", [fldProductGeneralStatement]" & _
                        ", [fldProductDescription]" & _
                        ", [fldProductFixWeight]" & _
                        ", [fldProductMinWeight]" & _
                        ", [fldProductMaxWeight]" & _
                        ", [fldProductMSAGrade]" & _
                        ", [fldProductHungStyle]" & _
                        ", [fldMSAGrillGradeID]" & _
                        ", [fldMSACornGradeID]" & _
                        ", [fldMSARoastGradeID]" & _
                        ", [fldMSAStirFryGradeID]" & _
                        ", [fldMSASlowCookGradeID]" & _
                        ", [fldMSAThinSliceGradeID]" & _
                        ", [fldProductActive]" & _
                        ", [fldProductEnterPieces]" & _
                        ", [fldProductPrice]" & _
                        ", [fldProductUseExpiry]" & _
                        ", [fldProductTareWeight]" & _
                        ", [fldProductTypeID]" & _
                        ", [fldProductTax]" & _
                        ", [fldProductWeightBase]" & _
                        ", [fldSpecieCode]" & _
                        ", [fldProductPackage]" & _
                        ", [fldProductGrade]" & _
                        ", [fldProductAccountingCode]" & _
                        ", [fldProductMinLevel]" & _
                        ", [fldProductValue]" & _
                        ", [fldProductLevel]" & _
                        ", [fldProductPieces]" & _
                        ", [fldProductMinLevel2]" & _
                        ", [fldProductMaxLevel]" & _
                        ", [fldProductLevelDays]" & _
                        ", [fldProductLevelDays2]" & _
                        ", [fldProductLastPrint]" & _
                        ", [fldProductTriger]" & _
                        ", [fldProductLastWarning]" & _
                        ", [fldProductMaxLevel2]" & _
                        ", [fldProductLevelWeight]" & _
                        ", [fldProductCounter]" & _
                        ", [fldProductShelfSize]" & _
                        ", [fldProductPicked]" & _
                        ", [fldProductLocationID]" & _
                        ", [fldProductCustCode]" & _
                        ", [fldProductNonInventory]" & _
                        ", [fldProductPackets]" & _
                        ", [fldProductPacked]" & _
                        ", [fldProductPackedWeight]" & _
                        ", [fldProductNutritionAllergens]" & _
                        ", [fldProductNutritionIngredients]" & _
                        ", [fldProductNutritionPotassium]" & _
                        ", [fldProductNutritionSodium]" & _
                        ", [fldProductNutritionSugars]" & _
                        ", [fldProductNutritionCarbTotal]" & _
                        ", [fldProductNutritionFat]" & _
                        ", [fldProductNutritionFatTotal]" & _
                        ", [fldProductNutritionProtein]" & _
                        ", [fldProductNutritionEnergy]" & _
                        ", [fldProductNutritionSize]" & _
                        ", [fldProductNutritionServes]" & _
                        ", [fldProductCategoryID]" & _
                        ", [fldProductCustom1]" & _
                        ", [fldProductCustom2]" & _
                        ", [fldProductCustom3]" & _
                        ", [fldProductCustomText1]" & _
                        ", [fldProductCustomText2]" & _
                        ", [fldProductRetailReadyPackage]" & _
                        ", [fldPriceRetailCost]" & _
                        ", [fldPriceRetailPrice1]" & _
                        ", [fldPriceRetailPrice2]" & _
                        ", [fldPriceRetailPrice3]" & _
                        ", [fldPriceRetailPrice4]" & _
                        ", [fldPriceRetailPrice5]" & _
                        ", [fldPriceRetailPrice6]" & _
                        ", [fldProductRetailReadyDescription]" & _
                        ", [fldProductPickedTarget]" & _
                        ", [fldProductPickedTargetWeight]" & _
                        ", [fldProductRetailReadyFixWeight]" & _
                        ", [fldProductPiecesDependent]" & _
                        ", [fldPriceRetailPrice7]" & _
                        ", [fldPriceRetailPrice8]" & _
                        ", [fldPriceRetailPrice9]" & _
                        ", [fldPriceRetailPrice10]" & _
                        ", [fldProductHideReplenishment]" & _
                        ", [fldProductWarningDays]" & _
                        ", [fldMSAShabuShabuGradeID]" & _
                        ", [fldMSAYakinikuGradeID]" & _
                        ", [fldProductFrozen]" & _
                        ", [fldProductExport]" & _
                        ", [fldProductCustom4]" & _
                        ", [fldProductCustom5]" & _
                        ", [ProductIsSynch]" & _
                        ", [ProductLabel]" & _
                        ", [ProductPrice2]" & _
                        ", [ProductPosForeColor]" & _
                        ", [ProductPosBackColor]" & _
                        ", [ProductPosSortOrder]" & _
                        ", [ProductMinPrice]" & _
                     " FROM [Product]"

            'Add the WHERE clause to the end of the SQL statement if necessary
            'Strings will be queried with "LIKE" and other data types will be queried with "="
            For Each aspParam In aspParams
                ' Each parameter must carry the '@' prefix, because its name becomes both the
                ' column reference and the parameter marker.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Example: @fldProductDescription with Value "%MINCE%" and @fldProductActive with
                ' Value True give "[fldProductDescription] LIKE @fldProductDescription AND
                ' [fldProductActive] = @fldProductActive".
                If TypeOf aspParam.Value Is String Then
                    lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lst.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            ' When no parameters are given, the statement goes straight from FROM to ORDER BY,
            ' returning every row in the requested order.
            If lst.Count > 0 Then
                sSql &= " WHERE " & Join(lst.ToArray, " AND ")
            End If

            'Add the ORDER BY clause (column names with optional sort directions) to the end of the SQL statement
            sSql &= " ORDER BY " & ComposeOrderBy(strOrderBy)

            'Open the database connection using a SqlConnection object
            Using conT As New SqlConnection(Connection.PcsConnectionString)
                With conT
                    ' By this point the statement text is final, including the validated ORDER BY.
                    .Open()

                    'Define the SQL query parameters
                    Using cmdT As New SqlCommand(sSql, conT)
                        With cmdT
                            .CommandTimeout = 30
                            ' Only the caller's parameters are bound. The ORDER BY contains column
                            ' names only and needs no parameters.
                            .Parameters.AddRange(aspParams)
                        End With

                        'Initialize the Data Adapter with the SqlCommand object
                        Using adpT As New SqlDataAdapter(cmdT)
                            With adpT

                                'Fill the query results into the DataTable object (clsDtProduct)
                                daT = New clsDtProduct
                                ' Rows arrive in the order set by ComposeOrderBy's column list,
                                ' and Fill keeps that order in the table.
                                .Fill(daT)

                            End With
                        End Using
                    End Using
                    ' The connection is released on the normal path here and by the Using on any
                    ' error path.
                    .Close()
                End With
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unchanged and is not wrapped.
            Throw
        Catch ex As Exception
            ' A malformed sort string or a bad parameter name shows up here as the inner
            ' exception, beneath the table-level prefix.
            sError = "clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message
            Throw New ApplicationException(sError, ex)
        End Try
        ' The returned table is never Nothing once this line is reached.
        Return daT
    End Function
#End Region

    ''' <summary>
    ''' Fetches the rows whose fldProductCode equals the given code, using a fixed WHERE clause and
    ''' one bound parameter instead of building conditions from parameter names. A call with a
    ''' single String argument resolves to this overload, because a String cannot be a SqlParameter.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal strfldProductCode As String) As clsDtProduct
        Dim sError As String                          'Holds error messages
        Dim sSql As String                            'Holds SQL query
        Dim daT As clsDtProduct                       'Holds the records from the Product table

        ' The Try spans composing and running the query, just as in the ParamArray overloads.
        Try
            'Compose the SQL statement
            sSql = "SELECT " & _
                        "[fldProductCode]" & _
                        ", [fldProductEANBarcode]" & _
                        ", [fldProductGeneralStatement]" & _
                        ", [fldProductDescription]" & _
                        ", [fldProductFixWeight]" & _
                        ", [fldProductMinWeight]" & _
                        ", [fldProductMaxWeight]" & _
                        ", [fldProductMSAGrade]" & _
                        ", [fldProductHungStyle]" & _
                        ", [fldMSAGrillGradeID]" & _
                        ", [fldMSACornGradeID]" & _
                        ", [fldMSARoastGradeID]" & _
                        ", [fldMSAStirFryGradeID]" & _
                        ", [fldMSASlowCookGradeID]" & _
                        ", [fldMSAThinSliceGradeID]" & _
                        ", [fldProductActive]" & _
                        ", [fldProductEnterPieces]" & _
                        ", [fldProductPrice]" & _
                        ", [fldProductUseExpiry]" & _
                        ", [fldProductTareWeight]" & _
                        ", [fldProductTypeID]" & _
                        ", [fldProductTax]" & _
                        ", [fldProductWeightBase]" & _
                        ", [fldSpecieCode]" & _
                        ", [fldProductPackage]" & _
                        ", [fldProductGrade]" & _
                        ", [fldProductAccountingCode]" & _
                        ", [fldProductMinLevel]" & _
                        ", [fldProductValue]" & _
                        ", [fldProductLevel]" & _
                        ", [fldProductPieces]" & _
                        ", [fldProductMinLevel2]" & _
                        ", [fldProductMaxLevel]" & _
                        ", [fldProductLevelDays]" & _
                        ", [fldProductLevelDays2]" & _
                        ", [fldProductLastPrint]" & _
                        ", [fldProductTriger]" & _
                        ", [fldProductLastWarning]" & _
                        ", [fldProductMaxLevel2]" & _
                        ", [fldProductLevelWeight]" & _
                        ", [fldProductCounter]" & _
                        ", [fldProductShelfSize]" & _
                        ", [fldProductPicked]" & _
                        ", [fldProductLocationID]" & _
                        ", [fldProductCustCode]" & _
                        ", [fldProductNonInventory]" & _
                        ", [fldProductPackets]" & _
                        ", [fldProductPacked]" & _
                        ", [fldProductPackedWeight]" & _
                        ", [fldProductNutritionAllergens]" & _
                        ", [fldProductNutritionIngredients]" & _
                        ", [fldProductNutritionPotassium]" & _
                        ", [fldProductNutritionSodium]" & _
                        ", [fldProductNutritionSugars]" & _
                        ", [fldProductNutritionCarbTotal]" & _
                        ", [fldProductNutritionFat]" & _
                        ", [fldProductNutritionFatTotal]" & _
                        ", [fldProductNutritionProtein]" & _
                        ", [fldProductNutritionEnergy]" & _
                        ", [fldProductNutritionSize]" & _
                        ", [fldProductNutritionServes]" & _
                        ", [fldProductCategoryID]" & _
                        ", [fldProductCustom1]" & _
                        ", [fldProductCustom2]" & _
                        ", [fldProductCustom3]" & _
                        ", [fldProductCustomText1]" & _
                        ", [fldProductCustomText2]" & _
                        ", [fldProductRetailReadyPackage]" & _
                        ", [fldPriceRetailCost]" & _
                        ", [fldPriceRetailPrice1]" & _
                        ", [fldPriceRetailPrice2]" & _
                        ", [fldPriceRetailPrice3]" & _
                        ", [fldPriceRetailPrice4]" & _
                        ", [fldPriceRetailPrice5]" & _
                        ", [fldPriceRetailPrice6]" & _
                        ", [fldProductRetailReadyDescription]" & _
                        ", [fldProductPickedTarget]" & _
                        ", [fldProductPickedTargetWeight]" & _
                        ", [fldProductRetailReadyFixWeight]" & _
                        ", [fldProductPiecesDependent]" & _
                        ", [fldPriceRetailPrice7]" & _
                        ", [fldPriceRetailPrice8]" & _
                        ", [fldPriceRetailPrice9]" & _
                        ", [fldPriceRetailPrice10]" & _
                        ", [fldProductHideReplenishment]" & _
                        ", [fldProductWarningDays]" & _
                        ", [fldMSAShabuShabuGradeID]" & _
                        ", [fldMSAYakinikuGradeID]" & _
                        ", [fldProductFrozen]" & _
                        ", [fldProductExport]" & _
                        ", [fldProductCustom4]" & _
                        ", [fldProductCustom5]" & _
                        ", [ProductIsSynch]" & _
                        ", [ProductLabel]" & _
                        ", [ProductPrice2]" & _
                        ", [ProductPosForeColor]" & _
                        ", [ProductPosBackColor]" & _
                        ", [ProductPosSortOrder]" & _
                        ", [ProductMinPrice]" & _
                     " FROM [Product]" & _
                     " WHERE [fldProductCode] = @fldProductCode"

            'Open the database connection using a SqlConnection object
            Using conT As New SqlConnection(Connection.PcsConnectionString)
                With conT
                    ' The connection is opened explicitly, and Fill leaves it open for the Close
                    ' below to release.
                    .Open()

                    'Define the SQL query parameters
                    Using cmdT As New SqlCommand(sSql, conT)
                        With cmdT
                            .CommandTimeout = 30
                            ' AddWithValue infers the parameter type from the .NET value, so a
                            ' String is sent as nvarchar. If strfldProductCode is Nothing, the
                            ' parameter carries no value and SqlClient refuses to run the query.
                            ' That error then reaches the caller wrapped by the Catch.
                            .Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                        End With

                        'Initialize the Data Adapter with the SqlCommand object
                        Using adpT As New SqlDataAdapter(cmdT)
                            With adpT

                                'Fill the query results into the DataTable object (clsDtProduct)
                                daT = New clsDtProduct
                                ' The result is a table, not a single row. A code that matches
                                ' nothing gives zero rows, so callers should check Rows.Count
                                ' before reading Rows(0).
                                .Fill(daT)

                            End With
                        End Using
                    End Using
                    ' The connection is released as soon as the matching rows are loaded.
                    .Close()
                End With
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' As in every method here, a thread abort is rethrown unchanged instead of being
            ' converted.
            Throw
        Catch ex As Exception
            ' The failing code is not included in the message. Callers needing it must add it
            ' themselves or read it from their own arguments.
            sError = "clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message
            Throw New ApplicationException(sError, ex)
        End Try
        ' Never Nothing on return, though the table may be empty.
        Return daT
    End Function
    ''' <summary>
    ''' Applies the same fixed product-code filter as GetDataTable(String) and then sorts by
    ''' strOrderBy. The ordering only matters among rows that share that one code. Because both
    ''' arguments are Strings, a call with two String arguments always resolves here rather than to
    ''' the ParamArray sort overload.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldProductCode As String) As clsDtProduct
        Dim sError As String                          'Holds error messages
        Dim sSql As String                            'Holds SQL query
        Dim daT As clsDtProduct                       'Holds the records from the Product table

        ' The sort string is validated inside this Try, so an invalid one is wrapped by the Catch
        ' like a database error.
        Try
            'Compose the beginning of the SQL statement
            sSql = "SELECT " & _
                        "[fldProductCode]" & _
                        ", [fldProductEANBarcode]" & _
                        ", [fldProductGeneralStatement]" & _
                        ", [fldProductDescription]" & _
                        ", [fldProductFixWeight]" & _
                        ", [fldProductMinWeight]" & _
                        ", [fldProductMaxWeight]" & _
                        ", [fldProductMSAGrade]" & _
                        ", [fldProductHungStyle]" & _
                        ", [fldMSAGrillGradeID]" & _
                        ", [fldMSACornGradeID]" & _
                        ", [fldMSARoastGradeID]" & _
                        ", [fldMSAStirFryGradeID]" & _
                        ", [fldMSASlowCookGradeID]" & _
                        ", [fldMSAThinSliceGradeID]" & _
                        ", [fldProductActive]" & _
                        ", [fldProductEnterPieces]" & _
                        ", [fldProductPrice]" & _
                        ", [fldProductUseExpiry]" & _
                        ", [fldProductTareWeight]" & _
                        ", [fldProductTypeID]" & _
                        ", [fldProductTax]" & _
                        ", [fldProductWeightBase]" & _
                        ", [fldSpecieCode]" & _
                        ", [fldProductPackage]" & _
                        ", [fldProductGrade]" & _
                        ", [fldProductAccountingCode]" & _
                        ", [fldProductMinLevel]" & _
                        ", [fldProductValue]" & _
                        ", [fldProductLevel]" & _
                        ", [fldProductPieces]" & _
                        ", [fldProductMinLevel2]" & _
                        ", [fldProductMaxLevel]" & _
                        ", [fldProductLevelDays]" & _
                        ", [fldProductLevelDays2]" & _
                        ", [fldProductLastPrint]" & _
                        ", [fldProductTriger]" & _
                        ", [fldProductLastWarning]" & _
                        ", [fldProductMaxLevel2]" & _
                        ", [fldProductLevelWeight]" & _
                        ", [fldProductCounter]" & _
                        ", [fldProductShelfSize]" & _
                        ", [fldProductPicked]" & _
                        ", [fldProductLocationID]" & _
                        ", [fldProductCustCode]" & _
                        ", [fldProductNonInventory]" & _
                        ", [fldProductPackets]" & _
                        ", [fldProductPacked]" & _
                        ", [fldProductPackedWeight]" & _
                        ", [fldProductNutritionAllergens]" & _
                        ", [fldProductNutritionIngredients]" & _
                        ", [fldProductNutritionPotassium]" & _
                        ", [fldProductNutritionSodium]" & _
                        ", [fldProductNutritionSugars]" & _
                        ", [fldProductNutritionCarbTotal]" & _
                        ", [fldProductNutritionFat]" & _
                        ", [fldProductNutritionFatTotal]" & _
                        ", [fldProductNutritionProtein]" & _
                        ", [fldProductNutritionEnergy]" & _
                        ", [fldProductNutritionSize]" & _
                        ", [fldProductNutritionServes]" & _
                        ", [fldProductCategoryID]" & _
                        ", [fldProductCustom1]" & _
                        ", [fldProductCustom2]" & _
                        ", [fldProductCustom3]" & _
                        ", [fldProductCustomText1]" & _
                        ", [fldProductCustomText2]" & _
                        ", [fldProductRetailReadyPackage]" & _
                        ", [fldPriceRetailCost]" & _
                        ", [fldPriceRetailPrice1]" & _
                        ", [fldPriceRetailPrice2]" & _
                        ", [fldPriceRetailPrice3]" & _
                        ", [fldPriceRetailPrice4]" & _
                        ", [fldPriceRetailPrice5]" & _
                        ", [fldPriceRetailPrice6]" & _
                        ", [fldProductRetailReadyDescription]" & _
                        ", [fldProductPickedTarget]" & _
                        ", [fldProductPickedTargetWeight]" & _
                        ", [fldProductRetailReadyFixWeight]" & _
                        ", [fldProductPiecesDependent]" & _
                        ", [fldPriceRetailPrice7]" & _
                        ", [fldPriceRetailPrice8]" & _
                        ", [fldPriceRetailPrice9]" & _
                        ", [fldPriceRetailPrice10]" & _
                        ", [fldProductHideReplenishment]" & _
                        ", [fldProductWarningDays]" & _
                        ", [fldMSAShabuShabuGradeID]" & _
                        ", [fldMSAYakinikuGradeID]" & _
                        ", [fldProductFrozen]" & _
                        ", [fldProductExport]" & _
                        ", [fldProductCustom4]" & _
                        ", [fldProductCustom5]" & _
                        ", [ProductIsSynch]" & _
                        ", [ProductLabel]" & _
                        ", [ProductPrice2]" & _
                        ", [ProductPosForeColor]" & _
                        ", [ProductPosBackColor]" & _
                        ", [ProductPosSortOrder]" & _
                        ", [ProductMinPrice]" & _
                     " FROM [Product]" & _
                     " WHERE [fldProductCode] = @fldProductCode"

            'Add the ORDER BY clause (column names with optional sort directions) to the end of the SQL statement
            sSql &= " ORDER BY " & ComposeOrderBy(strOrderBy)

            'Open the database connection using a SqlConnection object
            Using conT As New SqlConnection(Connection.PcsConnectionString)
                With conT
                    ' The statement, including the ORDER BY, is complete before the connection
                    ' opens, so a bad sort string fails without connecting.
                    .Open()

                    'Define the SQL query parameters
                    Using cmdT As New SqlCommand(sSql, conT)
                        With cmdT
                            .CommandTimeout = 30
                            ' The code is bound by value and never placed in the statement text.
                            ' As in the unsorted overload, a Nothing code leaves the parameter
                            ' without a value, and the query is rejected at execution.
                            .Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                        End With

                        'Initialize the Data Adapter with the SqlCommand object
                        Using adpT As New SqlDataAdapter(cmdT)
                            With adpT

                                'Fill the query results into the DataTable object (clsDtProduct)
                                daT = New clsDtProduct
                                ' Rows for the code are added in the order given by
                                ' ComposeOrderBy.
                                .Fill(daT)

                            End With
                        End Using
                    End Using
                    ' The explicit Close releases the connection now, and the Using still disposes
                    ' it if an exception skipped this line.
                    .Close()
                End With
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts keep their own type and pass through unwrapped.
            Throw
        Catch ex As Exception
            ' A rejected sort string surfaces here too, with ComposeOrderBy's exception as
            ' InnerException.
            sError = "clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message
            Throw New ApplicationException(sError, ex)
        End Try
        ' A fresh, possibly empty, table is returned on every successful call.
        Return daT
    End Function

    ''' <summary>
    ''' Turns a comma-separated sort list into a bracketed ORDER BY list. Each item may be a bare
    ''' identifier or a bracketed name, optionally followed by ASC or DESC, and anything else causes
    ''' a throw. Example: "fldProductDescription desc, [fldProductCode]" becomes
    ''' "[fldProductDescription] DESC, [fldProductCode]". Only text rebuilt from the matched groups
    ''' is returned, so expressions, functions or extra clauses in the input cannot reach the SQL.
    ''' </summary>
    Private Shared Function ComposeOrderBy(ByVal strOrderBy As String) As String
        Dim lstItems As New List(Of String)           'Holds individual items in the ORDER BY clause
        Dim m As Match                                'Holds the parsed column name and sort direction

        ' Nothing and an empty string are rejected first, because an ORDER BY with no columns is
        ' not valid SQL. A whitespace-only string passes this check but then fails the pattern
        ' below.
        If String.IsNullOrEmpty(strOrderBy) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' Split keeps empty pieces, so a trailing or doubled comma, as in "a,,b", produces an
        ' empty item that fails the match and rejects the whole input. A comma inside brackets
        ' also splits, so a bracketed name containing a comma cannot be used.
        For Each sItem As String In strOrderBy.Split(","c)
            ' Two alternatives share the group "name". The first is a bracketed name of any
            ' characters except brackets, spaces allowed. The second is a bare name that starts
            ' with a letter or underscore and continues with letters, digits or underscores. A
            ' direction must follow whitespace. IgnoreCase lets "desc" or "Asc" match, and the
            ' anchors with \s* allow surrounding spaces.
            m = Regex.Match(sItem, "^\s*(?:\[(?<name>[^\[\]]+)\]|(?<name>[A-Za-z_][A-Za-z0-9_]*))(?:\s+(?<dir>ASC|DESC))?\s*$", RegexOptions.IgnoreCase)
            ' One bad item rejects the whole sort string. The message quotes the full input, not
            ' just the failing item.
            If Not m.Success Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' Whichever alternative matched, the name is re-wrapped in brackets and the direction
            ' is upper-cased. Example: " fldProductCode desc " becomes "[fldProductCode] DESC",
            ' and "[fldProductPrice]" stays "[fldProductPrice]" with no direction, which leaves
            ' SQL Server's ascending default.
            lstItems.Add("[" & m.Groups("name").Value & "]" & If(m.Groups("dir").Success, " " & m.Groups("dir").Value.ToUpperInvariant(), ""))
        Next sItem
        ' Items keep their input order, which is the sort priority: the first item is the primary
        ' sort column, and later items only break ties.
        Return Join(lstItems.ToArray, ", ")
    End Function
End Class

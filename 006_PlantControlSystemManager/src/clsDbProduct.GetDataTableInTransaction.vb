' Reads rows of the Product table into the typed clsDtProduct table. Each function runs its query
' on a SqlConnection and SqlTransaction passed in by the caller, so the read can take part in the
' caller's open transaction. All six shared functions build the same SELECT column list and differ
' only in what they append: a key match, nothing, an ORDER BY, equality filters, filters plus an
' ORDER BY, or LIKE filters for string values. The filter column names come from the names of the
' SqlParameter objects passed in, so each parameter must be named after its column with a leading
' "@". Each function sets a 30-second timeout and fills through a SqlDataAdapter. Any failure
' other than a thread abort is wrapped in an ApplicationException that keeps the original as its
' inner exception.
Option Explicit On


Imports System
Imports System.Data
Imports System.Math
Imports System.Data.SqlClient
Imports System.Reflection


Partial Friend NotInheritable Class clsDbProduct

    '''<Summary>
    '''Retrieves data from the underlying Product table for a single row by primary key.
    '''</Summary>
    '''<param name="strfldProductCode">The fldProductCode value to filter on.</param>
    '''<param name="scConnection">External SqlConnection object for overriding default class connection.</param>
    '''<param name="stTransaction">External SqlTransaction object for overriding default class transaction.</param>
    Friend Shared Function GetDataRow( _
    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
    ByVal strfldProductCode As String _
    ) As clsDbProduct.clsDrProduct

        ' Starts as Nothing, so when no row has the given code the function returns Nothing rather
        ' than throwing. Callers must test the result before using it.
        Dim drTemp As clsDbProduct.clsDrProduct = Nothing

        ' All database work, the cast and the parameter setup sit inside this Try. Any failure
        ' therefore leaves the function through one of the two Catch blocks below.
        Try

            '## Main query SQL String.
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
            "WHERE [fldProductCode] = @fldProductCode"

            '## Create the SqlCommand object.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Thirty seconds is also the SqlCommand default, so this line only makes the limit
                ' explicit. The parameter added next takes its type from the .NET String. If
                ' strfldProductCode is Nothing, the parameter carries no value and SQL Server
                ' rejects the query as missing a parameter; that error is wrapped by the general
                ' Catch.
                scCommand.CommandTimeout = 30

                '## Add parameters.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                '## Create the DataAdapter & DataTable.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Unlike the other methods, this one disposes its table at the end of the
                    ' Using block. Only the single row taken from it leaves the method.
                    Using dtTemp As New clsDbProduct.clsDtProduct()

                        '## Fill the DataTable.
                        sdaAdapter.Fill(dtTemp)

                        '## If row found, set clsDtProduct.
                        If dtTemp.Rows.Count > 0 Then
                            ' Only the first row is used. The WHERE compares fldProductCode, which
                            ' the summary describes as the primary key, so at most one row is
                            ' expected. The cast relies on clsDtProduct producing rows of type
                            ' clsDrProduct; an InvalidCastException would be wrapped like any
                            ' other error.
                            drTemp = CType(dtTemp.Rows(0), clsDbProduct.clsDrProduct)
                        End If

                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            ' A bare Throw rethrows a thread abort with its own type and stack trace instead of
            ' wrapping it. This Catch must stay above the general one, because the first Catch
            ' whose type matches is the one that runs.
            Throw

        Catch ex As Exception

            ' Puts the method and table name in front of the original message and keeps the
            ' original as InnerException. A timeout, for example, reads clsDbProduct.GetDataRow:
            ' Error retrieving data from table "Product": followed by the SqlException text.
            Throw New ApplicationException("clsDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & ex.Message, ex)

        End Try

        ' Reached only when nothing was thrown. The value is either the matching row or Nothing.
        Return drTemp

    End Function

    '''<Summary>
    '''Retrieves all data from the underlying Product table in default sort order.
    '''</Summary>
    '''<param name="scConnection">External SqlConnection object for overriding default class connection.</param>
    '''<param name="stTransaction">External SqlTransaction object for overriding default class transaction.</param>
    Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
    ) As clsDbProduct.clsDtProduct

        ' Not assigned here. It is set only inside the Using blocks, and every failure path
        ' throws, so the Return below never sees it unset. A call with just a connection and a
        ' transaction binds to this overload rather than the ParamArray one.
        Dim dtTemp As clsDbProduct.clsDtProduct

        ' The SQL has neither WHERE nor ORDER BY. Every row comes back in whatever order SQL
        ' Server produces, which this query does not fix.
        Try

            '## Main query SQL String.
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

            '## Create the SqlCommand object.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' The whole table has to be read within this 30-second limit, since no filter
                ' narrows the rows.
                scCommand.CommandTimeout = 30

                '## Create the DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' A new typed table is made on every call, so separate calls never share rows,
                    ' and the caller gets this table directly. If the connection passed in is
                    ' closed, Fill opens it and closes it again afterward; an open connection is
                    ' left open. A pending transaction requires the connection to be open already.
                    dtTemp = New clsDbProduct.clsDtProduct()

                    '## Fill the DataTable.
                    sdaAdapter.Fill(dtTemp)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Keeps a thread abort out of the ApplicationException wrapping below.
            Throw

        Catch ex As Exception

            ' Every other exception becomes an ApplicationException whose InnerException is the
            ' original, including a connection, transaction mismatch or timeout error raised by
            ' Fill.
            Throw New ApplicationException("clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)

        End Try

        ' Reached only after Fill succeeded. The table holds zero rows when Product is empty.
        Return dtTemp

    End Function

    '''<Summary>
    '''Retrieves all data from the underlying Product table in a specified sort order.
    '''</Summary>
    '''<param name="strOrderBy">Column list suitable for putting after the "ORDER BY" clause in a SELECT statement.</param>
    '''<param name="scConnection">External SqlConnection object for overriding default class connection.</param>
    '''<param name="stTransaction">External SqlTransaction object for overriding default class transaction.</param>
    Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
    ) As clsDbProduct.clsDtProduct

        ' This is the sorted counterpart of the unfiltered read. The query is the same except that
        ' it ends with an ORDER BY built by OrderByTerm from strOrderBy.
        Dim dtTemp As clsDbProduct.clsDtProduct

        ' The sort text is joined into the SQL string rather than sent as a parameter, because SQL
        ' Server parameters can carry values but not column names. Whatever OrderByTerm returns
        ' becomes part of the statement text itself.
        Try

            '## Main query SQL String.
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

            '## Create the SqlCommand object.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' SQL Server does the sorting before rows reach the adapter, so the table's rows
                ' arrive in the requested order.
                scCommand.CommandTimeout = 30

                '## Create the DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' A fresh table per call. Fill adds rows in the order the reader returns them,
                    ' which preserves the ORDER BY.
                    dtTemp = New clsDbProduct.clsDtProduct()

                    '## Fill the DataTable.
                    sdaAdapter.Fill(dtTemp)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            ' A thread abort passes through unchanged, as in the other methods.
            Throw

        Catch ex As Exception

            ' Wraps everything else with the original exception kept as InnerException, so the
            ' caller still sees the real SQL error.
            Throw New ApplicationException("clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)

        End Try

        ' Only reached after a successful Fill.
        Return dtTemp

    End Function

    '''<Summary>
    '''Retrieves filtered data from the underlying Product table in default sort order.
    '''</Summary>
    '''<param name="scConnection">External SqlConnection object for overriding default class connection.</param>
    '''<param name="stTransaction">External SqlTransaction object for overriding default class transaction.</param>
    Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
    ParamArray ByVal aspParams() As SqlParameter _
    ) As clsDbProduct.clsDtProduct

        ' This overload runs when at least one SqlParameter, or an explicit array, is passed. A
        ' call with only a connection and a transaction goes to the two-argument GetDataTable
        ' instead, because Visual Basic prefers the candidate that needs no ParamArray expansion.
        Dim dtTemp As clsDbProduct.clsDtProduct

        ' The parameter-name check below also runs inside this Try. Its exception is caught and
        ' wrapped in the same way as a database error.
        Try

            '## Main query SQL String.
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

            ' Holds one condition per parameter, in the order the parameters were passed. The
            ' conditions are later joined with AND, so a row is returned only if it meets all of
            ' them.
            Dim arsWhere As New List(Of String)

            ' A call with no parameters gives an empty array and skips the loop. Passing Nothing
            ' explicitly as the array makes this loop throw a NullReferenceException, which the
            ' general Catch wraps.
            For Each spParameter As SqlParameter In aspParams

                ' The "@" prefix is required because the column name is made by stripping it, and
                ' the full name must appear in the SQL text as the placeholder. An empty name also
                ' fails this test.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the caller sees it wrapped, and no SQL is sent. A
                    ' parameter named fldSpecieCode yields clsDbProduct.GetDataTable: Error
                    ' retrieving data from table "Product": Parameter name missing leading '@'.
                    ' Parameter: fldSpecieCode.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    ' Trim strips "@" from both ends of the name and the result becomes a
                    ' bracketed column compared for equality with the parameter itself. For
                    ' example, @fldProductActive gives [fldProductActive] = @fldProductActive. A
                    ' name that is not a Product column makes SQL Server reject the query.
                    arsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If

            Next

            ' With no parameters the list is empty and no WHERE is added. The query then returns
            ' every row, just as the unfiltered overload does.
            If arsWhere.Count > 0 Then
                ' Join is the Visual Basic string function. For @fldProductActive and
                ' @fldSpecieCode it appends " WHERE [fldProductActive] = @fldProductActive AND
                ' [fldSpecieCode] = @fldSpecieCode"; the leading space keeps WHERE apart from
                ' [Product].
                strSQL &= " WHERE " & Join(arsWhere.ToArray(), " AND ")
            End If

            '## Create the SqlCommand object.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' The same SqlParameter objects are then added to this command to supply values
                ' for the placeholders written above. Names and placeholders always match because
                ' both come from ParameterName.
                scCommand.CommandTimeout = 30

                '## Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                '## Create the DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' A new table per call, filled only with rows that meet every condition. It is
                    ' empty when nothing matches, never Nothing.
                    dtTemp = New clsDbProduct.clsDtProduct()

                    '## Fill the DataTable.
                    sdaAdapter.Fill(dtTemp)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged here too.
            Throw

        Catch ex As Exception

            ' The wrapped message covers both a bad parameter name and database failures, since
            ' both are raised inside the Try.
            Throw New ApplicationException("clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)

        End Try

        ' Reached only when the query and Fill both succeeded.
        Return dtTemp

    End Function

    '''<Summary>
    '''Retrieves filtered data from the underlying Product table in a specified sort order.
    '''</Summary>
    '''<param name="strOrderBy">Column list suitable for putting after the "ORDER BY" clause in a SELECT statement.</param>
    '''<param name="scConnection">External SqlConnection object for overriding default class connection.</param>
    '''<param name="stTransaction">External SqlTransaction object for overriding default class transaction.</param>
    Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
    ParamArray ByVal aspParams() As SqlParameter _
    ) As clsDbProduct.clsDtProduct

        ' Combines the filtered query with a sort. The WHERE conditions are built first and the
        ' ORDER BY is appended last.
        Dim dtTemp As clsDbProduct.clsDtProduct

        ' The name check, the SQL building and the query all sit in this Try, so any of them fails
        ' with the same wrapped exception.
        Try

            '## Main query SQL String.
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

            ' Builds the WHERE conditions exactly as the unsorted filtered overload does. A change
            ' to the filter rules has to be made here, there, and in the LIKE variant.
            Dim arsWhere As New List(Of String)

            ' An empty array means no WHERE, so the result is every row in the requested order.
            For Each spParameter As SqlParameter In aspParams

                ' The same "@" requirement applies here, since the column name is made by removing
                ' it.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    ' Caught by the general Catch below and rethrown wrapped, before any SQL is
                    ' sent.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    ' One equality per parameter; for example, @fldProductTypeID gives
                    ' [fldProductTypeID] = @fldProductTypeID.
                    arsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If

            Next

            ' WHERE is added only when at least one condition exists. An empty WHERE clause would
            ' make the SQL invalid.
            If arsWhere.Count > 0 Then
                ' With the single parameter @fldProductTypeID, the text ends FROM [Product] WHERE
                ' [fldProductTypeID] = @fldProductTypeID at this point, and the ORDER BY follows
                ' it.
                strSQL &= " WHERE " & Join(arsWhere.ToArray(), " AND ")
            End If

            ' ORDER BY must follow WHERE in SQL, so it is appended only after the optional WHERE
            ' clause has been added. strOrderBy goes in unchanged, so it must be a valid column
            ' list.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            '## Create the SqlCommand object.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Same limit as the other reads; the sort counts toward the 30 seconds.
                scCommand.CommandTimeout = 30

                '## Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                '## Create the DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' A new table per call, receiving only the filtered rows in sorted order.
                    dtTemp = New clsDbProduct.clsDtProduct()

                    '## Fill the DataTable.
                    sdaAdapter.Fill(dtTemp)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Thread aborts are not wrapped.
            Throw

        Catch ex As Exception

            ' The original exception stays reachable through InnerException.
            Throw New ApplicationException("clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)

        End Try

        ' Returned only after a successful Fill.
        Return dtTemp

    End Function

    '''<Summary>
    '''Retrieves filtered data from the underlying Product table in default sort order.
    '''</Summary>
    '''<param name="scConnection">External SqlConnection object for overriding default class connection.</param>
    '''<param name="stTransaction">External SqlTransaction object for overriding default class transaction.</param>
    Friend Shared Function GetDataTableLike( _
    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
    ParamArray ByVal aspParams() As SqlParameter _
    ) As clsDbProduct.clsDtProduct

        ' Uses the same parameter-to-column scheme as the filtered GetDataTable. The difference is
        ' that each parameter's value decides whether its condition uses LIKE or "=".
        Dim dtTemp As clsDbProduct.clsDtProduct

        ' The filter building and the query share this Try and this error handling.
        Try

            '## Main query SQL String.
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

            ' One condition per parameter, joined with AND, so every LIKE or equality test must
            ' hold for a row to be returned.
            Dim arsWhere As New List(Of String)

            ' No parameters means no WHERE, so every row is returned.
            For Each spParameter As SqlParameter In aspParams

                ' The "@" check is the same as in the other filtered methods, because the column
                ' name is derived by removing that prefix.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    ' Wrapped by the general Catch, so the caller sees the method and table prefix
                    ' in front of this text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    ' Tests the runtime type of Value, not SqlDbType. A string value chooses LIKE
                    ' even for a numeric column, while a value of Nothing or DBNull is not a
                    ' String and falls through to "=".
                    If TypeOf (spParameter.Value) Is String Then
                        ' LIKE treats %, _ and square brackets in the value as pattern characters,
                        ' so the caller controls partial matching. A value of "BEEF%" for
                        ' @fldProductDescription returns descriptions starting with BEEF, while
                        ' "BEEF" with no wildcard behaves like an equality test.
                        arsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                    Else
                        ' Non-string values such as numbers, booleans or dates keep the exact "="
                        ' comparison used by the other filtered methods.
                        arsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                    End If
                End If

            Next

            ' An empty list leaves the query unfiltered.
            If arsWhere.Count > 0 Then
                ' A mixed call with @fldProductDescription set to "BEEF%" and @fldProductActive
                ' set to True appends " WHERE [fldProductDescription] LIKE @fldProductDescription
                ' AND [fldProductActive] = @fldProductActive".
                strSQL &= " WHERE " & Join(arsWhere.ToArray(), " AND ")
            End If

            '## Create the SqlCommand object.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Pattern matches can take longer than exact ones, but they run under the same
                ' 30-second limit.
                scCommand.CommandTimeout = 30

                '## Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                '## Create the DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' A fresh table per call, holding only the rows that match every condition.
                    dtTemp = New clsDbProduct.clsDtProduct()

                    '## Fill the DataTable.
                    sdaAdapter.Fill(dtTemp)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            ' A thread abort leaves unchanged.
            Throw

        Catch ex As Exception

            ' All other failures, including the parameter-name check, are wrapped with the
            ' original as InnerException.
            Throw New ApplicationException("clsDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)

        End Try

        ' Reached only after Fill succeeded. An empty table means no row matched.
        Return dtTemp

    End Function

End Class

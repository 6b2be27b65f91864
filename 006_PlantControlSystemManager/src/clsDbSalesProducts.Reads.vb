' Reads rows of the SalesProducts table from SQL Server into a single typed row, a typed table or
' a typed data set. Every method builds the same SELECT column list. Some methods then append a
' WHERE clause, either from two fixed key values or from caller-supplied SqlParameter objects
' whose names, without the '@', are used as column names. Some also append an ORDER BY term from
' OrderByTerm. Each call opens its own connection from modGlobals.Connection.PcsConnectionString
' and fills a new container through a SqlDataAdapter, so no state is shared between calls. Any
' failure other than a thread abort reaches the caller as an ApplicationException that wraps the
' original error.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesProducts


#Region "Retrieval"

    ''' <summary>
    ''' Get a data row from database table "SalesProducts"
    ''' </summary>
    ''' <param name="lngfldSaleID">Database value of [SalesProducts].fldSaleID</param>
    ''' <param name="intfldSaleProductID">Database value of [SalesProducts].fldSaleProductID</param>
    Friend Shared Function GetDataRow(ByVal lngfldSaleID As Int64, _
                                      ByVal intfldSaleProductID As Int32) _
                                      As clsDrSalesProducts

        ' Stays Nothing when no row matches, so callers must test the result for Nothing rather
        ' than expect an exception.
        Dim lDrSalesProducts As clsDrSalesProducts = Nothing ' Return data row
        Try

            ' build SQL statement
            Dim strSQL As String = ("SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                    "FROM [SalesProducts] " & _
                    "WHERE [fldSaleID] = @fldSaleID " & _
                        "AND [fldSaleProductID] = @fldSaleProductID")

            ' The nested Using blocks release the connection, command, adapter and table in
            ' reverse order, even when Open or Fill throws.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Opened before Fill, so the adapter finds the connection already open and leaves
                ' it that way until the Close below.
                sqlConn.Open()

                ' command
                Using sqlComm As New SqlCommand(strSQL, sqlConn)

                    ' The value is in seconds. A query that runs longer raises a SqlException,
                    ' which the general catch below wraps.
                    sqlComm.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the .NET type, so Int64 is sent as
                    ' bigint and Int32 as int. The names must match the @ placeholders in strSQL
                    ' exactly.
                    Call sqlComm.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    Call sqlComm.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)

                    ' adapter
                    Using sDA As New SqlDataAdapter(sqlComm) ' Data adapter

                        ' load table using adapter
                        Using lDtSalesProducts As New clsDtSalesProducts
                            ' Fill maps the result columns onto the typed table by name. The table
                            ' holds every row that shares this fldSaleID and fldSaleProductID
                            ' pair.
                            Call sDA.Fill(lDtSalesProducts)

                            ' An empty result leaves the return value Nothing. If several rows
                            ' match, only Rows(0) is returned, which is the first row in the order
                            ' the server sent them.
                            If lDtSalesProducts.Rows.Count > 0 Then
                                ' DirectCast throws InvalidCastException unless the typed table's
                                ' rows are clsDrSalesProducts. That exception would also be
                                ' wrapped by the catch below.
                                lDrSalesProducts = DirectCast(lDtSalesProducts.Rows(0), clsDrSalesProducts)
                            End If

                        End Using

                    End Using

                End Using

                ' This Close runs only on the normal path. If anything above throws, the Using's
                ' Dispose closes the connection instead.
                sqlConn.Close()
            End Using ' SqlConnection

        Catch ex As System.Threading.ThreadAbortException
            ' The thread abort is rethrown unchanged. This catch sits before the general one, so a
            ' thread abort reaches callers as itself and is not wrapped in an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended. For
            ' example, a timeout appears as this label followed by the SqlException text.
            Throw New ApplicationException("clsDbSalesProducts.GetDataRow: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        ' Any failure has already left through a throw, so reaching this line means either a row
        ' was found or the result is Nothing.
        Return lDrSalesProducts
    End Function


    ''' <summary>
    ''' Get a data table
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtSalesProducts

        ' The variable is assigned only inside the Try. Every failure path throws, so the Return
        ' below never sees it unset.
        Dim lDtSalesProducts As clsDtSalesProducts ' return value

        Try

            Dim strSQL As String

            ' build SQL statement
            strSQL = ("SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]")


            ' There is no filter, so every row of SalesProducts is loaded into memory in one Fill
            ' and the cost grows with the table.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()

                ' command
                Using sqlComm As New SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30

                    ' adapter
                    Using sDA As New SqlDataAdapter(sqlComm) ' Data adapter

                        ' load table using adapter
                        lDtSalesProducts = New clsDtSalesProducts
                        ' A new typed table is created on each call, so the caller owns the
                        ' result. An empty table, not Nothing, means the table has no rows.
                        Call sDA.Fill(lDtSalesProducts)

                    End Using

                End Using

                sqlConn.Close()
            End Using ' SqlConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original error stays as InnerException, and its message follows this label.
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        Return lDtSalesProducts
    End Function

    ''' <summary>
    ''' Get a data table
    ''' </summary>
    ''' <param name="strOrderBy">Name or names of fields to sort by</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) _
                                            As clsDtSalesProducts

        Dim lDtSalesProducts As clsDtSalesProducts ' return value

        ' The value returned by OrderByTerm is concatenated after "ORDER BY ". An exception from
        ' it, or SQL Server rejecting the term, reaches the caller as the wrapped
        ' ApplicationException below.
        Try

            ' strOrderBy goes into the statement as SQL text, not as a parameter. It must be a
            ' valid ORDER BY list, such as "[fldSaleProductID] DESC".
            Dim strSQL As String

            ' build SQL statement
            strSQL = ("SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                      "FROM [SalesProducts] " & _
                      "ORDER BY " & OrderByTerm(strOrderBy))


            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()

                ' command
                Using sqlComm As New SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30

                    ' adapter
                    Using sDA As New SqlDataAdapter(sqlComm) ' Data adapter

                        ' load table using adapter
                        lDtSalesProducts = New clsDtSalesProducts
                        ' Rows arrive in the server's sort order, and Fill appends them to Rows in
                        ' that order.
                        Call sDA.Fill(lDtSalesProducts)

                    End Using

                End Using

                sqlConn.Close()
            End Using ' SqlConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message label is the same text the GetDataTable overloads use.
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        Return lDtSalesProducts
    End Function

    ''' <summary>
    ''' Get a data table
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects (field name and value)</param>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlParameter()) _
       As clsDtSalesProducts

        Dim lDtSalesProducts As clsDtSalesProducts ' return value

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            ' Holds one condition per parameter. The conditions are later joined with AND into a
            ' single WHERE clause.
            Dim lstParams As New List(Of String)

            ' build SQL statement
            strSQL = ("SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                    "FROM [SalesProducts]")

            ' add parameters to "WHERE" clause
            For Each spParam In aspParams
                ' validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw is inside the Try, so the caller receives it wrapped in a second
                    ' ApplicationException whose message starts with the class and method label.
                    ' It happens before any connection is opened.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends to get the column name. For example,
                    ' '@fldSaleID' becomes "[fldSaleID] = @fldSaleID". The trimmed name must be a
                    ' SalesProducts column, or SQL Server rejects the statement.
                    lstParams.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' add "WHERE" clause
            If lstParams.Count > 0 Then
                ' For example, @fldSaleID and @IsSpecial produce " WHERE [fldSaleID] = @fldSaleID
                ' AND [IsSpecial] = @IsSpecial". With no parameters there is no WHERE clause and
                ' every row is returned.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()

                ' command
                Using sqlComm As New SqlCommand(strSQL, sqlConn)
                    ' The caller's own SqlParameter objects are then attached. Their values, types
                    ' and sizes are what SQL Server receives for the placeholders written into the
                    ' conditions.
                    sqlComm.CommandTimeout = 30

                    ' add parameters
                    Call sqlComm.Parameters.AddRange(aspParams)

                    ' adapter
                    Using sDA As New SqlDataAdapter(sqlComm) ' Data adapter

                        ' load table using adapter
                        lDtSalesProducts = New clsDtSalesProducts
                        ' Only rows that match every condition are loaded. An empty typed table
                        ' means none matched.
                        Call sDA.Fill(lDtSalesProducts)

                    End Using

                End Using

                sqlConn.Close()
            End Using ' SqlConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        Return lDtSalesProducts
    End Function


    ''' <summary>
    ''' Get a data table
    ''' </summary>
    ''' <param name="strOrderBy">Name or names of fields to sort by</param>
    ''' <param name="aspParams">Array of SqlParameter objects (field name and value)</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) _
       As clsDtSalesProducts

        Dim lDtSalesProducts As clsDtSalesProducts ' return value

        ' The statement is built as SELECT, then WHERE, then ORDER BY. SQL requires ORDER BY to
        ' come last, so the sort term is appended only after all filter conditions.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' build SQL statement
            strSQL = ("SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                    "FROM [SalesProducts]")

            ' add parameters to "WHERE" clause
            For Each spParam In aspParams
                ' validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' As in the unsorted overload, a name without a leading '@' stops the query
                    ' before any connection is opened.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, '@PosKitID' becomes "[PosKitID] = @PosKitID". The bracketed
                    ' name must be an existing column.
                    lstParams.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' add "WHERE" clause
            If lstParams.Count > 0 Then
                ' With an empty parameter list, the statement goes straight from FROM to ORDER BY.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' add "ORDER BY" clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()

                ' command
                Using sqlComm As New SqlCommand(strSQL, sqlConn)
                    ' The parameters are attached only after the SQL text is complete, and each
                    ' one matches an @ name placed in the conditions.
                    sqlComm.CommandTimeout = 30

                    ' add parameters
                    Call sqlComm.Parameters.AddRange(aspParams)

                    ' adapter
                    Using sDA As New SqlDataAdapter(sqlComm) ' Data adapter

                        ' load table using adapter
                        lDtSalesProducts = New clsDtSalesProducts
                        ' The rows come back filtered by every condition and then sorted by the
                        ' term.
                        Call sDA.Fill(lDtSalesProducts)

                    End Using

                End Using

                sqlConn.Close()
            End Using ' SqlConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        Return lDtSalesProducts
    End Function


    ''' <summary>
    ''' Get a data table using the "Begins with" value
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects (field name and value)</param>
    ''' <returns>clsDtSalesProducts</returns>
    ''' <remarks>use SqlParameter.Value type of String for "Begins with"</remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlParameter()) _
        As clsDtSalesProducts

        Dim lDtSalesProducts As clsDtSalesProducts ' return value

        ' Unlike GetDataTable, the comparison operator is chosen for each parameter by the runtime
        ' type of its Value, not by its SqlDbType.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' build SQL statement
            strSQL = ("SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                  "FROM [SalesProducts]")

            ' add parameters to "WHERE" clause
            For Each spParam In aspParams
                ' validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The name check comes before the type test, so a bad name fails whatever the
                    ' value is.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' test for SqlParameter.Value type of String indicating a "LIKE" comparison
                    If TypeOf spParam.Value Is String Then
                        ' LIKE uses the value unchanged, so the caller must supply the wildcard.
                        ' For example, Value "AB%" on @fldSaleProductCode matches "AB12" and
                        ' "ABX". Without '%', only whole-value matches qualify, and '_' still acts
                        ' as a single-character wildcard.
                        lstParams.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Numbers, dates, booleans, and Nothing or DBNull values are not String,
                        ' so they get '='. For example, an Int64 on @fldSaleID gives "[fldSaleID]
                        ' = @fldSaleID".
                        lstParams.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' add "WHERE" clause
            If lstParams.Count > 0 Then
                ' Mixed conditions are joined with AND, for example "[fldSaleID] = @fldSaleID AND
                ' [Notes] LIKE @Notes".
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()

                ' command
                Using sqlComm As New SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30

                    ' add parameters
                    Call sqlComm.Parameters.AddRange(aspParams)

                    ' adapter
                    Using sDA As New SqlDataAdapter(sqlComm) ' Data adapter

                        ' load table using adapter
                        lDtSalesProducts = New clsDtSalesProducts
                        ' Only rows that satisfy every equality and every pattern are loaded.
                        Call sDA.Fill(lDtSalesProducts)

                    End Using

                End Using

                sqlConn.Close()
            End Using ' SqlConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This label is shared with the GetDataTable overloads, and the original error is kept
            ' as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        Return lDtSalesProducts
    End Function


    ''' <summary>
    ''' Get a data table using the "Begins with" value
    ''' </summary>
    ''' <param name="strOrderBy">Name or names of fields to sort by</param>
    ''' <param name="aspParams">Array of SqlParameter objects (field name and value)</param>
    ''' <returns>clsDtSalesProducts</returns>
    ''' <remarks>use SqlParameter.Value type of String for "Begins with"</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) _
        As clsDtSalesProducts

        Dim lDtSalesProducts As clsDtSalesProducts ' return value

        ' Uses the same choice between LIKE and '=' as GetDataTableLike, with an ORDER BY term
        ' appended after the WHERE clause.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' build SQL statement
            strSQL = ("SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                  "FROM [SalesProducts]")

            ' add parameters to "WHERE" clause
            For Each spParam In aspParams
                ' validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' test for SqlParameter.Value type of String indicating a "LIKE" comparison
                    If TypeOf spParam.Value Is String Then
                        ' A String value means a pattern match, so the caller's wildcards decide
                        ' whether it works as a begins-with, contains or exact match.
                        lstParams.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Any non-String value, including Nothing, is compared with '='.
                        lstParams.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' add "WHERE" clause
            If lstParams.Count > 0 Then
                ' With no parameters, every row is returned, ordered by the term below.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' add "ORDER BY" clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' strOrderBy is SQL text here too and must be a valid ORDER BY list; an empty
            ' value leaves the rows unsorted.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened only after the whole statement, including the sort
                ' term, is built, so a bad parameter name fails without reaching the database.
                sqlConn.Open()

                ' command
                Using sqlComm As New SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30

                    ' add parameters
                    Call sqlComm.Parameters.AddRange(aspParams)

                    ' adapter
                    Using sDA As New SqlDataAdapter(sqlComm) ' Data adapter

                        ' load table using adapter
                        lDtSalesProducts = New clsDtSalesProducts
                        ' The rows arrive filtered and sorted, and Fill keeps that order.
                        Call sDA.Fill(lDtSalesProducts)

                    End Using

                End Using

                sqlConn.Close()
            End Using ' SqlConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        Return lDtSalesProducts
    End Function

    ''' <summary>
    ''' Get a data table
    ''' </summary>
    ''' <param name="lngfldSaleID">Database value of [SalesProducts].fldSaleID</param>
    ''' <param name="intfldSaleProductID">Database value of [SalesProducts].fldSaleProductID</param>
    Friend Shared Function GetDataTable(ByVal lngfldSaleID As Int64, _
                                        ByVal intfldSaleProductID As Int32) _
                                        As clsDtSalesProducts

        Dim lDtSalesProducts As clsDtSalesProducts ' return value

        ' Uses the same key filter as GetDataRow, but the matches come back as a whole typed
        ' table. No match therefore gives an empty table rather than Nothing.
        Try

            ' build SQL statement
            Dim strSQL As String = ("SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                    "FROM [SalesProducts] " & _
                    "WHERE [fldSaleID] = @fldSaleID " & _
                        "AND [fldSaleProductID] = @fldSaleProductID")

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                ' command
                Using sqlComm As New SqlCommand(strSQL, sqlConn)

                    sqlComm.CommandTimeout = 30
                    ' The names must match the placeholders in strSQL. Int64 is sent as bigint and
                    ' Int32 as int.
                    Call sqlComm.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    Call sqlComm.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)

                    ' adapter
                    Using sDA As New SqlDataAdapter(sqlComm) ' Data adapter

                        ' load table using adapter
                        lDtSalesProducts = New clsDtSalesProducts
                        ' Every row sharing the key pair is loaded, not just the first as in
                        ' GetDataRow.
                        Call sDA.Fill(lDtSalesProducts)

                    End Using

                End Using

                sqlConn.Close()
            End Using ' SqlConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        Return lDtSalesProducts
    End Function

    ''' <summary>
    ''' Get a data table
    ''' </summary>
    ''' <param name="strOrderBy">Name or names of fields to sort by</param>
    ''' <param name="lngfldSaleID">Database value of [SalesProducts].fldSaleID</param>
    ''' <param name="intfldSaleProductID">Database value of [SalesProducts].fldSaleProductID</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal lngfldSaleID As Int64, _
                                            ByVal intfldSaleProductID As Int32) _
                                            As clsDtSalesProducts

        Dim lDtSalesProducts As clsDtSalesProducts ' return value

        ' OrderByTerm is evaluated while strSQL is built, before the connection opens. The sort
        ' only changes the result when more than one row shares the key pair.
        Try

            ' build SQL statement
            Dim strSQL As String = ("SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                    "FROM [SalesProducts] " & _
                    "WHERE [fldSaleID] = @fldSaleID " & _
                        "AND [fldSaleProductID] = @fldSaleProductID " & _
                    "ORDER BY " & OrderByTerm(strOrderBy))

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                ' command
                Using sqlComm As New SqlCommand(strSQL, sqlConn)

                    sqlComm.CommandTimeout = 30
                    Call sqlComm.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    ' The parameter order here does not matter, because SqlClient binds parameters
                    ' by name.
                    Call sqlComm.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)

                    ' adapter
                    Using sDA As New SqlDataAdapter(sqlComm) ' Data adapter

                        ' load table using adapter
                        lDtSalesProducts = New clsDtSalesProducts
                        ' Matching rows are appended to the new table in the order given by the
                        ' term.
                        Call sDA.Fill(lDtSalesProducts)

                    End Using

                End Using

                sqlConn.Close()
            End Using ' SqlConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        Return lDtSalesProducts
    End Function


    ''' <summary>
    ''' Get a data set
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsSalesProducts

        Dim lDsSalesProducts As clsDsSalesProducts ' return value

        ' Returns the rows inside a typed data set instead of a bare table. There is no filter, so
        ' every row is loaded.
        Try

            Dim strSQL As String

            ' build SQL statement
            strSQL = ("SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]")

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                ' command
                Using sqlComm As New SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30

                    ' adapter
                    Using sDA As New SqlDataAdapter(sqlComm) ' Data adapter

                        ' load dataset using adapter
                        lDsSalesProducts = New clsDsSalesProducts
                        ' The second argument names the target table, so rows go into the data
                        ' set's table called "SalesProducts". Fill creates a table with that name
                        ' if the data set has none.
                        sDA.Fill(lDsSalesProducts, "SalesProducts")

                    End Using

                End Using

                sqlConn.Close()
            End Using ' SqlConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The label here reads GetDataSet, and the original error is kept as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        Return lDsSalesProducts
    End Function

    ''' <summary>
    ''' Get a data set
    ''' </summary>
    ''' <param name="strOrderBy">Name or names of fields to sort by</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) _
                                          As clsDsSalesProducts

        Dim lDsSalesProducts As clsDsSalesProducts ' return value

        ' Works like GetDataSet with an ORDER BY term appended. There is no WHERE clause, so every
        ' row is loaded, sorted.
        Try

            Dim strSQL As String

            ' build SQL statement
            strSQL = ("SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts] " & _
                      "ORDER BY " & OrderByTerm(strOrderBy))

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                ' command
                Using sqlComm As New SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30

                    ' adapter
                    Using sDA As New SqlDataAdapter(sqlComm) ' Data adapter

                        ' load dataset using adapter
                        lDsSalesProducts = New clsDsSalesProducts
                        ' The rows keep the server's sort order within the "SalesProducts" table
                        ' of the data set.
                        sDA.Fill(lDsSalesProducts, "SalesProducts")

                    End Using

                End Using

                sqlConn.Close()
            End Using ' SqlConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        Return lDsSalesProducts
    End Function

    ''' <summary>
    ''' Get a data set
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects (field name and value)</param>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams As SqlParameter()) _
       As clsDsSalesProducts

        Dim lDsSalesProducts As clsDsSalesProducts ' return value

        ' Builds the filter the same way as the ParamArray GetDataTable, with equality only, but
        ' the result lands in the data set's "SalesProducts" table.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' build SQL statement
            strSQL = ("SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                    "FROM [SalesProducts]")

            ' add parameters to "WHERE" clause
            For Each spParam In aspParams
                ' validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw is also wrapped by the catch below, so callers see an
                    ' ApplicationException inside an ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, '@Taxable' becomes "[Taxable] = @Taxable". The name after
                    ' trimming must be a column of SalesProducts.
                    lstParams.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' add "WHERE" clause
            If lstParams.Count > 0 Then
                ' Without parameters, the data set receives every row of the table.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                sqlConn.Open()

                ' command
                Using sqlComm As New SqlCommand(strSQL, sqlConn)
                    ' The caller's SqlParameter objects are attached next, supplying the values
                    ' for each @ placeholder in the conditions.
                    sqlComm.CommandTimeout = 30

                    ' add parameters
                    Call sqlComm.Parameters.AddRange(aspParams)

                    ' adapter
                    Using sDA As New SqlDataAdapter(sqlComm) ' Data adapter

                        ' load dataset using adapter
                        lDsSalesProducts = New clsDsSalesProducts
                        ' Only matching rows are loaded into the "SalesProducts" table of the new
                        ' data set. No match leaves that table empty.
                        sDA.Fill(lDsSalesProducts, "SalesProducts")

                    End Using

                End Using

                sqlConn.Close()
            End Using ' SqlConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        ' A new data set is returned on each call, so changes a caller makes to it do not affect
        ' other callers' results.
        Return lDsSalesProducts
    End Function

#End Region


End Class

Option Strict On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbSalesProducts


    ''' <summary>
    ''' Returns True if the sort clause only contains column names,
    ''' brackets, commas, dots and sort keywords.
    ''' </summary>
    Private Shared Function IsSafeOrderByClause(ByVal strOrderBy As String) As Boolean
        ' Nothing and the empty string both pass, because the pattern allows zero characters.
        ' Either one leaves the rows unsorted, as the callers then sort by "(SELECT NULL)". \w
        ' admits letters, digits and underscores, and \s admits spaces, tabs and line breaks. So
        ' "fldSaleID DESC, [Notes] ASC" passes, while "LEN(Notes)" or "fldSaleID -- x" fails on the
        ' parentheses or hyphens.
        Return strOrderBy Is Nothing OrElse Regex.IsMatch(strOrderBy, SortListOrBlankPattern)
    End Function

    ''' <summary>
    ''' Tries to retrieve one data row from the "SalesProducts" table. If
    ''' successful, returns the data row as a DataRow. If no row was
    ''' retrieved, returns null.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldSaleID As Int64, _
            ByVal intfldSaleProductID As Int32) As clsDrSalesProducts
        ' Makes the no-match result explicit: callers of this overload must test for Nothing, not
        ' for an empty table.
        GetDataRow = Nothing
        Try
            Const strCommand As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], " & _
                "[fldSaleProductWeight], [fldSaleProductPrice], " & _
                "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
                "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], " & _
                "[fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], " & _
                "[fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
                "[PosKitItemID], [PosKitID], [Notes], " & _
                "[IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts] " & _
                "WHERE [fldSaleID] = @fldSaleID " & _
                "AND [fldSaleProductID] = @fldSaleProductID"

            Using scCommand As New SqlCommand(strCommand, scConnection)
                ' The limit is in seconds. A slower query makes Fill throw, and that error is
                ' wrapped below like any other.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the argument, so the Int64 goes as bigint
                ' and the Int32 as int.
                scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                scCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtSalesProducts
                        ' Fill opens scConnection if it is closed and closes it again afterwards;
                        ' an open connection is left open, so the caller keeps ownership of it.
                        daAdapter.Fill(dtTable)
                        ' Only the first row is returned. If the key matched more than one row the
                        ' others are dropped, and with no match the function keeps the Nothing set
                        ' above.
                        If dtTable.Rows.Count > 0 Then
                            ' Not a very elegant way of casting a DataRow object to a 
                            ' clsDrSalesProducts object, but since clsDrSalesProducts is only 
                            ' an empty shell, this works;
                            ' There is a valid cast between these two types.
                            GetDataRow = CType(dtTable.Rows(0), clsDrSalesProducts)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This exception is raised internally by the framework
            ' and sould not be handled here. 
            Throw

        Catch ex As Exception
            ' Every failure leaves as ApplicationException with the original as InnerException,
            ' including timeouts and closed or broken connections. A caller that wants the
            ' SqlException must look at InnerException.
            Throw New ApplicationException( _
                "clsDbSalesProducts.GetDataRow: Error retrieving data from " & _
                "table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Tries to retrieve all rows from the "SalesProducts" table. If
    ''' successful, returns the data rows as a clsDtSalesProducts object. 
    ''' If no rows were retrieved, the DataTable will contain zero data 
    ''' rows. If unsuccessful, throws an ApplicationException.
    ''' Note: DataTables do not support sorting. To sort the data set use
    ''' the clsDbSalesProducts.GetDataTableSort method instead.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtSalesProducts
        Try
            ' There is no WHERE clause, so every row of SalesProducts is loaded into memory by a
            ' single Fill.
            Const strCommand As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], " & _
                "[fldSaleProductWeight], [fldSaleProductPrice], " & _
                "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
                "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], " & _
                "[fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], " & _
                "[fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
                "[PosKitItemID], [PosKitID], [Notes], " & _
                "[IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts]"

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The new table is assigned before Fill, but if Fill throws, the exception
                    ' replaces the result, so no partly filled table reaches the caller.
                    GetDataTable = New clsDtSalesProducts
                    ' Rows land in the typed table's columns only where the selected names match
                    ' them. With the default MissingSchemaAction.Add an unmatched column is
                    ' appended as an extra column rather than raising an error, so this column
                    ' list and clsDtSalesProducts must change together.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This exception is raised internally by the framework
            ' and sould not be handled here. 
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSalesProducts.GetDataTable: Error retrieving data from " & _
                "table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Tries to retrieve all rows from the "SalesProducts" table. If
    ''' successful, returns the data rows as a sorted clsDtSalesProducts object. 
    ''' If no rows were retrieved, the DataTable will contain zero data 
    ''' rows. If unsuccessful, throws an ApplicationException.
    ''' <param name="strOrderBy">
    ''' A string that contains SQL definition of sort ordering, such as
    ''' "field1 ASC, field2 DESC"
    ''' </param>
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) As clsDtSalesProducts
        Try
            ' This check runs inside the Try, so the "Invalid sort order" exception is caught
            ' below and wrapped a second time. Callers see an outer ApplicationException whose
            ' InnerException carries the rejected clause.
            If Not IsSafeOrderByClause(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' strOrderBy is appended as SQL text after the character check, so the server resolves
            ' the column names in it. A name that is not in SalesProducts fails at Fill, not at
            ' the check.
            Dim strCommand As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], " & _
                "[fldSaleProductWeight], [fldSaleProductPrice], " & _
                "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
                "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], " & _
                "[fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], " & _
                "[fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
                "[PosKitItemID], [PosKitID], [Notes], " & _
                "[IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts] ORDER BY " & _
                OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtSalesProducts
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This exception is raised internally by the framework
            ' and sould not be handled here. 
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSalesProducts.GetDataTable: Error retrieving data from " & _
                "table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Tries to retrieve a filtered set of rows from the "SalesProducts" table. If
    ''' successful, returns the data rows as a clsDtSalesProducts object. 
    ''' If no rows were retrieved, the DataTable will contain zero data 
    ''' rows. If unsuccessful, throws an ApplicationException.
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects. Each SqlParameter object specifies
    ''' a parameter name and the matching search criterion. All criteria are
    ''' concatenated using "AND".
    ''' </param>
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesProducts
        Try
            Dim strCommand As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strCommand = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], " & _
                "[fldSaleProductWeight], [fldSaleProductPrice], " & _
                "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
                "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], " & _
                "[fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], " & _
                "[fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
                "[PosKitItemID], [PosKitID], [Notes], " & _
                "[IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts]"
            ' A Nothing element in aspParams raises NullReferenceException at the name check, and
            ' it is wrapped into ApplicationException like any other failure.
            For Each spParam In aspParams
                ' The leading '@' is required because the same string serves as the placeholder in
                ' the SQL text and, once trimmed, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Trim strips '@' from both ends of the name, so "@fldSaleID" becomes the
                ' condition "[fldSaleID] = @fldSaleID". The parameter name therefore doubles as
                ' the column name and must match a column of SalesProducts exactly.
                lstWhere.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next
            ' An empty parameter array leaves lstWhere empty, so no WHERE is added and every row
            ' in SalesProducts is returned.
            If lstWhere.Count > 0 Then
                ' Example: parameters "@fldSaleID" and "@Taxable" give " WHERE [fldSaleID] =
                ' @fldSaleID AND [Taxable] = @Taxable". A DBNull value compares as unknown, so
                ' with ANSI_NULLS on such a condition matches no row; "=" is never turned into IS
                ' NULL.
                strCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' AddRange adds the caller's own SqlParameter objects to this command. A parameter
                ' that already belongs to another command's collection makes it throw
                ' ArgumentException, which is then wrapped like any other failure.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtSalesProducts
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This exception is raised internally by the framework
            ' and sould not be handled here. 
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSalesProducts.GetDataTable: Error retrieving data from " & _
                "table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Tries to retrieve a filtered set of rows from the "SalesProducts" table. If
    ''' successful, returns the data rows as a clsDtSalesProducts object. 
    ''' If no rows were retrieved, the DataTable will contain zero data 
    ''' rows. If unsuccessful, throws an ApplicationException.
    ''' <param name="strOrderBy">
    ''' A string that contains SQL definition of sort ordering, such as
    ''' "field1 ASC, field2 DESC"
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects. Each SqlParameter object specifies
    ''' a parameter name and the matching search criterion. All criteria are
    ''' concatenated using "AND".
    ''' </param>
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesProducts
        Try
            If Not IsSafeOrderByClause(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strCommand As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strCommand = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], " & _
                "[fldSaleProductWeight], [fldSaleProductPrice], " & _
                "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
                "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], " & _
                "[fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], " & _
                "[fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
                "[PosKitItemID], [PosKitID], [Notes], " & _
                "[IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Same mapping as in GetDataTable: the trimmed parameter name becomes the
                ' bracketed column name.
                lstWhere.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended only after the conditions;
            ' strOrderBy has already passed the check at the top of the method.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtSalesProducts
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This exception is raised internally by the framework
            ' and sould not be handled here. 
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSalesProducts.GetDataTable: Error retrieving data from " & _
                "table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Tries to retrieve a filtered set of rows from the "SalesProducts" table.
    ''' Txt-based fields are searched using the "LIKE" statement. All other fields
    ''' use "=" statement.
    ''' If  successful, returns the data rows as a clsDtSalesProducts object. 
    ''' If no rows were retrieved, the DataTable will contain zero data 
    ''' rows. If unsuccessful, throws an ApplicationException.
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects. Each SqlParameter object specifies
    ''' a parameter name and the matching search criterion. All criteria are
    ''' concatenated using "AND".
    ''' </param>
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesProducts
        Try
            Dim strCommand As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strCommand = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], " & _
                "[fldSaleProductWeight], [fldSaleProductPrice], " & _
                "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
                "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], " & _
                "[fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], " & _
                "[fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
                "[PosKitItemID], [PosKitID], [Notes], " & _
                "[IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Only a value whose runtime type is String gets LIKE; DBNull, Char, numbers and
                ' dates fall through to "=". The caller puts any wildcards into the value itself,
                ' for example "ABC%" to match values starting with ABC. Without % or _ the
                ' condition matches whole values only.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtSalesProducts
                    daAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This exception is raised internally by the framework
            ' and sould not be handled here. 
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSalesProducts.GetDataTable: Error retrieving data from " & _
                "table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Tries to retrieve a filtered set of rows from the "SalesProducts" table.
    ''' Txt-based fields are searched using the "LIKE" statement. All other fields
    ''' use "=" statement.
    ''' If  successful, returns the data rows as a clsDtSalesProducts object. 
    ''' If no rows were retrieved, the DataTable will contain zero data 
    ''' rows. If unsuccessful, throws an ApplicationException.
    ''' <param name="strOrderBy">
    ''' A string that contains SQL definition of sort ordering, such as
    ''' "field1 ASC, field2 DESC"
    ''' </param>
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects. Each SqlParameter object specifies
    ''' a parameter name and the matching search criterion. All criteria are
    ''' concatenated using "AND".
    ''' </param>
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesProducts
        Try
            If Not IsSafeOrderByClause(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strCommand As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strCommand = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], " & _
                "[fldSaleProductWeight], [fldSaleProductPrice], " & _
                "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
                "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], " & _
                "[fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], " & _
                "[fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
                "[PosKitItemID], [PosKitID], [Notes], " & _
                "[IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Same rule as in GetDataTableLike: String values use LIKE with caller-supplied
                ' wildcards, all others use "=".
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' Appended after the conditions so the clause follows WHERE; strOrderBy was checked at
            ' the top of the method.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDtSalesProducts
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This exception is raised internally by the framework
            ' and sould not be handled here. 
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSalesProducts.GetDataTable: Error retrieving data from " & _
                "table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Tries to retrieve one data row from the "SalesProducts" table. If
    ''' successful, returns the data row as a clsDtSalesProducts. If no rows
    ''' were retrieved, the DataTable will contain zero data rows. If unsuccessful,
    ''' throws an ApplicationException.
    ''' The row is identified by one or more non-text columns from the "SalesProducts" table. 
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldSaleID As Int64, _
            ByVal intfldSaleProductID As Int32) As clsDtSalesProducts
        Try
            ' Same key lookup as GetDataRow, but the whole typed table is returned, so no match
            ' gives an empty table instead of Nothing.
            Const strCommand As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], " & _
                "[fldSaleProductWeight], [fldSaleProductPrice], " & _
                "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
                "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], " & _
                "[fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], " & _
                "[fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
                "[PosKitItemID], [PosKitID], [Notes], " & _
                "[IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts] " & _
                "WHERE [fldSaleID] = @fldSaleID " & _
                "AND [fldSaleProductID] = @fldSaleProductID"

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                scCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtSalesProducts
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This exception is raised internally by the framework
            ' and sould not be handled here. 
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSalesProducts.GetDataTable: Error retrieving data from " & _
                "table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Tries to retrieve one data row from the "SalesProducts" table. If
    ''' successful, returns the data row as a clsDtSalesProducts. If no rows
    ''' were retrieved, the DataTable will contain zero data rows. If unsuccessful,
    ''' throws an ApplicationException.
    ''' The row is identified by one or more non-text columns from the "SalesProducts" table. 
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal lngfldSaleID As Int64, ByVal intfldSaleProductID As Int32) As clsDtSalesProducts
        Try
            If Not IsSafeOrderByClause(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Both key columns are fixed by equality, so the ORDER BY only changes anything when
            ' more than one row shares the same key pair.
            Dim strCommand As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], " & _
                "[fldSaleProductWeight], [fldSaleProductPrice], " & _
                "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
                "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], " & _
                "[fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], " & _
                "[fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
                "[PosKitItemID], [PosKitID], [Notes], " & _
                "[IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts] " & _
                "WHERE [fldSaleID] = @fldSaleID " & _
                "AND [fldSaleProductID] = @fldSaleProductID" & _
                " ORDER BY " & _
                OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                scCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtSalesProducts
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This exception is raised internally by the framework
            ' and sould not be handled here. 
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSalesProducts.GetDataTable: Error retrieving data from " & _
                "table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Tries to retrieve all rows from the "SalesProducts" table. If
    ''' successful, returns the data rows as a clsDsSalesProducts object. 
    ''' If no rows were retrieved, the DataTable will contain zero data 
    ''' rows. If unsuccessful, throws an ApplicationException.
    ''' Note: DataTables do not support sorting. To sort the data set use
    ''' the clsDbSalesProducts.GetDataSetSort method instead.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsSalesProducts
        Try
            Const strCommand As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], " & _
                "[fldSaleProductWeight], [fldSaleProductPrice], " & _
                "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
                "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], " & _
                "[fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], " & _
                "[fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
                "[PosKitItemID], [PosKitID], [Notes], " & _
                "[IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts]"

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsSalesProducts
                    ' The source table name maps the result onto the "SalesProducts" table of the
                    ' data set. Fill creates a table of that name if the data set has none, so the
                    ' name must match the typed table for the rows to go into it.
                    daAdapter.Fill(GetDataSet, "SalesProducts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This exception is raised internally by the framework
            ' and sould not be handled here. 
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSalesProducts.GetDataSet: Error retrieving data from " & _
                "table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Tries to retrieve all rows from the "SalesProducts" table. If
    ''' successful, returns the data rows as a sorted clsDsSalesProducts object. 
    ''' If no rows were retrieved, the DataTable will contain zero data 
    ''' rows. If unsuccessful, throws an ApplicationException.
    ''' <param name="strOrderBy">
    ''' A string that contains SQL definition of sort ordering, such as
    ''' "field1 ASC, field2 DESC"
    ''' </param>
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) As clsDsSalesProducts
        Try
            If Not IsSafeOrderByClause(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strCommand As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], " & _
                "[fldSaleProductWeight], [fldSaleProductPrice], " & _
                "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
                "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], " & _
                "[fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], " & _
                "[fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
                "[PosKitItemID], [PosKitID], [Notes], " & _
                "[IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts] ORDER BY " & _
                OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsSalesProducts
                    daAdapter.Fill(GetDataSetSort, "SalesProducts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This exception is raised internally by the framework
            ' and sould not be handled here. 
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSalesProducts.GetDataSet: Error retrieving data from " & _
                "table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Tries to retrieve a filtered set of rows from the "SalesProducts" table. If
    ''' successful, returns the data rows as a clsDsSalesProducts object. 
    ''' If no rows were retrieved, the DataTable will contain zero data 
    ''' rows. If unsuccessful, throws an ApplicationException.
    ''' <param name="aspParams">
    ''' An array of SqlParameter objects. Each SqlParameter object specifies
    ''' a parameter name and the matching search criterion. All criteria are
    ''' concatenated using "AND".
    ''' </param>
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesProducts
        Try
            Dim strCommand As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strCommand = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], " & _
                "[fldSaleProductWeight], [fldSaleProductPrice], " & _
                "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
                "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], " & _
                "[fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], " & _
                "[fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
                "[PosKitItemID], [PosKitID], [Notes], " & _
                "[IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsSalesProducts
                    ' Rows are mapped onto the data set's "SalesProducts" table, as in the
                    ' unfiltered GetDataSet.
                    daAdapter.Fill(GetDataSet, "SalesProducts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This exception is raised internally by the framework
            ' and sould not be handled here. 
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSalesProducts.GetDataSet: Error retrieving data from " & _
                "table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Function


End Class

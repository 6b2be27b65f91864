Partial Friend NotInheritable Class clsDbSalesProducts

#Region " Public Methods - GetDataSetSort "

    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsSalesProducts

        Dim dsDataSet As clsDsSalesProducts             'New Data set object.
        Dim strSql As String                        'Holds SQL statement.
        Dim aspParam As SqlClient.SqlParameter       'SQL parameter object.
        ' Holds one test per parameter, joined with AND, so a line must pass all of them. Passing
        ' Nothing in place of the array fails in the loop and surfaces as the wrapped
        ' ApplicationException.
        Dim aslParameters As New List(Of String)    'Holds clause.

        ' Every failure in this block becomes an ApplicationException wrapping the cause. That
        ' includes a bad parameter name, a rejected sort order and any server error.
        Try
            'Prepare SQL statement.
            strSql = "" _
                & "SELECT " _
                & "[fldSaleID], " _
                & "[fldSaleProductID], " _
                & "[fldSaleProductCode], " _
                & "[fldSaleProductWeight], " _
                & "[fldSaleProductPrice], " _
                & "[fldSaleProductQuantity], " _
                & "[fldSaleProductDescription], " _
                & "[fldSaleProductTax], " _
                & "[fldSaleProductPriceOrg], " _
                & "[fldSaleProductPricePerUnit], " _
                & "[fldSaleProductManualWeight], " _
                & "[fldSaleProductManualPrice], " _
                & "[fldSaleProductWeightBased], " _
                & "[fldSaleProductCostPrice], " _
                & "[GiftCardID], " _
                & "[ScannedBarcode], " _
                & "[IsWeightCalculated], " _
                & "[ParentSaleProductID], " _
                & "[PosKitItemID], " _
                & "[PosKitID], " _
                & "[Notes], " _
                & "[IsSpecial], " _
                & "[PriceBreakPricePerUnitIncTax], " _
                & "[PriceBreakTaxPerItem], " _
                & "[Taxable], " _
                & "[ProductPLU] " _
                & "FROM [SalesProducts]" _
                & ""
            'Add clauses.
            For Each aspParam In aspParams
                'Check parameter name for leading "@".
                If aspParam.ParameterName.StartsWith("@") = False Then
                    ' The name is written into the SQL text as well as bound. Without the "@", the
                    ' clause would name a column but no parameter.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Trim strips "@" from both ends, turning "@fldSaleID" into the bracketed column
                ' "fldSaleID"; the value itself is never written into the SQL text. Two parameters
                ' with the same name give a duplicate declaration, which the server rejects.
                aslParameters.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            'Check for parameters.
            If aslParameters.Count > 0 Then
                'Add clause to SQL statement.
                strSql &= " WHERE " & Join(aslParameters.ToArray, " AND ")
            End If
            'Check order by holds only column names.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' ORDER BY cannot be bound as a parameter, so its text is checked before it is
                ' appended. Only column names, each with an optional ASC or DESC, are allowed.
                ' "fldSaleID DESC, [Notes]" passes; quotes, semicolons, dashes and parentheses
                ' are rejected.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            'Add order by.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            'Create connection.
            Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open connection.
                scConnection.Open()
                'Create Sql command.
                Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    ' Thirty seconds, the SqlCommand default; a slower query raises a
                    ' SqlException, which is wrapped below. The caller's SqlParameter objects join
                    ' this command's collection and stay there, so the same instances cannot be
                    ' added to another command. Build new ones for each call.
                    scCommand.CommandTimeout = 30
                    'Add parameters.
                    scCommand.Parameters.AddRange(aspParams)
                    'Create Sql adapter.
                    Using sdaAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        'Create new data set object.
                        dsDataSet = New clsDsSalesProducts
                        'Populate data set object.
                        sdaAdapter.Fill(dsDataSet, "SalesProducts")
                    End Using
                End Using
                'Close connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Just exit.
            Throw
        Catch ex As Exception
            ' The ThreadAbortException handler above must come first, so an abort propagates as
            ' itself. Any other error becomes an ApplicationException, with the original error in
            ' InnerException.
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try
        'Return data set object to the calling subroutine.
        Return dsDataSet
    End Function

#End Region

#Region " Public Methods - GetDataSetLike "

    ''' <summary>
    ''' Populates a dataset object with all records from the requested table for string parameters.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsSalesProducts

        ' Unlike GetDataSetSort, a parameter whose Value is a String is matched with LIKE, so the
        ' caller supplies any wildcards. "%Milk%" matches any text containing Milk, and a string
        ' without % or _ matches only that text. Values of every other type, including DBNull, are
        ' compared with =. No ORDER BY is added, so row order is whatever the server returns.
        Dim dsDataSet As clsDsSalesProducts
        Dim strSql As String                        'SQL statement.
        Dim aspParam As SqlClient.SqlParameter       'SQL parameter object.
        ' One test per parameter: LIKE for string values and = for everything else.
        Dim aslParameters As New List(Of String)    'SQL parameter names.

        ' Every failure in this block is wrapped in an ApplicationException, as in GetDataSetSort.
        Try

            'Prepare SQL statement.
            strSql = "" _
                & "SELECT " _
                & "[fldSaleID], " _
                & "[fldSaleProductID], " _
                & "[fldSaleProductCode], " _
                & "[fldSaleProductWeight], " _
                & "[fldSaleProductPrice], " _
                & "[fldSaleProductQuantity], " _
                & "[fldSaleProductDescription], " _
                & "[fldSaleProductTax], " _
                & "[fldSaleProductPriceOrg], " _
                & "[fldSaleProductPricePerUnit], " _
                & "[fldSaleProductManualWeight], " _
                & "[fldSaleProductManualPrice], " _
                & "[fldSaleProductWeightBased], " _
                & "[fldSaleProductCostPrice], " _
                & "[GiftCardID], " _
                & "[ScannedBarcode], " _
                & "[IsWeightCalculated], " _
                & "[ParentSaleProductID], " _
                & "[PosKitItemID], " _
                & "[PosKitID], " _
                & "[Notes], " _
                & "[IsSpecial], " _
                & "[PriceBreakPricePerUnitIncTax], " _
                & "[PriceBreakTaxPerItem], " _
                & "[Taxable], " _
                & "[ProductPLU] " _
                & "FROM [SalesProducts]" _
                & ""
            'Add clauses.
            For Each aspParam In aspParams
                'Check parameter name for leading "@".
                If aspParam.ParameterName.StartsWith("@") = False Then
                    ' The "@" is required because the same name serves as the column, once
                    ' trimmed, and as the bound parameter.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                'Check whether to use LIKE or =.
                If TypeOf aspParam.Value Is String Then
                    'Add LIKE clause.
                    aslParameters.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    'Add = clause.
                    aslParameters.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            'Check for parameters.
            If aslParameters.Count > 0 Then
                'Add clause to SQL statement.
                strSql &= " WHERE " & Join(aslParameters.ToArray, " AND ")
            End If

            'Create connection.
            Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open connection.
                scConnection.Open()
                'Create Sql command.
                Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    ' Thirty seconds, after which the SqlException is wrapped below. The
                    ' parameters stay attached to this command, so pass fresh instances on each
                    ' call.
                    scCommand.CommandTimeout = 30
                    'Add parameters.
                    scCommand.Parameters.AddRange(aspParams)
                    'Create Sql adapter.
                    Using sdaAdapter = New SqlClient.SqlDataAdapter(scCommand)

                        'Create new data set object.
                        dsDataSet = New clsDsSalesProducts

                        'Populate data set object.
                        sdaAdapter.Fill(dsDataSet, "SalesProducts")

                    End Using
                End Using

                'Close connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Just exit.
            Throw
        Catch ex As Exception
            ' The ThreadAbortException handler above keeps an abort from being wrapped. Everything
            ' else becomes an ApplicationException carrying the original error.
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " _
                & ex.Message, ex)
        End Try

        'Return data set object to the calling subroutine.
        Return dsDataSet

    End Function

#End Region

#Region " Public Shared Methods - GetDataSetLikeSort "

    ''' <summary>
    ''' Populates a dataset object with all records from the requested table for string parameters.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsSalesProducts

        ' Combines the LIKE-or-= matching of GetDataSetLike with the checked ORDER BY of
        ' GetDataSetSort. The WHERE clause is built before the sort text is checked, but nothing
        ' reaches the server until both steps pass.
        Dim dsDataSet As clsDsSalesProducts
        Dim strSql As String                        'SQL statement.
        Dim aspParam As SqlClient.SqlParameter       'SQL parameter object.
        ' One test per parameter: LIKE when Value is a String, = otherwise.
        Dim aslParameters As New List(Of String)    'SQL parameter names.

        Try

            'Prepare SQL statement.
            strSql = "" _
                & "SELECT " _
                & "[fldSaleID], " _
                & "[fldSaleProductID], " _
                & "[fldSaleProductCode], " _
                & "[fldSaleProductWeight], " _
                & "[fldSaleProductPrice], " _
                & "[fldSaleProductQuantity], " _
                & "[fldSaleProductDescription], " _
                & "[fldSaleProductTax], " _
                & "[fldSaleProductPriceOrg], " _
                & "[fldSaleProductPricePerUnit], " _
                & "[fldSaleProductManualWeight], " _
                & "[fldSaleProductManualPrice], " _
                & "[fldSaleProductWeightBased], " _
                & "[fldSaleProductCostPrice], " _
                & "[GiftCardID], " _
                & "[ScannedBarcode], " _
                & "[IsWeightCalculated], " _
                & "[ParentSaleProductID], " _
                & "[PosKitItemID], " _
                & "[PosKitID], " _
                & "[Notes], " _
                & "[IsSpecial], " _
                & "[PriceBreakPricePerUnitIncTax], " _
                & "[PriceBreakTaxPerItem], " _
                & "[Taxable], " _
                & "[ProductPLU] " _
                & "FROM [SalesProducts]" _
                & ""
            'Add clauses.
            For Each aspParam In aspParams
                'Check parameter name for leading "@".
                If aspParam.ParameterName.StartsWith("@") = False Then
                    ' The "@" is required because the trimmed name becomes the bracketed column
                    ' and the full name the bound parameter.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                'Check whether to use LIKE or =.
                If TypeOf aspParam.Value Is String Then
                    'Add LIKE clause.
                    aslParameters.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    'Add = clause.
                    aslParameters.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            'Check for parameters.
            If aslParameters.Count > 0 Then
                'Add clause to SQL statement.
                strSql &= " WHERE " & Join(aslParameters.ToArray, " AND ")
            End If
            'Check order by holds only column names.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' ORDER BY text cannot be bound, so only column names, each with an optional ASC
                ' or DESC, are let into the statement. For example, "fldSaleProductID DESC" is
                ' accepted.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            'Add Order By.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create connection.
            Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open connection.
                scConnection.Open()
                'Create Sql command.
                Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    ' Thirty seconds; a timeout surfaces as the wrapped ApplicationException. The
                    ' caller's parameters stay attached to this command afterwards.
                    scCommand.CommandTimeout = 30
                    'Add parameters.
                    scCommand.Parameters.AddRange(aspParams)
                    'Create Sql adapter.
                    Using sdaAdapter = New SqlClient.SqlDataAdapter(scCommand)

                        'Create new data set object.
                        dsDataSet = New clsDsSalesProducts

                        'Populate data set object.
                        sdaAdapter.Fill(dsDataSet, "SalesProducts")

                    End Using
                End Using

                'Close connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Just exit.
            Throw
        Catch ex As Exception
            ' The ThreadAbortException handler above comes first, so aborts are not wrapped here.
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " _
                & ex.Message, ex)
        End Try

        'Return data set object to the calling subroutine.
        Return dsDataSet

    End Function

#End Region

#Region " Public Methods - GetDataSet "

    ''' <summary>
    ''' Populates a dataset object with all records from the requested table.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal lngfldSaleID As Long, _
        ByVal intfldSaleProductID As Integer _
        ) As clsDsSalesProducts

        ' Both keys are bound as parameters, so only the line with this fldSaleID and
        ' fldSaleProductID is returned. An unmatched pair gives an empty SalesProducts table, not
        ' Nothing.
        Dim dsDataSet As clsDsSalesProducts             'New Data set object.
        Dim strSql As String                        'Holds SQL statement.

        ' Connection, command and adapter failures are all wrapped in an ApplicationException.
        Try
            'Create SQL statement.
            strSql = "" _
                & "SELECT " _
                & "[fldSaleID], " _
                & "[fldSaleProductID], " _
                & "[fldSaleProductCode], " _
                & "[fldSaleProductWeight], " _
                & "[fldSaleProductPrice], " _
                & "[fldSaleProductQuantity], " _
                & "[fldSaleProductDescription], " _
                & "[fldSaleProductTax], " _
                & "[fldSaleProductPriceOrg], " _
                & "[fldSaleProductPricePerUnit], " _
                & "[fldSaleProductManualWeight], " _
                & "[fldSaleProductManualPrice], " _
                & "[fldSaleProductWeightBased], " _
                & "[fldSaleProductCostPrice], " _
                & "[GiftCardID], " _
                & "[ScannedBarcode], " _
                & "[IsWeightCalculated], " _
                & "[ParentSaleProductID], " _
                & "[PosKitItemID], " _
                & "[PosKitID], " _
                & "[Notes], " _
                & "[IsSpecial], " _
                & "[PriceBreakPricePerUnitIncTax], " _
                & "[PriceBreakTaxPerItem], " _
                & "[Taxable], " _
                & "[ProductPLU] " _
                & "FROM [SalesProducts] " _
                & "WHERE [fldSaleID] = @fldSaleID " _
                & "AND [fldSaleProductID] = @fldSaleProductID" _
                & ""
            'Create connection.
            Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open connection.
                scConnection.Open()
                'Create Sql command.
                Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    ' Thirty seconds, the SqlCommand default; a timeout is wrapped below.
                    scCommand.CommandTimeout = 30
                    'Add parameters.
                    scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    ' AddWithValue takes the SQL type from the .NET type, so Long binds as bigint
                    ' and Integer as int.
                    scCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
                    'Create Sql adapter.
                    Using sdaAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        'Create new data set object.
                        dsDataSet = New clsDsSalesProducts
                        'Populate data set object.
                        sdaAdapter.Fill(dsDataSet, "SalesProducts")
                    End Using
                End Using
                'Close connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Just exit.
            Throw
        Catch ex As Exception
            ' The ThreadAbortException handler above comes first, so aborts pass through
            ' unwrapped.
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try
        'Return data set object to the calling subroutine.
        Return dsDataSet
    End Function

#End Region

#Region " Public Methods - GetDataSetSort "

    ''' <summary>
    ''' Same key lookup as GetDataSet(Long, Integer), with a caller-supplied sort appended to the
    ''' statement.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal lngfldSaleID As Long, _
        ByVal intfldSaleProductID As Integer _
        ) As clsDsSalesProducts

        Dim dsDataSet As clsDsSalesProducts             'New Data set object.
        Dim strSql As String                        'Holds SQL statement.

        ' The sort text is checked before any SQL is built or any connection opened.
        Try
            'Check order by holds only column names.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Only column names, each with an optional ASC or DESC, pass, since the text is
                ' written directly into the statement.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            'Create SQL statement.
            strSql = "" _
                & "SELECT " _
                & "[fldSaleID], " _
                & "[fldSaleProductID], " _
                & "[fldSaleProductCode], " _
                & "[fldSaleProductWeight], " _
                & "[fldSaleProductPrice], " _
                & "[fldSaleProductQuantity], " _
                & "[fldSaleProductDescription], " _
                & "[fldSaleProductTax], " _
                & "[fldSaleProductPriceOrg], " _
                & "[fldSaleProductPricePerUnit], " _
                & "[fldSaleProductManualWeight], " _
                & "[fldSaleProductManualPrice], " _
                & "[fldSaleProductWeightBased], " _
                & "[fldSaleProductCostPrice], " _
                & "[GiftCardID], " _
                & "[ScannedBarcode], " _
                & "[IsWeightCalculated], " _
                & "[ParentSaleProductID], " _
                & "[PosKitItemID], " _
                & "[PosKitID], " _
                & "[Notes], " _
                & "[IsSpecial], " _
                & "[PriceBreakPricePerUnitIncTax], " _
                & "[PriceBreakTaxPerItem], " _
                & "[Taxable], " _
                & "[ProductPLU] " _
                & "FROM [SalesProducts] " _
                & "WHERE [fldSaleID] = @fldSaleID " _
                & "AND [fldSaleProductID] = @fldSaleProductID " _
                & "ORDER BY " & OrderByTerm(strOrderBy)
            'Create connection.
            Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open connection.
                scConnection.Open()
                'Create Sql command.
                Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    ' Thirty seconds; a timeout is wrapped below.
                    scCommand.CommandTimeout = 30
                    'Add parameters.
                    scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    ' Long binds as bigint and Integer as int, inferred by AddWithValue.
                    scCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
                    'Create Sql adapter.
                    Using sdaAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        'Create new data set object.
                        dsDataSet = New clsDsSalesProducts
                        'Populate data set object.
                        sdaAdapter.Fill(dsDataSet, "SalesProducts")
                    End Using
                End Using
                'Close connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Just exit.
            Throw
        Catch ex As Exception
            ' Aborts are rethrown by the handler above before this wrapper is reached.
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try
        'Return data set object to the calling subroutine.
        Return dsDataSet
    End Function

#End Region

#Region " Public Methods - GetRecord "

    ''' <summary>
    ''' Populates a dataset object with all records from the requested table.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal lngfldSaleID As Long, _
        ByVal intfldSaleProductID As Integer _
        ) As clsDsSalesProducts

        ' Runs the same keyed query as GetDataSet(Long, Integer) and returns the whole dataset.
        ' Callers read the line from its SalesProducts table, which is empty when the pair does
        ' not exist.
        Dim dsDataSet As clsDsSalesProducts             'New Data set object.
        Dim strSql As String                        'Holds SQL statement.

        ' Any failure here is wrapped in an ApplicationException naming GetRecord.
        Try
            'Create SQL statement.
            strSql = "" _
                & "SELECT " _
                & "[fldSaleID], " _
                & "[fldSaleProductID], " _
                & "[fldSaleProductCode], " _
                & "[fldSaleProductWeight], " _
                & "[fldSaleProductPrice], " _
                & "[fldSaleProductQuantity], " _
                & "[fldSaleProductDescription], " _
                & "[fldSaleProductTax], " _
                & "[fldSaleProductPriceOrg], " _
                & "[fldSaleProductPricePerUnit], " _
                & "[fldSaleProductManualWeight], " _
                & "[fldSaleProductManualPrice], " _
                & "[fldSaleProductWeightBased], " _
                & "[fldSaleProductCostPrice], " _
                & "[GiftCardID], " _
                & "[ScannedBarcode], " _
                & "[IsWeightCalculated], " _
                & "[ParentSaleProductID], " _
                & "[PosKitItemID], " _
                & "[PosKitID], " _
                & "[Notes], " _
                & "[IsSpecial], " _
                & "[PriceBreakPricePerUnitIncTax], " _
                & "[PriceBreakTaxPerItem], " _
                & "[Taxable], " _
                & "[ProductPLU] " _
                & "FROM [SalesProducts] " _
                & "WHERE [fldSaleID] = @fldSaleID " _
                & "AND [fldSaleProductID] = @fldSaleProductID" _
                & ""
            'Create connection.
            Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open connection.
                scConnection.Open()
                'Create Sql command.
                Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    ' Thirty seconds; a timeout is wrapped below.
                    scCommand.CommandTimeout = 30
                    'Add parameters.
                    scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    ' Long binds as bigint and Integer as int.
                    scCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
                    'Create Sql adapter.
                    Using sdaAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        'Create new data set object.
                        dsDataSet = New clsDsSalesProducts
                        'Populate data set object.
                        sdaAdapter.Fill(dsDataSet, "SalesProducts")
                    End Using
                End Using
                'Close connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Just exit.
            Throw
        Catch ex As Exception
            ' The ThreadAbortException handler above comes first, so aborts are not wrapped.
            Throw New ApplicationException("clsDbSalesProducts.GetRecord: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try
        'Return data set object to the calling subroutine.
        Return dsDataSet
    End Function

#End Region

#Region " Public Methods - GetRecord "

    ''' <summary>
    ''' Populates a dataset object with all records from the requested table.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsSalesProducts

        ' Matches every parameter by equality, like GetDataSetSort but without a sort. With no
        ' parameters, the whole table is returned.
        Dim dsDataSet As clsDsSalesProducts             'New Data set object.
        Dim strSql As String                        'Holds SQL statement.
        Dim aspParam As SqlClient.SqlParameter       'SQL parameter object.
        ' One "[column] = @name" test per parameter, joined with AND.
        Dim aslParameters As New List(Of String)    'Holds clause.

        Try

            'Prepare SQL statement.
            strSql = "" _
                & "SELECT " _
                & "[fldSaleID], " _
                & "[fldSaleProductID], " _
                & "[fldSaleProductCode], " _
                & "[fldSaleProductWeight], " _
                & "[fldSaleProductPrice], " _
                & "[fldSaleProductQuantity], " _
                & "[fldSaleProductDescription], " _
                & "[fldSaleProductTax], " _
                & "[fldSaleProductPriceOrg], " _
                & "[fldSaleProductPricePerUnit], " _
                & "[fldSaleProductManualWeight], " _
                & "[fldSaleProductManualPrice], " _
                & "[fldSaleProductWeightBased], " _
                & "[fldSaleProductCostPrice], " _
                & "[GiftCardID], " _
                & "[ScannedBarcode], " _
                & "[IsWeightCalculated], " _
                & "[ParentSaleProductID], " _
                & "[PosKitItemID], " _
                & "[PosKitID], " _
                & "[Notes], " _
                & "[IsSpecial], " _
                & "[PriceBreakPricePerUnitIncTax], " _
                & "[PriceBreakTaxPerItem], " _
                & "[Taxable], " _
                & "[ProductPLU] " _
                & "FROM [SalesProducts]" _
                & ""
            'Add clauses.
            For Each aspParam In aspParams
                'Check parameter name for leading "@".
                If aspParam.ParameterName.StartsWith("@") = False Then
                    ' The "@" is required because the name is written into the SQL text as well as
                    ' bound.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' "@fldSaleProductCode" becomes "[fldSaleProductCode] = @fldSaleProductCode".
                ' Repeating a name makes the server reject the duplicate declaration.
                aslParameters.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            'Check for parameters.
            If aslParameters.Count > 0 Then
                'Add clause to SQL statement.
                strSql &= " WHERE " & Join(aslParameters.ToArray, " AND ")
            End If

            'Create connection.
            Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open connection.
                scConnection.Open()
                'Create Sql command.
                Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    ' Thirty seconds. The parameters stay in this command's collection, so the
                    ' same objects cannot be reused in another call.
                    scCommand.CommandTimeout = 30
                    'Add parameters.
                    scCommand.Parameters.AddRange(aspParams)
                    'Create Sql adapter.
                    Using sdaAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        'Create new data set object.
                        dsDataSet = New clsDsSalesProducts
                        'Populate data set object.
                        sdaAdapter.Fill(dsDataSet, "SalesProducts")
                    End Using
                End Using
                'Close connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Just exit.
            Throw
        Catch ex As Exception
            ' Aborts pass through the handler above; everything else is wrapped with the original
            ' as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.GetRecord: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try
        'Return data set object to the calling subroutine.
        Return dsDataSet
    End Function

    ''' <summary>
    ''' Populates a dataset object with all records from the requested table.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsSalesProducts

        ' Applies the same LIKE-or-= rule as GetDataSetLike: string values are patterns whose
        ' wildcards the caller supplies, and other values must be equal.
        Dim dsDataSet As clsDsSalesProducts             'New Data set object.
        Dim strSql As String                        'Holds SQL statement.
        Dim aspParam As SqlClient.SqlParameter       'SQL parameter object.
        ' One test per parameter: LIKE for a String value, = otherwise.
        Dim aslParameters As New List(Of String)    'Holds clause.

        Try

            'Prepare SQL statement.
            strSql = "" _
                & "SELECT " _
                & "[fldSaleID], " _
                & "[fldSaleProductID], " _
                & "[fldSaleProductCode], " _
                & "[fldSaleProductWeight], " _
                & "[fldSaleProductPrice], " _
                & "[fldSaleProductQuantity], " _
                & "[fldSaleProductDescription], " _
                & "[fldSaleProductTax], " _
                & "[fldSaleProductPriceOrg], " _
                & "[fldSaleProductPricePerUnit], " _
                & "[fldSaleProductManualWeight], " _
                & "[fldSaleProductManualPrice], " _
                & "[fldSaleProductWeightBased], " _
                & "[fldSaleProductCostPrice], " _
                & "[GiftCardID], " _
                & "[ScannedBarcode], " _
                & "[IsWeightCalculated], " _
                & "[ParentSaleProductID], " _
                & "[PosKitItemID], " _
                & "[PosKitID], " _
                & "[Notes], " _
                & "[IsSpecial], " _
                & "[PriceBreakPricePerUnitIncTax], " _
                & "[PriceBreakTaxPerItem], " _
                & "[Taxable], " _
                & "[ProductPLU] " _
                & "FROM [SalesProducts]" _
                & ""
            'Add clauses.
            For Each aspParam In aspParams
                'Check parameter name for leading "@".
                If aspParam.ParameterName.StartsWith("@") = False Then
                    ' The "@" is required because the trimmed name is the column and the full name
                    ' the bound parameter.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                'Check whether to use LIKE or =.
                If TypeOf aspParam.Value Is String Then
                    'Add LIKE clause.
                    aslParameters.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    'Add = clause.
                    aslParameters.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            'Check for parameters.
            If aslParameters.Count > 0 Then
                'Add clause to SQL statement.
                strSql &= " WHERE " & Join(aslParameters.ToArray, " AND ")
            End If

            'Create connection.
            Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open connection.
                scConnection.Open()
                'Create Sql command.
                Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    ' Thirty seconds. The parameters stay attached to this command afterwards.
                    scCommand.CommandTimeout = 30
                    'Add parameters.
                    scCommand.Parameters.AddRange(aspParams)
                    'Create Sql adapter.
                    Using sdaAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        'Create new data set object.
                        dsDataSet = New clsDsSalesProducts
                        'Populate data set object.
                        sdaAdapter.Fill(dsDataSet, "SalesProducts")
                    End Using
                End Using
                'Close connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Just exit.
            Throw
        Catch ex As Exception
            ' Aborts are rethrown above; other errors are wrapped here.
            Throw New ApplicationException("clsDbSalesProducts.GetRecord: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try
        'Return data set object to the calling subroutine.
        Return dsDataSet
    End Function

#End Region

#Region " Public Methods - GetDataRow "

    ''' <summary>
    ''' Returns a data row object with the specified record.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlClient.SqlConnection _
        ) As clsDbSalesProducts.clsDrSalesProducts

        ' Has no WHERE and no ORDER BY, so it returns whichever line the server sends first, or
        ' Nothing when the table is empty. The caller owns scConnection, which is never disposed
        ' here. Fill opens a closed connection for the call and closes it again, and leaves an
        ' open one open.
        Dim drDataRow As clsDbSalesProducts.clsDrSalesProducts = Nothing  'Data row object.
        Dim strSql As String                          'Holds SQL statement.

        ' Any failure, including a Nothing connection, is wrapped in an ApplicationException.
        Try
            'Create SQL statement.
            strSql = "" _
                & "SELECT " _
                & "[fldSaleID], " _
                & "[fldSaleProductID], " _
                & "[fldSaleProductCode], " _
                & "[fldSaleProductWeight], " _
                & "[fldSaleProductPrice], " _
                & "[fldSaleProductQuantity], " _
                & "[fldSaleProductDescription], " _
                & "[fldSaleProductTax], " _
                & "[fldSaleProductPriceOrg], " _
                & "[fldSaleProductPricePerUnit], " _
                & "[fldSaleProductManualWeight], " _
                & "[fldSaleProductManualPrice], " _
                & "[fldSaleProductWeightBased], " _
                & "[fldSaleProductCostPrice], " _
                & "[GiftCardID], " _
                & "[ScannedBarcode], " _
                & "[IsWeightCalculated], " _
                & "[ParentSaleProductID], " _
                & "[PosKitItemID], " _
                & "[PosKitID], " _
                & "[Notes], " _
                & "[IsSpecial], " _
                & "[PriceBreakPricePerUnitIncTax], " _
                & "[PriceBreakTaxPerItem], " _
                & "[Taxable], " _
                & "[ProductPLU] " _
                & "FROM [SalesProducts]" _
                & ""
            'Create command.
            Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
                ' Thirty seconds; a timeout is wrapped below. All rows are read, and only the
                ' first is kept.
                scCommand.CommandTimeout = 30
                'Create adapter.
                Using sdaAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    'Create table object.
                    Using dtDataTable = New clsDbSalesProducts.clsDtSalesProducts
                        'Populate table object.
                        sdaAdapter.Fill(dtDataTable)
                        'Check data row was returned.
                        If dtDataTable.Rows.Count > 0 Then
                            'Get data row.
                            drDataRow = DirectCast(dtDataTable.Rows(0), clsDbSalesProducts.clsDrSalesProducts)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Just exit.
            Throw
        Catch ex As Exception
            ' The ThreadAbortException handler above comes first, so aborts are not wrapped.
            Throw New ApplicationException("clsDbSalesProducts.GetDataRow: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try
        'Return data row object to the calling subroutine.
        Return drDataRow
    End Function

    ''' <summary>
    ''' Returns a data row object with the specified record.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDbSalesProducts.clsDrSalesProducts

        ' Returns the first line matching every parameter by equality, or Nothing when none match.
        ' With several matches, which one comes first is not fixed, because there is no ORDER BY.
        ' The caller owns scConnection; Fill opens it for the call only if it is closed.
        Dim drDataRow As clsDbSalesProducts.clsDrSalesProducts = Nothing  'Data row object.
        Dim strSql As String                          'Holds SQL statement.
        Dim aspParam As SqlClient.SqlParameter         'SQL parameter object.
        ' One "[column] = @name" test per parameter, joined with AND.
        Dim aslParameters As New List(Of String)      'Holds clause.

        ' Failures here, including parameter-name errors, are wrapped in an ApplicationException
        ' naming GetDataRow.
        Try
            'Create SQL statement.
            strSql = "" _
                & "SELECT " _
                & "[fldSaleID], " _
                & "[fldSaleProductID], " _
                & "[fldSaleProductCode], " _
                & "[fldSaleProductWeight], " _
                & "[fldSaleProductPrice], " _
                & "[fldSaleProductQuantity], " _
                & "[fldSaleProductDescription], " _
                & "[fldSaleProductTax], " _
                & "[fldSaleProductPriceOrg], " _
                & "[fldSaleProductPricePerUnit], " _
                & "[fldSaleProductManualWeight], " _
                & "[fldSaleProductManualPrice], " _
                & "[fldSaleProductWeightBased], " _
                & "[fldSaleProductCostPrice], " _
                & "[GiftCardID], " _
                & "[ScannedBarcode], " _
                & "[IsWeightCalculated], " _
                & "[ParentSaleProductID], " _
                & "[PosKitItemID], " _
                & "[PosKitID], " _
                & "[Notes], " _
                & "[IsSpecial], " _
                & "[PriceBreakPricePerUnitIncTax], " _
                & "[PriceBreakTaxPerItem], " _
                & "[Taxable], " _
                & "[ProductPLU] " _
                & "FROM [SalesProducts]" _
                & ""
            'Add clauses.
            For Each aspParam In aspParams
                'Check parameter name for leading "@".
                If aspParam.ParameterName.StartsWith("@") = False Then
                    ' The "@" is required because the name is written into the SQL text as well as
                    ' bound.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' "@fldSaleID" becomes "[fldSaleID] = @fldSaleID"; a repeated name is rejected by
                ' the server as a duplicate declaration.
                aslParameters.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            'Check for parameters.
            If aslParameters.Count > 0 Then
                'Add clause to SQL statement.
                strSql &= " WHERE " & Join(aslParameters.ToArray, " AND ")
            End If
            'Create command.
            Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
                ' Thirty seconds. The caller's parameters join this command's collection and stay
                ' there.
                scCommand.CommandTimeout = 30
                'Add parameters.
                scCommand.Parameters.AddRange(aspParams)
                'Create adapter.
                Using sdaAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    'Create table object.
                    Using dtDataTable = New clsDbSalesProducts.clsDtSalesProducts
                        'Populate table object.
                        sdaAdapter.Fill(dtDataTable)
                        'Check data row was returned.
                        If dtDataTable.Rows.Count > 0 Then
                            'Get data row.
                            drDataRow = DirectCast(dtDataTable.Rows(0), clsDbSalesProducts.clsDrSalesProducts)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Just exit.
            Throw
        Catch ex As Exception
            ' Aborts are rethrown by the handler above; everything else is wrapped with the
            ' original as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.GetDataRow: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try
        'Return data row object to the calling subroutine.
        Return drDataRow
    End Function

    ''' <summary>
    ''' Returns a data row object with the specified record.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDbSalesProducts.clsDrSalesProducts

        ' Like GetDataRow with parameters, but a String value is matched with LIKE, so "ABC%"
        ' finds the first line whose column starts with ABC. Nothing is returned when no line
        ' matches, and the first of several matches is not fixed.
        Dim drDataRow As clsDbSalesProducts.clsDrSalesProducts = Nothing  'Data row object.
        Dim strSql As String                          'Holds SQL statement.
        Dim aspParam As SqlClient.SqlParameter         'SQL parameter object.
        ' One test per parameter: LIKE for a String value, = otherwise.
        Dim aslParameters As New List(Of String)      'Holds clause.

        ' Failures in this block are wrapped in an ApplicationException.
        Try
            'Create SQL statement.
            strSql = "" _
                & "SELECT " _
                & "[fldSaleID], " _
                & "[fldSaleProductID], " _
                & "[fldSaleProductCode], " _
                & "[fldSaleProductWeight], " _
                & "[fldSaleProductPrice], " _
                & "[fldSaleProductQuantity], " _
                & "[fldSaleProductDescription], " _
                & "[fldSaleProductTax], " _
                & "[fldSaleProductPriceOrg], " _
                & "[fldSaleProductPricePerUnit], " _
                & "[fldSaleProductManualWeight], " _
                & "[fldSaleProductManualPrice], " _
                & "[fldSaleProductWeightBased], " _
                & "[fldSaleProductCostPrice], " _
                & "[GiftCardID], " _
                & "[ScannedBarcode], " _
                & "[IsWeightCalculated], " _
                & "[ParentSaleProductID], " _
                & "[PosKitItemID], " _
                & "[PosKitID], " _
                & "[Notes], " _
                & "[IsSpecial], " _
                & "[PriceBreakPricePerUnitIncTax], " _
                & "[PriceBreakTaxPerItem], " _
                & "[Taxable], " _
                & "[ProductPLU] " _
                & "FROM [SalesProducts]" _
                & ""
            'Add clauses.
            For Each aspParam In aspParams
                'Check parameter name for leading "@".
                If aspParam.ParameterName.StartsWith("@") = False Then
                    ' The "@" is required because the trimmed name is the column and the full name
                    ' the bound parameter.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                'Check whether to use LIKE or =.
                If TypeOf aspParam.Value Is String Then
                    'Add LIKE clause.
                    aslParameters.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    'Add = clause.
                    aslParameters.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            'Check for parameters.
            If aslParameters.Count > 0 Then
                'Add clause to SQL statement.
                strSql &= " WHERE " & Join(aslParameters.ToArray, " AND ")
            End If
            'Create command.
            Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
                ' Thirty seconds. The parameters stay attached to this command, so build fresh
                ' ones for each call.
                scCommand.CommandTimeout = 30
                'Add parameters.
                scCommand.Parameters.AddRange(aspParams)
                'Create adapter.
                Using sdaAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    'Create table object.
                    Using dtDataTable = New clsDbSalesProducts.clsDtSalesProducts
                        'Populate table object.
                        sdaAdapter.Fill(dtDataTable)
                        'Check data row was returned.
                        If dtDataTable.Rows.Count > 0 Then
                            'Get data row.
                            drDataRow = DirectCast(dtDataTable.Rows(0), clsDbSalesProducts.clsDrSalesProducts)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'Just exit.
            Throw
        Catch ex As Exception
            ' The ThreadAbortException handler above comes first, so aborts propagate unwrapped.
            Throw New ApplicationException("clsDbSalesProducts.GetDataRow: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try
        'Return data row object to the calling subroutine.
        Return drDataRow
    End Function

#End Region


End Class

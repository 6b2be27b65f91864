' Reads and deletes rows of the [Product] table through ADO.NET SqlClient, with every read
' returning the same fixed column list. The Fill family runs on a connection the caller supplies,
' and most overloads also take a transaction. They differ only in how the WHERE clause is built:
' by ProductID, no filter, equality per parameter, or LIKE for string parameters. The Sort
' variants append an ORDER BY built by OrderByTerm from caller text. Delete opens its own
' connection instead. Every failure except ThreadAbortException is rethrown as an
' ApplicationException that names the method and keeps the original as its inner exception.
Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region " Fill "

    ''' <summary>
    '''   Fill a DataSet with the records in the [Product] table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="scConnection">Database connection to use</param>
    ''' <remarks>
    '''   To fill a typed DataTable, pass in a DataSet that contains a typed DataTable as the first table.
    '''   The table should match the columns queried by the object.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal intProductID As Integer)
        ' Everything from building the command to filling the table sits inside this Try, so a
        ' SqlException, a timeout or a connection problem reaches the caller wrapped, not raw.
        Try
            ' The WHERE clause matches the primary key, so the result holds at most one row, and
            ' none when the ID does not exist; a missing row is not an error.
            Const strSQL As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID"

            ' No Transaction is set on this command, so if the connection already has a pending
            ' SqlTransaction, SqlClient rejects the command with InvalidOperationException; use
            ' the overload that takes a transaction in that case.
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL

                ' 15 second timeout
                cmdToExecute.CommandTimeout = 15

                ' AddWithValue infers SqlDbType.Int from the Integer argument, so the key is sent
                ' as a typed parameter and never spliced into the SQL text.
                cmdToExecute.Parameters.AddWithValue("@ProductID", intProductID)

                ' The adapter opens the connection if it is closed and returns it to closed
                ' afterwards; if it is already open, it is left open for the caller.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    ' Rows go into the DataTable named "Product" in the DataSet, which is created
                    ' if absent; existing rows are kept, and rows with a matching primary key are
                    ' updated in place if the table defines one.
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort keeps its own type and is not hidden inside the
            ' ApplicationException below.
            Throw
        Catch exp As Exception
            ' The message text is the method prefix plus the inner message, for example a timeout
            ' gives "clsRalbetoDbProduct.Fill: Error retrieving data from table "Product": "
            ' followed by the SqlException text; the original is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Same single-row lookup by ProductID as the Fill overload above, with an ORDER BY appended;
    ''' because the key filter returns at most one row, the ordering only affects which columns
    ''' OrderByTerm may reference.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlClient.SqlConnection, _
                               ByVal intProductID As Integer)
        Try
            ' strOrderBy is placed as is after ORDER BY, so it must be a valid column list.
            Dim strSQL As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection is not enlisted in any transaction here, so the same
            ' pending-transaction restriction as the non-sorted ProductID overload applies.
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL

                ' 15 second timeout
                cmdToExecute.CommandTimeout = 15

                ' The parameter name must match the @ProductID placeholder in the fixed WHERE
                ' clause built above.
                cmdToExecute.Parameters.AddWithValue("@ProductID", intProductID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            ' ThreadAbortException is passed through untouched, as in every method of this class.
            Throw
        Catch exp As Exception
            ' Errors raised by OrderByTerm while building strSQL are also caught here, because
            ' that call sits inside the Try.
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    '''   Fill a DataSet with the records in the [Product] table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="stTransaction">Database transaction to use</param>
    ''' <remarks>
    '''   To fill a typed DataTable, pass in a DataSet that contains a typed DataTable as the first table.
    '''   The table should match the columns queried by the object.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction)
        ' Unfiltered read: every row of [Product] is loaded, so the DataTable grows with the whole
        ' table.
        Try
            Const strSQL As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                ' Assigning the transaction lets this read run on a connection that has a pending
                ' SqlTransaction; the transaction must belong to scConnection, and Nothing is
                ' accepted when no transaction is open.
                cmdToExecute.Transaction = stTransaction

                ' 15 second timeout
                cmdToExecute.CommandTimeout = 15

                ' With a transaction in play the connection is already open, so the adapter leaves
                ' it open for the caller's later commands.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Whole-table read like the transaction Fill above, returned in the order produced by
    ''' OrderByTerm(strOrderBy).
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlClient.SqlConnection, _
                               ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            ' The ORDER BY text is concatenated, not parameterised, so whatever OrderByTerm
            ' returns becomes part of the SQL statement.
            Dim strSQL As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                ' Same transaction rule as the unsorted overload: it must be the connection's
                ' pending transaction or Nothing.
                cmdToExecute.Transaction = stTransaction

                ' 15 second timeout
                cmdToExecute.CommandTimeout = 15

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    '''   Fill a DataSet with the records in the [Product] table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="aspParams">List of SqlParams for the WHERE clause</param>
    ''' <remarks>
    '''   To fill a typed DataTable, pass in a DataSet that contains a typed DataTable as the first table.
    '''   The table should match the columns queried by the object.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Builds an equality filter from the parameters themselves: each parameter name, minus its
        ' '@', is used as a column name.
        Try
            Dim strSQL As String
            Dim cpParam As SqlClient.SqlParameter
            ' Collects one condition per parameter; the conditions are joined with AND, so a row
            ' must match all of them.
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

            ' With no parameters the loop does nothing, astrWhere stays empty, and the query
            ' returns the whole table.
            For Each cpParam In aspParams
                ' The check runs before any SQL is sent, so a bad name fails the whole call;
                ' through the Catch below the caller receives "clsRalbetoDbProduct.Fill: Error
                ' retrieving data…" with this message appended.
                If Not cpParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cpParam.ParameterName)
                End If

                ' Trim removes '@' from both ends, so "@ProductTypeID" yields "[ProductTypeID] =
                ' @ProductTypeID"; the parameter name must therefore equal a [Product] column
                ' name, or the server reports an invalid column.
                astrWhere.Add("[" & cpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & cpParam.ParameterName)
            Next cpParam

            ' Guarding on Count keeps a bare " WHERE " from being appended when no parameters were
            ' given.
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                cmdToExecute.Transaction = stTransaction

                ' 15 second timeout
                cmdToExecute.CommandTimeout = 15

                ' The same SqlParameter objects are attached to this command; a SqlParameter can
                ' belong to only one parameter collection, so callers should pass new parameter
                ' objects for each call.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    ' Example: parameters @ProductTypeID = 3 and @ProductInactive = False load
                    ' only rows where both columns match.
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' A missing-'@' failure from the loop above is wrapped here too, so every error from
            ' this overload arrives as ApplicationException.
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the equality filter of the ParamArray Fill with a caller-defined sort order.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlClient.SqlConnection, _
                               ByVal stTransaction As SqlClient.SqlTransaction, _
                               ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim cpParam As SqlClient.SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

            ' Each name is validated and turned into a "[Column] = @Column" condition exactly as
            ' in the unsorted ParamArray overload.
            For Each cpParam In aspParams
                If Not cpParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cpParam.ParameterName)
                End If

                astrWhere.Add("[" & cpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & cpParam.ParameterName)
            Next cpParam

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause, so it is appended last. strOrderBy is
            ' inserted as text and must be a valid ORDER BY list, such as "[ProductDescription],
            ' [ProductID] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                cmdToExecute.Transaction = stTransaction

                ' 15 second timeout
                cmdToExecute.CommandTimeout = 15

                ' The parameters are attached after CommandText is final, so each placeholder in
                ' the WHERE clause has a matching value when the adapter runs.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the ParamArray Fill, except that a string value is compared with LIKE, so the caller
    ''' controls matching through SQL wildcards in the value.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal scConnection As SqlClient.SqlConnection, _
                               ByVal stTransaction As SqlClient.SqlTransaction, _
                               ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim cpParam As SqlClient.SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

            For Each cpParam In aspParams
                If Not cpParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cpParam.ParameterName)
                End If

                ' The test is on the runtime type of Value: a String gets LIKE, and anything else,
                ' including Nothing, DBNull and numbers, gets "=".
                If TypeOf cpParam.Value Is String Then
                    ' Example: @ProductDescription = "Beef%" produces "[ProductDescription] LIKE
                    ' @ProductDescription" and matches descriptions starting with "Beef"; a value
                    ' with no wildcard matches like equality.
                    astrWhere.Add("[" & cpParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & cpParam.ParameterName)
                Else
                    ' Under standard SQL NULL semantics, an "=" comparison against a DBNull value
                    ' matches no rows.
                    astrWhere.Add("[" & cpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & cpParam.ParameterName)
                End If
            Next cpParam

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                cmdToExecute.Transaction = stTransaction

                ' 15 second timeout
                cmdToExecute.CommandTimeout = 15

                ' Values are sent as parameters, so wildcard characters in a string value keep
                ' their LIKE meaning but cannot change the statement.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the LIKE/equality filter of FillLike and then appends ORDER BY; this is the only member
    ''' declared Overloads.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlClient.SqlConnection, _
                                   ByVal stTransaction As SqlClient.SqlTransaction, _
                                   ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim cpParam As SqlClient.SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

            For Each cpParam In aspParams
                If Not cpParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cpParam.ParameterName)
                End If

                ' As in FillLike, String values choose LIKE and every other value type chooses
                ' "=".
                If TypeOf cpParam.Value Is String Then
                    astrWhere.Add("[" & cpParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & cpParam.ParameterName)
                Else
                    astrWhere.Add("[" & cpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & cpParam.ParameterName)
                End If
            Next cpParam

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' The ORDER BY is appended whether or not a WHERE clause was added, so an unfiltered
            ' call returns the whole table sorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                cmdToExecute.Transaction = stTransaction

                ' 15 second timeout
                cmdToExecute.CommandTimeout = 15

                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    '''   Fill a DataSet with the records in the [Product] table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="stTransaction">Database transaction to use</param>
    ''' <remarks>
    '''   To fill a typed DataTable, pass in a DataSet that contains a typed DataTable as the first table.
    '''   The table should match the columns queried by the object.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction, _
                           ByVal intProductID As Integer)
        ' Single-row lookup by primary key like the first Fill, but able to run inside the
        ' caller's open transaction.
        Try
            Const strSQL As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID"

            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                ' Setting the transaction lets this lookup read rows that earlier commands in the
                ' same transaction have changed but not yet committed.
                cmdToExecute.Transaction = stTransaction

                ' 15 second timeout
                cmdToExecute.CommandTimeout = 15

                ' The Integer key becomes an Int parameter bound to @ProductID.
                cmdToExecute.Parameters.AddWithValue("@ProductID", intProductID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

#Region " Delete "

    ''' <summary>
    '''   Delete records from the [Product] table based on the primary key.
    ''' </summary>
    ''' <param name="intProductID">Primary key of the record to delete</param>
    Friend Shared Sub Delete(ByVal intProductID As Integer)
        ' Delete does not use a caller connection or transaction; it opens, uses and closes its
        ' own connection.
        Try
            ' Matching on the primary key removes at most one row; a nonexistent ID deletes
            ' nothing and raises no error.
            Const strSQL As String = "DELETE FROM [Product] WHERE [ProductID] = @ProductID"

            ' Because this is a separate connection, the delete commits on its own and is not
            ' undone if a caller's transaction on another connection rolls back.
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = cnConnection.CreateCommand
                    cmdToExecute.CommandText = strSQL

                    ' 15 second timeout
                    cmdToExecute.CommandTimeout = 15

                    ' The key is bound as a typed Int parameter, as in the Fill overloads.
                    cmdToExecute.Parameters.AddWithValue("@ProductID", intProductID)

                    ' The affected-row count is discarded, so callers cannot tell from this method
                    ' whether a row existed.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Closing here releases the connection before End Using disposes it; the Using
                ' block still closes it when an exception skips this line.
                cnConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Any open, timeout or constraint failure, such as a row still referenced by a foreign
            ' key, is rethrown with this Delete prefix and the original inner exception.
            Throw New ApplicationException("clsRalbetoDbProduct.Delete: Error deleting data from table ""Product"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    '''   Delete records from the [Product] table based on a list of paramters.
    ''' </summary>
    ''' <param name="aspParams">List of sql params for use in the WHERE clause</param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Deletes every row that matches all the given parameters, using the same "[Column] =
        ' @Column" rule as the ParamArray Fill.
        Try
            Dim strSQL As String
            Dim cpParam As SqlClient.SqlParameter
            Dim astrWhere As New List(Of String)

            ' With no parameters no WHERE clause is added, and the statement deletes every row in
            ' [Product].
            strSQL = "DELETE FROM [Product]"

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection is opened before the names are validated, so a bad name still
                ' opens a connection; the Using block closes it as the exception leaves.
                cnConnection.Open()

                ' Only equality is built here; string values are not matched with LIKE as they are
                ' in FillLike.
                For Each cpParam In aspParams
                    If Not cpParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cpParam.ParameterName)
                    End If
                    ' Example: @ProductLocationID = 4 gives "[ProductLocationID] =
                    ' @ProductLocationID", and adding @ProductInactive = True narrows the delete
                    ' to rows matching both.
                    astrWhere.Add("[" & cpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & cpParam.ParameterName)
                Next cpParam

                ' Without this guard an empty parameter list would leave a bare " WHERE ", so the
                ' unfiltered delete falls out of the empty case.
                If astrWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
                End If

                Using cmdToExecute As SqlClient.SqlCommand = cnConnection.CreateCommand
                    cmdToExecute.CommandText = strSQL

                    ' 15 second timeout
                    cmdToExecute.CommandTimeout = 15

                    ' As in the Fill overloads, the SqlParameter objects join this command's
                    ' collection and should not already belong to another command.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' All matching rows are removed in one statement; the row count is not
                    ' returned.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Explicit close after a successful delete; on failure the Using block's Dispose
                ' closes the connection instead.
                cnConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Delete: Error deleting data from table ""Product"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

End Class

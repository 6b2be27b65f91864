' Reads rows of the SalesProducts table into new typed clsDsSalesProducts datasets or into a
' DataSet the caller supplies, and every query selects the same 26 columns in the same order.
' Filters come from SqlParameter arrays: each parameter name, with its '@' removed, becomes a
' column name, and all the conditions are joined with AND. The Like variants compare string-valued
' parameters with LIKE instead of =. Any ORDER BY text first passes through CheckOrderBy, which
' accepts only the columns listed in astrOrderByColumns, each with an optional ASC or DESC. The
' GetDataSet and GetRecord families run on a connection and transaction that the caller owns,
' while the Fill family opens and closes its own connection from Connection.PcsConnectionString.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesProducts

#Region " Retrieve Data Methods "

    ''' <summary>
    ''' columns of the SalesProducts table that may be used to order by
    ''' </summary>
    Private Shared ReadOnly astrOrderByColumns As String() = { _
        "fldSaleID", "fldSaleProductID", "fldSaleProductCode", "fldSaleProductWeight", _
        "fldSaleProductPrice", "fldSaleProductQuantity", "fldSaleProductDescription", _
        "fldSaleProductTax", "fldSaleProductPriceOrg", "fldSaleProductPricePerUnit", _
        "fldSaleProductManualWeight", "fldSaleProductManualPrice", "fldSaleProductWeightBased", _
        "fldSaleProductCostPrice", "GiftCardID", "ScannedBarcode", "IsWeightCalculated", _
        "ParentSaleProductID", "PosKitItemID", "PosKitID", "Notes", "IsSpecial", _
        "PriceBreakPricePerUnitIncTax", "PriceBreakTaxPerItem", "Taxable", "ProductPLU"}

    ''' <summary>
    ''' checks that an order by list only names columns of the SalesProducts
    ''' table, each optionally followed by ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy">column names to order by</param>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' A Nothing order-by is rejected here with the same exception type as every other invalid
        ' clause, instead of failing later at the Split call below.
        If strOrderBy Is Nothing Then Throw New ApplicationException("Invalid order by clause.")
        ' Each comma-separated item is checked on its own. For example, "fldSaleID DESC, [Notes]"
        ' gives the items "fldSaleID DESC" and " [Notes]". An empty item, such as one from a
        ' trailing comma or from an empty string, has no words and fails the word-count check
        ' below.
        For Each strPart As String In strOrderBy.Split(","c)
            ' Splitting on spaces and tabs with empty entries removed lets runs of whitespace
            ' separate words, so "fldSaleID    DESC" gives exactly two words. Line breaks and
            ' other whitespace are not separators and stay inside a word, which then fails the
            ' column lookup.
            Dim astrWords As String() = strPart.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Only one or two words are allowed: a column, optionally followed by a direction.
            ' Longer items such as "Notes COLLATE x" or "fldSaleID DESC extra" are refused, which
            ' keeps expressions and extra clauses out of the ORDER BY text that is spliced into
            ' the SQL.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            Dim strColumn As String = astrWords(0)
            ' One pair of surrounding square brackets is removed before the lookup, so "[Notes]"
            ' matches "Notes". The length test (greater than 2) keeps "[]" from becoming an empty
            ' name; "[]" is left as it is and then fails the lookup.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            Dim blnFound As Boolean = False
            ' Linear, case-insensitive scan of the allowed names, so "FLDSALEID" matches
            ' "fldSaleID". The loop does not stop at the first match; this only costs a few
            ' comparisons over the 26 entries.
            For Each strKnown As String In astrOrderByColumns
                If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then blnFound = True
            Next
            ' The message shows the word as the caller wrote it, brackets included, not the
            ' stripped name that was looked up.
            If Not blnFound Then Throw New ApplicationException("Invalid order by column: " & astrWords(0))
            ' A second word must be ASC or DESC in any letter case, so "desc" and "Asc" both pass.
            If astrWords.Length = 2 AndAlso _
                Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) AndAlso _
                Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                Throw New ApplicationException("Invalid order by direction: " & astrWords(1))
            End If
        Next
        ' The original text is returned unchanged, not a rebuilt clause, so callers splice in
        ' exactly what they passed, with its brackets, case and spacing. The text only reaches
        ' this line once every item has passed the checks.
        Return strOrderBy
    End Function

    ''' <summary>
    ''' populates a dataset with all the rows from the 
    ''' SalesProducts table
    ''' </summary>
    ''' <param name="strOrderBy">column name to order by</param>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="stTransaction">sql transaction</param>
    ''' <param name="aspParams">params</param>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsSalesProducts
        ' Builds a filtered, sorted SELECT and fills a new typed dataset over the caller's
        ' connection and transaction. The caller keeps ownership of both: nothing here opens,
        ' closes, commits or rolls back.
        Try
            Dim strSql As String
            ' Holds one condition per parameter. They are joined with AND, so each added parameter
            ' narrows the result, and an empty ParamArray leaves no WHERE clause, which returns
            ' every row.
            Dim asWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Get records from database
            strSql = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleProductID], " & _
                        "[fldSaleProductCode], " & _
                        "[fldSaleProductWeight], " & _
                        "[fldSaleProductPrice], " & _
                        "[fldSaleProductQuantity], " & _
                        "[fldSaleProductDescription], " & _
                        "[fldSaleProductTax], " & _
                        "[fldSaleProductPriceOrg], " & _
                        "[fldSaleProductPricePerUnit], " & _
                        "[fldSaleProductManualWeight], " & _
                        "[fldSaleProductManualPrice], " & _
                        "[fldSaleProductWeightBased], " & _
                        "[fldSaleProductCostPrice], " & _
                        "[GiftCardID], " & _
                        "[ScannedBarcode], " & _
                        "[IsWeightCalculated], " & _
                        "[ParentSaleProductID], " & _
                        "[PosKitItemID], " & _
                        "[PosKitID], " & _
                        "[Notes], " & _
                        "[IsSpecial], " & _
                        "[PriceBreakPricePerUnitIncTax], " & _
                        "[PriceBreakTaxPerItem], " & _
                        "[Taxable], " & _
                        "[ProductPLU] " & _
                    "FROM [SalesProducts]"
            ' build parameterised WHERE clause
            For Each spParam In aspParams
                ' add parameter to WHERE clause
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name is the parameter name with '@' trimmed from both ends, so
                ' "@fldSaleID" gives "[fldSaleID] = @fldSaleID". A caller therefore filters a
                ' column only by naming the parameter exactly after it; the name itself is not
                ' checked against astrOrderByColumns.
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' if there is a where clause then append to the sql statement
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' The ORDER BY must come after the WHERE text, as SQL requires. If CheckOrderBy throws
            ' for a bad clause, the catch below wraps the error and no command is created or run.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Fill with data
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' CommandTimeout is in seconds, so a query that runs longer than 30 seconds is
                ' cancelled and comes back as the wrapped exception.
                scmCommand.CommandTimeout = 30
                ' add the list of parameters - array to list of params
                scmCommand.Parameters.AddRange(aspParams)
                ' The command carries stTransaction. SqlClient will not run a command on a
                ' connection that has a pending local transaction unless the command is enlisted
                ' in it, so the caller must pass its open transaction here. If the connection is
                ' closed, the adapter's Fill opens it itself and returns it to the state it found
                ' it in.
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Assigning to the function name sets the return value. The dataset is created
                    ' only after the command is built, so a failure before this point produces the
                    ' wrapped exception and no dataset.
                    GetDataSetSort = New clsDsSalesProducts
                    ' fill into the SalesProducts table
                    sdaAdapter.Fill(GetDataSetSort, "SalesProducts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched so that it is not hidden inside an
            ' ApplicationException; the runtime would raise it again at the end of the catch
            ' anyway.
            Throw
        Catch exp As Exception
            ' Every other failure, including a parameter name without '@' or a rejected order-by,
            ' comes back as an ApplicationException. Its message includes the original message,
            ' and its InnerException keeps the original exception with its stack trace.
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' populates a dataset with all the rows from the 
    ''' SalesProducts table
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="stTransaction">sql transaction</param>
    ''' <param name="aspParams">params</param>
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsSalesProducts
        ' Works like GetDataSetSort but adds no sorting, and string-valued parameters are matched
        ' with LIKE, so the caller places any wildcards inside the value itself. Without an ORDER
        ' BY, rows come back in whatever order the server produces.
        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Get records from database
            strSql = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleProductID], " & _
                        "[fldSaleProductCode], " & _
                        "[fldSaleProductWeight], " & _
                        "[fldSaleProductPrice], " & _
                        "[fldSaleProductQuantity], " & _
                        "[fldSaleProductDescription], " & _
                        "[fldSaleProductTax], " & _
                        "[fldSaleProductPriceOrg], " & _
                        "[fldSaleProductPricePerUnit], " & _
                        "[fldSaleProductManualWeight], " & _
                        "[fldSaleProductManualPrice], " & _
                        "[fldSaleProductWeightBased], " & _
                        "[fldSaleProductCostPrice], " & _
                        "[GiftCardID], " & _
                        "[ScannedBarcode], " & _
                        "[IsWeightCalculated], " & _
                        "[ParentSaleProductID], " & _
                        "[PosKitItemID], " & _
                        "[PosKitID], " & _
                        "[Notes], " & _
                        "[IsSpecial], " & _
                        "[PriceBreakPricePerUnitIncTax], " & _
                        "[PriceBreakTaxPerItem], " & _
                        "[Taxable], " & _
                        "[ProductPLU] " & _
                    "FROM [SalesProducts]"
            ' build parameterised WHERE clause
            For Each spParam In aspParams
                ' add parameter to WHERE clause
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on the declared SqlDbType.
                ' A String gives LIKE, while numbers, dates, Nothing and DBNull.Value give =. For
                ' example, @ScannedBarcode = "12%" gives "[ScannedBarcode] LIKE @ScannedBarcode"
                ' and matches any barcode starting with 12, whereas @fldSaleID = 5 gives
                ' "[fldSaleID] = @fldSaleID".
                If TypeOf (spParam.Value) Is String Then
                    ' A value without wildcards behaves much like an equality test, except that %,
                    ' _ and [ in the value are treated as pattern characters rather than literal
                    ' text.
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values keep exact matching, so numeric key filters mean the same
                    ' thing here as in the non-Like methods.
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' if there is a where clause then append to the sql statement
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Fill with data
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Each query in this file uses the same 30-second limit.
                scmCommand.CommandTimeout = 30
                ' add the list of parameters - array to list of params
                scmCommand.Parameters.AddRange(aspParams)
                ' The caller's parameter objects were attached just above. A SqlParameter can
                ' belong to only one command's collection at a time, so callers need new parameter
                ' objects for each call instead of reusing ones from an earlier query.
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' The new typed dataset becomes the return value. An empty result still
                    ' returns it, holding an empty SalesProducts table rather than Nothing.
                    GetDataSetLike = New clsDsSalesProducts
                    ' fill into the SalesProducts table
                    sdaAdapter.Fill(GetDataSetLike, "SalesProducts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Left unwrapped for the same reason as in GetDataSetSort.
            Throw
        Catch exp As Exception
            ' Wraps the failure with the original exception kept as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' populates a dataset with all the rows from the 
    ''' SalesProducts table
    ''' </summary>
    ''' <param name="strOrderBy">column name to order by</param>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="stTransaction">sql transaction</param>
    ''' <param name="aspParams">params</param>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsSalesProducts
        ' Combines the LIKE matching of GetDataSetLike with the checked ORDER BY of
        ' GetDataSetSort, over the caller's connection and transaction. The same parameter array
        ' therefore gives the same rows here as in GetDataSetLike, only sorted.
        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Get records from database
            strSql = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleProductID], " & _
                        "[fldSaleProductCode], " & _
                        "[fldSaleProductWeight], " & _
                        "[fldSaleProductPrice], " & _
                        "[fldSaleProductQuantity], " & _
                        "[fldSaleProductDescription], " & _
                        "[fldSaleProductTax], " & _
                        "[fldSaleProductPriceOrg], " & _
                        "[fldSaleProductPricePerUnit], " & _
                        "[fldSaleProductManualWeight], " & _
                        "[fldSaleProductManualPrice], " & _
                        "[fldSaleProductWeightBased], " & _
                        "[fldSaleProductCostPrice], " & _
                        "[GiftCardID], " & _
                        "[ScannedBarcode], " & _
                        "[IsWeightCalculated], " & _
                        "[ParentSaleProductID], " & _
                        "[PosKitItemID], " & _
                        "[PosKitID], " & _
                        "[Notes], " & _
                        "[IsSpecial], " & _
                        "[PriceBreakPricePerUnitIncTax], " & _
                        "[PriceBreakTaxPerItem], " & _
                        "[Taxable], " & _
                        "[ProductPLU] " & _
                    "FROM [SalesProducts]"
            ' build parameterised WHERE clause
            For Each spParam In aspParams
                ' add parameter to WHERE clause
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same String-versus-other test as GetDataSetLike, so one parameter array builds
                ' an identical WHERE clause in both methods.
                If TypeOf (spParam.Value) Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' if there is a where clause then append to the sql statement
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' The sort applies to the LIKE-filtered rows. The order-by check runs after the WHERE
            ' text is built but before any database work, so a bad clause costs no round trip.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Fill with data
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Timeout in seconds, as in the other queries.
                scmCommand.CommandTimeout = 30
                ' add the list of parameters - array to list of params
                scmCommand.Parameters.AddRange(aspParams)
                ' The command was enlisted in stTransaction above and already holds the caller's
                ' parameters, so the adapter only needs the command.
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' A new, empty typed dataset is filled below and returned.
                    GetDataSetLikeSort = New clsDsSalesProducts
                    ' fill into the SalesProducts table
                    sdaAdapter.Fill(GetDataSetLikeSort, "SalesProducts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch exp As Exception
            ' Every other error is wrapped, with the cause kept as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' populates a dataset with the data from one record, retrieved through 
    ''' args passed as the primary key of the record
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="stTransaction">sql transaction</param>
    ''' <param name="lngfldSaleID">link to the Sales table</param>
    ''' <param name="intfldSaleProductID">product id</param>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldSaleID As Long, _
            ByVal intfldSaleProductID As Integer _
        ) As clsDsSalesProducts
        ' Fetches by the pair fldSaleID and fldSaleProductID, which the summary calls the record's
        ' primary key. A pair that matches no row gives an empty SalesProducts table rather than
        ' an error.
        Try
            Dim strSql As String

            ' Get records from database
            strSql = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleProductID], " & _
                        "[fldSaleProductCode], " & _
                        "[fldSaleProductWeight], " & _
                        "[fldSaleProductPrice], " & _
                        "[fldSaleProductQuantity], " & _
                        "[fldSaleProductDescription], " & _
                        "[fldSaleProductTax], " & _
                        "[fldSaleProductPriceOrg], " & _
                        "[fldSaleProductPricePerUnit], " & _
                        "[fldSaleProductManualWeight], " & _
                        "[fldSaleProductManualPrice], " & _
                        "[fldSaleProductWeightBased], " & _
                        "[fldSaleProductCostPrice], " & _
                        "[GiftCardID], " & _
                        "[ScannedBarcode], " & _
                        "[IsWeightCalculated], " & _
                        "[ParentSaleProductID], " & _
                        "[PosKitItemID], " & _
                        "[PosKitID], " & _
                        "[Notes], " & _
                        "[IsSpecial], " & _
                        "[PriceBreakPricePerUnitIncTax], " & _
                        "[PriceBreakTaxPerItem], " & _
                        "[Taxable], " & _
                        "[ProductPLU] " & _
                    "FROM [SalesProducts] " & _
                    "WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"

            ' get a configured DataCommand and add the select param to the command
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Timeout in seconds, as in the other queries.
                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type, so the Long becomes bigint
                ' and the Integer becomes int. Changing the argument types of this method changes
                ' the parameter types sent to the server.
                scmCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                ' The parameter names must match the @ names written in the WHERE text above, or
                ' the server reports an undeclared variable.
                scmCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' The typed dataset returned to the caller holds the single match, if there is
                    ' one.
                    GetDataSet = New clsDsSalesProducts
                    ' fill the SalesProducts table in clsDsSalesProducts with the result
                    ' of the query
                    sdaAdapter.Fill(GetDataSet, "SalesProducts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch exp As Exception
            ' Wraps any other failure, keeping the original as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' populates a record into this active record object
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="stTransaction">sql transaction</param>
    ''' <param name="lngfldSaleID">link to the Sales table</param>
    ''' <param name="intfldSaleProductID">product id</param>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldSaleID As Long, _
            ByVal intfldSaleProductID As Integer _
        ) As clsDsSalesProducts
        ' Runs the same key query as GetDataSet and returns the same kind of dataset. The only
        ' visible difference between the two is the method name in the error message.
        Try
            Dim strSql As String

            ' get data from database
            strSql = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleProductID], " & _
                        "[fldSaleProductCode], " & _
                        "[fldSaleProductWeight], " & _
                        "[fldSaleProductPrice], " & _
                        "[fldSaleProductQuantity], " & _
                        "[fldSaleProductDescription], " & _
                        "[fldSaleProductTax], " & _
                        "[fldSaleProductPriceOrg], " & _
                        "[fldSaleProductPricePerUnit], " & _
                        "[fldSaleProductManualWeight], " & _
                        "[fldSaleProductManualPrice], " & _
                        "[fldSaleProductWeightBased], " & _
                        "[fldSaleProductCostPrice], " & _
                        "[GiftCardID], " & _
                        "[ScannedBarcode], " & _
                        "[IsWeightCalculated], " & _
                        "[ParentSaleProductID], " & _
                        "[PosKitItemID], " & _
                        "[PosKitID], " & _
                        "[Notes], " & _
                        "[IsSpecial], " & _
                        "[PriceBreakPricePerUnitIncTax], " & _
                        "[PriceBreakTaxPerItem], " & _
                        "[Taxable], " & _
                        "[ProductPLU] " & _
                    "FROM [SalesProducts] " & _
                    "WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"

            ' get a configured DataCommand and add the select param to the command
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Timeout in seconds, as in the other queries.
                scmCommand.CommandTimeout = 30
                ' The Long key is sent as bigint, inferred by AddWithValue as in GetDataSet.
                scmCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                ' The Integer key is sent as int.
                scmCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)

                ' The command carries the caller's transaction, so this read runs inside whatever
                ' unit of work the caller has open.
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Returned to the caller; an unmatched key leaves its SalesProducts table
                    ' empty.
                    GetRecord = New clsDsSalesProducts
                    ' fill the SalesProducts table in clsDsSalesProducts with the result
                    ' of the query
                    sdaAdapter.Fill(GetRecord, "SalesProducts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch exp As Exception
            ' Wraps any other failure, keeping the original as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.GetRecord: Error retrieving data from table ""SalesProducts"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' populates a record into this active record object using 
    ''' the where clause passed in
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="stTransaction">sql transaction</param>
    ''' <param name="aspParams">param list</param>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsSalesProducts
        ' This overload takes parameters instead of key values. It matches each parameter with =
        ' and places no limit on the number of rows, so a filter that does not cover the key can
        ' return many rows, and an empty ParamArray returns the whole table.
        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' get data from database
            strSql = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleProductID], " & _
                        "[fldSaleProductCode], " & _
                        "[fldSaleProductWeight], " & _
                        "[fldSaleProductPrice], " & _
                        "[fldSaleProductQuantity], " & _
                        "[fldSaleProductDescription], " & _
                        "[fldSaleProductTax], " & _
                        "[fldSaleProductPriceOrg], " & _
                        "[fldSaleProductPricePerUnit], " & _
                        "[fldSaleProductManualWeight], " & _
                        "[fldSaleProductManualPrice], " & _
                        "[fldSaleProductWeightBased], " & _
                        "[fldSaleProductCostPrice], " & _
                        "[GiftCardID], " & _
                        "[ScannedBarcode], " & _
                        "[IsWeightCalculated], " & _
                        "[ParentSaleProductID], " & _
                        "[PosKitItemID], " & _
                        "[PosKitID], " & _
                        "[Notes], " & _
                        "[IsSpecial], " & _
                        "[PriceBreakPricePerUnitIncTax], " & _
                        "[PriceBreakTaxPerItem], " & _
                        "[Taxable], " & _
                        "[ProductPLU] " & _
                    "FROM [SalesProducts]"
            ' build parameterised WHERE clause
            For Each spParam In aspParams
                ' add parameter to WHERE clause
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Equality only, even for string values; GetRecordLike is the variant that uses
                ' LIKE for strings.
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' if there is a where clause then append to the sql statement
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' get a configured DataCommand and add the select param to the command
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Timeout in seconds, as in the other queries.
                scmCommand.CommandTimeout = 30
                ' The caller's own parameter objects are attached here, after the WHERE text was
                ' built from their names, so the SQL and the collection refer to the same names.
                scmCommand.Parameters.AddRange(aspParams)

                ' Runs within the caller's transaction, like the key-based GetRecord.
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' The returned dataset holds every row that matches all the equality
                    ' conditions.
                    GetRecord = New clsDsSalesProducts
                    ' fill the SalesProducts table in clsDsSalesProducts with the result
                    ' of the query
                    sdaAdapter.Fill(GetRecord, "SalesProducts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch exp As Exception
            ' Wraps any other failure, keeping the original as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.GetRecord: Error retrieving data from table ""SalesProducts"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' populates a record into this active record object using 
    ''' the where clause passed in
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="stTransaction">sql transaction</param>
    ''' <param name="aspParams">param list</param>
    Friend Shared Function GetRecordLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsSalesProducts
        ' Same as the parameter overload of GetRecord, except that string values are matched with
        ' LIKE. The SQL it builds is identical to that of GetDataSetLike; only the error-message
        ' prefix differs.
        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' get data from database
            strSql = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleProductID], " & _
                        "[fldSaleProductCode], " & _
                        "[fldSaleProductWeight], " & _
                        "[fldSaleProductPrice], " & _
                        "[fldSaleProductQuantity], " & _
                        "[fldSaleProductDescription], " & _
                        "[fldSaleProductTax], " & _
                        "[fldSaleProductPriceOrg], " & _
                        "[fldSaleProductPricePerUnit], " & _
                        "[fldSaleProductManualWeight], " & _
                        "[fldSaleProductManualPrice], " & _
                        "[fldSaleProductWeightBased], " & _
                        "[fldSaleProductCostPrice], " & _
                        "[GiftCardID], " & _
                        "[ScannedBarcode], " & _
                        "[IsWeightCalculated], " & _
                        "[ParentSaleProductID], " & _
                        "[PosKitItemID], " & _
                        "[PosKitID], " & _
                        "[Notes], " & _
                        "[IsSpecial], " & _
                        "[PriceBreakPricePerUnitIncTax], " & _
                        "[PriceBreakTaxPerItem], " & _
                        "[Taxable], " & _
                        "[ProductPLU] " & _
                    "FROM [SalesProducts]"
            ' build parameterised WHERE clause
            For Each spParam In aspParams
                ' add parameter to WHERE clause
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String Value gives LIKE; any other Value, including Nothing, gives =.
                If TypeOf (spParam.Value) Is String Then
                    ' Wildcards must be inside the parameter value, for example "%abc%" to match
                    ' text containing abc anywhere.
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string filters, such as ids and flags, stay as exact matches.
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' if there is a where clause then append to the sql statement
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' get a configured DataCommand and add the select param to the command
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Timeout in seconds, as in the other queries.
                scmCommand.CommandTimeout = 30
                ' The same objects whose names built the WHERE text are attached here, so they
                ' must not already belong to another command.
                scmCommand.Parameters.AddRange(aspParams)

                ' The command carries the caller's transaction.
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Returned to the caller with every matching row, which may be more than one.
                    GetRecordLike = New clsDsSalesProducts
                    ' fill the SalesProducts table in clsDsSalesProducts with the result
                    ' of the query
                    sdaAdapter.Fill(GetRecordLike, "SalesProducts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch exp As Exception
            ' Wraps any other failure, keeping the original as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.GetRecord: Error retrieving data from table ""SalesProducts"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' populates a dataset with all data in the table
    ''' </summary>
    ''' <param name="dsDataSet">dataset to fill</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Loads the whole table, unfiltered and unsorted, into the caller's DataSet under the
        ' table name SalesProducts. The adapter's Fill creates that table if it is missing and
        ' otherwise adds rows to it. It updates rows in place only where the table has a primary
        ' key, so two calls on the same DataSet without a key give every row twice.
        Try
            Dim strSql As String

            ' Get records from database
            strSql = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleProductID], " & _
                        "[fldSaleProductCode], " & _
                        "[fldSaleProductWeight], " & _
                        "[fldSaleProductPrice], " & _
                        "[fldSaleProductQuantity], " & _
                        "[fldSaleProductDescription], " & _
                        "[fldSaleProductTax], " & _
                        "[fldSaleProductPriceOrg], " & _
                        "[fldSaleProductPricePerUnit], " & _
                        "[fldSaleProductManualWeight], " & _
                        "[fldSaleProductManualPrice], " & _
                        "[fldSaleProductWeightBased], " & _
                        "[fldSaleProductCostPrice], " & _
                        "[GiftCardID], " & _
                        "[ScannedBarcode], " & _
                        "[IsWeightCalculated], " & _
                        "[ParentSaleProductID], " & _
                        "[PosKitItemID], " & _
                        "[PosKitID], " & _
                        "[Notes], " & _
                        "[IsSpecial], " & _
                        "[PriceBreakPricePerUnitIncTax], " & _
                        "[PriceBreakTaxPerItem], " & _
                        "[Taxable], " & _
                        "[ProductPLU] " & _
                    "FROM [SalesProducts]"

            ' fill with data
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Opens its own connection from Connection.PcsConnectionString, so this read runs
                ' outside any transaction the caller may hold and needs no connection from the
                ' caller.
                scnConnection.Open()
                ' No transaction is passed to this command, which is consistent with the
                ' connection having been opened just above with none started.
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    ' Timeout in seconds, as in the other queries.
                    scmCommand.CommandTimeout = 30
                    ' The adapter fills the caller's DataSet in place and returns nothing to the
                    ' caller.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' fill into the SalesProducts table
                        sdaAdapter.Fill(dsDataSet, "SalesProducts")
                    End Using
                End Using
                ' The explicit Close runs only on success. If an exception is thrown, End Using
                ' still disposes the connection, and disposing also closes it.
                scnConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch exp As Exception
            ' Wraps any other failure, keeping the original as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' populates a dataset with data in the table sorted
    ''' </summary>
    ''' <param name="dsDataSet">dataset to fill</param>
    ''' <param name="strOrderBy">column name to order by</param>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String _
        )
        ' Sorted variant of Fill. The order-by text is checked while the SQL string is being
        ' built, so an invalid clause throws before any connection is opened.
        Try
            Dim strSql As String

            ' Get records from database
            strSql = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleProductID], " & _
                        "[fldSaleProductCode], " & _
                        "[fldSaleProductWeight], " & _
                        "[fldSaleProductPrice], " & _
                        "[fldSaleProductQuantity], " & _
                        "[fldSaleProductDescription], " & _
                        "[fldSaleProductTax], " & _
                        "[fldSaleProductPriceOrg], " & _
                        "[fldSaleProductPricePerUnit], " & _
                        "[fldSaleProductManualWeight], " & _
                        "[fldSaleProductManualPrice], " & _
                        "[fldSaleProductWeightBased], " & _
                        "[fldSaleProductCostPrice], " & _
                        "[GiftCardID], " & _
                        "[ScannedBarcode], " & _
                        "[IsWeightCalculated], " & _
                        "[ParentSaleProductID], " & _
                        "[PosKitItemID], " & _
                        "[PosKitID], " & _
                        "[Notes], " & _
                        "[IsSpecial], " & _
                        "[PriceBreakPricePerUnitIncTax], " & _
                        "[PriceBreakTaxPerItem], " & _
                        "[Taxable], " & _
                        "[ProductPLU] " & _
                    "FROM [SalesProducts] " & _
                    "ORDER BY " & CheckOrderBy(strOrderBy)

            ' fill with data
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Its own connection again, so this read is independent of any caller transaction.
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    ' Timeout in seconds, as in the other queries.
                    scmCommand.CommandTimeout = 30
                    ' Rows are added to the caller's SalesProducts table in ORDER BY order, after
                    ' any rows it already holds.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' fill into the SalesProducts table
                        sdaAdapter.Fill(dsDataSet, "SalesProducts")
                    End Using
                End Using
                ' Closed on success; the Using disposal covers the error path.
                scnConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch exp As Exception
            ' Wraps any other failure, including a rejected order-by, with the cause kept as
            ' InnerException.
            Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' populates a dataset with all data in the table
    ''' </summary>
    ''' <param name="dsDataSet">dataset to fill</param>
    ''' <param name="aspParams">param list</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Filtered variant of Fill that uses = for every parameter. An empty ParamArray builds the
        ' same query as the parameterless Fill.
        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' get data from database
            strSql = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleProductID], " & _
                        "[fldSaleProductCode], " & _
                        "[fldSaleProductWeight], " & _
                        "[fldSaleProductPrice], " & _
                        "[fldSaleProductQuantity], " & _
                        "[fldSaleProductDescription], " & _
                        "[fldSaleProductTax], " & _
                        "[fldSaleProductPriceOrg], " & _
                        "[fldSaleProductPricePerUnit], " & _
                        "[fldSaleProductManualWeight], " & _
                        "[fldSaleProductManualPrice], " & _
                        "[fldSaleProductWeightBased], " & _
                        "[fldSaleProductCostPrice], " & _
                        "[GiftCardID], " & _
                        "[ScannedBarcode], " & _
                        "[IsWeightCalculated], " & _
                        "[ParentSaleProductID], " & _
                        "[PosKitItemID], " & _
                        "[PosKitID], " & _
                        "[Notes], " & _
                        "[IsSpecial], " & _
                        "[PriceBreakPricePerUnitIncTax], " & _
                        "[PriceBreakTaxPerItem], " & _
                        "[Taxable], " & _
                        "[ProductPLU] " & _
                    "FROM [SalesProducts]"
            ' build parameterised WHERE clause
            For Each spParam In aspParams
                ' add parameter to WHERE clause
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same name-to-column mapping as the other methods: "@Taxable" becomes "[Taxable]
                ' = @Taxable".
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' if there is a where clause then append to the sql statement
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' fill with data
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened only after the SQL text is complete, so a parameter
                ' name without '@' fails without touching the database.
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    ' Timeout in seconds, as in the other queries.
                    scmCommand.CommandTimeout = 30
                    ' The caller's parameter objects are attached to this command. Because a
                    ' SqlParameter can belong to only one command at a time, reusing them in
                    ' another call needs new instances.
                    scmCommand.Parameters.AddRange(aspParams)
                    ' The filtered rows are added to the caller's DataSet under SalesProducts.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' fill into the SalesProducts table
                        sdaAdapter.Fill(dsDataSet, "SalesProducts")
                    End Using
                End Using
                ' Closed on success; disposal at End Using covers the error path.
                scnConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch exp As Exception
            ' Wraps any other failure, keeping the original as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' populates a dataset with data in the table sorted
    ''' </summary>
    ''' <param name="dsDataSet">dataset to fill</param>
    ''' <param name="strOrderBy">column name to order by</param>
    ''' <param name="aspParams">param list</param>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter _
        )
        ' Filtered and sorted variant of Fill, on its own connection. The caller's DataSet
        ' receives the matching rows in ORDER BY order, added after any rows it already holds.
        Try
            Dim strSql As String
            Dim asWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' get data from database
            strSql = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleProductID], " & _
                        "[fldSaleProductCode], " & _
                        "[fldSaleProductWeight], " & _
                        "[fldSaleProductPrice], " & _
                        "[fldSaleProductQuantity], " & _
                        "[fldSaleProductDescription], " & _
                        "[fldSaleProductTax], " & _
                        "[fldSaleProductPriceOrg], " & _
                        "[fldSaleProductPricePerUnit], " & _
                        "[fldSaleProductManualWeight], " & _
                        "[fldSaleProductManualPrice], " & _
                        "[fldSaleProductWeightBased], " & _
                        "[fldSaleProductCostPrice], " & _
                        "[GiftCardID], " & _
                        "[ScannedBarcode], " & _
                        "[IsWeightCalculated], " & _
                        "[ParentSaleProductID], " & _
                        "[PosKitItemID], " & _
                        "[PosKitID], " & _
                        "[Notes], " & _
                        "[IsSpecial], " & _
                        "[PriceBreakPricePerUnitIncTax], " & _
                        "[PriceBreakTaxPerItem], " & _
                        "[Taxable], " & _
                        "[ProductPLU] " & _
                    "FROM [SalesProducts]"
            ' build parameterised WHERE clause
            For Each spParam In aspParams
                ' add parameter to WHERE clause
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Equality only; there is no LIKE variant of the Fill methods in this file.
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' if there is a where clause then append to the sql statement
            If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' CheckOrderBy runs before the connection is opened, so a bad clause costs no database
            ' work.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' fill with data
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Opened only once the complete SQL text has been validated.
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSql, scnConnection)
                    ' Timeout in seconds, as in the other queries.
                    scmCommand.CommandTimeout = 30
                    ' Attached after the WHERE text was built from the same names, so the two
                    ' always agree.
                    scmCommand.Parameters.AddRange(aspParams)
                    ' The adapter adds the sorted, filtered rows to the caller's DataSet.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' fill into the SalesProducts table
                        sdaAdapter.Fill(dsDataSet, "SalesProducts")
                    End Using
                End Using
                ' Closed on success; disposal at End Using covers the error path.
                scnConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch exp As Exception
            ' Wraps any other failure, including a rejected order-by or parameter name, with the
            ' cause kept as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

End Class

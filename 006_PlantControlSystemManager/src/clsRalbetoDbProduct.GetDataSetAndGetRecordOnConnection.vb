#Region " Imports "

Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region " Methods "

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProduct
        Try
            ' Holds the predicates in parameter order. The order changes only the statement text,
            ' since every predicate is joined with AND.
            Dim asWhere As New List(Of String)
            Dim strSQL As String
            ' The selected names must match the columns of the typed dataset. Fill adds any
            ' unmatched column to the table as an untyped extra column rather than failing.
            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

            ' When the method is called with no parameters, the ParamArray is an empty array, so
            ' this loop does nothing.
            For Each pParam As SqlParameter In aspParams
                ' The same text is used as the SQL placeholder, which must begin with '@'. This
                ' exception is raised inside the Try, so callers receive it as the InnerException
                ' of the ApplicationException thrown below.
                If Not pParam.ParameterName.StartsWith("@") Then
                    ' Thrown before any command exists, so a badly named parameter never sends a
                    ' query to the server.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' Trim strips '@' from both ends, so "@ProductID" becomes "[ProductID] =
                ' @ProductID".
                asWhere.Add("[" & pParam.ParameterName.Trim("@") & "] = " & pParam.ParameterName)
            Next

            ' No parameters means no WHERE clause, so the whole table is returned.
            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' The connection is used as passed in. This method neither opens nor disposes it, so
            ' the caller keeps ownership of it.
            Using cmDb As New SqlCommand(strSQL, scConnection)
                ' Fifteen seconds is half the 30-second ADO.NET default, so a slow query fails
                ' sooner.
                cmDb.CommandTimeout = 15
                ' A SqlParameter can belong to only one parameter collection. Adding one already
                ' held by another command throws, so each call needs its own parameter objects.
                cmDb.Parameters.AddRange(aspParams)
                ' Fill opens the connection if it is closed and closes it again afterwards. An
                ' already open connection is left open, so a caller can run several reads on one
                ' connection.
                Using daDb As New SqlDataAdapter(cmDb)
                    ' The new dataset is assigned to the function name, which serves as the return
                    ' value. If Fill throws, the Catch throws in its place, so the caller never
                    ' receives a partly filled dataset.
                    GetDataSet = New clsRalbetoDsProduct
                    ' "Product" must match the typed dataset's table name so the rows land in that
                    ' typed table. When nothing matches, the table is left empty and no error is
                    ' raised.
                    daDb.Fill(GetDataSet, "Product")
                End Using
            End Using
        Catch ex2 As Threading.ThreadAbortException
            ' Rethrown unchanged so that an aborted thread is not reported as a data error.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and the message prefix names the
            ' table.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same filter as GetDataSet, then appends strOrderBy verbatim, for example
    ''' "[ProductDescription] ASC".
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProduct
        ' The ORDER BY check sits inside this Try. An invalid sort term therefore reaches the
        ' caller as the InnerException of the general error below, not as the bare "Invalid ORDER
        ' BY clause" exception.
        Try
            Dim asWhere As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                asWhere.Add("[" & pParam.ParameterName.Trim("@") & "] = " & pParam.ParameterName)
            Next

            ' SQL requires ORDER BY to come after WHERE, so this step must run first. Swapping the
            ' two appends produces a statement that SQL Server rejects.
            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
            ' strOrderBy cannot be passed as a parameter, so text other than a list of column names,
            ' each with an optional ASC or DESC, is refused.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Reached only for text that fails the pattern, because Nothing skips the check.
                ' Skipping it also stops Regex.IsMatch from throwing ArgumentNullException on a
                ' null input.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' ORDER BY is appended whether or not strOrderBy is Nothing, so OrderByTerm is also
            ' called with Nothing and its result becomes the sort list. With "[ProductDescription]
            ' ASC" and one parameter "@ProductTypeID", the statement ends "WHERE [ProductTypeID] =
            ' @ProductTypeID ORDER BY " followed by whatever OrderByTerm returns.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmDb As New SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 15
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmDb)
                    GetDataSetSort = New clsRalbetoDsProduct
                    daDb.Fill(GetDataSetSort, "Product")
                End Using
            End Using
        Catch ex2 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message uses the same prefix as the unsorted method, so a logged error from this
            ' method reads as coming from GetDataSet.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetDataSet, except that string values are matched with LIKE. Callers put the
    ''' wildcards in the value, for example "ABC%" for codes starting with ABC. Without wildcards
    ''' the LIKE test behaves as an equality comparison.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProduct
        Try
            Dim asWhere As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

            ' The choice between LIKE and equals is made per parameter from the runtime type of
            ' Value, not from its SqlDbType. One WHERE clause can therefore mix both operators,
            ' and a String value still gets LIKE even when the parameter's type is set to a
            ' number.
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' Only values of type String get LIKE; numbers, dates, DBNull and Nothing use "=".
                ' A DBNull value yields "= NULL", which matches no row under the default
                ' ANSI_NULLS setting.
                If TypeOf pParam.Value Is String Then
                    ' For "@ProductPLUCode" = "12%" this adds "[ProductPLUCode] LIKE
                    ' @ProductPLUCode". With "@ProductTypeID" = 3 alongside it, the clause becomes
                    ' "[ProductPLUCode] LIKE @ProductPLUCode AND [ProductTypeID] =
                    ' @ProductTypeID". Any '%' or '_' in the value acts as a wildcard, not as a
                    ' literal character.
                    asWhere.Add("[" & pParam.ParameterName.Trim("@") & "] LIKE " & pParam.ParameterName)
                Else
                    asWhere.Add("[" & pParam.ParameterName.Trim("@") & "] = " & pParam.ParameterName)
                End If
            Next

            ' When every parameter is non-string, this method builds exactly the same statement as
            ' GetDataSet.
            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using cmDb As New SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 15
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmDb)
                    GetDataSetLike = New clsRalbetoDsProduct
                    daDb.Fill(GetDataSetLike, "Product")
                End Using
            End Using
        Catch ex2 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message carries the GetDataSet prefix here too, so failures from GetDataSetLike
            ' are logged under that name.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the filtering of GetDataSetLike with the ORDER BY handling of GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProduct
        ' GetDataSetSort by ID validates strOrderBy before it builds any SQL, but this method does
        ' so only after building the WHERE clause. In both methods the check still runs before any
        ' command is created, so an invalid term never reaches the server.
        Try
            Dim asWhere As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                If TypeOf pParam.Value Is String Then
                    asWhere.Add("[" & pParam.ParameterName.Trim("@") & "] LIKE " & pParam.ParameterName)
                Else
                    asWhere.Add("[" & pParam.ParameterName.Trim("@") & "] = " & pParam.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
            ' This is the same guard as in GetDataSetSort. Nothing passes, any other text must
            ' match SortListOrBlankPattern, and a mismatch is wrapped by the Catch below.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' As in GetDataSetSort, ORDER BY is always present, so OrderByTerm also receives
            ' Nothing when no sort text is given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmDb As New SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 15
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmDb)
                    GetDataSetLikeSort = New clsRalbetoDsProduct
                    daDb.Fill(GetDataSetLikeSort, "Product")
                End Using
            End Using
        Catch ex2 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors from this method are logged under the GetDataSet prefix as well.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Overload for a single product key. The ID is passed as a parameter, not concatenated into
    ''' the SQL.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intProductID As Integer) As clsRalbetoDsProduct
        Try
            Dim strSQL As String
            ' The WHERE clause here is fixed text, unlike in the ParamArray overloads, so there is
            ' no name check and no loop.
            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID"

            Using cmDb As New SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so the value is sent
                ' as an int. An ID of 0 or a negative ID is queried like any other and just gives
                ' an empty table when no row has it.
                cmDb.Parameters.AddWithValue("@ProductID", intProductID)
                Using daDb As New SqlDataAdapter(cmDb)
                    GetDataSet = New clsRalbetoDsProduct
                    daDb.Fill(GetDataSet, "Product")
                End Using
            End Using
        Catch ex2 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Sorting affects the result only when the ID filter returns more than one row.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intProductID As Integer) As clsRalbetoDsProduct
        Try
            Dim strSQL As String
            ' Checked before the SQL is built because strOrderBy is concatenated directly onto the
            ' statement.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Thrown before strSQL is assigned but still inside the Try, so the caller
                ' receives it wrapped like any other failure.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The sort term comes last, after the fixed WHERE clause. When strOrderBy is Nothing,
            ' OrderByTerm is called with Nothing here as well.
            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID ORDER BY " & OrderByTerm(strOrderBy)

            Using cmDb As New SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 15
                cmDb.Parameters.AddWithValue("@ProductID", intProductID)
                Using daDb As New SqlDataAdapter(cmDb)
                    GetDataSetSort = New clsRalbetoDsProduct
                    daDb.Fill(GetDataSetSort, "Product")
                End Using
            End Using
        Catch ex2 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This method also reports its errors under the GetDataSet prefix.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Despite the name, this returns a dataset holding every matching row, which is empty when the
    ''' ID is not found.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intProductID As Integer) As clsRalbetoDsProduct
        ' Runs exactly the same statement as the ID overload of GetDataSet. The only difference is
        ' the GetRecord prefix on the error message.
        Try
            Dim strSQL As String
            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID"

            Using cmDb As New SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 15
                cmDb.Parameters.AddWithValue("@ProductID", intProductID)
                Using daDb As New SqlDataAdapter(cmDb)
                    GetRecord = New clsRalbetoDsProduct
                    ' A caller expecting one product should check the row count of the Product
                    ' table, which is zero for an unknown ID.
                    daDb.Fill(GetRecord, "Product")
                End Using
            End Using
        Catch ex2 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.GetRecord: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet with parameters, and the result is not limited to one row.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProduct
        Try
            Dim asWhere As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' Every parameter uses equality here, strings included. A value such as "12%"
                ' therefore matches only a column holding that exact text, with no wildcards.
                asWhere.Add("[" & pParam.ParameterName.Trim("@") & "] = " & pParam.ParameterName)
            Next

            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using cmDb As New SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 15
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmDb)
                    GetRecord = New clsRalbetoDsProduct
                    daDb.Fill(GetRecord, "Product")
                End Using
            End Using
        Catch ex2 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The GetRecord prefix separates these failures from those of the otherwise identical
            ' GetDataSet overload.
            Throw New ApplicationException("clsRalbetoDbProduct.GetRecord: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSetLike, so string parameters must carry their own wildcards.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProduct
        Try
            Dim asWhere As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                End If
                ' Makes the same per-parameter choice as GetDataSetLike: String values get LIKE
                ' and everything else gets '='.
                If TypeOf pParam.Value Is String Then
                    asWhere.Add("[" & pParam.ParameterName.Trim("@") & "] LIKE " & pParam.ParameterName)
                Else
                    asWhere.Add("[" & pParam.ParameterName.Trim("@") & "] = " & pParam.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using cmDb As New SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 15
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmDb)
                    GetRecordLike = New clsRalbetoDsProduct
                    daDb.Fill(GetRecordLike, "Product")
                End Using
            End Using
        Catch ex2 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This method shares the GetRecord prefix with both GetRecord overloads, so the
            ' message alone does not show which of the three failed.
            Throw New ApplicationException("clsRalbetoDbProduct.GetRecord: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class

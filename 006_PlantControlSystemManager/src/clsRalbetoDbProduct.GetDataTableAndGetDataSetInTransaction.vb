' Reads rows of the Product table through a caller-supplied SqlConnection and SqlTransaction, and
' returns them either in a clsRalbetoDtProduct data table or in a clsRalbetoDsProduct data set
' filled under the table name "Product". Each function starts from the same fixed column list,
' optionally adds a WHERE clause and then an ORDER BY, runs the command with a 15 second timeout,
' and fills the result through a SqlDataAdapter. Filters come either from a single ProductID value
' or from a ParamArray of SqlParameters whose names, without the leading '@', become column names.
' The Like variants compare String values with LIKE and other values with =, while the plain
' ParamArray variants use = throughout. No state is kept between calls, and errors other than
' thread aborts reach the caller as ApplicationException with the original attached as inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region "Methods"

#Region "GetDataTable + GetDataTableSort"

    ''' <summary>
    ''' Gets data from table "Product" using the specified (Ms Sql) connection and (Ms Sql) transaction
    ''' and returns it in a Data Table.
    ''' </summary>
    ''' <param name="strOrderBy">Columns to order by separated by commas</param>
    ''' <param name="scConnection">The (Ms Sql) connection to use</param>
    ''' <param name="stTransaction">The (Ms Sql) transaction to use</param>
    ''' <param name="aspParams">The parameter values to use; may be empty or entire array can be omitted</param>
    ''' <returns>A data table containing the result</returns>
    Friend Shared Function GetDataTableLikeSort( _
        strOrderBy As String, _
        scConnection As SqlConnection, _
        stTransaction As SqlTransaction, _
        ParamArray aspParams As SqlParameter()) _
    As clsRalbetoDtProduct

        ' The whole build-and-fill sequence sits in one Try, so any failure, including the '@'
        ' check below, leaves through the same wrapping Catch.
        Try

            ' Collects one condition per filter parameter. They are joined with AND later, and an
            ' empty list means no WHERE clause at all.
            Dim lst_strWhereParts As New List(Of String)
            ' The column list is fixed text, and only the WHERE and ORDER BY parts vary. Because
            ' every column name is bracketed, names that are T-SQL keywords still parse.
            Dim strCommandText As String = "SELECT " & _
                    "[ProductID], [ProductPLUCode], [ProductTypeID], " & _
                    "[ProductDescription], [ProductPackagingID], [ProductPrice], " & _
                    "[PriceLvl1], [PriceLvl2], [PriceLvl3], " & _
                    "[PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                    "[PriceLvl7], [PriceLvl8], [PriceLvl9], " & _
                    "[PriceLvl10], [PriceLvl11], [PriceLvl12], " & _
                    "[PriceLvl13], [PriceLvl14], [PriceLvl15], " & _
                    "[PriceLvl16], [PriceLvl17], [PriceLvl18], " & _
                    "[PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                    "[ProductWeightBased], [ProductEANBarcode], [CyhperType], " & _
                    "[CompanyTypeID], [ProductAccountingCode], [ProductTax], " & _
                    "[ProductLocationID], [ProductWeight], [ProductTypeOrder], " & _
                    "[SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                    "[ProductCost], [ProductOrderWarn], [ProductCustomText1], " & _
                    "[ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], " & _
                    "[PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], " & _
                    "[ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                    "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], " & _
                    "[PriceLvl22], [PriceLvl23], [PriceLvl24], " & _
                    "[PriceLvl25], [PriceLvl26], [PriceLvl27], " & _
                    "[PriceLvl28], [PriceLvl29], [PriceLvl30], " & _
                    "[ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                    "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] " & _
                "FROM [Product]"

            ' When the caller omits the ParamArray, aspParams is an empty array, so the loop does
            ' nothing and every row is returned. An explicit Nothing makes the For Each fail
            ' instead, and that failure reaches the caller as the wrapped ApplicationException.
            For Each spParam As SqlParameter In aspParams

                ' The parameter name does double duty: it is the placeholder in the SQL text and,
                ' with '@' removed, the column name. Without the leading '@' the placeholder would
                ' not be a valid SQL variable, so such a parameter is rejected before any SQL
                ' runs.
                If Not spParam.ParameterName.StartsWith("@") Then

                    ' Raised inside the Try, so the caller receives this as the InnerException of
                    ' the ApplicationException built in the general Catch.
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & spParam.ParameterName)
                End If

                ' The operator follows the runtime type of Value, not the parameter's SqlDbType. A
                ' String gets LIKE, and anything else, including Nothing or DBNull, gets =.
                If TypeOf spParam.Value Is String Then

                    ' Trim removes '@' from both ends, so "@ProductDescription" yields
                    ' "[ProductDescription] LIKE @ProductDescription". The value acts as a LIKE
                    ' pattern: "%beef%" matches any description containing beef, while a value
                    ' without wildcards acts much like equality.
                    lst_strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                          "] LIKE " & _
                                          spParam.ParameterName)
                Else

                    ' A non-string value, such as an Integer under "@ProductTypeID", gives an
                    ' exact match: "[ProductTypeID] = @ProductTypeID".
                    lst_strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                          "] = " & _
                                          spParam.ParameterName)
                End If
            Next

            ' Skipping an empty list avoids emitting a bare WHERE, which SQL Server would reject.
            If lst_strWhereParts.Count > 0 Then

                ' Two parameters, @ProductDescription = "%ham%" and @ProductTypeID = 3, produce "
                ' WHERE [ProductDescription] LIKE @ProductDescription AND [ProductTypeID] =
                ' @ProductTypeID", so a row must satisfy both.
                strCommandText &= " WHERE " & Join(lst_strWhereParts.ToArray(), " AND ")
            End If

            ' The ORDER BY must come after the WHERE clause, so it is appended only once the
            ' filter is built. strOrderBy is inserted as given and must be a valid list such as
            ' "ProductDescription, ProductID DESC".
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The transaction has to be passed whenever scConnection has an open local
            ' transaction, because SqlCommand refuses to run on such a connection without it.
            ' Running inside it also lets the read see changes the same transaction has not yet
            ' committed.
            Using cmdToExecute As SqlCommand = New SqlCommand(strCommandText, _
                                                              scConnection, _
                                                              stTransaction)

                ' Limits the wait to 15 seconds instead of the SqlCommand default of 30. A slower
                ' query ends in a timeout SqlException, which the Catch wraps.
                cmdToExecute.CommandTimeout = 15
                ' The caller's parameter objects are added unchanged, so their names match the
                ' placeholders just written into the WHERE clause. SqlParameterCollection refuses
                ' a parameter that already belongs to another collection, so these objects cannot
                ' be added to another command's collection while this one holds them.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill opens a closed connection and closes it again afterwards, but leaves an
                ' already open connection open. A connection carrying a transaction is open, so it
                ' stays open for the caller.
                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    ' Fill the data table
                    GetDataTableLikeSort = New clsRalbetoDtProduct
                    ' Fill matches result columns to the table's columns by name, so the SELECT
                    ' list and clsRalbetoDtProduct have to stay in step.
                    daToFill.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException

            ' Rethrown unchanged so a thread abort is not wrapped. This Catch must stay above the
            ' general one, which would otherwise take it first.
            Throw

        Catch Ex As Exception

            ' Ex is kept as the inner exception, so the original SqlException or '@' check
            ' message, with its stack trace, stays available to the caller.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data " & _
                                           "from table ""Product"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets data from table "Product" using the specified (Ms Sql) connection and (Ms Sql) transaction
    ''' and returns it in a Data Table.
    ''' </summary>
    ''' <param name="intProductID">Value of column "ProductID" in the filter (WHERE-clause)</param>
    ''' <param name="scConnection">The (Ms Sql) connection to use</param>
    ''' <param name="stTransaction">The (Ms Sql) transaction to use</param>
    ''' <returns>A data table containing the result</returns>
    ''' <remarks>Only returns records that match the filter</remarks>
    Friend Shared Function GetDataTable( _
            scConnection As SqlConnection, _
            stTransaction As SqlTransaction, _
            intProductID As Integer) _
    As clsRalbetoDtProduct

        ' A ProductID that matches no row gives an empty table, not an error, so callers must
        ' check the row count themselves.
        Try
            ' The filter is fixed to one placeholder, so unlike the ParamArray variants no name
            ' check or WHERE building is needed.
            Dim strCommandText As String = "SELECT " & _
                    "[ProductID], [ProductPLUCode], [ProductTypeID], " & _
                    "[ProductDescription], [ProductPackagingID], [ProductPrice], " & _
                    "[PriceLvl1], [PriceLvl2], [PriceLvl3], " & _
                    "[PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                    "[PriceLvl7], [PriceLvl8], [PriceLvl9], " & _
                    "[PriceLvl10], [PriceLvl11], [PriceLvl12], " & _
                    "[PriceLvl13], [PriceLvl14], [PriceLvl15], " & _
                    "[PriceLvl16], [PriceLvl17], [PriceLvl18], " & _
                    "[PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                    "[ProductWeightBased], [ProductEANBarcode], [CyhperType], " & _
                    "[CompanyTypeID], [ProductAccountingCode], [ProductTax], " & _
                    "[ProductLocationID], [ProductWeight], [ProductTypeOrder], " & _
                    "[SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                    "[ProductCost], [ProductOrderWarn], [ProductCustomText1], " & _
                    "[ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], " & _
                    "[PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], " & _
                    "[ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                    "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], " & _
                    "[PriceLvl22], [PriceLvl23], [PriceLvl24], " & _
                    "[PriceLvl25], [PriceLvl26], [PriceLvl27], " & _
                    "[PriceLvl28], [PriceLvl29], [PriceLvl30], " & _
                    "[ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                    "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] " & _
                    "FROM [Product] " & _
                    "WHERE [ProductID] = @ProductID"

            ' Uses the caller's connection and transaction. The command must carry the transaction
            ' whenever the connection has one open.
            Using cmdToExecute As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)

                ' Same 15 second limit as the other reads in this class.
                cmdToExecute.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, giving an int
                ' parameter for the @ProductID placeholder.
                cmdToExecute.Parameters.AddWithValue("@ProductID", intProductID)

                ' Disposing the adapter and the command at the end of these Using blocks does not
                ' close the caller's connection.
                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    ' Fill the data table
                    GetDataTable = New clsRalbetoDtProduct
                    ' The function's own name holds the result, which is returned once the Using
                    ' blocks end. If Fill throws, control moves to the Catch and no table is
                    ' returned.
                    daToFill.Fill(GetDataTable)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped, as in the other functions.
            Throw

        Catch Ex As Exception

            ' Every other failure, such as a closed connection or a transaction from another
            ' connection, becomes an ApplicationException that carries the original.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data " & _
                                           "from table ""Product"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets data from table "Product" using the specified (Ms Sql) connection and (Ms Sql) transaction
    ''' and returns it in a Data Table.
    ''' </summary>
    ''' <param name="strOrderBy">Columns to order by separated by commas</param>
    ''' <param name="intProductID">Value of column "ProductID" in the filter (WHERE-clause)</param>
    ''' <param name="scConnection">The (Ms Sql) connection to use</param>
    ''' <param name="stTransaction">The (Ms Sql) transaction to use</param>
    ''' <returns>A data table containing the result</returns>
    ''' <remarks>Only returns records that match the filter</remarks>
    Friend Shared Function GetDataTableSort( _
            strOrderBy As String, _
            scConnection As SqlConnection, _
            stTransaction As SqlTransaction, _
            intProductID As Integer) _
    As clsRalbetoDtProduct

        ' The ORDER BY built from OrderByTerm(strOrderBy) is part of the initial string, after the
        ' fixed WHERE, because nothing else is appended in this function.
        Try
            ' Same single-ID filter as GetDataTable.
            Dim strCommandText As String = "SELECT " & _
                    "[ProductID], [ProductPLUCode], [ProductTypeID], " & _
                    "[ProductDescription], [ProductPackagingID], [ProductPrice], " & _
                    "[PriceLvl1], [PriceLvl2], [PriceLvl3], " & _
                    "[PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                    "[PriceLvl7], [PriceLvl8], [PriceLvl9], " & _
                    "[PriceLvl10], [PriceLvl11], [PriceLvl12], " & _
                    "[PriceLvl13], [PriceLvl14], [PriceLvl15], " & _
                    "[PriceLvl16], [PriceLvl17], [PriceLvl18], " & _
                    "[PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                    "[ProductWeightBased], [ProductEANBarcode], [CyhperType], " & _
                    "[CompanyTypeID], [ProductAccountingCode], [ProductTax], " & _
                    "[ProductLocationID], [ProductWeight], [ProductTypeOrder], " & _
                    "[SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                    "[ProductCost], [ProductOrderWarn], [ProductCustomText1], " & _
                    "[ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], " & _
                    "[PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], " & _
                    "[ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                    "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], " & _
                    "[PriceLvl22], [PriceLvl23], [PriceLvl24], " & _
                    "[PriceLvl25], [PriceLvl26], [PriceLvl27], " & _
                    "[PriceLvl28], [PriceLvl29], [PriceLvl30], " & _
                    "[ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                    "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] " & _
                    "FROM [Product] " & _
                    "WHERE [ProductID] = @ProductID" & _
                    " ORDER BY " & OrderByTerm(strOrderBy)

            ' Runs inside the caller's transaction, just like GetDataTable.
            Using cmdToExecute As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)

                ' 15 seconds, matching the other functions.
                cmdToExecute.CommandTimeout = 15
                ' Same Integer-typed @ProductID parameter as in GetDataTable.
                cmdToExecute.Parameters.AddWithValue("@ProductID", intProductID)

                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    ' Fill the data table
                    GetDataTableSort = New clsRalbetoDtProduct
                    ' Fill adds rows in the sequence the server sends them, so the table keeps the
                    ' order set by the ORDER BY.
                    daToFill.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException

            ' Thread aborts are not wrapped.
            Throw

        Catch Ex As Exception

            ' Wraps the failure with the original as inner exception.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data " & _
                                           "from table ""Product"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetDataSet + GetDataSetSort"

    ''' <summary>
    ''' Gets data from table "Product" using the specified (Ms Sql) connection and (Ms Sql) transaction
    ''' and returns it in a Data Set.
    ''' </summary>
    ''' <param name="scConnection">The (Ms Sql) connection to use</param>
    ''' <param name="stTransaction">The (Ms Sql) transaction to use</param>
    ''' <returns>A data set containing the result</returns>
    Friend Shared Function GetDataSet( _
            scConnection As SqlConnection, _
            stTransaction As SqlTransaction) _
    As clsRalbetoDsProduct

        ' Reads the whole Product table with no filter, so every row is loaded into memory at
        ' once.
        Try

            ' Without ORDER BY, SQL Server promises no row order. Callers that need a sequence
            ' should use GetDataSetSort instead.
            Dim strCommandText As String = "SELECT " & _
                    "[ProductID], [ProductPLUCode], [ProductTypeID], " & _
                    "[ProductDescription], [ProductPackagingID], [ProductPrice], " & _
                    "[PriceLvl1], [PriceLvl2], [PriceLvl3], " & _
                    "[PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                    "[PriceLvl7], [PriceLvl8], [PriceLvl9], " & _
                    "[PriceLvl10], [PriceLvl11], [PriceLvl12], " & _
                    "[PriceLvl13], [PriceLvl14], [PriceLvl15], " & _
                    "[PriceLvl16], [PriceLvl17], [PriceLvl18], " & _
                    "[PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                    "[ProductWeightBased], [ProductEANBarcode], [CyhperType], " & _
                    "[CompanyTypeID], [ProductAccountingCode], [ProductTax], " & _
                    "[ProductLocationID], [ProductWeight], [ProductTypeOrder], " & _
                    "[SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                    "[ProductCost], [ProductOrderWarn], [ProductCustomText1], " & _
                    "[ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], " & _
                    "[PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], " & _
                    "[ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                    "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], " & _
                    "[PriceLvl22], [PriceLvl23], [PriceLvl24], " & _
                    "[PriceLvl25], [PriceLvl26], [PriceLvl27], " & _
                    "[PriceLvl28], [PriceLvl29], [PriceLvl30], " & _
                    "[ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                    "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] " & _
                    "FROM [Product]"

            ' The command runs on the caller's connection and inside the caller's transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)

                ' The 15 second limit covers reading the whole table.
                cmdToExecute.CommandTimeout = 15

                ' The adapter is disposed after Fill, and the filled data set outlives it.
                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set
                    GetDataSet = New clsRalbetoDsProduct
                    ' Fill(DataSet, String) maps the result to the data set's table named
                    ' "Product", so rows land there rather than in a default-named table.
                    daToFill.Fill(GetDataSet, "Product")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException

            ' Thread aborts are not wrapped.
            Throw

        Catch Ex As Exception

            ' Other failures are wrapped with the original as inner exception.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data " & _
                                           "from table ""Product"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets data from table "Product" using the specified (Ms Sql) connection and (Ms Sql) transaction
    ''' and returns it in a Data Set.
    ''' </summary>
    ''' <param name="strOrderBy">Columns to order by separated by commas</param>
    ''' <param name="scConnection">The (Ms Sql) connection to use</param>
    ''' <param name="stTransaction">The (Ms Sql) transaction to use</param>
    ''' <returns>A data set containing the result</returns>
    Friend Shared Function GetDataSetSort( _
            strOrderBy As String, _
            scConnection As SqlConnection, _
            stTransaction As SqlTransaction) _
    As clsRalbetoDsProduct

        ' The only difference from the two-argument GetDataSet is the ORDER BY appended to the
        ' fixed SELECT.
        Try

            ' Every row is loaded, sorted by strOrderBy as given.
            Dim strCommandText As String = "SELECT " & _
                    "[ProductID], [ProductPLUCode], [ProductTypeID], " & _
                    "[ProductDescription], [ProductPackagingID], [ProductPrice], " & _
                    "[PriceLvl1], [PriceLvl2], [PriceLvl3], " & _
                    "[PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                    "[PriceLvl7], [PriceLvl8], [PriceLvl9], " & _
                    "[PriceLvl10], [PriceLvl11], [PriceLvl12], " & _
                    "[PriceLvl13], [PriceLvl14], [PriceLvl15], " & _
                    "[PriceLvl16], [PriceLvl17], [PriceLvl18], " & _
                    "[PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                    "[ProductWeightBased], [ProductEANBarcode], [CyhperType], " & _
                    "[CompanyTypeID], [ProductAccountingCode], [ProductTax], " & _
                    "[ProductLocationID], [ProductWeight], [ProductTypeOrder], " & _
                    "[SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                    "[ProductCost], [ProductOrderWarn], [ProductCustomText1], " & _
                    "[ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], " & _
                    "[PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], " & _
                    "[ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                    "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], " & _
                    "[PriceLvl22], [PriceLvl23], [PriceLvl24], " & _
                    "[PriceLvl25], [PriceLvl26], [PriceLvl27], " & _
                    "[PriceLvl28], [PriceLvl29], [PriceLvl30], " & _
                    "[ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                    "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] " & _
                "FROM [Product]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' Same connection and transaction handling as GetDataSet.
            Using cmdToExecute As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)

                ' Same 15 second limit as the unsorted read.
                cmdToExecute.CommandTimeout = 15

                ' Fill adds rows in the sequence the server sends them, so the table keeps the
                ' sorted order.
                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set
                    GetDataSetSort = New clsRalbetoDsProduct
                    ' The table name "Product" must match the table in clsRalbetoDsProduct, or Fill
                    ' adds a separate table of that name.
                    daToFill.Fill(GetDataSetSort, "Product")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException

            ' Thread aborts are not wrapped.
            Throw

        Catch Ex As Exception

            ' Other failures are wrapped with the original as inner exception.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data " & _
                                           "from table ""Product"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets data from table "Product" using the specified (Ms Sql) connection and (Ms Sql) transaction
    ''' and returns it in a Data Set.
    ''' </summary>
    ''' <param name="scConnection">The (Ms Sql) connection to use</param>
    ''' <param name="stTransaction">The (Ms Sql) transaction to use</param>
    ''' <returns>A data set containing the result</returns>
    ''' <remarks>Only records that match the filter (columns joined by AND's) are returned; the parameter values are used to filter records.</remarks>
    Friend Shared Function GetDataSet( _
            scConnection As SqlConnection, _
            stTransaction As SqlTransaction, _
            ParamArray aspParams() As SqlParameter) _
    As clsRalbetoDsProduct

        ' A call with only a connection and a transaction binds to the two-parameter GetDataSet
        ' above, because Visual Basic prefers an overload that needs no ParamArray expansion. Both
        ' overloads return every row in that case.
        Try

            ' One condition per parameter, joined with AND below.
            Dim lst_strWhereParts As New List(Of String)

            ' Same fixed column list as the other reads. The WHERE clause, when there is one, is
            ' appended after FROM.
            Dim strCommandText As String = "SELECT " & _
                    "[ProductID], [ProductPLUCode], [ProductTypeID], " & _
                    "[ProductDescription], [ProductPackagingID], [ProductPrice], " & _
                    "[PriceLvl1], [PriceLvl2], [PriceLvl3], " & _
                    "[PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                    "[PriceLvl7], [PriceLvl8], [PriceLvl9], " & _
                    "[PriceLvl10], [PriceLvl11], [PriceLvl12], " & _
                    "[PriceLvl13], [PriceLvl14], [PriceLvl15], " & _
                    "[PriceLvl16], [PriceLvl17], [PriceLvl18], " & _
                    "[PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                    "[ProductWeightBased], [ProductEANBarcode], [CyhperType], " & _
                    "[CompanyTypeID], [ProductAccountingCode], [ProductTax], " & _
                    "[ProductLocationID], [ProductWeight], [ProductTypeOrder], " & _
                    "[SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                    "[ProductCost], [ProductOrderWarn], [ProductCustomText1], " & _
                    "[ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], " & _
                    "[PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], " & _
                    "[ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                    "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], " & _
                    "[PriceLvl22], [PriceLvl23], [PriceLvl24], " & _
                    "[PriceLvl25], [PriceLvl26], [PriceLvl27], " & _
                    "[PriceLvl28], [PriceLvl29], [PriceLvl30], " & _
                    "[ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                    "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] " & _
                "FROM [Product]"

            ' Unlike the Like variants, every parameter here gets =, String values included. A
            ' value of "%ham%" therefore matches only that literal text.
            For Each spParam As SqlParameter In aspParams

                ' The '@' is required because the name is used directly as the SQL placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then

                    ' Caught by the general Catch below and wrapped there.
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & spParam.ParameterName)
                End If

                ' The condition is built from the name alone. The value travels separately in the
                ' parameter, so it never enters the SQL text.
                lst_strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                      "] = " & _
                                      spParam.ParameterName)
            Next

            ' With no parameters the statement stays a plain SELECT over the whole table.
            If lst_strWhereParts.Count > 0 Then

                ' Three parameters give three conditions joined by two ANDs, and a row must match
                ' all of them.
                strCommandText &= " WHERE " & Join(lst_strWhereParts.ToArray(), " AND ")
            End If

            ' Runs on the caller's connection and inside the caller's transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)

                ' Same 15 second limit as elsewhere.
                cmdToExecute.CommandTimeout = 15
                ' Adds the same parameter objects whose names were used for the placeholders, so
                ' each placeholder has a value.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Disposing the adapter does not close the caller's connection.
                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set
                    GetDataSet = New clsRalbetoDsProduct
                    ' Rows go into the data set's "Product" table.
                    daToFill.Fill(GetDataSet, "Product")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException

            ' Thread aborts are not wrapped.
            Throw

        Catch Ex As Exception

            ' Other failures, including the '@' check, are wrapped with the original as inner
            ' exception.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data " & _
                                           "from table ""Product"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets data from table "Product" using the specified (Ms Sql) connection and (Ms Sql) transaction
    ''' and returns it in a Data Set.
    ''' </summary>
    ''' <param name="strOrderBy">Columns to order by separated by commas</param>
    ''' <param name="scConnection">The (Ms Sql) connection to use</param>
    ''' <param name="stTransaction">The (Ms Sql) transaction to use</param>
    ''' <returns>A data set containing the result</returns>
    ''' <remarks>Only records that match the filter (columns joined by AND's) are returned; the parameter values are used to filter records.</remarks>
    Friend Shared Function GetDataSetSort( _
            strOrderBy As String, _
            scConnection As SqlConnection, _
            stTransaction As SqlTransaction, _
            ParamArray aspParams() As SqlParameter) _
    As clsRalbetoDsProduct

        ' Combines the equality filter of the ParamArray GetDataSet with an ORDER BY.
        Try

            ' Conditions are collected first so the ORDER BY can be appended after them.
            Dim lst_strWhereParts As New List(Of String)

            ' Fixed column list. WHERE and ORDER BY follow in that order.
            Dim strCommandText As String = "SELECT " & _
                    "[ProductID], [ProductPLUCode], [ProductTypeID], " & _
                    "[ProductDescription], [ProductPackagingID], [ProductPrice], " & _
                    "[PriceLvl1], [PriceLvl2], [PriceLvl3], " & _
                    "[PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                    "[PriceLvl7], [PriceLvl8], [PriceLvl9], " & _
                    "[PriceLvl10], [PriceLvl11], [PriceLvl12], " & _
                    "[PriceLvl13], [PriceLvl14], [PriceLvl15], " & _
                    "[PriceLvl16], [PriceLvl17], [PriceLvl18], " & _
                    "[PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                    "[ProductWeightBased], [ProductEANBarcode], [CyhperType], " & _
                    "[CompanyTypeID], [ProductAccountingCode], [ProductTax], " & _
                    "[ProductLocationID], [ProductWeight], [ProductTypeOrder], " & _
                    "[SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                    "[ProductCost], [ProductOrderWarn], [ProductCustomText1], " & _
                    "[ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], " & _
                    "[PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], " & _
                    "[ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                    "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], " & _
                    "[PriceLvl22], [PriceLvl23], [PriceLvl24], " & _
                    "[PriceLvl25], [PriceLvl26], [PriceLvl27], " & _
                    "[PriceLvl28], [PriceLvl29], [PriceLvl30], " & _
                    "[ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                    "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] " & _
                "FROM [Product]"


            ' Each parameter adds one = condition, String values included.
            For Each spParam As SqlParameter In aspParams

                ' A name without '@' could not serve as a placeholder, so it is rejected.
                If Not spParam.ParameterName.StartsWith("@") Then

                    ' Wrapped by the general Catch below.
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & spParam.ParameterName)
                End If

                ' "@ProductGroupID" yields "[ProductGroupID] = @ProductGroupID".
                lst_strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                      "] = " & _
                                      spParam.ParameterName)
            Next

            ' No parameters means no WHERE, so every row is returned, sorted.
            If lst_strWhereParts.Count > 0 Then

                ' The conditions joined with AND must all hold for a row to be returned.
                strCommandText &= " WHERE " & Join(lst_strWhereParts.ToArray(), " AND ")
            End If

            ' Appended after the optional WHERE, giving for example "... FROM [Product] WHERE
            ' [ProductGroupID] = @ProductGroupID ORDER BY ...", or "... FROM [Product] ORDER BY
            ' ..." when there is no filter.
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Runs on the caller's connection and inside the caller's transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)

                ' Same 15 second limit.
                cmdToExecute.CommandTimeout = 15
                ' Supplies values for the placeholders built above.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' The adapter runs the SELECT through Fill.
                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set
                    GetDataSetSort = New clsRalbetoDsProduct
                    ' Rows go into the data set's "Product" table in the sorted order.
                    daToFill.Fill(GetDataSetSort, "Product")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException

            ' Thread aborts are not wrapped.
            Throw

        Catch Ex As Exception

            ' Other failures are wrapped with the original as inner exception.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data " & _
                                           "from table ""Product"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#Region "GetDataSetLike"


    ''' <summary>
    ''' Fills a clsRalbetoDsProduct with Product rows that match all supplied parameters, comparing
    ''' String values with LIKE and other values with =, without any ORDER BY. With no parameters it
    ''' returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsRalbetoDsProduct

        ' One Try covers the name check, the query and the fill.
        Try
            ' Conditions collected here are joined with AND.
            Dim lst_strWhereParts As New List(Of String)

            ' Fixed column list. Only the WHERE part varies here.
            Dim strCommandText As String = "SELECT " & _
                    "[ProductID], [ProductPLUCode], [ProductTypeID], " & _
                    "[ProductDescription], [ProductPackagingID], [ProductPrice], " & _
                    "[PriceLvl1], [PriceLvl2], [PriceLvl3], " & _
                    "[PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                    "[PriceLvl7], [PriceLvl8], [PriceLvl9], " & _
                    "[PriceLvl10], [PriceLvl11], [PriceLvl12], " & _
                    "[PriceLvl13], [PriceLvl14], [PriceLvl15], " & _
                    "[PriceLvl16], [PriceLvl17], [PriceLvl18], " & _
                    "[PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                    "[ProductWeightBased], [ProductEANBarcode], [CyhperType], " & _
                    "[CompanyTypeID], [ProductAccountingCode], [ProductTax], " & _
                    "[ProductLocationID], [ProductWeight], [ProductTypeOrder], " & _
                    "[SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                    "[ProductCost], [ProductOrderWarn], [ProductCustomText1], " & _
                    "[ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], " & _
                    "[PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], " & _
                    "[ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                    "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], " & _
                    "[PriceLvl22], [PriceLvl23], [PriceLvl24], " & _
                    "[PriceLvl25], [PriceLvl26], [PriceLvl27], " & _
                    "[PriceLvl28], [PriceLvl29], [PriceLvl30], " & _
                    "[ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                    "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] " & _
                "FROM [Product]"

            ' An omitted ParamArray is an empty array, so the loop is skipped and no filter is
            ' applied.
            For Each spParam As SqlParameter In aspParams

                ' The name must start with '@' because it is used directly as the placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then

                    ' Wrapped by the general Catch below.
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & spParam.ParameterName)
                End If

                ' Only a String value turns into a LIKE pattern. Numbers, booleans, Nothing and
                ' DBNull take the = branch.
                If TypeOf spParam.Value Is String Then

                    ' "@ProductPLUCode" with value "12%" yields "[ProductPLUCode] LIKE
                    ' @ProductPLUCode" and matches codes that begin with 12.
                    lst_strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                          "] LIKE " & _
                                          spParam.ParameterName)
                Else

                    ' Exact match for non-string values.
                    lst_strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                          "] = " & _
                                          spParam.ParameterName)
                End If
            Next

            ' Without conditions the statement stays a plain SELECT.
            If lst_strWhereParts.Count > 0 Then

                ' Mixed operators can appear in one clause, for example "[ProductDescription] LIKE
                ' @ProductDescription AND [ProductTypeID] = @ProductTypeID".
                strCommandText &= " WHERE " & Join(lst_strWhereParts.ToArray(), " AND ")
            End If

            ' Runs on the caller's connection and inside the caller's transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)

                ' Same 15 second limit. Leading-wildcard LIKE patterns scan more rows and are the
                ' likeliest to reach it.
                cmdToExecute.CommandTimeout = 15
                ' Supplies values for the placeholders built above.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Disposing the adapter does not close the caller's connection.
                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set
                    GetDataSetLike = New clsRalbetoDsProduct
                    ' Rows go into the data set's table named "Product", which has to match the
                    ' table in clsRalbetoDsProduct.
                    daToFill.Fill(GetDataSetLike, "Product")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException

            ' Thread aborts are not wrapped.
            Throw

        Catch Ex As Exception

            ' Other failures are wrapped with the original as inner exception.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data " & _
                                           "from table ""Product"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets data from table "Product" using the specified (Ms Sql) connection and (Ms Sql) transaction
    ''' and returns it in a Data Set.
    ''' </summary>
    ''' <param name="strOrderBy">Columns to order by separated by commas</param>
    ''' <param name="scConnection">The (Ms Sql) connection to use</param>
    ''' <param name="stTransaction">The (Ms Sql) transaction to use</param>
    ''' <returns>A data set containing the result</returns>
    ''' <remarks>Only records that match the filter (columns joined by AND's) are returned; the parameter values are used to filter records.</remarks>
    Friend Shared Function GetDataSetLikeSort( _
            strOrderBy As String, _
            scConnection As SqlConnection, _
            stTransaction As SqlTransaction, _
            ParamArray aspParams() As SqlParameter) _
    As clsRalbetoDsProduct

        ' Same LIKE-or-equals filter as GetDataSetLike, followed by an ORDER BY.
        Try

            ' Conditions are collected first so the ORDER BY can follow them.
            Dim lst_strWhereParts As New List(Of String)

            ' Fixed column list. WHERE and ORDER BY are appended in that order.
            Dim strCommandText As String = "SELECT " & _
                    "[ProductID], [ProductPLUCode], [ProductTypeID], " & _
                    "[ProductDescription], [ProductPackagingID], [ProductPrice], " & _
                    "[PriceLvl1], [PriceLvl2], [PriceLvl3], " & _
                    "[PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                    "[PriceLvl7], [PriceLvl8], [PriceLvl9], " & _
                    "[PriceLvl10], [PriceLvl11], [PriceLvl12], " & _
                    "[PriceLvl13], [PriceLvl14], [PriceLvl15], " & _
                    "[PriceLvl16], [PriceLvl17], [PriceLvl18], " & _
                    "[PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                    "[ProductWeightBased], [ProductEANBarcode], [CyhperType], " & _
                    "[CompanyTypeID], [ProductAccountingCode], [ProductTax], " & _
                    "[ProductLocationID], [ProductWeight], [ProductTypeOrder], " & _
                    "[SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                    "[ProductCost], [ProductOrderWarn], [ProductCustomText1], " & _
                    "[ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], " & _
                    "[PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], " & _
                    "[ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                    "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], " & _
                    "[PriceLvl22], [PriceLvl23], [PriceLvl24], " & _
                    "[PriceLvl25], [PriceLvl26], [PriceLvl27], " & _
                    "[PriceLvl28], [PriceLvl29], [PriceLvl30], " & _
                    "[ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                    "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] " & _
                "FROM [Product]"

            ' An empty ParamArray leaves the whole table, sorted.
            For Each spParam As SqlParameter In aspParams

                ' The name is used directly as the placeholder, so it must start with '@'.
                If Not spParam.ParameterName.StartsWith("@") Then

                    ' Wrapped by the general Catch below.
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & spParam.ParameterName)
                End If

                ' The runtime type of Value picks LIKE for strings and = for everything else.
                If TypeOf spParam.Value Is String Then

                    ' A String value is treated as a LIKE pattern, so "%pork%" matches any value
                    ' containing pork.
                    lst_strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                          "] LIKE " & _
                                          spParam.ParameterName)
                Else

                    ' Non-string values give an exact match.
                    lst_strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & _
                                          "] = " & _
                                          spParam.ParameterName)
                End If
            Next

            ' Prevents a bare WHERE when there are no parameters.
            If lst_strWhereParts.Count > 0 Then

                ' All conditions must hold for a row to be returned.
                strCommandText &= " WHERE " & Join(lst_strWhereParts.ToArray(), " AND ")
            End If

            ' Must come after the WHERE, so it is appended last.
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Runs on the caller's connection and inside the caller's transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strCommandText, scConnection, stTransaction)

                ' Same 15 second limit as the other reads.
                cmdToExecute.CommandTimeout = 15
                ' Supplies values for the placeholders built above.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' The adapter runs the SELECT through Fill.
                Using daToFill As New SqlDataAdapter(cmdToExecute)

                    ' Fill the data set
                    GetDataSetLikeSort = New clsRalbetoDsProduct
                    ' Fill matches result columns to the "Product" table's columns by name, so
                    ' this SELECT list must stay in step with clsRalbetoDsProduct.
                    daToFill.Fill(GetDataSetLikeSort, "Product")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException

            ' Thread aborts are not wrapped.
            Throw

        Catch Ex As Exception

            ' Other failures are wrapped with the original as inner exception.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data " & _
                                           "from table ""Product"": " & Ex.Message, Ex)
        End Try

    End Function

#End Region

#End Region ' Methods

End Class

Partial Friend NotInheritable Class clsRalbetoDbProduct
#Region " Custom Methods "

#Region " Utility Methods "
    'NOTE: If you modify this method, be sure to check and update the GetRecordLike method if necessary.
    ''' <summary>
    ''' Gets a data set from the "Product" data table using the specified primary
    ''' key value.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: Connection object to be used to access the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Transaction object to be used to access the database. If this value is null (Nothing in Visual Basic) then the method is executed outside the scope of a transaction.</param>
    ''' <param name="intProductID">Int32: The primary key value used to retrieve records.</param>
    ''' <returns>clsRalbetoDsProduct</returns>
    ''' <remarks>If no records are found matching the primary key, the result set will not have any rows.</remarks>
    Friend Shared Function GetDataSet( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal intProductID As Int32) _
       As clsRalbetoDsProduct
        Dim strSQL As String
        Dim dsDataSet As clsRalbetoDsProduct

        Try
            ' This column list is repeated in all eight methods of this region and must stay
            ' identical in each one. It has 69 columns: 30 PriceLvl columns in two runs (1 to 20,
            ' then 21 to 30), with ProductMinPrice last. The final column has no trailing comma
            ' because FROM follows it directly.
            strSQL = "SELECT " & _
             "[ProductID], " & _
             "[ProductPLUCode], " & _
             "[ProductTypeID], " & _
             "[ProductDescription], " & _
             "[ProductPackagingID], " & _
             "[ProductPrice], " & _
             "[PriceLvl1], " & _
             "[PriceLvl2], " & _
             "[PriceLvl3], " & _
             "[PriceLvl4], " & _
             "[PriceLvl5], " & _
             "[PriceLvl6], " & _
             "[PriceLvl7], " & _
             "[PriceLvl8], " & _
             "[PriceLvl9], " & _
             "[PriceLvl10], " & _
             "[PriceLvl11], " & _
             "[PriceLvl12], " & _
             "[PriceLvl13], " & _
             "[PriceLvl14], " & _
             "[PriceLvl15], " & _
             "[PriceLvl16], " & _
             "[PriceLvl17], " & _
             "[PriceLvl18], " & _
             "[PriceLvl19], " & _
             "[PriceLvl20], " & _
             "[ProductInactive], " & _
             "[ProductWeightBased], " & _
             "[ProductEANBarcode], " & _
             "[CyhperType], " & _
             "[CompanyTypeID], " & _
             "[ProductAccountingCode], " & _
             "[ProductTax], " & _
             "[ProductLocationID], " & _
             "[ProductWeight], " & _
             "[ProductTypeOrder], " & _
             "[SpecieCode], " & _
             "[ProductAreaID], " & _
             "[ProductGroupID], " & _
             "[ProductCost], " & _
             "[ProductOrderWarn], " & _
             "[ProductCustomText1], " & _
             "[ProductCustomText2], " & _
             "[ProductCustomerCode], " & _
             "[ProductIsSynch], " & _
             "[PackSizeID], " & _
             "[ProductLastSyncBL], " & _
             "[ProductLastSyncBN], " & _
             "[ProductLastSyncFS], " & _
             "[ProductBrandName], " & _
             "[UnitOfMeasureID], " & _
             "[ProductCurrentQTY], " & _
             "[ProductCurrentWeight], " & _
             "[PriceLvl21], " & _
             "[PriceLvl22], " & _
             "[PriceLvl23], " & _
             "[PriceLvl24], " & _
             "[PriceLvl25], " & _
             "[PriceLvl26], " & _
             "[PriceLvl27], " & _
             "[PriceLvl28], " & _
             "[PriceLvl29], " & _
             "[PriceLvl30], " & _
             "[ProductCustomText3], " & _
             "[ProductCustomText4], " & _
             "[ProductCustomText5], " & _
             "[ProductReplacementCode1], " & _
             "[ProductReplacementCode2], " & _
             "[ProductMinPrice] " & _
            "FROM [Product] " & _
            "WHERE [ProductID] = @ProductID"

            ' stTransaction may be Nothing. When it is set, it must belong to scConnection. Fill
            ' opens scConnection if it is closed and closes it again afterwards, and it leaves an
            ' already open connection open.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds, half the SqlCommand default of 30. A query that runs longer
                ' fails with a timeout, which is rethrown as ApplicationException.
                cmCommand.CommandTimeout = 15

                ' AddWithValue infers SqlDbType.Int from the Int32 argument.
                cmCommand.Parameters.AddWithValue("@ProductID", intProductID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    dsDataSet = New clsRalbetoDsProduct
                    ' Rows are loaded into the table named "Product". If the data set has no table
                    ' with that name, Fill creates one, so the name must match the typed set's
                    ' table.
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so that the general handler below does
            ' not wrap it in ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including timeouts, SQL errors and the parameter-name check,
            ' reaches the caller as ApplicationException with the original exception as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        ' This line is reached only when the Try completes, because every failure path throws, so
        ' the result is never Nothing. A product ID with no matching row gives an empty Product
        ' table.
        Return dsDataSet
    End Function

    'NOTE: If you modify this method, be sure to check and update the GetRecordLike method if necessary.
    ''' <summary>
    ''' Gets a data set from the "Product" data table using the specified primary
    ''' key value.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: Connection object to be used to access the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Transaction object to be used to access the database. If this value is null (Nothing in Visual Basic) then the method is executed outside the scope of a transaction.</param>
    ''' <param name="intProductID">Int32: The primary key value used to retrieve records.</param>
    ''' <returns>clsRalbetoDsProduct</returns>
    ''' <remarks>If no records are found matching the primary key, the result set will not have any rows.</remarks>
    Friend Shared Function GetRecord( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal intProductID As Int32) _
       As clsRalbetoDsProduct
        Dim strSQL As String
        Dim dsDataSet As clsRalbetoDsProduct

        Try
            ' This is the same statement and flow as GetDataSet; only the method name in the error
            ' text differs. The two methods must be changed together.
            strSQL = "SELECT " & _
             "[ProductID], " & _
             "[ProductPLUCode], " & _
             "[ProductTypeID], " & _
             "[ProductDescription], " & _
             "[ProductPackagingID], " & _
             "[ProductPrice], " & _
             "[PriceLvl1], " & _
             "[PriceLvl2], " & _
             "[PriceLvl3], " & _
             "[PriceLvl4], " & _
             "[PriceLvl5], " & _
             "[PriceLvl6], " & _
             "[PriceLvl7], " & _
             "[PriceLvl8], " & _
             "[PriceLvl9], " & _
             "[PriceLvl10], " & _
             "[PriceLvl11], " & _
             "[PriceLvl12], " & _
             "[PriceLvl13], " & _
             "[PriceLvl14], " & _
             "[PriceLvl15], " & _
             "[PriceLvl16], " & _
             "[PriceLvl17], " & _
             "[PriceLvl18], " & _
             "[PriceLvl19], " & _
             "[PriceLvl20], " & _
             "[ProductInactive], " & _
             "[ProductWeightBased], " & _
             "[ProductEANBarcode], " & _
             "[CyhperType], " & _
             "[CompanyTypeID], " & _
             "[ProductAccountingCode], " & _
             "[ProductTax], " & _
             "[ProductLocationID], " & _
             "[ProductWeight], " & _
             "[ProductTypeOrder], " & _
             "[SpecieCode], " & _
             "[ProductAreaID], " & _
             "[ProductGroupID], " & _
             "[ProductCost], " & _
             "[ProductOrderWarn], " & _
             "[ProductCustomText1], " & _
             "[ProductCustomText2], " & _
             "[ProductCustomerCode], " & _
             "[ProductIsSynch], " & _
             "[PackSizeID], " & _
             "[ProductLastSyncBL], " & _
             "[ProductLastSyncBN], " & _
             "[ProductLastSyncFS], " & _
             "[ProductBrandName], " & _
             "[UnitOfMeasureID], " & _
             "[ProductCurrentQTY], " & _
             "[ProductCurrentWeight], " & _
             "[PriceLvl21], " & _
             "[PriceLvl22], " & _
             "[PriceLvl23], " & _
             "[PriceLvl24], " & _
             "[PriceLvl25], " & _
             "[PriceLvl26], " & _
             "[PriceLvl27], " & _
             "[PriceLvl28], " & _
             "[PriceLvl29], " & _
             "[PriceLvl30], " & _
             "[ProductCustomText3], " & _
             "[ProductCustomText4], " & _
             "[ProductCustomText5], " & _
             "[ProductReplacementCode1], " & _
             "[ProductReplacementCode2], " & _
             "[ProductMinPrice] " & _
            "FROM [Product] " & _
            "WHERE [ProductID] = @ProductID"

            ' Same connection and transaction rules as GetDataSet: Fill opens a closed
            ' scConnection for the call and leaves an open one open.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15

                cmCommand.Parameters.AddWithValue("@ProductID", intProductID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    dsDataSet = New clsRalbetoDsProduct
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.GetRecord: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        ' This line is reached only when Fill has run, so the result is never Nothing. It is empty
        ' when no row matches the ID.
        Return dsDataSet
    End Function

    'NOTE: If you modify this method, be sure to check and update the GetRecordLike method if necessary.
    ''' <summary>
    ''' Gets a data set from the "Product" data table using the specified parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: Connection object to be used to access the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Transaction object to be used to access the database. If this value is null (Nothing in Visual Basic) then the method is executed outside the scope of a transaction.</param>
    ''' <param name="aspParams">Params() As SqlClient.SqlParameter: The array of parameters used to retrieve records.</param>
    ''' <remarks>If no records are found matching the specified parameters, the result set will not have any rows.</remarks>
    ''' <returns>clsRalbetoDsProduct</returns>
    Friend Shared Function GetRecord( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
       As clsRalbetoDsProduct
        Dim strSQL As String
        Dim dsDataSet As clsRalbetoDsProduct
        ' Holds one condition per parameter, in parameter order.
        Dim aiList As New List(Of String)

        Try
            ' Same column list as GetDataSet. The WHERE clause is built below from the parameters
            ' rather than fixed on ProductID.
            strSQL = "SELECT " & _
             "[ProductID], " & _
             "[ProductPLUCode], " & _
             "[ProductTypeID], " & _
             "[ProductDescription], " & _
             "[ProductPackagingID], " & _
             "[ProductPrice], " & _
             "[PriceLvl1], " & _
             "[PriceLvl2], " & _
             "[PriceLvl3], " & _
             "[PriceLvl4], " & _
             "[PriceLvl5], " & _
             "[PriceLvl6], " & _
             "[PriceLvl7], " & _
             "[PriceLvl8], " & _
             "[PriceLvl9], " & _
             "[PriceLvl10], " & _
             "[PriceLvl11], " & _
             "[PriceLvl12], " & _
             "[PriceLvl13], " & _
             "[PriceLvl14], " & _
             "[PriceLvl15], " & _
             "[PriceLvl16], " & _
             "[PriceLvl17], " & _
             "[PriceLvl18], " & _
             "[PriceLvl19], " & _
             "[PriceLvl20], " & _
             "[ProductInactive], " & _
             "[ProductWeightBased], " & _
             "[ProductEANBarcode], " & _
             "[CyhperType], " & _
             "[CompanyTypeID], " & _
             "[ProductAccountingCode], " & _
             "[ProductTax], " & _
             "[ProductLocationID], " & _
             "[ProductWeight], " & _
             "[ProductTypeOrder], " & _
             "[SpecieCode], " & _
             "[ProductAreaID], " & _
             "[ProductGroupID], " & _
             "[ProductCost], " & _
             "[ProductOrderWarn], " & _
             "[ProductCustomText1], " & _
             "[ProductCustomText2], " & _
             "[ProductCustomerCode], " & _
             "[ProductIsSynch], " & _
             "[PackSizeID], " & _
             "[ProductLastSyncBL], " & _
             "[ProductLastSyncBN], " & _
             "[ProductLastSyncFS], " & _
             "[ProductBrandName], " & _
             "[UnitOfMeasureID], " & _
             "[ProductCurrentQTY], " & _
             "[ProductCurrentWeight], " & _
             "[PriceLvl21], " & _
             "[PriceLvl22], " & _
             "[PriceLvl23], " & _
             "[PriceLvl24], " & _
             "[PriceLvl25], " & _
             "[PriceLvl26], " & _
             "[PriceLvl27], " & _
             "[PriceLvl28], " & _
             "[PriceLvl29], " & _
             "[PriceLvl30], " & _
             "[ProductCustomText3], " & _
             "[ProductCustomText4], " & _
             "[ProductCustomText5], " & _
             "[ProductReplacementCode1], " & _
             "[ProductReplacementCode2], " & _
             "[ProductMinPrice] " & _
            "FROM [Product]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name is checked before the command is built because the text after '@'
                ' becomes the column name. The exception thrown here is caught below and reaches
                ' the caller wrapped in ApplicationException.
                If spParam.ParameterName.StartsWith("@") = False Then _
                  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name is the parameter name with the '@' trimmed, so each parameter
                ' must be named exactly after a Product column. For example, a parameter named
                ' "@ProductTypeID" produces "[ProductTypeID] = @ProductTypeID".
                aiList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Conditions are joined with AND, so a row must match every parameter. Two parameters
            ' "@ProductTypeID" and "@ProductInactive" give " WHERE [ProductTypeID] =
            ' @ProductTypeID AND [ProductInactive] = @ProductInactive". With no parameters, no
            ' WHERE clause is added and every row of the table is returned.
            If aiList.Count > 0 Then strSQL &= " WHERE " & Join(aiList.ToArray, " AND ")

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15

                ' The WHERE text and this collection are built from the same parameter objects, so
                ' names always agree. A SqlParameter can belong to only one command's collection
                ' at a time, so callers must create new parameter objects for each call.
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    dsDataSet = New clsRalbetoDsProduct
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.GetRecord: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        ' The result is never Nothing here. Its table is empty when no row satisfies every
        ' condition.
        Return dsDataSet
    End Function

    'NOTE: If you modify this method, be sure to check and update the GetRecord method if necessary.
    ''' <summary>
    ''' Gets a data set from the "Product" data table using the specified parameters.
    ''' This method treats all string value parameters as "like" parameters. Any other
    ''' type of parameter is treated as an exact match.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: Connection object to be used to access the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Transaction object to be used to access the database. If this value is null (Nothing in Visual Basic) then the method is executed outside the scope of a transaction.</param>
    ''' <param name="aspParams">Params() As SqlClient.SqlParameter: The array of parameters used to retrieve records.</param>
    ''' <remarks>If no records are found matching the specified parameters, the result set will not have any rows.</remarks>
    ''' <returns>clsRalbetoDsProduct</returns>
    Friend Shared Function GetRecordLike( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
       As clsRalbetoDsProduct
        Dim strSQL As String
        Dim dsDataSet As clsRalbetoDsProduct
        Dim aiList As New List(Of String)

        Try
            ' Same column list as GetRecord; only the comparison operator chosen per parameter
            ' differs.
            strSQL = "SELECT " & _
             "[ProductID], " & _
             "[ProductPLUCode], " & _
             "[ProductTypeID], " & _
             "[ProductDescription], " & _
             "[ProductPackagingID], " & _
             "[ProductPrice], " & _
             "[PriceLvl1], " & _
             "[PriceLvl2], " & _
             "[PriceLvl3], " & _
             "[PriceLvl4], " & _
             "[PriceLvl5], " & _
             "[PriceLvl6], " & _
             "[PriceLvl7], " & _
             "[PriceLvl8], " & _
             "[PriceLvl9], " & _
             "[PriceLvl10], " & _
             "[PriceLvl11], " & _
             "[PriceLvl12], " & _
             "[PriceLvl13], " & _
             "[PriceLvl14], " & _
             "[PriceLvl15], " & _
             "[PriceLvl16], " & _
             "[PriceLvl17], " & _
             "[PriceLvl18], " & _
             "[PriceLvl19], " & _
             "[PriceLvl20], " & _
             "[ProductInactive], " & _
             "[ProductWeightBased], " & _
             "[ProductEANBarcode], " & _
             "[CyhperType], " & _
             "[CompanyTypeID], " & _
             "[ProductAccountingCode], " & _
             "[ProductTax], " & _
             "[ProductLocationID], " & _
             "[ProductWeight], " & _
             "[ProductTypeOrder], " & _
             "[SpecieCode], " & _
             "[ProductAreaID], " & _
             "[ProductGroupID], " & _
             "[ProductCost], " & _
             "[ProductOrderWarn], " & _
             "[ProductCustomText1], " & _
             "[ProductCustomText2], " & _
             "[ProductCustomerCode], " & _
             "[ProductIsSynch], " & _
             "[PackSizeID], " & _
             "[ProductLastSyncBL], " & _
             "[ProductLastSyncBN], " & _
             "[ProductLastSyncFS], " & _
             "[ProductBrandName], " & _
             "[UnitOfMeasureID], " & _
             "[ProductCurrentQTY], " & _
             "[ProductCurrentWeight], " & _
             "[PriceLvl21], " & _
             "[PriceLvl22], " & _
             "[PriceLvl23], " & _
             "[PriceLvl24], " & _
             "[PriceLvl25], " & _
             "[PriceLvl26], " & _
             "[PriceLvl27], " & _
             "[PriceLvl28], " & _
             "[PriceLvl29], " & _
             "[PriceLvl30], " & _
             "[ProductCustomText3], " & _
             "[ProductCustomText4], " & _
             "[ProductCustomText5], " & _
             "[ProductReplacementCode1], " & _
             "[ProductReplacementCode2], " & _
             "[ProductMinPrice] " & _
            "FROM [Product]"

            ' Same '@' check as GetRecord. It runs before any connection work, so a bad name fails
            ' without touching the server.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then _
                  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a String value produces LIKE, and the caller supplies any wildcards. A
                ' value of "Beef%" matches every value that starts with "Beef", and a string with
                ' no wildcard behaves like an equality test. Numbers, dates, booleans and DBNull
                ' take the "=" branch.
                If TypeOf spParam.Value Is String Then
                    aiList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aiList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Mixed conditions are joined with AND. For example, "@ProductDescription" = "Beef%"
            ' and "@ProductTypeID" = 3 give " WHERE [ProductDescription] LIKE @ProductDescription
            ' AND [ProductTypeID] = @ProductTypeID".
            If aiList.Count > 0 Then strSQL &= " WHERE " & Join(aiList.ToArray, " AND ")

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15

                ' The same parameter objects supply the values for both LIKE and "=" conditions,
                ' and they cannot be reused on another command.
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    dsDataSet = New clsRalbetoDsProduct
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.GetRecord: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    'NOTE: If you modify this method, be sure to check and update the other Fill method if necessary.
    ''' <summary>
    ''' Fills the specified data set from the "Product" data table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet: The data set.</param>
    ''' <remarks>This method assumes that the data set is of type <c>clsRalbetoDsProduct</c>.</remarks>
    Friend Shared Sub Fill( _
      ByVal dsDataSet As DataSet)
        Dim strSQL As String

        Try
            ' The data set is typed as DataSet, so Fill maps columns to the "Product" table by
            ' name. A set without those columns receives them as new columns.
            strSQL = "SELECT " & _
             "[ProductID], " & _
             "[ProductPLUCode], " & _
             "[ProductTypeID], " & _
             "[ProductDescription], " & _
             "[ProductPackagingID], " & _
             "[ProductPrice], " & _
             "[PriceLvl1], " & _
             "[PriceLvl2], " & _
             "[PriceLvl3], " & _
             "[PriceLvl4], " & _
             "[PriceLvl5], " & _
             "[PriceLvl6], " & _
             "[PriceLvl7], " & _
             "[PriceLvl8], " & _
             "[PriceLvl9], " & _
             "[PriceLvl10], " & _
             "[PriceLvl11], " & _
             "[PriceLvl12], " & _
             "[PriceLvl13], " & _
             "[PriceLvl14], " & _
             "[PriceLvl15], " & _
             "[PriceLvl16], " & _
             "[PriceLvl17], " & _
             "[PriceLvl18], " & _
             "[PriceLvl19], " & _
             "[PriceLvl20], " & _
             "[ProductInactive], " & _
             "[ProductWeightBased], " & _
             "[ProductEANBarcode], " & _
             "[CyhperType], " & _
             "[CompanyTypeID], " & _
             "[ProductAccountingCode], " & _
             "[ProductTax], " & _
             "[ProductLocationID], " & _
             "[ProductWeight], " & _
             "[ProductTypeOrder], " & _
             "[SpecieCode], " & _
             "[ProductAreaID], " & _
             "[ProductGroupID], " & _
             "[ProductCost], " & _
             "[ProductOrderWarn], " & _
             "[ProductCustomText1], " & _
             "[ProductCustomText2], " & _
             "[ProductCustomerCode], " & _
             "[ProductIsSynch], " & _
             "[PackSizeID], " & _
             "[ProductLastSyncBL], " & _
             "[ProductLastSyncBN], " & _
             "[ProductLastSyncFS], " & _
             "[ProductBrandName], " & _
             "[UnitOfMeasureID], " & _
             "[ProductCurrentQTY], " & _
             "[ProductCurrentWeight], " & _
             "[PriceLvl21], " & _
             "[PriceLvl22], " & _
             "[PriceLvl23], " & _
             "[PriceLvl24], " & _
             "[PriceLvl25], " & _
             "[PriceLvl26], " & _
             "[PriceLvl27], " & _
             "[PriceLvl28], " & _
             "[PriceLvl29], " & _
             "[PriceLvl30], " & _
             "[ProductCustomText3], " & _
             "[ProductCustomText4], " & _
             "[ProductCustomText5], " & _
             "[ProductReplacementCode1], " & _
             "[ProductReplacementCode2], " & _
             "[ProductMinPrice] " & _
            "FROM [Product]"

            ' The Fill methods open their own connection from the global RALBETO connection string.
            ' They therefore run outside any transaction the caller holds and take no transaction
            ' argument.
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        ' Fill does not clear the caller's table first. Rows are appended, or
                        ' refreshed in place when the table defines a primary key and a key
                        ' matches. Callers that want only the new result must clear the table
                        ' themselves.
                        daAdapter.Fill(dsDataSet, "Product")
                    End Using
                End Using

                ' The explicit Close runs only on success. If Fill throws, the Using block still
                ' disposes and closes the connection.
                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Sub

    'NOTE: If you modify this method, be sure to check and update the other FillSort method if necessary.
    ''' <summary>
    ''' Fills the specified data set from the "Product" data table using the specified
    ''' sort order.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet: The data set.</param>
    ''' <param name="strOrderBy">String: The sort order for the data rows (e.g. "ColumnA, ColumnB DESC").</param>
    ''' <remarks>This method assumes that the data set is of type <c>clsRalbetoDsProduct</c>.</remarks>
    Friend Shared Sub FillSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String)
        Dim strSQL As String

        Try
            ' The sort text is concatenated into the SQL instead of being passed as a parameter,
            ' so it is checked first. Only a comma-separated list of column names, each with an
            ' optional ASC or DESC, is allowed. "ProductDescription, [ProductPrice] DESC" passes,
            ' while other words or any text containing a quote, semicolon, dash or parenthesis are
            ' rejected. A Nothing value is checked as an empty string.
            If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then _
              Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' Same column list as the other methods. ORDER BY is appended directly after FROM
            ' because this overload has no filter.
            strSQL = "SELECT " & _
             "[ProductID], " & _
             "[ProductPLUCode], " & _
             "[ProductTypeID], " & _
             "[ProductDescription], " & _
             "[ProductPackagingID], " & _
             "[ProductPrice], " & _
             "[PriceLvl1], " & _
             "[PriceLvl2], " & _
             "[PriceLvl3], " & _
             "[PriceLvl4], " & _
             "[PriceLvl5], " & _
             "[PriceLvl6], " & _
             "[PriceLvl7], " & _
             "[PriceLvl8], " & _
             "[PriceLvl9], " & _
             "[PriceLvl10], " & _
             "[PriceLvl11], " & _
             "[PriceLvl12], " & _
             "[PriceLvl13], " & _
             "[PriceLvl14], " & _
             "[PriceLvl15], " & _
             "[PriceLvl16], " & _
             "[PriceLvl17], " & _
             "[PriceLvl18], " & _
             "[PriceLvl19], " & _
             "[PriceLvl20], " & _
             "[ProductInactive], " & _
             "[ProductWeightBased], " & _
             "[ProductEANBarcode], " & _
             "[CyhperType], " & _
             "[CompanyTypeID], " & _
             "[ProductAccountingCode], " & _
             "[ProductTax], " & _
             "[ProductLocationID], " & _
             "[ProductWeight], " & _
             "[ProductTypeOrder], " & _
             "[SpecieCode], " & _
             "[ProductAreaID], " & _
             "[ProductGroupID], " & _
             "[ProductCost], " & _
             "[ProductOrderWarn], " & _
             "[ProductCustomText1], " & _
             "[ProductCustomText2], " & _
             "[ProductCustomerCode], " & _
             "[ProductIsSynch], " & _
             "[PackSizeID], " & _
             "[ProductLastSyncBL], " & _
             "[ProductLastSyncBN], " & _
             "[ProductLastSyncFS], " & _
             "[ProductBrandName], " & _
             "[UnitOfMeasureID], " & _
             "[ProductCurrentQTY], " & _
             "[ProductCurrentWeight], " & _
             "[PriceLvl21], " & _
             "[PriceLvl22], " & _
             "[PriceLvl23], " & _
             "[PriceLvl24], " & _
             "[PriceLvl25], " & _
             "[PriceLvl26], " & _
             "[PriceLvl27], " & _
             "[PriceLvl28], " & _
             "[PriceLvl29], " & _
             "[PriceLvl30], " & _
             "[ProductCustomText3], " & _
             "[ProductCustomText4], " & _
             "[ProductCustomText5], " & _
             "[ProductReplacementCode1], " & _
             "[ProductReplacementCode2], " & _
             "[ProductMinPrice] " & _
            "FROM [Product] " & _
            "ORDER BY " & OrderByTerm(strOrderBy)

            ' Same connection rules as Fill: a connection of its own, outside any caller
            ' transaction, closed by the Using block even on failure.
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Product")
                    End Using
                End Using

                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Sub

    'NOTE: If you modify this method, be sure to check and update the other Fill method if necessary.
    ''' <summary>
    ''' Fills the specified data set from the "Product" data table using the specified
    ''' parameters.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet: The data set.</param>
    ''' <param name="aspParams">SqlParameter(): The array of parameters to be added to the select statement.</param>
    ''' <remarks>This method assumes that the data set is of type <c>clsRalbetoDsProduct</c>.</remarks>
    Friend Shared Sub Fill( _
      ByVal dsDataSet As DataSet, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim aiList As New List(Of String)

        Try
            ' Same column list. Conditions are added below from the parameters in the same way as
            ' GetRecord.
            strSQL = "SELECT " & _
             "[ProductID], " & _
             "[ProductPLUCode], " & _
             "[ProductTypeID], " & _
             "[ProductDescription], " & _
             "[ProductPackagingID], " & _
             "[ProductPrice], " & _
             "[PriceLvl1], " & _
             "[PriceLvl2], " & _
             "[PriceLvl3], " & _
             "[PriceLvl4], " & _
             "[PriceLvl5], " & _
             "[PriceLvl6], " & _
             "[PriceLvl7], " & _
             "[PriceLvl8], " & _
             "[PriceLvl9], " & _
             "[PriceLvl10], " & _
             "[PriceLvl11], " & _
             "[PriceLvl12], " & _
             "[PriceLvl13], " & _
             "[PriceLvl14], " & _
             "[PriceLvl15], " & _
             "[PriceLvl16], " & _
             "[PriceLvl17], " & _
             "[PriceLvl18], " & _
             "[PriceLvl19], " & _
             "[PriceLvl20], " & _
             "[ProductInactive], " & _
             "[ProductWeightBased], " & _
             "[ProductEANBarcode], " & _
             "[CyhperType], " & _
             "[CompanyTypeID], " & _
             "[ProductAccountingCode], " & _
             "[ProductTax], " & _
             "[ProductLocationID], " & _
             "[ProductWeight], " & _
             "[ProductTypeOrder], " & _
             "[SpecieCode], " & _
             "[ProductAreaID], " & _
             "[ProductGroupID], " & _
             "[ProductCost], " & _
             "[ProductOrderWarn], " & _
             "[ProductCustomText1], " & _
             "[ProductCustomText2], " & _
             "[ProductCustomerCode], " & _
             "[ProductIsSynch], " & _
             "[PackSizeID], " & _
             "[ProductLastSyncBL], " & _
             "[ProductLastSyncBN], " & _
             "[ProductLastSyncFS], " & _
             "[ProductBrandName], " & _
             "[UnitOfMeasureID], " & _
             "[ProductCurrentQTY], " & _
             "[ProductCurrentWeight], " & _
             "[PriceLvl21], " & _
             "[PriceLvl22], " & _
             "[PriceLvl23], " & _
             "[PriceLvl24], " & _
             "[PriceLvl25], " & _
             "[PriceLvl26], " & _
             "[PriceLvl27], " & _
             "[PriceLvl28], " & _
             "[PriceLvl29], " & _
             "[PriceLvl30], " & _
             "[ProductCustomText3], " & _
             "[ProductCustomText4], " & _
             "[ProductCustomText5], " & _
             "[ProductReplacementCode1], " & _
             "[ProductReplacementCode2], " & _
             "[ProductMinPrice] " & _
            "FROM [Product]"

            ' Parameter names are checked and turned into "[Column] = @Column" conditions. Every
            ' value, including strings, is compared with "=".
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then _
                  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aiList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Conditions are joined with AND. With no parameters, this loads the whole table, just
            ' like the parameterless Fill.
            If aiList.Count > 0 Then strSQL &= " WHERE " & Join(aiList.ToArray, " AND ")

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15

                    ' Same rule as GetRecord: these parameter objects become owned by this
                    ' command's collection and must not be passed to another call.
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Product")
                    End Using
                End Using

                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Sub

    'NOTE: If you modify this method, be sure to check and update the other FillSort method if necessary.
    ''' <summary>
    ''' Fills the specified data set from the "Product" data table using the specified
    ''' parameters and sort order.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet: The data set.</param>
    ''' <param name="strOrderBy">String: The sort order for the data rows (e.g. "ColumnA, ColumnB DESC").</param>
    ''' <param name="aspParams">SqlParameter(): The array of parameters to be added to the select statement.</param>
    ''' <remarks>This method assumes that the data set is of type <c>clsRalbetoDsProduct</c>.</remarks>
    Friend Shared Sub FillSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim aiList As New List(Of String)

        Try
            ' The same check as the other FillSort. It runs before any SQL is built, so a rejected
            ' sort order never reaches the server. The exception is caught below and rethrown as
            ' ApplicationException with the method prefix.
            If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then _
              Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' Same column list. Filters come first and the validated ORDER BY is appended last.
            strSQL = "SELECT " & _
             "[ProductID], " & _
             "[ProductPLUCode], " & _
             "[ProductTypeID], " & _
             "[ProductDescription], " & _
             "[ProductPackagingID], " & _
             "[ProductPrice], " & _
             "[PriceLvl1], " & _
             "[PriceLvl2], " & _
             "[PriceLvl3], " & _
             "[PriceLvl4], " & _
             "[PriceLvl5], " & _
             "[PriceLvl6], " & _
             "[PriceLvl7], " & _
             "[PriceLvl8], " & _
             "[PriceLvl9], " & _
             "[PriceLvl10], " & _
             "[PriceLvl11], " & _
             "[PriceLvl12], " & _
             "[PriceLvl13], " & _
             "[PriceLvl14], " & _
             "[PriceLvl15], " & _
             "[PriceLvl16], " & _
             "[PriceLvl17], " & _
             "[PriceLvl18], " & _
             "[PriceLvl19], " & _
             "[PriceLvl20], " & _
             "[ProductInactive], " & _
             "[ProductWeightBased], " & _
             "[ProductEANBarcode], " & _
             "[CyhperType], " & _
             "[CompanyTypeID], " & _
             "[ProductAccountingCode], " & _
             "[ProductTax], " & _
             "[ProductLocationID], " & _
             "[ProductWeight], " & _
             "[ProductTypeOrder], " & _
             "[SpecieCode], " & _
             "[ProductAreaID], " & _
             "[ProductGroupID], " & _
             "[ProductCost], " & _
             "[ProductOrderWarn], " & _
             "[ProductCustomText1], " & _
             "[ProductCustomText2], " & _
             "[ProductCustomerCode], " & _
             "[ProductIsSynch], " & _
             "[PackSizeID], " & _
             "[ProductLastSyncBL], " & _
             "[ProductLastSyncBN], " & _
             "[ProductLastSyncFS], " & _
             "[ProductBrandName], " & _
             "[UnitOfMeasureID], " & _
             "[ProductCurrentQTY], " & _
             "[ProductCurrentWeight], " & _
             "[PriceLvl21], " & _
             "[PriceLvl22], " & _
             "[PriceLvl23], " & _
             "[PriceLvl24], " & _
             "[PriceLvl25], " & _
             "[PriceLvl26], " & _
             "[PriceLvl27], " & _
             "[PriceLvl28], " & _
             "[PriceLvl29], " & _
             "[PriceLvl30], " & _
             "[ProductCustomText3], " & _
             "[ProductCustomText4], " & _
             "[ProductCustomText5], " & _
             "[ProductReplacementCode1], " & _
             "[ProductReplacementCode2], " & _
             "[ProductMinPrice] " & _
            "FROM [Product]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then _
                  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same naming rule as GetRecord: "@ProductGroupID" produces "[ProductGroupID] =
                ' @ProductGroupID".
                aiList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Conditions are joined with AND before ORDER BY is appended. With no parameters, only
            ' the sort applies.
            If aiList.Count > 0 Then strSQL &= " WHERE " & Join(aiList.ToArray, " AND ")

            ' ORDER BY has to follow the WHERE clause, so it is appended only after all filter
            ' conditions have been added.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15

                    ' The parameters become owned by this command, so callers must build new ones
                    ' for each call.
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Product")
                    End Using
                End Using

                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Sub

    'NOTE: If you modify this method, be sure to check and update the Fill method if necessary.
    ''' <summary>
    ''' Fills the specified data set from the "Product" data table using the specified
    ''' parameters. This method treats all string value parameters as "like" parameters.
    ''' Any other type of parameter is treated as an exact match.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet: The data set.</param>
    ''' <param name="aspParams">SqlParameter(): The array of parameters to be added to the select statement.</param>
    ''' <remarks>This method assumes that the data set is of type <c>clsRalbetoDsProduct</c>.</remarks>
    Friend Shared Sub FillLike( _
      ByVal dsDataSet As DataSet, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim aiList As New List(Of String)

        Try
            ' Same column list as FillLike's counterpart GetRecordLike; the two build their
            ' conditions the same way.
            strSQL = "SELECT " & _
             "[ProductID], " & _
             "[ProductPLUCode], " & _
             "[ProductTypeID], " & _
             "[ProductDescription], " & _
             "[ProductPackagingID], " & _
             "[ProductPrice], " & _
             "[PriceLvl1], " & _
             "[PriceLvl2], " & _
             "[PriceLvl3], " & _
             "[PriceLvl4], " & _
             "[PriceLvl5], " & _
             "[PriceLvl6], " & _
             "[PriceLvl7], " & _
             "[PriceLvl8], " & _
             "[PriceLvl9], " & _
             "[PriceLvl10], " & _
             "[PriceLvl11], " & _
             "[PriceLvl12], " & _
             "[PriceLvl13], " & _
             "[PriceLvl14], " & _
             "[PriceLvl15], " & _
             "[PriceLvl16], " & _
             "[PriceLvl17], " & _
             "[PriceLvl18], " & _
             "[PriceLvl19], " & _
             "[PriceLvl20], " & _
             "[ProductInactive], " & _
             "[ProductWeightBased], " & _
             "[ProductEANBarcode], " & _
             "[CyhperType], " & _
             "[CompanyTypeID], " & _
             "[ProductAccountingCode], " & _
             "[ProductTax], " & _
             "[ProductLocationID], " & _
             "[ProductWeight], " & _
             "[ProductTypeOrder], " & _
             "[SpecieCode], " & _
             "[ProductAreaID], " & _
             "[ProductGroupID], " & _
             "[ProductCost], " & _
             "[ProductOrderWarn], " & _
             "[ProductCustomText1], " & _
             "[ProductCustomText2], " & _
             "[ProductCustomerCode], " & _
             "[ProductIsSynch], " & _
             "[PackSizeID], " & _
             "[ProductLastSyncBL], " & _
             "[ProductLastSyncBN], " & _
             "[ProductLastSyncFS], " & _
             "[ProductBrandName], " & _
             "[UnitOfMeasureID], " & _
             "[ProductCurrentQTY], " & _
             "[ProductCurrentWeight], " & _
             "[PriceLvl21], " & _
             "[PriceLvl22], " & _
             "[PriceLvl23], " & _
             "[PriceLvl24], " & _
             "[PriceLvl25], " & _
             "[PriceLvl26], " & _
             "[PriceLvl27], " & _
             "[PriceLvl28], " & _
             "[PriceLvl29], " & _
             "[PriceLvl30], " & _
             "[ProductCustomText3], " & _
             "[ProductCustomText4], " & _
             "[ProductCustomText5], " & _
             "[ProductReplacementCode1], " & _
             "[ProductReplacementCode2], " & _
             "[ProductMinPrice] " & _
            "FROM [Product]"

            ' The '@' check runs before any connection is opened, so a bad name fails without a
            ' round trip to the server.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then _
                  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The same rule as GetRecordLike: a String value produces LIKE with wildcards
                ' supplied by the caller, and every other value type compares with "=".
                If TypeOf spParam.Value Is String Then
                    aiList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aiList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND. With no parameters, the whole table is loaded into
            ' the caller's set.
            If aiList.Count > 0 Then strSQL &= " WHERE " & Join(aiList.ToArray, " AND ")

            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 15

                    ' The same objects supply the values for LIKE and "=" conditions and cannot be
                    ' attached to another command afterwards.
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        ' Fill appends to or refreshes the caller's existing rows; it does not
                        ' replace them.
                        daAdapter.Fill(dsDataSet, "Product")
                    End Using
                End Using

                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#End Region

End Class

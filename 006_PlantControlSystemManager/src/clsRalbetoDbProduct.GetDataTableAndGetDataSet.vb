' Reads rows of the Product table into the typed table clsRalbetoDtProduct or the typed data set
' clsRalbetoDsProduct through a set of shared functions. Each call opens its own connection from
' Connection.RalbetoConnectionString and runs a SELECT with the same fixed column list and a
' 15-second timeout. It then fills a new result object with a SqlDataAdapter and closes the
' connection, so no state is kept between calls. Filters come either from a product ID bound as
' @ProductID, or from caller SqlParameters whose names, without the "@", become column names in an
' AND-joined WHERE clause; the Like variants compare string values with LIKE. Sort variants append
' caller ORDER BY text only after it matches SortListPattern, and every failure except a thread
' abort reaches the caller as an ApplicationException that wraps the original error.
Option Strict On
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region " Data Access "

	''' <summary>
	''' Get data for Product
	''' </summary>
	''' <param name="intProductID"></param>
	''' <returns>clsRalbetoDtProduct</returns>
    Friend Shared Function GetDataTable(ByVal intProductID As Integer) As clsRalbetoDtProduct
        Try
            ' The same column list is written out again in every function of this file, so adding
            ' or dropping a column means editing each copy to keep all results in the same shape.
            Dim sql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID"

            Using RalbetoConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened before the adapter runs, so Fill finds it open and
                ' leaves it open instead of opening and closing it itself; the Using block
                ' disposes it even when Fill throws.
                RalbetoConnection.Open()

                Using RalbetoCommand As New SqlClient.SqlCommand(sql, RalbetoConnection)
                    ' CommandTimeout counts seconds and replaces the 30-second ADO.NET default, so
                    ' a query running longer than 15 seconds fails with a SqlException that the
                    ' catch below wraps.
                    RalbetoCommand.CommandTimeout = 15
                    ' AddWithValue infers an int parameter from the Integer, so the ID is sent as
                    ' a bound value and never pasted into the SQL text; 42 gives WHERE [ProductID]
                    ' = @ProductID with @ProductID = 42.
                    RalbetoCommand.Parameters.AddWithValue("@ProductID", intProductID)

                    ' Execute query.
                    Using RalbetoDataAdapter As New SqlClient.SqlDataAdapter(RalbetoCommand)
                        ' The result is created before Fill, so an ID with no matching row returns
                        ' an empty table rather than Nothing.
                        GetDataTable = New clsRalbetoDtProduct()
                        ' Fill(DataTable) loads the single result set into the new typed table;
                        ' because the table starts empty, no earlier rows are mixed in.
                        RalbetoDataAdapter.Fill(GetDataTable)
                    End Using
                End Using

                RalbetoConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            ' A thread abort is rethrown unchanged so the wrapper below does not report it as a
            ' data-access error.
            Throw
        Catch ex As Exception
            ' Every other failure, such as a failed open, a timeout or an unknown column, is
            ' wrapped with the method and table name prefixed to the message, and the original is
            ' kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Get data for Product, sorted
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="intProductID"></param>
    ''' <returns>clsRalbetoDtProduct</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intProductID As Integer) As clsRalbetoDtProduct
        Try
            ' The sort text is pasted into the SQL, so it may hold only column names, each with
            ' an optional ASC or DESC. "[ProductDescription] DESC, ProductID" passes. Text with a
            ' semicolon, quote, dash or parenthesis is refused. An empty string fails because the
            ' pattern needs at least one character, and Nothing makes Regex.IsMatch throw. Either
            ' way the caller gets the ApplicationException below, not an ArgumentException.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ArgumentException("Invalid sort expression.", "strOrderBy")
            ' The ID filter is the same as in GetDataTable, with the checked sort text added after
            ' ORDER BY; "ProductDescription DESC" ends the query with WHERE [ProductID] =
            ' @ProductID ORDER BY ProductDescription DESC.
            Dim sql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID ORDER BY " & strOrderBy

            Using RalbetoConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                RalbetoConnection.Open()

                Using RalbetoCommand As New SqlClient.SqlCommand(sql, RalbetoConnection)
                    RalbetoCommand.CommandTimeout = 15
                    ' Only the sort text is concatenated; the ID is still bound as a parameter.
                    RalbetoCommand.Parameters.AddWithValue("@ProductID", intProductID)

                    ' Execute query.
                    Using RalbetoDataAdapter As New SqlClient.SqlDataAdapter(RalbetoCommand)
                        GetDataTableSort = New clsRalbetoDtProduct()
                        ' Rows arrive in the order given by strOrderBy, and the typed table keeps
                        ' that order.
                        RalbetoDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using

                RalbetoConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

	''' <summary>
	''' Get data for Product
	''' </summary>
	''' <returns>clsRalbetoDsProduct</returns>
    Friend Shared Function GetDataSet() As clsRalbetoDsProduct
        Try
            ' With no WHERE clause, every row of Product is read in one round trip, so the size of
            ' the result grows with the table.
            Dim sql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

            Using RalbetoConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                RalbetoConnection.Open()

                Using RalbetoCommand As New SqlClient.SqlCommand(sql, RalbetoConnection)
                    ' No parameters are added because this SQL text has no placeholders.
                    RalbetoCommand.CommandTimeout = 15

                    ' Execute query.
                    Using RalbetoDataAdapter As New SqlClient.SqlDataAdapter(RalbetoCommand)
                        GetDataSet = New clsRalbetoDsProduct()
                        ' Fill(DataSet, "Product") loads the rows into the data set's table named
                        ' "Product", using the typed data set's table of that name if it defines
                        ' one and otherwise creating it.
                        RalbetoDataAdapter.Fill(GetDataSet, "Product")
                    End Using
                End Using

                RalbetoConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped message carries the original error text after the method and table name,
            ' with the original exception as InnerException.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Get data for Product, sorted
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <returns>clsRalbetoDsProduct</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsProduct
        Try
            ' The sort text is checked before any connection is opened, so refused text costs no
            ' database round trip.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ArgumentException("Invalid sort expression.", "strOrderBy")
            ' "ProductTypeOrder, ProductDescription" gives ... FROM [Product] ORDER BY
            ' ProductTypeOrder, ProductDescription over the whole table.
            Dim sql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] ORDER BY " & strOrderBy

            Using RalbetoConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                RalbetoConnection.Open()

                Using RalbetoCommand As New SqlClient.SqlCommand(sql, RalbetoConnection)
                    RalbetoCommand.CommandTimeout = 15

                    ' Execute query.
                    Using RalbetoDataAdapter As New SqlClient.SqlDataAdapter(RalbetoCommand)
                        GetDataSetSort = New clsRalbetoDsProduct()
                        ' The sorted rows go into the "Product" table of a new data set, as in the
                        ' unsorted overload.
                        RalbetoDataAdapter.Fill(GetDataSetSort, "Product")
                    End Using
                End Using

                RalbetoConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

	''' <summary>
	''' Get data for Product
	''' </summary>
	''' <param name="aspParams"></param>
	''' <returns>clsRalbetoDsProduct</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProduct
        Try
            ' One condition text per caller parameter is collected here and joined into the WHERE
            ' clause after the loop.
            Dim asCriteria As New List(Of String)

            Dim sql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
            ' An empty array adds nothing, so no WHERE clause is written and the whole table is
            ' read; passing Nothing for the array makes For Each throw, and that error is wrapped
            ' below.
            For Each spParam As SqlParameter In aspParams
                ' The check is needed because each condition uses the parameter name both as the
                ' column source and as the placeholder. This exception is caught by the method's
                ' own catch and wrapped, so the caller sees the GetDataSet prefix followed by this
                ' message.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips "@" from both ends, so "@ProductGroupID" becomes "[ProductGroupID] =
                ' @ProductGroupID"; each parameter name must therefore match a Product column,
                ' while its value stays bound.
                asCriteria.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            If asCriteria.Count > 0 Then
                ' Join puts " AND " between conditions, so @ProductTypeID and @ProductInactive
                ' give " WHERE [ProductTypeID] = @ProductTypeID AND [ProductInactive] =
                ' @ProductInactive", and a row must satisfy every condition.
                sql &= " WHERE " & Join(asCriteria.ToArray(), " AND ")
            End If

            Using RalbetoConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                RalbetoConnection.Open()

                Using RalbetoCommand As New SqlClient.SqlCommand(sql, RalbetoConnection)
                    RalbetoCommand.CommandTimeout = 15
                    ' AddRange attaches the caller's own SqlParameter objects to this command, and
                    ' ADO.NET lets a SqlParameter belong to only one parameter collection at a
                    ' time, so the same instances cannot be handed to a second command.
                    RalbetoCommand.Parameters.AddRange(aspParams)

                    ' Execute query.
                    Using RalbetoDataAdapter As New SqlClient.SqlDataAdapter(RalbetoCommand)
                        GetDataSet = New clsRalbetoDsProduct()
                        ' Only rows that meet every condition reach the "Product" table of the new
                        ' data set; no match leaves that table empty.
                        RalbetoDataAdapter.Fill(GetDataSet, "Product")
                    End Using
                End Using

                RalbetoConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Get data for Product, sorted
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsRalbetoDsProduct</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProduct
        Try
            Dim asCriteria As New List(Of String)

            Dim sql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
            ' The WHERE clause is built the same way as in the unsorted parameter overload.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asCriteria.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            If asCriteria.Count > 0 Then
                sql &= " WHERE " & Join(asCriteria.ToArray(), " AND ")
            End If
            ' The sort check runs after the WHERE clause is built, so a parameter name without "@"
            ' is reported before a bad sort text; both reach the caller wrapped.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ArgumentException("Invalid sort expression.", "strOrderBy")
            ' ORDER BY must follow WHERE; @ProductGroupID with "ProductDescription" gives ...
            ' WHERE [ProductGroupID] = @ProductGroupID ORDER BY ProductDescription.
            sql &= " ORDER BY " & strOrderBy

            Using RalbetoConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                RalbetoConnection.Open()

                Using RalbetoCommand As New SqlClient.SqlCommand(sql, RalbetoConnection)
                    RalbetoCommand.CommandTimeout = 15
                    ' The caller's parameters are bound to the placeholders that the loop wrote
                    ' into the WHERE clause.
                    RalbetoCommand.Parameters.AddRange(aspParams)

                    ' Execute query.
                    Using RalbetoDataAdapter As New SqlClient.SqlDataAdapter(RalbetoCommand)
                        GetDataSetSort = New clsRalbetoDsProduct()
                        ' The filtered rows go into the "Product" table in the order given by
                        ' strOrderBy.
                        RalbetoDataAdapter.Fill(GetDataSetSort, "Product")
                    End Using
                End Using

                RalbetoConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

	''' <summary>
	''' Get LIKE data for Product
	''' </summary>
	''' <param name="aspParams"></param>
	''' <returns>clsRalbetoDsProduct</returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProduct
        Try
            Dim asCriteria As New List(Of String)

            Dim sql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on SqlDbType, so a String
                ' value gives LIKE and anything else, including Nothing or DBNull.Value, gives
                ' "=".
                If TypeOf spParam.Value Is String Then
                    ' LIKE treats % and _ in the value as wildcards, so "Beef%" for
                    ' @ProductDescription matches descriptions that start with Beef, while a value
                    ' with no wildcard characters matches only the whole text.
                    asCriteria.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, booleans and dates are compared for equality, so @ProductInactive
                    ' set to False gives "[ProductInactive] = @ProductInactive".
                    asCriteria.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            If asCriteria.Count > 0 Then
                ' "%steak%" for @ProductDescription and 3 for @ProductTypeID give " WHERE
                ' [ProductDescription] LIKE @ProductDescription AND [ProductTypeID] =
                ' @ProductTypeID".
                sql &= " WHERE " & Join(asCriteria.ToArray(), " AND ")
            End If

            Using RalbetoConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                RalbetoConnection.Open()

                Using RalbetoCommand As New SqlClient.SqlCommand(sql, RalbetoConnection)
                    RalbetoCommand.CommandTimeout = 15
                    ' Wildcards travel inside the bound values; the SQL text holds only the
                    ' placeholders.
                    RalbetoCommand.Parameters.AddRange(aspParams)

                    ' Execute query.
                    Using RalbetoDataAdapter As New SqlClient.SqlDataAdapter(RalbetoCommand)
                        GetDataSetLike = New clsRalbetoDsProduct()
                        ' Matching rows go into the "Product" table of a new data set; no match
                        ' leaves that table empty.
                        RalbetoDataAdapter.Fill(GetDataSetLike, "Product")
                    End Using
                End Using

                RalbetoConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Get data for Product, sorted
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="aspParams"></param>
    ''' <returns>clsRalbetoDsProduct</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProduct
        Try
            Dim asCriteria As New List(Of String)

            Dim sql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in GetDataSetLike, a String value gives LIKE and every other value, including
                ' Nothing, gives equality.
                If TypeOf spParam.Value Is String Then
                    asCriteria.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            If asCriteria.Count > 0 Then
                sql &= " WHERE " & Join(asCriteria.ToArray(), " AND ")
            End If
            ' As in the other sorted parameter overload, parameter names are checked in the loop
            ' before the sort text is checked here.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ArgumentException("Invalid sort expression.", "strOrderBy")
            ' A LIKE filter with the sort "ProductDescription" ends the query with ... LIKE
            ' @ProductDescription ORDER BY ProductDescription.
            sql &= " ORDER BY " & strOrderBy

            Using RalbetoConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                RalbetoConnection.Open()

                Using RalbetoCommand As New SqlClient.SqlCommand(sql, RalbetoConnection)
                    RalbetoCommand.CommandTimeout = 15
                    RalbetoCommand.Parameters.AddRange(aspParams)

                    ' Execute query.
                    Using RalbetoDataAdapter As New SqlClient.SqlDataAdapter(RalbetoCommand)
                        GetDataSetLikeSort = New clsRalbetoDsProduct()
                        ' The filtered rows are stored in the "Product" table in the requested
                        ' order.
                        RalbetoDataAdapter.Fill(GetDataSetLikeSort, "Product")
                    End Using
                End Using

                RalbetoConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

	''' <summary>
	''' Get data by primary or unique key(s) for Product
	''' </summary>
	''' <param name="intProductID"></param>
	''' <returns>clsRalbetoDsProduct</returns>
    Friend Shared Function GetDataSet(ByVal intProductID As Integer) As clsRalbetoDsProduct
        ' This runs the same query as GetDataTable but returns a data set; an Integer argument
        ' selects this overload because an Integer cannot stand for the SqlParameter ParamArray.
        Try
            Dim sql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID"

            Using RalbetoConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                RalbetoConnection.Open()

                Using RalbetoCommand As New SqlClient.SqlCommand(sql, RalbetoConnection)
                    RalbetoCommand.CommandTimeout = 15
                    ' The ID is bound as an int value, and a missing ID leaves the "Product" table
                    ' empty.
                    RalbetoCommand.Parameters.AddWithValue("@ProductID", intProductID)

                    ' Execute query.
                    Using RalbetoDataAdapter As New SqlClient.SqlDataAdapter(RalbetoCommand)
                        GetDataSet = New clsRalbetoDsProduct()
                        ' Naming the table "Product" makes this result match the shape of the
                        ' other GetDataSet overloads.
                        RalbetoDataAdapter.Fill(GetDataSet, "Product")
                    End Using
                End Using

                RalbetoConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures are wrapped the same way as in the other overloads, with the original kept
            ' as InnerException.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class

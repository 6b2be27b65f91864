Option Explicit On
Option Strict On
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbProduct

    'Summary
    ' Fills passed DataSet with rows from Product table having status that matches the passed filters. Returns rows ordered according to passed order by.
    ' Fills table Product in passed DataSet.
    'Parameters
    ' dsDataSet - DataSet in which to fill table
    ' strOrderBy - An SQL ORDER BY statement, i.e. "[ColumnName] ASC"
    ' aspParams - An array of SqlParameters for the SqlCommand
    'Return Value
    ' None.

    Friend Overloads Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams As SqlParameter())

        Try
            Dim strSql As String
            Dim strWhere As List(Of String) = New List(Of String)()
            'command string
            strSql = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
            ' Each parameter name doubles as the column name, with every leading and trailing '@'
            ' trimmed, so "@ProductPLUCode" filters [ProductPLUCode]. The name must equal a column
            ' of Product or the statement fails. Passing Nothing instead of an array fails here
            ' and is wrapped below.
            For Each p As SqlParameter In aspParams
                'verify parameter name begins with '@'
                If Not p.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the caller receives it wrapped in a second
                    ' ApplicationException, with this one as InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' A String value is matched with LIKE, so the caller supplies any % or _
                ' wildcards. For example, @ProductDescription = "Beef%" becomes
                ' [ProductDescription] LIKE @ProductDescription and matches every description
                ' starting with Beef. A string without wildcards matches as a plain value. Any
                ' other type uses =. That includes DBNull, and = against NULL matches no row under
                ' the default ANSI_NULLS setting.
                If TypeOf p.Value Is String Then
                    'use LIKE for string values
                    strWhere.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    'use = for all other values
                    strWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE, and every row of Product is returned. With
            ' several, the conditions are joined with AND, e.g. " WHERE [ProductPLUCode] LIKE
            ' @ProductPLUCode AND [ProductTypeID] = @ProductTypeID".
            If strWhere.Count > 0 Then
                'at least one where condition, build where clause
                strSql += " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            ' strOrderBy is appended as SQL text, not as a parameter, so it must be a valid ORDER
            ' BY list such as "[ProductDescription] ASC".
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)
            ' This overload owns its connection: it is opened here and closed before returning.
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                ' The aspParams objects are added to this command's collection. A SqlParameter can
                ' belong to only one collection at a time, so passing one still held by another
                ' SqlCommand raises ArgumentException.
                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    ' This sets a 15 second limit, shorter than the ADO.NET default of 30. A slow
                    ' query raises SqlException, which is wrapped below.
                    cmCommand.CommandTimeout = 15
                    'add user parameters
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' Rows are added to any existing "Product" table rather than replacing it.
                        ' If that table has a primary key, matching rows are refreshed; otherwise
                        ' a second call adds the same rows again.
                        daAdapter.Fill(dsDataSet, "Product")
                    End Using
                End Using
                ' Dispose at End Using also closes the connection, so it is released even when
                ' Fill throws before this line.
                cnConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not turned into an
            ' ApplicationException by the general handler below.
            Throw
        Catch ex As Exception
            ' All overloads report failures this way, including timeouts and SQL errors. The
            ' original exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex)
        End Try
    End Sub

    'Summary
    ' Fills passed DataSet with rows from Product table having matching ProductID.
    'Parameters
    ' dsDataSet - Dataset in which to fill table
    ' intProductID - Specifies which row to return
    'Return Values
    ' None. 
    Friend Shared Sub Fill(dsDataSet As DataSet, _
                     intProductID As Integer)

        ' This loads at most the rows whose ProductID equals intProductID. An unknown ID,
        ' including zero, adds no rows and raises no error.
        Const SQL As String = _
           "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID"
        Try
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(SQL, cnConnection)
                    cmCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer argument, matching the =
                    ' comparison on [ProductID].
                    cmCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Product")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & _
                ex.Message, ex)
        End Try

    End Sub

    'Summary
    ' Fills passed DataSet with rows from Product table having matching ProductID. Returns rows ordered according to passed order by.
    'Parameters
    ' dsDataSet - Dataset in which to fill table
    ' strOrderBy - An SQL ORDER BY statement, i.e. "ColumnName ASC"
    ' intProductID - Specifies which row to return
    'Return Values
    ' None. 
    Friend Shared Sub FillSort(dsDataSet As DataSet, _
                     strOrderBy As String, _
                     intProductID As Integer)

        ' strOrderBy follows the WHERE clause as raw SQL text. An empty value leaves the rows
        ' unsorted.
        Dim strSql As String = _
           "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID ORDER BY " & OrderByTerm(strOrderBy)
        Try
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Product")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & _
                ex.Message, ex)
        End Try

    End Sub

    'Summary
    ' Fills passed DataSet with rows from Product table.
    'Parameters
    ' dsDataSet - Dataset in which to fill table
    ' scConnection - Open SqlConnection object on which to do retrieval 
    'Return Values
    ' None
    Friend Shared Sub Fill(dsDataSet As DataSet, _
                           scConnection As SqlConnection)

        ' This loads every row of Product with no filter, on the caller's connection.
        Dim strSql As String = _
           "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
        Try
            ' The connection is neither opened nor closed here, so ownership stays with the
            ' caller. SqlDataAdapter.Fill opens a closed connection for the call and closes it
            ' again, leaving its state as it found it.
            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ' Fills passed DataSet with rows from Product table. Returns row ordered according to passed orderby.
    'Parameters
    ' dsDataSet - Dataset in which to fill table
    ' strOrderBy - An SQL ORDER BY statement, i.e. "ColumnName ASC"
    ' scConnection - Open SqlConnection object on which to do retrieval 
    'Return Values
    ' None
    Friend Shared Sub FillSort(dsDataSet As DataSet, _
                               strOrderBy As String, _
                               scConnection As SqlConnection)

        ' This loads every row of Product, sorted by strOrderBy, on the caller's connection.
        ' strOrderBy must be a valid ORDER BY list.
        Dim strSql As String = _
           "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] ORDER BY " & OrderByTerm(strOrderBy)
        Try
            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & _
                ex.Message, ex)
        End Try

    End Sub

    'Summary
    ' Fills passed DataSet with rows from Product table having status that matches the passed filters.
    'Parameters
    ' dsDataSet - Dataset in which to fill table
    ' scConnection - Open SqlConnection object on which to do retrieval 
    'Return Values
    ' None
    Friend Shared Sub Fill(dsDataSet As DataSet, _
                                     scConnection As SqlConnection, _
                                     ByVal ParamArray aspParams As SqlParameter())

        ' Unlike FillLike, every value here is compared with =, including strings, so % or _ in a
        ' value is matched literally. The parameters must also follow the '@' plus column-name
        ' rule.
        Try

            Dim strSql As String
            Dim strWhere As List(Of String) = New List(Of String)()
            'command string
            strSql = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
            For Each p As SqlParameter In aspParams
                'verify parameter name begins with '@'
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                'use = for all values
                strWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            ' No parameters means no WHERE, and all rows are loaded.
            If strWhere.Count > 0 Then
                'at least one where condition, build where clause
                strSql += " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            ' The caller's connection is used as passed and is left open after the call.
            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                'add user parameters
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & _
                ex.Message, ex)
        End Try

    End Sub

    'Summary
    ' Fills passed DataSet with rows from Product table having status that matches the passed filters. Returns rows ordered according to passed order by.
    'Parameters
    ' dsDataSet - Dataset in which to fill table
    ' strOrderBy - An SQL ORDER BY statement, i.e. "ColumnName ASC"
    ' scConnection - Open SqlConnection object on which to do retrieval 
    'Return Values
    ' None
    Friend Shared Sub FillSort(dsDataSet As DataSet, _
                                         strOrderBy As String, _
                                         scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams As SqlParameter())

        ' This combines the equality-only filter of Fill with a raw ORDER BY. An empty aspParams
        ' returns the whole table sorted.
        Try

            Dim strSql As String
            Dim strWhere As List(Of String) = New List(Of String)()
            'command string
            strSql = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
            For Each p As SqlParameter In aspParams
                'verify parameter name begins with '@'
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                'use = for all values
                strWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            If strWhere.Count > 0 Then
                'at least one where condition, build where clause
                strSql += " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            ' The order clause is added after the WHERE clause, as SQL requires. Reversing these
            ' two steps would produce an invalid statement.
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                'add user parameters
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & _
                ex.Message, ex)
        End Try

    End Sub

    'Summary
    ' Fills passed DataSet with rows from Product table having status that matches the passed filters.
    'Parameters
    ' dsDataSet - Dataset in which to fill table
    ' scConnection - Open SqlConnection object on which to do retrieval 
    'Return Values
    ' None
    Friend Shared Sub FillLike(dsDataSet As DataSet, _
                                         scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams As SqlParameter())

        ' This does the same as FillLike with its own connection, but runs on the caller's
        ' connection and adds no ORDER BY, so row order is whatever the server returns.
        Try

            Dim strSql As String
            Dim strWhere As List(Of String) = New List(Of String)()
            'command string
            strSql = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
            For Each p As SqlParameter In aspParams
                'verify parameter name begins with '@'
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' String values use LIKE and other values use =, as in FillLikeSort. A DBNull
                ' value matches no row.
                If TypeOf p.Value Is String Then
                    'use LIKE for string values
                    strWhere.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    'use = for all other values
                    strWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                'at least one where condition, build where clause
                strSql += " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                'add user parameters
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & _
                ex.Message, ex)
        End Try

    End Sub

    'Summary
    ' Fills passed DataSet with rows from Product table having status that matches the passed filters. Returns rows ordered according to passed order by.
    'Parameters
    ' dsDataSet - Dataset in which to fill table
    ' strOrderBy - An SQL ORDER BY statement, i.e. "ColumnName ASC"
    ' scConnection - Open SqlConnection object on which to do retrieval 
    'Return Values
    ' None
    Friend Overloads Shared Sub FillLikeSort(dsDataSet As DataSet, _
                                             strOrderBy As String, _
                                             scConnection As SqlConnection, _
                                             ByVal ParamArray aspParams As SqlParameter())

        ' This is the caller-connection form of FillLikeSort. It follows the same filter rules:
        ' strings use LIKE, everything else uses =, and column names come from the parameter
        ' names.
        Try

            Dim strSql As String
            Dim strWhere As List(Of String) = New List(Of String)()
            'command string
            strSql = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
            For Each p As SqlParameter In aspParams
                'verify parameter name begins with '@'
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                If TypeOf p.Value Is String Then
                    'use LIKE for string values
                    strWhere.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    'use = for all other values
                    strWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                'at least one where condition, build where clause
                strSql += " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            ' strOrderBy is appended as SQL text after the WHERE clause, if there is one.
            strSql += " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 15
                'add user parameters
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ' Rows are added to any existing "Product" table, so clear it first if a fresh
                    ' result is needed and the table has no primary key.
                    daAdapter.Fill(dsDataSet, "Product")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProduct.Fill: Error retrieving data from table ""Product"": " & _
                ex.Message, ex)
        End Try

    End Sub

End Class

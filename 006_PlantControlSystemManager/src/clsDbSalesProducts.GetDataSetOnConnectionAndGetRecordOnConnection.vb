Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSalesProducts

#Region " Methods - Find - Type Safe Datasets "

#Region " Find: Sut "

    ' *********************************************************************************
    '  Find Methods: Type Safe DataSets
    ' 
    '  Parameterised queries with an arbitrary list of parameters.
    '
    '  Find<sutWhatParameterProper(s)>(...)
    '      Parameter order with the DB key/index fields first (if any), then parameters
    '      will be in the same order as they appear in the stored procedure in the DB.
    '      Note that the number and names of the parameters returned in the Dataset 
    '      will match the parameters appearing in the stored procedure.
    ' 
    ' *********************************************************************************

    ''' <summary>
    ''' Retrieve an arbitrary list of rows in a type safe Dataset using an arbitrary list of parameters.
    ''' </summary>
    ''' <param name="strOrderBy">A string Return order by clause (without "ORDER BY")</param>
    ''' <param name="scConnection">A connection to pass</param>
    ''' <param name="aspParams">An array of sql parameters to match against the columns. 
    ''' Format is: New SqlParameter("@ColumnName", Value)</param>
    ''' <returns>A type safe Dataset</returns>
    ''' <remarks>May throw an aaplication exception</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
            , ByVal scConnection As SqlConnection _
            , ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesProducts

        ' Exact-match filter on any mix of columns, followed by a checked ORDER BY. The result is
        ' a filled clsDsSalesProducts that may be empty; it is never Nothing unless an exception
        ' is thrown.
        Dim strSQL As String                ' The sql sting
        Dim aspParam As SqlParameter        ' For each sql parameter
        Dim lstWhere As New List(Of String) ' A larray of where clauses

        ' Set up the fields in a safe list   
        Try

            ' SQL Query
            strSQL = _
                "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode]" _
                & ", [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity]" _
                & ", [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg]" _
                & ", [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice]" _
                & ", [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID]" _
                & ", [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID]" _
                & ", [PosKitItemID], [PosKitID], [Notes]" _
                & ", [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem]" _
                & ", [Taxable], [ProductPLU] " _
                & "" _
                & "FROM [SalesProducts]"

            ' Add parameters 
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The column name is the parameter name with the @ removed, so
                ' "@fldSaleProductCode" gives "[fldSaleProductCode] = @fldSaleProductCode". A name
                ' that is not a SalesProducts column fails at the server and surfaces as the
                ' wrapped ApplicationException below. A DBNull value gives "= NULL", which matches
                ' no row under the default ANSI_NULLS setting.
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam

            ' Add where clauses
            If lstWhere.Count > 0 Then
                ' Clauses are joined with AND, so every parameter must match. With no parameters
                ' no WHERE is added and every row in SalesProducts is returned. For example,
                ' @fldSaleID = 5 and @fldSaleProductID = 2 give " WHERE [fldSaleID] = @fldSaleID
                ' AND [fldSaleProductID] = @fldSaleProductID".
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Only column names, commas and sort directions are allowed in the order by clause
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                ' The pattern accepts only column names, each with an optional ASC or DESC.
                ' "[fldSaleID] DESC, fldSaleProductID" passes, but text containing a quote,
                ' semicolon, dash or parenthesis is rejected before the query runs. The throw is
                ' inside the Try, so callers receive it wrapped in a second ApplicationException.
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If

            ' Add order by clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Get data
            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                ' CommandTimeout is in seconds. A query running past 30 seconds raises a
                ' SqlException, which is wrapped below like any other failure.
                sqlCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects. A SqlParameter can
                ' belong to only one command's collection, so each call needs parameter objects
                ' that have not already been added to another command.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataSetSort = New clsDsSalesProducts
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already open connection is left open. Rows go into the dataset table named
                    ' SalesProducts, and Fill adds a new table if none has that name.
                    sqlDataAdapter.Fill(GetDataSetSort, "SalesProducts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so callers see it as its own type rather
            ' than inside an ApplicationException.
            Throw

        Catch ex As Exception
            ' The original error is kept as InnerException, and its message is prefixed with the
            ' table name.
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Retrieve an arbitrary list of rows in a type safe Dataset using an arbitrary list of parameters.
    ''' </summary>
    ''' <param name="scConnection">A connection to pass</param>
    ''' <param name="aspParams">An array of sql parameters to match against the columns.
    ''' The search value is treated as 'Begins With'.
    ''' AND logic is used when there are multiple parameters.
    ''' Format is: New SqlParameter("@ColumnName", Value)</param>
    ''' <returns>A type safe Dataset</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection _
        , ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesProducts

        ' Same filter rules as GetDataSetSort, except that string values are compared with LIKE
        ' while other values still use =. No ORDER BY is added, so row order is up to the server.
        Dim strSQL As String                ' The SQL string
        Dim aspParam As SqlParameter        ' For each sql parameter
        Dim lstWhere As New List(Of String) ' A list of where clauses

        ' Set up the fields in a safe list        
        Try

            ' SQL Query
            strSQL = _
                "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode]" _
                & ", [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity]" _
                & ", [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg]" _
                & ", [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice]" _
                & ", [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID]" _
                & ", [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID]" _
                & ", [PosKitItemID], [PosKitID], [Notes]" _
                & ", [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem]" _
                & ", [Taxable], [ProductPLU] " _
                & "" _
                & "FROM [SalesProducts]"

            ' Add parameters 
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The choice rests on the .NET type of Value, not on the parameter's SqlDbType. A
                ' String value gives LIKE, while DBNull, numbers, dates and other types give an
                ' equality test.
                If TypeOf aspParam.Value Is String Then
                    ' Do a begins with
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Do a equals
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            ' Add where clauses
            If lstWhere.Count > 0 Then
                ' Clauses are joined with AND. For example, @fldSaleID = 5 and @fldSaleProductCode
                ' = "AB%" give " WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductCode] LIKE
                ' @fldSaleProductCode".
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Get data
            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30
                ' These must be the same parameter objects named in the WHERE clause, and none may
                ' already belong to another command.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataSetLike = New clsDsSalesProducts
                    sqlDataAdapter.Fill(GetDataSetLike, "SalesProducts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Retrieve an arbitrary list of rows in a type safe Dataset using an arbitrary list of parameters.
    ''' The search value is treated as 'Begins With'.
    ''' </summary>
    ''' <param name="strOrderBy">A string Return order by clause (without "ORDER BY")</param>
    ''' <param name="scConnection">A connection to pass</param>
    ''' <param name="aspParams">An array of sql parameters to match against the columns. 
    ''' Format is: New SqlParameter("@ColumnName", Value)</param>
    ''' <returns>A type safe Dataset</returns>
    ''' <remarks>May throw an aaplication exception</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String _
            , ByVal scConnection As SqlConnection _
            , ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesProducts

        ' Combines the LIKE filter of GetDataSetLike with the ORDER BY check of GetDataSetSort.
        ' The sort text is validated after the WHERE clause is built but before any database call.
        Dim strSQL As String                ' The sql sting
        Dim aspParam As SqlParameter        ' For each sql parameter
        Dim lstWhere As New List(Of String) ' A larray of where clauses

        ' Set up the fields in a safe list   
        Try

            ' SQL Query
            strSQL = _
                "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode]" _
                & ", [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity]" _
                & ", [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg]" _
                & ", [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice]" _
                & ", [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID]" _
                & ", [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID]" _
                & ", [PosKitItemID], [PosKitID], [Notes]" _
                & ", [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem]" _
                & ", [Taxable], [ProductPLU] " _
                & "" _
                & "FROM [SalesProducts]"

            ' Add parameters 
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Only a String value switches to LIKE, and its value is the pattern as given, so
                ' a begins-with match needs a trailing %.
                If TypeOf aspParam.Value Is String Then
                    ' Do a begins with
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Do a equals
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            ' Add where clauses
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Only column names, commas and sort directions are allowed in the order by clause
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                ' Only column names, each with an optional ASC or DESC, pass. The error is
                ' raised inside the Try and reaches callers wrapped once more.
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If

            ' Add order by clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Get data
            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30
                ' A parameter object already added to another command's collection cannot be added
                ' here.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataSetLikeSort = New clsDsSalesProducts
                    sqlDataAdapter.Fill(GetDataSetLikeSort, "SalesProducts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Return a SINGLE row in a type safe Dataset using the primary keys
    ''' </summary>
    ''' <param name="scConnection">A connection to pass</param>
    ''' <param name="lngfldSaleID">Search parameter</param>
    ''' <param name="intfldSaleProductID">Search parameter</param>
    ''' <returns>A type safe Dataset</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
            , ByVal lngfldSaleID As Int64 _
            , ByVal intfldSaleProductID As Int32) As clsDsSalesProducts

        ' Both key values are always sent, so the query returns the row for that sale and line, or
        ' an empty table if there is none. The dataset itself is returned either way.
        Dim strSQL As String    ' The SQL string

        Try

            ' SQL Query
            strSQL = _
                "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode]" _
                & ", [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity]" _
                & ", [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg]" _
                & ", [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice]" _
                & ", [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID]" _
                & ", [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID]" _
                & ", [PosKitItemID], [PosKitID], [Notes]" _
                & ", [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem]" _
                & ", [Taxable], [ProductPLU] " _
                & "" _
                & "FROM [SalesProducts] " _
                & "WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"

            ' Get data
            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30
                ' AddWithValue infers bigint from the Int64 and int from the Int32, so the
                ' parameter types follow the argument types.
                sqlCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                sqlCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataSet = New clsDsSalesProducts
                    sqlDataAdapter.Fill(GetDataSet, "SalesProducts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Return a SINGLE row in a type safe Dataset using the primary keys
    ''' </summary>
    ''' <param name="strOrderBy">A string Return order by clause (without "ORDER BY")</param>
    ''' <param name="scConnection">A connection to pass</param>
    ''' <param name="lngfldSaleID">Search parameter</param>
    ''' <param name="intfldSaleProductID">Search parameter</param>
    ''' <returns>A type safe Dataset</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
            , ByVal scConnection As SqlConnection _
            , ByVal lngfldSaleID As Int64 _
            , ByVal intfldSaleProductID As Int32) As clsDsSalesProducts

        ' The sort text is checked before the SQL is built, so an invalid clause throws without
        ' touching the database. Only the key pair filters rows; strOrderBy only orders them.
        Dim strSQL As String    ' The SQL string

        Try

            ' Only column names, commas and sort directions are allowed in the order by clause
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                ' This throw is caught by the generic handler below and returned as an
                ' ApplicationException whose InnerException holds this one.
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If

            ' SQL Query
            strSQL = _
                "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode]" _
                & ", [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity]" _
                & ", [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg]" _
                & ", [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice]" _
                & ", [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID]" _
                & ", [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID]" _
                & ", [PosKitItemID], [PosKitID], [Notes]" _
                & ", [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem]" _
                & ", [Taxable], [ProductPLU] " _
                & "" _
                & "FROM [SalesProducts] " _
                & "WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID " _
                & "ORDER BY " & OrderByTerm(strOrderBy)

            ' Get data
            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                sqlCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataSetSort = New clsDsSalesProducts
                    sqlDataAdapter.Fill(GetDataSetSort, "SalesProducts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Retrieve an arbitrary number of rows if they exist. More efficient than GetDataSet - used to ry and return just one record
    ''' as efficiently as possible, but can return more, e.g. in the case where there are fewer key columns than specified
    ''' by the function name.  Assumes you are asking for a unique record.
    ''' </summary>
    ''' <param name="scConnection">A connection to pass</param>
    ''' <param name="lngfldSaleID">Search parameter</param>
    ''' <param name="intfldSaleProductID">Search parameter</param>
    ''' <returns>A list of rows meeting the criteria</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection _
            , ByVal lngfldSaleID As Int64 _
            , ByVal intfldSaleProductID As Int32) As clsDsSalesProducts

        ' Sends the same query with the same keys as GetDataSet, so it returns the same rows. Only
        ' the error message prefix differs.
        Dim strSQL As String    ' The SQL string

        Try

            ' SQL Query
            strSQL = _
                "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode]" _
                & ", [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity]" _
                & ", [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg]" _
                & ", [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice]" _
                & ", [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID]" _
                & ", [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID]" _
                & ", [PosKitItemID], [PosKitID], [Notes]" _
                & ", [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem]" _
                & ", [Taxable], [ProductPLU] " _
                & "" _
                & "FROM [SalesProducts] " _
                & "WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"

            ' Get data
            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30
                ' Parameters are created fresh on each call, so nothing passed in by the caller is
                ' attached to this command.
                sqlCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                sqlCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetRecord = New clsDsSalesProducts
                    sqlDataAdapter.Fill(GetRecord, "SalesProducts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetRecord: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Retrieve an arbitrary number of rows if they exist. More efficient than GetDataSet - used to ry and return just one record
    ''' as efficiently as possible, but can return more, e.g. in the case where there are fewer key columns than specified
    ''' by the function name.  Assumes you are asking for a unique record.
    ''' </summary>
    ''' <param name="scConnection">A connection to pass</param>
    ''' <param name="aspParams">An array of sql parameters to match against the columns. 
    ''' Format is: New SqlParameter("@ColumnName", Value)</param>
    ''' <returns>An array list of datarows inside type safe DataSets of the DataTable linked to this business object</returns>
    ''' <remarks>You can supply zero parameters to return an array list of all datarows in all type safe DataSets for the 
    ''' table represented by this business object.
    ''' May throw an exception.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesProducts

        ' Exact-match filter with no sort. Zero parameters return the whole table, and every
        ' matching row is returned, not only the first.
        Dim strSQL As String                ' The SQL string
        Dim aspParam As SqlParameter        ' For each sql parameter
        Dim lstWhere As New List(Of String) ' A larray of where clauses

        ' Set up the fields in a safe list   
        Try

            ' SQL Query
            strSQL = _
                "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode]" _
                & ", [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity]" _
                & ", [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg]" _
                & ", [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice]" _
                & ", [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID]" _
                & ", [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID]" _
                & ", [PosKitItemID], [PosKitID], [Notes]" _
                & ", [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem]" _
                & ", [Taxable], [ProductPLU] " _
                & "" _
                & "FROM [SalesProducts]"

            ' Add parameters 
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The parameter name minus its @ must be a SalesProducts column. A DBNull value
                ' matches no row.
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam

            ' Add where clauses
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Get data
            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetRecord = New clsDsSalesProducts
                    sqlDataAdapter.Fill(GetRecord, "SalesProducts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetRecord: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Retrieve an arbitrary number of rows if they exist. More efficient than GetDataSet - used to ry and return just one record
    ''' as efficiently as possible, but can return more, e.g. in the case where there are fewer key columns than specified
    ''' by the function name.  Assumes you are asking for a unique record.
    ''' </summary>
    ''' <param name="scConnection">A connection to pass</param>
    ''' <param name="aspParams">An array of sql parameters to match against the columns.
    ''' Format is: New SqlParameter("@ColumnName", Value)  
    ''' Sting values is are evaluated as 'Begins With'.
    ''' </param>
    ''' <returns>An array list of datarows inside type safe DataSets of the DataTable linked to this business object</returns>
    ''' <remarks>You can supply zero parameters to return an array list of all datarows in all type safe DataSets for the 
    ''' table represented by this business object.  If more than one parameter is supplied the query utilises logical AND: all parameters have to match.
    ''' May throw an exception.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesProducts

        ' String values use LIKE, all other values use =, all clauses are ANDed, and there is no
        ' sort. Zero parameters return the whole table.
        Dim strSQL As String                ' The SQL string
        Dim aspParam As SqlParameter        ' For each sql parameter
        Dim lstWhere As New List(Of String) ' A list of where clauses

        ' Set up the fields in a safe list        
        Try

            ' Build SQL API query
            strSQL = _
                "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode]" _
                & ", [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity]" _
                & ", [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg]" _
                & ", [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice]" _
                & ", [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID]" _
                & ", [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID]" _
                & ", [PosKitItemID], [PosKitID], [Notes]" _
                & ", [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem]" _
                & ", [Taxable], [ProductPLU] " _
                & "" _
                & "FROM [SalesProducts]"

            ' Add parameters 
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The decision is made per parameter, so one call can mix LIKE and equality tests.
                If TypeOf aspParam.Value Is String Then
                    ' Do a begins with
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Do a equals
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            ' Add where clauses
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Get data
            Using MyCommand As New SqlCommand(strSQL, scConnection)
                MyCommand.CommandTimeout = 30
                ' A parameter object already added to another command's collection cannot be added
                ' here.
                MyCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(MyCommand)
                    GetRecordLike = New clsDsSalesProducts
                    sqlDataAdapter.Fill(GetRecordLike, "SalesProducts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetRecord: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Find: DtSut "

    ' *********************************************************************************
    '  Find Methods: Type Safe DataTables
    ' 
    '  Dynamic, Parameterised queries with an arbitrary list of parameters.
    '
    '  FindDt<sut>(..)
    '      Parameter order with the DB key/index fields first (if any), then parameters
    '      will be in the same order as they appear in the stored procedure in the DB.
    '      Note that the number and names of the parameters returned in the Dataset 
    '      will match the parameters appearing in the stored procedure.
    ' *********************************************************************************

    ''' <summary>
    ''' Return a SINGLE row in a type safe DataTable if it exists according to the parameters supplied
    ''' </summary>
    ''' <param name="stTransaction">Transaction already opened</param>
    ''' <param name="scConnection">Connection already open</param>
    ''' <returns>Type safe DataTable containing ZERO or ONE row, else NOTHING if any parameter is null.</returns>
    ''' <remarks>The connection and transaction are passed in to allow a series of these calls to 
    ''' take place befor eboth are closed after all are complete.
    ''' May throw an exception.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection _
                                                , ByVal stTransaction As SqlTransaction) As clsDrSalesProducts

        ' With no WHERE and no ORDER BY, this reads the whole table and keeps only its first row.
        ' Which row comes first is up to the server.
        Dim strSQL As String        ' For the SQL

        Try

            ' Build SQL API query
            strSQL = _
                "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode]" _
                & ", [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity]" _
                & ", [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg]" _
                & ", [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice]" _
                & ", [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID]" _
                & ", [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID]" _
                & ", [PosKitItemID], [PosKitID], [Notes]" _
                & ", [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem]" _
                & ", [Taxable], [ProductPLU] " _
                & "" _
                & "FROM [SalesProducts]"

            ' Get data
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' If scConnection has a pending transaction, SqlClient only runs a command that
                ' carries that same transaction, so stTransaction must be the one open on this
                ' connection. Nothing is accepted when no transaction is open.
                sqlCommand.CommandTimeout = 30
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' Pull data into a table
                    Using MyDataTable As New clsDtSalesProducts
                        sqlDataAdapter.Fill(MyDataTable)
                        ' When no row is found, the function result is never assigned and Nothing
                        ' is returned. When several rows are found, all but the first are dropped.
                        If MyDataTable.Rows.Count > 0 Then
                            ' Return ZERO or ONE row
                            GetDataRow = MyDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataRow: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Return a SINGLE row in a type safe DataTable if it exists according to the parameters supplied
    ''' </summary>
    ''' <param name="stTransaction">Transaction already opened</param>
    ''' <param name="scConnection">Connection already open</param>
    ''' <param name="aspParams">Array of SqlParameter objects in the form "@ColumnToFind",Value. All parameters are used logical AND (all parameters must match)</param>
    ''' <returns>Type safe DataTable containing ZERO or ONE row, else NOTHING if any parameter is null.</returns>
    ''' <remarks>The connection and transaction are passed in to allow a series of these calls to 
    ''' take place befor eboth are closed after all are complete.
    ''' May throw an exception.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction _
        , ByVal ParamArray aspParams() As SqlParameter) As clsDrSalesProducts

        ' Exact-match filter run inside the caller's transaction, returning only the first
        ' matching row. With zero parameters this behaves like the overload without parameters.
        Dim strSQL As String                   ' For the SQL
        Dim aspParam As SqlParameter           ' For each SQL parameter
        Dim lstWhere As New List(Of String)    ' List of where clauses

        Try

            ' Build SQL API query
            strSQL = _
                "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode]" _
                & ", [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity]" _
                & ", [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg]" _
                & ", [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice]" _
                & ", [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID]" _
                & ", [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID]" _
                & ", [PosKitItemID], [PosKitID], [Notes]" _
                & ", [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem]" _
                & ", [Taxable], [ProductPLU] " _
                & "" _
                & "FROM [SalesProducts]"

            ' Add parameters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The column name is the parameter name without its @. A DBNull value never
                ' matches.
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam

            ' Add where clauses
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Get data
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                ' The parameters must not already belong to another command's collection.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' Pull data into a table
                    Using MyDataTable As New clsDtSalesProducts
                        sqlDataAdapter.Fill(MyDataTable)
                        ' With no match Nothing is returned; with several matches, which one comes
                        ' first is up to the server, since there is no ORDER BY.
                        If MyDataTable.Rows.Count > 0 Then
                            ' Return ZERO or ONE row
                            GetDataRow = MyDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataRow: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Return a SINGLE row in a type safe DataTable if it exists according to the parameters supplied
    ''' </summary>
    ''' <param name="stTransaction">Transaction already opened</param>
    ''' <param name="scConnection">Connection already open</param>
    ''' <param name="aspParams">Array of SqlParameter objects in the form "@ColumnToFind",Value. All parameters are used logical AND (all parameters must match)
    ''' Values are evaluated as BEGIN WITH.</param>
    ''' <returns>Type safe DataTable containing ZERO or ONE row, else NOTHING if any parameter is null.</returns>
    ''' <remarks>The connection and transaction are passed in to allow a series of these calls to 
    ''' take place befor eboth are closed after all are complete.
    ''' May throw an exception.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction _
        , ByVal ParamArray aspParams() As SqlParameter) As clsDrSalesProducts

        ' Same as the filtered GetDataRow, but String values are compared with LIKE, using their
        ' value as the pattern as supplied.
        Dim strSQL As String                   ' For the SQL
        Dim aspParam As SqlParameter           ' For each SQL parameter
        Dim lstWhere As New List(Of String)    ' List of where clauses

        Try

            ' Build SQL API query
            strSQL = _
                "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode]" _
                & ", [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity]" _
                & ", [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg]" _
                & ", [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice]" _
                & ", [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID]" _
                & ", [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID]" _
                & ", [PosKitItemID], [PosKitID], [Notes]" _
                & ", [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem]" _
                & ", [Taxable], [ProductPLU] " _
                & "" _
                & "FROM [SalesProducts]"

            ' Add parameters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' % and _ in a String value act as wildcards, so a trailing % is needed for a
                ' begins-with match.
                If TypeOf aspParam.Value Is String Then
                    ' Do a begins with
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Do a equals
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            ' Add where clauses
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Get data
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' Pull data into a table
                    Using MyDataTable As New clsDtSalesProducts
                        sqlDataAdapter.Fill(MyDataTable)
                        ' With no match Nothing is returned; only the first of several matches is
                        ' kept.
                        If MyDataTable.Rows.Count > 0 Then
                            ' Return ZERO or ONE row
                            GetDataRowLike = MyDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataRow: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#End Region

End Class

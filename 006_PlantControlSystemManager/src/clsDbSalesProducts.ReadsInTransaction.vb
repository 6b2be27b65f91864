Option Strict On
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesProducts

    '''-------------------------------------------------------------------------------------------------
    ''' <summary>	Gets the data row. </summary>
    '''
    ''' <exception cref="Threading.ThreadAbortException">	Thrown when a Threading exception error
    ''' 														condition occurs. </exception>
    ''' <exception cref="ApplicationException">	Thrown when an Application exception error condition
    ''' 											occurs. </exception>
    '''
    ''' <param name="scConnection">	   	The sc connection. </param>
    ''' <param name="stTransaction">   	The st transaction. </param>
    ''' <param name="lngfldSaleID">	   	Identifier for the lng field row. </param>
    ''' <param name="intfldSaleProductID">	Identifier for the int field row. </param>
    '''
    ''' <returns>	Nothing if no row is found, else the data row. </returns>
    '''-------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldSaleID As Long, _
        ByVal intfldSaleProductID As Integer _
    ) As clsDrSalesProducts

        ' This starts as Nothing so that a missing sale line returns Nothing instead of raising an
        ' exception. Callers must test for Nothing before using the row.
        Dim drSalesProducts As clsDrSalesProducts = Nothing
        ' ThreadAbortException is caught first so that it is rethrown unwrapped. If the general
        ' Exception handler came first, an abort would be turned into an ApplicationException.
        ' Every other failure is rethrown as an ApplicationException with the original as
        ' InnerException.
        Try
            ' SQL statement used to create the reader
            Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts] WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"
            ' Create the data command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds matches SqlCommand's default. A query that runs longer raises a
                ' SqlException, which the handler below wraps.
                scCommand.CommandTimeout = 30
                ' add parameters values to the data command
                scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                ' AddWithValue infers the SQL type from the .NET type: the Long is sent as bigint
                ' and the Integer as int. Changing the argument types changes the parameter types
                ' sent to the server.
                scCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
                ' Create the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create the data table
                    Using dtTable As New clsDtSalesProducts
                        ' Fill the data table
                        sdaAdapter.Fill(dtTable)
                        ' If more than one row matched, only the first row the server returned is
                        ' kept, since the query has no ORDER BY. Zero rows leave the result as
                        ' Nothing. The cast relies on clsDtSalesProducts holding
                        ' clsDrSalesProducts rows; filling a plain DataTable here would make it
                        ' fail.
                        If dtTable.Rows.Count > 0 Then
                            ' Retrieve the row
                            drSalesProducts = CType(dtTable.Rows(0), clsDbSalesProducts.clsDrSalesProducts)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Do not log this one - just re-throw it
            Throw
        Catch Ex As Exception
            ' Throw the exception to the calling function
            Throw New ApplicationException("clsDbSalesProducts.GetDataRow: Error retrieving data from table ""SalesProducts"": " & Ex.Message, Ex)
        End Try
        ' The returned row still belongs to dtTable, whose Using block has already ended.
        ' Disposing a DataTable does not clear its rows, so the row's values stay readable.
        Return drSalesProducts
    End Function

    '''-------------------------------------------------------------------------------------------------
    ''' <summary>	Gets the data table. </summary>
    '''
    ''' <exception cref="Threading.ThreadAbortException">	Thrown when a Threading exception error
    ''' 														condition occurs. </exception>
    ''' <exception cref="ApplicationException">	Thrown when an Application exception error condition
    ''' 											occurs. </exception>
    '''
    ''' <param name="scConnection">	The sc connection. </param>
    ''' <param name="stTransaction">	The st transaction. </param>
    '''
    ''' <returns>	The data table. </returns>
    '''-------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDtSalesProducts
        ' This is not initialised because the Try either reaches the Fill or leaves by throwing.
        ' The Return below is therefore reached only with a filled table.
        Dim dtSalesProducts As clsDtSalesProducts
        ' Fill opens the connection if it is closed and closes it again afterwards; an open
        ' connection is left open. When the connection has a pending local transaction,
        ' stTransaction must be that transaction, or the command fails.
        Try
            ' SQL statement used to create the reader
            Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]"
            ' Create the data command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' There is no WHERE clause here, so every line of every sale is read, and the
                ' result grows with the table.
                scCommand.CommandTimeout = 30
                ' Create the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create the data table
                    dtSalesProducts = New clsDtSalesProducts
                    ' Fill the data table
                    sdaAdapter.Fill(dtSalesProducts)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Do not log this one - just re-throw it
            Throw
        Catch Ex As Exception
            ' Throw the exception to the calling function
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & Ex.Message, Ex)
        End Try
        ' This is always a new table; when no rows exist it is empty, not Nothing.
        Return dtSalesProducts
    End Function

    '''-------------------------------------------------------------------------------------------------
    ''' <summary>	Gets the data table sort. </summary>
    '''
    ''' <exception cref="Threading.ThreadAbortException">	Thrown when a Threading exception error
    ''' 														condition occurs. </exception>
    ''' <exception cref="ApplicationException">	Thrown when an Application exception error condition
    ''' 											occurs. </exception>
    '''
    ''' <param name="strOrderBy">	   	The string order by. </param>
    ''' <param name="scConnection">	   	The sc connection. </param>
    ''' <param name="stTransaction">   	The st transaction. </param>
    '''
    ''' <returns>	The sorted data table. </returns>
    '''-------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDtSalesProducts

        Dim dtSalesProducts As clsDtSalesProducts
        ' strOrderBy is appended verbatim as SQL text after ORDER BY, so it must be a sort list
        ' the server accepts, such as "[fldSaleID], [fldSaleProductID] DESC".
        Try
            ' SQL statement used to create the reader
            Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts] ORDER BY " & OrderByTerm(strOrderBy)
            ' Create the data command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Create the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create the data table
                    dtSalesProducts = New clsDtSalesProducts
                    ' Fill the data table
                    sdaAdapter.Fill(dtSalesProducts)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Do not log this one - just re-throw it
            Throw
        Catch Ex As Exception
            ' Throw the exception to the calling function
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & Ex.Message, Ex)
        End Try
        ' Fill adds rows in the order the reader delivers them, so the table's row order follows
        ' strOrderBy.
        Return dtSalesProducts
    End Function

    '''-------------------------------------------------------------------------------------------------
    ''' <summary>	Gets the data table. </summary>
    '''
    ''' <exception cref="Threading.ThreadAbortException">	Thrown when a Threading exception error
    ''' 														condition occurs. </exception>
    ''' <exception cref="ApplicationException">	Thrown when an Application exception error condition
    ''' 											occurs. </exception>
    '''
    ''' <param name="scConnection">	   	The sc connection. </param>
    ''' <param name="stTransaction">   	The st transaction. </param>
    ''' <param name="aspParams">	   	A variable-length parameters list containing asp parameters. </param>
    '''
    ''' <returns>	The data table. </returns>
    '''-------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtSalesProducts

        ' Called with no filter arguments, the ParamArray is an empty array. No WHERE clause is
        ' added, and the whole table is returned, the same as the parameterless overload.
        Dim dtSalesProducts As clsDtSalesProducts
        ' The '@' check below throws inside this Try, so its ApplicationException is caught by the
        ' general handler and wrapped again. Callers see the table message with the '@' text
        ' appended, and the first exception as InnerException.
        Try
            ' SQL statement used to create the reader
            Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]"
            ' List used to create the WHERE statement
            Dim listWhere As New List(Of String)
            ' Build the WHERE list
            For Each spParameter As SqlParameter In aspParams
                ' Check that the parameter name has a leading '@' charactor
                If spParameter.ParameterName.StartsWith("@") = False Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' The column name comes from the parameter name with every leading and trailing
                ' '@' trimmed off, so each parameter name must equal a column of SalesProducts.
                ' For example "@fldSaleID" yields "[fldSaleID] = @fldSaleID". A name that matches
                ' no column makes the server reject the statement, and that surfaces as an
                ' ApplicationException.
                listWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next spParameter
            ' Check if we need to add the WHERE list to the SQL
            If listWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            ' Create the data command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' AddRange attaches the caller's own SqlParameter objects to this command. ADO.NET
                ' lets a parameter sit in only one collection at a time, and disposing the command
                ' does not detach them, so the same instances cannot be passed to a second call.
                ' Build fresh parameters for each call.
                scCommand.CommandTimeout = 30
                ' add parameters values to the data command
                scCommand.Parameters.AddRange(aspParams)
                ' Create the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create the data table
                    dtSalesProducts = New clsDtSalesProducts
                    ' Fill the data table
                    sdaAdapter.Fill(dtSalesProducts)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Do not log this one - just re-throw it
            Throw
        Catch Ex As Exception
            ' Throw the exception to the calling function
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & Ex.Message, Ex)
        End Try
        Return dtSalesProducts
    End Function


    '''-------------------------------------------------------------------------------------------------
    ''' <summary>	Gets the data table sort. </summary>
    '''
    ''' <exception cref="Threading.ThreadAbortException">	Thrown when a Threading exception error
    ''' 														condition occurs. </exception>
    ''' <exception cref="ApplicationException">	Thrown when an Application exception error condition
    ''' 											occurs. </exception>
    '''
    ''' <param name="strOrderBy">	   	The string order by. </param>
    ''' <param name="scConnection">	   	The sc connection. </param>
    ''' <param name="stTransaction">   	The st transaction. </param>
    ''' <param name="aspParams">	   	A variable-length parameters list containing asp parameters. </param>
    '''
    ''' <returns>	The sorted data table. </returns>
    '''-------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtSalesProducts

        Dim dtSalesProducts As clsDtSalesProducts
        ' The ORDER BY text is appended only after the WHERE clause is built, because SQL requires
        ' WHERE before ORDER BY. Moving that step ahead of the loop would produce a statement the
        ' server rejects. Rows come back when they meet every filter, sorted by strOrderBy. With
        ' no filters, the whole table comes back sorted.
        Try
            ' SQL statement used to create the reader
            Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]"
            ' List used to create the WHERE statement
            Dim listWhere As New List(Of String)
            ' Build the WHERE list
            For Each spParameter As SqlParameter In aspParams
                ' Check that the parameter name has a leading '@' charactor
                If spParameter.ParameterName.StartsWith("@") = False Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' The same name-to-column rule applies: "@fldSaleProductCode" becomes
                ' "[fldSaleProductCode] = @fldSaleProductCode". All conditions are joined with
                ' AND, so a row must satisfy every filter.
                listWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next spParameter
            ' Check if we need to add the WHERE list to the SQL
            If listWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            ' Finally add the ORDER BY clause onto the SQL string
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Create the data command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's SqlParameter objects join this command's collection and stay there.
                ' Passing the same instances to another call fails, so supply new ones each time.
                scCommand.CommandTimeout = 30
                ' add parameters values to the data command
                scCommand.Parameters.AddRange(aspParams)
                ' Create the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create the data table
                    dtSalesProducts = New clsDtSalesProducts
                    ' Fill the data table
                    sdaAdapter.Fill(dtSalesProducts)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Do not log this one - just re-throw it
            Throw
        Catch Ex As Exception
            ' Throw the exception to the calling function
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & Ex.Message, Ex)
        End Try
        Return dtSalesProducts
    End Function

    '''-------------------------------------------------------------------------------------------------
    ''' <summary>	Gets the data table like. </summary>
    '''
    ''' <exception cref="Threading.ThreadAbortException">	Thrown when a Threading exception error
    ''' 														condition occurs. </exception>
    ''' <exception cref="ApplicationException">	Thrown when an Application exception error condition
    ''' 											occurs. </exception>
    '''
    ''' <param name="scConnection">	   	The sc connection. </param>
    ''' <param name="stTransaction">   	The st transaction. </param>
    ''' <param name="aspParams">	   	A variable-length parameters list containing asp parameters. </param>
    '''
    ''' <returns>	The data table like. </returns>
    '''-------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtSalesProducts

        ' Mixed filters are allowed: string values match by pattern and other values by equality,
        ' all joined with AND. For example, "@fldSaleProductDescription" = "%milk%" with
        ' "@fldSaleID" = 42L gives "[fldSaleProductDescription] LIKE @fldSaleProductDescription
        ' AND [fldSaleID] = @fldSaleID".
        Dim dtSalesProducts As clsDtSalesProducts
        ' A parameter name without a leading '@' is reported through the general handler below,
        ' wrapped in the table error message.
        Try
            ' SQL statement used to create the reader
            Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]"
            ' List used to create the WHERE statement
            Dim listWhere As New List(Of String)
            ' Build the WHERE list
            For Each spParameter As SqlParameter In aspParams
                ' Check that the parameter name has a leading '@' charactor
                If spParameter.ParameterName.StartsWith("@") = False Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Check whether the parameter value is a string
                If TypeOf spParameter.Value Is String Then
                    ' String values become LIKE conditions, so callers put the wildcards in the
                    ' value themselves. "ABC%" matches codes starting with ABC, while "ABC" with
                    ' no wildcard matches only that exact text. The test is on the value's runtime
                    ' type, not on the parameter's SqlDbType.
                    listWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Every value that is not a String, including numbers, dates and booleans, is
                    ' compared with "=". A DBNull value also lands here, and under the default
                    ' ANSI_NULLS setting "= NULL" is never true, so such a filter returns no rows.
                    listWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next spParameter
            ' Check if we need to add the WHERE list to the SQL
            If listWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            ' Create the data command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The filter parameters are added by reference. Each SqlParameter can belong to
                ' only one command's collection, so callers must create new instances per call.
                scCommand.CommandTimeout = 30
                ' add parameters values to the data command
                scCommand.Parameters.AddRange(aspParams)
                ' Create the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create the data table
                    dtSalesProducts = New clsDtSalesProducts
                    ' Fill the data table
                    sdaAdapter.Fill(dtSalesProducts)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Do not log this one - just re-throw it
            Throw
        Catch Ex As Exception
            ' Throw the exception to the calling function
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & Ex.Message, Ex)
        End Try
        Return dtSalesProducts
    End Function

    '''-------------------------------------------------------------------------------------------------
    ''' <summary>	Gets the data table like sort. </summary>
    '''
    ''' <exception cref="Threading.ThreadAbortException">	Thrown when a Threading exception error
    ''' 														condition occurs. </exception>
    ''' <exception cref="ApplicationException">	Thrown when an Application exception error condition
    ''' 											occurs. </exception>
    '''
    ''' <param name="strOrderBy">	   	The string order by. </param>
    ''' <param name="scConnection">	   	The sc connection. </param>
    ''' <param name="stTransaction">   	The st transaction. </param>
    ''' <param name="aspParams">	   	A variable-length parameters list containing asp parameters. </param>
    '''
    ''' <returns>	The sorted data table like. </returns>
    '''-------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtSalesProducts

        Dim dtSalesProducts As clsDtSalesProducts
        ' WHERE is built first and ORDER BY is appended last; SQL accepts the clauses only in that
        ' order.
        Try
            ' SQL statement used to create the reader
            Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]"
            ' List used to create the WHERE statement
            Dim listWhere As New List(Of String)
            ' Build the WHERE list
            For Each spParameter As SqlParameter In aspParams
                ' Check that the parameter name has a leading '@' charactor
                If spParameter.ParameterName.StartsWith("@") = False Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Check whether the parameter value is a string
                If TypeOf spParameter.Value Is String Then
                    ' As in GetDataTableLike, a String value selects LIKE, and the value must
                    ' carry its own '%' or '_' wildcards to match more than exact text.
                    listWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    listWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next spParameter
            ' Check if we need to add the WHERE list to the SQL
            If listWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            ' Finally add the ORDER BY clause onto the SQL string
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Create the data command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's parameters are attached here and cannot then be reused in another
                ' command.
                scCommand.CommandTimeout = 30
                ' add parameters values to the data command
                scCommand.Parameters.AddRange(aspParams)
                ' Create the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create the data table
                    dtSalesProducts = New clsDtSalesProducts
                    ' Fill the data table
                    sdaAdapter.Fill(dtSalesProducts)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Do not log this one - just re-throw it
            Throw
        Catch Ex As Exception
            ' Throw the exception to the calling function
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & Ex.Message, Ex)
        End Try
        Return dtSalesProducts
    End Function

    '''-------------------------------------------------------------------------------------------------
    ''' <summary>	Gets the data table. </summary>
    '''
    ''' <exception cref="Threading.ThreadAbortException">	Thrown when a Threading exception error
    ''' 														condition occurs. </exception>
    ''' <exception cref="ApplicationException">	Thrown when an Application exception error condition
    ''' 											occurs. </exception>
    '''
    ''' <param name="scConnection">	   	The sc connection. </param>
    ''' <param name="stTransaction">   	The st transaction. </param>
    ''' <param name="lngfldSaleID">	   	Identifier for the lng field row. </param>
    ''' <param name="intfldSaleProductID">	Identifier for the int field row. </param>
    '''
    ''' <returns>	The data table. </returns>
    '''-------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldSaleID As Long, _
        ByVal intfldSaleProductID As Integer _
    ) As clsDtSalesProducts
        ' This overload returns a table rather than a row. No match gives an empty table, and if
        ' several rows match the sale and line pair, all of them are kept, unlike GetDataRow.
        Dim dtSalesProducts As clsDtSalesProducts
        Try
            ' SQL statement used to create the reader
            Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts] WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"
            ' Create the data command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' add parameters values to the data command
                scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                ' The Long and Integer arguments are sent as bigint and int, the types
                ' AddWithValue infers from them.
                scCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
                ' Create the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create the data table
                    dtSalesProducts = New clsDtSalesProducts
                    ' Fill the data table
                    sdaAdapter.Fill(dtSalesProducts)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Do not log this one - just re-throw it
            Throw
        Catch Ex As Exception
            ' Throw the exception to the calling function
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & Ex.Message, Ex)
        End Try
        Return dtSalesProducts
    End Function

    '''-------------------------------------------------------------------------------------------------
    ''' <summary>	Gets the data table sort. </summary>
    '''
    ''' <exception cref="Threading.ThreadAbortException">	Thrown when a Threading exception error
    ''' 														condition occurs. </exception>
    ''' <exception cref="ApplicationException">	Thrown when an Application exception error condition
    ''' 											occurs. </exception>
    '''
    ''' <param name="strOrderBy">	   	The string order by. </param>
    ''' <param name="scConnection">	   	The sc connection. </param>
    ''' <param name="stTransaction">   	The st transaction. </param>
    ''' <param name="lngfldSaleID">	   	Identifier for the lng field row. </param>
    ''' <param name="intfldSaleProductID">	Identifier for the int field row. </param>
    '''
    ''' <returns>	The sorted data table. </returns>
    '''-------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldSaleID As Long, _
        ByVal intfldSaleProductID As Integer _
    ) As clsDtSalesProducts
        ' The sort only matters when more than one row shares this sale and line pair; otherwise
        ' the result has at most one row.
        Dim dtSalesProducts As clsDtSalesProducts
        Try
            ' SQL statement used to create the reader
            Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts] WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID ORDER BY " & OrderByTerm(strOrderBy)
            ' Create the data command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is fixed at 30 seconds, whatever order strOrderBy asks for.
                scCommand.CommandTimeout = 30
                ' add parameters values to the data command
                scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                scCommand.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
                ' Create the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create the data table
                    dtSalesProducts = New clsDtSalesProducts
                    ' Fill the data table
                    sdaAdapter.Fill(dtSalesProducts)
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Do not log this one - just re-throw it
            Throw
        Catch Ex As Exception
            ' Throw the exception to the calling function
            Throw New ApplicationException("clsDbSalesProducts.GetDataTable: Error retrieving data from table ""SalesProducts"": " & Ex.Message, Ex)
        End Try
        Return dtSalesProducts
    End Function

    '''-------------------------------------------------------------------------------------------------
    ''' <summary>	Gets the data set. </summary>
    '''
    ''' <exception cref="Threading.ThreadAbortException">	Thrown when a Threading exception error
    ''' 														condition occurs. </exception>
    ''' <exception cref="ApplicationException">	Thrown when an Application exception error condition
    ''' 											occurs. </exception>
    '''
    ''' <param name="scConnection">	The sc connection. </param>
    ''' <param name="stTransaction">	The st transaction. </param>
    '''
    ''' <returns>	The data set. </returns>
    '''-------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDsSalesProducts

        ' Filling with the name "SalesProducts" maps the result into the data set's table of that
        ' name. If clsDsSalesProducts has no such table, Fill adds one with a schema taken from
        ' the result.
        Dim dsSalesProducts As clsDsSalesProducts
        Try
            ' SQL statement used to create the reader
            Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]"
            ' Create the data command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Create the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create the data set
                    dsSalesProducts = New clsDsSalesProducts
                    ' Fill the data set
                    sdaAdapter.Fill(dsSalesProducts, "SalesProducts")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Do not log this one - just re-throw it
            Throw
        Catch Ex As Exception
            ' Throw the exception to the calling function
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & Ex.Message, Ex)
        End Try
        ' A new data set is created on every call. When no rows exist, its SalesProducts table is
        ' empty, not Nothing.
        Return dsSalesProducts
    End Function

    '''-------------------------------------------------------------------------------------------------
    ''' <summary>	Gets the data set. </summary>
    '''
    ''' <exception cref="Threading.ThreadAbortException">	Thrown when a Threading exception error
    ''' 														condition occurs. </exception>
    ''' <exception cref="ApplicationException">	Thrown when an Application exception error condition
    ''' 											occurs. </exception>
    '''
    ''' <param name="strOrderBy">	   	The string order by. </param>
    ''' <param name="scConnection">	   	The sc connection. </param>
    ''' <param name="stTransaction">   	The st transaction. </param>
    '''
    ''' <returns>	The sorted data set. </returns>
    '''-------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDsSalesProducts

        ' strOrderBy is placed into the statement as SQL text, so it must be a valid sort list for
        ' the SalesProducts columns. The sorted rows go into the data set's SalesProducts table in
        ' that order.
        Dim dsSalesProducts As clsDsSalesProducts
        Try
            ' SQL statement used to create the reader
            Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts] ORDER BY " & OrderByTerm(strOrderBy)
            ' Create the data command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Create the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create the data set
                    dsSalesProducts = New clsDsSalesProducts
                    ' Fill the data set
                    sdaAdapter.Fill(dsSalesProducts, "SalesProducts")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Do not log this one - just re-throw it
            Throw
        Catch Ex As Exception
            ' Throw the exception to the calling function
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & Ex.Message, Ex)
        End Try
        Return dsSalesProducts
    End Function

    '''-------------------------------------------------------------------------------------------------
    ''' <summary>	Gets the data set. </summary>
    '''
    ''' <exception cref="Threading.ThreadAbortException">	Thrown when a Threading exception error
    ''' 														condition occurs. </exception>
    ''' <exception cref="ApplicationException">	Thrown when an Application exception error condition
    ''' 											occurs. </exception>
    '''
    ''' <param name="scConnection">	   	The sc connection. </param>
    ''' <param name="stTransaction">   	The st transaction. </param>
    ''' <param name="aspParams">	   	A variable-length parameters list containing asp parameters. </param>
    '''
    ''' <returns>	The data set. </returns>
    '''-------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsSalesProducts

        ' This overload filters by equality only: every parameter becomes a "=" condition, joined
        ' with AND. With no parameters, the whole table is loaded into the data set.
        Dim dsSalesProducts As clsDsSalesProducts
        Try
            ' SQL statement used to create the reader
            Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]"
            ' List used to create the WHERE statement
            Dim listWhere As New List(Of String)
            ' Build the WHERE list
            For Each spParameter As SqlParameter In aspParams
                ' Check that the parameter name has a leading '@' charactor
                If spParameter.ParameterName.StartsWith("@") = False Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Unlike GetDataTableLike, string values here are compared with "=", so a '%' in a
                ' value is matched as a literal character, not as a wildcard.
                listWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next spParameter
            ' Check if we need to add the WHERE list to the SQL
            If listWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            ' Create the data command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The filter parameters become part of this command's collection. Passing the same
                ' SqlParameter objects to a later call fails, so build them anew.
                scCommand.CommandTimeout = 30
                ' add parameters values to the data command
                scCommand.Parameters.AddRange(aspParams)
                ' Create the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create the data set
                    dsSalesProducts = New clsDsSalesProducts
                    ' Fill the data set
                    sdaAdapter.Fill(dsSalesProducts, "SalesProducts")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Do not log this one - just re-throw it
            Throw
        Catch Ex As Exception
            ' Throw the exception to the calling function
            Throw New ApplicationException("clsDbSalesProducts.GetDataSet: Error retrieving data from table ""SalesProducts"": " & Ex.Message, Ex)
        End Try
        Return dsSalesProducts
    End Function

End Class

Partial Friend NotInheritable Class clsDbSalesProducts

  ''' <summary>Retrieves rows from the table using a LIKE comparison for strings.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="aspParams">Parameter values to retrieve.</param>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlClient.SqlParameter())
    ' FillLike on its own connection: strings use LIKE, other values use "=", and the conditions
    ' are joined with AND.
    Try
      Dim stSql As String
      Dim lstFilter As New List(Of String)
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts]"

      'Build out the WHERE clause
      For Each spParam As SqlClient.SqlParameter In aspParams
        ' The parameter name without its '@' becomes the column name, so each name must be "@"
        ' followed by a column of SalesProducts. For example, "@fldSaleID" yields "[fldSaleID] =
        ' @fldSaleID". This check runs before any SQL is sent, and the catch below wraps its
        ' exception.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          ' String values are compared with LIKE, so %, _ and [ ] inside the value act as
          ' wildcards. The caller supplies them: "AB%" matches every code starting with AB.
          lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' Non-string values, including DBNull, use "=". A DBNull value matches no rows under SQL
          ' Server's default ANSI_NULLS setting, because "= NULL" is never true.
          lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      ' With no parameters no WHERE is added, and every row of the table is loaded. Conditions are
      ' ANDed: @fldSaleID = 1001 and @fldSaleProductCode = "AB%" give "WHERE [fldSaleID] =
      ' @fldSaleID AND [fldSaleProductCode] LIKE @fldSaleProductCode".
      If lstFilter.Count > 0 Then stSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")

      ' A new connection is opened for each call and disposed when the Using block ends, even when
      ' Fill throws.
      Using scConn As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConn.Open()
        Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(stSql, scConn)
          ' 30 seconds; a query running longer raises SqlException, which the catch wraps.
          scCmd.CommandTimeout = 30
          ' AddRange adds the caller's SqlParameter objects themselves, not copies. A SqlParameter
          ' already held by another command's collection raises ArgumentException here, so pass
          ' new parameter objects on each call.
          scCmd.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
            ' Fill appends to the DataSet table "SalesProducts", creating it if absent. If that
            ' DataTable has no primary key, filling the same DataSet twice gives duplicate rows.
            sdaAdapter.Fill(dsDataSet, "SalesProducts")
          End Using
        End Using
        scConn.Close()
      End Using

    Catch thrExc As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown as is, so an abort is not reported as a data error by the
      ' wrapper below.
      Throw
    Catch excError As Exception
      ' Every failure, including a bad parameter name, reaches the caller as ApplicationException
      ' with the original as InnerException. The message prefix reads "Fill" for every overload in
      ' this class.
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

  ''' <summary>Retrieves rows from the table using a LIKE comparison for strings.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="strOrderBy">ORDER BY clause for SQL statement.</param>
  ''' <param name="aspParams">Parameter values to retrieve.</param>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                 ByVal strOrderBy As String, _
                                 ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Same filter rules as FillLike, followed by an ORDER BY.
    Try
      Dim stSql As String
      Dim lstFilter As New List(Of String)
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts]"

      'Build out the WHERE clause
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstFilter.Count > 0 Then stSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")

      'Add the ORDER BY clause
      stSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' strOrderBy was inserted into the SQL text as is, not as a parameter. It must be a valid
      ' ORDER BY list such as "[fldSaleProductID] DESC".
      Using scConn As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConn.Open()
        Using scCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(stSql, scConn)
          scCmd.CommandTimeout = 30
          scCmd.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
            sdaAdapter.Fill(dsDataSet, "SalesProducts")
          End Using
        End Using
        scConn.Close()
      End Using

    Catch thrExc As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

  ''' <summary>Retrieves rows from the table matching the primary key.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="lngfldSaleID">Value for fldSaleID.</param>
  ''' <param name="intfldSaleProductID">Value for fldSaleProductID.</param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal lngfldSaleID As Int64, _
                         ByVal intfldSaleProductID As Int32)
    'This overload enumerates all fields in the specified table unlike some other reading methods elsewhere, 
    ' as some methods may deliberately omit certain fields as may be memos or images

    Try
      ' Lookup by fldSaleID and fldSaleProductID on a new connection. When nothing matches, no
      ' rows are added and no exception is raised.
      Dim stSql As String
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts] " & _
              "WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"

      Using scConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConn.Open()
        Using scCmd As New SqlClient.SqlCommand(stSql, scConn)
          scCmd.CommandTimeout = 30
          ' AddWithValue infers bigint from Int64 and int from Int32. These names must match the @
          ' names in the WHERE text exactly, or the command fails for an undeclared variable.
          scCmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
          scCmd.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)

          Using sqlAdaptor As New SqlClient.SqlDataAdapter(scCmd)
            sqlAdaptor.Fill(dsDataSet, "SalesProducts")
          End Using
        End Using
        scConn.Close()
      End Using
    Catch thrE As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

  ''' <summary>Retrieves rows from the table matching the primary key.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="strOrderBy">ORDER BY clause for SQL statement</param>
  ''' <param name="lngfldSaleID">Value for fldSaleID.</param>
  ''' <param name="intfldSaleProductID">Value for fldSaleProductID.</param>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                              ByVal strOrderBy As String, _
                              ByVal lngfldSaleID As Int64, _
                              ByVal intfldSaleProductID As Int32)
    'This overload enumerates all fields in the specified table unlike some other reading methods elsewhere, 
    ' as some methods may deliberately omit certain fields as may be memos or images

    Try
      ' Same lookup as Fill by the two IDs, with strOrderBy appended verbatim after the WHERE
      ' clause.
      Dim stSql As String
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts] " & _
              "WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID" & _
              " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConn.Open()
        Using scCmd As New SqlClient.SqlCommand(stSql, scConn)
          scCmd.CommandTimeout = 30
          scCmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
          scCmd.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)

          Using sqlAdaptor As New SqlClient.SqlDataAdapter(scCmd)
            sqlAdaptor.Fill(dsDataSet, "SalesProducts")
          End Using
        End Using
        scConn.Close()
      End Using
    Catch thrE As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

  ''' <summary>Retrieves all rows from the table.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="scConnection">SqlConnection to reuse.</param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlClient.SqlConnection)
    'This overload enumerates all fields in the specified table unlike some other reading methods elsewhere, 
    ' as some methods may deliberately omit certain fields as may be memos or images

    Try
      ' Loads every row of the table using the caller's connection, which is never closed or
      ' disposed here. If it arrives closed, Fill opens it and closes it again; if it arrives
      ' open, it stays open.
      Dim stSql As String
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts]"
      ' No transaction is set on this command, so execution fails with InvalidOperationException
      ' if scConnection has a pending local transaction. The overload that takes a SqlTransaction
      ' covers that case.
      Using scCmd As New SqlClient.SqlCommand(stSql, scConnection)
        scCmd.CommandTimeout = 30
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
          sdaAdapter.Fill(dsDataSet, "SalesProducts")
        End Using
      End Using
    Catch thrE As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

  ''' <summary>Retrieves all rows from the table.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="strOrderBy">ORDER BY clause for SQL statement.</param>
  ''' <param name="scConnection">SqlConnection to reuse.</param>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlClient.SqlConnection)
    'This overload enumerates all fields in the specified table unlike some other reading methods elsewhere, 
    ' as some methods may deliberately omit certain fields as may be memos or images

    Try
      ' Loads every row on the caller's connection, sorted by strOrderBy, which is added
      ' unchanged. The connection rules are the same as for Fill with a connection.
      Dim stSql As String
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts]" & _
              " ORDER BY " & OrderByTerm(strOrderBy)
      Using scCmd As New SqlClient.SqlCommand(stSql, scConnection)
        scCmd.CommandTimeout = 30
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
          sdaAdapter.Fill(dsDataSet, "SalesProducts")
        End Using
      End Using
    Catch thrE As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

  ''' <summary>Retrieves rows from the table using an equals comparison for all values.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="scConnection">SqlConnection to reuse.</param>
  ''' <param name="aspParams">Parameter values to retrieve.</param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlClient.SqlConnection, _
                         ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Equality-only filter on the caller's connection: every value, strings included, is compared
    ' with "=". With no parameters, all rows are loaded.
    Try
      Dim stSql As String
      Dim lstFilter As New List(Of String)
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts]"

      'Build out the WHERE clause
      For Each spParam As SqlClient.SqlParameter In aspParams
        ' A name given twice adds its condition twice and declares the same SQL variable twice,
        ' which SQL Server rejects.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Because strings use "=" here, % and _ in a value are matched as literal characters, not
        ' wildcards.
        lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstFilter.Count > 0 Then stSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")

      Using scCmd As New SqlClient.SqlCommand(stSql, scConnection)
        scCmd.CommandTimeout = 30
        ' The same parameter-ownership rule applies: objects already in another command's
        ' collection raise ArgumentException.
        scCmd.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
          sdaAdapter.Fill(dsDataSet, "SalesProducts")
        End Using
      End Using

    Catch thrExc As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

  ''' <summary>Retrieves rows from the table using an equals comparison for all values.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="strOrderBy">ORDER BY clause for SQL statement.</param>
  ''' <param name="scConnection">SqlConnection to reuse.</param>
  ''' <param name="aspParams">Parameter values to retrieve.</param>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Equality-only filter as in Fill with parameters, then strOrderBy appended verbatim. An empty
    ' order string leaves the rows unsorted.
    Try
      Dim stSql As String
      Dim lstFilter As New List(Of String)
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts]"

      'Build out the WHERE clause
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstFilter.Count > 0 Then stSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")

      'Add the ORDER BY clause
      stSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCmd As New SqlClient.SqlCommand(stSql, scConnection)
        scCmd.CommandTimeout = 30
        scCmd.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
          sdaAdapter.Fill(dsDataSet, "SalesProducts")
        End Using
      End Using

    Catch thrExc As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

  ''' <summary>Retrieves rows from the table using a LIKE comparison for strings.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="scConnection">SqlConnection to reuse.</param>
  ''' <param name="aspParams">Parameter values to retrieve.</param>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                             ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' LIKE filter on the caller's connection. A string parameter uses LIKE, a non-string one uses
    ' "=", and a DBNull value matches nothing.
    Try
      Dim stSql As String
      Dim lstFilter As New List(Of String)
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts]"

      'Build out the WHERE clause
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstFilter.Count > 0 Then stSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")

      Using scCmd As New SqlClient.SqlCommand(stSql, scConnection)
        scCmd.CommandTimeout = 30
        scCmd.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
          sdaAdapter.Fill(dsDataSet, "SalesProducts")
        End Using
      End Using

    Catch thrExc As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

  ''' <summary>Retrieves rows from the table using a LIKE comparison for strings.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="strOrderBy">ORDER BY clause for SQL statement.</param>
  ''' <param name="scConnection">SqlConnection to reuse.</param>
  ''' <param name="aspParams">Parameter values to retrieve.</param>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                 ByVal strOrderBy As String, _
                                 ByVal scConnection As SqlClient.SqlConnection, _
                                 ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' LIKE filter on the caller's connection, followed by the ORDER BY text passed in strOrderBy.
    Try
      Dim stSql As String
      Dim lstFilter As New List(Of String)
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts]"

      'Build out the WHERE clause
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstFilter.Count > 0 Then stSql &= " WHERE " & Join(lstFilter.ToArray, " AND ")

      'Add the ORDER BY clause
      stSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' A pending transaction on scConnection makes this command fail, because none is set on it.
      Using scCmd As New SqlClient.SqlCommand(stSql, scConnection)
        scCmd.CommandTimeout = 30
        scCmd.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
          sdaAdapter.Fill(dsDataSet, "SalesProducts")
        End Using
      End Using

    Catch thrExc As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

  ''' <summary>Retrieves a row from the table matching the primary key values.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="scConnection">SqlConnection to resuse.</param>
  ''' <param name="lngfldSaleID">Value for fldSaleID.</param>
  ''' <param name="intfldSaleProductID">Value for fldSaleProductID.</param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlClient.SqlConnection, _
                         ByVal lngfldSaleID As Int64, _
                         ByVal intfldSaleProductID As Int32)
    'This overload enumerates all fields in the specified table unlike some other reading methods elsewhere, 
    ' as some methods may deliberately omit certain fields as may be memos or images

    Try
      ' Key lookup on the caller's connection. The connection is left in the state it was passed
      ' in, and no match adds no rows.
      Dim stSql As String
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts] " & _
              "WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"
      ' If scConnection carries an open local transaction, this command fails, because none is
      ' assigned to it.
      Using scCmd As New SqlClient.SqlCommand(stSql, scConnection)
        scCmd.CommandTimeout = 30
        scCmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
        scCmd.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)

        Using sqlAdaptor As New SqlClient.SqlDataAdapter(scCmd)
          sqlAdaptor.Fill(dsDataSet, "SalesProducts")
        End Using
      End Using

    Catch thrE As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

  ''' <summary>Retrieves a row from the table matching the primary key values.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="strOrderBy">ORDER BY clause for SQL statement.</param>
  ''' <param name="scConnection">SqlConnection to resuse.</param>
  ''' <param name="lngfldSaleID">Value for fldSaleID.</param>
  ''' <param name="intfldSaleProductID">Value for fldSaleProductID.</param>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                         ByVal strOrderBy As String, _
                         ByVal scConnection As SqlClient.SqlConnection, _
                         ByVal lngfldSaleID As Int64, _
                         ByVal intfldSaleProductID As Int32)
    'This overload enumerates all fields in the specified table unlike some other reading methods elsewhere, 
    ' as some methods may deliberately omit certain fields as may be memos or images

    Try
      ' Key lookup on the caller's connection, sorted by strOrderBy inserted as raw SQL text after
      ' the WHERE clause.
      Dim stSql As String
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts] " & _
              "WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID" & _
              " ORDER BY " & OrderByTerm(strOrderBy)
      Using scCmd As New SqlClient.SqlCommand(stSql, scConnection)
        scCmd.CommandTimeout = 30
        scCmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
        scCmd.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)

        Using sqlAdaptor As New SqlClient.SqlDataAdapter(scCmd)
          sqlAdaptor.Fill(dsDataSet, "SalesProducts")
        End Using
      End Using

    Catch thrE As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

  ''' <summary>Retrieves all rows from the table.</summary>
  ''' <param name="dsDataSet">DataSet to populate.</param>
  ''' <param name="stTransaction">SqlTransaction to use for database operations.</param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlClient.SqlConnection, _
                         ByVal stTransaction As SqlClient.SqlTransaction)
    'This overload enumerates all fields in the specified table unlike some other reading methods elsewhere, 
    ' as some methods may deliberately omit certain fields as may be memos or images

    Try
      ' Loads every row inside the caller's transaction, so the rows read include that
      ' transaction's uncommitted changes. Neither the connection nor the transaction is
      ' committed, closed or disposed here.
      Dim stSql As String
      stSql = "SELECT " & _
              "[fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], " & _
              "[fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], " & _
              "[fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], " & _
              "[fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], " & _
              "[ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], " & _
              "[Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], " & _
              "[ProductPLU] " & _
              "FROM [SalesProducts]"
      ' stTransaction must belong to scConnection; otherwise SqlCommand raises
      ' InvalidOperationException when Fill executes. Passing it is required whenever the
      ' connection has a pending transaction.
      Using scCmd As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
        scCmd.CommandTimeout = 30
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
          sdaAdapter.Fill(dsDataSet, "SalesProducts")
        End Using
      End Using

    Catch thrE As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & excError.Message, excError)
    End Try
  End Sub

End Class

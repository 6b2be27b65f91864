' Reads rows of the Product table into the typed table clsRalbetoDtProduct, returning either one
' row or a whole filled table. Every method builds a SELECT with the same fixed column list. Some
' methods then add a WHERE clause built from the names of the SqlParameter objects the caller
' passes, and some add an ORDER BY built by OrderByTerm. Each call opens its own connection from
' modGlobals.Connection.RalbetoConnectionString, fills the table through a SqlDataAdapter, and
' closes the connection again, so calls share no state and need no order. Any failure other than a
' thread abort reaches the caller as an ApplicationException that wraps the original exception.
Partial Friend NotInheritable Class clsRalbetoDbProduct

  ''' <summary>
  ''' Gets a data row from the database.
  ''' </summary>
  ''' <returns>The data row, or null if not found.</returns>
  ''' <remarks>If you specify values for multiple criteria, they are joined with "AND".</remarks>
  ''' <exception cref="System.Data.SqlClient.SqlException">If the database could not be reached or the query failed.</exception>
  Friend Shared Function GetDataRowLike(ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsRalbetoDrProduct
    ' Stays Nothing when no row matches, which gives the documented null result.
    Dim drProduct As clsRalbetoDrProduct = Nothing
    Try
      Dim strSelectCmd As String
      ' Holds one criterion string per parameter; the criteria are later joined with " AND ".
      Dim lstCriteria As New List(Of String)
      ' This column list is repeated in every query of this class. Change all of them together so
      ' each method fills clsRalbetoDtProduct with the same columns.
      strSelectCmd = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], " & _
                            "[ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], " & _
                            "[PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], " & _
                            "[PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], " & _
                            "[PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], " & _
                            "[PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], " & _
                            "[CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], " & _
                            "[ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], " & _
                            "[ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], " & _
                            "[ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], " & _
                            "[ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], " & _
                            "[ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], " & _
                            "[ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], " & _
                            "[PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], " & _
                            "[PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                            "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
      ' Each parameter name does double duty: with its '@' it is the SQL placeholder, and without
      ' it it is the column name, so "@ProductDescription" yields a criterion on
      ' [ProductDescription] that refers to @ProductDescription.
      For Each p As Data.SqlClient.SqlParameter In aspParams
        ' A name such as "ProductID" has no '@' and stops the call here. This throw sits inside
        ' the Try, so the outer Catch wraps this ApplicationException in a second one with the
        ' error prefix.
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
        End If
        ' The test is on the runtime type of p.Value, not on the column's type. A String value
        ' gets LIKE, while numbers, booleans and DBNull get "=". Wildcards such as % or _ must
        ' already be in the value; "Beef" with no wildcard matches only the exact text.
        If TypeOf p.Value Is String Then
          ' Trim("@") strips '@' from both ends of the name, so "@ProductPLUCode" becomes the
          ' bracketed column [ProductPLUCode].
          lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] LIKE " & p.ParameterName)
        Else
          lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
        End If
      Next p
      ' With @ProductDescription = "Beef%" and @ProductInactive = False this appends " WHERE
      ' [ProductDescription] LIKE @ProductDescription AND [ProductInactive] = @ProductInactive".
      ' An empty array adds no WHERE, so the whole table is queried and its first row is returned.
      If lstCriteria.Count > 0 Then strSelectCmd &= " WHERE " & Join(lstCriteria.ToArray(), " AND ")
      ' A fresh connection per call means this method never depends on a connection left open by
      ' another caller.
      Using cnDb As New Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        cnDb.Open()
        Using cmdSelect As New Data.SqlClient.SqlCommand(strSelectCmd, cnDb)
          ' A query running longer than 15 seconds fails with a timeout and is reported through
          ' the Catch below.
          cmdSelect.CommandTimeout = 15
          ' The caller's own SqlParameter objects are attached to this command. Their names must
          ' match the placeholders written into the WHERE text above, and their values travel as
          ' parameters rather than as SQL text.
          cmdSelect.Parameters.AddRange(aspParams)
          Using daSelect As New Data.SqlClient.SqlDataAdapter(cmdSelect)
            ' The table exists only to receive the query result and is disposed when this block
            ' ends; only the row taken from it leaves the method.
            Using dt As New clsRalbetoDtProduct
              daSelect.Fill(dt)
              ' Only the first row is kept. The query has no ORDER BY, so when several rows match,
              ' which one comes first is up to the server.
              If dt.Rows.Count > 0 Then drProduct = dt.Rows(0)
            End Using
          End Using
        End Using
        ' The Using block also closes the connection when an exception leaves the block early, so
        ' this explicit Close only matters on the normal path.
        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' A thread abort is re-raised unchanged so the runtime can keep unwinding the thread instead
      ' of treating it as a data error.
      Throw
    Catch ex As Exception
      ' Connection, timeout and SQL errors all arrive here, as does the '@' check above. The
      ' caller receives an ApplicationException whose InnerException is the original error, so
      ' catching SqlException directly will not see it.
      Throw New ApplicationException("clsRalbetoDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & ex.Message, ex)
    End Try
    ' Returns Nothing when no row matched, or the first matching row otherwise.
    Return drProduct
  End Function

#Region "Row Loaders"
  ''' <summary>
  ''' Gets a data row from the database.
  ''' </summary>
  ''' <returns>The data row, or null if not found.</returns>
  ''' <exception cref="System.Data.SqlClient.SqlException">If the database could not be reached or the query failed.</exception>
  Friend Shared Function GetDataRow(ByVal intProductID As Integer) As clsRalbetoDrProduct
    ' Remains Nothing when no product has the given ID.
    Dim drProduct As clsRalbetoDrProduct = Nothing
    Try
      Dim strSelectCmd As String
      ' Unlike the Like variant, the filter here is fixed to a single column: only [ProductID] is
      ' compared, through the @ProductID placeholder.
      strSelectCmd = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], " & _
                            "[ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], " & _
                            "[PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], " & _
                            "[PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], " & _
                            "[PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], " & _
                            "[PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], " & _
                            "[CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], " & _
                            "[ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], " & _
                            "[ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], " & _
                            "[ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], " & _
                            "[ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], " & _
                            "[ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], " & _
                            "[ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], " & _
                            "[PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], " & _
                            "[PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                            "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] " & _
                            "WHERE [ProductID] = @ProductID"

      Using cnDb As New Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        cnDb.Open()
        Using cmdSelect As New Data.SqlClient.SqlCommand(strSelectCmd, cnDb)
          cmdSelect.CommandTimeout = 15
          ' AddWithValue infers the SQL type from the .NET Integer, so the comparison is an
          ' integer match on [ProductID].
          cmdSelect.Parameters.AddWithValue("@ProductID", intProductID)
          Using daSelect As New Data.SqlClient.SqlDataAdapter(cmdSelect)
            Using dt As New clsRalbetoDtProduct
              daSelect.Fill(dt)
              ' If several rows carried the same ID, only the first returned by the server would
              ' be kept.
              If dt.Rows.Count > 0 Then drProduct = dt.Rows(0)
            End Using
          End Using
        End Using
        ' The Using block closes the connection on the error path as well.
        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Thread aborts bypass the wrapping below.
      Throw
    Catch ex As Exception
      ' Failures reach the caller wrapped in an ApplicationException with the original error as
      ' InnerException.
      Throw New ApplicationException("clsRalbetoDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & ex.Message, ex)
    End Try
    ' Returns Nothing for an unknown ID, otherwise the row.
    Return drProduct
  End Function
#End Region

#Region "Table Loaders"
  ''' <summary>
  ''' Gets the entire table from the database, unsorted.
  ''' </summary>
  ''' <returns>The data table object.</returns>
  ''' <exception cref="System.Data.SqlClient.SqlException">If the database could not be reached or the query failed.</exception>
  Friend Shared Function GetDataTable() As clsRalbetoDtProduct
    ' Declared without a value; it is assigned inside the Using block, and Return is reached only
    ' when no exception was thrown, so a partly filled table is never returned.
    Dim dt As clsRalbetoDtProduct
    Try
      Dim strSelectCmd As String
      ' No WHERE and no ORDER BY, so every row comes back in whatever order the server chooses.
      strSelectCmd = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], " & _
                            "[ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], " & _
                            "[PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                            "[PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], " & _
                            "[PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], " & _
                            "[PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                            "[ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], " & _
                            "[ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], " & _
                            "[ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                            "[ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], " & _
                            "[ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], " & _
                            "[ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                            "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], " & _
                            "[PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], " & _
                            "[PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                            "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

      ' Each call opens and closes its own connection.
      Using cnDb As New Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        cnDb.Open()
        Using cmdSelect As New Data.SqlClient.SqlCommand(strSelectCmd, cnDb)
          ' Queries over 15 seconds fail and are wrapped by the Catch below.
          cmdSelect.CommandTimeout = 15
          Using daSelect As New Data.SqlClient.SqlDataAdapter(cmdSelect)
            ' The table is created only after the connection and command exist, and it is returned
            ' rather than disposed, so the caller owns it.
            dt = New clsRalbetoDtProduct
            ' An empty Product table gives an empty table object, not Nothing.
            daSelect.Fill(dt)
          End Using
        End Using
        ' The Using block still closes the connection when Fill throws.
        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Thread aborts are re-raised without wrapping.
      Throw
    Catch ex As Exception
      ' Any other failure becomes an ApplicationException that carries the original error as
      ' InnerException.
      Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
    End Try
    ' Holds every row of the table in the caller-owned table object.
    Return dt
  End Function
  ''' <summary>
  ''' Gets the entire table from the database, sorted by the specified field(s).
  ''' </summary>
  ''' <param name="strOrderBy">The fields, and optionally the sort order, separated by commas. Example: FirstName, LastName DESC</param>
  ''' <returns>The data table object.</returns>
  ''' <exception cref="System.Data.SqlClient.SqlException">If the database could not be reached or the query failed.</exception>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtProduct
    ' Assigned only after the query text is built, so an error from OrderByTerm or from the query
    ' leaves nothing to return.
    Dim dt As clsRalbetoDtProduct
    Try
      Dim strSelectCmd As String
      ' The sort text is appended to the SQL as it is and is not a parameter. It must be a valid
      ' ORDER BY list using the column names of this table, for example "ProductDescription,
      ' ProductPrice DESC". An empty value leaves the rows unsorted; an invalid value makes the
      ' query fail, and the caller receives an ApplicationException.
      strSelectCmd = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], " & _
                            "[ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], " & _
                            "[PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                            "[PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], " & _
                            "[PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], " & _
                            "[PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                            "[ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], " & _
                            "[ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], " & _
                            "[ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                            "[ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], " & _
                            "[ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], " & _
                            "[ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                            "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], " & _
                            "[PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], " & _
                            "[PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                            "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] " & _
                            "ORDER BY " & OrderByTerm(strOrderBy)

      ' The query text already holds the ORDER BY term, so only the connection, command and fill
      ' steps remain.
      Using cnDb As New Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        cnDb.Open()
        Using cmdSelect As New Data.SqlClient.SqlCommand(strSelectCmd, cnDb)
          ' The sort is done by the server, so it also counts against this 15-second limit.
          cmdSelect.CommandTimeout = 15
          Using daSelect As New Data.SqlClient.SqlDataAdapter(cmdSelect)
            ' Created here and handed to the caller without disposal.
            dt = New clsRalbetoDtProduct
            ' Fill adds the rows in the order the reader returns them, so the table keeps the
            ' ORDER BY sequence.
            daSelect.Fill(dt)
          End Using
        End Using
        ' The Using block closes the connection if Fill fails.
        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Thread aborts pass through unwrapped.
      Throw
    Catch ex As Exception
      ' A bad sort term reaches the caller here, as an ApplicationException with the server's
      ' error as InnerException.
      Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
    End Try
    ' All rows, ordered by the requested term.
    Return dt
  End Function
  ''' <summary>
  ''' Gets part of the table from the database, unsorted.
  ''' </summary>
  ''' <param name="aspParams">The criteria to be used for the WHERE clause of the SELECT statement.</param>
  ''' <returns>The data table object.</returns>
  ''' <remarks>If you specify values for multiple criteria, they are joined with "AND".</remarks>
  ''' <exception cref="System.Data.SqlClient.SqlException">If the database could not be reached or the query failed.</exception>
  Friend Shared Function GetDataTable(ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsRalbetoDtProduct
    ' Assigned inside the Using block; only a successful fill reaches Return.
    Dim dt As clsRalbetoDtProduct
    Try
      Dim strSelectCmd As String
      ' One "column = placeholder" entry per parameter.
      Dim lstCriteria As New List(Of String)
      strSelectCmd = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], " & _
                            "[ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], " & _
                            "[PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                            "[PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], " & _
                            "[PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], " & _
                            "[PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                            "[ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], " & _
                            "[ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], " & _
                            "[ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                            "[ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], " & _
                            "[ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], " & _
                            "[ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                            "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], " & _
                            "[PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], " & _
                            "[PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                            "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
      ' Every criterion uses "=", string values included, so a % in a value is compared as a
      ' literal character. Use GetDataTableLike for pattern matching.
      For Each p As Data.SqlClient.SqlParameter In aspParams
        ' Names without '@' are rejected before any connection is opened; the Catch below then
        ' wraps this exception.
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
        End If
        ' For example, "@ProductGroupID" with value 3 yields "[ProductGroupID] = @ProductGroupID".
        lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
      Next p
      ' With no parameters no WHERE is added and the result equals GetDataTable(): every row,
      ' unsorted.
      If lstCriteria.Count > 0 Then strSelectCmd &= " WHERE " & Join(lstCriteria.ToArray(), " AND ")
      Using cnDb As New Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        cnDb.Open()
        Using cmdSelect As New Data.SqlClient.SqlCommand(strSelectCmd, cnDb)
          cmdSelect.CommandTimeout = 15
          ' The caller's parameter objects supply the values for the placeholders named in the
          ' WHERE text.
          cmdSelect.Parameters.AddRange(aspParams)
          Using daSelect As New Data.SqlClient.SqlDataAdapter(cmdSelect)
            ' The new table belongs to the caller once returned.
            dt = New clsRalbetoDtProduct
            ' No match gives an empty table, not Nothing.
            daSelect.Fill(dt)
          End Using
        End Using
        ' The connection is also closed by the Using block when an exception occurs.
        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Thread aborts are not wrapped.
      Throw
    Catch ex As Exception
      ' Other failures, including the '@' check, are wrapped with the original as InnerException.
      Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
    End Try
    ' Returns the matching rows in server order.
    Return dt
  End Function
  ''' <summary>
  ''' Gets part of the table from the database, sorted by the specified field(s).
  ''' </summary>
  ''' <param name="strOrderBy">The fields, and optionally the sort order, separated by commas. Example: FirstName, LastName DESC</param>
  ''' <param name="aspParams">The criteria to be used for the WHERE clause of the SELECT statement.</param>
  ''' <returns>The data table object.</returns>
  ''' <remarks>If you specify values for multiple criteria, they are joined with "AND".</remarks>
  ''' <exception cref="System.Data.SqlClient.SqlException">If the database could not be reached or the query failed.</exception>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsRalbetoDtProduct
    ' Assigned only on the success path inside the Using block.
    Dim dt As clsRalbetoDtProduct
    Try
      Dim strSelectCmd As String
      ' Criteria gathered here become the WHERE clause, which must come before the ORDER BY.
      Dim lstCriteria As New List(Of String)
      strSelectCmd = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], " & _
                            "[ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], " & _
                            "[PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                            "[PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], " & _
                            "[PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], " & _
                            "[PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                            "[ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], " & _
                            "[ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], " & _
                            "[ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                            "[ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], " & _
                            "[ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], " & _
                            "[ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                            "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], " & _
                            "[PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], " & _
                            "[PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                            "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
      ' The same name rule applies as in the other loaders: the name without '@' is the column,
      ' and the name with '@' is the placeholder.
      For Each p As Data.SqlClient.SqlParameter In aspParams
        If Not p.ParameterName.StartsWith("@") Then
          ' Thrown inside the Try, so the caller receives it wrapped in a second
          ' ApplicationException.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
        End If
        ' Always an equality test here, whatever the value's type.
        lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
      Next p
      ' The appends must happen in this order, WHERE first and ORDER BY second, to give "... FROM
      ' [Product] WHERE ... ORDER BY ...". With no criteria the text goes straight from FROM to
      ' ORDER BY.
      If lstCriteria.Count > 0 Then strSelectCmd &= " WHERE " & Join(lstCriteria.ToArray(), " AND ")
      ' The ORDER BY is appended even when the parameter list is empty.
      strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using cnDb As New Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        cnDb.Open()
        Using cmdSelect As New Data.SqlClient.SqlCommand(strSelectCmd, cnDb)
          cmdSelect.CommandTimeout = 15
          ' Parameter values are bound here to the placeholders written into the WHERE text.
          cmdSelect.Parameters.AddRange(aspParams)
          Using daSelect As New Data.SqlClient.SqlDataAdapter(cmdSelect)
            dt = New clsRalbetoDtProduct
            ' The rows keep the server's sort order as they are added.
            daSelect.Fill(dt)
          End Using
        End Using
        ' The Using block closes the connection on failure as well.
        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Thread aborts are re-raised as they are.
      Throw
    Catch ex As Exception
      ' Other failures reach the caller as an ApplicationException with an InnerException.
      Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
    End Try
    ' Returns the filtered rows in the requested order.
    Return dt
  End Function
  ''' <summary>
  ''' Gets part of the table from the database, unsorted.
  ''' </summary>
  ''' <param name="aspParams">The criteria (using LIKE) to be used for the WHERE clause of the SELECT statement.</param>
  ''' <returns>The data table object.</returns>
  ''' <remarks>If you specify values for multiple criteria, they are joined with "AND".</remarks>
  ''' <exception cref="System.Data.SqlClient.SqlException">If the database could not be reached or the query failed.</exception>
  Friend Shared Function GetDataTableLike(ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsRalbetoDtProduct
    ' Set only after a successful query build and fill.
    Dim dt As clsRalbetoDtProduct
    Try
      Dim strSelectCmd As String
      ' Collects one LIKE or "=" criterion per parameter.
      Dim lstCriteria As New List(Of String)
      strSelectCmd = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], " & _
                            "[ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], " & _
                            "[PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                            "[PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], " & _
                            "[PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], " & _
                            "[PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                            "[ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], " & _
                            "[ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], " & _
                            "[ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                            "[ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], " & _
                            "[ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], " & _
                            "[ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                            "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], " & _
                            "[PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], " & _
                            "[PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                            "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
      ' Each name must begin with '@'; the name without it is the column compared.
      For Each p As Data.SqlClient.SqlParameter In aspParams
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
        End If
        ' The choice depends on the value's runtime type. @ProductDescription = "%Lamb%" gives
        ' "[ProductDescription] LIKE @ProductDescription", while @ProductInactive = False gives
        ' "[ProductInactive] = @ProductInactive". A DBNull value is not a String, so it takes the
        ' "=" branch.
        If TypeOf p.Value Is String Then
          lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] LIKE " & p.ParameterName)
        Else
          lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
        End If
      Next p
      ' The mixed criteria are joined with AND; an empty array leaves the whole table selected.
      If lstCriteria.Count > 0 Then strSelectCmd &= " WHERE " & Join(lstCriteria.ToArray(), " AND ")
      Using cnDb As New Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        cnDb.Open()
        Using cmdSelect As New Data.SqlClient.SqlCommand(strSelectCmd, cnDb)
          cmdSelect.CommandTimeout = 15
          ' Values, including any wildcard characters, travel as parameter values, not as SQL
          ' text.
          cmdSelect.Parameters.AddRange(aspParams)
          Using daSelect As New Data.SqlClient.SqlDataAdapter(cmdSelect)
            ' The returned table belongs to the caller.
            dt = New clsRalbetoDtProduct
            ' No matching row leaves the table empty.
            daSelect.Fill(dt)
          End Using
        End Using
        ' Closed by the Using block on the error path too.
        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Thread aborts pass through.
      Throw
    Catch ex As Exception
      ' Failures are wrapped, keeping the original as InnerException.
      Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
    End Try
    ' Returns all rows matching every criterion, in server order.
    Return dt
  End Function
  ''' <summary>
  ''' Gets part of the table from the database, sorted by the specified field(s).
  ''' </summary>
  ''' <param name="strOrderBy">The fields, and optionally the sort order, separated by commas. Example: FirstName, LastName DESC</param>
  ''' <param name="aspParams">The criteria (using LIKE) to be used for the WHERE clause of the SELECT statement.</param>
  ''' <returns>The data table object.</returns>
  ''' <remarks>If you specify values for multiple criteria, they are joined with "AND".</remarks>
  ''' <exception cref="System.Data.SqlClient.SqlException">If the database could not be reached or the query failed.</exception>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsRalbetoDtProduct
    ' Reaches Return only after a successful fill.
    Dim dt As clsRalbetoDtProduct
    Try
      Dim strSelectCmd As String
      ' Built into the WHERE clause, which precedes the ORDER BY appended later.
      Dim lstCriteria As New List(Of String)
      strSelectCmd = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], " & _
                            "[ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], " & _
                            "[PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], " & _
                            "[PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], " & _
                            "[PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], " & _
                            "[PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                            "[ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], " & _
                            "[ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], " & _
                            "[ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], " & _
                            "[ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], " & _
                            "[ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], " & _
                            "[ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], " & _
                            "[ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], " & _
                            "[PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], " & _
                            "[PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], " & _
                            "[ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
      ' The '@' rule and the column mapping match the other loaders.
      For Each p As Data.SqlClient.SqlParameter In aspParams
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
        End If
        ' String values become LIKE patterns; every other value is compared with "=".
        If TypeOf p.Value Is String Then
          lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] LIKE " & p.ParameterName)
        Else
          lstCriteria.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
        End If
      Next p
      ' For example, @ProductBrandName = "A%" with @ProductAreaID = 2 gives " WHERE
      ' [ProductBrandName] LIKE @ProductBrandName AND [ProductAreaID] = @ProductAreaID".
      If lstCriteria.Count > 0 Then strSelectCmd &= " WHERE " & Join(lstCriteria.ToArray(), " AND ")
      ' Appended after the WHERE, and appended even when no criteria were given.
      strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using cnDb As New Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        cnDb.Open()
        Using cmdSelect As New Data.SqlClient.SqlCommand(strSelectCmd, cnDb)
          cmdSelect.CommandTimeout = 15
          ' Binds the caller's values, patterns included, to the placeholders.
          cmdSelect.Parameters.AddRange(aspParams)
          Using daSelect As New Data.SqlClient.SqlDataAdapter(cmdSelect)
            dt = New clsRalbetoDtProduct
            ' Rows are added in the sorted order the server returns.
            daSelect.Fill(dt)
          End Using
        End Using
        ' The Using block closes the connection on failure too.
        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Thread aborts are not wrapped.
      Throw
    Catch ex As Exception
      ' Any other error, including an invalid sort term, is wrapped with the original as
      ' InnerException.
      Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & ex.Message, ex)
    End Try
    ' Returns the matching rows, sorted as requested.
    Return dt
  End Function
#End Region

End Class

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSales

#Region " Selects "

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' The data access method used to read the values in a database row, for the
  ''' fields in the "Sales" table, into a strongly typed DataSet object. This uses parameters
  ''' to select which record to retrieve.
  ''' </summary>
  ''' <returns>A clsDsSales object containing the results of the select.</returns>
  ''' <remarks>A strongly typed DataSet object is returned, containing a strongly
  ''' typed DataTable object, called "Sales", containing one row
  ''' for each row retrieved from the table.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetRecord( _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsSales

    ' Unlike the other methods, this one opens its own connection from
    ' modGlobals.Connection.PcsConnectionString instead of taking one from the caller. Each
    ' parameter's name minus the '@' is the column it filters on.
    Dim dsReturn As clsDsSales

    ' The '@' check below runs inside this Try, so a bad parameter name reaches the caller as an
    ' ApplicationException that wraps the one thrown there.
    Try

      ' Begin building the SELECT statement.
      Dim strSql As String = _
        "SELECT " & _
          "[fldSaleID], " & _
          "[fldSaleDateTime], " & _
          "[fldOperatorCode], " & _
          "[fldCustomerID], " & _
          "[fldSaleMoneyReceived], " & _
          "[fldDiscountResonID], " & _
          "[fldDiscountTypeID], " & _
          "[fldSaleDiscount], " & _
          "[fldSaleInvoiceNumber], " & _
          "[fldSaleMarkDown], " & _
          "[fldSaleComputerName], " & _
          "[fldSalesShiftID], " & _
          "[fldSaleGrandTotalEx], " & _
          "[fldSaleHoldComment], " & _
          "[fldSaledHold], " & _
          "[fldSalePostcode], " & _
          "[fldSaleComplete], " & _
          "[fldSaleInTender], " & _
          "[fldSaleTaxTotal], " & _
          "[fldSaleExported], " & _
          "[SaleNotes], " & _
          "[SaleInTenderTimestampUtc] " & _
        "FROM [Sales]"

      ' Specify a WHERE clause to use the supplied parameters, if any.
      Dim lstrParams As New List(Of String)
      ' Each parameter name must match a Sales column exactly, or SQL Server rejects the command
      ' and the error is wrapped below. Example: @fldOperatorCode and @fldSaleComplete give "WHERE
      ' [fldOperatorCode] = @fldOperatorCode AND [fldSaleComplete] = @fldSaleComplete", and every
      ' condition must hold.
      For Each spmThis As SqlParameter In aspParams
        ' Parameter names must start with '@'.
        If spmThis.ParameterName.StartsWith("@") = False Then
          ' Without the leading '@' the column text and the placeholder would be the same bare
          ' word, so "[fldX] = fldX" would compare the column with itself and the filter would
          ' match every row where that column is not NULL.
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
        End If
        ' Add "[database column name] = @Value" for each field being passed.
        lstrParams.Add("[" & spmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmThis.ParameterName)
      Next
      ' If there are any parameters, add a WHERE clause to the SQL
      If lstrParams.Count > 0 Then
        ' An empty ParamArray builds no WHERE clause, so every row of Sales is returned.
        strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If

      ' Open the connection and execute the SELECT command.
      Using scn As New SqlConnection( _
        modGlobals.Connection.PcsConnectionString)
        scn.Open()
        ' The caller's own SqlParameter objects are attached to this command. A parameter already
        ' held by another command's collection makes AddRange throw.
        Using scmSelect As New SqlCommand(strSql, scn)
          scmSelect.CommandTimeout = 30
          ' Add the search parameters
          scmSelect.Parameters.AddRange(aspParams)
          ' Fill DataSet.
          Using sdaSelect As New SqlDataAdapter(scmSelect)
            dsReturn = New clsDsSales
            ' The "Sales" name maps the result onto the typed table of that name in clsDsSales;
            ' any other name would make Fill add a separate untyped table and leave the typed one
            ' empty.
            sdaSelect.Fill(dsReturn, "Sales")
          End Using
        End Using
        ' Connection closed and disposed here.
        scn.Close()
      End Using

    Catch exThread As Threading.ThreadAbortException

      ' Throw on any ThreadAbortException.
      Throw

    Catch exCatch As Exception

      ' VB takes the first matching Catch, so the ThreadAbortException clause must stay above this
      ' one or that exception would be wrapped here. The original error is kept as InnerException.
      Throw New ApplicationException( _
        "clsDbSales.GetRecord: Error retrieving data from table " & _
        """Sales"": " & exCatch.Message, exCatch)

    End Try

    ' Every failure path throws, so this line is reached only after Fill and the result is never
    ' Nothing. No matches give an empty Sales table.
    Return dsReturn

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' The data access method used to read the values in a database row, for the
  ''' fields in the "Sales" table, into a strongly typed DataSet object. This uses parameters
  ''' to select which record to retrieve.
  ''' </summary>
  ''' <returns>A clsDsSales object containing the results of the select.</returns>
  ''' <remarks>A strongly typed DataSet object is returned, containing a strongly
  ''' typed DataTable object, called "Sales", containing one row
  ''' for each row retrieved from the table.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetRecordLike( _
      ByVal ParamArray aspParams() As SqlParameter) As clsDsSales

    ' Same as GetRecord, except that String values are compared with LIKE. The caller supplies any
    ' % or _ wildcards in the value itself, and a string without wildcards matches only that text,
    ' subject to the column's collation.
    Dim dsReturn As clsDsSales

    Try

      ' Begin building the SELECT statement.
      Dim strSql As String = _
        "SELECT " & _
          "[fldSaleID], " & _
          "[fldSaleDateTime], " & _
          "[fldOperatorCode], " & _
          "[fldCustomerID], " & _
          "[fldSaleMoneyReceived], " & _
          "[fldDiscountResonID], " & _
          "[fldDiscountTypeID], " & _
          "[fldSaleDiscount], " & _
          "[fldSaleInvoiceNumber], " & _
          "[fldSaleMarkDown], " & _
          "[fldSaleComputerName], " & _
          "[fldSalesShiftID], " & _
          "[fldSaleGrandTotalEx], " & _
          "[fldSaleHoldComment], " & _
          "[fldSaledHold], " & _
          "[fldSalePostcode], " & _
          "[fldSaleComplete], " & _
          "[fldSaleInTender], " & _
          "[fldSaleTaxTotal], " & _
          "[fldSaleExported], " & _
          "[SaleNotes], " & _
          "[SaleInTenderTimestampUtc] " & _
        "FROM [Sales]"

      ' Specify a WHERE clause to use the supplied parameters, if any.
      Dim lstrParams As New List(Of String)
      For Each spmThis As SqlParameter In aspParams
        ' Parameter names must start with '@'.
        If spmThis.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
        End If
        ' Add "[database column name] LIKE @Value" for strings and "[database column name] = @Value" for other types.
        If TypeOf (spmThis.Value) Is String Then
          ' Example: @fldSalePostcode set to "AB1%" gives "[fldSalePostcode] LIKE
          ' @fldSalePostcode" and matches every postcode starting with AB1. A '%', '_' or '['
          ' meant literally must be escaped by the caller, e.g. as [%].
          lstrParams.Add("[" & spmThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmThis.ParameterName)
        Else
          ' Only the runtime type of Value picks the operator, so numbers, dates, Booleans and
          ' DBNull all use '='. A DBNull value gives "= NULL", which matches no row under SQL
          ' Server's default ANSI_NULLS setting.
          lstrParams.Add("[" & spmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmThis.ParameterName)
        End If
      Next
      ' If there are any parameters, add a WHERE clause to the SQL
      If lstrParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If

      ' Open the connection and execute the SELECT command.
      Using scn As New SqlConnection( _
        modGlobals.Connection.PcsConnectionString)
        scn.Open()
        Using scmSelect As New SqlCommand(strSql, scn)
          scmSelect.CommandTimeout = 30
          ' Add the search parameters
          scmSelect.Parameters.AddRange(aspParams)
          ' Fill DataSet.
          Using sdaSelect As New SqlDataAdapter(scmSelect)
            dsReturn = New clsDsSales
            ' This must stay "Sales" for the same reason as in GetRecord.
            sdaSelect.Fill(dsReturn, "Sales")
          End Using
        End Using
        ' Connection closed and disposed here.
        scn.Close()
      End Using

    Catch exThread As Threading.ThreadAbortException

      ' Throw on any ThreadAbortException.
      Throw

    Catch exCatch As Exception

      Throw New ApplicationException( _
        "clsDbSales.GetRecord: Error retrieving data from table " & _
        """Sales"": " & exCatch.Message, exCatch)

    End Try

    ' Never Nothing, since any failure has already thrown.
    Return dsReturn

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' The data access method used to read the values in a database row, for the
  ''' fields in the "Sales" table, into a strongly typed DataRow object. This returns
  ''' the first row of all records in the table.
  ''' </summary>
  ''' <param name="scConnection">A SqlConnection object to carry out the request.</param>
  ''' <returns>If successful, a clsDbSales.clsDrSales row object with user
  ''' modifiable fields set from the table. Returns <c>Nothing</c> if no row is
  ''' found.</returns>
  ''' 
  Friend Shared Function GetDataRow( _
    ByVal scConnection As SqlConnection) _
    As clsDbSales.clsDrSales

    ' Uses the caller's connection. Fill opens it if it is closed and closes it again afterwards,
    ' and leaves an already open connection open. With neither WHERE nor ORDER BY, SQL Server does
    ' not guarantee which row comes first, so the row returned can differ between calls. The whole
    ' table is read to keep one row.
    Dim drReturn As clsDbSales.clsDrSales = Nothing

    Try

      ' Begin building the SELECT statement.
      Dim strSql As String = _
        "SELECT " & _
          "[fldSaleID], " & _
          "[fldSaleDateTime], " & _
          "[fldOperatorCode], " & _
          "[fldCustomerID], " & _
          "[fldSaleMoneyReceived], " & _
          "[fldDiscountResonID], " & _
          "[fldDiscountTypeID], " & _
          "[fldSaleDiscount], " & _
          "[fldSaleInvoiceNumber], " & _
          "[fldSaleMarkDown], " & _
          "[fldSaleComputerName], " & _
          "[fldSalesShiftID], " & _
          "[fldSaleGrandTotalEx], " & _
          "[fldSaleHoldComment], " & _
          "[fldSaledHold], " & _
          "[fldSalePostcode], " & _
          "[fldSaleComplete], " & _
          "[fldSaleInTender], " & _
          "[fldSaleTaxTotal], " & _
          "[fldSaleExported], " & _
          "[SaleNotes], " & _
          "[SaleInTenderTimestampUtc] " & _
        "FROM [Sales]"

      ' Execute the SELECT command.
      Using scmSelect As New SqlCommand(strSql, scConnection)
        scmSelect.CommandTimeout = 30
        ' Fill datatable.
        Using sdaSelect As New SqlDataAdapter(scmSelect)
          Using dtbTemp As New clsDbSales.clsDtSales
            ' Columns are matched to clsDtSales by name. A selected column the typed table lacks
            ' would be added as an extra untyped column, so the SELECT list must stay in step with
            ' the typed table.
            sdaSelect.Fill(dtbTemp)
            ' With zero rows drReturn stays Nothing, which is how callers learn that nothing was
            ' found.
            If dtbTemp.Rows.Count > 0 Then
              drReturn = dtbTemp.Rows(0)
            End If
          End Using
        End Using
      End Using

    Catch exThread As Threading.ThreadAbortException

      ' Throw on any ThreadAbortException.
      Throw

    Catch exCatch As Exception

      Throw New ApplicationException( _
        "clsDbSales.GetDataRow: Error retrieving data from table " & _
        """Sales"": " & exCatch.Message, exCatch)

    End Try

    ' Nothing only for an empty result; errors throw instead.
    Return drReturn

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' The data access method used to read the values in a database row, for the
  ''' fields in the "Sales" table, into a strongly typed DataRow object. This uses parameters
  ''' to select which row to retrieve (thus a unique record).
  ''' </summary>
  ''' <param name="scConnection">A SqlConnection object to carry out the request.</param>
  ''' <returns>If successful, a clsDbSales.clsDrSales object with user
  ''' modifiable fields set from the table. Returns <c>Nothing</c> if no row is
  ''' found.</returns>
  ''' 
  Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDbSales.clsDrSales

    ' Called with only a connection, VB binds to the one-argument overload, which runs the same
    ' unfiltered query. Where several rows match, only the first is returned, and with no ORDER BY
    ' which one comes first is up to SQL Server.
    Dim drReturn As clsDbSales.clsDrSales = Nothing

    Try

      ' Begin building the SELECT statement.
      Dim strSql As String = _
        "SELECT " & _
          "[fldSaleID], " & _
          "[fldSaleDateTime], " & _
          "[fldOperatorCode], " & _
          "[fldCustomerID], " & _
          "[fldSaleMoneyReceived], " & _
          "[fldDiscountResonID], " & _
          "[fldDiscountTypeID], " & _
          "[fldSaleDiscount], " & _
          "[fldSaleInvoiceNumber], " & _
          "[fldSaleMarkDown], " & _
          "[fldSaleComputerName], " & _
          "[fldSalesShiftID], " & _
          "[fldSaleGrandTotalEx], " & _
          "[fldSaleHoldComment], " & _
          "[fldSaledHold], " & _
          "[fldSalePostcode], " & _
          "[fldSaleComplete], " & _
          "[fldSaleInTender], " & _
          "[fldSaleTaxTotal], " & _
          "[fldSaleExported], " & _
          "[SaleNotes], " & _
          "[SaleInTenderTimestampUtc] " & _
        "FROM [Sales]"

      ' Specify a WHERE clause to use the supplied parameters, if any.
      Dim lstrParams As New List(Of String)
      ' @fldSaleID gives "[fldSaleID] = @fldSaleID". All conditions are joined with AND.
      For Each spmThis As SqlParameter In aspParams
        ' Parameter names must start with '@'.
        If spmThis.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
        End If
        ' Add "[database column name] = @Value" for each field being passed.
        lstrParams.Add("[" & spmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmThis.ParameterName)
      Next
      ' If there are any parameters, add a WHERE clause to the SQL
      If lstrParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If

      ' Execute the SELECT command.
      Using scmSelect As New SqlCommand(strSql, scConnection)
        scmSelect.CommandTimeout = 30
        ' Add the search parameters
        scmSelect.Parameters.AddRange(aspParams)
        ' Fill datatable.
        Using sdaSelect As New SqlDataAdapter(scmSelect)
          Using dtbTemp As New clsDbSales.clsDtSales
            sdaSelect.Fill(dtbTemp)
            ' Further matching rows are read and then dropped with dtbTemp.
            If dtbTemp.Rows.Count > 0 Then
              drReturn = dtbTemp.Rows(0)
            End If
          End Using
        End Using
      End Using

    Catch exThread As Threading.ThreadAbortException

      ' Throw on any ThreadAbortException.
      Throw

    Catch exCatch As Exception

      Throw New ApplicationException( _
        "clsDbSales.GetDataRow: Error retrieving data from table " & _
        """Sales"": " & exCatch.Message, exCatch)

    End Try

    Return drReturn

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' The data access method used to read the values in a database row, for the
  ''' fields in the "Sales" table, into a strongly typed DataRow object. This uses parameters
  ''' to select which row to retrieve (thus a unique record).
  ''' </summary>
  ''' <param name="scConnection">A SqlConnection object to carry out the request.</param>
  ''' <returns>If successful, a clsDbSales.clsDrSales object with user
  ''' modifiable fields set from the table. Returns <c>Nothing</c> if no row is
  ''' found.</returns>
  ''' 
  Friend Shared Function GetDataRowLike( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDbSales.clsDrSales

    ' Works like GetDataRow with parameters, but String values use LIKE. A pattern can match many
    ' rows, and only the first one read is returned, which is not a fixed row without ORDER BY.
    Dim drReturn As clsDbSales.clsDrSales = Nothing

    Try

      ' Begin building the SELECT statement.
      Dim strSql As String = _
        "SELECT " & _
          "[fldSaleID], " & _
          "[fldSaleDateTime], " & _
          "[fldOperatorCode], " & _
          "[fldCustomerID], " & _
          "[fldSaleMoneyReceived], " & _
          "[fldDiscountResonID], " & _
          "[fldDiscountTypeID], " & _
          "[fldSaleDiscount], " & _
          "[fldSaleInvoiceNumber], " & _
          "[fldSaleMarkDown], " & _
          "[fldSaleComputerName], " & _
          "[fldSalesShiftID], " & _
          "[fldSaleGrandTotalEx], " & _
          "[fldSaleHoldComment], " & _
          "[fldSaledHold], " & _
          "[fldSalePostcode], " & _
          "[fldSaleComplete], " & _
          "[fldSaleInTender], " & _
          "[fldSaleTaxTotal], " & _
          "[fldSaleExported], " & _
          "[SaleNotes], " & _
          "[SaleInTenderTimestampUtc] " & _
        "FROM [Sales]"

      ' Specify a WHERE clause to use the supplied parameters, if any.
      Dim lstrParams As New List(Of String)
      For Each spmThis As SqlParameter In aspParams
        ' Parameter names must start with '@'.
        If spmThis.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
        End If
        ' Add "[database column name] LIKE @Value" for strings and "[database column name] = @Value" for other types.
        If TypeOf (spmThis.Value) Is String Then
          ' Even a wildcard-free string goes through LIKE, so a '%', '_' or '[' inside the search
          ' text acts as a pattern character.
          lstrParams.Add("[" & spmThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmThis.ParameterName)
        Else
          ' DBNull and non-string values compare with '=', so a DBNull value matches no row.
          lstrParams.Add("[" & spmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmThis.ParameterName)
        End If
      Next
      ' If there are any parameters, add a WHERE clause to the SQL
      If lstrParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If

      ' Execute the SELECT command.
      Using scmSelect As New SqlCommand(strSql, scConnection)
        scmSelect.CommandTimeout = 30
        ' Add the search parameters
        scmSelect.Parameters.AddRange(aspParams)
        ' Fill datatable.
        Using sdaSelect As New SqlDataAdapter(scmSelect)
          Using dtbTemp As New clsDbSales.clsDtSales
            sdaSelect.Fill(dtbTemp)
            If dtbTemp.Rows.Count > 0 Then
              drReturn = dtbTemp.Rows(0)
            End If
          End Using
        End Using
      End Using

    Catch exThread As Threading.ThreadAbortException

      ' Throw on any ThreadAbortException.
      Throw

    Catch exCatch As Exception

      Throw New ApplicationException( _
        "clsDbSales.GetDataRow: Error retrieving data from table " & _
        """Sales"": " & exCatch.Message, exCatch)

    End Try

    Return drReturn

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' The data access method used to read the values in a database row, for the
  ''' fields in the "Sales" table, into a strongly typed DataRow object. This
  ''' uses the primary key to retrieve the unique record.
  ''' </summary>
  ''' 
  ''' <param name="scConnection">A SqlConnection object to carry out the request.</param>
  ''' <param name="lngfldSaleID">An Int64 value, presumably from the primary key of table "Sales".</param>
  ''' 
  ''' <returns>If succesful, a clsDbSales.clsDrSales object with
  ''' user modifiable fields set from the table. Returns <c>Nothing</c> if no row is
  ''' found with the supplied primary key.</returns>
  ''' 
  Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal lngfldSaleID As Int64 _
    ) As clsDbSales.clsDrSales

    ' Primary-key lookup. A call with an Int64 id binds here rather than to the ParamArray
    ' overload. Returns Nothing when no row has this id, and the first row read if more than one
    ' does.
    Dim drReturn As clsDbSales.clsDrSales = Nothing

    Try
      ' Begin building the SELECT statement.
      Dim strSql As String = _
        "SELECT " & _
          "[fldSaleID], " & _
          "[fldSaleDateTime], " & _
          "[fldOperatorCode], " & _
          "[fldCustomerID], " & _
          "[fldSaleMoneyReceived], " & _
          "[fldDiscountResonID], " & _
          "[fldDiscountTypeID], " & _
          "[fldSaleDiscount], " & _
          "[fldSaleInvoiceNumber], " & _
          "[fldSaleMarkDown], " & _
          "[fldSaleComputerName], " & _
          "[fldSalesShiftID], " & _
          "[fldSaleGrandTotalEx], " & _
          "[fldSaleHoldComment], " & _
          "[fldSaledHold], " & _
          "[fldSalePostcode], " & _
          "[fldSaleComplete], " & _
          "[fldSaleInTender], " & _
          "[fldSaleTaxTotal], " & _
          "[fldSaleExported], " & _
          "[SaleNotes], " & _
          "[SaleInTenderTimestampUtc] " & _
        "FROM [Sales] " & _
          "WHERE [fldSaleID] = @fldSaleID"

      ' Execute the SELECT command.
      Using scmSelect As New SqlCommand(strSql, scConnection)
        ' The id travels as a parameter, and AddWithValue infers bigint from the Int64, so no
        ' value is concatenated into the SQL text.
        scmSelect.CommandTimeout = 30
        ' Add the search parameter
        scmSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
        ' Fill datatable.
        Using sdaSelect As New SqlDataAdapter(scmSelect)
          Using dtbTemp As New clsDbSales.clsDtSales
            sdaSelect.Fill(dtbTemp)
            If dtbTemp.Rows.Count > 0 Then
              drReturn = dtbTemp.Rows(0)
            End If
          End Using
        End Using
      End Using

    Catch exThread As Threading.ThreadAbortException

      ' Throw on any ThreadAbortException.
      Throw

    Catch exCatch As Exception

      Throw New ApplicationException( _
        "clsDbSales.GetDataRow: Error retrieving data from table " & _
        """Sales"": " & exCatch.Message, exCatch)

    End Try

    Return drReturn

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' The data access method used to fill a strongly typed DataTable object with
  ''' rows resulting from a table SELECT. All fields are returned (no fields
  ''' managed by stored procedures are necessary.)
  ''' </summary>
  ''' 
  ''' <param name="scConnection">A SqlConnection object to carry out the request.</param>
  ''' 
  ''' <returns>If successful, a clsDbSales.clsDtSales object
  ''' with any rows retrieved from the table. Should never return <c>Nothing</c>,
  ''' however rows may not be present in the table.</returns>
  ''' 
  Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection _
    ) As clsDbSales.clsDtSales

    ' Reads every row of Sales in no guaranteed order. Fill opens and closes a closed connection
    ' and leaves an open one open.
    Dim dtbReturn As clsDbSales.clsDtSales

    Try

      ' Begin building the SELECT statement.
      Dim strSql As String = _
        "SELECT " & _
          "[fldSaleID], " & _
          "[fldSaleDateTime], " & _
          "[fldOperatorCode], " & _
          "[fldCustomerID], " & _
          "[fldSaleMoneyReceived], " & _
          "[fldDiscountResonID], " & _
          "[fldDiscountTypeID], " & _
          "[fldSaleDiscount], " & _
          "[fldSaleInvoiceNumber], " & _
          "[fldSaleMarkDown], " & _
          "[fldSaleComputerName], " & _
          "[fldSalesShiftID], " & _
          "[fldSaleGrandTotalEx], " & _
          "[fldSaleHoldComment], " & _
          "[fldSaledHold], " & _
          "[fldSalePostcode], " & _
          "[fldSaleComplete], " & _
          "[fldSaleInTender], " & _
          "[fldSaleTaxTotal], " & _
          "[fldSaleExported], " & _
          "[SaleNotes], " & _
          "[SaleInTenderTimestampUtc] " & _
        "FROM [Sales]"

      ' Execute the SELECT command.
      Using scmSelect As New SqlCommand(strSql, scConnection)
        scmSelect.CommandTimeout = 30
        ' Fill datatable.
        Using sdaSelect As New SqlDataAdapter(scmSelect)
          dtbReturn = New clsDbSales.clsDtSales()
          ' No rows yield an empty clsDtSales, not Nothing.
          sdaSelect.Fill(dtbReturn)
        End Using
      End Using

    Catch exThread As Threading.ThreadAbortException

      ' Throw on any ThreadAbortException.
      Throw

    Catch exCatch As Exception

      Throw New ApplicationException( _
        "clsDbSales.GetDataTable: Error retrieving data from table " & _
        """Sales"": " & exCatch.Message, exCatch)

    End Try

    Return dtbReturn

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' The data access method used to fill a strongly typed DataTable object with
  ''' rows resulting from a table SELECT. All fields are returned (no fields
  ''' managed by stored procedures are necessary.) The rows are sorted using the order by string.
  ''' </summary>
  ''' 
  ''' <param name="scConnection">A SqlConnection object to carry out the request.</param>
  ''' <param name="strOrderBy">A string containing the sort order used to return the data.
  ''' Only column names, each with an optional ASC or DESC, separated by commas are accepted.</param>
  ''' 
  ''' <returns>If successful, a clsDbSales.clsDtSales object
  ''' with any rows retrieved from the table. Should never return <c>Nothing</c>,
  ''' however rows may not be present in the table.</returns>
  ''' 
  Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection _
    ) As clsDbSales.clsDtSales

    ' The sort string is validated before any SQL is built or any command is created, so a
    ' rejected value never reaches the server.
    Dim dtbReturn As clsDbSales.clsDtSales

    ' The check accepts names like "fldSaleDateTime DESC, [fldSaleID]" or "Sales.fldSaleID asc",
    ' ignoring case. It rejects Nothing or an empty string (at least one name is required),
    ' parentheses, quotes, expressions and keywords such as COLLATE. Digits count as \w, so "2
    ' DESC" passes and sorts by the second selected column, fldSaleDateTime. strOrderBy is
    ' appended to the SQL text as it stands, so this check is the only thing limiting it to names
    ' and directions.
    Try

      ' Only column names with an optional sort direction may be used to sort.
      If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), _
          "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
          Text.RegularExpressions.RegexOptions.IgnoreCase) Then
        ' Thrown inside the Try, so callers receive it wrapped in the ApplicationException below.
        Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
      End If

      ' Begin building the SELECT statement.
      Dim strSql As String = _
        "SELECT " & _
          "[fldSaleID], " & _
          "[fldSaleDateTime], " & _
          "[fldOperatorCode], " & _
          "[fldCustomerID], " & _
          "[fldSaleMoneyReceived], " & _
          "[fldDiscountResonID], " & _
          "[fldDiscountTypeID], " & _
          "[fldSaleDiscount], " & _
          "[fldSaleInvoiceNumber], " & _
          "[fldSaleMarkDown], " & _
          "[fldSaleComputerName], " & _
          "[fldSalesShiftID], " & _
          "[fldSaleGrandTotalEx], " & _
          "[fldSaleHoldComment], " & _
          "[fldSaledHold], " & _
          "[fldSalePostcode], " & _
          "[fldSaleComplete], " & _
          "[fldSaleInTender], " & _
          "[fldSaleTaxTotal], " & _
          "[fldSaleExported], " & _
          "[SaleNotes], " & _
          "[SaleInTenderTimestampUtc] " & _
        "FROM [Sales] ORDER BY " & strOrderBy

      ' Execute the SELECT command.
      Using scmSelect As New SqlCommand(strSql, scConnection)
        scmSelect.CommandTimeout = 30
        ' Fill datatable.
        Using sdaSelect As New SqlDataAdapter(scmSelect)
          dtbReturn = New clsDbSales.clsDtSales()
          sdaSelect.Fill(dtbReturn)
        End Using
      End Using

    Catch exThread As Threading.ThreadAbortException

      ' Throw on any ThreadAbortException.
      Throw

    Catch exCatch As Exception

      Throw New ApplicationException( _
        "clsDbSales.GetDataTable: Error retrieving data from table " & _
        """Sales"": " & exCatch.Message, exCatch)

    End Try

    Return dtbReturn

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' The data access method used to fill a strongly typed DataTable object with
  ''' rows resulting from a table SELECT. All fields are returned (no fields
  ''' managed by stored procedures are necessary.) This function uses an array of
  ''' SqlParameter() objects to find the rows for the table.
  ''' </summary>
  ''' 
  ''' <param name="scConnection">A SqlConnection object to carry out the request.</param>
  ''' <param name="aspParams">A comma separated list of SqlParameter objects that
  ''' contain the search values used to find the rows.</param>
  ''' 
  ''' <returns>If successful, a clsDbSales.clsDtSales object
  ''' with any rows retrieved from the table. Should never return <c>Nothing</c>,
  ''' however rows may not be present in the table.</returns>
  ''' 
  Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDbSales.clsDtSales

    ' Returns every row matching all parameters exactly, or every row when none are given.
    Dim dtbReturn As clsDbSales.clsDtSales

    Try

      ' Begin building the SELECT statement.
      Dim strSql As String = _
        "SELECT " & _
          "[fldSaleID], " & _
          "[fldSaleDateTime], " & _
          "[fldOperatorCode], " & _
          "[fldCustomerID], " & _
          "[fldSaleMoneyReceived], " & _
          "[fldDiscountResonID], " & _
          "[fldDiscountTypeID], " & _
          "[fldSaleDiscount], " & _
          "[fldSaleInvoiceNumber], " & _
          "[fldSaleMarkDown], " & _
          "[fldSaleComputerName], " & _
          "[fldSalesShiftID], " & _
          "[fldSaleGrandTotalEx], " & _
          "[fldSaleHoldComment], " & _
          "[fldSaledHold], " & _
          "[fldSalePostcode], " & _
          "[fldSaleComplete], " & _
          "[fldSaleInTender], " & _
          "[fldSaleTaxTotal], " & _
          "[fldSaleExported], " & _
          "[SaleNotes], " & _
          "[SaleInTenderTimestampUtc] " & _
        "FROM [Sales]"

      ' Specify a WHERE clause to use the supplied parameters, if any.
      Dim lstrParams As New List(Of String)
      ' Example: @fldSalesShiftID and @fldSaleExported give "WHERE [fldSalesShiftID] =
      ' @fldSalesShiftID AND [fldSaleExported] = @fldSaleExported".
      For Each spmThis As SqlParameter In aspParams
        ' Parameter names must start with '@'.
        If spmThis.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
        End If
        ' Add "[database column name] = @Value" for each field being passed.
        lstrParams.Add("[" & spmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmThis.ParameterName)
      Next
      ' If there are any parameters, add a WHERE clause to the SQL
      If lstrParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If

      ' Execute the SELECT command.
      Using scmSelect As New SqlCommand(strSql, scConnection)
        ' Parameter objects already attached to another command make the AddRange below throw, so
        ' callers pass objects not in use elsewhere.
        scmSelect.CommandTimeout = 30
        ' Add the search parameters
        scmSelect.Parameters.AddRange(aspParams)
        ' Fill datatable.
        Using sdaSelect As New SqlDataAdapter(scmSelect)
          dtbReturn = New clsDbSales.clsDtSales()
          sdaSelect.Fill(dtbReturn)
        End Using
      End Using

    Catch exThread As Threading.ThreadAbortException

      ' Throw on any ThreadAbortException.
      Throw

    Catch exCatch As Exception

      Throw New ApplicationException( _
        "clsDbSales.GetDataTable: Error retrieving data from table " & _
        """Sales"": " & exCatch.Message, exCatch)

    End Try

    ' Never Nothing: either Fill ran or the method threw.
    Return dtbReturn

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' The data access method used to fill a strongly typed DataTable object with
  ''' rows resulting from a table SELECT. All fields are returned (no fields
  ''' managed by stored procedures are necessary.) This function uses an array of
  ''' SqlParameter() objects to find the rows for the table. The rows are sorted using the order by string.
  ''' </summary>
  ''' 
  ''' <param name="scConnection">A SqlConnection object to carry out the request.</param>
  ''' <param name="aspParams">A comma separated list of SqlParameter objects that
  ''' contain the search values used to find the rows.</param>
  ''' <param name="strOrderBy">A string containing the sort order used to return the data.
  ''' Only column names, each with an optional ASC or DESC, separated by commas are accepted.</param>
  ''' 
  ''' <returns>If successful, a clsDbSales.clsDtSales object
  ''' with any rows retrieved from the table. Should never return <c>Nothing</c>,
  ''' however rows may not be present in the table.</returns>
  ''' 
  Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDbSales.clsDtSales

    ' Filters like GetDataTable, then sorts. The WHERE clause holds only placeholders, so
    ' strOrderBy is the one caller string placed in the SQL text, and it is checked first.
    Dim dtbReturn As clsDbSales.clsDtSales

    Try

      ' Begin building the SELECT statement.
      Dim strSql As String = _
        "SELECT " & _
          "[fldSaleID], " & _
          "[fldSaleDateTime], " & _
          "[fldOperatorCode], " & _
          "[fldCustomerID], " & _
          "[fldSaleMoneyReceived], " & _
          "[fldDiscountResonID], " & _
          "[fldDiscountTypeID], " & _
          "[fldSaleDiscount], " & _
          "[fldSaleInvoiceNumber], " & _
          "[fldSaleMarkDown], " & _
          "[fldSaleComputerName], " & _
          "[fldSalesShiftID], " & _
          "[fldSaleGrandTotalEx], " & _
          "[fldSaleHoldComment], " & _
          "[fldSaledHold], " & _
          "[fldSalePostcode], " & _
          "[fldSaleComplete], " & _
          "[fldSaleInTender], " & _
          "[fldSaleTaxTotal], " & _
          "[fldSaleExported], " & _
          "[SaleNotes], " & _
          "[SaleInTenderTimestampUtc] " & _
        "FROM [Sales]"

      ' Specify a WHERE clause to use the supplied parameters, if any.
      Dim lstrParams As New List(Of String)
      ' Example: @fldSaleComplete with strOrderBy "fldSaleDateTime DESC" gives "... WHERE
      ' [fldSaleComplete] = @fldSaleComplete ORDER BY fldSaleDateTime DESC".
      For Each spmThis As SqlParameter In aspParams
        ' Parameter names must start with '@'.
        If spmThis.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
        End If
        ' Add "[database column name] = @Value" for each field being passed.
        lstrParams.Add("[" & spmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmThis.ParameterName)
      Next
      ' If there are any parameters, add a WHERE clause to the SQL
      If lstrParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If

      ' Only column names with an optional sort direction may be used to sort.
      If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), _
          "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
          Text.RegularExpressions.RegexOptions.IgnoreCase) Then
        ' The check comes after the WHERE clause is built but before the command exists, so a
        ' rejected sort string sends nothing to the server.
        Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
      End If

      ' Add the order by clause to the SQL statement.
      strSql &= " ORDER BY " & strOrderBy

      ' Execute the SELECT command.
      Using scmSelect As New SqlCommand(strSql, scConnection)
        scmSelect.CommandTimeout = 30
        ' Add the search parameters
        scmSelect.Parameters.AddRange(aspParams)
        ' Fill datatable.
        Using sdaSelect As New SqlDataAdapter(scmSelect)
          dtbReturn = New clsDbSales.clsDtSales()
          sdaSelect.Fill(dtbReturn)
        End Using
      End Using

    Catch exThread As Threading.ThreadAbortException

      ' Throw on any ThreadAbortException.
      Throw

    Catch exCatch As Exception

      Throw New ApplicationException( _
        "clsDbSales.GetDataTable: Error retrieving data from table " & _
        """Sales"": " & exCatch.Message, exCatch)

    End Try

    Return dtbReturn

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' The data access method used to fill a strongly typed DataTable object with
  ''' rows resulting from a table SELECT. All fields are returned (no fields
  ''' managed by stored procedures are necessary.) This function uses an array of
  ''' SqlParameter() objects to find the rows for the table, using an operator.
  ''' </summary>
  ''' 
  ''' <param name="scConnection">A SqlConnection object to carry out the request.</param>
  ''' <param name="aspParams">A comma separated list of SqlParameter objects that
  ''' contain the search values used to find the rows.</param>
  ''' 
  ''' <returns>If successful, a clsDbSales.clsDtSales object
  ''' with any rows retrieved from the table. Should never return <c>Nothing</c>,
  ''' however rows may not be present in the table.</returns>
  ''' 
  Friend Shared Function GetDataTableLike( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDbSales.clsDtSales

    ' String values match with LIKE and need caller-supplied wildcards. Other values, including
    ' DBNull, use '=', and DBNull then matches nothing. With no parameters the whole table is
    ' read.
    Dim dtbReturn As clsDbSales.clsDtSales

    Try

      ' Begin building the SELECT statement.
      Dim strSql As String = _
        "SELECT " & _
          "[fldSaleID], " & _
          "[fldSaleDateTime], " & _
          "[fldOperatorCode], " & _
          "[fldCustomerID], " & _
          "[fldSaleMoneyReceived], " & _
          "[fldDiscountResonID], " & _
          "[fldDiscountTypeID], " & _
          "[fldSaleDiscount], " & _
          "[fldSaleInvoiceNumber], " & _
          "[fldSaleMarkDown], " & _
          "[fldSaleComputerName], " & _
          "[fldSalesShiftID], " & _
          "[fldSaleGrandTotalEx], " & _
          "[fldSaleHoldComment], " & _
          "[fldSaledHold], " & _
          "[fldSalePostcode], " & _
          "[fldSaleComplete], " & _
          "[fldSaleInTender], " & _
          "[fldSaleTaxTotal], " & _
          "[fldSaleExported], " & _
          "[SaleNotes], " & _
          "[SaleInTenderTimestampUtc] " & _
        "FROM [Sales]"

      ' Specify a WHERE clause to use the supplied parameters, if any.
      Dim lstrParams As New List(Of String)
      For Each spmThis As SqlParameter In aspParams
        ' Parameter names must start with '@'.
        If spmThis.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
        End If
        ' Add "[database column name] LIKE @Value" for strings and "[database column name] = @Value" for other types.
        If TypeOf (spmThis.Value) Is String Then
          ' Example: @SaleNotes set to "%refund%" matches notes containing "refund" anywhere. A
          ' leading % stops SQL Server from seeking an index on that column.
          lstrParams.Add("[" & spmThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmThis.ParameterName)
        Else
          lstrParams.Add("[" & spmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmThis.ParameterName)
        End If
      Next
      ' If there are any parameters, add a WHERE clause to the SQL
      If lstrParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If

      ' Execute the SELECT command.
      Using scmSelect As New SqlCommand(strSql, scConnection)
        ' The SqlParameter objects are attached to this command by AddRange and must not be held
        ' by another command's collection.
        scmSelect.CommandTimeout = 30
        ' Add the search parameters
        scmSelect.Parameters.AddRange(aspParams)
        ' Fill datatable.
        Using sdaSelect As New SqlDataAdapter(scmSelect)
          dtbReturn = New clsDbSales.clsDtSales()
          sdaSelect.Fill(dtbReturn)
        End Using
      End Using

    Catch exThread As Threading.ThreadAbortException

      ' Throw on any ThreadAbortException.
      Throw

    Catch exCatch As Exception

      Throw New ApplicationException( _
        "clsDbSales.GetDataTable: Error retrieving data from table " & _
        """Sales"": " & exCatch.Message, exCatch)

    End Try

    Return dtbReturn

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' The data access method used to fill a strongly typed DataTable object with
  ''' rows resulting from a table SELECT. All fields are returned (no fields
  ''' managed by stored procedures are necessary.) This function uses an array of
  ''' SqlParameter() objects to find the rows for the table, using an operator.
  ''' The rows are sorted using the order by string.
  ''' </summary>
  ''' 
  ''' <param name="scConnection">A SqlConnection object to carry out the request.</param>
  ''' <param name="aspParams">A comma separated list of SqlParameter objects that
  ''' contain the search values used to find the rows.</param>
  ''' <param name="strOrderBy">A string containing the sort order used to return the data.
  ''' Only column names, each with an optional ASC or DESC, separated by commas are accepted.</param>
  ''' 
  ''' <returns>If successful, a clsDbSales.clsDtSales object
  ''' with any rows retrieved from the table. Should never return <c>Nothing</c>,
  ''' however rows may not be present in the table.</returns>
  ''' 
  Friend Shared Function GetDataTableLikeSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDbSales.clsDtSales

    ' Combines the LIKE filtering of GetDataTableLike with the checked ORDER BY of
    ' GetDataTableSort. Example: @fldSaleHoldComment set to "%card%" with "fldSaleDateTime DESC"
    ' gives "... WHERE [fldSaleHoldComment] LIKE @fldSaleHoldComment ORDER BY fldSaleDateTime
    ' DESC".
    Dim dtbReturn As clsDbSales.clsDtSales

    Try

      ' Begin building the SELECT statement.
      Dim strSql As String = _
        "SELECT " & _
          "[fldSaleID], " & _
          "[fldSaleDateTime], " & _
          "[fldOperatorCode], " & _
          "[fldCustomerID], " & _
          "[fldSaleMoneyReceived], " & _
          "[fldDiscountResonID], " & _
          "[fldDiscountTypeID], " & _
          "[fldSaleDiscount], " & _
          "[fldSaleInvoiceNumber], " & _
          "[fldSaleMarkDown], " & _
          "[fldSaleComputerName], " & _
          "[fldSalesShiftID], " & _
          "[fldSaleGrandTotalEx], " & _
          "[fldSaleHoldComment], " & _
          "[fldSaledHold], " & _
          "[fldSalePostcode], " & _
          "[fldSaleComplete], " & _
          "[fldSaleInTender], " & _
          "[fldSaleTaxTotal], " & _
          "[fldSaleExported], " & _
          "[SaleNotes], " & _
          "[SaleInTenderTimestampUtc] " & _
        "FROM [Sales]"

      ' Specify a WHERE clause to use the supplied parameters, if any.
      Dim lstrParams As New List(Of String)
      For Each spmThis As SqlParameter In aspParams
        ' Parameter names must start with '@'.
        If spmThis.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spmThis.ParameterName)
        End If
        ' Add "[database column name] LIKE @Value" for strings and "[database column name] = @Value" for other types.
        If TypeOf (spmThis.Value) Is String Then
          lstrParams.Add("[" & spmThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmThis.ParameterName)
        Else
          lstrParams.Add("[" & spmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmThis.ParameterName)
        End If
      Next
      ' If there are any parameters, add a WHERE clause to the SQL
      If lstrParams.Count > 0 Then
        strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If

      ' Only column names with an optional sort direction may be used to sort.
      If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), _
          "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
          Text.RegularExpressions.RegexOptions.IgnoreCase) Then
        ' Nothing, an empty string or anything beyond names and ASC/DESC ends up here, and the
        ' caller receives it wrapped by the Catch below.
        Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
      End If

      ' Add the order by clause to the SQL statement.
      strSql &= " ORDER BY " & strOrderBy

      ' Execute the SELECT command.
      Using scmSelect As New SqlCommand(strSql, scConnection)
        scmSelect.CommandTimeout = 30
        ' Add the search parameters
        scmSelect.Parameters.AddRange(aspParams)
        ' Fill datatable.
        Using sdaSelect As New SqlDataAdapter(scmSelect)
          dtbReturn = New clsDbSales.clsDtSales()
          sdaSelect.Fill(dtbReturn)
        End Using
      End Using

    Catch exThread As Threading.ThreadAbortException

      ' Throw on any ThreadAbortException.
      Throw

    Catch exCatch As Exception

      Throw New ApplicationException( _
        "clsDbSales.GetDataTable: Error retrieving data from table " & _
        """Sales"": " & exCatch.Message, exCatch)

    End Try

    ' Never Nothing; an empty match returns an empty table.
    Return dtbReturn

  End Function

#End Region

End Class

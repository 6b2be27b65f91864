Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSales
   ''' <summary>
   ''' <para>Method to retrieve data from the table - "Sales", using a WHERE clause for each passed parameter.</para>
   ''' </summary>
   ''' <param name="scConnection">An open SQL connection</param>
   ''' <param name="stTransaction">An optional database transaction if required, otherwise NULL</param>
   ''' <param name="aspParams">SQL Parameters (SqlParameter) in the form '@fieldName'</param>
   ''' <returns>The first data row satisfying the where clause, in the form of a clsDrSales object.</returns>
   ''' <remarks>  
   ''' <seealso cref="clsDtSales">clsDtSales Object</seealso>
   ''' <seealso cref="clsDrSales">clsDrSales Object</seealso>
   ''' </remarks>
   Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDrSales
      Dim drReturn As clsDrSales = Nothing

      Try
         Dim strSQL As String
         Dim abWhere As New List(Of String)

         ' The same column list is repeated in every method of this class. A column added to or
         ' removed from Sales has to be changed in each copy.
         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
         For Each spPar In aspParams
            ' This check runs inside the Try, so a badly named parameter still reaches the caller
            ' wrapped in the ApplicationException below. In that case no query is sent.
            If Not spPar.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spPar.ParameterName)
            End If
            ' The column name comes from the parameter name with the '@' trimmed, so "@fldSaleID"
            ' becomes "[fldSaleID] = @fldSaleID". Each parameter's name must therefore match a
            ' column of Sales exactly.
            abWhere.Add("[" + spPar.ParameterName.Trim("@"c) + "] = " + spPar.ParameterName)
         Next
         ' With no parameters the WHERE clause is omitted and every row of Sales is read. Only the
         ' first one is returned, in whatever order the server supplies.
         If abWhere.Count > 0 Then
            strSQL += " WHERE " + Join(abWhere.ToArray, " AND ")
         End If

         ' stTransaction may be Nothing. If the connection has a pending local transaction,
         ' SqlCommand requires that same transaction here or execution fails.
         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            ' Thirty seconds matches the SqlCommand default; a longer query on a large Sales table
            ' fails with a timeout that is wrapped below.
            scmCommand.CommandTimeout = 30

            ' AddRange attaches the caller's own SqlParameter objects to this command. ADO.NET
            ' lets a parameter belong to only one collection at a time, so callers should pass
            ' fresh parameter objects on each call rather than reuse them across calls.
            scmCommand.Parameters.AddRange(aspParams)
            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               Using dtData = New clsDtSales
                  ' Fill leaves the connection in the state it found it. If the connection is
                  ' closed, Fill opens it and closes it again.
                  sdaAdapter.Fill(dtData)

                  If dtData.Rows.Count > 0 Then
                     ' Only the first matching row is returned and any further matches are
                     ' discarded. When nothing matches, drReturn stays Nothing and the caller
                     ' receives Nothing.
                     drReturn = CType(dtData.Rows(0), clsDrSales)
                  End If
               End Using
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         ' ThreadAbortException is rethrown unchanged so it is not wrapped in an
         ' ApplicationException like other failures. The runtime would raise it again at the end
         ' of the catch anyway.
         Throw
      Catch ex As Exception
         ' Every other failure, including the name check above, surfaces as an
         ' ApplicationException. The message is prefixed with the method name, and the original
         ' exception is kept as InnerException.
         Throw New ApplicationException("clsDbSales.GetDataRow: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      Return drReturn
   End Function

   ''' <summary>
   ''' <para>Method to retrieve data from the table - "Sales", using a WHERE clause for each passed parameter.</para>
   ''' <para>String parameters are compared with LIKE, all others with an equality.</para>
   ''' </summary>
   ''' <param name="scConnection">An open SQL connection</param>
   ''' <param name="stTransaction">An optional database transaction if required, otherwise NULL</param>
   ''' <param name="aspParams">SQL Parameters (SqlParameter) in the form '@fieldName'</param>
   ''' <returns>The first data row satisfying the where clause, in the form of a clsDrSales object.</returns>
   ''' <remarks>  
   ''' <seealso cref="clsDtSales">clsDtSales Object</seealso>
   ''' <seealso cref="clsDrSales">clsDrSales Object</seealso>
   ''' </remarks>
   Friend Shared Function GetDataRowLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDrSales
      ' Nothing is returned when no row matches. Any failure is thrown rather than returned.
      Dim drReturn As clsDrSales = Nothing

      Try
         Dim strSQL As String
         Dim abWhere As New List(Of String)

         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
         For Each spPar In aspParams
            If Not spPar.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spPar.ParameterName)
            End If
            ' The choice between LIKE and equality depends on the runtime type of Value, not on
            ' SqlDbType. A Nothing or DBNull value is not a String, so it takes the equality
            ' branch. Callers must supply their own wildcards, e.g. "AB%". Without them, LIKE
            ' compares the whole text.
            If TypeOf spPar.Value Is String Then
               abWhere.Add("[" + spPar.ParameterName.Trim("@"c) + "] LIKE " + spPar.ParameterName)
            Else
               abWhere.Add("[" + spPar.ParameterName.Trim("@"c) + "] = " + spPar.ParameterName)
            End If
         Next
         If abWhere.Count > 0 Then
            strSQL += " WHERE " + Join(abWhere.ToArray, " AND ")
         End If

         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 30

            scmCommand.Parameters.AddRange(aspParams)
            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               Using dtData = New clsDtSales
                  sdaAdapter.Fill(dtData)

                  If dtData.Rows.Count > 0 Then
                     drReturn = CType(dtData.Rows(0), clsDrSales)
                  End If
               End Using
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         ' The message names GetDataRow although this is GetDataRowLike; the InnerException holds
         ' the original error.
         Throw New ApplicationException("clsDbSales.GetDataRow: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      Return drReturn
   End Function

   ''' <summary>
   ''' <para>Method to retrieve data from the table - "Sales", using a where clause.</para>
   ''' <para>However, only the fields contained in the primary key will be used.</para>
   ''' </summary>
   ''' <param name="scConnection">An open SQL connection</param>
   ''' <param name="stTransaction">An optional database transaction if required, otherwise NULL</param>
   ''' <param name="lngfldSaleID">BigInt  (Primary Key)</param>
   ''' <returns>A data row containing the requested data, in the form of a clsDrSales object.</returns>
   ''' <remarks>  
   ''' <seealso cref="clsDtSales">clsDtSales Object</seealso>
   ''' <seealso cref="clsDrSales">clsDrSales Object</seealso>
   ''' </remarks>
   Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal lngfldSaleID As Int64) As clsDrSales
      ' Looks up a single sale by its key value; Nothing is returned when no row has that
      ' fldSaleID.
      Dim drReturn As clsDrSales = Nothing

      Try
         Dim strSQL As String

         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales] WHERE [fldSaleID] = @fldSaleID"

         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 30

            ' AddWithValue with an Int64 infers SqlDbType.BigInt, matching the BigInt key column
            ' named in the summary.
            scmCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               Using dtData = New clsDtSales
                  sdaAdapter.Fill(dtData)

                  If dtData.Rows.Count > 0 Then
                     drReturn = CType(dtData.Rows(0), clsDrSales)
                  End If
               End Using
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbSales.GetDataRow: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      Return drReturn
   End Function
   ''' <summary>
   ''' <para>Method to retrieve all data from the table - "Sales".</para>
   ''' </summary>
   ''' <param name="scConnection">An open SQL connection</param>
   ''' <param name="stTransaction">An optional database transaction if required, otherwise NULL</param>
   ''' <returns>A data table containing the requested data, in the form of a clsDtSales object.</returns>
   ''' <remarks>  
   ''' <seealso cref="clsDtSales">clsDtSales Object</seealso>
   ''' <seealso cref="clsDrSales">clsDrSales Object</seealso>
   ''' </remarks>
   Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDtSales
      Dim dtReturn As clsDtSales

      Try
         Dim strSQL As String

         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"

         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 30

            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               ' A new table is created for each call, so the caller owns the returned clsDtSales
               ' and no rows are shared between calls.
               dtReturn = New clsDtSales
               sdaAdapter.Fill(dtReturn)
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      ' dtReturn is assigned only inside the Try, but every failure path throws, so this line is
      ' reached only after Fill succeeded.
      Return dtReturn
   End Function

   ''' <summary>
   ''' Returns every row of Sales sorted by strOrderBy, with no filter. The column list and error
   ''' handling are the same as in GetDataTable.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDtSales
      Dim dtReturn As clsDtSales

      Try
         Dim strSQL As String

         ' strOrderBy is appended verbatim after ORDER BY and must name columns of Sales, e.g.
         ' "[fldSaleInvoiceNumber]". An empty value leaves the rows unsorted.
         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales] ORDER BY " + OrderByTerm(strOrderBy)

         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 30

            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               dtReturn = New clsDtSales
               sdaAdapter.Fill(dtReturn)
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      Return dtReturn
   End Function
   ''' <summary>
   ''' <para>Method to retrieve data from the table - "Sales", using a where clause.</para>
   ''' </summary>
   ''' <param name="scConnection">An open SQL connection</param>
   ''' <param name="stTransaction">An optional database transaction if required, otherwise NULL</param>
   ''' <param name="aspParams">SQL Parameters (SqlParameter) in the form '@fieldName'</param>
   ''' <returns>A data table containing the requested data, in the form of a clsDtSales object.</returns>
   ''' <remarks>
   ''' <para>Only the row(s) which satisfies the where clause will be returned.</para>
   ''' <seealso cref="clsDtSales">clsDtSales Object</seealso>
   ''' <seealso cref="clsDrSales">clsDrSales Object</seealso>
   ''' </remarks>
   Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtSales
      Dim dtReturn As clsDtSales

      Try
         Dim strSQL As String
         Dim abWhere As New List(Of String)

         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
         For Each spPar In aspParams
            If Not spPar.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spPar.ParameterName)
            End If
            abWhere.Add("[" + spPar.ParameterName.Trim("@"c) + "] = " + spPar.ParameterName)
         Next
         ' Conditions are joined with AND, so a row must satisfy every parameter. With no
         ' parameters all rows are returned.
         If abWhere.Count > 0 Then
            strSQL += " WHERE " + Join(abWhere.ToArray, " AND ")
         End If

         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 30

            ' As in GetDataRow, these parameter objects now belong to this command's collection,
            ' so callers should not reuse them in another call.
            scmCommand.Parameters.AddRange(aspParams)
            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               dtReturn = New clsDtSales
               sdaAdapter.Fill(dtReturn)
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      Return dtReturn
   End Function

   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtSales
      Dim dtReturn As clsDtSales

      Try
         Dim strSQL As String
         Dim abWhere As New List(Of String)

         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
         For Each spPar In aspParams
            If Not spPar.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spPar.ParameterName)
            End If
            abWhere.Add("[" + spPar.ParameterName.Trim("@"c) + "] = " + spPar.ParameterName)
         Next
         If abWhere.Count > 0 Then
            strSQL += " WHERE " + Join(abWhere.ToArray, " AND ")
         End If
         ' ORDER BY must follow the WHERE clause. strOrderBy is appended as given and must be a
         ' complete sort list such as "[fldSaleDateTime] DESC". An empty string leaves the rows
         ' unsorted.
         strSQL += " ORDER BY " + OrderByTerm(strOrderBy)

         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 30

            scmCommand.Parameters.AddRange(aspParams)
            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               dtReturn = New clsDtSales
               sdaAdapter.Fill(dtReturn)
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      Return dtReturn
   End Function

   ''' <summary>
   ''' <para>Method to retrieve data from the table - "Sales", using a WHERE clause for each passed parameter.</para>
   ''' </summary>
   ''' <param name="scConnection">An open SQL connection</param>
   ''' <param name="stTransaction">An optional database transaction if required, otherwise NULL</param>
   ''' <param name="aspParams">SQL Parameters (SqlParameter) in the form '@fieldName'</param>
   ''' <returns>A data table containing the requested data, in the form of a clsDtSales object.</returns>
   ''' <remarks>
   ''' <para>Only the row(s) which satisfies the where clause will be returned.</para>
   ''' <seealso cref="clsDtSales">clsDtSales Object</seealso>
   ''' <seealso cref="clsDrSales">clsDrSales Object</seealso>
   ''' </remarks>
   Friend Shared Function GetDataTableLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtSales
      Dim dtReturn As clsDtSales

      Try
         Dim strSQL As String
         Dim abWhere As New List(Of String)

         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
         For Each spPar In aspParams
            If Not spPar.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spPar.ParameterName)
            End If
            ' Same rule as in GetDataRowLike: only String values use LIKE, and the caller supplies
            ' any '%' or '_' wildcards in the value itself.
            If TypeOf spPar.Value Is String Then
               abWhere.Add("[" + spPar.ParameterName.Trim("@"c) + "] LIKE " + spPar.ParameterName)
            Else
               abWhere.Add("[" + spPar.ParameterName.Trim("@"c) + "] = " + spPar.ParameterName)
            End If
         Next
         ' Conditions are joined with AND, so LIKE and equality conditions must all hold together.
         If abWhere.Count > 0 Then
            strSQL += " WHERE " + Join(abWhere.ToArray, " AND ")
         End If

         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 30

            scmCommand.Parameters.AddRange(aspParams)
            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               dtReturn = New clsDtSales
               sdaAdapter.Fill(dtReturn)
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      Return dtReturn
   End Function

   ''' <summary>
   ''' Returns rows matching every parameter, using LIKE for String values and equality for all
   ''' others, sorted by strOrderBy.
   ''' </summary>
   Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtSales
      Dim dtReturn As clsDtSales

      Try
         Dim strSQL As String
         Dim abWhere As New List(Of String)

         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
         For Each spPar In aspParams
            If Not spPar.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spPar.ParameterName)
            End If
            ' Same LIKE rule as in GetDataTableLike; the ORDER BY below is applied after these
            ' filters.
            If TypeOf spPar.Value Is String Then
               abWhere.Add("[" + spPar.ParameterName.Trim("@"c) + "] LIKE " + spPar.ParameterName)
            Else
               abWhere.Add("[" + spPar.ParameterName.Trim("@"c) + "] = " + spPar.ParameterName)
            End If
         Next
         If abWhere.Count > 0 Then
            strSQL += " WHERE " + Join(abWhere.ToArray, " AND ")
         End If
         ' strOrderBy is appended after the WHERE clause exactly as passed; an empty value
         ' leaves the rows unsorted.
         strSQL += " ORDER BY " + OrderByTerm(strOrderBy)

         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 30

            scmCommand.Parameters.AddRange(aspParams)
            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               dtReturn = New clsDtSales
               sdaAdapter.Fill(dtReturn)
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      Return dtReturn
   End Function

   ''' <summary>
   ''' <para>Method to retrieve data from the table - "Sales", using a where clause.</para>
   ''' <para>However, only the fields contained in the primary key will be used.</para>
   ''' </summary>
   ''' <param name="scConnection">An open SQL connection</param>
   ''' <param name="stTransaction">An optional database transaction if required, otherwise NULL</param>
   ''' <param name="lngfldSaleID">BigInt  (Primary Key)</param>
   ''' <returns>A data table containing the requested data, in the form of a clsDtSales object.</returns>
   ''' <remarks>
   ''' <para>Only the row(s) which satisfies the where clause will be returned.</para>
   ''' <seealso cref="clsDtSales">clsDtSales Object</seealso>
   ''' <seealso cref="clsDrSales">clsDrSales Object</seealso>
   ''' </remarks>
   Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal lngfldSaleID As Int64) As clsDtSales
      Dim dtReturn As clsDtSales

      Try
         Dim strSQL As String

         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales] WHERE [fldSaleID] = @fldSaleID"

         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 30

            ' The Int64 value maps to BigInt, as in the single-row GetDataRow overload.
            scmCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               dtReturn = New clsDtSales
               sdaAdapter.Fill(dtReturn)
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      Return dtReturn
   End Function

   ''' <summary>
   ''' Returns the rows whose fldSaleID equals lngfldSaleID, sorted by strOrderBy.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal lngfldSaleID As Int64) As clsDtSales
      Dim dtReturn As clsDtSales

      Try
         Dim strSQL As String

         ' The key filter comes before ORDER BY, and strOrderBy is appended as given after it.
         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales] WHERE [fldSaleID] = @fldSaleID ORDER BY " + OrderByTerm(strOrderBy)

         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 30

            scmCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               dtReturn = New clsDtSales
               sdaAdapter.Fill(dtReturn)
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      Return dtReturn
   End Function
   ''' <summary>
   ''' <para>Method to retrieve all data from the table - "Sales".</para>
   ''' </summary>
   ''' <param name="scConnection">An open SQL connection</param>
   ''' <param name="stTransaction">An optional database transaction if required, otherwise NULL</param>
   ''' <returns>A data set containing the requested data, in the form of a clsDsSales object.</returns>
   ''' <remarks>  
   ''' <seealso cref="clsDsSales">clsDsSales Object</seealso>
   ''' <seealso cref="clsDtSales">clsDtSales Object</seealso>
   ''' <seealso cref="clsDrSales">clsDrSales Object</seealso>
   ''' </remarks>
   Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsSales
      Dim dsReturn As clsDsSales

      Try
         Dim strSQL As String

         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"

         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 30

            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               dsReturn = New clsDsSales
               ' The rows go into the data set table named "Sales". If clsDsSales has no table of
               ' that name, the adapter creates one.
               sdaAdapter.Fill(dsReturn, "Sales")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      Return dsReturn
   End Function

   ''' <summary>
   ''' Returns every row of Sales sorted by strOrderBy, loaded into a new clsDsSales under the table
   ''' name "Sales".
   ''' </summary>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsSales
      Dim dsReturn As clsDsSales

      Try
         Dim strSQL As String

         ' strOrderBy is appended verbatim; the sorted rows are loaded into the data set's "Sales"
         ' table.
         strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales] ORDER BY " + OrderByTerm(strOrderBy)

         Using scmCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scmCommand.CommandTimeout = 30

            Using sdaAdapter = New SqlDataAdapter(scmCommand)
               dsReturn = New clsDsSales
               ' Same target table name as GetDataSet, so either method fills the same table in
               ' clsDsSales.
               sdaAdapter.Fill(dsReturn, "Sales")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " + ex.Message, ex)
      End Try

      Return dsReturn
   End Function
End Class

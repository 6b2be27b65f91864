' Reads and writes rows of the Sales table through ADO.NET, moving each column between SQL Server
' and the typed row clsDrSales or table clsDtSales. The two Update methods run on a connection and
' transaction the caller supplies, so they join the caller's unit of work and never open, commit
' or close anything themselves. Every read opens and closes its own connection from
' Connection.PcsConnectionString, so reads sit outside any transaction an Update is using. The
' filtered reads and the partial update build their column clauses from SqlParameter names,
' turning "@col" into "[col]". Each method rethrows a thread abort unchanged and wraps any other
' failure in an ApplicationException that carries a method name, the table and the original
' exception as its inner exception.
Partial Friend NotInheritable Class clsDbSales

    ''' <summary>
    ''' Writes every column of drRow back to the Sales row whose fldSaleID matches drRow's own
    ''' fldSaleID, using the caller's open connection and its transaction; committing or rolling
    ''' back is left to the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal drRow As clsDrSales)
        Try
            ' The SET list covers all columns except fldSaleID, which is only used to find the
            ' row, so a changed key in drRow is treated as a different target row, not as a new
            ' key value.
            Dim strSQL As String = "UPDATE [Sales] SET [fldSaleDateTime] = @fldSaleDateTime, [fldOperatorCode] = @fldOperatorCode, [fldCustomerID] = @fldCustomerID, [fldSaleMoneyReceived] = @fldSaleMoneyReceived, [fldDiscountResonID] = @fldDiscountResonID, [fldDiscountTypeID] = @fldDiscountTypeID, [fldSaleDiscount] = @fldSaleDiscount, [fldSaleInvoiceNumber] = @fldSaleInvoiceNumber, [fldSaleMarkDown] = @fldSaleMarkDown, [fldSaleComputerName] = @fldSaleComputerName, [fldSalesShiftID] = @fldSalesShiftID, [fldSaleGrandTotalEx] = @fldSaleGrandTotalEx, [fldSaleHoldComment] = @fldSaleHoldComment, [fldSaledHold] = @fldSaledHold, [fldSalePostcode] = @fldSalePostcode, [fldSaleComplete] = @fldSaleComplete, [fldSaleInTender] = @fldSaleInTender, [fldSaleTaxTotal] = @fldSaleTaxTotal, [fldSaleExported] = @fldSaleExported, [SaleNotes] = @SaleNotes, [SaleInTenderTimestampUtc] = @SaleInTenderTimestampUtc WHERE [fldSaleID] = @fldSaleID"

            ' Passing stTransaction is required when the connection already has a pending
            ' transaction; SqlClient refuses to run a command on such a connection without it.
            Using cmdSQL As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds matches the SqlCommand default and is repeated in every method of
                ' this class.
                cmdSQL.CommandTimeout = 30

                ' Values come from the row's indexer, so a null column arrives as DBNull and is
                ' sent to the server as NULL.
                cmdSQL.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
                cmdSQL.Parameters.Add("@fldSaleDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldSaleDateTime)
                cmdSQL.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                cmdSQL.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
                cmdSQL.Parameters.Add("@fldSaleMoneyReceived", SqlDbType.Money).Value = drRow(FieldNamefldSaleMoneyReceived)
                cmdSQL.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountResonID)
                cmdSQL.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountTypeID)
                cmdSQL.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = drRow(FieldNamefldSaleDiscount)
                cmdSQL.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInvoiceNumber)
                cmdSQL.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = drRow(FieldNamefldSaleMarkDown)
                cmdSQL.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleComputerName)
                cmdSQL.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
                cmdSQL.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = drRow(FieldNamefldSaleGrandTotalEx)
                cmdSQL.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleHoldComment)
                cmdSQL.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = drRow(FieldNamefldSaledHold)
                cmdSQL.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldSalePostcode)
                cmdSQL.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = drRow(FieldNamefldSaleComplete)
                cmdSQL.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInTender)
                cmdSQL.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = drRow(FieldNamefldSaleTaxTotal)
                cmdSQL.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = drRow(FieldNamefldSaleExported)
                cmdSQL.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = drRow(FieldNameSaleNotes)
                ' This column uses DateTime2 while fldSaleDateTime uses DateTime, so the two
                ' timestamps are sent with different precision and range.
                cmdSQL.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = drRow(FieldNameSaleInTenderTimestampUtc)

                ' The affected-row count is discarded, so an fldSaleID that matches no row
                ' completes silently without an error.
                cmdSQL.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is so a thread abort is not wrapped in the ApplicationException below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and its message is appended
            ' so the cause shows in the outer message.
            Throw New System.ApplicationException("clsDbSales.Update: Error updating record in table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns named by aspParams on the row lngfldSaleID. Each parameter's name,
    ''' minus its leading '@', must be a Sales column name.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldSaleID As Long, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Dim strSQL As String
        Dim arlParams As New List(Of String)

        Try

            ' Names are checked before any SQL runs; the ApplicationException thrown here is
            ' caught by the handler below and wrapped again, so the caller sees the Update prefix
            ' followed by this message.
            For Each prmParam As SqlClient.SqlParameter In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    ' TrimStart removes only leading '@' characters; for example
                    ' "@fldSaleExported" becomes "[fldSaleExported] = @fldSaleExported".
                    arlParams.Add("[" & prmParam.ParameterName.TrimStart("@"c) & "] = " & prmParam.ParameterName)
                End If
            Next prmParam
            ' With parameters @fldSaleComplete and @fldSaleTaxTotal this gives "UPDATE [Sales] SET
            ' [fldSaleComplete] = @fldSaleComplete, [fldSaleTaxTotal] = @fldSaleTaxTotal WHERE
            ' [fldSaleID] = @fldSaleID". With no parameters the SET list is empty, the server
            ' rejects the statement and the error comes back wrapped.
            strSQL = "UPDATE [Sales] SET " & String.Join(", ", arlParams.ToArray) & " WHERE [fldSaleID] = @fldSaleID"
            Using cmdSQL As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSQL.CommandTimeout = 30
                ' The key is added as its own BigInt parameter, separate from the caller's list,
                ' so callers pass only the columns to change.
                cmdSQL.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
                ' AddRange attaches the caller's SqlParameter objects to this command; a parameter
                ' already held by another command's collection is rejected, so callers need fresh
                ' parameter objects for each call.
                cmdSQL.Parameters.AddRange(aspParams)
                cmdSQL.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSales.Update: Error updating record in table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first row the server sends for an unfiltered SELECT of the whole table, or
    ''' Nothing when the table is empty. No ORDER BY is given, so which row comes first is up to the
    ''' server.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrSales
        Dim drRow As clsDrSales = Nothing
        Try
            Dim selectstr As String = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
            ' Each read uses its own new connection, independent of any connection or transaction
            ' passed to Update.
            Using cnDb As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdSql As New System.Data.SqlClient.SqlCommand(selectstr, cnDb)
                    cmdSql.CommandTimeout = 30
                    Using adpTable As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
                        Using tblTable As New clsDtSales
                            ' Fill loads the column names listed in the SELECT into the matching
                            ' columns of the typed table.
                            adpTable.Fill(tblTable)
                            If tblTable.Rows.Count > 0 Then
                                ' Only the first row is taken; any further rows are dropped with
                                ' the table.
                                drRow = CType(tblTable.Rows(0), clsDrSales)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataRow: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
        ' Stays Nothing when no rows came back, so callers must check for Nothing before use.
        Return drRow
    End Function


    ''' <summary>
    ''' Returns the first row whose columns equal every supplied parameter value, or Nothing when
    ''' none match. With no parameters there is no WHERE clause and it behaves like the
    ''' parameterless GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrSales
        Dim drRow As clsDrSales = Nothing
        Try

            Dim strSQL As String
            Dim arlParams As New List(Of String)
            strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"

            For Each prmParam As SqlClient.SqlParameter In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, while the partial Update uses
                    ' TrimStart and removes it only from the front.
                    arlParams.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
                End If
            Next prmParam
            ' Clauses are joined with AND, for example "WHERE [fldCustomerID] = @fldCustomerID AND
            ' [fldSaleComplete] = @fldSaleComplete". A parameter whose value is DBNull compares
            ' with = and matches no row under the server's default NULL handling.
            If arlParams.Count > 0 Then strSQL = strSQL & " WHERE " & Strings.Join(arlParams.ToArray, " AND ")

            Using cnDb As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, cnDb)
                    cmdSql.CommandTimeout = 30
                    ' The same parameter objects that named the columns supply the values, so each
                    ' name is both a column and a bound value.
                    cmdSql.Parameters.AddRange(aspParams)
                    Using adpTable As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
                        Using tblTable As New clsDtSales
                            adpTable.Fill(tblTable)
                            If tblTable.Rows.Count > 0 Then
                                drRow = CType(tblTable.Rows(0), clsDrSales)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataRow: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
        Return drRow
    End Function


    ''' <summary>
    ''' Like the filtered GetDataRow, except that string values are matched with LIKE, so callers
    ''' can pass SQL wildcards such as "%Smith%"; non-string values still use equality.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrSales
        Dim drRow As clsDrSales = Nothing
        Try

            Dim strSQL As String
            Dim arlParams As New List(Of String)
            strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"

            For Each prmParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    ' The choice depends on the .NET type of Value at run time, not on the
                    ' parameter's SqlDbType.
                    If TypeOf prmParam.Value Is String Then
                        ' For example @fldSalePostcode = "AB1%" becomes "[fldSalePostcode] LIKE
                        ' @fldSalePostcode" and matches any postcode that starts with AB1.
                        arlParams.Add("[" & prmParam.ParameterName.Trim("@"c) & "] LIKE " & prmParam.ParameterName)
                    Else
                        arlParams.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
                    End If
                End If
            Next prmParam
            ' All clauses are joined with AND, so LIKE and equality tests can be mixed in one
            ' query.
            If arlParams.Count > 0 Then strSQL = strSQL & " WHERE " & Strings.Join(arlParams.ToArray, " AND ")

            Using cnDb As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, cnDb)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)
                    Using adpTable As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
                        Using tblTable As New clsDtSales
                            adpTable.Fill(tblTable)
                            If tblTable.Rows.Count > 0 Then
                                drRow = CType(tblTable.Rows(0), clsDrSales)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataRow: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
        Return drRow
    End Function


    ''' <summary>
    ''' Fetches the single sale with the given fldSaleID, or Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldSaleID As Long) As clsDrSales
        Dim drRow As clsDrSales = Nothing
        Try

            Dim selectstr As String = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales] WHERE [fldSaleID] = @fldSaleID"
            Using cnDb As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdSql As New System.Data.SqlClient.SqlCommand(selectstr, cnDb)
                    cmdSql.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the Long argument, which maps to
                    ' BigInt.
                    cmdSql.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    Using adpTable As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
                        Using tblTable As New clsDtSales
                            adpTable.Fill(tblTable)
                            ' If more than one row shared the ID, only the first would be
                            ' returned.
                            If tblTable.Rows.Count > 0 Then
                                drRow = CType(tblTable.Rows(0), clsDrSales)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataRow: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
        Return drRow
    End Function


    ''' <summary>
    ''' Loads every row of the Sales table into a new clsDtSales, in no defined order. An empty
    ''' table gives an empty result, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtSales
        Dim tblTable As clsDtSales
        Try
            Dim selectstr As String = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
            Using cnDb As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdSql As New System.Data.SqlClient.SqlCommand(selectstr, cnDb)
                    cmdSql.CommandTimeout = 30
                    Using adpTable As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
                        ' The table is created here but not inside a Using block because it is
                        ' returned, so the caller owns it and disposes it.
                        tblTable = New clsDtSales
                        adpTable.Fill(tblTable)
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
        ' Reached only when Fill succeeded; any failure leaves through the Catch blocks instead.
        Return tblTable
    End Function


    ''' <summary>
    ''' Returns every row of Sales in the order given by strOrderBy, passed through OrderByTerm
    ''' before it is appended.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtSales
        Dim tblTable As clsDtSales
        Try
            ' strOrderBy is inserted into the statement as written, not as a parameter. It must be
            ' a valid ORDER BY list such as "[fldSaleDateTime] DESC".
            Dim selectstr As String = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales] ORDER BY " & OrderByTerm(strOrderBy)
            Using cnDb As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdSql As New System.Data.SqlClient.SqlCommand(selectstr, cnDb)
                    cmdSql.CommandTimeout = 30
                    Using adpTable As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
                        ' As in GetDataTable, the returned table belongs to the caller.
                        tblTable = New clsDtSales
                        adpTable.Fill(tblTable)
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
        Return tblTable
    End Function


    ''' <summary>
    ''' Returns all rows whose columns equal every supplied parameter value. No parameters returns
    ''' the whole table, and no match returns an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtSales
        Dim tblTable As clsDtSales
        Try

            Dim strSQL As String
            Dim arlParams As New List(Of String)
            strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"

            For Each prmParam As SqlClient.SqlParameter In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    arlParams.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
                End If
            Next prmParam
            ' For example one parameter @fldSalesShiftID = 7 gives "WHERE [fldSalesShiftID] =
            ' @fldSalesShiftID" and loads every sale for that shift.
            If arlParams.Count > 0 Then strSQL = strSQL & " WHERE " & Strings.Join(arlParams.ToArray, " AND ")
            Using cnDb As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, cnDb)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)
                    Using adpTable As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
                        ' Fill appends to the new empty table, so the result holds only this
                        ' query's rows.
                        tblTable = New clsDtSales
                        adpTable.Fill(tblTable)
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
        ' The caller owns and disposes the returned table.
        Return tblTable
    End Function


    ''' <summary>
    ''' Combines the equality filter of the filtered GetDataTable with the ordering of
    ''' GetDataTableSort; with no parameters it sorts the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtSales
        Dim tblTable As clsDtSales
        Try

            Dim strSQL As String
            Dim arlParams As New List(Of String)
            strSQL = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"

            For Each prmParam As SqlClient.SqlParameter In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                Else
                    arlParams.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
                End If
            Next prmParam
            ' The WHERE clause has to be added before ORDER BY, because SQL requires that order of
            ' clauses.
            If arlParams.Count > 0 Then strSQL = strSQL & " WHERE " & Strings.Join(arlParams.ToArray, " AND ")

            ' For example @fldSaleComplete = True and "[fldSaleDateTime] DESC" produce "... WHERE
            ' [fldSaleComplete] = @fldSaleComplete ORDER BY ..." with the term OrderByTerm
            ' returns. Only the filter values are bound; the ordering text is part of the
            ' statement itself.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
            Using cnDb As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdSql As New System.Data.SqlClient.SqlCommand(strSQL, cnDb)
                    cmdSql.CommandTimeout = 30
                    ' Parameters are bound only after the full statement text is built, since
                    ' their names must already appear in it.
                    cmdSql.Parameters.AddRange(aspParams)
                    Using adpTable As New System.Data.SqlClient.SqlDataAdapter(cmdSql)
                        tblTable = New clsDtSales
                        adpTable.Fill(tblTable)
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
        Return tblTable
    End Function

End Class

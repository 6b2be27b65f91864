' Writes rows of the Sales table in SQL Server through parameterised INSERT and UPDATE statements.
' The insert runs on a connection and transaction that the caller supplies, so it can be part of a
' larger unit of work that the caller commits or rolls back. The three Update overloads each open
' their own connection and run without a transaction: one takes every column as a typed argument,
' one reads every column from a row object, and one builds its SET list from whatever SqlParameter
' objects it is given. All of them match the record on fldSaleID, use a 30 second command timeout,
' and wrap failures in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbSales

#Region " Field Name Constants "

#End Region

#Region " Insert Methods "

    ''' <remarks> Only use if the parent table has no auto-increment field. </remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbSales.clsDrSales)

        ' Any failure inside this block, from building parameters to executing, reaches the Catch
        ' clauses below.
        Try

            ' fldSaleID is in the column list and gets an explicit value, so the caller must
            ' supply a key that is not already in Sales. A duplicate key fails at execution and
            ' arrives as the wrapped exception.
            Const strSQL As String = "INSERT INTO [Sales] ([fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]) VALUES (@fldSaleID, @fldSaleDateTime, @fldOperatorCode, @fldCustomerID, @fldSaleMoneyReceived, @fldDiscountResonID, @fldDiscountTypeID, @fldSaleDiscount, @fldSaleInvoiceNumber, @fldSaleMarkDown, @fldSaleComputerName, @fldSalesShiftID, @fldSaleGrandTotalEx, @fldSaleHoldComment, @fldSaledHold, @fldSalePostcode, @fldSaleComplete, @fldSaleInTender, @fldSaleTaxTotal, @fldSaleExported, @SaleNotes, @SaleInTenderTimestampUtc)"

            ' The command is enlisted in the caller's transaction and uses the caller's
            ' connection. This method never opens, closes or commits either one, so the connection
            ' must already be open and the caller decides whether the row is kept.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Timeout is in seconds; a statement that runs longer is cancelled and reported
                ' through the Catch clause below.
                scCommand.CommandTimeout = 30
                ' Each value goes to the command exactly as the row returns it. Unlike the typed
                ' Update overload, nothing here turns Nothing into DBNull.Value, so null columns
                ' must already come back from the row as DBNull.
                scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
                scCommand.Parameters.Add("@fldSaleDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldSaleDateTime)
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
                scCommand.Parameters.Add("@fldSaleMoneyReceived", SqlDbType.Money).Value = drRow(FieldNamefldSaleMoneyReceived)
                scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountResonID)
                scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountTypeID)
                scCommand.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = drRow(FieldNamefldSaleDiscount)
                scCommand.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInvoiceNumber)
                scCommand.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = drRow(FieldNamefldSaleMarkDown)
                scCommand.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleComputerName)
                scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
                scCommand.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = drRow(FieldNamefldSaleGrandTotalEx)
                scCommand.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleHoldComment)
                scCommand.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = drRow(FieldNamefldSaledHold)
                scCommand.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldSalePostcode)
                scCommand.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = drRow(FieldNamefldSaleComplete)
                scCommand.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInTender)
                scCommand.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = drRow(FieldNamefldSaleTaxTotal)
                scCommand.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = drRow(FieldNamefldSaleExported)
                scCommand.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = drRow(FieldNameSaleNotes)
                ' SaleInTenderTimestampUtc is typed DateTime2, while fldSaleDateTime uses
                ' DateTime. The two differ in precision and range, so a value that fits one column
                ' may be stored differently in the other.
                scCommand.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = drRow(FieldNameSaleInTenderTimestampUtc)

                ' The affected-row count is discarded; success is judged only by the absence of an
                ' exception.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Rethrowing the thread abort as it is keeps it from being wrapped in an
            ' ApplicationException below, so callers and the runtime still see a real abort.
            Throw
        Catch ex As Exception
            ' The original message is appended and the exception is kept as the inner exception,
            ' so the underlying SqlException stays reachable for diagnosis.
            Throw New ApplicationException("clsDbSales.Insert: Error inserting record to table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Update Methods "

    ''' <summary> Updates a record in this table using the primary key values passed in. </summary>
    Friend Shared Sub Update(ByVal lngfldSaleID As Long, ByVal dtfldSaleDateTime As Date, ByVal shtfldOperatorCode As Nullable(Of Short), ByVal lngfldCustomerID As Long, ByVal decfldSaleMoneyReceived As Decimal, ByVal lngfldDiscountResonID As Nullable(Of Long), ByVal lngfldDiscountTypeID As Nullable(Of Long), ByVal decfldSaleDiscount As Nullable(Of Decimal), ByVal strfldSaleInvoiceNumber As String, ByVal decfldSaleMarkDown As Nullable(Of Decimal), ByVal strfldSaleComputerName As String, ByVal lngfldSalesShiftID As Nullable(Of Long), ByVal decfldSaleGrandTotalEx As Nullable(Of Decimal), ByVal strfldSaleHoldComment As String, ByVal blnfldSaledHold As Nullable(Of Boolean), ByVal strfldSalePostcode As String, ByVal blnfldSaleComplete As Nullable(Of Boolean), ByVal strfldSaleInTender As String, ByVal decfldSaleTaxTotal As Nullable(Of Decimal), ByVal blnfldSaleExported As Nullable(Of Boolean), ByVal strSaleNotes As String, ByVal dtSaleInTenderTimestampUtc As Nullable(Of DateTime))

        ' The connection and command are disposed when the Using blocks end, including when an
        ' exception leaves them and is then wrapped below.
        Try

            ' Every non-key column is overwritten on each call, so a caller that wants to change
            ' one field must still pass the current values of all the others, or those columns
            ' will be replaced. fldSaleID appears only in the WHERE clause and is never changed.
            Const strSQL As String = "UPDATE [Sales] SET [fldSaleDateTime] = @fldSaleDateTime, [fldOperatorCode] = @fldOperatorCode, [fldCustomerID] = @fldCustomerID, [fldSaleMoneyReceived] = @fldSaleMoneyReceived, [fldDiscountResonID] = @fldDiscountResonID, [fldDiscountTypeID] = @fldDiscountTypeID, [fldSaleDiscount] = @fldSaleDiscount, [fldSaleInvoiceNumber] = @fldSaleInvoiceNumber, [fldSaleMarkDown] = @fldSaleMarkDown, [fldSaleComputerName] = @fldSaleComputerName, [fldSalesShiftID] = @fldSalesShiftID, [fldSaleGrandTotalEx] = @fldSaleGrandTotalEx, [fldSaleHoldComment] = @fldSaleHoldComment, [fldSaledHold] = @fldSaledHold, [fldSalePostcode] = @fldSalePostcode, [fldSaleComplete] = @fldSaleComplete, [fldSaleInTender] = @fldSaleInTender, [fldSaleTaxTotal] = @fldSaleTaxTotal, [fldSaleExported] = @fldSaleExported, [SaleNotes] = @SaleNotes, [SaleInTenderTimestampUtc] = @SaleInTenderTimestampUtc WHERE [fldSaleID] = @fldSaleID"

            ' A fresh connection is opened per call, with no transaction. Two calls for the same
            ' sale are therefore separate statements and are not rolled back together.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    ' The key and the other arguments declared as plain value types (sale date,
                    ' customer, money received) are always sent as values. These columns can never
                    ' be set to NULL through this overload.
                    scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
                    scCommand.Parameters.Add("@fldSaleDateTime", SqlDbType.DateTime).Value = dtfldSaleDateTime
                    ' Each optional argument is checked for Nothing and sent as DBNull.Value
                    ' instead, because an ADO.NET parameter whose Value is Nothing counts as not
                    ' supplied and makes the statement fail. For example, if shtfldOperatorCode is
                    ' Nothing, the column becomes NULL; if it holds 12, the parameter gets 12.
                    If shtfldOperatorCode Is Nothing Then
                        scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    End If
                    scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
                    scCommand.Parameters.Add("@fldSaleMoneyReceived", SqlDbType.Money).Value = decfldSaleMoneyReceived
                    If lngfldDiscountResonID Is Nothing Then
                        scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                    End If
                    If lngfldDiscountTypeID Is Nothing Then
                        scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = lngfldDiscountTypeID
                    End If
                    If decfldSaleDiscount Is Nothing Then
                        scCommand.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = decfldSaleDiscount
                    End If
                    ' For strings the test is only Is Nothing, so an empty string is written as an
                    ' empty string, not as NULL.
                    If strfldSaleInvoiceNumber Is Nothing Then
                        scCommand.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = strfldSaleInvoiceNumber
                    End If
                    If decfldSaleMarkDown Is Nothing Then
                        scCommand.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = decfldSaleMarkDown
                    End If
                    If strfldSaleComputerName Is Nothing Then
                        scCommand.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = strfldSaleComputerName
                    End If
                    If lngfldSalesShiftID Is Nothing Then
                        scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                    End If
                    If decfldSaleGrandTotalEx Is Nothing Then
                        scCommand.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = decfldSaleGrandTotalEx
                    End If
                    If strfldSaleHoldComment Is Nothing Then
                        scCommand.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = strfldSaleHoldComment
                    End If
                    If blnfldSaledHold Is Nothing Then
                        scCommand.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = blnfldSaledHold
                    End If
                    If strfldSalePostcode Is Nothing Then
                        scCommand.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = strfldSalePostcode
                    End If
                    If blnfldSaleComplete Is Nothing Then
                        scCommand.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = blnfldSaleComplete
                    End If
                    If strfldSaleInTender Is Nothing Then
                        scCommand.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = strfldSaleInTender
                    End If
                    If decfldSaleTaxTotal Is Nothing Then
                        scCommand.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = decfldSaleTaxTotal
                    End If
                    If blnfldSaleExported Is Nothing Then
                        scCommand.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = blnfldSaleExported
                    End If
                    If strSaleNotes Is Nothing Then
                        scCommand.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = strSaleNotes
                    End If
                    ' A Nullable(Of DateTime) that has a value is passed as that DateTime, with no
                    ' conversion to UTC, so the caller must already hold a UTC time.
                    If dtSaleInTenderTimestampUtc Is Nothing Then
                        scCommand.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = dtSaleInTenderTimestampUtc
                    End If

                    ' If no row has this fldSaleID, the statement affects zero rows and no error
                    ' is raised, because the returned count is ignored.
                    scCommand.ExecuteNonQuery()

                End Using

                ' The explicit Close returns the connection at once on success. On the error path
                ' the Using block's Dispose closes it instead.
                scConnection.Close()

            End Using

        Catch ex As ThreadAbortException
            ' Same as in the insert: the abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' Failures in opening the connection, binding parameters or executing all end up here
            ' with the same message prefix.
            Throw New ApplicationException("clsDbSales.Update: Error updating record in table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary> Updates a record in this table using a data row from the same source table. </summary>
    Friend Shared Sub Update(ByVal drRow As clsDbSales.clsDrSales)

        ' Behaves like the typed overload, except that the values come from a row object rather
        ' than from separate arguments.
        Try

            ' The statement text is identical to the typed overload, so here too every non-key
            ' column is replaced with the row's current values.
            Const strSQL As String = "UPDATE [Sales] SET [fldSaleDateTime] = @fldSaleDateTime, [fldOperatorCode] = @fldOperatorCode, [fldCustomerID] = @fldCustomerID, [fldSaleMoneyReceived] = @fldSaleMoneyReceived, [fldDiscountResonID] = @fldDiscountResonID, [fldDiscountTypeID] = @fldDiscountTypeID, [fldSaleDiscount] = @fldSaleDiscount, [fldSaleInvoiceNumber] = @fldSaleInvoiceNumber, [fldSaleMarkDown] = @fldSaleMarkDown, [fldSaleComputerName] = @fldSaleComputerName, [fldSalesShiftID] = @fldSalesShiftID, [fldSaleGrandTotalEx] = @fldSaleGrandTotalEx, [fldSaleHoldComment] = @fldSaleHoldComment, [fldSaledHold] = @fldSaledHold, [fldSalePostcode] = @fldSalePostcode, [fldSaleComplete] = @fldSaleComplete, [fldSaleInTender] = @fldSaleInTender, [fldSaleTaxTotal] = @fldSaleTaxTotal, [fldSaleExported] = @fldSaleExported, [SaleNotes] = @SaleNotes, [SaleInTenderTimestampUtc] = @SaleInTenderTimestampUtc WHERE [fldSaleID] = @fldSaleID"

            ' This overload opens its own connection and ignores any transaction the caller may
            ' hold. If the same sale was inserted through InsertManualKeys in an uncommitted
            ' transaction, this update runs outside that transaction.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    ' The row's fldSaleID picks which record is updated, so changing that field in
                    ' the row aims the update at a different record. Values pass through
                    ' unchanged, so the row must return DBNull for null columns.
                    scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
                    scCommand.Parameters.Add("@fldSaleDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldSaleDateTime)
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
                    scCommand.Parameters.Add("@fldSaleMoneyReceived", SqlDbType.Money).Value = drRow(FieldNamefldSaleMoneyReceived)
                    scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountResonID)
                    scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountTypeID)
                    scCommand.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = drRow(FieldNamefldSaleDiscount)
                    scCommand.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInvoiceNumber)
                    scCommand.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = drRow(FieldNamefldSaleMarkDown)
                    scCommand.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleComputerName)
                    scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
                    scCommand.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = drRow(FieldNamefldSaleGrandTotalEx)
                    scCommand.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleHoldComment)
                    scCommand.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = drRow(FieldNamefldSaledHold)
                    scCommand.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldSalePostcode)
                    scCommand.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = drRow(FieldNamefldSaleComplete)
                    scCommand.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInTender)
                    scCommand.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = drRow(FieldNamefldSaleTaxTotal)
                    scCommand.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = drRow(FieldNamefldSaleExported)
                    scCommand.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = drRow(FieldNameSaleNotes)
                    scCommand.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = drRow(FieldNameSaleInTenderTimestampUtc)

                    ' As in the typed overload, zero matching rows is not reported.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Closes the connection on success; Dispose covers the exception path.
                scConnection.Close()

            End Using

        Catch ex As ThreadAbortException
            ' A thread abort passes through unwrapped here as well.
            Throw
        Catch ex As Exception
            ' The original exception is kept as the inner exception of the wrapper.
            Throw New ApplicationException("clsDbSales.Update: Error updating record in table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary> Updates a record in this table using the primary key values passed in and using the SqlParameter collection
    ''' passed in to supply the other values to be updated. </summary>
    Friend Shared Sub Update(ByVal lngfldSaleID As Long, ByVal ParamArray aspParams() As SqlParameter)

        ' Built at run time from the parameter names, unlike the constant statements in the other
        ' overloads.
        Dim strSQL As String
        ' Collects one "[column] = @column" fragment per parameter, in the order the parameters
        ' were given.
        Dim objColumns As New List(Of String)

        Try

            ' Each parameter name also serves as the column name, so callers must name parameters
            ' after real Sales columns. These names become part of the SQL text, so they have to
            ' come from code and never from user input.
            For Each spParameter As SqlParameter In aspParams
                ' This is the only check on a name. This ApplicationException is raised inside the
                ' Try, so the Catch below wraps it again, and callers see it as the inner
                ' exception of an update error.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParameter.ParameterName)
                End If
                ' TrimStart removes every leading '@'. For example, "@fldSaleTaxTotal" becomes
                ' "[fldSaleTaxTotal] = @fldSaleTaxTotal", and "@@x" would give "[x] = @@x".
                objColumns.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next

            ' With parameters "@fldSaleExported" and "@SaleNotes" this gives "UPDATE [Sales] SET
            ' [fldSaleExported] = @fldSaleExported, [SaleNotes] = @SaleNotes WHERE [fldSaleID] =
            ' @fldSaleID". With no parameters the SET list is empty, the server rejects the
            ' statement, and the error surfaces wrapped.
            strSQL = "UPDATE [Sales] SET " + Join(objColumns.ToArray, ", ") + " WHERE [fldSaleID] = @fldSaleID"

            ' Like the other overloads, this one uses its own connection and no transaction.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    ' The key parameter is added separately and is not part of the SET list, so
                    ' only the columns named in aspParams are changed.
                    scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
                    ' The caller's SqlParameter objects are added directly, so their types, sizes
                    ' and values are used as given. A Value of Nothing must already be
                    ' DBNull.Value here. An SqlParameter can belong to only one parameter
                    ' collection at a time, so the same objects should not be passed to a second
                    ' call.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Zero affected rows, meaning the sale does not exist, goes unnoticed here as
                    ' well.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Closes the connection on success; Dispose handles the exception path.
                scConnection.Close()

            End Using

        Catch ex As ThreadAbortException
            ' A thread abort is passed on unwrapped.
            Throw
        Catch ex As Exception
            ' This wraps both database failures and the missing-'@' check above, so the exception
            ' type alone does not tell those causes apart.
            Throw New ApplicationException("clsDbSales.Update: Error updating record in table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class

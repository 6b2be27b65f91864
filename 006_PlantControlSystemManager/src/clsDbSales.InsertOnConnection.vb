' Inserts one record into the Sales table over a SqlConnection that the caller supplies and keeps
' open, using one of three entry points. Insert takes every column as its own argument and turns
' Nothing or an empty Nullable into DBNull. InsertManualKeys and InsertAutoKeys read the same
' columns from a clsDrSales row through the FieldName constants and pass each value through
' unchanged. InsertAutoKeys leaves out fldSaleID, then on the same connection reads back the
' server-generated key and writes it into the row. All three wrap any failure in an
' ApplicationException tagged with their procedure name, except ThreadAbortException, which they
' rethrow as is.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSales

    ' Insert
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal lngfldSaleID As Int64, _
                             ByVal dtfldSaleDateTime As Date, _
                             ByVal shtfldOperatorCode As Nullable(Of Short), _
                             ByVal lngfldCustomerID As Int64, _
                             ByVal decfldSaleMoneyReceived As Decimal, _
                             ByVal lngfldDiscountResonID As Nullable(Of Int64), _
                             ByVal lngfldDiscountTypeID As Nullable(Of Int64), _
                             ByVal decfldSaleDiscount As Nullable(Of Decimal), _
                             ByVal strfldSaleInvoiceNumber As String, _
                             ByVal decfldSaleMarkDown As Nullable(Of Decimal), _
                             ByVal strfldSaleComputerName As String, _
                             ByVal lngfldSalesShiftID As Nullable(Of Int64), _
                             ByVal decfldSaleGrandTotalEx As Nullable(Of Decimal), _
                             ByVal strfldSaleHoldComment As String, _
                             ByVal blnfldSaledHold As Nullable(Of Boolean), _
                             ByVal strfldSalePostcode As String, _
                             ByVal blnfldSaleComplete As Nullable(Of Boolean), _
                             ByVal strfldSaleInTender As String, _
                             ByVal decfldSaleTaxTotal As Nullable(Of Decimal), _
                             ByVal blnfldSaleExported As Nullable(Of Boolean), _
                             ByVal strSaleNotes As String, _
                             ByVal dtSaleInTenderTimestampUtc As Nullable(Of Date))

        ' This prefix appears at the start of the wrapped error message, so callers and logs can
        ' tell which of the three insert routines failed.
        Const strProcedureName As String = "clsDbSales.Insert"

        ' Wrap the whole function in an exception handler
        Try

            ' Columns and VALUES placeholders line up position by position, and the parameters
            ' added below are matched to the placeholders by name, not by order of Add. Adding a
            ' column therefore means changing both lists and adding one parameter. fldSaleID is
            ' given explicitly here: if it is an identity column, SQL Server rejects the explicit
            ' value unless IDENTITY_INSERT is on for the table.
            Const strSQL As String = "INSERT INTO [Sales] " & _
                        "([fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], " & _
                        "[fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], " & _
                        "[SaleNotes], [SaleInTenderTimestampUtc]) " & _
                                "VALUES (@fldSaleID, @fldSaleDateTime, @fldOperatorCode, @fldCustomerID, @fldSaleMoneyReceived, " & _
                                "@fldDiscountResonID, @fldDiscountTypeID, @fldSaleDiscount, @fldSaleInvoiceNumber, " & _
                                "@fldSaleMarkDown, @fldSaleComputerName, @fldSalesShiftID, @fldSaleGrandTotalEx, " & _
                                "@fldSaleHoldComment, @fldSaledHold, @fldSalePostcode, @fldSaleComplete, " & _
                                "@fldSaleInTender, @fldSaleTaxTotal, @fldSaleExported, " & _
                                "@SaleNotes, @SaleInTenderTimestampUtc)"

            ' Using disposes only the command. The connection must already be open, because
            ' ExecuteNonQuery throws on a closed one, and it stays open for the caller afterwards.
            Using objSQLCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Seconds allowed for the statement. If it runs longer, a SqlException is raised
                ' and the Catch below wraps it.
                objSQLCommand.CommandTimeout = 30
                ' The key and the sale date are plain value types here, so they always send a
                ' value and can never be NULL.
                objSQLCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
                ' SqlDbType.DateTime covers only years 1753 to 9999 and rounds to steps of about 3
                ' ms. An uninitialised Date (year 1) therefore fails when the command runs.
                objSQLCommand.Parameters.Add("@fldSaleDateTime", SqlDbType.DateTime).Value = dtfldSaleDateTime

                ' An empty Nullable has to become DBNull.Value explicitly. A parameter whose Value
                ' is Nothing counts as not supplied, and the server then rejects the statement for
                ' a missing parameter. The same pattern repeats for every optional column below.
                If shtfldOperatorCode.HasValue = False Then
                    objSQLCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    ' A Nullable with a value boxes to its underlying Short, so the parameter
                    ' receives a plain number.
                    objSQLCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                End If

                objSQLCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
                ' Money stores four decimal places, so a value such as 12.34567 is stored as
                ' 12.3457. Values outside the Money range make the command fail and end up wrapped
                ' in ApplicationException.
                objSQLCommand.Parameters.Add("@fldSaleMoneyReceived", SqlDbType.Money).Value = decfldSaleMoneyReceived

                If lngfldDiscountResonID.HasValue = False Then
                    objSQLCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                End If

                If lngfldDiscountTypeID.HasValue = False Then
                    objSQLCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = lngfldDiscountTypeID
                End If

                If decfldSaleDiscount.HasValue = False Then
                    objSQLCommand.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = decfldSaleDiscount
                End If

                ' Reference-type strings are tested with Is Nothing instead of HasValue. Only
                ' Nothing becomes NULL; any other string is sent as given. Because VarChar is
                ' added without a size, the size is taken from the value's length.
                If strfldSaleInvoiceNumber Is Nothing Then
                    objSQLCommand.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = strfldSaleInvoiceNumber
                End If

                If decfldSaleMarkDown.HasValue = False Then
                    objSQLCommand.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = decfldSaleMarkDown
                End If

                If strfldSaleComputerName Is Nothing Then
                    objSQLCommand.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = strfldSaleComputerName
                End If

                If lngfldSalesShiftID.HasValue = False Then
                    objSQLCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                End If

                If decfldSaleGrandTotalEx.HasValue = False Then
                    objSQLCommand.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = decfldSaleGrandTotalEx
                End If

                If strfldSaleHoldComment Is Nothing Then
                    objSQLCommand.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = strfldSaleHoldComment
                End If

                ' A Bit parameter sends True as 1 and False as 0. HasValue False gives NULL, so
                ' the column can hold three states.
                If blnfldSaledHold.HasValue = False Then
                    objSQLCommand.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = blnfldSaledHold
                End If

                If strfldSalePostcode Is Nothing Then
                    objSQLCommand.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = strfldSalePostcode
                End If

                If blnfldSaleComplete.HasValue = False Then
                    objSQLCommand.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = blnfldSaleComplete
                End If

                If strfldSaleInTender Is Nothing Then
                    objSQLCommand.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = strfldSaleInTender
                End If

                If decfldSaleTaxTotal.HasValue = False Then
                    objSQLCommand.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = decfldSaleTaxTotal
                End If

                If blnfldSaleExported.HasValue = False Then
                    objSQLCommand.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = blnfldSaleExported
                End If

                If strSaleNotes Is Nothing Then
                    objSQLCommand.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = strSaleNotes
                End If

                If dtSaleInTenderTimestampUtc.HasValue = False Then
                    ' DateTime2 keeps the full Date range and 100 ns precision, unlike the
                    ' DateTime used for fldSaleDateTime. The value is sent exactly as given, with
                    ' no time-zone conversion here.
                    objSQLCommand.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = DBNull.Value
                Else
                    objSQLCommand.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = dtSaleInTenderTimestampUtc
                End If

                ' The row count that ExecuteNonQuery returns is ignored. A duplicate key or
                ' constraint violation surfaces as a SqlException, which the Catch below wraps.
                objSQLCommand.ExecuteNonQuery()

            End Using

        Catch exABT As System.Threading.ThreadAbortException

            ' ThreadAbortException is passed on untouched so that a thread abort is not disguised
            ' as an insert error. The general handler below would otherwise catch and wrap it.
            Throw

        Catch ex As Exception

            ' The original exception is kept as InnerException, so the SQL error number and stack
            ' survive. Example message: clsDbSales.Insert: Error inserting record to table
            ' "Sales": followed by the original message text.
            Throw New ApplicationException(strProcedureName & ": Error inserting record to table ""Sales"": " & _
              ex.Message, ex)

        End Try

    End Sub

    ' InsertAutoKeys
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbSales.clsDrSales)

        Const strProcedureName As String = "clsDbSales.InsertAutoKeys"

        ' Wrap the whole function in an exception handler
        Try

            ' fldSaleID is absent from both lists so the server generates the key. The statement
            ' otherwise mirrors Insert column for column.
            Const strSQL As String = "INSERT INTO [Sales] " & _
                            "([fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], " & _
                            "[fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], " & _
                            "[fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                            "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                            "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], " & _
                            "[SaleNotes], [SaleInTenderTimestampUtc]) " & _
                                    "VALUES (@fldSaleDateTime, @fldOperatorCode, @fldCustomerID, @fldSaleMoneyReceived, " & _
                                    "@fldDiscountResonID, @fldDiscountTypeID, @fldSaleDiscount, @fldSaleInvoiceNumber, " & _
                                    "@fldSaleMarkDown, @fldSaleComputerName, @fldSalesShiftID, @fldSaleGrandTotalEx, " & _
                                    "@fldSaleHoldComment, @fldSaledHold, @fldSalePostcode, @fldSaleComplete, " & _
                                    "@fldSaleInTender, @fldSaleTaxTotal, @fldSaleExported, " & _
                                    "@SaleNotes, @SaleInTenderTimestampUtc)"

            ' Row values are passed through as Objects without null checks, so a null column must
            ' already hold DBNull in the row, not Nothing. A Nothing here would count as a missing
            ' parameter.
            Using objSQLCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                objSQLCommand.CommandTimeout = 30
                ' The SqlDbType set on each parameter controls conversion on the server side. A
                ' row value whose type does not convert, for example text in a Bit column, fails
                ' at ExecuteNonQuery and is wrapped below.
                objSQLCommand.Parameters.Add("@fldSaleDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldSaleDateTime)
                objSQLCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                objSQLCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
                objSQLCommand.Parameters.Add("@fldSaleMoneyReceived", SqlDbType.Money).Value = drRow(FieldNamefldSaleMoneyReceived)
                objSQLCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountResonID)
                objSQLCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountTypeID)
                objSQLCommand.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = drRow(FieldNamefldSaleDiscount)
                objSQLCommand.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInvoiceNumber)
                objSQLCommand.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = drRow(FieldNamefldSaleMarkDown)
                objSQLCommand.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleComputerName)
                objSQLCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
                objSQLCommand.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = drRow(FieldNamefldSaleGrandTotalEx)
                objSQLCommand.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleHoldComment)
                objSQLCommand.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = drRow(FieldNamefldSaledHold)
                objSQLCommand.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldSalePostcode)
                objSQLCommand.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = drRow(FieldNamefldSaleComplete)
                objSQLCommand.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInTender)
                objSQLCommand.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = drRow(FieldNamefldSaleTaxTotal)
                objSQLCommand.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = drRow(FieldNamefldSaleExported)
                objSQLCommand.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = drRow(FieldNameSaleNotes)
                objSQLCommand.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = drRow(FieldNameSaleInTenderTimestampUtc)

                ' The insert must run before the identity query, and on the same connection,
                ' because @@Identity is tied to the session that created the value.
                objSQLCommand.ExecuteNonQuery()

            End Using

            ' A second command on the same open connection reads back the last identity value
            ' generated in this session. Nothing else may run on this connection between the
            ' INSERT and this SELECT, or the value read back may not belong to this row.
            Using objSQLCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                ' Same 30-second limit as the insert; a timeout here happens after the row has
                ' already been written.
                objSQLCommand.CommandTimeout = 30
                ' ExecuteScalar returns the first column of the first row, and that value is
                ' stored as the row's key so the caller can use the new fldSaleID straight away.
                ' If the session has generated no identity value, this is DBNull.
                drRow(FieldNamefldSaleID) = objSQLCommand.ExecuteScalar()

            End Using

        Catch exABT As System.Threading.ThreadAbortException

            ' Rethrown unchanged for the same reason as in Insert.
            Throw

        Catch ex As Exception

            ' An error from either the insert or the identity read gets this same message, so the
            ' text alone does not show which step failed.
            Throw New ApplicationException(strProcedureName & ": Error inserting record to table ""Sales"": " & _
              ex.Message, ex)

        End Try

    End Sub

    ' InsertManualKeys
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbSales.clsDrSales)

        ' Used as the message prefix when the insert fails.
        Const strProcedureName As String = "clsDbSales.InsertManualKeys"

        ' Wrap the whole function in an exception handler
        Try

            ' Same column list as Insert, fldSaleID included, but the values come from the row.
            ' The key must already be set in the row before this call.
            Const strSQL As String = "INSERT INTO [Sales] " & _
                        "([fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], " & _
                        "[fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], " & _
                        "[SaleNotes], [SaleInTenderTimestampUtc]) " & _
                                "VALUES (@fldSaleID, @fldSaleDateTime, @fldOperatorCode, @fldCustomerID, @fldSaleMoneyReceived, " & _
                                "@fldDiscountResonID, @fldDiscountTypeID, @fldSaleDiscount, @fldSaleInvoiceNumber, " & _
                                "@fldSaleMarkDown, @fldSaleComputerName, @fldSalesShiftID, @fldSaleGrandTotalEx, " & _
                                "@fldSaleHoldComment, @fldSaledHold, @fldSalePostcode, @fldSaleComplete, " & _
                                "@fldSaleInTender, @fldSaleTaxTotal, @fldSaleExported, " & _
                                "@SaleNotes, @SaleInTenderTimestampUtc)"

            ' The command is disposed at End Using; the connection stays open for the caller.
            Using objSQLCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Seconds allowed before the statement fails with a timeout.
                objSQLCommand.CommandTimeout = 30
                ' The key is read from the row like every other column. If the row holds DBNull
                ' for it, NULL is sent and the server decides whether that is accepted.
                objSQLCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
                objSQLCommand.Parameters.Add("@fldSaleDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldSaleDateTime)
                objSQLCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                objSQLCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
                objSQLCommand.Parameters.Add("@fldSaleMoneyReceived", SqlDbType.Money).Value = drRow(FieldNamefldSaleMoneyReceived)
                objSQLCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountResonID)
                objSQLCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountTypeID)
                objSQLCommand.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = drRow(FieldNamefldSaleDiscount)
                objSQLCommand.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInvoiceNumber)
                objSQLCommand.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = drRow(FieldNamefldSaleMarkDown)
                objSQLCommand.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleComputerName)
                objSQLCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
                objSQLCommand.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = drRow(FieldNamefldSaleGrandTotalEx)
                objSQLCommand.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleHoldComment)
                objSQLCommand.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = drRow(FieldNamefldSaledHold)
                objSQLCommand.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldSalePostcode)
                objSQLCommand.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = drRow(FieldNamefldSaleComplete)
                objSQLCommand.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInTender)
                objSQLCommand.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = drRow(FieldNamefldSaleTaxTotal)
                objSQLCommand.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = drRow(FieldNamefldSaleExported)
                objSQLCommand.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = drRow(FieldNameSaleNotes)
                ' The timestamp is sent exactly as stored in the row, with no time-zone
                ' conversion.
                objSQLCommand.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = drRow(FieldNameSaleInTenderTimestampUtc)

                ' Unlike InsertAutoKeys, nothing is written back to the row, because the key came
                ' from the row.
                objSQLCommand.ExecuteNonQuery()

            End Using

        Catch exABT As System.Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception

            ' Wraps the failure with this routine's name and keeps the original as InnerException.
            Throw New ApplicationException(strProcedureName & ": Error inserting record to table ""Sales"": " & _
              ex.Message, ex)

        End Try

    End Sub

End Class

' Writes one row to the Sales table in three ways, and declares the column-name constants that tie
' row fields to SQL columns. InsertAutoKeys opens its own connection, reads each column value from
' a clsDrSales through these constants, inserts it, and writes the generated key back into that
' row. InsertManualKeys sends the row's own key and turns IDENTITY_INSERT on and off around the
' statement in a single batch. Insert takes each column as a separate argument, runs on a
' connection the caller supplies, maps missing values to DBNull and returns the new key. All three
' use a 30-second command timeout and rethrow any failure other than a thread abort as an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSales
#Region "Structure"

    ''' <summary>
    ''' Each string serves two purposes: it is the key passed to the clsDrSales indexer and the
    ''' column name written into the SQL text below. It must therefore match the table column
    ''' exactly as spelled here, including the unusual spellings. fldSaleID is the identity key, and
    ''' only InsertManualKeys sends it.
    ''' </summary>
    Public Const FieldNamefldSaleID As String = "fldSaleID"
    Public Const FieldNamefldSaleDateTime As String = "fldSaleDateTime"
    Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
    Public Const FieldNamefldCustomerID As String = "fldCustomerID"
    Public Const FieldNamefldSaleMoneyReceived As String = "fldSaleMoneyReceived"
    Public Const FieldNamefldDiscountResonID As String = "fldDiscountResonID"
    Public Const FieldNamefldDiscountTypeID As String = "fldDiscountTypeID"
    Public Const FieldNamefldSaleDiscount As String = "fldSaleDiscount"
    Public Const FieldNamefldSaleInvoiceNumber As String = "fldSaleInvoiceNumber"
    Public Const FieldNamefldSaleMarkDown As String = "fldSaleMarkDown"
    Public Const FieldNamefldSaleComputerName As String = "fldSaleComputerName"
    Public Const FieldNamefldSalesShiftID As String = "fldSalesShiftID"
    Public Const FieldNamefldSaleGrandTotalEx As String = "fldSaleGrandTotalEx"
    Public Const FieldNamefldSaleHoldComment As String = "fldSaleHoldComment"
    Public Const FieldNamefldSaledHold As String = "fldSaledHold"
    Public Const FieldNamefldSalePostcode As String = "fldSalePostcode"
    Public Const FieldNamefldSaleComplete As String = "fldSaleComplete"
    Public Const FieldNamefldSaleInTender As String = "fldSaleInTender"
    Public Const FieldNamefldSaleTaxTotal As String = "fldSaleTaxTotal"
    Public Const FieldNamefldSaleExported As String = "fldSaleExported"
    ''' <summary>
    ''' The last two constants have no fld prefix because the table columns they name have none.
    ''' </summary>
    Public Const FieldNameSaleNotes As String = "SaleNotes"
    Public Const FieldNameSaleInTenderTimestampUtc As String = "SaleInTenderTimestampUtc"
#End Region ' Structure
#Region "Insert"

    ''' <summary>
    ''' Insert a record to "Sales" table.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrSales)
        ' Every non-key column is read from drRow, so the row must hold a value or DBNull for each
        ' one. When the call succeeds, the generated key is stored back in drRow under fldSaleID,
        ' so the caller sees the new key on the same object it passed in.
        Try
            ' fldSaleID is left out of the column list so the database assigns it. Each column has
            ' a parameter with the same name. Adding a column means adding a constant, a column, a
            ' placeholder and a Parameters.Add line, kept in the same order as the others.
            Const sql As String = "INSERT INTO [Sales] ([fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]) VALUES (@fldSaleDateTime, @fldOperatorCode, @fldCustomerID, @fldSaleMoneyReceived, @fldDiscountResonID, @fldDiscountTypeID, @fldSaleDiscount, @fldSaleInvoiceNumber, @fldSaleMarkDown, @fldSaleComputerName, @fldSalesShiftID, @fldSaleGrandTotalEx, @fldSaleHoldComment, @fldSaledHold, @fldSalePostcode, @fldSaleComplete, @fldSaleInTender, @fldSaleTaxTotal, @fldSaleExported, @SaleNotes, @SaleInTenderTimestampUtc)"

            ' The connection is opened for this call only and disposed by Using, even when an
            ' exception is thrown. The identity query further down must run on this same
            ' connection, because @@Identity is tracked per session.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(sql, scConnection)
                    ' Thirty seconds is also the ADO.NET default, so this line only makes the
                    ' limit explicit. A statement that runs longer throws and ends up in the
                    ' wrapping catch below.
                    scCommand.CommandTimeout = 30
                    ' SqlDbType.DateTime accepts only dates from 1753 onward. A row holding
                    ' DateTime.MinValue (year 1) therefore fails when the command runs and
                    ' surfaces as an ApplicationException.
                    scCommand.Parameters.Add("@fldSaleDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldSaleDateTime)
                    ' SmallInt holds -32768 to 32767. An operator code of 40000 in the row fails
                    ' the conversion when the command executes.
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
                    ' Money columns keep four decimal places, so a value of 12.34567 is stored as
                    ' 12.3457.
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
                    ' fldSaleInTender is sent as text, not as Bit like the other flags. Its
                    ' companion timestamp on the next line uses DateTime2, which accepts dates
                    ' from year 1 and finer fractions of a second than DateTime.
                    scCommand.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInTender)
                    scCommand.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = drRow(FieldNamefldSaleTaxTotal)
                    scCommand.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = drRow(FieldNamefldSaleExported)
                    scCommand.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = drRow(FieldNameSaleNotes)
                    scCommand.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = drRow(FieldNameSaleInTenderTimestampUtc)
                    ' Constraint or type errors raised by the server arrive here as SqlException,
                    ' and the outer catch wraps them.
                    scCommand.ExecuteNonQuery()
                End Using

                'Get The New Primary Key If Not Manually Passed.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' @@Identity comes back as a numeric value, so ExecuteScalar returns a
                    ' Decimal, which is stored in the row's key field as returned. The value is
                    ' the last identity produced anywhere in this session. It matches the new sale
                    ' only if nothing else in the session generates an identity between the insert
                    ' and this query.
                    drRow(FieldNamefldSaleID) = scCommand.ExecuteScalar
                End Using
                ' Close is redundant with the Using block, which disposes the connection anyway.
                ' It simply releases the connection back to the pool as soon as the work is done.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not turned into an
            ' ApplicationException like every other error.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended after
            ' the method and table name.
            Throw New ApplicationException("clsDbSales.InsertAutoKeys: Error inserting record to table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Insert a record to "Sales" table.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrSales)
        ' Unlike InsertAutoKeys, this sends the key already stored in drRow and reads nothing
        ' back. The row object is left unchanged.
        Try
            ' IDENTITY_INSERT ON allows an explicit value in the identity column; it requires the
            ' column list given here. SQL Server allows the setting on only one table per session,
            ' so OFF is issued in the same batch. If the explicit key is above the current
            ' identity value, the table's counter moves up. For example, with the last identity at
            ' 100, inserting key 500 makes the next automatic insert receive 501.
            Const sql As String = "SET IDENTITY_INSERT [Sales] ON; INSERT INTO [Sales] ([fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]) VALUES (@fldSaleID, @fldSaleDateTime, @fldOperatorCode, @fldCustomerID, @fldSaleMoneyReceived, @fldDiscountResonID, @fldDiscountTypeID, @fldSaleDiscount, @fldSaleInvoiceNumber, @fldSaleMarkDown, @fldSaleComputerName, @fldSalesShiftID, @fldSaleGrandTotalEx, @fldSaleHoldComment, @fldSaledHold, @fldSalePostcode, @fldSaleComplete, @fldSaleInTender, @fldSaleTaxTotal, @fldSaleExported, @SaleNotes, @SaleInTenderTimestampUtc); SET IDENTITY_INSERT [Sales] OFF"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(sql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' An identity column cannot hold NULL, so drRow must carry a real key here. A
                    ' DBNull in fldSaleID makes the insert fail.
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
                    scCommand.ExecuteNonQuery()
                End Using
                ' No @@Identity query follows because the key was supplied by the caller.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Insert: Error inserting record to table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Insert a record to "Sales" table.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal dtfldSaleDateTime As DateTime, ByVal shtfldOperatorCode As Short?, ByVal lngfldCustomerID As Long, ByVal decfldSaleMoneyReceived As Decimal, ByVal lngfldDiscountResonID As Long?, ByVal lngfldDiscountTypeID As Long?, ByVal decfldSaleDiscount As Decimal?, ByVal strfldSaleInvoiceNumber As String, ByVal decfldSaleMarkDown As Decimal?, ByVal strfldSaleComputerName As String, ByVal lngfldSalesShiftID As Long?, ByVal decfldSaleGrandTotalEx As Decimal?, ByVal strfldSaleHoldComment As String, ByVal blnfldSaledHold As Boolean?, ByVal strfldSalePostcode As String, ByVal blnfldSaleComplete As Boolean?, ByVal strfldSaleInTender As String, ByVal decfldSaleTaxTotal As Decimal?, ByVal blnfldSaleExported As Boolean?, ByVal strSaleNotes As String, ByVal dtSaleInTenderTimestampUtc As Date?) As Long
        ' This overload neither opens nor closes scConnection, so the caller must pass an open
        ' connection and owns its lifetime. No transaction is assigned to the command. If the
        ' connection has a pending SqlTransaction, ADO.NET refuses to execute the command.
        Try
            ' The column list is the same as in InsertAutoKeys, and the key is again left to the
            ' database.
            Const sql As String = "INSERT INTO [Sales] ([fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]) VALUES (@fldSaleDateTime, @fldOperatorCode, @fldCustomerID, @fldSaleMoneyReceived, @fldDiscountResonID, @fldDiscountTypeID, @fldSaleDiscount, @fldSaleInvoiceNumber, @fldSaleMarkDown, @fldSaleComputerName, @fldSalesShiftID, @fldSaleGrandTotalEx, @fldSaleHoldComment, @fldSaledHold, @fldSalePostcode, @fldSaleComplete, @fldSaleInTender, @fldSaleTaxTotal, @fldSaleExported, @SaleNotes, @SaleInTenderTimestampUtc)"

            Using scCommand As New SqlCommand(sql, scConnection)
                scCommand.CommandTimeout = 30
                ' The sale date, customer ID and money received are non-nullable arguments, so
                ' they are always sent as real values. Every other column can be NULL.
                scCommand.Parameters.Add("@fldSaleDateTime", SqlDbType.DateTime).Value = dtfldSaleDateTime
                ' A missing value is sent as DBNull.Value rather than Nothing. A parameter whose
                ' Value is Nothing counts as not supplied, and the command fails with a
                ' missing-parameter error instead of storing NULL.
                If Not shtfldOperatorCode.HasValue Then
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    ' Assigning the nullable stores its underlying Short. The HasValue check above
                    ' guarantees that a value is present.
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                End If
                scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
                scCommand.Parameters.Add("@fldSaleMoneyReceived", SqlDbType.Money).Value = decfldSaleMoneyReceived
                If Not lngfldDiscountResonID.HasValue Then
                    scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                End If
                If Not lngfldDiscountTypeID.HasValue Then
                    scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = lngfldDiscountTypeID
                End If
                If Not decfldSaleDiscount.HasValue Then
                    scCommand.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = decfldSaleDiscount
                End If
                ' Strings are tested with Is Nothing only. An empty string "" is therefore stored
                ' as empty text, not as NULL.
                If strfldSaleInvoiceNumber Is Nothing Then
                    scCommand.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = strfldSaleInvoiceNumber
                End If
                If Not decfldSaleMarkDown.HasValue Then
                    scCommand.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = decfldSaleMarkDown
                End If
                If strfldSaleComputerName Is Nothing Then
                    scCommand.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = strfldSaleComputerName
                End If
                If Not lngfldSalesShiftID.HasValue Then
                    scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                End If
                If Not decfldSaleGrandTotalEx.HasValue Then
                    scCommand.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = decfldSaleGrandTotalEx
                End If
                If strfldSaleHoldComment Is Nothing Then
                    scCommand.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = strfldSaleHoldComment
                End If
                ' Bit flags have three states here: True is stored as 1, False as 0, and no value
                ' as NULL.
                If Not blnfldSaledHold.HasValue Then
                    scCommand.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = blnfldSaledHold
                End If
                If strfldSalePostcode Is Nothing Then
                    scCommand.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = strfldSalePostcode
                End If
                If Not blnfldSaleComplete.HasValue Then
                    scCommand.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = blnfldSaleComplete
                End If
                If strfldSaleInTender Is Nothing Then
                    scCommand.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = strfldSaleInTender
                End If
                If Not decfldSaleTaxTotal.HasValue Then
                    scCommand.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = decfldSaleTaxTotal
                End If
                If Not blnfldSaleExported.HasValue Then
                    scCommand.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = blnfldSaleExported
                End If
                If strSaleNotes Is Nothing Then
                    scCommand.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = strSaleNotes
                End If
                ' DateTime2 is used for this timestamp, so values before 1753 are accepted, unlike
                ' the sale date's DateTime parameter.
                If Not dtSaleInTenderTimestampUtc.HasValue Then
                    scCommand.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = dtSaleInTenderTimestampUtc
                End If
                ' Once the row is inserted, the session's identity value refers to the new sale
                ' unless something else in the session has generated one.
                scCommand.ExecuteNonQuery()
            End Using

            'Get The New Primary Key If Not Manually Passed.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                ' This query runs on the caller's connection, and therefore in the same session as
                ' the insert above, so @@Identity refers to that insert.
                scCommand.CommandTimeout = 30
                ' CLng converts the Decimal returned for @@Identity into the function's Long
                ' result. If the session produced no identity, ExecuteScalar returns DBNull and
                ' CLng throws, which the catch below wraps.
                Insert = CLng(scCommand.ExecuteScalar())
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged, as in the other two methods.
            Throw
        Catch ex As Exception
            ' Every other failure, including a closed connection or a failed conversion, is
            ' wrapped with the method name and the original message.
            Throw New ApplicationException("clsDbSales.Insert: Error inserting record to table ""Sales"": " & ex.Message, ex)
        End Try
    End Function

#End Region ' Insert
End Class

' Writes changes to one row of the Sales table, identified by fldSaleID, through four Update
' overloads that differ in how the values arrive: typed arguments, a row object, a caller-built
' parameter list, or typed arguments inside a caller's transaction. Each overload builds a
' parameterised UPDATE and runs it on the connection it is given, with a 30-second timeout. It
' disposes the command but leaves the connection open and owned by the caller. The connection must
' already be open, because none of the overloads opens it. Any failure other than a thread abort
' reaches the caller as an ApplicationException whose message begins with clsDbSales.Update and
' which keeps the original error as its inner exception.
Imports Infragistics.Win.UltraWinSchedule
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Newtonsoft.Json
Imports Infragistics.Win.UltraWinDataSource

Partial Friend NotInheritable Class clsDbSales

#Region "Field Name Constants"



#End Region

#Region "Public Procedures"


    ''' <summary>
    ''' Overwrites every updatable column of one sale with the given values. A Nothing argument
    ''' becomes DBNull, so that column is set to NULL. dtfldSaleDateTime, lngfldCustomerID and
    ''' decfldSaleMoneyReceived are non-nullable, so they are always written as values. fldSaleID is
    ''' used only in the WHERE clause and is never changed.
    ''' </summary>
    Friend Shared Sub Update _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldSaleID As Long, _
        ByVal dtfldSaleDateTime As Date, _
        ByVal shtfldOperatorCode As Nullable(Of Short), _
        ByVal lngfldCustomerID As Long, _
        ByVal decfldSaleMoneyReceived As Decimal, _
        ByVal lngfldDiscountResonID As Nullable(Of Long), _
        ByVal lngfldDiscountTypeID As Nullable(Of Long), _
        ByVal decfldSaleDiscount As Nullable(Of Decimal), _
        ByVal strfldSaleInvoiceNumber As String, _
        ByVal decfldSaleMarkDown As Nullable(Of Decimal), _
        ByVal strfldSaleComputerName As String, _
        ByVal lngfldSalesShiftID As Nullable(Of Long), _
        ByVal decfldSaleGrandTotalEx As Nullable(Of Decimal), _
        ByVal strfldSaleHoldComment As String, _
        ByVal blnfldSaledHold As Nullable(Of Boolean), _
        ByVal strfldSalePostcode As String, _
        ByVal blnfldSaleComplete As Nullable(Of Boolean), _
        ByVal strfldSaleInTender As String, _
        ByVal decfldSaleTaxTotal As Nullable(Of Decimal), _
        ByVal blnfldSaleExported As Nullable(Of Boolean), _
        ByVal strSaleNotes As String, _
        ByVal dtSaleInTenderTimestampUtc  As Nullable(Of Date) _
    )

    ' Prefix for the wrapped error message; every overload declares the same text, so the message
    ' alone does not reveal which overload failed.
    Const strMETHOD_NAME As String = "clsDbSales.Update"

        Dim strSQL As String


        ' The column list is fixed: all 21 non-key columns are assigned on every call. A caller
        ' changing one field must still pass the current values of the others, or those columns
        ' are overwritten, possibly with NULL. The ParamArray overload below is the one that
        ' changes only chosen columns.
        strSQL = "UPDATE [Sales]" & _
        " SET [fldSaleDateTime] = @fldSaleDateTime" & _
        ", [fldOperatorCode] = @fldOperatorCode" & _
        ", [fldCustomerID] = @fldCustomerID" & _
        ", [fldSaleMoneyReceived] = @fldSaleMoneyReceived" & _
        ", [fldDiscountResonID] = @fldDiscountResonID" & _
        ", [fldDiscountTypeID] = @fldDiscountTypeID" & _
        ", [fldSaleDiscount] = @fldSaleDiscount" & _
        ", [fldSaleInvoiceNumber] = @fldSaleInvoiceNumber" & _
        ", [fldSaleMarkDown] = @fldSaleMarkDown" & _
        ", [fldSaleComputerName] = @fldSaleComputerName" & _
        ", [fldSalesShiftID] = @fldSalesShiftID" & _
        ", [fldSaleGrandTotalEx] = @fldSaleGrandTotalEx" & _
        ", [fldSaleHoldComment] = @fldSaleHoldComment" & _
        ", [fldSaledHold] = @fldSaledHold" & _
        ", [fldSalePostcode] = @fldSalePostcode" & _
        ", [fldSaleComplete] = @fldSaleComplete" & _
        ", [fldSaleInTender] = @fldSaleInTender" & _
        ", [fldSaleTaxTotal] = @fldSaleTaxTotal" & _
        ", [fldSaleExported] = @fldSaleExported" & _
        ", [SaleNotes] = @SaleNotes" & _
        ", [SaleInTenderTimestampUtc] = @SaleInTenderTimestampUtc" & _
        " WHERE [fldSaleID] = @fldSaleID"


        Try
            ' Using disposes the command but not the connection, so the caller can keep using the
            ' connection. No transaction is attached here, so on a connection with a pending
            ' SqlTransaction SqlClient rejects the command; the transactional overload covers that
            ' case.
            Using cmdUpdate As New SqlCommand(strSQL, scConnection)
                ' Seconds; a statement blocked longer than this, for example by a lock on the row,
                ' fails with a timeout and is wrapped by the handler below.
                cmdUpdate.CommandTimeout = 30


                ' Parameters are matched by name, so the order they are added in need not follow
                ' the SQL text, but each name used in the statement must be added exactly once.
                cmdUpdate.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID


                ' SqlDbType.DateTime only holds dates from 1753 onward, so an unset Date, whose
                ' default is year 1, fails at execution instead of being stored.
                cmdUpdate.Parameters.Add("@fldSaleDateTime", SqlDbType.DateTime).Value = dtfldSaleDateTime


                ' For a Nullable, Is Nothing is true when it has no value. That case is sent as
                ' DBNull because a parameter whose Value is Nothing is treated as not supplied and
                ' the statement would fail.
                If shtfldOperatorCode Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    ' Assigning the Nullable to the Object-typed Value boxes its underlying Short,
                    ' so the provider receives a plain number.
                    cmdUpdate.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                End If


                cmdUpdate.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID


                ' decfldSaleMoneyReceived cannot be Nothing, so this column always receives a
                ' number, zero included.
                cmdUpdate.Parameters.Add("@fldSaleMoneyReceived", SqlDbType.Money).Value = decfldSaleMoneyReceived


                If lngfldDiscountResonID Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                End If


                If lngfldDiscountTypeID Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = lngfldDiscountTypeID
                End If


                If decfldSaleDiscount Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = decfldSaleDiscount
                End If


                ' Strings follow the same rule as the nullable numbers: Nothing becomes NULL, and
                ' any other string is written as given.
                If strfldSaleInvoiceNumber Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = strfldSaleInvoiceNumber
                End If


                If decfldSaleMarkDown Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = decfldSaleMarkDown
                End If


                If strfldSaleComputerName Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = strfldSaleComputerName
                End If


                If lngfldSalesShiftID Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                End If


                If decfldSaleGrandTotalEx Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = decfldSaleGrandTotalEx
                End If


                If strfldSaleHoldComment Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = strfldSaleHoldComment
                End If


                ' Bit columns take the Boolean directly, with True sent as 1 and False as 0; a
                ' missing value becomes NULL, not False.
                If blnfldSaledHold Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = blnfldSaledHold
                End If


                If strfldSalePostcode Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = strfldSalePostcode
                End If


                If blnfldSaleComplete Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = blnfldSaleComplete
                End If


                If strfldSaleInTender Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = strfldSaleInTender
                End If


                If decfldSaleTaxTotal Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = decfldSaleTaxTotal
                End If


                If blnfldSaleExported Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = blnfldSaleExported
                End If


                ' Sale notes; Nothing is stored as NULL.
                If strSaleNotes Is Nothing Then
                    cmdUpdate.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = strSaleNotes
                End If

                ' Tender time (UTC); Nothing is stored as NULL.
                If dtSaleInTenderTimestampUtc Is Nothing Then
                ' DateTime2, unlike fldSaleDateTime, accepts the full .NET Date range. No
                ' time-zone conversion happens here, so the value is written exactly as passed.
                cmdUpdate.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = DBNull.Value
                Else
                cmdUpdate.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = dtSaleInTenderTimestampUtc
                End If 

                ' The returned row count is discarded, so an ID that matches no sale completes the
                ' same way as a successful update.
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not turned into an ApplicationException
            ' by the general handler below.
            Throw

        Catch ex As Exception
            ' Wraps SQL errors, timeouts and type-conversion failures alike. The original
            ' exception is kept as InnerException, so a caller needing the SqlException number
            ' must look there.
            Throw New ApplicationException(strMETHOD_NAME & ": Error updating record in table ""Sales"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same statement as the typed overload, but every value, the key included, is read
    ''' from drRow by the class's field name constants. Values are assigned exactly as the row
    ''' returns them, with no Nothing-to-DBNull step. A column is therefore written as NULL only
    ''' when the row yields DBNull for it.
    ''' </summary>
    Friend Shared Sub Update _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsDbSales.clsDrSales _
    )

        Const strMETHOD_NAME As String = "clsDbSales.Update"

        Dim strSQL As String

        ' This text matches the statement in the other full-row overloads, so every full-row path
        ' writes the same 21 columns.
        strSQL = "UPDATE [Sales]" & _
        " SET [fldSaleDateTime] = @fldSaleDateTime" & _
        ", [fldOperatorCode] = @fldOperatorCode" & _
        ", [fldCustomerID] = @fldCustomerID" & _
        ", [fldSaleMoneyReceived] = @fldSaleMoneyReceived" & _
        ", [fldDiscountResonID] = @fldDiscountResonID" & _
        ", [fldDiscountTypeID] = @fldDiscountTypeID" & _
        ", [fldSaleDiscount] = @fldSaleDiscount" & _
        ", [fldSaleInvoiceNumber] = @fldSaleInvoiceNumber" & _
        ", [fldSaleMarkDown] = @fldSaleMarkDown" & _
        ", [fldSaleComputerName] = @fldSaleComputerName" & _
        ", [fldSalesShiftID] = @fldSalesShiftID" & _
        ", [fldSaleGrandTotalEx] = @fldSaleGrandTotalEx" & _
        ", [fldSaleHoldComment] = @fldSaleHoldComment" & _
        ", [fldSaledHold] = @fldSaledHold" & _
        ", [fldSalePostcode] = @fldSalePostcode" & _
        ", [fldSaleComplete] = @fldSaleComplete" & _
        ", [fldSaleInTender] = @fldSaleInTender" & _
        ", [fldSaleTaxTotal] = @fldSaleTaxTotal" & _
        ", [fldSaleExported] = @fldSaleExported" & _
        ", [SaleNotes] = @SaleNotes" & _
        ", [SaleInTenderTimestampUtc] = @SaleInTenderTimestampUtc" & _
        " WHERE [fldSaleID] = @fldSaleID"

        Try
            Using cmdUpdate As New SqlCommand(strSQL, scConnection)
                cmdUpdate.CommandTimeout = 30


                ' The key comes from the row, so the row alone decides which sale is updated; a
                ' different key value in the row targets a different record.
                cmdUpdate.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)

                ' The row yields Object values, so the SqlDbType declared here decides how each is
                ' converted. A value that cannot convert to that type fails at execution and is
                ' wrapped below.
                cmdUpdate.Parameters.Add("@fldSaleDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldSaleDateTime)


                cmdUpdate.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)

                cmdUpdate.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)


                cmdUpdate.Parameters.Add("@fldSaleMoneyReceived", SqlDbType.Money).Value = drRow(FieldNamefldSaleMoneyReceived)

                cmdUpdate.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountResonID)

                cmdUpdate.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountTypeID)

                cmdUpdate.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = drRow(FieldNamefldSaleDiscount)

                cmdUpdate.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInvoiceNumber)

                cmdUpdate.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = drRow(FieldNamefldSaleMarkDown)

                cmdUpdate.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleComputerName)

                cmdUpdate.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)

                cmdUpdate.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = drRow(FieldNamefldSaleGrandTotalEx)

                cmdUpdate.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleHoldComment)

                cmdUpdate.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = drRow(FieldNamefldSaledHold)

                cmdUpdate.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldSalePostcode)

                cmdUpdate.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = drRow(FieldNamefldSaleComplete)

                cmdUpdate.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleInTender)

                cmdUpdate.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = drRow(FieldNamefldSaleTaxTotal)

                cmdUpdate.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = drRow(FieldNamefldSaleExported)

                ' Sale notes
                cmdUpdate.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = drRow(FieldNameSaleNotes)

                ' Tender time (UTC)
                cmdUpdate.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = drRow(FieldNameSaleInTenderTimestampUtc)

                ' As in the typed overload, an update that affects zero rows is not reported.
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(strMETHOD_NAME & ": Error updating record in table ""Sales"": " & ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Partial update: only the columns named by the supplied parameters change, and all others
    ''' keep their stored values. Each parameter's name, minus its leading @, is used as the column
    ''' name.
    ''' </summary>
    Friend Shared Sub Update _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldSaleID As Long, _
        ByVal ParamArray aspParams() As SqlParameter _
    )

        Const strMETHOD_NAME As String = "clsDbSales.Update"

        ' Collects one "column = parameter" fragment for each supplied parameter, in the order
        ' given.
        Dim colFieldAssignments As New List(Of String)
        Dim strSQL As String

        Try
            For Each prm As SqlParameter In aspParams
                ' Checked before any SQL is built. Because this is thrown inside the Try, it
                ' reaches the caller wrapped by the general handler with the method-name prefix.
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
                End If
                ' Example: a parameter named @fldSaleComplete yields [fldSaleComplete] =
                ' @fldSaleComplete. The parameter name is the only source of the column name, and
                ' it is placed into the SQL text as given, inside brackets.
                colFieldAssignments.Add("[" & prm.ParameterName.TrimStart("@"c) & "] = " & prm.ParameterName)
            Next

            ' With @fldSaleComplete and @SaleNotes supplied, this gives UPDATE [Sales] SET
            ' [fldSaleComplete] = @fldSaleComplete, [SaleNotes] = @SaleNotes WHERE [fldSaleID] =
            ' @fldSaleID. With no parameters the SET list is empty, the server rejects the
            ' statement, and the error arrives wrapped.
            strSQL = "UPDATE [Sales] SET " & String.Join(", ", colFieldAssignments.ToArray()) & " WHERE [fldSaleID] = @fldSaleID"

            Using cmdUpdate As New SqlCommand(strSQL, scConnection)
                cmdUpdate.CommandTimeout = 30

                ' This method adds the key parameter itself, so callers must not pass their own
                ' @fldSaleID, which would repeat this name in the command.
                cmdUpdate.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
                ' The caller's SqlParameter objects themselves are added, with the types, sizes
                ' and values the caller set, including any DBNull. SqlClient rejects a parameter
                ' that already belongs to another command's collection, so each call needs fresh
                ' parameter objects.
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message text is identical to the other overloads, so only the inner exception
            ' and stack trace show that a partial update failed.
            Throw New ApplicationException(strMETHOD_NAME & ": Error updating record in table ""Sales"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same as the first typed overload, except that the command is enlisted in stTransaction,
    ''' which must belong to scConnection. The change becomes permanent only if the caller commits
    ''' and is undone if the caller rolls back; this method does neither.
    ''' </summary>
    Friend Shared Sub Update _
    ( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldSaleID As Long, _
        ByVal dtfldSaleDateTime As Date, _
        ByVal shtfldOperatorCode As Nullable(Of Short), _
        ByVal lngfldCustomerID As Long, _
        ByVal decfldSaleMoneyReceived As Decimal, _
        ByVal lngfldDiscountResonID As Nullable(Of Long), _
        ByVal lngfldDiscountTypeID As Nullable(Of Long), _
        ByVal decfldSaleDiscount As Nullable(Of Decimal), _
        ByVal strfldSaleInvoiceNumber As String, _
        ByVal decfldSaleMarkDown As Nullable(Of Decimal), _
        ByVal strfldSaleComputerName As String, _
        ByVal lngfldSalesShiftID As Nullable(Of Long), _
        ByVal decfldSaleGrandTotalEx As Nullable(Of Decimal), _
        ByVal strfldSaleHoldComment As String, _
        ByVal blnfldSaledHold As Nullable(Of Boolean), _
        ByVal strfldSalePostcode As String, _
        ByVal blnfldSaleComplete As Nullable(Of Boolean), _
        ByVal strfldSaleInTender As String, _
        ByVal decfldSaleTaxTotal As Nullable(Of Decimal), _
        ByVal blnfldSaleExported As Nullable(Of Boolean), _
        ByVal strSaleNotes As String, _
        ByVal dtSaleInTenderTimestampUtc  As Nullable(Of Date) _
    )

    Const strMETHOD_NAME As String = "clsDbSales.Update"

        Dim strSQL As String

        strSQL = "UPDATE [Sales]" & _
        " SET [fldSaleDateTime] = @fldSaleDateTime" & _
        ", [fldOperatorCode] = @fldOperatorCode" & _
        ", [fldCustomerID] = @fldCustomerID" & _
        ", [fldSaleMoneyReceived] = @fldSaleMoneyReceived" & _
        ", [fldDiscountResonID] = @fldDiscountResonID" & _
        ", [fldDiscountTypeID] = @fldDiscountTypeID" & _
        ", [fldSaleDiscount] = @fldSaleDiscount" & _
        ", [fldSaleInvoiceNumber] = @fldSaleInvoiceNumber" & _
        ", [fldSaleMarkDown] = @fldSaleMarkDown" & _
        ", [fldSaleComputerName] = @fldSaleComputerName" & _
        ", [fldSalesShiftID] = @fldSalesShiftID" & _
        ", [fldSaleGrandTotalEx] = @fldSaleGrandTotalEx" & _
        ", [fldSaleHoldComment] = @fldSaleHoldComment" & _
        ", [fldSaledHold] = @fldSaledHold" & _
        ", [fldSalePostcode] = @fldSalePostcode" & _
        ", [fldSaleComplete] = @fldSaleComplete" & _
        ", [fldSaleInTender] = @fldSaleInTender" & _
        ", [fldSaleTaxTotal] = @fldSaleTaxTotal" & _
        ", [fldSaleExported] = @fldSaleExported" & _
        ", [SaleNotes] = @SaleNotes" & _
        ", [SaleInTenderTimestampUtc] = @SaleInTenderTimestampUtc" & _
        " WHERE [fldSaleID] = @fldSaleID"

        Try
            ' The transaction must be passed here: SqlClient refuses to run a command on a
            ' connection with a pending local transaction unless the command carries that
            ' transaction.
            Using cmdUpdate As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30


                cmdUpdate.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID


                cmdUpdate.Parameters.Add("@fldSaleDateTime", SqlDbType.DateTime).Value = dtfldSaleDateTime


                If shtfldOperatorCode Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                End If


                cmdUpdate.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID


                cmdUpdate.Parameters.Add("@fldSaleMoneyReceived", SqlDbType.Money).Value = decfldSaleMoneyReceived


                If lngfldDiscountResonID Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                End If


                If lngfldDiscountTypeID Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = lngfldDiscountTypeID
                End If


                If decfldSaleDiscount Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleDiscount", SqlDbType.Money).Value = decfldSaleDiscount
                End If


                If strfldSaleInvoiceNumber Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleInvoiceNumber", SqlDbType.VarChar).Value = strfldSaleInvoiceNumber
                End If


                If decfldSaleMarkDown Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleMarkDown", SqlDbType.Money).Value = decfldSaleMarkDown
                End If


                If strfldSaleComputerName Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleComputerName", SqlDbType.VarChar).Value = strfldSaleComputerName
                End If


                If lngfldSalesShiftID Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                End If


                If decfldSaleGrandTotalEx Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleGrandTotalEx", SqlDbType.Money).Value = decfldSaleGrandTotalEx
                End If


                If strfldSaleHoldComment Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleHoldComment", SqlDbType.VarChar).Value = strfldSaleHoldComment
                End If


                If blnfldSaledHold Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaledHold", SqlDbType.Bit).Value = blnfldSaledHold
                End If


                If strfldSalePostcode Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSalePostcode", SqlDbType.VarChar).Value = strfldSalePostcode
                End If


                If blnfldSaleComplete Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleComplete", SqlDbType.Bit).Value = blnfldSaleComplete
                End If


                If strfldSaleInTender Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleInTender", SqlDbType.VarChar).Value = strfldSaleInTender
                End If


                If decfldSaleTaxTotal Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleTaxTotal", SqlDbType.Money).Value = decfldSaleTaxTotal
                End If


                If blnfldSaleExported Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleExported", SqlDbType.Bit).Value = blnfldSaleExported
                End If

                ' Sale notes; Nothing is stored as NULL.
                If strSaleNotes Is Nothing Then
                    cmdUpdate.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@SaleNotes", SqlDbType.VarChar).Value = strSaleNotes
                End If

                ' Tender time (UTC); Nothing is stored as NULL.
                If dtSaleInTenderTimestampUtc Is Nothing Then
                cmdUpdate.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = DBNull.Value
                Else
                cmdUpdate.Parameters.Add("@SaleInTenderTimestampUtc", SqlDbType.DateTime2).Value = dtSaleInTenderTimestampUtc
                End If

                ' A failure here does not roll the transaction back; the wrapped exception leaves
                ' that decision to the caller.
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException(strMETHOD_NAME & ": Error updating record in table ""Sales"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class

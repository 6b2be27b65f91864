' Inserts one row into the Sales table through an open connection and transaction that the caller
' supplies. It does this in three forms: one lets the database assign the key and returns it, one
' writes a key the caller supplies, and one copies column values out of a clsDbSales.clsDrSales
' row and writes the assigned key back into that row. All three build a parameterized INSERT from
' the class's shared column-name constants, so the column list, the placeholders and the parameter
' names come from the same strings. None of them opens, commits or rolls back anything, so the
' caller owns the connection and transaction and decides what to do after a failure. Any failure
' other than a thread abort is rethrown as an ApplicationException that names the method and keeps
' the original exception as InnerException.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbSales


    ' Table: Sales 


    '=========================================================
    '==    Class Level Private Field Variables
    '=========================================================

    ' These field variables specify the SQL database table column names that are used in the various 
    ' SQL statements generated for this table, and also names the tables private field variables. 

    ' Field variables

    '=========================================================
    '==    Class Public Methods 
    '=========================================================

    Friend Shared Function Insert _
     ( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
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
      ByVal dtSaleInTenderTimestampUtc As Nullable(Of DateTime) _
            ) As Long

        ' Builds and runs an INSERT that leaves out the key column, then reads the key the server
        ' generated and returns it as a Long. It reads the key with a second command on the same
        ' connection and transaction. The connection must already be open, and if it has a pending
        ' transaction, every command on it must be given that transaction or SqlClient refuses to
        ' run it, so stTransaction is passed to both commands. The statement text and the
        ' parameters use the same FieldName constants, so a column added to one list must also be
        ' added to the other, or the server reports a missing or undeclared parameter.
        Try

            ' Define the SQL INSERT statement.
            Dim strInsert As String = "" _
             & "INSERT INTO [Sales] (" _
             & "[" & FieldNamefldSaleDateTime & "], " _
             & "[" & FieldNamefldOperatorCode & "], " _
             & "[" & FieldNamefldCustomerID & "], " _
             & "[" & FieldNamefldSaleMoneyReceived & "], " _
             & "[" & FieldNamefldDiscountResonID & "], " _
             & "[" & FieldNamefldDiscountTypeID & "], " _
             & "[" & FieldNamefldSaleDiscount & "], " _
             & "[" & FieldNamefldSaleInvoiceNumber & "], " _
             & "[" & FieldNamefldSaleMarkDown & "], " _
             & "[" & FieldNamefldSaleComputerName & "], " _
             & "[" & FieldNamefldSalesShiftID & "], " _
             & "[" & FieldNamefldSaleGrandTotalEx & "], " _
             & "[" & FieldNamefldSaleHoldComment & "], " _
             & "[" & FieldNamefldSaledHold & "], " _
             & "[" & FieldNamefldSalePostcode & "], " _
             & "[" & FieldNamefldSaleComplete & "], " _
             & "[" & FieldNamefldSaleInTender & "], " _
             & "[" & FieldNamefldSaleTaxTotal & "], " _
             & "[" & FieldNamefldSaleExported & "], " _
             & "[" & FieldNameSaleNotes & "], " _
             & "[" & FieldNameSaleInTenderTimestampUtc & "]" _
             & ") VALUES (" _
             & "@" & FieldNamefldSaleDateTime & ", " _
             & "@" & FieldNamefldOperatorCode & ", " _
             & "@" & FieldNamefldCustomerID & ", " _
             & "@" & FieldNamefldSaleMoneyReceived & ", " _
             & "@" & FieldNamefldDiscountResonID & ", " _
             & "@" & FieldNamefldDiscountTypeID & ", " _
             & "@" & FieldNamefldSaleDiscount & ", " _
             & "@" & FieldNamefldSaleInvoiceNumber & ", " _
             & "@" & FieldNamefldSaleMarkDown & ", " _
             & "@" & FieldNamefldSaleComputerName & ", " _
             & "@" & FieldNamefldSalesShiftID & ", " _
             & "@" & FieldNamefldSaleGrandTotalEx & ", " _
             & "@" & FieldNamefldSaleHoldComment & ", " _
             & "@" & FieldNamefldSaledHold & ", " _
             & "@" & FieldNamefldSalePostcode & ", " _
             & "@" & FieldNamefldSaleComplete & ", " _
             & "@" & FieldNamefldSaleInTender & ", " _
             & "@" & FieldNamefldSaleTaxTotal & ", " _
             & "@" & FieldNamefldSaleExported & ", " _
             & "@" & FieldNameSaleNotes & ", " _
             & "@" & FieldNameSaleInTenderTimestampUtc _
             & ")"

            ' Setup the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strInsert, scConnection, stTransaction)

                ' 30 second command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add the parameters for this INSERT SQL statement.
                cmdToExecute.Parameters.Add( _
                 "@" & FieldNamefldSaleDateTime, _
                  SqlDbType.DateTime _
                  ).Value = dtfldSaleDateTime
                ' Each nullable argument follows one pattern. Is Nothing is true when the Nullable
                ' has no value, and that case sends DBNull.Value so the column is stored as SQL
                ' NULL. For example, an operator code of Nothing stores NULL while 0 stores the
                ' number 0, and a later query that tests IS NULL treats the two differently.
                If shtfldOperatorCode Is Nothing Then
                    ' DBNull.Value is needed because SqlClient treats a parameter whose Value is
                    ' Nothing as not supplied. The statement would then fail with a
                    ' missing-parameter error instead of storing NULL.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldOperatorCode, _
                      SqlDbType.SmallInt _
                      ).Value = DBNull.Value
                Else
                    ' Assigning a Nullable that has a value boxes the underlying Short, so the
                    ' parameter receives a plain number within the SmallInt range that the
                    ' argument type already guarantees.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldOperatorCode, _
                      SqlDbType.SmallInt _
                      ).Value = shtfldOperatorCode
                End If
                ' The customer key is a plain Long, so it is always sent as a value and cannot be
                ' stored as NULL through this method; a caller must always pass a number here.
                cmdToExecute.Parameters.Add( _
                 "@" & FieldNamefldCustomerID, _
                  SqlDbType.BigInt _
                  ).Value = lngfldCustomerID
                ' Money holds four decimal places, so a received amount of 12.5 is stored as
                ' 12.5000. A value outside the money range makes the insert fail, and the caller
                ' sees that as the wrapped exception below.
                cmdToExecute.Parameters.Add( _
                 "@" & FieldNamefldSaleMoneyReceived, _
                  SqlDbType.Money _
                  ).Value = decfldSaleMoneyReceived
                ' The discount reason key is optional, and so is the type key below. Each is
                ' checked on its own, so passing one without the other is accepted by this method.
                If lngfldDiscountResonID Is Nothing Then
                    ' No reason value means the column is written as NULL rather than left to any
                    ' server-side default, because the column is always named in the INSERT list.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldDiscountResonID, _
                      SqlDbType.BigInt _
                      ).Value = DBNull.Value
                Else
                    ' A supplied reason key goes to a BigInt parameter, which matches the Long
                    ' argument, so no narrowing happens before the value reaches the server.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldDiscountResonID, _
                      SqlDbType.BigInt _
                      ).Value = lngfldDiscountResonID
                End If
                ' The type key is handled like the reason key: no value gives NULL, and any Long,
                ' including 0, is sent as given.
                If lngfldDiscountTypeID Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldDiscountTypeID, _
                      SqlDbType.BigInt _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldDiscountTypeID, _
                      SqlDbType.BigInt _
                      ).Value = lngfldDiscountTypeID
                End If
                ' For the discount amount, Nothing and 0 differ: Nothing stores NULL and 0 stores
                ' 0.0000, so code that sums this column sees no value for the first and zero for
                ' the second.
                If decfldSaleDiscount Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleDiscount, _
                      SqlDbType.Money _
                      ).Value = DBNull.Value
                Else
                    ' A supplied discount is sent as the caller computed it; this method does not
                    ' check it against the money received or the totals.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleDiscount, _
                      SqlDbType.Money _
                      ).Value = decfldSaleDiscount
                End If
                ' String arguments use the reference check. Nothing becomes NULL, but an empty
                ' string is a real value and is stored as an empty varchar, so a caller that wants
                ' NULL must pass Nothing.
                If strfldSaleInvoiceNumber Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleInvoiceNumber, _
                      SqlDbType.VarChar _
                      ).Value = DBNull.Value
                Else
                    ' The VarChar parameter has no size, so SqlClient infers one from the string's
                    ' length, and a string longer than the column makes the server reject the
                    ' insert. VarChar sends non-Unicode text, so characters the column's code page
                    ' cannot represent may not be stored as given.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleInvoiceNumber, _
                      SqlDbType.VarChar _
                      ).Value = strfldSaleInvoiceNumber
                End If
                ' The markdown follows the same rule as the discount amount: Nothing gives NULL,
                ' and zero is stored as zero.
                If decfldSaleMarkDown Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleMarkDown, _
                      SqlDbType.Money _
                      ).Value = DBNull.Value
                Else
                    ' The markdown value is passed through unchanged; it is not combined with the
                    ' discount or the totals here.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleMarkDown, _
                      SqlDbType.Money _
                      ).Value = decfldSaleMarkDown
                End If
                ' The computer name is stored exactly as passed. Nothing here fills it in from the
                ' running machine, so a Nothing argument leaves the column NULL.
                If strfldSaleComputerName Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleComputerName, _
                      SqlDbType.VarChar _
                      ).Value = DBNull.Value
                Else
                    ' This is the same VarChar handling as the invoice number: the size is
                    ' inferred from this string's length.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleComputerName, _
                      SqlDbType.VarChar _
                      ).Value = strfldSaleComputerName
                End If
                ' The shift key is optional and is NULL when the caller has no shift to attach.
                If lngfldSalesShiftID Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSalesShiftID, _
                      SqlDbType.BigInt _
                      ).Value = DBNull.Value
                Else
                    ' A supplied shift key is sent as a BigInt, just as the customer and discount
                    ' keys are.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSalesShiftID, _
                      SqlDbType.BigInt _
                      ).Value = lngfldSalesShiftID
                End If
                ' The grand total is taken as given and is not computed from the other amounts
                ' here. It matches the discount, markdown and tax only if the caller keeps them
                ' consistent.
                If decfldSaleGrandTotalEx Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleGrandTotalEx, _
                      SqlDbType.Money _
                      ).Value = DBNull.Value
                Else
                    ' A supplied total of 0 is stored as 0.0000, not NULL.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleGrandTotalEx, _
                      SqlDbType.Money _
                      ).Value = decfldSaleGrandTotalEx
                End If
                ' The hold comment follows the string rule: Nothing gives NULL, and an empty
                ' string is stored as an empty string.
                If strfldSaleHoldComment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleHoldComment, _
                      SqlDbType.VarChar _
                      ).Value = DBNull.Value
                Else
                    ' The comment's length is not checked here; an overlong value is rejected by
                    ' the server and surfaces as the wrapped exception.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleHoldComment, _
                      SqlDbType.VarChar _
                      ).Value = strfldSaleHoldComment
                End If
                ' Boolean flags go to Bit parameters, where True is stored as 1 and False as 0.
                ' Nothing gives NULL, a third state that is distinct from False.
                If blnfldSaledHold Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaledHold, _
                      SqlDbType.Bit _
                      ).Value = DBNull.Value
                Else
                    ' The hold flag and the hold comment are independent arguments; a comment can
                    ' be stored with any flag state, including NULL.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaledHold, _
                      SqlDbType.Bit _
                      ).Value = blnfldSaledHold
                End If
                ' The postcode is stored as passed, with no trimming or formatting here.
                If strfldSalePostcode Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSalePostcode, _
                      SqlDbType.VarChar _
                      ).Value = DBNull.Value
                Else
                    ' The parameter's size comes from the postcode string's length, as with the
                    ' other VarChar columns.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSalePostcode, _
                      SqlDbType.VarChar _
                      ).Value = strfldSalePostcode
                End If
                ' The complete flag has the same three states as the hold flag: 1, 0, or NULL when
                ' no value is given.
                If blnfldSaleComplete Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleComplete, _
                      SqlDbType.Bit _
                      ).Value = DBNull.Value
                Else
                    ' A value of True is stored as 1, so readers that test the column against 1 or
                    ' 0 miss rows where it is NULL.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleComplete, _
                      SqlDbType.Bit _
                      ).Value = blnfldSaleComplete
                End If
                ' The in-tender text is optional and follows the Nothing-versus-empty string rule.
                If strfldSaleInTender Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleInTender, _
                      SqlDbType.VarChar _
                      ).Value = DBNull.Value
                Else
                    ' Sent as VarChar, sized from the value's length.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleInTender, _
                      SqlDbType.VarChar _
                      ).Value = strfldSaleInTender
                End If
                ' The tax total follows the money rule: no value gives NULL, and zero gives
                ' 0.0000.
                If decfldSaleTaxTotal Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleTaxTotal, _
                      SqlDbType.Money _
                      ).Value = DBNull.Value
                Else
                    ' Like the grand total, the tax value is not derived from the other amounts
                    ' here.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleTaxTotal, _
                      SqlDbType.Money _
                      ).Value = decfldSaleTaxTotal
                End If
                ' The exported flag is optional; Nothing stores NULL rather than False.
                If blnfldSaleExported Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleExported, _
                      SqlDbType.Bit _
                      ).Value = DBNull.Value
                Else
                    ' A flag that has a value is sent as a Bit: True as 1 and False as 0.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleExported, _
                      SqlDbType.Bit _
                      ).Value = blnfldSaleExported
                End If
                ' The notes follow the string rule: Nothing gives NULL, and an empty string is
                ' kept as an empty string.
                If strSaleNotes Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNameSaleNotes, _
                      SqlDbType.VarChar _
                      ).Value = DBNull.Value
                Else
                    ' The notes length is inferred from the string, and the server rejects a value
                    ' longer than the column.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNameSaleNotes, _
                      SqlDbType.VarChar _
                      ).Value = strSaleNotes
                End If
                ' This timestamp uses DateTime2, unlike the sale date above, so it accepts the
                ' full range of .NET DateTime values and keeps finer fractional seconds. It is
                ' stored as given, and no conversion to UTC happens here.
                If dtSaleInTenderTimestampUtc Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNameSaleInTenderTimestampUtc, _
                      SqlDbType.DateTime2 _
                      ).Value = DBNull.Value
                Else
                    ' The boxed DateTime is sent unchanged; its Kind is not sent with the value.
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNameSaleInTenderTimestampUtc, _
                      SqlDbType.DateTime2 _
                      ).Value = dtSaleInTenderTimestampUtc
                End If

                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()

            End Using

            ' Return the auto-increment column value.
            Using cmdAutoKey As SqlCommand = New SqlCommand( _
             "SELECT @@Identity", _
             scConnection, _
             stTransaction)

                ' 30 second command timeout.
                cmdAutoKey.CommandTimeout = 30

                ' @@Identity is per session, so it must run on the same connection and in the same
                ' transaction as the INSERT to see the value just generated. ExecuteScalar returns
                ' it as a numeric object, and CLng converts it to Long. If no identity value was
                ' produced in the session, the result is DBNull, CLng throws, and the catch below
                ' reports it as an insert error even though the row may already be written inside
                ' the transaction.
                Insert = CLng(cmdAutoKey.ExecuteScalar())

            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged with Throw, which keeps its type and stack
            ' trace. The general catch below would otherwise wrap it in an ApplicationException.
            Throw

        Catch exp As Exception

            ' Add additional information to the exception.
            Throw New ApplicationException("clsDbSales.Insert: Error inserting record to table ""Sales"": " & exp.Message, exp)

        End Try

    End Function
    ''' <summary>
    ''' Writes a row whose key the caller supplies. The key column is included in the column list
    ''' and sent as a BigInt parameter, and no identity value is read back, so nothing is returned.
    ''' Apart from the extra key column, the statement, parameters, null handling and error wrapping
    ''' match the function overload above. Whether the server accepts an explicit key depends on how
    ''' the key column is defined and on session settings, none of which are changed here. A
    ''' duplicate key makes the insert fail and surfaces as the wrapped exception.
    ''' </summary>
    Friend Shared Sub Insert _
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
        ByVal dtSaleInTenderTimestampUtc As Nullable(Of DateTime) _
              )

        ' The Try covers building and executing the command. The connection and transaction are
        ' only borrowed, so the Using below disposes the command but leaves both open for the
        ' caller.
        Try

            ' Define the SQL INSERT statement.
            Dim strInsert As String = "" _
             & "INSERT INTO [Sales] (" _
             & "[" & FieldNamefldSaleID & "], " _
             & "[" & FieldNamefldSaleDateTime & "], " _
             & "[" & FieldNamefldOperatorCode & "], " _
             & "[" & FieldNamefldCustomerID & "], " _
             & "[" & FieldNamefldSaleMoneyReceived & "], " _
             & "[" & FieldNamefldDiscountResonID & "], " _
             & "[" & FieldNamefldDiscountTypeID & "], " _
             & "[" & FieldNamefldSaleDiscount & "], " _
             & "[" & FieldNamefldSaleInvoiceNumber & "], " _
             & "[" & FieldNamefldSaleMarkDown & "], " _
             & "[" & FieldNamefldSaleComputerName & "], " _
             & "[" & FieldNamefldSalesShiftID & "], " _
             & "[" & FieldNamefldSaleGrandTotalEx & "], " _
             & "[" & FieldNamefldSaleHoldComment & "], " _
             & "[" & FieldNamefldSaledHold & "], " _
             & "[" & FieldNamefldSalePostcode & "], " _
             & "[" & FieldNamefldSaleComplete & "], " _
             & "[" & FieldNamefldSaleInTender & "], " _
             & "[" & FieldNamefldSaleTaxTotal & "], " _
             & "[" & FieldNamefldSaleExported & "], " _
             & "[" & FieldNameSaleNotes & "], " _
             & "[" & FieldNameSaleInTenderTimestampUtc & "]" _
             & ") VALUES (" _
             & "@" & FieldNamefldSaleID & ", " _
             & "@" & FieldNamefldSaleDateTime & ", " _
             & "@" & FieldNamefldOperatorCode & ", " _
             & "@" & FieldNamefldCustomerID & ", " _
             & "@" & FieldNamefldSaleMoneyReceived & ", " _
             & "@" & FieldNamefldDiscountResonID & ", " _
             & "@" & FieldNamefldDiscountTypeID & ", " _
             & "@" & FieldNamefldSaleDiscount & ", " _
             & "@" & FieldNamefldSaleInvoiceNumber & ", " _
             & "@" & FieldNamefldSaleMarkDown & ", " _
             & "@" & FieldNamefldSaleComputerName & ", " _
             & "@" & FieldNamefldSalesShiftID & ", " _
             & "@" & FieldNamefldSaleGrandTotalEx & ", " _
             & "@" & FieldNamefldSaleHoldComment & ", " _
             & "@" & FieldNamefldSaledHold & ", " _
             & "@" & FieldNamefldSalePostcode & ", " _
             & "@" & FieldNamefldSaleComplete & ", " _
             & "@" & FieldNamefldSaleInTender & ", " _
             & "@" & FieldNamefldSaleTaxTotal & ", " _
             & "@" & FieldNamefldSaleExported & ", " _
             & "@" & FieldNameSaleNotes & ", " _
             & "@" & FieldNameSaleInTenderTimestampUtc _
             & ")"

            ' Setup the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strInsert, scConnection, stTransaction)

                ' 30 second command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add the parameters for this INSERT SQL statement.
                cmdToExecute.Parameters.Add( _
                 "@" & FieldNamefldSaleID, _
                  SqlDbType.BigInt _
                  ).Value = lngfldSaleID
                ' The sale date goes to a DateTime parameter, whose SQL range starts much later
                ' than the .NET minimum. An uninitialised Date, which equals DateTime.MinValue,
                ' therefore makes the insert fail, and the stored value is rounded to the coarser
                ' fractional-second accuracy of the datetime type.
                cmdToExecute.Parameters.Add( _
                 "@" & FieldNamefldSaleDateTime, _
                  SqlDbType.DateTime _
                  ).Value = dtfldSaleDateTime
                ' From here, each optional column repeats the function overload's rule: no value,
                ' or a Nothing string, sends DBNull.Value, and anything else is sent as given.
                If shtfldOperatorCode Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldOperatorCode, _
                      SqlDbType.SmallInt _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldOperatorCode, _
                      SqlDbType.SmallInt _
                      ).Value = shtfldOperatorCode
                End If
                ' The customer key and the money received are required arguments here too, so they
                ' are always sent as values.
                cmdToExecute.Parameters.Add( _
                 "@" & FieldNamefldCustomerID, _
                  SqlDbType.BigInt _
                  ).Value = lngfldCustomerID
                cmdToExecute.Parameters.Add( _
                 "@" & FieldNamefldSaleMoneyReceived, _
                  SqlDbType.Money _
                  ).Value = decfldSaleMoneyReceived
                ' The reason and type keys are still independent optional values, so passing one
                ' without the other is accepted.
                If lngfldDiscountResonID Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldDiscountResonID, _
                      SqlDbType.BigInt _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldDiscountResonID, _
                      SqlDbType.BigInt _
                      ).Value = lngfldDiscountResonID
                End If
                If lngfldDiscountTypeID Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldDiscountTypeID, _
                      SqlDbType.BigInt _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldDiscountTypeID, _
                      SqlDbType.BigInt _
                      ).Value = lngfldDiscountTypeID
                End If
                ' For the discount, Nothing gives NULL and 0 gives 0.0000, as in the function
                ' overload.
                If decfldSaleDiscount Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleDiscount, _
                      SqlDbType.Money _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleDiscount, _
                      SqlDbType.Money _
                      ).Value = decfldSaleDiscount
                End If
                ' Empty strings are stored as empty strings; only Nothing gives NULL.
                If strfldSaleInvoiceNumber Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleInvoiceNumber, _
                      SqlDbType.VarChar _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleInvoiceNumber, _
                      SqlDbType.VarChar _
                      ).Value = strfldSaleInvoiceNumber
                End If
                ' The markdown is passed through unchanged, with the same null-versus-zero rule.
                If decfldSaleMarkDown Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleMarkDown, _
                      SqlDbType.Money _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleMarkDown, _
                      SqlDbType.Money _
                      ).Value = decfldSaleMarkDown
                End If
                If strfldSaleComputerName Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleComputerName, _
                      SqlDbType.VarChar _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleComputerName, _
                      SqlDbType.VarChar _
                      ).Value = strfldSaleComputerName
                End If
                If lngfldSalesShiftID Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSalesShiftID, _
                      SqlDbType.BigInt _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSalesShiftID, _
                      SqlDbType.BigInt _
                      ).Value = lngfldSalesShiftID
                End If
                ' The grand total is taken as given, not recomputed from the other amounts.
                If decfldSaleGrandTotalEx Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleGrandTotalEx, _
                      SqlDbType.Money _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleGrandTotalEx, _
                      SqlDbType.Money _
                      ).Value = decfldSaleGrandTotalEx
                End If
                If strfldSaleHoldComment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleHoldComment, _
                      SqlDbType.VarChar _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleHoldComment, _
                      SqlDbType.VarChar _
                      ).Value = strfldSaleHoldComment
                End If
                ' The hold flag stores 1 for True, 0 for False and NULL for Nothing.
                If blnfldSaledHold Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaledHold, _
                      SqlDbType.Bit _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaledHold, _
                      SqlDbType.Bit _
                      ).Value = blnfldSaledHold
                End If
                If strfldSalePostcode Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSalePostcode, _
                      SqlDbType.VarChar _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSalePostcode, _
                      SqlDbType.VarChar _
                      ).Value = strfldSalePostcode
                End If
                If blnfldSaleComplete Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleComplete, _
                      SqlDbType.Bit _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleComplete, _
                      SqlDbType.Bit _
                      ).Value = blnfldSaleComplete
                End If
                If strfldSaleInTender Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleInTender, _
                      SqlDbType.VarChar _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleInTender, _
                      SqlDbType.VarChar _
                      ).Value = strfldSaleInTender
                End If
                ' The tax total is optional and is stored as given.
                If decfldSaleTaxTotal Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleTaxTotal, _
                      SqlDbType.Money _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleTaxTotal, _
                      SqlDbType.Money _
                      ).Value = decfldSaleTaxTotal
                End If
                If blnfldSaleExported Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleExported, _
                      SqlDbType.Bit _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNamefldSaleExported, _
                      SqlDbType.Bit _
                      ).Value = blnfldSaleExported
                End If
                If strSaleNotes Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNameSaleNotes, _
                      SqlDbType.VarChar _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNameSaleNotes, _
                      SqlDbType.VarChar _
                      ).Value = strSaleNotes
                End If
                ' DateTime2 is used again for this timestamp, so the wider range and finer
                ' precision apply only to this column and not to the sale date.
                If dtSaleInTenderTimestampUtc Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNameSaleInTenderTimestampUtc, _
                      SqlDbType.DateTime2 _
                      ).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                     "@" & FieldNameSaleInTenderTimestampUtc, _
                      SqlDbType.DateTime2 _
                      ).Value = dtSaleInTenderTimestampUtc
                End If

                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' Rethrown as is, for the same reason as in the function overload; only other
            ' exceptions are wrapped.
            Throw

        Catch exp As Exception

            ' Add additional information to the exception.
            Throw New ApplicationException("clsDbSales.Insert: Error inserting record to table ""Sales"": " & exp.Message, exp)

        End Try

    End Sub
    ' overload for auto-key tables that are pulling existing values from the database
    ' e.g. including auto-keys in replication. 
    Friend Shared Sub InsertAutoKeys _
     ( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal drRow As clsDbSales.clsDrSales _
     )

        ' Inserts from a clsDbSales.clsDrSales row instead of separate arguments. It lets the
        ' server assign the key and then stores that key back into the same row object, so the
        ' caller's row ends up holding the database's key. Values are read from the row by column
        ' name and passed on unconverted, so under each FieldName constant the row must hold a
        ' value the matching SqlDbType accepts. The statement is the same one the function
        ' overload builds.
        Try

            ' The key column is left out of both lists so that the server generates it. Any key
            ' value drRow holds beforehand is ignored by the INSERT and overwritten afterwards.
            Dim strSql As String = _
             "INSERT INTO [Sales] (" _
             & "[" & FieldNamefldSaleDateTime & "], " _
             & "[" & FieldNamefldOperatorCode & "], " _
             & "[" & FieldNamefldCustomerID & "], " _
             & "[" & FieldNamefldSaleMoneyReceived & "], " _
             & "[" & FieldNamefldDiscountResonID & "], " _
             & "[" & FieldNamefldDiscountTypeID & "], " _
             & "[" & FieldNamefldSaleDiscount & "], " _
             & "[" & FieldNamefldSaleInvoiceNumber & "], " _
             & "[" & FieldNamefldSaleMarkDown & "], " _
             & "[" & FieldNamefldSaleComputerName & "], " _
             & "[" & FieldNamefldSalesShiftID & "], " _
             & "[" & FieldNamefldSaleGrandTotalEx & "], " _
             & "[" & FieldNamefldSaleHoldComment & "], " _
             & "[" & FieldNamefldSaledHold & "], " _
             & "[" & FieldNamefldSalePostcode & "], " _
             & "[" & FieldNamefldSaleComplete & "], " _
             & "[" & FieldNamefldSaleInTender & "], " _
             & "[" & FieldNamefldSaleTaxTotal & "], " _
             & "[" & FieldNamefldSaleExported & "], " _
             & "[" & FieldNameSaleNotes & "], " _
             & "[" & FieldNameSaleInTenderTimestampUtc & "]" _
             & ") VALUES (" _
             & "@" & FieldNamefldSaleDateTime & ", " _
             & "@" & FieldNamefldOperatorCode & ", " _
             & "@" & FieldNamefldCustomerID & ", " _
             & "@" & FieldNamefldSaleMoneyReceived & ", " _
             & "@" & FieldNamefldDiscountResonID & ", " _
             & "@" & FieldNamefldDiscountTypeID & ", " _
             & "@" & FieldNamefldSaleDiscount & ", " _
             & "@" & FieldNamefldSaleInvoiceNumber & ", " _
             & "@" & FieldNamefldSaleMarkDown & ", " _
             & "@" & FieldNamefldSaleComputerName & ", " _
             & "@" & FieldNamefldSalesShiftID & ", " _
             & "@" & FieldNamefldSaleGrandTotalEx & ", " _
             & "@" & FieldNamefldSaleHoldComment & ", " _
             & "@" & FieldNamefldSaledHold & ", " _
             & "@" & FieldNamefldSalePostcode & ", " _
             & "@" & FieldNamefldSaleComplete & ", " _
             & "@" & FieldNamefldSaleInTender & ", " _
             & "@" & FieldNamefldSaleTaxTotal & ", " _
             & "@" & FieldNamefldSaleExported & ", " _
             & "@" & FieldNameSaleNotes & ", " _
             & "@" & FieldNameSaleInTenderTimestampUtc _
             & ")"

            ' Setup the command object.
            Using oCmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                ' 30 second command timeout.
                oCmd.CommandTimeout = 30

                ' Add the parameters for this INSERT statement.
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaleDateTime, _
                            SqlDbType.DateTime _
                            ).Value = drRow(FieldNamefldSaleDateTime)
                ' Unlike the argument overloads, there is no Is Nothing test here, and the row's
                ' value goes straight into the parameter. A row that holds DBNull.Value for a
                ' missing value therefore produces NULL, while a value of Nothing would leave the
                ' parameter unsent and the insert would fail.
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldOperatorCode, _
                            SqlDbType.SmallInt _
                            ).Value = drRow(FieldNamefldOperatorCode)
                ' SqlClient converts the value object to BigInt when the command runs. A value
                ' that cannot be converted raises an error only at that point, inside the Try, and
                ' is wrapped like any other failure.
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldCustomerID, _
                            SqlDbType.BigInt _
                            ).Value = drRow(FieldNamefldCustomerID)
                ' Numeric row values are converted to money when the command runs, and one outside
                ' the money range fails the insert.
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaleMoneyReceived, _
                            SqlDbType.Money _
                            ).Value = drRow(FieldNamefldSaleMoneyReceived)
                ' Reason and type keys are copied independently, and a DBNull in either one stores
                ' NULL for that column only.
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldDiscountResonID, _
                            SqlDbType.BigInt _
                            ).Value = drRow(FieldNamefldDiscountResonID)
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldDiscountTypeID, _
                            SqlDbType.BigInt _
                            ).Value = drRow(FieldNamefldDiscountTypeID)
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaleDiscount, _
                            SqlDbType.Money _
                            ).Value = drRow(FieldNamefldSaleDiscount)
                ' String columns get VarChar parameters sized from each value, the same as in the
                ' argument overloads.
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaleInvoiceNumber, _
                            SqlDbType.VarChar _
                            ).Value = drRow(FieldNamefldSaleInvoiceNumber)
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaleMarkDown, _
                            SqlDbType.Money _
                            ).Value = drRow(FieldNamefldSaleMarkDown)
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaleComputerName, _
                            SqlDbType.VarChar _
                            ).Value = drRow(FieldNamefldSaleComputerName)
                ' The shift key is taken from the row as is; if the row holds DBNull there, the
                ' column becomes NULL.
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSalesShiftID, _
                            SqlDbType.BigInt _
                            ).Value = drRow(FieldNamefldSalesShiftID)
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaleGrandTotalEx, _
                            SqlDbType.Money _
                            ).Value = drRow(FieldNamefldSaleGrandTotalEx)
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaleHoldComment, _
                            SqlDbType.VarChar _
                            ).Value = drRow(FieldNamefldSaleHoldComment)
                ' Flag columns are Bit parameters, so the row's value must convert to a Boolean
                ' when the command runs.
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaledHold, _
                            SqlDbType.Bit _
                            ).Value = drRow(FieldNamefldSaledHold)
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSalePostcode, _
                            SqlDbType.VarChar _
                            ).Value = drRow(FieldNamefldSalePostcode)
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaleComplete, _
                            SqlDbType.Bit _
                            ).Value = drRow(FieldNamefldSaleComplete)
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaleInTender, _
                            SqlDbType.VarChar _
                            ).Value = drRow(FieldNamefldSaleInTender)
                ' The tax total is copied straight from the row; it is not recalculated.
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaleTaxTotal, _
                            SqlDbType.Money _
                            ).Value = drRow(FieldNamefldSaleTaxTotal)
                oCmd.Parameters.Add( _
                            "@" & FieldNamefldSaleExported, _
                            SqlDbType.Bit _
                            ).Value = drRow(FieldNamefldSaleExported)
                oCmd.Parameters.Add( _
                            "@" & FieldNameSaleNotes, _
                            SqlDbType.VarChar _
                            ).Value = drRow(FieldNameSaleNotes)
                ' The timestamp keeps its DateTime2 type here too, matching the other overloads.
                oCmd.Parameters.Add( _
                            "@" & FieldNameSaleInTenderTimestampUtc, _
                            SqlDbType.DateTime2 _
                            ).Value = drRow(FieldNameSaleInTenderTimestampUtc)

                ' Runs the INSERT inside the caller's transaction. The row is not permanent until
                ' the caller commits, and if reading the key fails afterwards, the caller still
                ' decides whether to roll back.
                oCmd.ExecuteNonQuery()

            End Using

            ' Now get the auto assigned keys.
            Using cmdAutoKey As SqlCommand = New SqlCommand( _
             "SELECT @@Identity", _
             scConnection, _
             stTransaction)

                ' 30 second command timeout.
                cmdAutoKey.CommandTimeout = 30

                ' @@Identity reports the last identity value in this session, which is why it runs
                ' on the same connection and transaction as the INSERT just executed. The object
                ' from ExecuteScalar is written into the row's key column without CLng, unlike in
                ' the function overload. The row therefore receives whatever object ExecuteScalar
                ' returned, including DBNull when no identity value was produced in the session.
                drRow(FieldNamefldSaleID) = cmdAutoKey.ExecuteScalar()

            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped. Other failures, including errors converting
            ' row values or reading the key, are wrapped with this method's name.
            Throw

        Catch exp As Exception

            ' Add additional information to the exception.
            Throw New ApplicationException("clsDbSales.InsertAutoKeys: Error inserting record to table ""Sales"": " & exp.Message, exp)

        End Try

    End Sub

End Class ' clsDbSales

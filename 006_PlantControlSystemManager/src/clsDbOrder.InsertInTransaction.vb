' Adds one row to the [Order] table, using a connection and transaction that the caller supplies,
' and never commits or rolls back itself. All three routines run the same 24-column INSERT. The
' Guid-returning Insert makes a new key and returns it. The Insert Sub stores a key the caller
' gives it. InsertAutoKeys reads the values from a clsDrOrder row and writes the new key back into
' that row. The caller must open the connection and begin the transaction first, then commit or
' roll back once the call returns or throws. Any failure other than a thread abort comes back as
' an ApplicationException that keeps the original exception as its inner exception.
Partial Friend NotInheritable Class clsDbOrder

#Region "Insert"

    ''' <summary>
    ''' Makes the OrderID key in memory, binds all 24 parameters and runs the INSERT inside
    ''' stTransaction. It then returns the new key so the caller can add related rows in the same
    ''' transaction. The arguments follow the column order of the statement.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
                                  ByVal stTransaction As SqlClient.SqlTransaction, _
                                  ByVal dtOrderDate As Date?, _
                                  ByVal dtOrderRequiredDate As Date?, _
                                  ByVal dtOrderReceivedDate As Date?, _
                                  ByVal decOperatorCode As Decimal?, _
                                  ByVal blnOrderIsCompleted As Boolean?, _
                                  ByVal strOrderNote As String, _
                                  ByVal blnOrderIsExported As Boolean?, _
                                  ByVal blnOrderIsLocked As Boolean?, _
                                  ByVal dtOrderLockDatetime As Date?, _
                                  ByVal blnOrderIsInactive As Boolean?, _
                                  ByVal strSupplierCode As String, _
                                  ByVal strOrderNumber As String, _
                                  ByVal strOrderInvoiceNumber As String, _
                                  ByVal strOrderBillTo As String, _
                                  ByVal strOrderShipTo As String, _
                                  ByVal decOrderShippingCost As Decimal?, _
                                  ByVal decOrderOtherCost As Decimal?, _
                                  ByVal strOrderInternalNote As String, _
                                  ByVal strOrderShipTo1 As String, _
                                  ByVal strOrderShipTo2 As String, _
                                  ByVal strOrderShipTo3 As String, _
                                  ByVal blnOrderIsCollect As Boolean?, _
                                  ByVal decOrderTemperature As Decimal?) As Guid

        ' Everything in the body, including building the command, sits inside this Try. Any error
        ' at any step therefore reaches the same wrapping handler at the bottom.
        Try
            ' SqlClient matches parameters by name, not by position. Each @ placeholder here must
            ' therefore have a parameter of exactly the same name added below, or execution fails
            ' for that placeholder. The same text is repeated in the two routines that follow. Any
            ' change to the columns has to be made in all three copies.
            Const strSqlCommand As String = _
                "INSERT INTO [Order] " & _
                   "([OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], " & _
                   "[OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], " & _
                   "[OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature]) " & _
                "VALUES (@OrderID, @OrderDate, @OrderRequiredDate, @OrderReceivedDate, @OperatorCode, @OrderIsCompleted, @OrderNote, @OrderIsExported, @OrderIsLocked, @OrderLockDatetime, " & _
                        "@OrderIsInactive, @SupplierCode, @OrderNumber, @OrderInvoiceNumber, @OrderBillTo, @OrderShipTo, @OrderShippingCost, @OrderOtherCost, @OrderInternalNote, " & _
                        "@OrderShipTo1, @OrderShipTo2, @OrderShipTo3, @OrderIsCollect, @OrderTemperature)"

            ' The key is made on the client before the command runs. Its value is therefore known
            ' without reading it back from the server, and it is the same value that gets inserted
            ' and returned.
            Dim guidOrderID As Guid = Guid.NewGuid

            ' Passing stTransaction enlists the command in the caller's transaction. SqlClient
            ' rejects a command that runs on a connection with an open transaction unless that
            ' transaction is the one set here. The Using block disposes the command even when
            ' execution throws.
            Using drCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                ' The timeout is fixed at 30 seconds. If the server takes longer, or a lock held
                ' by another transaction blocks the insert that long, ExecuteNonQuery throws a
                ' SqlException, which the outer handler wraps.
                drCommand.CommandTimeout = 30

                ' The key needs no null test because Guid is a value type and always holds a
                ' value.
                drCommand.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = guidOrderID
                ' Every nullable value argument follows the same pattern. Without a value, the
                ' parameter gets DBNull.Value and the column receives SQL NULL. With a value, the
                ' parameter gets that value. For example, passing Nothing for dtOrderDate sends
                ' NULL, and passing a date sends that date.
                If Not dtOrderDate.HasValue Then
                    drCommand.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    ' Storing a Date? in the Object-typed Value boxes the underlying Date, not the
                    ' Nullable wrapper. The parameter therefore receives an ordinary Date, and
                    ' this branch is reached only when HasValue is True.
                    drCommand.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = dtOrderDate
                End If
                If Not dtOrderRequiredDate.HasValue Then
                    drCommand.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = dtOrderRequiredDate
                End If
                If Not dtOrderReceivedDate.HasValue Then
                    drCommand.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = dtOrderReceivedDate
                End If
                ' Decimal arguments use the same HasValue test. A value that the column's type
                ' cannot hold makes the server reject the statement, and that error comes back
                ' through the outer handler.
                If Not decOperatorCode.HasValue Then
                    drCommand.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = decOperatorCode
                End If
                ' Boolean? maps to a Bit parameter. True and False are sent as 1 and 0, and a
                ' missing value is sent as NULL.
                If Not blnOrderIsCompleted.HasValue Then
                    drCommand.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = blnOrderIsCompleted
                End If
                ' String arguments are tested only against Nothing, since a String cannot have
                ' HasValue. Any other string, whatever its length, is sent unchanged as an
                ' NVarChar value.
                If strOrderNote Is Nothing Then
                    drCommand.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = strOrderNote
                End If
                If Not blnOrderIsExported.HasValue Then
                    drCommand.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = blnOrderIsExported
                End If
                If Not blnOrderIsLocked.HasValue Then
                    drCommand.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = blnOrderIsLocked
                End If
                If Not dtOrderLockDatetime.HasValue Then
                    drCommand.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = dtOrderLockDatetime
                End If
                If Not blnOrderIsInactive.HasValue Then
                    drCommand.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = blnOrderIsInactive
                End If
                ' The supplier code is passed through as it is. Nothing here checks it against
                ' other tables, so any such rule is left to the database.
                If strSupplierCode Is Nothing Then
                    drCommand.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = strSupplierCode
                End If
                ' The order number is not tested for duplicates. If the table enforces uniqueness
                ' on it, a repeat fails at ExecuteNonQuery and comes back wrapped.
                If strOrderNumber Is Nothing Then
                    drCommand.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = strOrderNumber
                End If
                If strOrderInvoiceNumber Is Nothing Then
                    drCommand.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = strOrderInvoiceNumber
                End If
                If strOrderBillTo Is Nothing Then
                    drCommand.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = strOrderBillTo
                End If
                If strOrderShipTo Is Nothing Then
                    drCommand.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = strOrderShipTo
                End If
                ' Both cost arguments follow the decimal pattern. A missing cost is stored as
                ' NULL, not as zero.
                If Not decOrderShippingCost.HasValue Then
                    drCommand.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = decOrderShippingCost
                End If
                If Not decOrderOtherCost.HasValue Then
                    drCommand.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = decOrderOtherCost
                End If
                If strOrderInternalNote Is Nothing Then
                    drCommand.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = strOrderInternalNote
                End If
                ' The three numbered ship-to lines are bound on their own. Each is NULL or a value
                ' independently of the others and of OrderShipTo.
                If strOrderShipTo1 Is Nothing Then
                    drCommand.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = strOrderShipTo1
                End If
                If strOrderShipTo2 Is Nothing Then
                    drCommand.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = strOrderShipTo2
                End If
                If strOrderShipTo3 Is Nothing Then
                    drCommand.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = strOrderShipTo3
                End If
                If Not blnOrderIsCollect.HasValue Then
                    drCommand.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = blnOrderIsCollect
                End If
                ' This is the last of the 24 parameters. At this point the collection holds
                ' exactly one parameter for each placeholder in the statement.
                If Not decOrderTemperature.HasValue Then
                    drCommand.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = decOrderTemperature
                End If

                ' The single round trip happens here. A constraint violation, timeout or closed
                ' connection throws, so the Return below is skipped. The transaction stays open
                ' for the caller to roll back.
                drCommand.ExecuteNonQuery()
            End Using

            ' The key is returned only after the row has been inserted. It still exists in the
            ' database only if the caller later commits the transaction.
            Return guidOrderID

        Catch ex1 As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, keeping its type. It is not turned into an
            ' ApplicationException, so code that handles aborts still sees one.
            Throw
        Catch ex As Exception
            ' Every other exception is wrapped with the method and table name prefixed to the
            ' original message. The original exception is kept as InnerException, so the
            ' SqlException details stay available.
            Throw New ApplicationException("clsDbOrder.Insert: Error inserting record to table ""Order"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This overload inserts exactly like the function above, except that OrderID comes from the
    ''' caller and nothing is returned. VB tells the two apart by the extra Guid parameter. It suits
    ''' a key that has already been used elsewhere in the same transaction, and nothing here checks
    ''' that the key is unique.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal guidOrderID As Guid, _
                             ByVal dtOrderDate As Date?, _
                             ByVal dtOrderRequiredDate As Date?, _
                             ByVal dtOrderReceivedDate As Date?, _
                             ByVal decOperatorCode As Decimal?, _
                             ByVal blnOrderIsCompleted As Boolean?, _
                             ByVal strOrderNote As String, _
                             ByVal blnOrderIsExported As Boolean?, _
                             ByVal blnOrderIsLocked As Boolean?, _
                             ByVal dtOrderLockDatetime As Date?, _
                             ByVal blnOrderIsInactive As Boolean?, _
                             ByVal strSupplierCode As String, _
                             ByVal strOrderNumber As String, _
                             ByVal strOrderInvoiceNumber As String, _
                             ByVal strOrderBillTo As String, _
                             ByVal strOrderShipTo As String, _
                             ByVal decOrderShippingCost As Decimal?, _
                             ByVal decOrderOtherCost As Decimal?, _
                             ByVal strOrderInternalNote As String, _
                             ByVal strOrderShipTo1 As String, _
                             ByVal strOrderShipTo2 As String, _
                             ByVal strOrderShipTo3 As String, _
                             ByVal blnOrderIsCollect As Boolean?, _
                             ByVal decOrderTemperature As Decimal?)

        ' As above, the whole routine is inside one Try, so errors from building or running the
        ' command are wrapped the same way.
        Try
            ' This is the same statement as in the function above. Placeholder names and parameter
            ' names must stay in step here too.
            Const strSqlCommand As String = _
                "INSERT INTO [Order] " & _
                   "([OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], " & _
                   "[OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], " & _
                   "[OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature]) " & _
                "VALUES (@OrderID, @OrderDate, @OrderRequiredDate, @OrderReceivedDate, @OperatorCode, @OrderIsCompleted, @OrderNote, @OrderIsExported, @OrderIsLocked, @OrderLockDatetime, " & _
                        "@OrderIsInactive, @SupplierCode, @OrderNumber, @OrderInvoiceNumber, @OrderBillTo, @OrderShipTo, @OrderShippingCost, @OrderOtherCost, @OrderInternalNote, " & _
                        "@OrderShipTo1, @OrderShipTo2, @OrderShipTo3, @OrderIsCollect, @OrderTemperature)"

            ' The command is enlisted in the caller's transaction and disposed when the block
            ' ends, whether or not the insert succeeds.
            Using drCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                drCommand.CommandTimeout = 30

                ' The caller's Guid is bound directly as the key, with no null test because Guid
                ' is a value type.
                drCommand.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = guidOrderID
                ' From here on, each nullable argument becomes DBNull.Value when it has no value,
                ' exactly as in the function above.
                If Not dtOrderDate.HasValue Then
                    drCommand.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = dtOrderDate
                End If
                If Not dtOrderRequiredDate.HasValue Then
                    drCommand.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = dtOrderRequiredDate
                End If
                If Not dtOrderReceivedDate.HasValue Then
                    drCommand.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = dtOrderReceivedDate
                End If
                If Not decOperatorCode.HasValue Then
                    drCommand.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = decOperatorCode
                End If
                If Not blnOrderIsCompleted.HasValue Then
                    drCommand.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = blnOrderIsCompleted
                End If
                ' Strings are again tested only against Nothing. A non-Nothing string is sent
                ' unchanged.
                If strOrderNote Is Nothing Then
                    drCommand.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = strOrderNote
                End If
                If Not blnOrderIsExported.HasValue Then
                    drCommand.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = blnOrderIsExported
                End If
                If Not blnOrderIsLocked.HasValue Then
                    drCommand.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = blnOrderIsLocked
                End If
                If Not dtOrderLockDatetime.HasValue Then
                    drCommand.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = dtOrderLockDatetime
                End If
                If Not blnOrderIsInactive.HasValue Then
                    drCommand.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = blnOrderIsInactive
                End If
                If strSupplierCode Is Nothing Then
                    drCommand.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = strSupplierCode
                End If
                If strOrderNumber Is Nothing Then
                    drCommand.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = strOrderNumber
                End If
                If strOrderInvoiceNumber Is Nothing Then
                    drCommand.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = strOrderInvoiceNumber
                End If
                If strOrderBillTo Is Nothing Then
                    drCommand.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = strOrderBillTo
                End If
                If strOrderShipTo Is Nothing Then
                    drCommand.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = strOrderShipTo
                End If
                ' A missing shipping or other cost is stored as NULL, not as zero.
                If Not decOrderShippingCost.HasValue Then
                    drCommand.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = decOrderShippingCost
                End If
                If Not decOrderOtherCost.HasValue Then
                    drCommand.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = decOrderOtherCost
                End If
                If strOrderInternalNote Is Nothing Then
                    drCommand.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = strOrderInternalNote
                End If
                If strOrderShipTo1 Is Nothing Then
                    drCommand.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = strOrderShipTo1
                End If
                If strOrderShipTo2 Is Nothing Then
                    drCommand.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = strOrderShipTo2
                End If
                If strOrderShipTo3 Is Nothing Then
                    drCommand.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = strOrderShipTo3
                End If
                If Not blnOrderIsCollect.HasValue Then
                    drCommand.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = blnOrderIsCollect
                End If
                If Not decOrderTemperature.HasValue Then
                    drCommand.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    drCommand.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = decOrderTemperature
                End If

                ' A failure here, such as a duplicate of the caller's key, throws. The caller's
                ' transaction is left open for the caller to roll back.
                drCommand.ExecuteNonQuery()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, as in the function above.
            Throw
        Catch ex As Exception
            ' The message names the same method as the function's, so the text alone does not show
            ' which overload failed. The inner exception keeps the details.
            Throw New ApplicationException("clsDbOrder.Insert: Error inserting record to table ""Order"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each field from drRow into the matching parameter and inserts the row under a freshly
    ''' made key. It then stores that key into drRow's OrderID field so the caller can read it from
    ''' the row. If drRow is Nothing, the first Item access throws, and that error is wrapped below.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal stTransaction As SqlClient.SqlTransaction, _
                                     ByVal drRow As clsDrOrder)

        Try
            ' This is the same statement as the two Insert routines use. The parameter names bound
            ' below must match these placeholders.
            Const strSqlCommand As String = _
                "INSERT INTO [Order] " & _
                   "([OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], " & _
                   "[OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], " & _
                   "[OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature]) " & _
                "VALUES (@OrderID, @OrderDate, @OrderRequiredDate, @OrderReceivedDate, @OperatorCode, @OrderIsCompleted, @OrderNote, @OrderIsExported, @OrderIsLocked, @OrderLockDatetime, " & _
                        "@OrderIsInactive, @SupplierCode, @OrderNumber, @OrderInvoiceNumber, @OrderBillTo, @OrderShipTo, @OrderShippingCost, @OrderOtherCost, @OrderInternalNote, " & _
                        "@OrderShipTo1, @OrderShipTo2, @OrderShipTo3, @OrderIsCollect, @OrderTemperature)"

            ' A new key is always made. Whatever OrderID drRow already holds is ignored for the
            ' insert and then overwritten below.
            Dim guidOrderID As Guid = Guid.NewGuid

            ' The command is enlisted in the caller's transaction and disposed at the end of the
            ' block.
            Using drCommand As New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                drCommand.CommandTimeout = 30

                drCommand.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = guidOrderID
                ' Values come straight from drRow.Item, with none of the HasValue or Nothing
                ' checks used in the overloads above. What each field holds, including DBNull for
                ' a null field, is sent as it is.
                drCommand.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameOrderDate)
                drCommand.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameOrderRequiredDate)
                drCommand.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameOrderReceivedDate)
                drCommand.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = drRow.Item(FieldNameOperatorCode)
                drCommand.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderIsCompleted)
                ' The NVarChar parameters take the row's field values directly, with no conversion
                ' here.
                drCommand.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOrderNote)
                drCommand.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderIsExported)
                drCommand.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderIsLocked)
                drCommand.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = drRow.Item(FieldNameOrderLockDatetime)
                drCommand.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderIsInactive)
                drCommand.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSupplierCode)
                drCommand.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOrderNumber)
                drCommand.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOrderInvoiceNumber)
                drCommand.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOrderBillTo)
                drCommand.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOrderShipTo)
                ' The decimal fields are copied without conversion. A value the column cannot hold
                ' is rejected by the server at execution.
                drCommand.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = drRow.Item(FieldNameOrderShippingCost)
                drCommand.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = drRow.Item(FieldNameOrderOtherCost)
                drCommand.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOrderInternalNote)
                drCommand.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOrderShipTo1)
                drCommand.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOrderShipTo2)
                drCommand.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOrderShipTo3)
                drCommand.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderIsCollect)
                ' All 24 parameters are bound at this point, one for each placeholder in the
                ' statement.
                drCommand.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = drRow.Item(FieldNameOrderTemperature)

                ' If this throws, the write-back below is skipped, so drRow keeps the OrderID it
                ' had before the call.
                drCommand.ExecuteNonQuery()

                ' The key goes into the row only after a successful insert. If the caller later
                ' rolls back, drRow still holds this key although no such row remains in the
                ' database.
                drRow.Item(FieldNameOrderID) = guidOrderID
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, as in both Insert routines.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with this method's name in the message, and the original
            ' exception is kept as InnerException.
            Throw New ApplicationException("clsDbOrder.InsertAutoKeys: Error inserting record to table ""Order"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class

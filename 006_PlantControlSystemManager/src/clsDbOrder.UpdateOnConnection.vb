' Writes changes to one row of the Order table, chosen by its OrderID, using parameterised UPDATE
' statements run on a SqlConnection the caller supplies. Three of the overloads overwrite all 23
' non-key columns: one from separate typed arguments, one from a row object, and one from separate
' arguments inside a caller's SqlTransaction. The fourth builds its SET list from caller-made
' SqlParameters, so it writes only those columns. No state is shared between calls: each call
' makes its own SqlCommand, disposes it with Using, and leaves opening, closing and committing to
' the caller. Every overload reports failure the same way: thread aborts pass through unchanged,
' and every other exception is wrapped in an ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOrder

#Region " Field Name Constants "

#End Region

#Region " Update() "

  ''' <summary>
  ''' Update a record in the Order table.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection on which to run the query.</param>
  ''' <param name="guidOrderID">The record's OrderID.</param>
  ''' <param name="dtOrderDate">The record's OrderDate.</param>
  ''' <param name="dtOrderRequiredDate">The record's OrderRequiredDate.</param>
  ''' <param name="dtOrderReceivedDate">The record's OrderReceivedDate.</param>
  ''' <param name="decOperatorCode">The record's OperatorCode.</param>
  ''' <param name="blnOrderIsCompleted">The record's OrderIsCompleted.</param>
  ''' <param name="strOrderNote">The record's OrderNote.</param>
  ''' <param name="blnOrderIsExported">The record's OrderIsExported.</param>
  ''' <param name="blnOrderIsLocked">The record's OrderIsLocked.</param>
  ''' <param name="dtOrderLockDatetime">The record's OrderLockDatetime.</param>
  ''' <param name="blnOrderIsInactive">The record's OrderIsInactive.</param>
  ''' <param name="strSupplierCode">The record's SupplierCode.</param>
  ''' <param name="strOrderNumber">The record's OrderNumber.</param>
  ''' <param name="strOrderInvoiceNumber">The record's OrderInvoiceNumber.</param>
  ''' <param name="strOrderBillTo">The record's OrderBillTo.</param>
  ''' <param name="strOrderShipTo">The record's OrderShipTo.</param>
  ''' <param name="decOrderShippingCost">The record's OrderShippingCost.</param>
  ''' <param name="decOrderOtherCost">The record's OrderOtherCost.</param>
  ''' <param name="strOrderInternalNote">The record's OrderInternalNote.</param>
  ''' <param name="strOrderShipTo1">The record's OrderShipTo1.</param>
  ''' <param name="strOrderShipTo2">The record's OrderShipTo2.</param>
  ''' <param name="strOrderShipTo3">The record's OrderShipTo3.</param>
  ''' <param name="blnOrderIsCollect">The record's OrderIsCollect.</param>
  ''' <param name="decOrderTemperature">The record's OrderTemperature.</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidOrderID As Guid, ByVal dtOrderDate As Nullable(Of Date), ByVal dtOrderRequiredDate As Nullable(Of Date), ByVal dtOrderReceivedDate As Nullable(Of Date), ByVal decOperatorCode As Nullable(Of Decimal), ByVal blnOrderIsCompleted As Nullable(Of Boolean), ByVal strOrderNote As String, ByVal blnOrderIsExported As Nullable(Of Boolean), ByVal blnOrderIsLocked As Nullable(Of Boolean), ByVal dtOrderLockDatetime As Nullable(Of Date), ByVal blnOrderIsInactive As Nullable(Of Boolean), ByVal strSupplierCode As String, ByVal strOrderNumber As String, ByVal strOrderInvoiceNumber As String, ByVal strOrderBillTo As String, ByVal strOrderShipTo As String, ByVal decOrderShippingCost As Nullable(Of Decimal), ByVal decOrderOtherCost As Nullable(Of Decimal), ByVal strOrderInternalNote As String, ByVal strOrderShipTo1 As String, ByVal strOrderShipTo2 As String, ByVal strOrderShipTo3 As String, ByVal blnOrderIsCollect As Nullable(Of Boolean), ByVal decOrderTemperature As Nullable(Of Decimal))

    ' Building the command sits inside the Try as well, so any failure here leaves through the
    ' single wrapped ApplicationException below, except a thread abort.
    Try
      ' The SET list writes all 23 non-key columns on every call, so this is a full overwrite. A
      ' caller who wants to change one column must pass the stored values for all the others,
      ' because a Nothing argument becomes NULL and does not mean "leave unchanged". The table
      ' name is bracketed because Order is a reserved word in T-SQL. Values travel only as
      ' parameters and are never joined into the text.
      Dim strSQL As String = "UPDATE [Order]" &
              " SET" &
              " [OrderDate] = @OrderDate," &
              " [OrderRequiredDate] = @OrderRequiredDate," &
              " [OrderReceivedDate] = @OrderReceivedDate," &
              " [OperatorCode] = @OperatorCode," &
              " [OrderIsCompleted] = @OrderIsCompleted," &
              " [OrderNote] = @OrderNote," &
              " [OrderIsExported] = @OrderIsExported," &
              " [OrderIsLocked] = @OrderIsLocked," &
              " [OrderLockDatetime] = @OrderLockDatetime," &
              " [OrderIsInactive] = @OrderIsInactive," &
              " [SupplierCode] = @SupplierCode," &
              " [OrderNumber] = @OrderNumber," &
              " [OrderInvoiceNumber] = @OrderInvoiceNumber," &
              " [OrderBillTo] = @OrderBillTo," &
              " [OrderShipTo] = @OrderShipTo," &
              " [OrderShippingCost] = @OrderShippingCost," &
              " [OrderOtherCost] = @OrderOtherCost," &
              " [OrderInternalNote] = @OrderInternalNote," &
              " [OrderShipTo1] = @OrderShipTo1," &
              " [OrderShipTo2] = @OrderShipTo2," &
              " [OrderShipTo3] = @OrderShipTo3," &
              " [OrderIsCollect] = @OrderIsCollect," &
              " [OrderTemperature] = @OrderTemperature" &
              " WHERE [OrderID] = @OrderID"

      ' Using disposes the command on every path, including exceptions. The connection is not
      ' opened or closed here, so it must already be open, and it stays open afterwards. No
      ' transaction is attached, so SqlClient refuses to run this while the connection has a
      ' pending local transaction; the transaction overload covers that case.
      Using cmdToExecute As New SqlCommand(strSQL, scConnection)

        ' The timeout is 30 seconds. A statement that waits longer, for example on a row lock held
        ' elsewhere, ends in a timeout SqlException, which is wrapped below.
        cmdToExecute.CommandTimeout = 30

        ' OrderID only picks the row in the WHERE clause and is never changed. It is a
        ' non-nullable Guid, so it needs no null branch.
        cmdToExecute.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = guidOrderID
        ' Each nullable argument is mapped the same way: no value becomes DBNull.Value, which is
        ' sent as SQL NULL. Assigning the empty Nullable directly would leave Value as Nothing,
        ' and SqlClient treats that as a parameter not supplied and rejects the command, so the
        ' explicit branch is needed. When there is a value, the boxed Date itself is passed.
        If (dtOrderDate.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = dtOrderDate
        End If
        If (dtOrderRequiredDate.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = dtOrderRequiredDate
        End If
        If (dtOrderReceivedDate.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = dtOrderReceivedDate
        End If
        If (decOperatorCode.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = decOperatorCode
        End If
        ' Boolean values go to a Bit column as 1 for True and 0 for False. An empty Nullable gives
        ' NULL, a third state distinct from False.
        If (blnOrderIsCompleted.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = blnOrderIsCompleted
        End If
        ' Strings are tested only with Is Nothing. An empty string "" is therefore stored as an
        ' empty string, and only Nothing becomes NULL. No Size is set, so SqlClient sizes the
        ' NVarChar parameter from the length of the string passed.
        If (strOrderNote Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = strOrderNote
        End If
        If (blnOrderIsExported.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = blnOrderIsExported
        End If
        If (blnOrderIsLocked.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = blnOrderIsLocked
        End If
        ' The lock timestamp and the IsLocked flag are written from separate arguments. Any
        ' pairing between them, such as whether an unlocked order keeps its last lock time, is for
        ' the caller to supply.
        If (dtOrderLockDatetime.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = dtOrderLockDatetime
        End If
        If (blnOrderIsInactive.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = blnOrderIsInactive
        End If
        If (strSupplierCode Is Nothing) Then
          cmdToExecute.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = strSupplierCode
        End If
        If (strOrderNumber Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = strOrderNumber
        End If
        If (strOrderInvoiceNumber Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = strOrderInvoiceNumber
        End If
        If (strOrderBillTo Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = strOrderBillTo
        End If
        If (strOrderShipTo Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = strOrderShipTo
        End If
        ' Decimal parameters leave Precision and Scale unset, so SqlClient takes them from the
        ' value passed; for example, 12.50 is sent with scale 2. SQL Server then converts the
        ' value to the column's own type when it stores it.
        If (decOrderShippingCost.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = decOrderShippingCost
        End If
        If (decOrderOtherCost.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = decOrderOtherCost
        End If
        If (strOrderInternalNote Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = strOrderInternalNote
        End If
        ' OrderShipTo1 to OrderShipTo3 are columns separate from OrderShipTo and are mapped one by
        ' one, so passing Nothing for one of them clears only that column.
        If (strOrderShipTo1 Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = strOrderShipTo1
        End If
        If (strOrderShipTo2 Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = strOrderShipTo2
        End If
        If (strOrderShipTo3 Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = strOrderShipTo3
        End If
        If (blnOrderIsCollect.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = blnOrderIsCollect
        End If
        ' This is the last column parameter. The order of the Add calls does not matter, because
        ' SqlClient matches parameters to the SQL text by name, not by position.
        If (decOrderTemperature.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = decOrderTemperature
        End If

        ' The returned count of affected rows is discarded. An OrderID that matches no row
        ' therefore completes silently with nothing changed, and the caller cannot tell this apart
        ' from a successful update.
        cmdToExecute.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown as it is, so the handler below does not turn it into an
      ' ApplicationException. An exception thrown from one Catch is not caught by a sibling Catch
      ' of the same Try.
      Throw
    Catch ex As Exception
      ' Every other failure, from a closed connection to a constraint violation, is wrapped with
      ' the method name in front and the original kept as InnerException. For example, a
      ' SqlException with the message "Timeout expired." comes out as "clsDbOrder.Update: Error
      ' updating record in table "Order": Timeout expired."
      Throw New ApplicationException("clsDbOrder.Update: Error updating record in table ""Order"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Update a record in the Order table.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection on which to run the query.</param>
  ''' <param name="drRow">A DataRow containing the Order record to be updated.</param>
  ''' <remarks>The DataRow must be from a DataTable using the same column names as SQL.</remarks>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbOrder.clsDrOrder)

    ' Error handling is the same as in the explicit-argument overload: a thread abort passes
    ' through, and anything else is wrapped.
    Try
      ' The statement text is the same as in the other full overwrites, so the row's values for
      ' all 23 columns replace what is stored. Adding a column to the table means extending this
      ' text and the parameter list below together, in each full-overwrite overload.
      Dim strSQL As String = "UPDATE [Order]" &
              " SET" &
              " [OrderDate] = @OrderDate," &
              " [OrderRequiredDate] = @OrderRequiredDate," &
              " [OrderReceivedDate] = @OrderReceivedDate," &
              " [OperatorCode] = @OperatorCode," &
              " [OrderIsCompleted] = @OrderIsCompleted," &
              " [OrderNote] = @OrderNote," &
              " [OrderIsExported] = @OrderIsExported," &
              " [OrderIsLocked] = @OrderIsLocked," &
              " [OrderLockDatetime] = @OrderLockDatetime," &
              " [OrderIsInactive] = @OrderIsInactive," &
              " [SupplierCode] = @SupplierCode," &
              " [OrderNumber] = @OrderNumber," &
              " [OrderInvoiceNumber] = @OrderInvoiceNumber," &
              " [OrderBillTo] = @OrderBillTo," &
              " [OrderShipTo] = @OrderShipTo," &
              " [OrderShippingCost] = @OrderShippingCost," &
              " [OrderOtherCost] = @OrderOtherCost," &
              " [OrderInternalNote] = @OrderInternalNote," &
              " [OrderShipTo1] = @OrderShipTo1," &
              " [OrderShipTo2] = @OrderShipTo2," &
              " [OrderShipTo3] = @OrderShipTo3," &
              " [OrderIsCollect] = @OrderIsCollect," &
              " [OrderTemperature] = @OrderTemperature" &
              " WHERE [OrderID] = @OrderID"

      ' Runs on the caller's open connection with no transaction attached, as the first overload
      ' does.
      Using cmdToExecute As New SqlCommand(strSQL, scConnection)

        cmdToExecute.CommandTimeout = 30

        ' The key is also read from the row, so the record updated is whichever OrderID the row
        ' object holds at the time. Each value is fetched through the row's indexer using the
        ' class's column-name constants, which must match the row's column names.
        cmdToExecute.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameOrderID)
        ' No HasValue branches are needed here, because a null column in a DataRow already holds
        ' DBNull.Value, which the parameter sends as SQL NULL. The value is assigned as an Object,
        ' so its runtime type must convert to the declared SqlDbType, for example a Date for
        ' DateTime. A mismatch fails when the command runs and is wrapped below.
        cmdToExecute.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderDate)
        cmdToExecute.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderRequiredDate)
        cmdToExecute.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderReceivedDate)
        cmdToExecute.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = drRow(FieldNameOperatorCode)
        cmdToExecute.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = drRow(FieldNameOrderIsCompleted)
        ' For string columns, an empty string in the row stays an empty string, and only DBNull in
        ' the row becomes NULL.
        cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = drRow(FieldNameOrderNote)
        cmdToExecute.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = drRow(FieldNameOrderIsExported)
        cmdToExecute.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = drRow(FieldNameOrderIsLocked)
        cmdToExecute.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = drRow(FieldNameOrderLockDatetime)
        cmdToExecute.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = drRow(FieldNameOrderIsInactive)
        cmdToExecute.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = drRow(FieldNameSupplierCode)
        cmdToExecute.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = drRow(FieldNameOrderNumber)
        cmdToExecute.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = drRow(FieldNameOrderInvoiceNumber)
        cmdToExecute.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = drRow(FieldNameOrderBillTo)
        cmdToExecute.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = drRow(FieldNameOrderShipTo)
        cmdToExecute.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = drRow(FieldNameOrderShippingCost)
        cmdToExecute.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = drRow(FieldNameOrderOtherCost)
        cmdToExecute.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = drRow(FieldNameOrderInternalNote)
        cmdToExecute.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = drRow(FieldNameOrderShipTo1)
        cmdToExecute.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = drRow(FieldNameOrderShipTo2)
        cmdToExecute.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = drRow(FieldNameOrderShipTo3)
        cmdToExecute.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = drRow(FieldNameOrderIsCollect)
        ' This is the last parameter. As with the first overload, the order of the Add calls is
        ' irrelevant because parameters are matched by name.
        cmdToExecute.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = drRow(FieldNameOrderTemperature)

        ' As in the first overload, a row key that matches nothing raises no error, and the
        ' affected-row count is discarded.
        cmdToExecute.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbOrder.Update: Error updating record in table ""Order"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Update a record in the Order table.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection on which to run the query.</param>
  ''' <param name="guidOrderID">The record's OrderID.</param>
  ''' <param name="aspParams">SqlParameter structures containing column names and values to update.</param>
  ''' <remarks>We check that each parameter name begins with a leading @ character, because it is an easy
  ''' mistake to omit it.</remarks>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidOrderID As Guid, ByVal ParamArray aspParams() As SqlParameter)

    ' The text is assembled only after every parameter name has passed the leading-@ check.
    Dim strSQL As String
    ' Collects one "[Column] = @Column" clause for each parameter supplied, in the order given.
    Dim strFields As New List(Of String)

    ' The name check's own exception is raised inside this Try, so it also leaves through the
    ' wrapping Catch below. For example, a parameter named "OrderNote" produces
    ' "clsDbOrder.Update: Error updating record in table "Order": Parameter name missing leading
    ' '@'. Parameter: OrderNote".
    Try
      ' Only the columns passed in are written, and all the others keep their stored values,
      ' unlike the full overwrites. The column name is taken from the parameter name, so each
      ' parameter must be named after an Order column, with @ in front.
      For Each spParam As SqlParameter In aspParams

        'Check that the parameter name begins with a leading @ character, because it
        'is an easy mistake to omit it, and it returns an obscure error from SQL.
        If spParam.ParameterName.StartsWith("@") = False Then
          ' This exception is thrown before any SQL is built or sent, so a bad name anywhere in
          ' the array means no update happens at all.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' For example, a parameter named "@OrderNote" yields "[OrderNote] = @OrderNote". TrimStart
        ' removes every leading @, so the bracketed column name is the rest of the parameter name.
        strFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Clauses are joined with ", ", for example "UPDATE [Order] SET [OrderNote] = @OrderNote,
      ' [OrderIsLocked] = @OrderIsLocked WHERE [OrderID] = @OrderID". With no parameters the SET
      ' list is empty, the text is not valid SQL, and the server's error comes back wrapped below.
      strSQL = "UPDATE [Order]" &
        " SET " & String.Join(", ", strFields.ToArray) &
        " WHERE [OrderID] = @OrderID"

      Using cmdToExecute As New SqlCommand(strSQL, scConnection)

        ' The 30-second timeout is the same as in the other overloads, and a timeout is wrapped
        ' the same way.
        cmdToExecute.CommandTimeout = 30

        ' The key parameter is added here, so aspParams must not itself contain "@OrderID". That
        ' name would then also appear in the SET list and be added to the collection a second
        ' time.
        cmdToExecute.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = guidOrderID
        ' The caller's own SqlParameter objects are added, not copies. SqlClient lets a parameter
        ' belong to only one collection at a time, so these objects must not sit in another
        ' command's collection when passed in. To write NULL, the caller must set a parameter's
        ' Value to DBNull.Value.
        cmdToExecute.Parameters.AddRange(aspParams)

        ' An OrderID that matches no row is not reported, just as in the full overwrites.
        cmdToExecute.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort passes through unwrapped, as in the other overloads.
      Throw
    Catch ex As Exception
      ' The exception for a missing @ and any SQL error both come out here with the same prefix,
      ' with the original kept as InnerException.
      Throw New ApplicationException("clsDbOrder.Update: Error updating record in table ""Order"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Update a record in the Order table.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection on which to run the query.</param>
  ''' <param name="stTransaction">The SqlTransaction in whose scope to run the query.</param>
  ''' <param name="guidOrderID">The record's OrderID.</param>
  ''' <param name="dtOrderDate">The record's OrderDate.</param>
  ''' <param name="dtOrderRequiredDate">The record's OrderRequiredDate.</param>
  ''' <param name="dtOrderReceivedDate">The record's OrderReceivedDate.</param>
  ''' <param name="decOperatorCode">The record's OperatorCode.</param>
  ''' <param name="blnOrderIsCompleted">The record's OrderIsCompleted.</param>
  ''' <param name="strOrderNote">The record's OrderNote.</param>
  ''' <param name="blnOrderIsExported">The record's OrderIsExported.</param>
  ''' <param name="blnOrderIsLocked">The record's OrderIsLocked.</param>
  ''' <param name="dtOrderLockDatetime">The record's OrderLockDatetime.</param>
  ''' <param name="blnOrderIsInactive">The record's OrderIsInactive.</param>
  ''' <param name="strSupplierCode">The record's SupplierCode.</param>
  ''' <param name="strOrderNumber">The record's OrderNumber.</param>
  ''' <param name="strOrderInvoiceNumber">The record's OrderInvoiceNumber.</param>
  ''' <param name="strOrderBillTo">The record's OrderBillTo.</param>
  ''' <param name="strOrderShipTo">The record's OrderShipTo.</param>
  ''' <param name="decOrderShippingCost">The record's OrderShippingCost.</param>
  ''' <param name="decOrderOtherCost">The record's OrderOtherCost.</param>
  ''' <param name="strOrderInternalNote">The record's OrderInternalNote.</param>
  ''' <param name="strOrderShipTo1">The record's OrderShipTo1.</param>
  ''' <param name="strOrderShipTo2">The record's OrderShipTo2.</param>
  ''' <param name="strOrderShipTo3">The record's OrderShipTo3.</param>
  ''' <param name="blnOrderIsCollect">The record's OrderIsCollect.</param>
  ''' <param name="decOrderTemperature">The record's OrderTemperature.</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidOrderID As Guid, ByVal dtOrderDate As Nullable(Of Date), ByVal dtOrderRequiredDate As Nullable(Of Date), ByVal dtOrderReceivedDate As Nullable(Of Date), ByVal decOperatorCode As Nullable(Of Decimal), ByVal blnOrderIsCompleted As Nullable(Of Boolean), ByVal strOrderNote As String, ByVal blnOrderIsExported As Nullable(Of Boolean), ByVal blnOrderIsLocked As Nullable(Of Boolean), ByVal dtOrderLockDatetime As Nullable(Of Date), ByVal blnOrderIsInactive As Nullable(Of Boolean), ByVal strSupplierCode As String, ByVal strOrderNumber As String, ByVal strOrderInvoiceNumber As String, ByVal strOrderBillTo As String, ByVal strOrderShipTo As String, ByVal decOrderShippingCost As Nullable(Of Decimal), ByVal decOrderOtherCost As Nullable(Of Decimal), ByVal strOrderInternalNote As String, ByVal strOrderShipTo1 As String, ByVal strOrderShipTo2 As String, ByVal strOrderShipTo3 As String, ByVal blnOrderIsCollect As Nullable(Of Boolean), ByVal decOrderTemperature As Nullable(Of Decimal))

    ' Error handling is the same as in the other overloads.
    Try
      ' This is the same full overwrite as the first overload, so Nothing arguments clear their
      ' columns here too.
      Dim strSQL As String = "UPDATE [Order]" &
              " SET" &
              " [OrderDate] = @OrderDate," &
              " [OrderRequiredDate] = @OrderRequiredDate," &
              " [OrderReceivedDate] = @OrderReceivedDate," &
              " [OperatorCode] = @OperatorCode," &
              " [OrderIsCompleted] = @OrderIsCompleted," &
              " [OrderNote] = @OrderNote," &
              " [OrderIsExported] = @OrderIsExported," &
              " [OrderIsLocked] = @OrderIsLocked," &
              " [OrderLockDatetime] = @OrderLockDatetime," &
              " [OrderIsInactive] = @OrderIsInactive," &
              " [SupplierCode] = @SupplierCode," &
              " [OrderNumber] = @OrderNumber," &
              " [OrderInvoiceNumber] = @OrderInvoiceNumber," &
              " [OrderBillTo] = @OrderBillTo," &
              " [OrderShipTo] = @OrderShipTo," &
              " [OrderShippingCost] = @OrderShippingCost," &
              " [OrderOtherCost] = @OrderOtherCost," &
              " [OrderInternalNote] = @OrderInternalNote," &
              " [OrderShipTo1] = @OrderShipTo1," &
              " [OrderShipTo2] = @OrderShipTo2," &
              " [OrderShipTo3] = @OrderShipTo3," &
              " [OrderIsCollect] = @OrderIsCollect," &
              " [OrderTemperature] = @OrderTemperature" &
              " WHERE [OrderID] = @OrderID"

      ' The transaction is attached to the command, which SqlClient requires when the connection
      ' has a pending local transaction, and stTransaction must belong to scConnection. The change
      ' becomes permanent only when the caller commits and is undone on rollback. This method
      ' neither commits nor rolls back, even when it fails.
      Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)

        ' The timeout is the same as elsewhere. A timeout inside a transaction still leaves the
        ' transaction for the caller to deal with.
        cmdToExecute.CommandTimeout = 30

        ' From here on, the parameter building matches the first overload line for line: Nothing,
        ' or an empty Nullable, becomes DBNull.Value.
        cmdToExecute.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = guidOrderID
        ' An empty Nullable becomes NULL, exactly as in the overload without a transaction.
        If (dtOrderDate.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = dtOrderDate
        End If
        If (dtOrderRequiredDate.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = dtOrderRequiredDate
        End If
        If (dtOrderReceivedDate.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = dtOrderReceivedDate
        End If
        If (decOperatorCode.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = decOperatorCode
        End If
        If (blnOrderIsCompleted.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = blnOrderIsCompleted
        End If
        If (strOrderNote Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = strOrderNote
        End If
        If (blnOrderIsExported.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = blnOrderIsExported
        End If
        If (blnOrderIsLocked.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = blnOrderIsLocked
        End If
        If (dtOrderLockDatetime.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = dtOrderLockDatetime
        End If
        If (blnOrderIsInactive.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = blnOrderIsInactive
        End If
        If (strSupplierCode Is Nothing) Then
          cmdToExecute.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = strSupplierCode
        End If
        If (strOrderNumber Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = strOrderNumber
        End If
        If (strOrderInvoiceNumber Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = strOrderInvoiceNumber
        End If
        If (strOrderBillTo Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = strOrderBillTo
        End If
        If (strOrderShipTo Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = strOrderShipTo
        End If
        If (decOrderShippingCost.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = decOrderShippingCost
        End If
        If (decOrderOtherCost.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = decOrderOtherCost
        End If
        If (strOrderInternalNote Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = strOrderInternalNote
        End If
        If (strOrderShipTo1 Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = strOrderShipTo1
        End If
        If (strOrderShipTo2 Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = strOrderShipTo2
        End If
        If (strOrderShipTo3 Is Nothing) Then
          cmdToExecute.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = strOrderShipTo3
        End If
        If (blnOrderIsCollect.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = blnOrderIsCollect
        End If
        If (decOrderTemperature.HasValue = False) Then
          cmdToExecute.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = System.DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = decOrderTemperature
        End If

        ' The statement runs inside the caller's transaction. If it fails, the error is wrapped
        ' below, and the transaction is left for the caller to roll back or commit.
        cmdToExecute.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort passes through unwrapped, and the transaction is left as it is.
      Throw
    Catch ex As Exception
      ' The wrapping is the same as in the other overloads, so callers cannot tell from the
      ' message which overload failed; InnerException holds the original error.
      Throw New ApplicationException("clsDbOrder.Update: Error updating record in table ""Order"": " & ex.Message, ex)
    End Try

  End Sub

#End Region

End Class

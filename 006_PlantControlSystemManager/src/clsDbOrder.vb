' Writes new rows to the SQL Server table [Order], pairing each of its 24 column names with the
' SqlDbType used for it. Two Insert overloads build the same parameterized INSERT, bind all 24
' parameters, and run it once on a connection of their own. They differ only in where the OrderID
' key comes from: the Function creates a fresh Guid and returns it, while the Sub stores the Guid
' its caller passes in. In both, an empty nullable value or a string that is Nothing becomes SQL
' NULL. Any failure except a thread abort is rethrown as an ApplicationException that keeps the
' original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOrder

#Region " Fields name and type constants "

  ''' <summary>
  ''' Each column has a name constant and a type constant next to it, so callers can build their own
  ''' commands without retyping column names. The Insert methods below spell out the same names and
  ''' types in their own text and do not read these constants, so a renamed or retyped column must
  ''' be changed in both places.
  ''' </summary>
  Public Const FieldNameOrderID As String = "OrderID"
  Public Const FieldTypeOrderID As SqlDbType = SqlDbType.UniqueIdentifier
  Public Const FieldNameOrderDate As String = "OrderDate"
  Public Const FieldTypeOrderDate As SqlDbType = SqlDbType.DateTime
  Public Const FieldNameOrderRequiredDate As String = "OrderRequiredDate"
  Public Const FieldTypeOrderRequiredDate As SqlDbType = SqlDbType.DateTime
  Public Const FieldNameOrderReceivedDate As String = "OrderReceivedDate"
  Public Const FieldTypeOrderReceivedDate As SqlDbType = SqlDbType.DateTime
  Public Const FieldNameOperatorCode As String = "OperatorCode"
  ''' <summary>
  ''' OperatorCode is stored as Decimal, not as text or integer, so callers pass it as a Decimal?
  ''' and a code with a fraction is not rejected here.
  ''' </summary>
  Public Const FieldTypeOperatorCode As SqlDbType = SqlDbType.Decimal
  Public Const FieldNameOrderIsCompleted As String = "OrderIsCompleted"
  Public Const FieldTypeOrderIsCompleted As SqlDbType = SqlDbType.Bit
  Public Const FieldNameOrderNote As String = "OrderNote"
  Public Const FieldTypeOrderNote As SqlDbType = SqlDbType.NVarChar
  Public Const FieldNameOrderIsExported As String = "OrderIsExported"
  Public Const FieldTypeOrderIsExported As SqlDbType = SqlDbType.Bit
  Public Const FieldNameOrderIsLocked As String = "OrderIsLocked"
  Public Const FieldTypeOrderIsLocked As SqlDbType = SqlDbType.Bit
  Public Const FieldNameOrderLockDatetime As String = "OrderLockDatetime"
  ''' <summary>
  ''' The lock time is a column of its own, separate from the OrderIsLocked flag; nothing in this
  ''' class checks that the two agree.
  ''' </summary>
  Public Const FieldTypeOrderLockDatetime As SqlDbType = SqlDbType.DateTime
  Public Const FieldNameOrderIsInactive As String = "OrderIsInactive"
  Public Const FieldTypeOrderIsInactive As SqlDbType = SqlDbType.Bit
  Public Const FieldNameSupplierCode As String = "SupplierCode"
  ''' <summary>
  ''' SupplierCode is text, unlike OperatorCode, so supplier and operator codes take different
  ''' Insert parameter types (String versus Decimal?).
  ''' </summary>
  Public Const FieldTypeSupplierCode As SqlDbType = SqlDbType.NVarChar
  Public Const FieldNameOrderNumber As String = "OrderNumber"
  Public Const FieldTypeOrderNumber As SqlDbType = SqlDbType.NVarChar
  Public Const FieldNameOrderInvoiceNumber As String = "OrderInvoiceNumber"
  Public Const FieldTypeOrderInvoiceNumber As SqlDbType = SqlDbType.NVarChar
  Public Const FieldNameOrderBillTo As String = "OrderBillTo"
  Public Const FieldTypeOrderBillTo As SqlDbType = SqlDbType.NVarChar
  Public Const FieldNameOrderShipTo As String = "OrderShipTo"
  ''' <summary>
  ''' OrderShipTo and the three numbered OrderShipTo1 to OrderShipTo3 columns are independent and
  ''' each gets its own parameter; no value is copied or split between them.
  ''' </summary>
  Public Const FieldTypeOrderShipTo As SqlDbType = SqlDbType.NVarChar
  Public Const FieldNameOrderShippingCost As String = "OrderShippingCost"
  ''' <summary>
  ''' Both cost columns use Decimal so that money keeps exact decimal fractions instead of being
  ''' rounded as floating point.
  ''' </summary>
  Public Const FieldTypeOrderShippingCost As SqlDbType = SqlDbType.Decimal
  Public Const FieldNameOrderOtherCost As String = "OrderOtherCost"
  Public Const FieldTypeOrderOtherCost As SqlDbType = SqlDbType.Decimal
  Public Const FieldNameOrderInternalNote As String = "OrderInternalNote"
  Public Const FieldTypeOrderInternalNote As SqlDbType = SqlDbType.NVarChar
  Public Const FieldNameOrderShipTo1 As String = "OrderShipTo1"
  Public Const FieldTypeOrderShipTo1 As SqlDbType = SqlDbType.NVarChar
  Public Const FieldNameOrderShipTo2 As String = "OrderShipTo2"
  Public Const FieldTypeOrderShipTo2 As SqlDbType = SqlDbType.NVarChar
  Public Const FieldNameOrderShipTo3 As String = "OrderShipTo3"
  Public Const FieldTypeOrderShipTo3 As SqlDbType = SqlDbType.NVarChar
  Public Const FieldNameOrderIsCollect As String = "OrderIsCollect"
  Public Const FieldTypeOrderIsCollect As SqlDbType = SqlDbType.Bit
  Public Const FieldNameOrderTemperature As String = "OrderTemperature"
  ''' <summary>
  ''' Temperature is Decimal as well, so a value such as 4.5 is stored exactly as passed.
  ''' </summary>
  Public Const FieldTypeOrderTemperature As SqlDbType = SqlDbType.Decimal

#End Region

#Region " Insert method group "

  ''' <summary>
  ''' Generate: Dal uses it to insert record
  ''' </summary>
  Friend Shared Function Insert( _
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

    ' The Try covers building the command, connecting and executing. Whatever fails inside reaches
    ' one of the two Catch blocks at the end and is either rethrown unchanged or wrapped.
    Try

      ' The column list and the VALUES list are matched by position, so an entry added to or
      ' removed from one list must be added to or removed from the other at the same place.
      ' SqlClient matches the @ names to the parameters added below by name, not by order. [Order]
      ' is bracketed because ORDER is a reserved word in T-SQL, and the bare name would not parse.
      Const cstrSQL As String = _
          "INSERT INTO [Order] (" & _
              "[OrderID], " & _
              "[OrderDate], " & _
              "[OrderRequiredDate], " & _
              "[OrderReceivedDate], " & _
              "[OperatorCode], " & _
              "[OrderIsCompleted], " & _
              "[OrderNote], " & _
              "[OrderIsExported], " & _
              "[OrderIsLocked], " & _
              "[OrderLockDatetime], " & _
              "[OrderIsInactive], " & _
              "[SupplierCode], " & _
              "[OrderNumber], " & _
              "[OrderInvoiceNumber], " & _
              "[OrderBillTo], " & _
              "[OrderShipTo], " & _
              "[OrderShippingCost], " & _
              "[OrderOtherCost], " & _
              "[OrderInternalNote], " & _
              "[OrderShipTo1], " & _
              "[OrderShipTo2], " & _
              "[OrderShipTo3], " & _
              "[OrderIsCollect], " & _
              "[OrderTemperature]" & _
          ") VALUES (" & _
              "@OrderID, " & _
              "@OrderDate, " & _
              "@OrderRequiredDate, " & _
              "@OrderReceivedDate, " & _
              "@OperatorCode, " & _
              "@OrderIsCompleted, " & _
              "@OrderNote, " & _
              "@OrderIsExported, " & _
              "@OrderIsLocked, " & _
              "@OrderLockDatetime, " & _
              "@OrderIsInactive, " & _
              "@SupplierCode, " & _
              "@OrderNumber, " & _
              "@OrderInvoiceNumber, " & _
              "@OrderBillTo, " & _
              "@OrderShipTo, " & _
              "@OrderShippingCost, " & _
              "@OrderOtherCost, " & _
              "@OrderInternalNote, " & _
              "@OrderShipTo1, " & _
              "@OrderShipTo2, " & _
              "@OrderShipTo3, " & _
              "@OrderIsCollect, " & _
              "@OrderTemperature" & _
          ")"

      ' The key is made on the client before any database work. That way the method can return it
      ' without reading the row back, and it stays the same even though the INSERT returns no
      ' result set.
      Dim guidOrderID As Guid = Guid.NewGuid()

      ' The Using blocks dispose the connection and command even when a step throws, so a failed
      ' insert does not hold a connection open.
      Using sqlconn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
        sqlconn.Open()
        Using sqlcmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(cstrSQL, sqlconn)
          ' The 30-second limit is the same as the SqlCommand default. It covers only the
          ' execution of the INSERT, not the Open call above.
          sqlcmd.CommandTimeout = 30
          ' OrderID is the only value bound without a null check, because a Guid cannot be
          ' Nothing; every row gets a key.
          sqlcmd.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = guidOrderID
          ' An empty nullable is turned into DBNull.Value on purpose. A parameter whose Value is
          ' Nothing counts as not supplied, and SqlClient then fails the command. With DBNull the
          ' column is written as NULL. For example, dtOrderDate = Nothing stores NULL in
          ' OrderDate, while any real Date is stored as given.
          If dtOrderDate.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = DBNull.Value
          Else
            ' HasValue is True here, so the boxed Date? carries the actual Date and the parameter
            ' receives that value.
            sqlcmd.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = dtOrderDate
          End If
          If dtOrderRequiredDate.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = dtOrderRequiredDate
          End If
          If dtOrderReceivedDate.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = dtOrderReceivedDate
          End If
          ' The same HasValue test as for the dates applies to every Decimal? and Boolean?
          ' parameter in this method.
          If decOperatorCode.HasValue = False Then
            sqlcmd.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = decOperatorCode
          End If
          ' A Boolean? has three states here: True is stored as bit 1, False as bit 0, and an
          ' empty value as NULL. Passing False and passing Nothing therefore leave different data
          ' in the row.
          If blnOrderIsCompleted.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = blnOrderIsCompleted
          End If
          ' Strings are only checked for Nothing. An empty string "" is not turned into NULL and
          ' is stored as an empty string, so callers that want NULL must pass Nothing.
          If strOrderNote Is Nothing Then
            sqlcmd.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            ' No Size is set on the NVarChar parameter, so SqlClient takes the length from the
            ' string itself. A string longer than the column allows is not cut short here and
            ' makes the INSERT fail.
            sqlcmd.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = strOrderNote
          End If
          If blnOrderIsExported.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = blnOrderIsExported
          End If
          ' The lock flag and the lock time are bound separately, and each is stored exactly as
          ' passed. A row can end up locked with no lock time, or with a lock time but no lock.
          If blnOrderIsLocked.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = blnOrderIsLocked
          End If
          If dtOrderLockDatetime.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = dtOrderLockDatetime
          End If
          If blnOrderIsInactive.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = blnOrderIsInactive
          End If
          ' SupplierCode is stored as text only. This method does not look up or check the
          ' supplier, so whatever the caller passes is written.
          If strSupplierCode Is Nothing Then
            sqlcmd.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = strSupplierCode
          End If
          If strOrderNumber Is Nothing Then
            sqlcmd.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = strOrderNumber
          End If
          If strOrderInvoiceNumber Is Nothing Then
            sqlcmd.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = strOrderInvoiceNumber
          End If
          If strOrderBillTo Is Nothing Then
            sqlcmd.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = strOrderBillTo
          End If
          If strOrderShipTo Is Nothing Then
            sqlcmd.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = strOrderShipTo
          End If
          ' The costs are passed through without rounding or range checks, so a negative or zero
          ' cost is stored as given.
          If decOrderShippingCost.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = decOrderShippingCost
          End If
          If decOrderOtherCost.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = decOrderOtherCost
          End If
          If strOrderInternalNote Is Nothing Then
            sqlcmd.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = strOrderInternalNote
          End If
          If strOrderShipTo1 Is Nothing Then
            sqlcmd.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = strOrderShipTo1
          End If
          If strOrderShipTo2 Is Nothing Then
            sqlcmd.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = strOrderShipTo2
          End If
          If strOrderShipTo3 Is Nothing Then
            sqlcmd.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = strOrderShipTo3
          End If
          If blnOrderIsCollect.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = blnOrderIsCollect
          End If
          ' Temperature has no unit or range check here; the Decimal the caller supplies is
          ' written as is.
          If decOrderTemperature.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = decOrderTemperature
          End If
          ' The number of rows affected that ExecuteNonQuery returns is ignored. Any rejection by
          ' the server, such as a constraint violation, type overflow or timeout, comes back as an
          ' exception and is wrapped by the Catch below.
          sqlcmd.ExecuteNonQuery()
        End Using
        ' Close hands the connection back before the Return. The End Using would close it anyway,
        ' so the call only makes the order of release explicit.
        sqlconn.Close()

        ' The Return is reached only after ExecuteNonQuery succeeds, so a returned Guid always
        ' belongs to a row that was written. The enclosing Using still disposes the connection as
        ' the method leaves.
        Return guidOrderID

      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so that it is not turned into an ApplicationException
      ' by the general Catch below.
      Throw
    Catch ex As System.Exception
      ' The original exception is kept as InnerException and its message is appended, so callers
      ' still see the SQL error text. The prefix names the method and the table, but it is the
      ' same for both overloads.
      Throw New System.ApplicationException("clsDbOrder.Insert: Error inserting record to table ""Order"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Generate: Dal uses it to insert record
  ''' </summary>
  Friend Shared Sub Insert( _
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

    ' This overload has the same flow as the Function above, except that the caller supplies
    ' OrderID and nothing is returned. That lets a caller choose the key before the row exists,
    ' for example to link other records to it.
    Try

      ' This text must stay the same as the statement in the other overload. Both lists are
      ' matched by position, and a column changed in only one method makes the two overloads write
      ' different rows.
      Const cstrSQL As String = _
          "INSERT INTO [Order] (" & _
              "[OrderID], " & _
              "[OrderDate], " & _
              "[OrderRequiredDate], " & _
              "[OrderReceivedDate], " & _
              "[OperatorCode], " & _
              "[OrderIsCompleted], " & _
              "[OrderNote], " & _
              "[OrderIsExported], " & _
              "[OrderIsLocked], " & _
              "[OrderLockDatetime], " & _
              "[OrderIsInactive], " & _
              "[SupplierCode], " & _
              "[OrderNumber], " & _
              "[OrderInvoiceNumber], " & _
              "[OrderBillTo], " & _
              "[OrderShipTo], " & _
              "[OrderShippingCost], " & _
              "[OrderOtherCost], " & _
              "[OrderInternalNote], " & _
              "[OrderShipTo1], " & _
              "[OrderShipTo2], " & _
              "[OrderShipTo3], " & _
              "[OrderIsCollect], " & _
              "[OrderTemperature]" & _
          ") VALUES (" & _
              "@OrderID, " & _
              "@OrderDate, " & _
              "@OrderRequiredDate, " & _
              "@OrderReceivedDate, " & _
              "@OperatorCode, " & _
              "@OrderIsCompleted, " & _
              "@OrderNote, " & _
              "@OrderIsExported, " & _
              "@OrderIsLocked, " & _
              "@OrderLockDatetime, " & _
              "@OrderIsInactive, " & _
              "@SupplierCode, " & _
              "@OrderNumber, " & _
              "@OrderInvoiceNumber, " & _
              "@OrderBillTo, " & _
              "@OrderShipTo, " & _
              "@OrderShippingCost, " & _
              "@OrderOtherCost, " & _
              "@OrderInternalNote, " & _
              "@OrderShipTo1, " & _
              "@OrderShipTo2, " & _
              "@OrderShipTo3, " & _
              "@OrderIsCollect, " & _
              "@OrderTemperature" & _
          ")"

      ' The connection is opened per call, as in the other overload, so each insert is its own
      ' round trip and its own implicit transaction.
      Using sqlconn As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
        sqlconn.Open()
        Using sqlcmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(cstrSQL, sqlconn)
          sqlcmd.CommandTimeout = 30
          ' The caller's Guid is bound without any check. Whether a duplicate key is rejected is
          ' decided by the database when ExecuteNonQuery runs, and the result reaches the caller
          ' as the wrapped exception.
          sqlcmd.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = guidOrderID
          ' The nullable handling from here on matches the other overload parameter for parameter:
          ' an empty value or Nothing becomes DBNull, and anything else is stored as given.
          If dtOrderDate.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = dtOrderDate
          End If
          If dtOrderRequiredDate.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = dtOrderRequiredDate
          End If
          If dtOrderReceivedDate.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = dtOrderReceivedDate
          End If
          If decOperatorCode.HasValue = False Then
            sqlcmd.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = decOperatorCode
          End If
          If blnOrderIsCompleted.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = blnOrderIsCompleted
          End If
          ' As above, only Nothing gives NULL; an empty string is stored as an empty string.
          If strOrderNote Is Nothing Then
            sqlcmd.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = strOrderNote
          End If
          If blnOrderIsExported.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = blnOrderIsExported
          End If
          ' The lock flag and the lock time are again bound independently, with no check that they
          ' agree.
          If blnOrderIsLocked.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = blnOrderIsLocked
          End If
          If dtOrderLockDatetime.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = dtOrderLockDatetime
          End If
          If blnOrderIsInactive.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = blnOrderIsInactive
          End If
          If strSupplierCode Is Nothing Then
            sqlcmd.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = strSupplierCode
          End If
          If strOrderNumber Is Nothing Then
            sqlcmd.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = strOrderNumber
          End If
          If strOrderInvoiceNumber Is Nothing Then
            sqlcmd.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = strOrderInvoiceNumber
          End If
          If strOrderBillTo Is Nothing Then
            sqlcmd.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = strOrderBillTo
          End If
          If strOrderShipTo Is Nothing Then
            sqlcmd.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = strOrderShipTo
          End If
          If decOrderShippingCost.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = decOrderShippingCost
          End If
          If decOrderOtherCost.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = decOrderOtherCost
          End If
          If strOrderInternalNote Is Nothing Then
            sqlcmd.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = strOrderInternalNote
          End If
          If strOrderShipTo1 Is Nothing Then
            sqlcmd.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = strOrderShipTo1
          End If
          If strOrderShipTo2 Is Nothing Then
            sqlcmd.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = strOrderShipTo2
          End If
          If strOrderShipTo3 Is Nothing Then
            sqlcmd.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = strOrderShipTo3
          End If
          If blnOrderIsCollect.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = blnOrderIsCollect
          End If
          If decOrderTemperature.HasValue = False Then
            sqlcmd.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = DBNull.Value
          Else
            sqlcmd.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = decOrderTemperature
          End If
          ' Success is signalled only by the absence of an exception, since the Sub returns
          ' nothing and ignores the count of rows affected.
          sqlcmd.ExecuteNonQuery()
        End Using
        ' This explicit Close does the same job as in the other overload; the End Using would
        ' close the connection as well.
        sqlconn.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' The thread abort passes through unwrapped here too, keeping both overloads' exception
      ' behaviour identical for callers.
      Throw
    Catch ex As System.Exception
      ' The message text is the same as the Function's, so a logged error does not show which
      ' overload failed; only the stack trace in the exception does.
      Throw New System.ApplicationException("clsDbOrder.Insert: Error inserting record to table ""Order"": " & ex.Message, ex)
    End Try

  End Sub

#End Region

End Class

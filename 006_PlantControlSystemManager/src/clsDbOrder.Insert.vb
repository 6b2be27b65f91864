' Inserts rows into the Order table through three routines that share one 24-column INSERT
' statement and differ in where the key and values come from and who owns the connection.
' InsertAutoKeys generates a new GUID, reads the other 23 values from a typed order row, opens its
' own connection and writes the GUID back into the row once the insert succeeds. InsertManualKeys
' takes all 24 values, the key included, from the row and also opens its own connection. Insert
' takes each value as a separate argument that may be null, runs on a connection the caller has
' already opened, and returns the GUID it generated. All three pass ThreadAbortException through
' unchanged and wrap any other failure in ApplicationException, keeping the original as the inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOrder

#Region "Constants - names for Order columns"
   '-------------------------------------------------------------------------------------------------------------
   '   Important when developing customised system to avoid re-development when upgrading standard product:
   '      Add new column names here and NOT in standard part clsDbOrder
   '      The upgrade will generate updated columns in this file
   '-------------------------------------------------------------------------------------------------------------
   '
#End Region

#Region "Insert"
   '------------------------------------------------------------------------------------------------------------
   'Purpose: Insert record(s) to Order table using values in given dataset's rows.
   'Inputs:  drRow               - DataSet's DataRow which values will be used to update database table's row.
   'Returns: N/A
   '------------------------------------------------------------------------------------------------------------
   Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbOrder.clsDrOrder)
      ' The statement is a fixed literal and every value travels as a parameter, so no row data is
      ' spliced into the SQL text.
      Dim strSqlCommand As String
      ' The key is generated here rather than by the database, so it is known before the insert
      ' and can be stored back into the row afterwards.
      Dim gidOrderID As Guid

      ' Everything inside, including building the command, is covered by the handlers at the end,
      ' so every failure except a thread abort reaches the caller as ApplicationException.
      Try
         'Construct sql command.
         strSqlCommand = _
           "INSERT INTO [Order] " & _
           "([OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature]) " & _
           "VALUES (@OrderID, @OrderDate, @OrderRequiredDate, @OrderReceivedDate, @OperatorCode, @OrderIsCompleted, @OrderNote, @OrderIsExported, @OrderIsLocked, @OrderLockDatetime, @OrderIsInactive, @SupplierCode, @OrderNumber, @OrderInvoiceNumber, @OrderBillTo, @OrderShipTo, @OrderShippingCost, @OrderOtherCost, @OrderInternalNote, @OrderShipTo1, @OrderShipTo2, @OrderShipTo3, @OrderIsCollect, @OrderTemperature)"

         'Generate new GUID identifier.
         gidOrderID = Guid.NewGuid()

         'Create command object and execute.
         Using cnPCS As New SqlConnection(Connection.PcsConnectionString)
            ' A fresh connection is opened for each call and the Using block disposes it even when
            ' the insert throws. The statement runs without a transaction, so a series of calls is
            ' not applied as a single unit.
            cnPCS.Open()
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, cnPCS)
               ' The timeout is in seconds; a statement still running after 30 s makes
               ' ExecuteNonQuery throw, and the generic handler below then wraps that error.
               cmdToExecute.CommandTimeout = 30

               'Add parameters.
               cmdToExecute.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = gidOrderID
               ' Each remaining value is read from the row through its column-name constant and
               ' passed without conversion, so whatever the row holds for an empty column is sent
               ' as it is. A value that does not fit the declared SqlDbType fails when the command
               ' executes, not when it is assigned here.
               cmdToExecute.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = drRow(clsDbOrder.FieldNameOrderDate)
               cmdToExecute.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = drRow(clsDbOrder.FieldNameOrderRequiredDate)
               cmdToExecute.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = drRow(clsDbOrder.FieldNameOrderReceivedDate)
               ' OperatorCode is sent as Decimal, as are the two cost columns and
               ' OrderTemperature; no precision or scale is set, so SqlClient derives them from
               ' each value.
               cmdToExecute.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = drRow(clsDbOrder.FieldNameOperatorCode)
               cmdToExecute.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = drRow(clsDbOrder.FieldNameOrderIsCompleted)
               ' NVarChar parameters are added without a size, so the parameter length follows the
               ' string passed in.
               cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderNote)
               cmdToExecute.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = drRow(clsDbOrder.FieldNameOrderIsExported)
               cmdToExecute.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = drRow(clsDbOrder.FieldNameOrderIsLocked)
               cmdToExecute.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = drRow(clsDbOrder.FieldNameOrderLockDatetime)
               cmdToExecute.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = drRow(clsDbOrder.FieldNameOrderIsInactive)
               cmdToExecute.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameSupplierCode)
               cmdToExecute.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderNumber)
               cmdToExecute.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderInvoiceNumber)
               cmdToExecute.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderBillTo)
               cmdToExecute.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderShipTo)
               cmdToExecute.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = drRow(clsDbOrder.FieldNameOrderShippingCost)
               cmdToExecute.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = drRow(clsDbOrder.FieldNameOrderOtherCost)
               cmdToExecute.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderInternalNote)
               cmdToExecute.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderShipTo1)
               cmdToExecute.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderShipTo2)
               cmdToExecute.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderShipTo3)
               cmdToExecute.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = drRow(clsDbOrder.FieldNameOrderIsCollect)
               cmdToExecute.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = drRow(clsDbOrder.FieldNameOrderTemperature)

               'Execute command and store the newly generated identifier in the row.
               cmdToExecute.ExecuteNonQuery()
               ' The key is written back only after ExecuteNonQuery returns, so if the insert
               ' fails the row's OrderID is left untouched. On success, the row in memory and the
               ' new table row hold the same key.
               drRow(clsDbOrder.FieldNameOrderID) = gidOrderID

            End Using ' cmdToExecute
            ' The connection is closed explicitly here, and disposal at End Using also closes it,
            ' which is what releases the connection when an exception skips this line.
            cnPCS.Close()
         End Using   ' cnPCS

      Catch ex As System.Threading.ThreadAbortException
         ' The abort is rethrown unchanged so that the generic handler below does not catch it and
         ' turn it into ApplicationException.
         Throw

      Catch ex As Exception
         ' Any other failure, whether from opening the connection, reading a column from the row
         ' or running the insert itself, becomes ApplicationException. Its message carries the
         ' original text and its InnerException keeps the original exception.
         Throw New ApplicationException("clsDbOrder.InsertAutoKeys: Error inserting record to table ""Order"": " & ex.Message, ex)

      End Try
   End Sub

   '------------------------------------------------------------------------------------------------------------
   'Purpose: Insert record(s) to Order table using values in given dataset's rows.
   'Inputs:  drRow               - DataSet's DataRow which values will be used to update database table's row.
   'Returns: N/A
   '------------------------------------------------------------------------------------------------------------
   Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbOrder.clsDrOrder)
      ' Uses the same statement and column list as InsertAutoKeys; the only difference is that
      ' OrderID comes from the row, so the caller must set it beforehand.
      Dim strSqlCommand As String

      Try
         'Construct sql command.
         strSqlCommand = _
           "INSERT INTO [Order] " & _
           "([OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature]) " & _
           "VALUES (@OrderID, @OrderDate, @OrderRequiredDate, @OrderReceivedDate, @OperatorCode, @OrderIsCompleted, @OrderNote, @OrderIsExported, @OrderIsLocked, @OrderLockDatetime, @OrderIsInactive, @SupplierCode, @OrderNumber, @OrderInvoiceNumber, @OrderBillTo, @OrderShipTo, @OrderShippingCost, @OrderOtherCost, @OrderInternalNote, @OrderShipTo1, @OrderShipTo2, @OrderShipTo3, @OrderIsCollect, @OrderTemperature)"

         'Create command object and execute.
         Using cnPCS As New SqlConnection(Connection.PcsConnectionString)
            ' Connection handling matches InsertAutoKeys: one connection per call, disposed by the
            ' Using block.
            cnPCS.Open()
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, cnPCS)
               cmdToExecute.CommandTimeout = 30

               'Add parameters.
               cmdToExecute.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = drRow(clsDbOrder.FieldNameOrderID)
               ' The key parameter just above is read from the row rather than generated; nothing
               ' here checks that it is set or unique, so anything the table rejects for that key
               ' surfaces as the ApplicationException below.
               cmdToExecute.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = drRow(clsDbOrder.FieldNameOrderDate)
               cmdToExecute.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = drRow(clsDbOrder.FieldNameOrderRequiredDate)
               cmdToExecute.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = drRow(clsDbOrder.FieldNameOrderReceivedDate)
               cmdToExecute.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = drRow(clsDbOrder.FieldNameOperatorCode)
               cmdToExecute.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = drRow(clsDbOrder.FieldNameOrderIsCompleted)
               cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderNote)
               cmdToExecute.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = drRow(clsDbOrder.FieldNameOrderIsExported)
               cmdToExecute.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = drRow(clsDbOrder.FieldNameOrderIsLocked)
               cmdToExecute.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = drRow(clsDbOrder.FieldNameOrderLockDatetime)
               cmdToExecute.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = drRow(clsDbOrder.FieldNameOrderIsInactive)
               cmdToExecute.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameSupplierCode)
               cmdToExecute.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderNumber)
               cmdToExecute.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderInvoiceNumber)
               cmdToExecute.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderBillTo)
               cmdToExecute.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderShipTo)
               cmdToExecute.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = drRow(clsDbOrder.FieldNameOrderShippingCost)
               cmdToExecute.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = drRow(clsDbOrder.FieldNameOrderOtherCost)
               cmdToExecute.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderInternalNote)
               cmdToExecute.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderShipTo1)
               cmdToExecute.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderShipTo2)
               cmdToExecute.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = drRow(clsDbOrder.FieldNameOrderShipTo3)
               cmdToExecute.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = drRow(clsDbOrder.FieldNameOrderIsCollect)
               cmdToExecute.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = drRow(clsDbOrder.FieldNameOrderTemperature)

               'Execute command 
               cmdToExecute.ExecuteNonQuery()

            End Using ' cmdToExecute
            ' Unlike InsertAutoKeys, nothing is written back to the row, because the key already
            ' came from it; disposal at End Using releases the connection if an exception skips
            ' this line.
            cnPCS.Close()
         End Using   ' cnPCS

      Catch ex As System.Threading.ThreadAbortException
         ' Thread aborts pass through unwrapped, as in InsertAutoKeys.
         Throw

      Catch ex As Exception
         ' Failures, including a rejected key supplied by the caller, are wrapped with the
         ' original kept as InnerException.
         Throw New ApplicationException("clsDbOrder.Insert: Error inserting record to table ""Order"": " & ex.Message, ex)

      End Try
   End Sub

   '------------------------------------------------------------------------------------------------------------
   'Purpose: Insert full record to Order table.
   '         Note that any field(s) that is not provided will be left as null, except for the 
   '         OrderID column, which gets a newly generated GUID.
   'Inputs:  Values to be set for new record.
   'Returns: OrderID of the new row.
   '------------------------------------------------------------------------------------------------------------
   Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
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
      ' Each argument is a nullable value or a string, and Nothing in any of them is stored as
      ' NULL; OrderID is the only column the caller cannot supply.
      Dim strSqlCommand As String
      ' The key is generated before the command runs, and it is returned only if the insert
      ' succeeds.
      Dim gidOrderID As Guid

      Try
         'Construct sql command.
         strSqlCommand = _
           "INSERT INTO [Order] " & _
           "([OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature]) " & _
           "VALUES (@OrderID, @OrderDate, @OrderRequiredDate, @OrderReceivedDate, @OperatorCode, @OrderIsCompleted, @OrderNote, @OrderIsExported, @OrderIsLocked, @OrderLockDatetime, @OrderIsInactive, @SupplierCode, @OrderNumber, @OrderInvoiceNumber, @OrderBillTo, @OrderShipTo, @OrderShippingCost, @OrderOtherCost, @OrderInternalNote, @OrderShipTo1, @OrderShipTo2, @OrderShipTo3, @OrderIsCollect, @OrderTemperature)"

         'Generate new GUID identifier.
         gidOrderID = Guid.NewGuid()

         'Create command object and execute.
         Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, scConnection)
            ' The command uses the caller's connection, which must already be open; this method
            ' neither opens, closes nor disposes it, so the caller can run several inserts on one
            ' connection. Only the command is disposed here.
            cmdToExecute.CommandTimeout = 30

            'Add parameters.
            cmdToExecute.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = gidOrderID
            ' Each optional argument is checked before binding because SqlClient treats a
            ' parameter whose Value is Nothing as not supplied, and the statement then fails;
            ' DBNull.Value writes NULL instead. Example: dtOrderDate = Nothing takes the first
            ' branch and the column is stored as NULL, while a real date takes the Else branch and
            ' is stored.
            If dtOrderDate Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = DBNull.Value
            Else
               ' A Date? that holds a value is boxed as its underlying Date, so the parameter
               ' receives a plain DateTime.
               cmdToExecute.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = dtOrderDate
            End If
            If dtOrderRequiredDate Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = dtOrderRequiredDate
            End If
            If dtOrderReceivedDate Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = dtOrderReceivedDate
            End If
            If decOperatorCode Is Nothing Then
               cmdToExecute.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = decOperatorCode
            End If
            If blnOrderIsCompleted Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = blnOrderIsCompleted
            End If
            ' For strings, only Nothing becomes NULL; an empty string is sent as an empty value,
            ' not as NULL.
            If strOrderNote Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = strOrderNote
            End If
            If blnOrderIsExported Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = blnOrderIsExported
            End If
            If blnOrderIsLocked Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = blnOrderIsLocked
            End If
            If dtOrderLockDatetime Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = dtOrderLockDatetime
            End If
            If blnOrderIsInactive Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = blnOrderIsInactive
            End If
            If strSupplierCode Is Nothing Then
               cmdToExecute.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = strSupplierCode
            End If
            If strOrderNumber Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = strOrderNumber
            End If
            If strOrderInvoiceNumber Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = strOrderInvoiceNumber
            End If
            If strOrderBillTo Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = strOrderBillTo
            End If
            If strOrderShipTo Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = strOrderShipTo
            End If
            ' A cost of 0 is a real value and is stored as 0; only an absent value (Nothing)
            ' becomes NULL.
            If decOrderShippingCost Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = decOrderShippingCost
            End If
            If decOrderOtherCost Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = decOrderOtherCost
            End If
            If strOrderInternalNote Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = strOrderInternalNote
            End If
            If strOrderShipTo1 Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = strOrderShipTo1
            End If
            If strOrderShipTo2 Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = strOrderShipTo2
            End If
            If strOrderShipTo3 Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = strOrderShipTo3
            End If
            If blnOrderIsCollect Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = blnOrderIsCollect
            End If
            ' This is the last parameter; each of the 24 placeholders in the statement now has a
            ' matching parameter, which ExecuteNonQuery needs in order to run.
            If decOrderTemperature Is Nothing Then
               cmdToExecute.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = decOrderTemperature
            End If

            'Execute command 
            cmdToExecute.ExecuteNonQuery()

         End Using ' cmdToExecute

      Catch ex As System.Threading.ThreadAbortException
         ' Thread aborts pass through unwrapped.
         Throw

      Catch ex As Exception
         ' Other failures, including a closed connection, are wrapped with the original kept as
         ' InnerException. The generated GUID is then never returned, so the caller receives no
         ' key for a row that was not inserted.
         Throw New ApplicationException("clsDbOrder.Insert: Error inserting record to table ""Order"": " & ex.Message, ex)

      End Try

      'Return generated identifier to the user.
      Return gidOrderID
   End Function
#End Region

End Class

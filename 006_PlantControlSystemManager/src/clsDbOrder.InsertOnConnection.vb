' Writes one new row into the SQL Server table [Order] through a caller-supplied SqlConnection,
' using a parameterized INSERT that fills all 24 columns. The three shared methods differ only in
' where the values and the OrderID key come from. Insert takes each column as a separate argument.
' InsertAutoKeys reads a clsDrOrder row, assigns a fresh Guid key and stores that key back into
' the row once the insert succeeds, while InsertManualKeys reads a clsDrOrder row including the
' key it already holds. None of them opens, closes or disposes the connection, so the caller must
' open it first and owns its lifetime, and each wraps failures other than a thread abort in an
' ApplicationException carrying the original as InnerException.
Partial Friend NotInheritable Class clsDbOrder

#Region " Insert "
	''' <summary>
	''' Inserts one [Order] row from individually passed values. The caller supplies OrderID, so
	''' nothing is generated or returned here. Nullable arguments without a value and String
	''' arguments that are Nothing become SQL NULL, and every other value is bound as passed.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal scConnection						As SqlClient.SqlConnection, _
			ByVal guidOrderID						As Guid, _
			ByVal dtOrderDate						As Nullable(Of Date), _
			ByVal dtOrderRequiredDate				As Nullable(Of Date), _
			ByVal dtOrderReceivedDate				As Nullable(Of Date), _
			ByVal decOperatorCode					As Nullable(Of Decimal), _
			ByVal blnOrderIsCompleted				As Nullable(Of Boolean), _
			ByVal strOrderNote						As String, _
			ByVal blnOrderIsExported				As Nullable(Of Boolean), _
			ByVal blnOrderIsLocked					As Nullable(Of Boolean), _
			ByVal dtOrderLockDatetime				As Nullable(Of Date), _
			ByVal blnOrderIsInactive				As Nullable(Of Boolean), _
			ByVal strSupplierCode					As String, _
			ByVal strOrderNumber					As String, _
			ByVal strOrderInvoiceNumber				As String, _
			ByVal strOrderBillTo					As String, _
			ByVal strOrderShipTo					As String, _
			ByVal decOrderShippingCost				As Nullable(Of Decimal), _
			ByVal decOrderOtherCost					As Nullable(Of Decimal), _
			ByVal strOrderInternalNote				As String, _
			ByVal strOrderShipTo1					As String, _
			ByVal strOrderShipTo2					As String, _
			ByVal strOrderShipTo3					As String, _
			ByVal blnOrderIsCollect					As Nullable(Of Boolean), _
			ByVal decOrderTemperature				As Nullable(Of Decimal) _
		)
		' The Try covers building the command as well as running it, so parameter conversion
		' errors are wrapped the same way as errors reported by the server.
		Try
			' The 24 column names and the 24 @-placeholders pair up by position, so a column added
			' or removed must change both lists. The same text is repeated in InsertAutoKeys and
			' InsertManualKeys and has to be kept in step there.
			Dim strSQL						As String = _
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

			' Only the command is disposed at the end of the Using block, and scConnection stays
			' open for the caller. The connection must already be open, because ExecuteNonQuery
			' does not open it.
			Using cmdDb As New SqlClient.SqlCommand(strSQL, scConnection)
				' Thirty seconds, after which the client abandons the statement and the resulting
				' exception is wrapped by the catch below.
				cmdDb.CommandTimeout = 30
				' OrderID has no null branch because Guid is a value type and always holds a
				' value.
				cmdDb.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = guidOrderID
				' Each nullable argument follows the same pattern. With no value, DBNull.Value is
				' bound so the column gets NULL, and otherwise the contained value is bound. For
				' example, dtOrderDate = Nothing puts NULL in OrderDate, while
				' decOrderShippingCost = 12.5 binds 12.5.
				If (dtOrderDate.HasValue = False) Then
					cmdDb.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = dtOrderDate
				End If
				If (dtOrderRequiredDate.HasValue = False) Then
					cmdDb.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = dtOrderRequiredDate
				End If
				If (dtOrderReceivedDate.HasValue = False) Then
					cmdDb.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = dtOrderReceivedDate
				End If
				If (decOperatorCode.HasValue = False) Then
					cmdDb.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = decOperatorCode
				End If
				If (blnOrderIsCompleted.HasValue = False) Then
					cmdDb.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = blnOrderIsCompleted
				End If
				' Strings are tested only with Is Nothing, so a zero-length string is bound as
				' text and is not turned into NULL.
				If (strOrderNote Is Nothing) Then
					cmdDb.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = strOrderNote
				End If
				If (blnOrderIsExported.HasValue = False) Then
					cmdDb.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = blnOrderIsExported
				End If
				If (blnOrderIsLocked.HasValue = False) Then
					cmdDb.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = blnOrderIsLocked
				End If
				If (dtOrderLockDatetime.HasValue = False) Then
					cmdDb.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = dtOrderLockDatetime
				End If
				If (blnOrderIsInactive.HasValue = False) Then
					cmdDb.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = blnOrderIsInactive
				End If
				' SupplierCode and the remaining text columns follow the same Nothing-to-NULL
				' rule. SqlClient matches parameters by name, so the order of these Add calls does
				' not have to match the SQL, but each name must match its placeholder exactly.
				If (strSupplierCode Is Nothing) Then
					cmdDb.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = strSupplierCode
				End If
				If (strOrderNumber Is Nothing) Then
					cmdDb.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = strOrderNumber
				End If
				If (strOrderInvoiceNumber Is Nothing) Then
					cmdDb.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = strOrderInvoiceNumber
				End If
				If (strOrderBillTo Is Nothing) Then
					cmdDb.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = strOrderBillTo
				End If
				If (strOrderShipTo Is Nothing) Then
					cmdDb.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = strOrderShipTo
				End If
				If (decOrderShippingCost.HasValue = False) Then
					cmdDb.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = decOrderShippingCost
				End If
				If (decOrderOtherCost.HasValue = False) Then
					cmdDb.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = decOrderOtherCost
				End If
				If (strOrderInternalNote Is Nothing) Then
					cmdDb.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = strOrderInternalNote
				End If
				If (strOrderShipTo1 Is Nothing) Then
					cmdDb.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = strOrderShipTo1
				End If
				If (strOrderShipTo2 Is Nothing) Then
					cmdDb.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = strOrderShipTo2
				End If
				If (strOrderShipTo3 Is Nothing) Then
					cmdDb.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = strOrderShipTo3
				End If
				If (blnOrderIsCollect.HasValue = False) Then
					cmdDb.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = blnOrderIsCollect
				End If
				If (decOrderTemperature.HasValue = False) Then
					cmdDb.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = decOrderTemperature
				End If
				' The returned row count is discarded, so success is judged only by the absence of
				' an exception.
				cmdDb.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is rethrown unchanged so that it is not turned into an
			' ApplicationException. The runtime would raise it again at the end of the catch in
			' any case.
			Throw

		Catch ex As Exception
			' Any other failure is wrapped with the method and table name prepended to the
			' message, for example a closed connection, a timeout, a type conversion or a server
			' error. The original is kept as InnerException for the caller to inspect.
			Throw New ApplicationException( _
				"clsDbOrder.Insert: " & _
				"Error inserting record to table ""Order"": " & ex.Message, _
				ex _
			)
		End Try
	End Sub

	''' <summary>
	''' Inserts the values held in drRow under a new OrderID generated on the client, ignoring
	''' whatever OrderID the row already holds. It then writes the new key back into the row so the
	''' caller can refer to the stored record.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
			ByVal scConnection						As SqlClient.SqlConnection, _
			ByVal drRow								As clsDbOrder.clsDrOrder _
		)
		Try
			' The statement text is the same as in Insert, but the parameters below are filled
			' from drRow instead of from separate arguments.
			Dim strSQL						As String = _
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

			' The key is created on the client before the command runs, so it is known without
			' reading anything back from the server after the insert.
			Dim guidOrderID				As Guid = Guid.NewGuid
			Using cmdDb As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = guidOrderID
				' Row values are bound as they are, with no null test. Whatever the row returns
				' for a field goes straight to the parameter, so each value must be DBNull.Value
				' or convertible to the declared SqlDbType, or the execute fails and is wrapped
				' below.
				cmdDb.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderDate)
				cmdDb.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderRequiredDate)
				cmdDb.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderReceivedDate)
				cmdDb.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = drRow(FieldNameOperatorCode)
				cmdDb.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = drRow(FieldNameOrderIsCompleted)
				cmdDb.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = drRow(FieldNameOrderNote)
				cmdDb.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = drRow(FieldNameOrderIsExported)
				cmdDb.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = drRow(FieldNameOrderIsLocked)
				cmdDb.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = drRow(FieldNameOrderLockDatetime)
				cmdDb.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = drRow(FieldNameOrderIsInactive)
				cmdDb.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = drRow(FieldNameSupplierCode)
				cmdDb.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = drRow(FieldNameOrderNumber)
				cmdDb.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = drRow(FieldNameOrderInvoiceNumber)
				cmdDb.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = drRow(FieldNameOrderBillTo)
				cmdDb.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = drRow(FieldNameOrderShipTo)
				cmdDb.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = drRow(FieldNameOrderShippingCost)
				cmdDb.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = drRow(FieldNameOrderOtherCost)
				cmdDb.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = drRow(FieldNameOrderInternalNote)
				cmdDb.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = drRow(FieldNameOrderShipTo1)
				cmdDb.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = drRow(FieldNameOrderShipTo2)
				cmdDb.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = drRow(FieldNameOrderShipTo3)
				cmdDb.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = drRow(FieldNameOrderIsCollect)
				cmdDb.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = drRow(FieldNameOrderTemperature)
				' If this throws, control jumps to the catch and the assignment below never runs.
				cmdDb.ExecuteNonQuery()
				' Assigned only after ExecuteNonQuery returns, so a failed insert leaves drRow
				' with its previous OrderID and never pointing at a key that was not stored.
				drRow(FieldNameOrderID) = guidOrderID
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			' Thread aborts pass through unwrapped, as in Insert.
			Throw

		Catch ex As Exception
			' Same wrapping as in Insert, with this method's name in the message and the original
			' error as InnerException.
			Throw New ApplicationException( _
				"clsDbOrder.InsertAutoKeys: " & _
				"Error inserting record to table ""Order"": " & ex.Message, _
				ex _
			)
		End Try
	End Sub

	''' <summary>
	''' Inserts the values held in drRow, including the OrderID it already carries, so the caller
	''' must set that field first. Nothing in the row is written back or changed.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection						As SqlClient.SqlConnection, _
			ByVal drRow								As clsDbOrder.clsDrOrder _
		)
		Try
			' The statement text is the same as in the other two methods. Only the source of the
			' OrderID value differs from InsertAutoKeys.
			Dim strSQL						As String = _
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

			' Same command lifetime as above: the command is disposed here and the open connection
			' is left to the caller.
			Using cmdDb As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdDb.CommandTimeout = 30
				' The key comes from the row instead of from Guid.NewGuid. If the server rejects
				' that value, the resulting SqlException reaches the catch below and is wrapped.
				cmdDb.Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameOrderID)
				' The remaining fields are bound exactly as in InsertAutoKeys, without null tests,
				' relying on the row to hold DBNull.Value or a convertible value.
				cmdDb.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderDate)
				cmdDb.Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderRequiredDate)
				cmdDb.Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderReceivedDate)
				cmdDb.Parameters.Add("@OperatorCode", SqlDbType.Decimal).Value = drRow(FieldNameOperatorCode)
				cmdDb.Parameters.Add("@OrderIsCompleted", SqlDbType.Bit).Value = drRow(FieldNameOrderIsCompleted)
				cmdDb.Parameters.Add("@OrderNote", SqlDbType.NVarChar).Value = drRow(FieldNameOrderNote)
				cmdDb.Parameters.Add("@OrderIsExported", SqlDbType.Bit).Value = drRow(FieldNameOrderIsExported)
				cmdDb.Parameters.Add("@OrderIsLocked", SqlDbType.Bit).Value = drRow(FieldNameOrderIsLocked)
				cmdDb.Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime).Value = drRow(FieldNameOrderLockDatetime)
				cmdDb.Parameters.Add("@OrderIsInactive", SqlDbType.Bit).Value = drRow(FieldNameOrderIsInactive)
				cmdDb.Parameters.Add("@SupplierCode", SqlDbType.NVarChar).Value = drRow(FieldNameSupplierCode)
				cmdDb.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = drRow(FieldNameOrderNumber)
				cmdDb.Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar).Value = drRow(FieldNameOrderInvoiceNumber)
				cmdDb.Parameters.Add("@OrderBillTo", SqlDbType.NVarChar).Value = drRow(FieldNameOrderBillTo)
				cmdDb.Parameters.Add("@OrderShipTo", SqlDbType.NVarChar).Value = drRow(FieldNameOrderShipTo)
				cmdDb.Parameters.Add("@OrderShippingCost", SqlDbType.Decimal).Value = drRow(FieldNameOrderShippingCost)
				cmdDb.Parameters.Add("@OrderOtherCost", SqlDbType.Decimal).Value = drRow(FieldNameOrderOtherCost)
				cmdDb.Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar).Value = drRow(FieldNameOrderInternalNote)
				cmdDb.Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar).Value = drRow(FieldNameOrderShipTo1)
				cmdDb.Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar).Value = drRow(FieldNameOrderShipTo2)
				cmdDb.Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar).Value = drRow(FieldNameOrderShipTo3)
				cmdDb.Parameters.Add("@OrderIsCollect", SqlDbType.Bit).Value = drRow(FieldNameOrderIsCollect)
				cmdDb.Parameters.Add("@OrderTemperature", SqlDbType.Decimal).Value = drRow(FieldNameOrderTemperature)
				' As in the other methods, the affected-row count is not checked.
				cmdDb.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			' Thread aborts pass through unwrapped.
			Throw

		Catch ex As Exception
			' Other failures are wrapped with the table name in the message, and the original
			' error is kept as InnerException.
			Throw New ApplicationException( _
				"clsDbOrder.Insert: " & _
				"Error inserting record to table ""Order"": " & ex.Message, _
				ex _
			)
		End Try
	End Sub
#End Region
End Class

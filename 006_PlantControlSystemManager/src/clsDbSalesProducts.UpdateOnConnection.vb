Option Strict On
Option Explicit On
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbSalesProducts

#Region " Constants "

	' Field name constants.

#End Region

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Update an existing record in the SalesProducts table.
	''' </summary>
	''' <param name="guidPosKitItemID">The unique ID for a PosKit item that is assigned to the sales product row</param>
	''' <param name="guidPosKitID">The unique ID of the PosKit that was used to create the associated assembly line</param>
	''' <param name="strNotes">A memo field that can be used to store notes about the sale such as when or how it was sold</param>
	''' <param name="blnIsSpecial">True if the product being sold is a special rather than one in stock</param>
	''' <param name="decPriceBreakPricePerUnitIncTax">The price per base unit (such as each if the item is sold by the case or pack) for the quantity purchased, including any applicable tax.</param>
	''' <param name="decPriceBreakTaxPerItem">The tax for one item at the price break price</param>
	''' <param name="blnTaxable">When selling gift card, specifies if the associated gift card record has been marked as taxable.  When selling a product, this field is always null.</param>
	''' <param name="strProductPLU">The product PLU as it stands at the time of the sale.  When a product is scanned, this is the entire barcode scanned if the name-value pair extension type is "PLU" or a portion of it if the extension type is "PLQ".</param>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal lngfldSaleID As Long, _
	 ByVal intfldSaleProductID As Integer, _
	 ByVal strfldSaleProductCode As String, _
	 ByVal decfldSaleProductWeight As Decimal, _
	 ByVal decfldSaleProductPrice As Decimal, _
	 ByVal intfldSaleProductQuantity As Integer, _
	 ByVal strfldSaleProductDescription As String, _
	 ByVal decfldSaleProductTax As Nullable(Of Decimal), _
	 ByVal decfldSaleProductPriceOrg As Nullable(Of Decimal), _
	 ByVal decfldSaleProductPricePerUnit As Nullable(Of Decimal), _
	 ByVal blnfldSaleProductManualWeight As Nullable(Of Boolean), _
	 ByVal blnfldSaleProductManualPrice As Boolean, _
	 ByVal blnfldSaleProductWeightBased As Nullable(Of Boolean), _
	 ByVal decfldSaleProductCostPrice As Nullable(Of Decimal), _
	 ByVal intGiftCardID As Nullable(Of Integer), _
	 ByVal strScannedBarcode As String, _
	 ByVal blnIsWeightCalculated As Nullable(Of Boolean), _
	 ByVal intParentSaleProductID As Nullable(Of Integer), _
	 ByVal guidPosKitItemID As Nullable(Of Guid), _
	 ByVal guidPosKitID As Nullable(Of Guid), _
	 ByVal strNotes As String, _
	 ByVal blnIsSpecial As Nullable(Of Boolean), _
	 ByVal decPriceBreakPricePerUnitIncTax As Nullable(Of Decimal), _
	 ByVal decPriceBreakTaxPerItem As Nullable(Of Decimal), _
	 ByVal blnTaxable As Nullable(Of Boolean), _
	 ByVal strProductPLU As String)

		Try
			' Every column except the two keys is overwritten on each call, so callers must pass
			' the current value of any field they are not changing. Partial changes go through the
			' ParamArray overload.
			Dim strSQL As String = "UPDATE [SalesProducts] SET " _
			 & "[fldSaleProductCode] = @fldSaleProductCode, " _
			 & "[fldSaleProductWeight] = @fldSaleProductWeight, " _
			 & "[fldSaleProductPrice] = @fldSaleProductPrice, " _
			 & "[fldSaleProductQuantity] = @fldSaleProductQuantity, " _
			 & "[fldSaleProductDescription] = @fldSaleProductDescription, " _
			 & "[fldSaleProductTax] = @fldSaleProductTax, " _
			 & "[fldSaleProductPriceOrg] = @fldSaleProductPriceOrg, " _
			 & "[fldSaleProductPricePerUnit] = @fldSaleProductPricePerUnit, " _
			 & "[fldSaleProductManualWeight] = @fldSaleProductManualWeight, " _
			 & "[fldSaleProductManualPrice] = @fldSaleProductManualPrice, " _
			 & "[fldSaleProductWeightBased] = @fldSaleProductWeightBased, " _
			 & "[fldSaleProductCostPrice] = @fldSaleProductCostPrice, " _
			 & "[GiftCardID] = @GiftCardID, " _
			 & "[ScannedBarcode] = @ScannedBarcode, " _
			 & "[IsWeightCalculated] = @IsWeightCalculated, " _
			 & "[ParentSaleProductID] = @ParentSaleProductID, " _
			 & "[PosKitItemID] = @PosKitItemID, " _
			 & "[PosKitID] = @PosKitID, " _
			 & "[Notes] = @Notes, " _
			 & "[IsSpecial] = @IsSpecial, " _
			 & "[PriceBreakPricePerUnitIncTax] = @PriceBreakPricePerUnitIncTax, " _
			 & "[PriceBreakTaxPerItem] = @PriceBreakTaxPerItem, " _
			 & "[Taxable] = @Taxable, " _
			 & "[ProductPLU] = @ProductPLU " _
			 & "WHERE [fldSaleID] = @fldSaleID " _
			 & "AND [fldSaleProductID] = @fldSaleProductID"

			' The connection is neither opened nor closed here, so the caller must pass an open
			' connection. No Transaction is set on the command, so it cannot run on a connection
			' that has a pending local transaction.
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				' The timeout is in seconds. If it expires, the SqlException is wrapped by the
				' general handler below.
				cmdToExecute.CommandTimeout = 30

				' The row is matched on both key columns, and the statement never changes either
				' of them.
				cmdToExecute.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
				cmdToExecute.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = intfldSaleProductID
				' A parameter whose Value is Nothing counts as not supplied, so a missing string
				' is sent as DBNull to store NULL. An empty string is stored as an empty string,
				' not NULL.
				If (strfldSaleProductCode Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = strfldSaleProductCode
				End If
				' Money keeps four decimal places, so any finer digits of the weight are not
				' stored. For example, 1.23456 cannot be held exactly.
				cmdToExecute.Parameters.Add("@fldSaleProductWeight", SqlDbType.Money).Value = decfldSaleProductWeight
				cmdToExecute.Parameters.Add("@fldSaleProductPrice", SqlDbType.Money).Value = decfldSaleProductPrice
				cmdToExecute.Parameters.Add("@fldSaleProductQuantity", SqlDbType.Int).Value = intfldSaleProductQuantity
				' Unlike the other string fields, Nothing is not turned into DBNull here, so the
				' description must always be a string.
				cmdToExecute.Parameters.Add("@fldSaleProductDescription", SqlDbType.VarChar).Value = strfldSaleProductDescription
				If Not decfldSaleProductTax.HasValue _
				Then
					cmdToExecute.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = DBNull.Value
				Else
					' Only reached when HasValue is True, so the boxed value sent is a plain
					' Decimal.
					cmdToExecute.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = decfldSaleProductTax
				End If
				If Not decfldSaleProductPriceOrg.HasValue _
				Then
					cmdToExecute.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = decfldSaleProductPriceOrg
				End If
				If Not decfldSaleProductPricePerUnit.HasValue _
				Then
					cmdToExecute.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = decfldSaleProductPricePerUnit
				End If
				If Not blnfldSaleProductManualWeight.HasValue _
				Then
					cmdToExecute.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = blnfldSaleProductManualWeight
				End If
				' This flag is not nullable, so it is always written as 0 or 1 and never as NULL.
				cmdToExecute.Parameters.Add("@fldSaleProductManualPrice", SqlDbType.Bit).Value = blnfldSaleProductManualPrice
				If Not blnfldSaleProductWeightBased.HasValue _
				Then
					cmdToExecute.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = blnfldSaleProductWeightBased
				End If
				If Not decfldSaleProductCostPrice.HasValue Then
					cmdToExecute.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = decfldSaleProductCostPrice
				End If
				If (Not intGiftCardID.HasValue) Then
					cmdToExecute.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
				End If
				If (strScannedBarcode Is Nothing) Then
					cmdToExecute.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = strScannedBarcode
				End If
				If Not blnIsWeightCalculated.HasValue Then
					cmdToExecute.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = blnIsWeightCalculated
				End If
				If Not intParentSaleProductID.HasValue Then
					cmdToExecute.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = intParentSaleProductID
				End If
				If Not guidPosKitItemID.HasValue Then
					cmdToExecute.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = guidPosKitItemID
				End If
				If Not guidPosKitID.HasValue Then
					cmdToExecute.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = guidPosKitID
				End If
				If strNotes Is Nothing Then
					' Notes is sent as NVarChar, so characters outside the server code page are
					' kept. The VarChar fields do not guarantee that.
					cmdToExecute.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = strNotes
				End If
				If Not blnIsSpecial.HasValue Then
					cmdToExecute.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = blnIsSpecial
				End If
				If Not decPriceBreakPricePerUnitIncTax.HasValue Then
					cmdToExecute.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = decPriceBreakPricePerUnitIncTax
				End If
				If Not decPriceBreakTaxPerItem.HasValue Then
					cmdToExecute.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = decPriceBreakTaxPerItem
				End If
				' Product lines pass no value here and store NULL. Only gift card lines set this
				' flag.
				If Not blnTaxable.HasValue Then
					cmdToExecute.Parameters.Add("@Taxable", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@Taxable", SqlDbType.Bit).Value = blnTaxable
				End If
				If (strProductPLU Is Nothing) Then
					cmdToExecute.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = strProductPLU
				End If

				' The affected row count is discarded, so a key pair that matches no row completes
				' without any error.
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch exSQL As Threading.ThreadAbortException
			' Rethrown as is so the abort is not wrapped in ApplicationException by the general
			' handler below.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, and its message is added after the
			' table name.
			Throw New ApplicationException("clsDbSalesProducts.Update: Error updating record in table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub


	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Update an existing row in the database using a DataRow.
	''' </summary>
	''' <param name="drRow">Data table row containing the values to be used to update the database record.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrSalesProducts)

		Try
			' This SET list must stay in step with the one in the first overload and with the
			' field constants when columns are added.
			Dim strSQL As String = "UPDATE [SalesProducts] SET " _
				& "[fldSaleProductCode] = @fldSaleProductCode, " _
				& "[fldSaleProductWeight] = @fldSaleProductWeight, " _
				& "[fldSaleProductPrice] = @fldSaleProductPrice, " _
				& "[fldSaleProductQuantity] = @fldSaleProductQuantity, " _
				& "[fldSaleProductDescription] = @fldSaleProductDescription, " _
				& "[fldSaleProductTax] = @fldSaleProductTax, " _
				& "[fldSaleProductPriceOrg] = @fldSaleProductPriceOrg, " _
				& "[fldSaleProductPricePerUnit] = @fldSaleProductPricePerUnit, " _
				& "[fldSaleProductManualWeight] = @fldSaleProductManualWeight, " _
				& "[fldSaleProductManualPrice] = @fldSaleProductManualPrice, " _
				& "[fldSaleProductWeightBased] = @fldSaleProductWeightBased, " _
				& "[fldSaleProductCostPrice] = @fldSaleProductCostPrice, " _
				& "[GiftCardID] = @GiftCardID, " _
				& "[ScannedBarcode] = @ScannedBarcode, " _
				& "[IsWeightCalculated] = @IsWeightCalculated, " _
				& "[ParentSaleProductID] = @ParentSaleProductID, " _
				& "[PosKitItemID] = @PosKitItemID, " _
				& "[PosKitID] = @PosKitID, " _
				& "[Notes] = @Notes, " _
				& "[IsSpecial] = @IsSpecial, " _
				& "[PriceBreakPricePerUnitIncTax] = @PriceBreakPricePerUnitIncTax, " _
				& "[PriceBreakTaxPerItem] = @PriceBreakTaxPerItem, " _
				& "[Taxable] = @Taxable, " _
			 & "[ProductPLU] = @ProductPLU " _
				& "WHERE [fldSaleID] = @fldSaleID " _
				& "AND [fldSaleProductID] = @fldSaleProductID"
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				' The row values go in without the Nothing-to-DBNull checks of the first overload,
				' so whatever the row holds for a missing value is sent as is.
				cmdToExecute.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
				cmdToExecute.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = drRow(FieldNamefldSaleProductID)
				cmdToExecute.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleProductCode)
				cmdToExecute.Parameters.Add("@fldSaleProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductWeight)
				cmdToExecute.Parameters.Add("@fldSaleProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductPrice)
				cmdToExecute.Parameters.Add("@fldSaleProductQuantity", SqlDbType.Int).Value = drRow(FieldNamefldSaleProductQuantity)
				cmdToExecute.Parameters.Add("@fldSaleProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleProductDescription)
				cmdToExecute.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductTax)
				cmdToExecute.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductPriceOrg)
				cmdToExecute.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductPricePerUnit)
				cmdToExecute.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = drRow(FieldNamefldSaleProductManualWeight)
				cmdToExecute.Parameters.Add("@fldSaleProductManualPrice", SqlDbType.Bit).Value = drRow(FieldNamefldSaleProductManualPrice)
				cmdToExecute.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = drRow(FieldNamefldSaleProductWeightBased)
				cmdToExecute.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductCostPrice)
				cmdToExecute.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
				cmdToExecute.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = drRow(FieldNameScannedBarcode)
				cmdToExecute.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = drRow(FieldNameIsWeightCalculated)
				cmdToExecute.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = drRow(FieldNameParentSaleProductID)
				cmdToExecute.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePosKitItemID)
				cmdToExecute.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePosKitID)
				cmdToExecute.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = drRow(FieldNameNotes)
				cmdToExecute.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = drRow(FieldNameIsSpecial)
				cmdToExecute.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = drRow(FieldNamePriceBreakPricePerUnitIncTax)
				cmdToExecute.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = drRow(FieldNamePriceBreakTaxPerItem)
				cmdToExecute.Parameters.Add("@Taxable", SqlDbType.Bit).Value = drRow(FieldNameTaxable)
				cmdToExecute.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = drRow(FieldNameProductPLU)

				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch exSQL As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesProducts.Update: Error updating record in table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Update an existing row in the database using a list of SQL parameters.
	''' </summary>
	''' <param name="scConnection">SQL Connection to use.</param>
	''' <param name="lngfldSaleID">Key value of record to update.</param>
	''' <param name="intfldSaleProductID">Key value of record to update.</param>
	''' <param name="aspParams">List of SQL parameters containing the values to be used in the SQL command to update the database.</param>
	''' <remarks>Used when only a few fields need to be updated and we don't want to set up all of the variables for unchanged fields.</remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
						  ByVal lngfldSaleID As Long, _
						  ByVal intfldSaleProductID As Integer, _
						  ByVal ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		Dim lstAssignments As New List(Of String)
		Try
			' Construct the list of field names followed by e corresponding parameter name.
			' These will be put into a comma separated list to form up a SQL statement,
			' so that this update function is safe for any list of fields.
			For Each sp As SqlParameter In aspParams
				' The column name is taken from the parameter name, so each parameter must be
				' named "@" plus an exact SalesProducts column name.
				If Not sp.ParameterName.StartsWith("@") Then _
				 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' For example, "@Notes" becomes "[Notes] = @Notes". TrimStart removes every
				' leading "@", so "@@Notes" would also give "[Notes]".
				lstAssignments.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next

			' Create the new SQL statement.
			strSQL = "UPDATE [SalesProducts] SET " _
			 & String.Join(", ", lstAssignments.ToArray) _
			 & " WHERE [fldSaleID] = @fldSaleID" _
				& " AND [fldSaleProductID] = @fldSaleProductID"

			' With no parameters passed, the SET list is empty. The statement is then rejected and
			' the error comes back wrapped in ApplicationException.
			Using cmdToExecute As New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				' Passing a parameter named @fldSaleID or @fldSaleProductID would put two
				' parameters of the same name on the command, next to these key parameters.
				cmdToExecute.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
				cmdToExecute.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = intfldSaleProductID
				' A SqlParameter can belong to only one parameter collection at a time, so the
				' caller's parameters cannot already be attached to another command.
				cmdToExecute.Parameters.AddRange(aspParams)

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch exSQL As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesProducts.Update: Error updating record in table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub

End Class

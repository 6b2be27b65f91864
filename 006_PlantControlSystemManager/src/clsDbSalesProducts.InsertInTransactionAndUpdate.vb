' Writes rows of the SalesProducts table: one insert that runs on the caller's open connection and
' transaction, and three update overloads that each open their own connection from
' modGlobals.Connection.PcsConnectionString. The insert and the row-based update read every value
' from a clsDbSalesProducts.clsDrSalesProducts row through its indexer with the FieldName
' constants. The typed update turns Nothing or an empty Nullable into DBNull itself. The
' ParamArray update builds its SET list from whatever parameters the caller supplies. Each update
' finds its target by the pair fldSaleID and fldSaleProductID, and each method rethrows
' ThreadAbortException unchanged while wrapping any other error in ApplicationException with the
' original as InnerException.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbSalesProducts

#Region " Fieldname Constants "


#End Region	' Fieldname Constants


#Region " Insert "

    ''' <summary>
    ''' Inserts one row including both key columns, fldSaleID and fldSaleProductID, taken from
    ''' drRow, so the caller must have set both key values in the row before calling. The command
    ''' joins stTransaction, so this insert commits or rolls back with the caller's other work. The
    ''' connection must already be open and bound to that transaction, and this method neither opens
    ''' nor closes it.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
       ByVal drRow As clsDbSalesProducts.clsDrSalesProducts)
        Try
            Dim strSqlInsert As String = "INSERT INTO " & _
             "[SalesProducts] ([fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], " & _
             "[fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], " & _
             "[fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], " & _
             "[fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], " & _
             "[GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], " & _
             "[PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], " & _
             "[PriceBreakTaxPerItem], [Taxable], [ProductPLU]) " & _
             "VALUES (@fldSaleID, @fldSaleProductID, @fldSaleProductCode, @fldSaleProductWeight, " & _
             "@fldSaleProductPrice, @fldSaleProductQuantity, @fldSaleProductDescription, @fldSaleProductTax, " & _
             "@fldSaleProductPriceOrg, @fldSaleProductPricePerUnit, @fldSaleProductManualWeight, " & _
             "@fldSaleProductManualPrice, @fldSaleProductWeightBased, @fldSaleProductCostPrice, " & _
             "@GiftCardID, @ScannedBarcode, @IsWeightCalculated, @ParentSaleProductID, " & _
             "@PosKitItemID, @PosKitID, @Notes, @IsSpecial, @PriceBreakPricePerUnitIncTax, " & _
             "@PriceBreakTaxPerItem, @Taxable, @ProductPLU)"

            ' Passing stTransaction to the constructor is required, because SqlClient refuses to
            ' run a command on a connection that has a pending local transaction unless the
            ' command's Transaction is set to it.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlInsert, scConnection, stTransaction)

                ' Thirty seconds matches SqlCommand's default, and every method here sets the same
                ' value explicitly.
                cmdToExecute.CommandTimeout = 30

                ' Each value is taken from the row's indexer as it is and given to the parameter
                ' without conversion. A column holding DBNull in the row is sent as SQL NULL.
                ' Parameters bind by name, so their order here only mirrors the column list for
                ' readability.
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

                ' The affected-row count is discarded. A duplicate key pair or any other
                ' constraint failure surfaces as a SqlException, which the general catch below
                ' wraps.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch exError As System.Threading.ThreadAbortException
            ' Rethrown in its own catch so that a thread abort keeps its type and is not caught
            ' and wrapped by the general handler that follows.
            Throw

        Catch exError As Exception
            ' The wrapper adds the table name and the inner message, and it keeps exError as
            ' InnerException so callers can still reach the SqlException number and details.
            Throw New System.ApplicationException( _
             "clsDbSalesProducts.Insert: Error inserting record to table ""SalesProducts"": " _
             & exError.Message, exError)

        End Try

    End Sub

#End Region	' Insert


#Region " Update "

	''' <summary>
	''' Overwrites every non-key column of the single row matching lngfldSaleID and
	''' intfldSaleProductID. Any argument passed as Nothing, or as an empty Nullable, becomes NULL
	''' in its column, so callers must pass current values for the fields they do not mean to
	''' change. It opens its own connection and therefore commits on its own, outside any
	''' transaction the caller holds.
	''' </summary>
	Friend Shared Sub Update(ByVal lngfldSaleID As Long, ByVal intfldSaleProductID As Integer, _
	 ByVal strfldSaleProductCode As String, ByVal decfldSaleProductWeight As Decimal, _
	 ByVal decfldSaleProductPrice As Decimal, ByVal intfldSaleProductQuantity As Integer, _
	 ByVal strfldSaleProductDescription As String, ByVal decfldSaleProductTax As Nullable(Of Decimal), _
	 ByVal decfldSaleProductPriceOrg As Nullable(Of Decimal), _
	 ByVal decfldSaleProductPricePerUnit As Nullable(Of Decimal), ByVal blnfldSaleProductManualWeight As Nullable(Of Boolean), _
	 ByVal blnfldSaleProductManualPrice As Boolean, ByVal blnfldSaleProductWeightBased As Nullable(Of Boolean), _
	 ByVal decfldSaleProductCostPrice As Nullable(Of Decimal), _
   ByVal intGiftCardID As Nullable(Of Integer), ByVal strScannedBarcode As String, _
   ByVal blnIsWeightCalculated As Nullable(Of Boolean), ByVal intParentSaleProductID As Nullable(Of Integer), _
   ByVal guidPosKitItemID As Nullable(Of System.Guid), ByVal guidPosKitID As Nullable(Of System.Guid), _
   ByVal strNotes As String, ByVal blnIsSpecial As Nullable(Of Boolean), _
   ByVal decPriceBreakPricePerUnitIncTax As Nullable(Of Decimal), ByVal decPriceBreakTaxPerItem As Nullable(Of Decimal), _
   ByVal blnTaxable As Nullable(Of Boolean), ByVal strProductPLU As String)
		Try

			' The SET list covers every column the insert writes except the two key columns, which
			' appear only in the WHERE clause and so are never changed by this statement.
			Dim strSqlUpdate As String = "UPDATE [SalesProducts] SET [fldSaleProductCode] = @fldSaleProductCode, " & _
			 "[fldSaleProductWeight] = @fldSaleProductWeight, [fldSaleProductPrice] = @fldSaleProductPrice, " & _
       "[fldSaleProductQuantity] = @fldSaleProductQuantity, [fldSaleProductDescription] = @fldSaleProductDescription, " & _
       "[fldSaleProductTax] = @fldSaleProductTax, [fldSaleProductPriceOrg] = @fldSaleProductPriceOrg, " & _
       "[fldSaleProductPricePerUnit] = @fldSaleProductPricePerUnit, " & _
			 "[fldSaleProductManualWeight] = @fldSaleProductManualWeight, [fldSaleProductManualPrice] = @fldSaleProductManualPrice, " & _
			 "[fldSaleProductWeightBased] = @fldSaleProductWeightBased, [fldSaleProductCostPrice] = @fldSaleProductCostPrice, " & _
       "[GiftCardID] = @GiftCardID, [ScannedBarcode] = @ScannedBarcode, [IsWeightCalculated] = @IsWeightCalculated, " & _
       "[ParentSaleProductID] = @ParentSaleProductID, [PosKitItemID] = @PosKitItemID, [PosKitID] = @PosKitID, " & _
       "[Notes] = @Notes, [IsSpecial] = @IsSpecial, " & _
       "[PriceBreakPricePerUnitIncTax] = @PriceBreakPricePerUnitIncTax, [PriceBreakTaxPerItem] = @PriceBreakTaxPerItem, " & _
       "[Taxable] = @Taxable, [ProductPLU] = @ProductPLU " & _
       "WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"

			Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()

				Using cmdToExecute As SqlCommand = New SqlCommand(strSqlUpdate, cn)

					cmdToExecute.CommandTimeout = 30

					cmdToExecute.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
					cmdToExecute.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = intfldSaleProductID
					' Nothing is replaced with DBNull.Value because SqlClient does not send a
					' parameter whose Value is Nothing, and SQL Server then rejects the query for
					' a parameter that was not supplied.
					If strfldSaleProductCode Is Nothing Then
						cmdToExecute.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = strfldSaleProductCode
					End If
					cmdToExecute.Parameters.Add("@fldSaleProductWeight", SqlDbType.Money).Value = decfldSaleProductWeight
					cmdToExecute.Parameters.Add("@fldSaleProductPrice", SqlDbType.Money).Value = decfldSaleProductPrice
					cmdToExecute.Parameters.Add("@fldSaleProductQuantity", SqlDbType.Int).Value = intfldSaleProductQuantity
					' The description is assigned directly with no Nothing check, so callers must
					' pass a string here, even an empty one.
					cmdToExecute.Parameters.Add("@fldSaleProductDescription", SqlDbType.VarChar).Value = strfldSaleProductDescription
					' An empty Nullable becomes NULL, and otherwise .Value unwraps it to a plain
					' Decimal. For example, Nothing stores NULL in fldSaleProductTax, while 1.5D
					' stores 1.5000, since money keeps four decimal places.
					If Not decfldSaleProductTax.HasValue Then
						cmdToExecute.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = decfldSaleProductTax.Value
					End If
					If Not decfldSaleProductPriceOrg.HasValue Then
						cmdToExecute.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = decfldSaleProductPriceOrg.Value
					End If
					If Not decfldSaleProductPricePerUnit.HasValue Then
						cmdToExecute.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = decfldSaleProductPricePerUnit.Value
					End If
					If Not blnfldSaleProductManualWeight.HasValue Then
						cmdToExecute.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = blnfldSaleProductManualWeight.Value
					End If
					' The manual-price flag is a plain Boolean, so this overload always writes
					' True or False to that column and never NULL.
					cmdToExecute.Parameters.Add("@fldSaleProductManualPrice", SqlDbType.Bit).Value = blnfldSaleProductManualPrice
					If Not blnfldSaleProductWeightBased.HasValue Then
						cmdToExecute.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = blnfldSaleProductWeightBased.Value
					End If
					If Not decfldSaleProductCostPrice.HasValue Then
						cmdToExecute.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = decfldSaleProductCostPrice.Value
          End If
          ' From here on the optional arguments are tested with Is Nothing rather than HasValue,
          ' which for a Nullable means the same thing. Assigning the Nullable itself, without
          ' .Value, boxes it to its underlying Integer, Boolean, Guid or Decimal, so the parameter
          ' still receives a plain value.
          If intGiftCardID Is Nothing Then
            cmdToExecute.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = DBNull.Value
          Else
            cmdToExecute.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
          End If
          If strScannedBarcode Is Nothing Then
            cmdToExecute.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = DBNull.Value
          Else
            cmdToExecute.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = strScannedBarcode
          End If
          If Not blnIsWeightCalculated.HasValue Then
            cmdToExecute.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = DBNull.Value
          Else
            cmdToExecute.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = blnIsWeightCalculated
          End If
          If intParentSaleProductID Is Nothing Then
            cmdToExecute.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = DBNull.Value
          Else
            cmdToExecute.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = intParentSaleProductID
          End If
          ' Both kit identifiers are sent as UniqueIdentifier, so a Guid argument is stored
          ' unchanged, and Nothing leaves the row without a kit link.
          If guidPosKitItemID Is Nothing Then
            cmdToExecute.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
          Else
            cmdToExecute.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = guidPosKitItemID
          End If
          If guidPosKitID Is Nothing Then
            cmdToExecute.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
          Else
            cmdToExecute.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = guidPosKitID
          End If
          ' Notes is the only text column sent as NVarChar. The code, description, barcode and PLU
          ' strings go as VarChar, which converts them to the database's code page.
          If strNotes Is Nothing Then
            cmdToExecute.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = DBNull.Value
          Else
            cmdToExecute.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = strNotes
          End If
          If blnIsSpecial Is Nothing Then
            cmdToExecute.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = DBNull.Value
          Else
            cmdToExecute.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = blnIsSpecial
          End If
          If decPriceBreakPricePerUnitIncTax Is Nothing Then
            cmdToExecute.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = DBNull.Value
          Else
            cmdToExecute.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = decPriceBreakPricePerUnitIncTax
          End If
          If decPriceBreakTaxPerItem Is Nothing Then
            cmdToExecute.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = DBNull.Value
          Else
            cmdToExecute.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = decPriceBreakTaxPerItem
          End If
          If blnTaxable Is Nothing Then
            cmdToExecute.Parameters.Add("@Taxable", SqlDbType.Bit).Value = DBNull.Value
          Else
            cmdToExecute.Parameters.Add("@Taxable", SqlDbType.Bit).Value = blnTaxable
          End If
          If strProductPLU Is Nothing Then
            cmdToExecute.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = DBNull.Value
          Else
            cmdToExecute.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = strProductPLU
          End If


          ' The number of affected rows is not checked. A key pair that matches no row therefore
          ' updates nothing and raises no error.
          cmdToExecute.ExecuteNonQuery()
				End Using
				' Closing here is redundant with the End Using that follows, because disposing a
				' SqlConnection also closes it. Calling both is harmless.
				cn.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbSalesProducts.Update: Error " & _
			 "updating record in table ""SalesProducts"": " & exError.Message, exError)
		End Try
	End Sub
	''' <summary>
	''' Runs the same full-column UPDATE as the typed overload, but takes every value and both keys
	''' from drRow, the way InsertManualKeys does. Empty columns must already hold DBNull in the
	''' row. Like the typed overload, it uses its own connection and commits independently of any
	''' transaction the caller has open.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDbSalesProducts.clsDrSalesProducts)
		Try

			Dim strSqlUpdate As String = "UPDATE [SalesProducts] SET [fldSaleProductCode] = @fldSaleProductCode, " & _
			 "[fldSaleProductWeight] = @fldSaleProductWeight, [fldSaleProductPrice] = @fldSaleProductPrice, " & _
       "[fldSaleProductQuantity] = @fldSaleProductQuantity, [fldSaleProductDescription] = @fldSaleProductDescription, " & _
       "[fldSaleProductTax] = @fldSaleProductTax, [fldSaleProductPriceOrg] = @fldSaleProductPriceOrg, " & _
       "[fldSaleProductPricePerUnit] = @fldSaleProductPricePerUnit, " & _
			 "[fldSaleProductManualWeight] = @fldSaleProductManualWeight, [fldSaleProductManualPrice] = @fldSaleProductManualPrice, " & _
			 "[fldSaleProductWeightBased] = @fldSaleProductWeightBased, [fldSaleProductCostPrice] = @fldSaleProductCostPrice, " & _
       "[GiftCardID] = @GiftCardID, [ScannedBarcode] = @ScannedBarcode, [IsWeightCalculated] = @IsWeightCalculated, " & _
       "[ParentSaleProductID] = @ParentSaleProductID, [PosKitItemID] = @PosKitItemID, [PosKitID] = @PosKitID, " & _
       "[Notes] = @Notes, [IsSpecial] = @IsSpecial, " & _
       "[PriceBreakPricePerUnitIncTax] = @PriceBreakPricePerUnitIncTax, [PriceBreakTaxPerItem] = @PriceBreakTaxPerItem, " & _
       "[Taxable] = @Taxable, [ProductPLU] = @ProductPLU " & _
       "WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"

			Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()

				Using cmdToExecute As SqlCommand = New SqlCommand(strSqlUpdate, cn)

					cmdToExecute.CommandTimeout = 30

					' Both key parameters come from the row. If the key values in drRow are
					' changed, the statement therefore targets a different record instead of
					' renaming the key of the original one.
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
				cn.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			Throw New System.ApplicationException("clsDbSalesProducts.Update: Error " & _
			 "updating record in table ""SalesProducts"": " & exError.Message, exError)
		End Try
	End Sub
	Friend Shared Sub Update(ByVal lngfldSaleID As Long, ByVal intfldSaleProductID As Integer, _
	 ByVal ParamArray aspParams As SqlParameter())
		Dim lstrParamNames As New System.Collections.Generic.List(Of String)
		Dim strSqlUpdate As String
		Try
			For Each spParam As SqlParameter In aspParams
				' Every name is checked before any SQL is built. The exception thrown here is
				' inside the Try, so the catch below wraps it again, and callers see the '@'
				' message nested within the generic update message.
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing " & _
					 "leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' TrimStart removes every leading '@' character, not just one. A name such as
					' @@x would therefore map to column [x] while the placeholder stays @@x.
					lstrParamNames.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & _
					 "] = " & spParam.ParameterName)
				End If
			Next
			' With no parameters the SET list is empty and the statement reads SET followed
			' directly by WHERE. SQL Server rejects that as a syntax error, which is then wrapped
			' like any other failure.
			strSqlUpdate = "UPDATE [SalesProducts] SET " & String.Join(", ", lstrParamNames.ToArray) & _
			 " WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"
			Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSqlUpdate, cn)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
					cmdToExecute.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = intfldSaleProductID
					' AddRange attaches the caller's own SqlParameter objects to this command.
					' SqlClient will not add a parameter that another command's collection already
					' holds, so each call needs newly created parameters rather than ones reused
					' from an earlier command.
					cmdToExecute.Parameters.AddRange(aspParams)
					cmdToExecute.ExecuteNonQuery()
				End Using
				cn.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As System.Exception
			' Uses the same message prefix as the other overloads, so the text does not say which
			' Update overload failed. The InnerException and its stack trace identify it.
			Throw New System.ApplicationException("clsDbSalesProducts.Update: Error " & _
			 "updating record in table ""SalesProducts"": " & exError.Message, exError)
		End Try
	End Sub

#End Region	' Update


End Class

' Writes one row to the SalesProducts table through three entry points that share the same
' 26-column parameterised INSERT statement. The two Insert overloads take each column as a typed
' argument and turn Nothing strings and empty Nullable values into DBNull.Value. InsertManualKeys
' instead copies every value straight from a row object, looked up by the field-name constants.
' The two Insert overloads differ only in whether the command is bound to a caller-supplied
' SqlTransaction. None of the methods opens or closes the connection; the caller passes an open
' SqlConnection and keeps it, and only the command is disposed here. Any failure other than a
' thread abort reaches the caller as an ApplicationException wrapping the original exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesProducts

#Region "Field Names"

#End Region

 ''' <summary>
 ''' Inserts one sale-product row on the given connection with no transaction bound to the command.
 ''' The connection must already be open, because ExecuteNonQuery does not open it. String and
 ''' Nullable arguments may be empty and become SQL NULL. The plain value-type arguments (sale ID,
 ''' product ID, weight, price, quantity and the manual-price flag) are always written as given, so
 ''' this overload can never store NULL in those columns.
 ''' </summary>
 Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                          ByVal lngfldSaleID As Long, _
                          ByVal intfldSaleProductID As Int32, _
                          ByVal strfldSaleProductCode As String, _
                          ByVal decfldSaleProductWeight As Decimal, _
                          ByVal decfldSaleProductPrice As Decimal, _
                          ByVal intfldSaleProductQuantity As Int32, _
                          ByVal strfldSaleProductDescription As String, _
                          ByVal decfldSaleProductTax As Nullable(Of Decimal), _
                          ByVal decfldSaleProductPriceOrg As Nullable(Of Decimal), _
                          ByVal decfldSaleProductPricePerUnit As Nullable(Of Decimal), _
                          ByVal blnfldSaleProductManualWeight As Nullable(Of Boolean), _
                          ByVal blnfldSaleProductManualPrice As Boolean, _
                          ByVal blnfldSaleProductWeightBased As Nullable(Of Boolean), _
                          ByVal decfldSaleProductCostPrice As Nullable(Of Decimal), _
                          ByVal intGiftCardID As Nullable(Of Int32), _
                          ByVal strScannedBarcode As String, _
                          ByVal blnIsWeightCalculated As Nullable(Of Boolean), _
                          ByVal intParentSaleProductID As Nullable(Of Int32), _
                          ByVal guidPosKitItemID As Nullable(Of Guid), _
                          ByVal guidPosKitID As Nullable(Of Guid), _
                          ByVal strNotes As String, _
                          ByVal blnIsSpecial As Nullable(Of Boolean), _
                          ByVal decPriceBreakPricePerUnitIncTax As Nullable(Of Decimal), _
                          ByVal decPriceBreakTaxPerItem As Nullable(Of Decimal), _
                          ByVal blnTaxable As Nullable(Of Boolean), _
                          ByVal strProductPLU As String)
  ' Building the command and binding the parameters also sit inside the Try, so any failure in
  ' them is reported with the table name attached.
  Try

   ' The column list and the VALUES list must stay in the same order, with one placeholder per
   ' column. Adding a column means adding it to both lists and adding a matching parameter below,
   ' then repeating the change in the other two methods, which hold copies of this text. Values
   ' are never concatenated into the SQL, so a description containing a quote is sent as data and
   ' is not parsed as SQL.
   Dim strSQL As String = "" & _
     "INSERT INTO [SalesProducts] (" & _
     "[fldSaleID], " & _
     "[fldSaleProductID], " & _
     "[fldSaleProductCode], " & _
     "[fldSaleProductWeight], " & _
     "[fldSaleProductPrice], " & _
     "[fldSaleProductQuantity], " & _
     "[fldSaleProductDescription], " & _
     "[fldSaleProductTax], " & _
     "[fldSaleProductPriceOrg], " & _
     "[fldSaleProductPricePerUnit], " & _
     "[fldSaleProductManualWeight], " & _
     "[fldSaleProductManualPrice], " & _
     "[fldSaleProductWeightBased], " & _
     "[fldSaleProductCostPrice], " & _
     "[GiftCardID], " & _
     "[ScannedBarcode], " & _
     "[IsWeightCalculated], " & _
     "[ParentSaleProductID], " & _
     "[PosKitItemID], " & _
     "[PosKitID], " & _
     "[Notes], " & _
     "[IsSpecial], " & _
     "[PriceBreakPricePerUnitIncTax], " & _
     "[PriceBreakTaxPerItem], " & _
     "[Taxable], " & _
     "[ProductPLU]" & _
     ") VALUES (" & _
     "@fldSaleID, " & _
     "@fldSaleProductID, " & _
     "@fldSaleProductCode, " & _
     "@fldSaleProductWeight, " & _
     "@fldSaleProductPrice, " & _
     "@fldSaleProductQuantity, " & _
     "@fldSaleProductDescription, " & _
     "@fldSaleProductTax, " & _
     "@fldSaleProductPriceOrg, " & _
     "@fldSaleProductPricePerUnit, " & _
     "@fldSaleProductManualWeight, " & _
     "@fldSaleProductManualPrice, " & _
     "@fldSaleProductWeightBased, " & _
     "@fldSaleProductCostPrice, " & _
     "@GiftCardID, " & _
     "@ScannedBarcode, " & _
     "@IsWeightCalculated, " & _
     "@ParentSaleProductID, " & _
     "@PosKitItemID, " & _
     "@PosKitID, " & _
     "@Notes, " & _
     "@IsSpecial, " & _
     "@PriceBreakPricePerUnitIncTax, " & _
     "@PriceBreakTaxPerItem, " & _
     "@Taxable, " & _
     "@ProductPLU" & _
     ")"

   ' The Using disposes only the command, including when an exception is thrown. The connection
   ' stays open for the caller, for example to insert the next line of the same sale.
   Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

    ' Limits the statement to 30 seconds. If the insert waits longer, for instance behind a lock
    ' held by another session, SqlClient raises a timeout exception, and the Catch below wraps it.
    scCommand.CommandTimeout = 30

    ' fldSaleID
    scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID

    ' fldSaleProductID
    scCommand.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = intfldSaleProductID

    ' fldSaleProductCode
    If strfldSaleProductCode Is Nothing Then
     ' SqlClient treats a parameter whose Value is Nothing as not supplied and fails the
     ' statement, so a Nothing code is sent as DBNull.Value to store SQL NULL. An empty string ""
     ' is not Nothing and is stored as an empty string, not NULL.
     scCommand.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = DBNull.Value
    Else
     ' No length is given for the VarChar parameter, so SqlClient sizes it from the string's
     ' length.
     scCommand.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = strfldSaleProductCode
    End If

    ' fldSaleProductWeight
    scCommand.Parameters.Add("@fldSaleProductWeight", SqlDbType.Money).Value = decfldSaleProductWeight

    ' fldSaleProductPrice
    scCommand.Parameters.Add("@fldSaleProductPrice", SqlDbType.Money).Value = decfldSaleProductPrice

    ' fldSaleProductQuantity
    scCommand.Parameters.Add("@fldSaleProductQuantity", SqlDbType.Int).Value = intfldSaleProductQuantity

    ' fldSaleProductDescription
    scCommand.Parameters.Add("@fldSaleProductDescription", SqlDbType.VarChar).Value = strfldSaleProductDescription

    ' fldSaleProductTax
    If decfldSaleProductTax.HasValue = False Then
     ' A tax amount the caller left empty is stored as NULL rather than 0, so a missing tax stays
     ' distinguishable from a tax of zero.
     scCommand.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = DBNull.Value
    Else
     ' Assigning the Nullable to the Object-typed Value boxes the underlying Decimal, so the
     ' parameter receives a plain Decimal. Money keeps four decimal places; for example 1.99 is
     ' stored as 1.9900.
     scCommand.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = decfldSaleProductTax
    End If

    ' fldSaleProductPriceOrg
    If decfldSaleProductPriceOrg.HasValue = False Then
     ' An empty original price becomes NULL; nothing here fills it from the price argument.
     scCommand.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = decfldSaleProductPriceOrg
    End If

    ' fldSaleProductPricePerUnit
    If decfldSaleProductPricePerUnit.HasValue = False Then
     ' Price, per-unit price, weight and quantity are written independently. Nothing here checks
     ' that the price equals the per-unit price times the quantity or weight.
     scCommand.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = decfldSaleProductPricePerUnit
    End If

    ' fldSaleProductManualWeight
    If blnfldSaleProductManualWeight.HasValue = False Then
     ' The manual-weight flag is three-state: True is stored as 1, False as 0 and an empty value
     ' as NULL. The manual-price flag below is a plain Boolean, so it is always 0 or 1.
     scCommand.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = blnfldSaleProductManualWeight
    End If

    ' fldSaleProductManualPrice
    scCommand.Parameters.Add("@fldSaleProductManualPrice", SqlDbType.Bit).Value = blnfldSaleProductManualPrice

    ' fldSaleProductWeightBased
    If blnfldSaleProductWeightBased.HasValue = False Then
     ' The weight-based flag uses the same three-state mapping: empty becomes NULL, True becomes 1
     ' and False becomes 0.
     scCommand.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = blnfldSaleProductWeightBased
    End If

    ' fldSaleProductCostPrice
    If decfldSaleProductCostPrice.HasValue = False Then
     ' An empty cost price becomes NULL, so a missing cost is not recorded as a zero cost.
     scCommand.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = decfldSaleProductCostPrice
    End If

    ' GiftCardID
    If intGiftCardID.HasValue = False Then
     ' Only an empty Nullable becomes NULL. A supplied value is stored as it is, so intGiftCardID
     ' = 0 stores 0, not NULL.
     scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
    End If

    ' ScannedBarcode
    If strScannedBarcode Is Nothing Then
     ' Same rule as the product code: Nothing becomes NULL, while "" is stored as an empty string.
     scCommand.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = strScannedBarcode
    End If

    ' IsWeightCalculated
    If blnIsWeightCalculated.HasValue = False Then
     ' Three-state like the other Nullable flags; an empty value is stored as NULL, not False.
     scCommand.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = blnIsWeightCalculated
    End If

    ' ParentSaleProductID
    If intParentSaleProductID.HasValue = False Then
     ' An empty parent ID becomes NULL. A supplied ID is not checked here against any existing
     ' row; any such check is left to the database.
     scCommand.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = intParentSaleProductID
    End If

    ' PosKitItemID
    If guidPosKitItemID.HasValue = False Then
     ' An empty Nullable(Of Guid) becomes NULL in the uniqueidentifier column; a supplied Guid is
     ' sent as it is.
     scCommand.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = guidPosKitItemID
    End If

    ' PosKitID
    If guidPosKitID.HasValue = False Then
     ' Mapped independently of PosKitItemID. Nothing here requires both kit IDs to be set, or both
     ' to be empty.
     scCommand.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = guidPosKitID
    End If

    ' Notes
    If strNotes Is Nothing Then
     ' Notes is the only string sent as NVarChar, so its Unicode characters reach the server
     ' intact. The VarChar parameters are converted to the column's code page, where characters
     ' outside that code page may be replaced.
     scCommand.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = strNotes
    End If

    ' IsSpecial
    If blnIsSpecial.HasValue = False Then
     ' Three-state: True becomes 1, False becomes 0 and an empty value becomes NULL.
     scCommand.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = blnIsSpecial
    End If

    ' PriceBreakPricePerUnitIncTax
    If decPriceBreakPricePerUnitIncTax.HasValue = False Then
     ' An empty price-break unit price becomes NULL. It is stored apart from
     ' fldSaleProductPricePerUnit, and the code never compares the two.
     scCommand.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = decPriceBreakPricePerUnitIncTax
    End If

    ' PriceBreakTaxPerItem
    If decPriceBreakTaxPerItem.HasValue = False Then
     ' An empty price-break tax becomes NULL, so it is not confused with a tax of 0 per item.
     scCommand.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = decPriceBreakTaxPerItem
    End If

    ' Taxable
    If blnTaxable.HasValue = False Then
     ' An empty taxable flag is stored as NULL, not as False; readers of the column have to allow
     ' for three states.
     scCommand.Parameters.Add("@Taxable", SqlDbType.Bit).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@Taxable", SqlDbType.Bit).Value = blnTaxable
    End If

    ' ProductPLU
    If strProductPLU Is Nothing Then
     ' Nothing becomes NULL; "" is stored as an empty string.
     scCommand.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = strProductPLU
    End If

    ' Runs the insert and discards the returned row count, so the method returns normally whenever
    ' the server raises no error. A closed connection, or a connection with a pending local
    ' transaction, makes SqlClient throw InvalidOperationException here, because this command has
    ' no Transaction; use the overload that takes stTransaction in that case.
    scCommand.ExecuteNonQuery()

   End Using

  Catch ex As System.Threading.ThreadAbortException
   ' Rethrows the thread abort unchanged so it is not wrapped as an ApplicationException. The
   ' runtime re-raises a thread abort at the end of a catch block anyway, so wrapping it would
   ' only hide its type.
   Throw

  Catch ex As Exception
   ' Any other failure is wrapped with the table name and the original message. The original stays
   ' as InnerException, so details such as a SqlException error number remain reachable. For
   ' example, a duplicate-key error reaches the caller as an ApplicationException whose
   ' InnerException is the SqlException.
   Throw New System.ApplicationException("clsDbSalesProducts.Insert: Error inserting record to table ""SalesProducts"": " & ex.Message, ex)

  End Try
 End Sub

 ''' <summary>
 ''' Inserts a row whose 26 values are all read from drRow, each by its field-name constant. Unlike
 ''' Insert, nothing here converts Nothing to DBNull.Value, so drRow must already hold DBNull.Value
 ''' for every empty column; a Nothing value would be treated by SqlClient as a missing parameter
 ''' and the insert would fail. The connection must be open and must have no pending transaction,
 ''' because no transaction is bound to the command.
 ''' </summary>
 Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                   ByVal drRow As clsDbSalesProducts.clsDrSalesProducts)
  ' Reading values from drRow also happens inside the Try, so an exception raised while reading a
  ' field is wrapped the same way as a database error.
  Try

   ' Same statement text as in both Insert overloads; all three copies must be kept in step with
   ' each other and with the parameter names below.
   Dim strSQL As String = "" & _
     "INSERT INTO [SalesProducts] (" & _
     "[fldSaleID], " & _
     "[fldSaleProductID], " & _
     "[fldSaleProductCode], " & _
     "[fldSaleProductWeight], " & _
     "[fldSaleProductPrice], " & _
     "[fldSaleProductQuantity], " & _
     "[fldSaleProductDescription], " & _
     "[fldSaleProductTax], " & _
     "[fldSaleProductPriceOrg], " & _
     "[fldSaleProductPricePerUnit], " & _
     "[fldSaleProductManualWeight], " & _
     "[fldSaleProductManualPrice], " & _
     "[fldSaleProductWeightBased], " & _
     "[fldSaleProductCostPrice], " & _
     "[GiftCardID], " & _
     "[ScannedBarcode], " & _
     "[IsWeightCalculated], " & _
     "[ParentSaleProductID], " & _
     "[PosKitItemID], " & _
     "[PosKitID], " & _
     "[Notes], " & _
     "[IsSpecial], " & _
     "[PriceBreakPricePerUnitIncTax], " & _
     "[PriceBreakTaxPerItem], " & _
     "[Taxable], " & _
     "[ProductPLU]" & _
     ") VALUES (" & _
     "@fldSaleID, " & _
     "@fldSaleProductID, " & _
     "@fldSaleProductCode, " & _
     "@fldSaleProductWeight, " & _
     "@fldSaleProductPrice, " & _
     "@fldSaleProductQuantity, " & _
     "@fldSaleProductDescription, " & _
     "@fldSaleProductTax, " & _
     "@fldSaleProductPriceOrg, " & _
     "@fldSaleProductPricePerUnit, " & _
     "@fldSaleProductManualWeight, " & _
     "@fldSaleProductManualPrice, " & _
     "@fldSaleProductWeightBased, " & _
     "@fldSaleProductCostPrice, " & _
     "@GiftCardID, " & _
     "@ScannedBarcode, " & _
     "@IsWeightCalculated, " & _
     "@ParentSaleProductID, " & _
     "@PosKitItemID, " & _
     "@PosKitID, " & _
     "@Notes, " & _
     "@IsSpecial, " & _
     "@PriceBreakPricePerUnitIncTax, " & _
     "@PriceBreakTaxPerItem, " & _
     "@Taxable, " & _
     "@ProductPLU" & _
     ")"

   ' The command is bound to the connection only, with the same ownership as in Insert: only the
   ' command is disposed.
   Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

    ' Same 30-second limit as the other two methods.
    scCommand.CommandTimeout = 30

    ' fldSaleID
    scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
    ' fldSaleProductID
    scCommand.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = drRow(FieldNamefldSaleProductID)
    ' fldSaleProductCode
    scCommand.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleProductCode)
    ' fldSaleProductWeight
    scCommand.Parameters.Add("@fldSaleProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductWeight)
    ' fldSaleProductPrice
    scCommand.Parameters.Add("@fldSaleProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductPrice)
    ' fldSaleProductQuantity
    scCommand.Parameters.Add("@fldSaleProductQuantity", SqlDbType.Int).Value = drRow(FieldNamefldSaleProductQuantity)
    ' fldSaleProductDescription
    scCommand.Parameters.Add("@fldSaleProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleProductDescription)
    ' fldSaleProductTax
    scCommand.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductTax)
    ' fldSaleProductPriceOrg
    scCommand.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductPriceOrg)
    ' fldSaleProductPricePerUnit
    scCommand.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductPricePerUnit)
    ' fldSaleProductManualWeight
    scCommand.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = drRow(FieldNamefldSaleProductManualWeight)
    ' fldSaleProductManualPrice
    scCommand.Parameters.Add("@fldSaleProductManualPrice", SqlDbType.Bit).Value = drRow(FieldNamefldSaleProductManualPrice)
    ' fldSaleProductWeightBased
    scCommand.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = drRow(FieldNamefldSaleProductWeightBased)
    ' fldSaleProductCostPrice
    scCommand.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductCostPrice)
    ' GiftCardID
    scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
    ' ScannedBarcode
    scCommand.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = drRow(FieldNameScannedBarcode)
    ' IsWeightCalculated
    scCommand.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = drRow(FieldNameIsWeightCalculated)
    ' ParentSaleProductID
    scCommand.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = drRow(FieldNameParentSaleProductID)
    ' PosKitItemID
    scCommand.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePosKitItemID)
    ' PosKitID
    scCommand.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePosKitID)
    ' Notes
    scCommand.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = drRow(FieldNameNotes)
    ' IsSpecial
    scCommand.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = drRow(FieldNameIsSpecial)
    ' PriceBreakPricePerUnitIncTax
    scCommand.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = drRow(FieldNamePriceBreakPricePerUnitIncTax)
    ' PriceBreakTaxPerItem
    scCommand.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = drRow(FieldNamePriceBreakTaxPerItem)
    ' Taxable
    scCommand.Parameters.Add("@Taxable", SqlDbType.Bit).Value = drRow(FieldNameTaxable)
    ' ProductPLU
    scCommand.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = drRow(FieldNameProductPLU)

    ' Each parameter's SqlDbType decides how the server receives the value read from drRow; for
    ' example, a Boolean sent as Bit is stored as 1 or 0.
    scCommand.ExecuteNonQuery()

   End Using

  Catch ex As System.Threading.ThreadAbortException
   ' The thread abort passes through unwrapped, as in Insert.
   Throw

  Catch ex As Exception
   ' Wrapped with the same message text as Insert, keeping the original exception as
   ' InnerException.
   Throw New System.ApplicationException("clsDbSalesProducts.Insert: Error inserting record to table ""SalesProducts"": " & ex.Message, ex)

  End Try
 End Sub

 ''' <summary>
 ''' Same as the first Insert, but the command runs inside stTransaction, so the row commits or
 ''' rolls back together with the caller's other work, such as the other lines of one sale.
 ''' stTransaction must belong to scConnection. Commit and rollback are left to the caller; a
 ''' failure here only throws and does not roll anything back.
 ''' </summary>
 Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                          ByVal stTransaction As SqlClient.SqlTransaction, _
                          ByVal lngfldSaleID As Long, _
                          ByVal intfldSaleProductID As Int32, _
                          ByVal strfldSaleProductCode As String, _
                          ByVal decfldSaleProductWeight As Decimal, _
                          ByVal decfldSaleProductPrice As Decimal, _
                          ByVal intfldSaleProductQuantity As Int32, _
                          ByVal strfldSaleProductDescription As String, _
                          ByVal decfldSaleProductTax As Nullable(Of Decimal), _
                          ByVal decfldSaleProductPriceOrg As Nullable(Of Decimal), _
                          ByVal decfldSaleProductPricePerUnit As Nullable(Of Decimal), _
                          ByVal blnfldSaleProductManualWeight As Nullable(Of Boolean), _
                          ByVal blnfldSaleProductManualPrice As Boolean, _
                          ByVal blnfldSaleProductWeightBased As Nullable(Of Boolean), _
                          ByVal decfldSaleProductCostPrice As Nullable(Of Decimal), _
                          ByVal intGiftCardID As Nullable(Of Int32), _
                          ByVal strScannedBarcode As String, _
                          ByVal blnIsWeightCalculated As Nullable(Of Boolean), _
                          ByVal intParentSaleProductID As Nullable(Of Int32), _
                          ByVal guidPosKitItemID As Nullable(Of Guid), _
                          ByVal guidPosKitID As Nullable(Of Guid), _
                          ByVal strNotes As String, _
                          ByVal blnIsSpecial As Nullable(Of Boolean), _
                          ByVal decPriceBreakPricePerUnitIncTax As Nullable(Of Decimal), _
                          ByVal decPriceBreakTaxPerItem As Nullable(Of Decimal), _
                          ByVal blnTaxable As Nullable(Of Boolean), _
                          ByVal strProductPLU As String)
  ' As in the other methods, everything that can fail is covered so that errors arrive wrapped.
  Try

   ' Identical statement text; a change to the columns must be made in all three methods.
   Dim strSQL As String = "" & _
     "INSERT INTO [SalesProducts] (" & _
     "[fldSaleID], " & _
     "[fldSaleProductID], " & _
     "[fldSaleProductCode], " & _
     "[fldSaleProductWeight], " & _
     "[fldSaleProductPrice], " & _
     "[fldSaleProductQuantity], " & _
     "[fldSaleProductDescription], " & _
     "[fldSaleProductTax], " & _
     "[fldSaleProductPriceOrg], " & _
     "[fldSaleProductPricePerUnit], " & _
     "[fldSaleProductManualWeight], " & _
     "[fldSaleProductManualPrice], " & _
     "[fldSaleProductWeightBased], " & _
     "[fldSaleProductCostPrice], " & _
     "[GiftCardID], " & _
     "[ScannedBarcode], " & _
     "[IsWeightCalculated], " & _
     "[ParentSaleProductID], " & _
     "[PosKitItemID], " & _
     "[PosKitID], " & _
     "[Notes], " & _
     "[IsSpecial], " & _
     "[PriceBreakPricePerUnitIncTax], " & _
     "[PriceBreakTaxPerItem], " & _
     "[Taxable], " & _
     "[ProductPLU]" & _
     ") VALUES (" & _
     "@fldSaleID, " & _
     "@fldSaleProductID, " & _
     "@fldSaleProductCode, " & _
     "@fldSaleProductWeight, " & _
     "@fldSaleProductPrice, " & _
     "@fldSaleProductQuantity, " & _
     "@fldSaleProductDescription, " & _
     "@fldSaleProductTax, " & _
     "@fldSaleProductPriceOrg, " & _
     "@fldSaleProductPricePerUnit, " & _
     "@fldSaleProductManualWeight, " & _
     "@fldSaleProductManualPrice, " & _
     "@fldSaleProductWeightBased, " & _
     "@fldSaleProductCostPrice, " & _
     "@GiftCardID, " & _
     "@ScannedBarcode, " & _
     "@IsWeightCalculated, " & _
     "@ParentSaleProductID, " & _
     "@PosKitItemID, " & _
     "@PosKitID, " & _
     "@Notes, " & _
     "@IsSpecial, " & _
     "@PriceBreakPricePerUnitIncTax, " & _
     "@PriceBreakTaxPerItem, " & _
     "@Taxable, " & _
     "@ProductPLU" & _
     ")"

   ' Passing stTransaction to the constructor sets the command's Transaction. SqlClient refuses to
   ' execute a command without one on a connection that has a pending local transaction.
   Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

    ' Same 30-second limit; a timeout here leaves the transaction open for the caller to roll
    ' back.
    scCommand.CommandTimeout = 30

    ' fldSaleID
    scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID

    ' fldSaleProductID
    scCommand.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = intfldSaleProductID

    ' fldSaleProductCode
    If strfldSaleProductCode Is Nothing Then
     ' Same Nothing-to-NULL rule as the non-transactional overload. Both overloads must map each
     ' argument identically, so a row looks the same whichever path wrote it.
     scCommand.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = strfldSaleProductCode
    End If

    ' fldSaleProductWeight
    scCommand.Parameters.Add("@fldSaleProductWeight", SqlDbType.Money).Value = decfldSaleProductWeight

    ' fldSaleProductPrice
    scCommand.Parameters.Add("@fldSaleProductPrice", SqlDbType.Money).Value = decfldSaleProductPrice

    ' fldSaleProductQuantity
    scCommand.Parameters.Add("@fldSaleProductQuantity", SqlDbType.Int).Value = intfldSaleProductQuantity

    ' fldSaleProductDescription
    scCommand.Parameters.Add("@fldSaleProductDescription", SqlDbType.VarChar).Value = strfldSaleProductDescription

    ' fldSaleProductTax
    If decfldSaleProductTax.HasValue = False Then
     ' An empty tax becomes NULL, exactly as in the overload without a transaction.
     scCommand.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = decfldSaleProductTax
    End If

    ' fldSaleProductPriceOrg
    If decfldSaleProductPriceOrg.HasValue = False Then
     scCommand.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = decfldSaleProductPriceOrg
    End If

    ' fldSaleProductPricePerUnit
    If decfldSaleProductPricePerUnit.HasValue = False Then
     scCommand.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = decfldSaleProductPricePerUnit
    End If

    ' fldSaleProductManualWeight
    If blnfldSaleProductManualWeight.HasValue = False Then
     scCommand.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = DBNull.Value
    Else
     ' Three-state as before: True becomes 1, False becomes 0 and an empty value becomes NULL.
     scCommand.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = blnfldSaleProductManualWeight
    End If

    ' fldSaleProductManualPrice
    scCommand.Parameters.Add("@fldSaleProductManualPrice", SqlDbType.Bit).Value = blnfldSaleProductManualPrice

    ' fldSaleProductWeightBased
    If blnfldSaleProductWeightBased.HasValue = False Then
     scCommand.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = blnfldSaleProductWeightBased
    End If

    ' fldSaleProductCostPrice
    If decfldSaleProductCostPrice.HasValue = False Then
     scCommand.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = decfldSaleProductCostPrice
    End If

    ' GiftCardID
    If intGiftCardID.HasValue = False Then
     scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = DBNull.Value
    Else
     ' A supplied value, including 0, is stored as it is; only an empty Nullable becomes NULL.
     scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
    End If

    ' ScannedBarcode
    If strScannedBarcode Is Nothing Then
     scCommand.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = strScannedBarcode
    End If

    ' IsWeightCalculated
    If blnIsWeightCalculated.HasValue = False Then
     scCommand.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = blnIsWeightCalculated
    End If

    ' ParentSaleProductID
    If intParentSaleProductID.HasValue = False Then
     scCommand.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = intParentSaleProductID
    End If

    ' PosKitItemID
    If guidPosKitItemID.HasValue = False Then
     scCommand.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = guidPosKitItemID
    End If

    ' PosKitID
    If guidPosKitID.HasValue = False Then
     scCommand.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = guidPosKitID
    End If

    ' Notes
    If strNotes Is Nothing Then
     ' Sent as NVarChar, as in the other overload, so Unicode notes reach the server intact.
     scCommand.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = strNotes
    End If

    ' IsSpecial
    If blnIsSpecial.HasValue = False Then
     scCommand.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = blnIsSpecial
    End If

    ' PriceBreakPricePerUnitIncTax
    If decPriceBreakPricePerUnitIncTax.HasValue = False Then
     scCommand.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = decPriceBreakPricePerUnitIncTax
    End If

    ' PriceBreakTaxPerItem
    If decPriceBreakTaxPerItem.HasValue = False Then
     scCommand.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = decPriceBreakTaxPerItem
    End If

    ' Taxable
    If blnTaxable.HasValue = False Then
     scCommand.Parameters.Add("@Taxable", SqlDbType.Bit).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@Taxable", SqlDbType.Bit).Value = blnTaxable
    End If

    ' ProductPLU
    If strProductPLU Is Nothing Then
     scCommand.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = DBNull.Value
    Else
     scCommand.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = strProductPLU
    End If

    ' The insert runs inside stTransaction. The row becomes permanent only when the caller
    ' commits, and a rollback removes it.
    scCommand.ExecuteNonQuery()

   End Using

  Catch ex As System.Threading.ThreadAbortException
   ' The thread abort passes through unwrapped, leaving the transaction for the caller to handle.
   Throw

  Catch ex As Exception
   ' Wrapped with the table name and the original as InnerException. The transaction is not rolled
   ' back here, so the caller must roll it back after catching this.
   Throw New System.ApplicationException("clsDbSalesProducts.Insert: Error inserting record to table ""SalesProducts"": " & ex.Message, ex)

  End Try
 End Sub

End Class

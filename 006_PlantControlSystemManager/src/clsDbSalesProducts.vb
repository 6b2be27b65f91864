' Writes one row to the SalesProducts table in SQL Server, either from separate arguments (Insert)
' or from a clsDrSalesProducts row read by column name (InsertManualKeys). The Public constants
' pair each column name with its SqlDbType, and InsertManualKeys uses the name constants as keys
' into the row it is given. Both methods run the same 26-column INSERT with named parameters, each
' on its own connection built from modGlobals.Connection.PcsConnectionString, so no state is
' shared between calls. Any failure other than ThreadAbortException comes back as an
' ApplicationException that keeps the original exception as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesProducts

#Region " Member Fields "
    ''' <summary>
    ''' Each column has a name constant and a SqlDbType constant. The Parameters.Add calls in both
    ''' methods spell out the parameter names and types themselves, so a column change must be made
    ''' both here and in those calls.
    ''' </summary>
    Public Const FieldNamefldSaleID As String = "fldSaleID"
    ''' <summary>
    ''' fldSaleID is BigInt, which is why Insert takes it as a Long while fldSaleProductID below is
    ''' a 32-bit Int.
    ''' </summary>
    Public Const FieldTypefldSaleID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldSaleProductID As String = "fldSaleProductID"
    Public Const FieldTypefldSaleProductID As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldSaleProductCode As String = "fldSaleProductCode"
    Public Const FieldTypefldSaleProductCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldSaleProductWeight As String = "fldSaleProductWeight"
    ''' <summary>
    ''' Weight is stored as Money, like the price columns, so it keeps four decimal places; a
    ''' Decimal weight with more digits than that cannot be stored exactly.
    ''' </summary>
    Public Const FieldTypefldSaleProductWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldSaleProductPrice As String = "fldSaleProductPrice"
    Public Const FieldTypefldSaleProductPrice As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldSaleProductQuantity As String = "fldSaleProductQuantity"
    Public Const FieldTypefldSaleProductQuantity As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldSaleProductDescription As String = "fldSaleProductDescription"
    Public Const FieldTypefldSaleProductDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldSaleProductTax As String = "fldSaleProductTax"
    Public Const FieldTypefldSaleProductTax As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldSaleProductPriceOrg As String = "fldSaleProductPriceOrg"
    Public Const FieldTypefldSaleProductPriceOrg As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldSaleProductPricePerUnit As String = "fldSaleProductPricePerUnit"
    Public Const FieldTypefldSaleProductPricePerUnit As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldSaleProductManualWeight As String = "fldSaleProductManualWeight"
    ''' <summary>
    ''' The Bit columns map to Boolean arguments in Insert: True is written as 1, False as 0, and a
    ''' Nullable with no value as NULL.
    ''' </summary>
    Public Const FieldTypefldSaleProductManualWeight As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldSaleProductManualPrice As String = "fldSaleProductManualPrice"
    Public Const FieldTypefldSaleProductManualPrice As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldSaleProductWeightBased As String = "fldSaleProductWeightBased"
    Public Const FieldTypefldSaleProductWeightBased As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldSaleProductCostPrice As String = "fldSaleProductCostPrice"
    Public Const FieldTypefldSaleProductCostPrice As SqlDbType = SqlDbType.Money
    Public Const FieldNameGiftCardID As String = "GiftCardID"
    Public Const FieldTypeGiftCardID As SqlDbType = SqlDbType.Int
    Public Const FieldNameScannedBarcode As String = "ScannedBarcode"
    Public Const FieldTypeScannedBarcode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameIsWeightCalculated As String = "IsWeightCalculated"
    Public Const FieldTypeIsWeightCalculated As SqlDbType = SqlDbType.Bit
    Public Const FieldNameParentSaleProductID As String = "ParentSaleProductID"
    Public Const FieldTypeParentSaleProductID As SqlDbType = SqlDbType.Int
    Public Const FieldNamePosKitItemID As String = "PosKitItemID"
    ''' <summary>
    ''' Both kit identifiers are UniqueIdentifier columns and are passed as Nullable(Of Guid) in
    ''' Insert.
    ''' </summary>
    Public Const FieldTypePosKitItemID As SqlDbType = SqlDbType.UniqueIdentifier
    Public Const FieldNamePosKitID As String = "PosKitID"
    Public Const FieldTypePosKitID As SqlDbType = SqlDbType.UniqueIdentifier
    Public Const FieldNameNotes As String = "Notes"
    ''' <summary>
    ''' Notes is NVarChar while the other text columns are VarChar, so only Notes is declared to
    ''' hold Unicode text.
    ''' </summary>
    Public Const FieldTypeNotes As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameIsSpecial As String = "IsSpecial"
    Public Const FieldTypeIsSpecial As SqlDbType = SqlDbType.Bit
    Public Const FieldNamePriceBreakPricePerUnitIncTax As String = "PriceBreakPricePerUnitIncTax"
    Public Const FieldTypePriceBreakPricePerUnitIncTax As SqlDbType = SqlDbType.Money
    Public Const FieldNamePriceBreakTaxPerItem As String = "PriceBreakTaxPerItem"
    Public Const FieldTypePriceBreakTaxPerItem As SqlDbType = SqlDbType.Money
    Public Const FieldNameTaxable As String = "Taxable"
    Public Const FieldTypeTaxable As SqlDbType = SqlDbType.Bit
    Public Const FieldNameProductPLU As String = "ProductPLU"
    Public Const FieldTypeProductPLU As SqlDbType = SqlDbType.VarChar

#End Region

    ''' <summary>
    ''' Inserts a record into the "SalesProducts" table.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldSaleID As Long, ByVal intfldSaleProductID As Integer, ByVal strfldSaleProductCode As String, ByVal decfldSaleProductWeight As Decimal, ByVal decfldSaleProductPrice As Decimal, ByVal intfldSaleProductQuantity As Integer, ByVal strfldSaleProductDescription As String, ByVal decfldSaleProductTax As Nullable(Of Decimal), ByVal decfldSaleProductPriceOrg As Nullable(Of Decimal), ByVal decfldSaleProductPricePerUnit As Nullable(Of Decimal), ByVal blnfldSaleProductManualWeight As Nullable(Of Boolean), ByVal blnfldSaleProductManualPrice As Boolean, ByVal blnfldSaleProductWeightBased As Nullable(Of Boolean), ByVal decfldSaleProductCostPrice As Nullable(Of Decimal), ByVal intGiftCardID As Nullable(Of Integer), ByVal strScannedBarcode As String, ByVal blnIsWeightCalculated As Nullable(Of Boolean), ByVal intParentSaleProductID As Nullable(Of Integer), ByVal guidPosKitItemID As Nullable(Of Guid), ByVal guidPosKitID As Nullable(Of Guid), ByVal strNotes As String, ByVal blnIsSpecial As Nullable(Of Boolean), ByVal decPriceBreakPricePerUnitIncTax As Nullable(Of Decimal), ByVal decPriceBreakTaxPerItem As Nullable(Of Decimal), ByVal blnTaxable As Nullable(Of Boolean), ByVal strProductPLU As String)

        ' The Try covers building the SQL, opening the connection and executing, so connection
        ' failures are wrapped the same way as SQL errors.
        Try
            ' The column list and the VALUES placeholders appear in the same order, 26 of each.
            ' The parameters are bound by name, so the order of the Add calls below does not have
            ' to match this list. The key columns fldSaleID and fldSaleProductID are inserted
            ' explicitly, so the caller supplies both.
            Dim strSql As String = "" & _
                    "INSERT INTO [SalesProducts] ([fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU]) VALUES (@fldSaleID, @fldSaleProductID, @fldSaleProductCode, @fldSaleProductWeight, @fldSaleProductPrice, @fldSaleProductQuantity, @fldSaleProductDescription, @fldSaleProductTax, @fldSaleProductPriceOrg, @fldSaleProductPricePerUnit, @fldSaleProductManualWeight, @fldSaleProductManualPrice, @fldSaleProductWeightBased, @fldSaleProductCostPrice, @GiftCardID, @ScannedBarcode, @IsWeightCalculated, @ParentSaleProductID, @PosKitItemID, @PosKitID, @Notes, @IsSpecial, @PriceBreakPricePerUnitIncTax, @PriceBreakTaxPerItem, @Taxable, @ProductPLU)" & _
                    ""
            ' Using disposes the connection even if Open or the insert throws.
            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cn.Open()
                Using cmd As New SqlCommand(strSql, cn)
                    ' A statement that runs longer than 30 seconds raises a timeout exception,
                    ' which the Catch below wraps.
                    cmd.CommandTimeout = 30
                    ' Arguments declared as plain value types (Long, Integer, Decimal, Boolean)
                    ' always have a value, so they are assigned directly. A zero is stored as 0,
                    ' never as NULL.
                    cmd.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
                    cmd.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = intfldSaleProductID
                    ' A parameter whose Value is Nothing is not sent by SqlClient, and the INSERT
                    ' would then fail for a missing parameter. Nothing is therefore replaced by
                    ' DBNull.Value, which stores NULL. An empty string is not Nothing and is
                    ' stored as an empty string.
                    If strfldSaleProductCode Is Nothing Then
                        cmd.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = strfldSaleProductCode
                    End If
                    cmd.Parameters.Add("@fldSaleProductWeight", SqlDbType.Money).Value = decfldSaleProductWeight
                    cmd.Parameters.Add("@fldSaleProductPrice", SqlDbType.Money).Value = decfldSaleProductPrice
                    cmd.Parameters.Add("@fldSaleProductQuantity", SqlDbType.Int).Value = intfldSaleProductQuantity
                    ' Description is assigned as given, without the Nothing-to-DBNull substitution
                    ' used for the other string arguments.
                    cmd.Parameters.Add("@fldSaleProductDescription", SqlDbType.VarChar).Value = strfldSaleProductDescription
                    ' For a Nullable argument, Is Nothing is true when it has no value. For
                    ' example, a tax of Nothing stores NULL, while a tax of 1.50 stores 1.50.
                    If decfldSaleProductTax Is Nothing Then
                        cmd.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = decfldSaleProductTax
                    End If
                    If decfldSaleProductPriceOrg Is Nothing Then
                        cmd.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = decfldSaleProductPriceOrg
                    End If
                    If decfldSaleProductPricePerUnit Is Nothing Then
                        cmd.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = decfldSaleProductPricePerUnit
                    End If
                    If blnfldSaleProductManualWeight Is Nothing Then
                        cmd.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = blnfldSaleProductManualWeight
                    End If
                    ' ManualPrice is a plain Boolean, so this column is always written as 0 or 1
                    ' and never NULL, unlike ManualWeight and WeightBased on either side of it.
                    cmd.Parameters.Add("@fldSaleProductManualPrice", SqlDbType.Bit).Value = blnfldSaleProductManualPrice
                    If blnfldSaleProductWeightBased Is Nothing Then
                        cmd.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = blnfldSaleProductWeightBased
                    End If
                    If decfldSaleProductCostPrice Is Nothing Then
                        cmd.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = decfldSaleProductCostPrice
                    End If
                    ' The remaining optional arguments follow the same rule: Nothing or no value
                    ' becomes DBNull, and any other value is passed through with the column's
                    ' declared SqlDbType.
                    If intGiftCardID Is Nothing Then
                        cmd.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
                    End If
                    ' An empty barcode string is stored as an empty string; only Nothing gives
                    ' NULL.
                    If strScannedBarcode Is Nothing Then
                        cmd.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = strScannedBarcode
                    End If
                    If blnIsWeightCalculated Is Nothing Then
                        cmd.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = blnIsWeightCalculated
                    End If
                    ' ParentSaleProductID is an Int, the same SQL type as fldSaleProductID.
                    ' Leaving it without a value stores NULL.
                    If intParentSaleProductID Is Nothing Then
                        cmd.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = intParentSaleProductID
                    End If
                    ' A Guid argument with no value stores NULL rather than Guid.Empty. Guid.Empty
                    ' is a value and would be stored as the all-zero identifier.
                    If guidPosKitItemID Is Nothing Then
                        cmd.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = guidPosKitItemID
                    End If
                    If guidPosKitID Is Nothing Then
                        cmd.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = guidPosKitID
                    End If
                    ' Notes is bound as NVarChar to match its column. Nothing stores NULL, and an
                    ' empty string stays empty.
                    If strNotes Is Nothing Then
                        cmd.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = strNotes
                    End If
                    If blnIsSpecial Is Nothing Then
                        cmd.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = blnIsSpecial
                    End If
                    ' The two price-break amounts are Money, like the other price columns, and are
                    ' independent of each other: either one can be NULL while the other has a
                    ' value.
                    If decPriceBreakPricePerUnitIncTax Is Nothing Then
                        cmd.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = decPriceBreakPricePerUnitIncTax
                    End If
                    If decPriceBreakTaxPerItem Is Nothing Then
                        cmd.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = decPriceBreakTaxPerItem
                    End If
                    ' Taxable can be written as NULL here, separately from fldSaleProductTax,
                    ' which has its own Nothing check above.
                    If blnTaxable Is Nothing Then
                        cmd.Parameters.Add("@Taxable", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@Taxable", SqlDbType.Bit).Value = blnTaxable
                    End If
                    ' ProductPLU is the last placeholder in the statement. All 26 parameters must
                    ' exist before ExecuteNonQuery, or SQL Server reports the undeclared variable.
                    If strProductPLU Is Nothing Then
                        cmd.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = strProductPLU
                    End If
                    ' A primary key duplicate, a constraint violation or a value out of range for
                    ' its type raises a SqlException here, and the Catch below wraps it.
                    cmd.ExecuteNonQuery()
                End Using

                ' On success the connection is closed here; if anything above throws, End Using
                ' still disposes and closes it.
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, with its stack intact, so that a thread
            ' abort is not turned into an ApplicationException by the general handler below.
            Throw
        Catch ex As Exception
            ' The wrapper puts the method name and table in front of the original message and
            ' keeps ex as InnerException. Callers can still reach the SqlException, for example
            ' its Number, through InnerException.
            Throw New ApplicationException("clsDbSalesProducts.Insert: " & _
                    "Error inserting record to table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a record into the "SalesProducts" table.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrSalesProducts)

        ' InsertManualKeys runs the same statement as Insert, but takes every value from one row
        ' object instead of separate arguments.
        Try
            ' This statement text matches the one in Insert; a column added to one must also be
            ' added to the other, or the two methods will write different sets of columns.
            Dim strSql As String = "" & _
                    "INSERT INTO [SalesProducts] ([fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU]) VALUES (@fldSaleID, @fldSaleProductID, @fldSaleProductCode, @fldSaleProductWeight, @fldSaleProductPrice, @fldSaleProductQuantity, @fldSaleProductDescription, @fldSaleProductTax, @fldSaleProductPriceOrg, @fldSaleProductPricePerUnit, @fldSaleProductManualWeight, @fldSaleProductManualPrice, @fldSaleProductWeightBased, @fldSaleProductCostPrice, @GiftCardID, @ScannedBarcode, @IsWeightCalculated, @ParentSaleProductID, @PosKitItemID, @PosKitID, @Notes, @IsSpecial, @PriceBreakPricePerUnitIncTax, @PriceBreakTaxPerItem, @Taxable, @ProductPLU)" & _
                    ""
            ' Like Insert, this method opens its own connection for each call, so inserting many
            ' rows opens one connection per row.
            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cn.Open()
                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    ' Each value is whatever drRow returns for the column name constant and is
                    ' assigned with no Nothing-to-DBNull conversion. The row's cells must
                    ' therefore already hold DBNull where NULL is wanted, and values must convert
                    ' to the SqlDbType given here.
                    cmd.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
                    cmd.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = drRow(FieldNamefldSaleProductID)
                    cmd.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleProductCode)
                    cmd.Parameters.Add("@fldSaleProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductWeight)
                    cmd.Parameters.Add("@fldSaleProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductPrice)
                    cmd.Parameters.Add("@fldSaleProductQuantity", SqlDbType.Int).Value = drRow(FieldNamefldSaleProductQuantity)
                    cmd.Parameters.Add("@fldSaleProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleProductDescription)
                    ' The nullable columns are read the same way as the required ones; a DBNull
                    ' cell passes through and stores NULL.
                    cmd.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductTax)
                    cmd.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductPriceOrg)
                    cmd.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductPricePerUnit)
                    cmd.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = drRow(FieldNamefldSaleProductManualWeight)
                    ' ManualPrice is read like every other cell here, so this path can write NULL
                    ' for it, unlike Insert, which always writes 0 or 1.
                    cmd.Parameters.Add("@fldSaleProductManualPrice", SqlDbType.Bit).Value = drRow(FieldNamefldSaleProductManualPrice)
                    cmd.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = drRow(FieldNamefldSaleProductWeightBased)
                    cmd.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductCostPrice)
                    cmd.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
                    cmd.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = drRow(FieldNameScannedBarcode)
                    cmd.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = drRow(FieldNameIsWeightCalculated)
                    cmd.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = drRow(FieldNameParentSaleProductID)
                    cmd.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePosKitItemID)
                    cmd.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePosKitID)
                    ' Notes keeps the NVarChar binding here as well, matching its column and
                    ' Insert.
                    cmd.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = drRow(FieldNameNotes)
                    cmd.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = drRow(FieldNameIsSpecial)
                    cmd.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = drRow(FieldNamePriceBreakPricePerUnitIncTax)
                    cmd.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = drRow(FieldNamePriceBreakTaxPerItem)
                    cmd.Parameters.Add("@Taxable", SqlDbType.Bit).Value = drRow(FieldNameTaxable)
                    ' All 26 parameters are added from the row before execution, the same set as
                    ' in Insert.
                    cmd.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = drRow(FieldNameProductPLU)
                    ' Constraint or key errors surface here as a SqlException and are wrapped
                    ' below.
                    cmd.ExecuteNonQuery()
                End Using

                ' As in Insert, this Close runs only on success; End Using disposes the connection
                ' on any path.
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, as in Insert.
            Throw
        Catch ex As Exception
            ' Any other failure, including a missing column name in drRow, is wrapped in an
            ' ApplicationException with the original kept as InnerException.
            Throw New ApplicationException("clsDbSalesProducts.Insert: " & _
                    "Error inserting record to table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Sub

End Class

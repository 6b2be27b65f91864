' Overwrites one row of the Product table, chosen by ProductID, with values the caller supplies.
' The single shared Update method builds one parameterized UPDATE statement that names every
' column. It opens its own connection through Connection.RalbetoConnectionString, binds one
' parameter per column and runs the statement once. Nothing is kept between calls, because each
' call creates and disposes its own connection and command. Empty optional arguments become SQL
' NULL, and any failure other than a thread abort reaches the caller wrapped in an
' ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region "Properties"

#End Region


#Region "Methods"


    ''' <summary>
    ''' Every column in the SET list is written on each call. A caller that wants to change one
    ''' field must still pass the current values of all the others, and passing Nothing for a
    ''' nullable argument clears that column to NULL rather than leaving it as it was. The
    ''' affected-row count from ExecuteNonQuery is discarded, so an intProductID that matches no row
    ''' finishes without error and without change. Many adjacent arguments share a type, so swapping
    ''' two price levels at a call site still compiles and writes them to the wrong columns.
    ''' </summary>
    Friend Shared Sub Update(ByVal intProductID As Integer, ByVal strProductPLUCode As String, ByVal intProductTypeID As Integer, ByVal strProductDescription As String, ByVal intProductPackagingID As Integer, ByVal decProductPrice As Decimal, ByVal decPriceLvl1 As Decimal, ByVal decPriceLvl2 As Decimal, ByVal decPriceLvl3 As Decimal, ByVal decPriceLvl4 As Decimal, ByVal decPriceLvl5 As Decimal, ByVal decPriceLvl6 As Decimal, ByVal decPriceLvl7 As Decimal, ByVal decPriceLvl8 As Decimal, ByVal decPriceLvl9 As Decimal, ByVal decPriceLvl10 As Decimal, ByVal decPriceLvl11 As Decimal, ByVal decPriceLvl12 As Decimal, ByVal decPriceLvl13 As Decimal, ByVal decPriceLvl14 As Decimal, ByVal decPriceLvl15 As Decimal, ByVal decPriceLvl16 As Decimal, ByVal decPriceLvl17 As Decimal, ByVal decPriceLvl18 As Decimal, ByVal decPriceLvl19 As Decimal, ByVal decPriceLvl20 As Decimal, ByVal blnProductInactive As Boolean, ByVal blnProductWeightBased As Boolean, ByVal lngProductEANBarcode As Long, ByVal strCyhperType As String, ByVal shtCompanyTypeID? As Short, ByVal strProductAccountingCode As String, ByVal blnProductTax As Boolean?, ByVal intProductLocationID? As Integer, ByVal decProductWeight? As Decimal, ByVal strProductTypeOrder As String, ByVal shtSpecieCode? As Short, ByVal intProductAreaID? As Integer, ByVal intProductGroupID? As Integer, ByVal decProductCost? As Decimal, ByVal blnProductOrderWarn? As Boolean, ByVal strProductCustomText1 As String, ByVal strProductCustomText2 As String, ByVal strProductCustomerCode As String, ByVal blnProductIsSynch? As Boolean, ByVal intPackSizeID? As Integer, ByVal dtProductLastSyncBL As Date?, ByVal dtProductLastSyncBN? As Date, ByVal dtProductLastSyncFS? As Date, ByVal strProductBrandName As String, ByVal intUnitOfMeasureID As Integer?, ByVal decProductCurrentQTY As Decimal?, ByVal decProductCurrentWeight As Decimal?, ByVal decPriceLvl21? As Decimal, ByVal decPriceLvl22? As Decimal, ByVal decPriceLvl23? As Decimal, ByVal decPriceLvl24? As Decimal, ByVal decPriceLvl25? As Decimal, ByVal decPriceLvl26? As Decimal, ByVal decPriceLvl27? As Decimal, ByVal decPriceLvl28? As Decimal, ByVal decPriceLvl29? As Decimal, ByVal decPriceLvl30? As Decimal, ByVal strProductCustomText3 As String, ByVal strProductCustomText4 As String, ByVal strProductCustomText5 As String, ByVal strProductReplacementCode1 As String, ByVal strProductReplacementCode2 As String, ByVal decProductMinPrice? As Decimal)

        ' Building, binding and executing all sit inside one Try, so connection, parameter and SQL
        ' errors all pass through the same two handlers at the end.
        Try
            ' Create the command string
            Dim strCommand As String = "UPDATE [Product] SET [ProductPLUCode] = @ProductPLUCode, [ProductTypeID] = @ProductTypeID, [ProductDescription] = @ProductDescription, [ProductPackagingID] = @ProductPackagingID, [ProductPrice] = @ProductPrice, [PriceLvl1] = @PriceLvl1, [PriceLvl2] = @PriceLvl2, [PriceLvl3] = @PriceLvl3, [PriceLvl4] = @PriceLvl4, [PriceLvl5] = @PriceLvl5, [PriceLvl6] = @PriceLvl6, [PriceLvl7] = @PriceLvl7, [PriceLvl8] = @PriceLvl8, [PriceLvl9] = @PriceLvl9, [PriceLvl10] = @PriceLvl10, [PriceLvl11] = @PriceLvl11, [PriceLvl12] = @PriceLvl12, [PriceLvl13] = @PriceLvl13, [PriceLvl14] = @PriceLvl14, [PriceLvl15] = @PriceLvl15, [PriceLvl16] = @PriceLvl16, [PriceLvl17] = @PriceLvl17, [PriceLvl18] = @PriceLvl18, [PriceLvl19] = @PriceLvl19, [PriceLvl20] = @PriceLvl20, [ProductInactive] = @ProductInactive, [ProductWeightBased] = @ProductWeightBased, [ProductEANBarcode] = @ProductEANBarcode, [CyhperType] = @CyhperType, [CompanyTypeID] = @CompanyTypeID, [ProductAccountingCode] = @ProductAccountingCode, [ProductTax] = @ProductTax, [ProductLocationID] = @ProductLocationID, [ProductWeight] = @ProductWeight, [ProductTypeOrder] = @ProductTypeOrder, [SpecieCode] = @SpecieCode, [ProductAreaID] = @ProductAreaID, [ProductGroupID] = @ProductGroupID, [ProductCost] = @ProductCost, [ProductOrderWarn] = @ProductOrderWarn, [ProductCustomText1] = @ProductCustomText1, [ProductCustomText2] = @ProductCustomText2, [ProductCustomerCode] = @ProductCustomerCode, [ProductIsSynch] = @ProductIsSynch, [PackSizeID] = @PackSizeID, [ProductLastSyncBL] = @ProductLastSyncBL, [ProductLastSyncBN] = @ProductLastSyncBN, [ProductLastSyncFS] = @ProductLastSyncFS, [ProductBrandName] = @ProductBrandName, [UnitOfMeasureID] = @UnitOfMeasureID, [ProductCurrentQTY] = @ProductCurrentQTY, [ProductCurrentWeight] = @ProductCurrentWeight, [PriceLvl21] = @PriceLvl21, [PriceLvl22] = @PriceLvl22, [PriceLvl23] = @PriceLvl23, [PriceLvl24] = @PriceLvl24, [PriceLvl25] = @PriceLvl25, [PriceLvl26] = @PriceLvl26, [PriceLvl27] = @PriceLvl27, [PriceLvl28] = @PriceLvl28, [PriceLvl29] = @PriceLvl29, [PriceLvl30] = @PriceLvl30, [ProductCustomText3] = @ProductCustomText3, [ProductCustomText4] = @ProductCustomText4, [ProductCustomText5] = @ProductCustomText5, [ProductReplacementCode1] = @ProductReplacementCode1, [ProductReplacementCode2] = @ProductReplacementCode2, [ProductMinPrice] = @ProductMinPrice WHERE [ProductID] = @ProductID"

            ' Create the connection and command objects
            Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened before any parameter is bound, so an unreachable server
                ' fails here before the command is built.
                objConnection.Open()
                ' The timeout set next is 15 seconds, half the SqlCommand default of 30, so a long
                ' wait on the server ends sooner and is reported through the general handler.
                Using objCommand As New SqlCommand(strCommand, objConnection)

                    ' Command timeout
                    objCommand.CommandTimeout = 15

                    ' Add the parameters
                    objCommand.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                    ' SqlClient binds parameters by name, so @ProductID can be added first even
                    ' though it is used last, in the WHERE clause. These first strings are
                    ' assigned with no Nothing check. A parameter whose Value is Nothing counts as
                    ' not supplied, so the server rejects the whole statement, and the caller must
                    ' pass at least a zero-length string. VarChar is given no size, so the size is
                    ' taken from each value.
                    objCommand.Parameters.Add("@ProductPLUCode", SqlDbType.VarChar).Value = strProductPLUCode
                    objCommand.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
                    objCommand.Parameters.Add("@ProductDescription", SqlDbType.VarChar).Value = strProductDescription
                    objCommand.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                    ' The base price and levels 1 to 20 are non-nullable Decimals, so they can
                    ' never be written as NULL, and a zero argument stores 0. SqlDbType.Money
                    ' keeps four decimal places, so a value such as 12.34567 cannot be stored
                    ' exactly.
                    objCommand.Parameters.Add("@ProductPrice", SqlDbType.Money).Value = decProductPrice
                    objCommand.Parameters.Add("@PriceLvl1", SqlDbType.Money).Value = decPriceLvl1
                    objCommand.Parameters.Add("@PriceLvl2", SqlDbType.Money).Value = decPriceLvl2
                    objCommand.Parameters.Add("@PriceLvl3", SqlDbType.Money).Value = decPriceLvl3
                    objCommand.Parameters.Add("@PriceLvl4", SqlDbType.Money).Value = decPriceLvl4
                    objCommand.Parameters.Add("@PriceLvl5", SqlDbType.Money).Value = decPriceLvl5
                    objCommand.Parameters.Add("@PriceLvl6", SqlDbType.Money).Value = decPriceLvl6
                    objCommand.Parameters.Add("@PriceLvl7", SqlDbType.Money).Value = decPriceLvl7
                    objCommand.Parameters.Add("@PriceLvl8", SqlDbType.Money).Value = decPriceLvl8
                    objCommand.Parameters.Add("@PriceLvl9", SqlDbType.Money).Value = decPriceLvl9
                    objCommand.Parameters.Add("@PriceLvl10", SqlDbType.Money).Value = decPriceLvl10
                    objCommand.Parameters.Add("@PriceLvl11", SqlDbType.Money).Value = decPriceLvl11
                    objCommand.Parameters.Add("@PriceLvl12", SqlDbType.Money).Value = decPriceLvl12
                    objCommand.Parameters.Add("@PriceLvl13", SqlDbType.Money).Value = decPriceLvl13
                    objCommand.Parameters.Add("@PriceLvl14", SqlDbType.Money).Value = decPriceLvl14
                    objCommand.Parameters.Add("@PriceLvl15", SqlDbType.Money).Value = decPriceLvl15
                    objCommand.Parameters.Add("@PriceLvl16", SqlDbType.Money).Value = decPriceLvl16
                    objCommand.Parameters.Add("@PriceLvl17", SqlDbType.Money).Value = decPriceLvl17
                    objCommand.Parameters.Add("@PriceLvl18", SqlDbType.Money).Value = decPriceLvl18
                    objCommand.Parameters.Add("@PriceLvl19", SqlDbType.Money).Value = decPriceLvl19
                    objCommand.Parameters.Add("@PriceLvl20", SqlDbType.Money).Value = decPriceLvl20
                    ' These two flags are required Booleans sent as Bit, so they always store True
                    ' or False and can never be cleared to NULL.
                    objCommand.Parameters.Add("@ProductInactive", SqlDbType.Bit).Value = blnProductInactive
                    objCommand.Parameters.Add("@ProductWeightBased", SqlDbType.Bit).Value = blnProductWeightBased
                    ' The barcode travels as a 64-bit BigInt because a thirteen-digit EAN exceeds
                    ' the Integer range. The argument is not nullable, so this column is always
                    ' given a number.
                    objCommand.Parameters.Add("@ProductEANBarcode", SqlDbType.BigInt).Value = lngProductEANBarcode
                    objCommand.Parameters.Add("@CyhperType", SqlDbType.VarChar).Value = strCyhperType
                    ' From here on, each optional value uses the same If/Else. An empty Nullable
                    ' or a Nothing string is replaced with DBNull.Value, which the server stores
                    ' as NULL, and a present value is sent as is. Without the swap, Nothing would
                    ' leave the parameter unsupplied and the statement would fail. For example,
                    ' shtCompanyTypeID = Nothing clears CompanyTypeID, while 3 writes 3.
                    If Not shtCompanyTypeID.HasValue Then objCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = DBNull.Value Else objCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
                    ' ProductAccountingCode, like CyhperType just above, has no Nothing check. It
                    ' must be a real string, just like the PLU code and the description.
                    objCommand.Parameters.Add("@ProductAccountingCode", SqlDbType.VarChar).Value = strProductAccountingCode
                    If Not blnProductTax.HasValue Then objCommand.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = blnProductTax
                    If Not intProductLocationID.HasValue Then objCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                    ' Weight is bound as Money, so it also carries four decimal places; for
                    ' example, 2.5 arrives as 2.5000.
                    If Not decProductWeight.HasValue Then objCommand.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = decProductWeight
                    ' For a String, the empty test is Is Nothing rather than HasValue. A
                    ' zero-length string is not Nothing, so it is written as a value and not as
                    ' NULL.
                    If strProductTypeOrder Is Nothing Then objCommand.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = strProductTypeOrder
                    If Not shtSpecieCode.HasValue Then objCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = DBNull.Value Else objCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                    If Not intProductAreaID.HasValue Then objCommand.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = intProductAreaID
                    If Not intProductGroupID.HasValue Then objCommand.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = intProductGroupID
                    If Not decProductCost.HasValue Then objCommand.Parameters.Add("@ProductCost", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductCost", SqlDbType.Money).Value = decProductCost
                    If Not blnProductOrderWarn.HasValue Then objCommand.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = blnProductOrderWarn
                    If strProductCustomText1 Is Nothing Then objCommand.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = strProductCustomText1
                    If strProductCustomText2 Is Nothing Then objCommand.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = strProductCustomText2
                    If strProductCustomerCode Is Nothing Then objCommand.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = strProductCustomerCode
                    If Not blnProductIsSynch.HasValue Then objCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
                    If Not intPackSizeID.HasValue Then objCommand.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = DBNull.Value Else objCommand.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
                    ' The three sync timestamps are declared in two Nullable spellings, Date? on
                    ' the type and ? on the name, which mean the same thing. They are sent as
                    ' DateTime, whose SQL Server range starts in 1753. A present value earlier
                    ' than that, such as Date.MinValue, makes the command fail instead of being
                    ' stored.
                    If Not dtProductLastSyncBL.HasValue Then objCommand.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = dtProductLastSyncBL
                    If Not dtProductLastSyncBN.HasValue Then objCommand.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = dtProductLastSyncBN
                    If Not dtProductLastSyncFS.HasValue Then objCommand.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = dtProductLastSyncFS
                    If strProductBrandName Is Nothing Then objCommand.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = strProductBrandName
                    If Not intUnitOfMeasureID.HasValue Then objCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = DBNull.Value Else objCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
                    ' Current quantity and current weight are also bound as Money, so quantities
                    ' are held to four decimal places as well.
                    If Not decProductCurrentQTY.HasValue Then objCommand.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = decProductCurrentQTY
                    If Not decProductCurrentWeight.HasValue Then objCommand.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = decProductCurrentWeight

                    ' Added so products can have more than 20 price levels
                    If Not decPriceLvl21.HasValue Then objCommand.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = decPriceLvl21
                    ' Levels 21 to 30 are nullable while levels 1 to 20 are not, so only the upper
                    ' levels can be cleared. Passing Nothing for level 25, for example, sets
                    ' PriceLvl25 to NULL while levels 1 to 20 must still carry numbers.
                    If Not decPriceLvl22.HasValue Then objCommand.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = decPriceLvl22
                    If Not decPriceLvl23.HasValue Then objCommand.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = decPriceLvl23
                    If Not decPriceLvl24.HasValue Then objCommand.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = decPriceLvl24
                    If Not decPriceLvl25.HasValue Then objCommand.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = decPriceLvl25
                    If Not decPriceLvl26.HasValue Then objCommand.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = decPriceLvl26
                    If Not decPriceLvl27.HasValue Then objCommand.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = decPriceLvl27
                    If Not decPriceLvl28.HasValue Then objCommand.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = decPriceLvl28
                    If Not decPriceLvl29.HasValue Then objCommand.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = decPriceLvl29
                    If Not decPriceLvl30.HasValue Then objCommand.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = DBNull.Value Else objCommand.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = decPriceLvl30

                    ' Free-text fields 3 to 5
                    If strProductCustomText3 Is Nothing Then objCommand.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = strProductCustomText3
                    ' Custom texts 3 to 5 and the two replacement codes follow the same
                    ' Nothing-to-NULL rule as custom texts 1 and 2, so each can be cleared on its
                    ' own.
                    If strProductCustomText4 Is Nothing Then objCommand.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = strProductCustomText4
                    If strProductCustomText5 Is Nothing Then objCommand.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = strProductCustomText5

                    ' Predefined product replacement codes
                    If strProductReplacementCode1 Is Nothing Then objCommand.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = strProductReplacementCode1
                    If strProductReplacementCode2 Is Nothing Then objCommand.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = strProductReplacementCode2

                    ' On a Nullable(Of Decimal), Is Nothing is the same test as the Not HasValue
                    ' used above. Unlike every other price, this one is bound as SqlDbType.Decimal
                    ' with no Precision or Scale set. SqlClient therefore takes them from the
                    ' value being sent instead of fixing four decimal places as Money does.
                    If decProductMinPrice Is Nothing Then objCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = DBNull.Value Else objCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = decProductMinPrice

                    ' Execute the non-query
                    objCommand.ExecuteNonQuery()
                End Using
                ' This Close is reached only on success. If ExecuteNonQuery throws, the enclosing
                ' Using still disposes and closes the connection on the way to the Catch blocks.
                objConnection.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged before the general handler can catch it.
            ' Callers and the runtime therefore see the abort itself rather than an
            ' ApplicationException wrapping it.
            Throw
        Catch ex As Exception
            ' Any other failure is rewrapped with the method and table name in the message. That
            ' includes a command timeout, a required string left as Nothing, or a date outside the
            ' DateTime range. The original exception is kept as InnerException, so callers can
            ' still reach its SQL error details and stack trace.
            Throw New ApplicationException("clsRalbetoDbProduct.Update: Error updating record in table ""Product"": " & ex.Message, ex)
        End Try

    End Sub


#End Region


End Class

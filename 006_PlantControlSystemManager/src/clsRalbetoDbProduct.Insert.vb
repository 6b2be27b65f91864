' Adds one row to the Product table and returns the identity value the database generated for it.
' A single shared method binds each argument to a named parameter of a fixed INSERT statement,
' runs it, then reads the new key back on the same open connection. The first group of arguments
' is bound exactly as passed, while the later nullable values and most of the optional strings are
' bound to SQL NULL when they are Nothing. Any failure other than a thread abort is rethrown as an
' ApplicationException that carries the original exception as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region "Public Function Insert"

    ''' <summary>
    ''' Each argument feeds exactly one column of the same name. Arguments up to ProductEANBarcode,
    ''' plus CompanyTypeID and ProductAccountingCode, are plain values or strings bound without a
    ''' null check. The rest are nullable types or strings that map Nothing to NULL. The return
    ''' value is the identity of the inserted row, or an exception is thrown, so callers never see a
    ''' partial result.
    ''' </summary>
    Friend Shared Function Insert(ByVal strProductPLUCode As String, ByVal intProductTypeID As Integer, ByVal strProductDescription As String, ByVal intProductPackagingID As Integer, ByVal decProductPrice As Decimal, ByVal decPriceLvl1 As Decimal, ByVal decPriceLvl2 As Decimal, ByVal decPriceLvl3 As Decimal, ByVal decPriceLvl4 As Decimal, ByVal decPriceLvl5 As Decimal, ByVal decPriceLvl6 As Decimal, ByVal decPriceLvl7 As Decimal, ByVal decPriceLvl8 As Decimal, ByVal decPriceLvl9 As Decimal, ByVal decPriceLvl10 As Decimal, ByVal decPriceLvl11 As Decimal, ByVal decPriceLvl12 As Decimal, ByVal decPriceLvl13 As Decimal, ByVal decPriceLvl14 As Decimal, ByVal decPriceLvl15 As Decimal, ByVal decPriceLvl16 As Decimal, ByVal decPriceLvl17 As Decimal, ByVal decPriceLvl18 As Decimal, ByVal decPriceLvl19 As Decimal, ByVal decPriceLvl20 As Decimal, ByVal blnProductInactive As Boolean, ByVal blnProductWeightBased As Boolean, ByVal lngProductEANBarcode As Long, ByVal strCyhperType As String, ByVal shtCompanyTypeID As Short?, ByVal strProductAccountingCode As String, ByVal blnProductTax As Boolean?, ByVal intProductLocationID As Integer?, ByVal decProductWeight As Decimal?, ByVal strProductTypeOrder As String, ByVal shtSpecieCode As Short?, ByVal intProductAreaID As Integer?, ByVal intProductGroupID As Integer?, ByVal decProductCost As Decimal?, ByVal blnProductOrderWarn As Boolean?, ByVal strProductCustomText1 As String, ByVal strProductCustomText2 As String, ByVal strProductCustomerCode As String, ByVal blnProductIsSynch As Boolean?, ByVal intPackSizeID As Integer?, ByVal dtProductLastSyncBL As Date?, ByVal dtProductLastSyncBN As Date?, ByVal dtProductLastSyncFS As Date?, ByVal strProductBrandName As String, ByVal intUnitOfMeasureID As Integer?, ByVal decProductCurrentQTY As Decimal?, ByVal decProductCurrentWeight As Decimal?, ByVal decPriceLvl21 As Decimal?, ByVal decPriceLvl22 As Decimal?, ByVal decPriceLvl23 As Decimal?, ByVal decPriceLvl24 As Decimal?, ByVal decPriceLvl25 As Decimal?, ByVal decPriceLvl26 As Decimal?, ByVal decPriceLvl27 As Decimal?, ByVal decPriceLvl28 As Decimal?, ByVal decPriceLvl29 As Decimal?, ByVal decPriceLvl30 As Decimal?, ByVal strProductCustomText3 As String, ByVal strProductCustomText4 As String, ByVal strProductCustomText5 As String, ByVal strProductReplacementCode1 As String, ByVal strProductReplacementCode2 As String, ByVal decProductMinPrice As Decimal?) As Integer
        ' Holds the key read back after the insert. It is only returned on the success path,
        ' because every failure path ends in a throw.
        Dim intID As Integer
        Try
            ' The column list and the VALUES list pair up by position, so adding, removing or
            ' reordering a column means changing both lists in the same place. The placeholder
            ' names must also match the names added to Parameters below, because SqlClient binds
            ' parameters by name and not by the order they are added.
            Dim strStatement As String = "INSERT INTO [Product] " & _
                                        "([ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], " & _
                                        "[PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], " & _
                                        "[PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], " & _
                                        "[PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], " & _
                                        "[ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], " & _
                                        "[ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], " & _
                                        "[ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], " & _
                                        "[ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], " & _
                                        "[ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], " & _
                                        "[PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], " & _
                                        "[PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], " & _
                                        "[ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice]) " & _
                                        "VALUES (@ProductPLUCode, @ProductTypeID, @ProductDescription, @ProductPackagingID, @ProductPrice, " & _
                                        "@PriceLvl1, @PriceLvl2, @PriceLvl3, @PriceLvl4, @PriceLvl5, @PriceLvl6, @PriceLvl7, @PriceLvl8, " & _
                                        "@PriceLvl9, @PriceLvl10, @PriceLvl11, @PriceLvl12, @PriceLvl13, @PriceLvl14, @PriceLvl15, @PriceLvl16, " & _
                                        "@PriceLvl17, @PriceLvl18, @PriceLvl19, @PriceLvl20, @ProductInactive, " & _
                                        "@ProductWeightBased, @ProductEANBarcode, @CyhperType, @CompanyTypeID, @ProductAccountingCode, @ProductTax, " & _
                                        "@ProductLocationID, @ProductWeight, @ProductTypeOrder, @SpecieCode, @ProductAreaID, @ProductGroupID, " & _
                                        "@ProductCost, @ProductOrderWarn, @ProductCustomText1, @ProductCustomText2, @ProductCustomerCode, " & _
                                        "@ProductIsSynch, @PackSizeID, @ProductLastSyncBL, @ProductLastSyncBN, @ProductLastSyncFS, " & _
                                        "@ProductBrandName, @UnitOfMeasureID, @ProductCurrentQTY, @ProductCurrentWeight, @PriceLvl21, @PriceLvl22, " & _
                                        "@PriceLvl23, @PriceLvl24, @PriceLvl25, @PriceLvl26, @PriceLvl27, @PriceLvl28, @PriceLvl29, @PriceLvl30, " & _
                                        "@ProductCustomText3, @ProductCustomText4, @ProductCustomText5, @ProductReplacementCode1, " & _
                                        "@ProductReplacementCode2, @ProductMinPrice)"
            ' Each call opens its own connection from the shared connection string. The Using
            ' block disposes it even when an exception escapes, so no connection is left open on
            ' failure.
            Using cnRalbeto As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection must stay open across both commands below, because the identity
                ' value is read from the same session that ran the insert.
                cnRalbeto.Open()
                Using cmdRalbeto As New SqlCommand(strStatement, cnRalbeto)
                    ' A statement that runs longer than 15 seconds raises a SqlException, which
                    ' the outer Catch wraps like any other error.
                    cmdRalbeto.CommandTimeout = 15
                    ' This string, and ProductDescription, CyhperType and ProductAccountingCode
                    ' below, get no Nothing check. A Nothing value leaves the parameter unsupplied
                    ' rather than NULL, and the server rejects the statement, so callers must pass
                    ' a string, even an empty one.
                    cmdRalbeto.Parameters.Add("@ProductPLUCode", SqlDbType.VarChar).Value = strProductPLUCode
                    cmdRalbeto.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
                    cmdRalbeto.Parameters.Add("@ProductDescription", SqlDbType.VarChar).Value = strProductDescription
                    cmdRalbeto.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                    ' The base price and price levels 1 to 20 are plain Decimal arguments. They
                    ' always receive a value and are never NULL, and they are sent as SQL money,
                    ' which keeps four decimal places.
                    cmdRalbeto.Parameters.Add("@ProductPrice", SqlDbType.Money).Value = decProductPrice
                    cmdRalbeto.Parameters.Add("@PriceLvl1", SqlDbType.Money).Value = decPriceLvl1
                    cmdRalbeto.Parameters.Add("@PriceLvl2", SqlDbType.Money).Value = decPriceLvl2
                    cmdRalbeto.Parameters.Add("@PriceLvl3", SqlDbType.Money).Value = decPriceLvl3
                    cmdRalbeto.Parameters.Add("@PriceLvl4", SqlDbType.Money).Value = decPriceLvl4
                    cmdRalbeto.Parameters.Add("@PriceLvl5", SqlDbType.Money).Value = decPriceLvl5
                    cmdRalbeto.Parameters.Add("@PriceLvl6", SqlDbType.Money).Value = decPriceLvl6
                    cmdRalbeto.Parameters.Add("@PriceLvl7", SqlDbType.Money).Value = decPriceLvl7
                    cmdRalbeto.Parameters.Add("@PriceLvl8", SqlDbType.Money).Value = decPriceLvl8
                    cmdRalbeto.Parameters.Add("@PriceLvl9", SqlDbType.Money).Value = decPriceLvl9
                    cmdRalbeto.Parameters.Add("@PriceLvl10", SqlDbType.Money).Value = decPriceLvl10
                    cmdRalbeto.Parameters.Add("@PriceLvl11", SqlDbType.Money).Value = decPriceLvl11
                    cmdRalbeto.Parameters.Add("@PriceLvl12", SqlDbType.Money).Value = decPriceLvl12
                    cmdRalbeto.Parameters.Add("@PriceLvl13", SqlDbType.Money).Value = decPriceLvl13
                    cmdRalbeto.Parameters.Add("@PriceLvl14", SqlDbType.Money).Value = decPriceLvl14
                    cmdRalbeto.Parameters.Add("@PriceLvl15", SqlDbType.Money).Value = decPriceLvl15
                    cmdRalbeto.Parameters.Add("@PriceLvl16", SqlDbType.Money).Value = decPriceLvl16
                    cmdRalbeto.Parameters.Add("@PriceLvl17", SqlDbType.Money).Value = decPriceLvl17
                    cmdRalbeto.Parameters.Add("@PriceLvl18", SqlDbType.Money).Value = decPriceLvl18
                    cmdRalbeto.Parameters.Add("@PriceLvl19", SqlDbType.Money).Value = decPriceLvl19
                    cmdRalbeto.Parameters.Add("@PriceLvl20", SqlDbType.Money).Value = decPriceLvl20
                    ' Both flags are non-nullable Booleans, so they are always stored as 0 or 1.
                    cmdRalbeto.Parameters.Add("@ProductInactive", SqlDbType.Bit).Value = blnProductInactive
                    cmdRalbeto.Parameters.Add("@ProductWeightBased", SqlDbType.Bit).Value = blnProductWeightBased
                    ' The barcode is stored as a number, so leading zeros do not survive. A code
                    ' written as 0012345 is stored as 12345.
                    cmdRalbeto.Parameters.Add("@ProductEANBarcode", SqlDbType.BigInt).Value = lngProductEANBarcode
                    cmdRalbeto.Parameters.Add("@CyhperType", SqlDbType.VarChar).Value = strCyhperType
                    ' Nullable arguments follow one pattern from here on. Nothing becomes
                    ' Convert.DBNull so the column receives SQL NULL, because a parameter whose
                    ' Value is Nothing counts as not supplied. A HasValue argument is boxed to its
                    ' underlying value.
                    If shtCompanyTypeID Is Nothing Then
                        cmdRalbeto.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = Convert.DBNull
                    Else
                        ' A Short? that has a value boxes to a plain Short, which SqlClient sends
                        ' as smallint.
                        cmdRalbeto.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
                    End If
                    cmdRalbeto.Parameters.Add("@ProductAccountingCode", SqlDbType.VarChar).Value = strProductAccountingCode
                    If blnProductTax Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = blnProductTax
                    End If
                    If intProductLocationID Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                    End If
                    If decProductWeight Is Nothing Then
                        ' Weight is sent as money, the same type as the prices, so it also keeps
                        ' four decimal places.
                        cmdRalbeto.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = decProductWeight
                    End If
                    ' Only Nothing is turned into NULL. An empty string is not Nothing, so passing
                    ' "" stores an empty string rather than NULL. The same applies to every string
                    ' checked below.
                    If strProductTypeOrder Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = strProductTypeOrder
                    End If
                    If shtSpecieCode Is Nothing Then
                        cmdRalbeto.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                    End If
                    If intProductAreaID Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = intProductAreaID
                    End If
                    ' Each optional ID is written as given or as NULL. No lookup is made here to
                    ' confirm that the referenced row exists.
                    If intProductGroupID Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = intProductGroupID
                    End If
                    ' Cost is nullable and uses money, unlike the non-nullable base price above.
                    If decProductCost Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductCost", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductCost", SqlDbType.Money).Value = decProductCost
                    End If
                    If blnProductOrderWarn Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = blnProductOrderWarn
                    End If
                    If strProductCustomText1 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = strProductCustomText1
                    End If
                    If strProductCustomText2 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = strProductCustomText2
                    End If
                    If strProductCustomerCode Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = strProductCustomerCode
                    End If
                    ' The sync flag and the three sync dates below are stored exactly as passed.
                    ' Nothing in this method sets or updates them automatically.
                    If blnProductIsSynch Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
                    End If
                    If intPackSizeID Is Nothing Then
                        cmdRalbeto.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
                    End If
                    ' These dates are sent as SQL datetime, whose range starts in the year 1753. A
                    ' value such as Date.MinValue is outside that range, so the insert fails and
                    ' the error is wrapped below.
                    If dtProductLastSyncBL Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = dtProductLastSyncBL
                    End If
                    If dtProductLastSyncBN Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = dtProductLastSyncBN
                    End If
                    If dtProductLastSyncFS Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = dtProductLastSyncFS
                    End If
                    If strProductBrandName Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = strProductBrandName
                    End If
                    If intUnitOfMeasureID Is Nothing Then
                        cmdRalbeto.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
                    End If
                    ' Quantity and current weight are both sent as money, so fractional quantities
                    ' with up to four decimal places are kept.
                    If decProductCurrentQTY Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = decProductCurrentQTY
                    End If
                    If decProductCurrentWeight Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = decProductCurrentWeight
                    End If
                    ' Price levels 21 to 30 are nullable, so they may be stored as NULL, while
                    ' levels 1 to 20 always hold a value.
                    If decPriceLvl21 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = decPriceLvl21
                    End If
                    If decPriceLvl22 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = decPriceLvl22
                    End If
                    If decPriceLvl23 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = decPriceLvl23
                    End If
                    If decPriceLvl24 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = decPriceLvl24
                    End If
                    If decPriceLvl25 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = decPriceLvl25
                    End If
                    If decPriceLvl26 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = decPriceLvl26
                    End If
                    If decPriceLvl27 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = decPriceLvl27
                    End If
                    If decPriceLvl28 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = decPriceLvl28
                    End If
                    If decPriceLvl29 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = decPriceLvl29
                    End If
                    If decPriceLvl30 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = decPriceLvl30
                    End If
                    ' The last three custom texts and both replacement codes use the same rule as
                    ' the other optional strings: Nothing becomes NULL and any other string is
                    ' stored as given.
                    If strProductCustomText3 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = strProductCustomText3
                    End If
                    If strProductCustomText4 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = strProductCustomText4
                    End If
                    If strProductCustomText5 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = strProductCustomText5
                    End If
                    If strProductReplacementCode1 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = strProductReplacementCode1
                    End If
                    If strProductReplacementCode2 Is Nothing Then
                        cmdRalbeto.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = strProductReplacementCode2
                    End If
                    If decProductMinPrice Is Nothing Then
                        ' Unlike the other prices, the minimum price is sent as Decimal with no
                        ' precision or scale set, so SqlClient derives them from the value passed.
                        cmdRalbeto.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = Convert.DBNull
                    Else
                        cmdRalbeto.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = decProductMinPrice
                    End If
                    ' The affected-row count is not checked. A statement that fails raises an
                    ' exception here instead of returning a count.
                    cmdRalbeto.ExecuteNonQuery()
                End Using

                ' This has to run after the insert and before the connection closes. @@Identity
                ' reports the last identity value generated in this connection's session, and a
                ' new connection would not see the value from this insert. The two commands run
                ' without a transaction, so if this read fails the row above remains stored even
                ' though the caller gets an exception.
                Using cmdIdentity As New SqlCommand("SELECT @@Identity", cnRalbeto)
                    cmdIdentity.CommandTimeout = 15
                    ' ExecuteScalar returns the identity as a boxed numeric, and CInt narrows it
                    ' to Integer. An identity above Integer.MaxValue, for example 2147483648,
                    ' raises an OverflowException, which is wrapped below.
                    intID = CInt(cmdIdentity.ExecuteScalar())
                End Using
                ' The explicit Close releases the connection before the Using block disposes it.
                ' Dispose would also close it on any exception path.
                cnRalbeto.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not turned into an
            ' ApplicationException. The runtime would raise it again at the end of the Catch block
            ' in any case.
            Throw
        Catch ex As Exception
            ' Every other failure, including connection, timeout, constraint, conversion and
            ' overflow errors, becomes an ApplicationException. Its message is prefixed with the
            ' method and table, and the original exception is kept as the inner exception for
            ' callers that need the detail.
            Throw New ApplicationException("clsRalbetoDbProduct.Insert: Error inserting record to table ""Product"": " & ex.Message, ex)
        End Try
        ' This line is only reached when both commands succeeded, so intID always holds the key
        ' read back for this insert.
        Return intID
    End Function

#End Region

End Class

' Adds one row to the Product table and returns the identity value it generated, using a
' connection and transaction that the caller opens and owns. The single Insert function builds a
' parameterised INSERT statement and binds every argument to a named, explicitly typed parameter.
' Required values are bound directly. Nullable and optional values are turned into SQL NULL when
' they are Nothing. A second command on the same connection and transaction then reads @@Identity.
' Nothing here commits or rolls back, so the caller must finish the transaction. Errors, apart
' from thread aborts, come back wrapped in an ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region "Public Methods"

    ''' <summary>
    ''' Takes one argument per Product column, in the same order as the column list below, and
    ''' returns the new row's identity as an Integer. The connection must already be open and the
    ''' transaction must already belong to it, because both commands are given that transaction.
    ''' Arguments declared with a plain value type, such as the first twenty price levels, can never
    ''' be NULL. The arguments declared with ? can be Nothing. Only those, and the optional strings
    ''' from strProductTypeOrder onward, are checked for Nothing and stored as NULL.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection,
                                            ByVal stTransaction As SqlTransaction,
                                            ByVal strProductPLUCode As String,
                                            ByVal intProductTypeID As Integer,
                                            ByVal strProductDescription As String,
                                            ByVal intProductPackagingID As Integer,
                                            ByVal decProductPrice As Decimal,
                                            ByVal decPriceLvl1 As Decimal,
                                            ByVal decPriceLvl2 As Decimal,
                                            ByVal decPriceLvl3 As Decimal,
                                            ByVal decPriceLvl4 As Decimal,
                                            ByVal decPriceLvl5 As Decimal,
                                            ByVal decPriceLvl6 As Decimal,
                                            ByVal decPriceLvl7 As Decimal,
                                            ByVal decPriceLvl8 As Decimal,
                                            ByVal decPriceLvl9 As Decimal,
                                            ByVal decPriceLvl10 As Decimal,
                                            ByVal decPriceLvl11 As Decimal,
                                            ByVal decPriceLvl12 As Decimal,
                                            ByVal decPriceLvl13 As Decimal,
                                            ByVal decPriceLvl14 As Decimal,
                                            ByVal decPriceLvl15 As Decimal,
                                            ByVal decPriceLvl16 As Decimal,
                                            ByVal decPriceLvl17 As Decimal,
                                            ByVal decPriceLvl18 As Decimal,
                                            ByVal decPriceLvl19 As Decimal,
                                            ByVal decPriceLvl20 As Decimal,
                                            ByVal blnProductInactive As Boolean,
                                            ByVal blnProductWeightBased As Boolean,
                                            ByVal lngProductEANBarcode As Long,
                                            ByVal strCyhperType As String,
                                            ByVal shtCompanyTypeID As Short?,
                                            ByVal strProductAccountingCode As String,
                                            ByVal blnProductTax As Boolean?,
                                            ByVal intProductLocationID As Integer?,
                                            ByVal decProductWeight As Decimal?,
                                            ByVal strProductTypeOrder As String,
                                            ByVal shtSpecieCode As Short?,
                                            ByVal intProductAreaID As Integer?,
                                            ByVal intProductGroupID As Integer?,
                                            ByVal decProductCost As Decimal?,
                                            ByVal blnProductOrderWarn As Boolean?,
                                            ByVal strProductCustomText1 As String,
                                            ByVal strProductCustomText2 As String,
                                            ByVal strProductCustomerCode As String,
                                            ByVal blnProductIsSynch As Boolean?,
                                            ByVal intPackSizeID As Integer?,
                                            ByVal dtProductLastSyncBL As DateTime?,
                                            ByVal dtProductLastSyncBN As DateTime?,
                                            ByVal dtProductLastSyncFS As DateTime?,
                                            ByVal strProductBrandName As String,
                                            ByVal intUnitOfMeasureID As Integer?,
                                            ByVal decProductCurrentQTY As Decimal?,
                                            ByVal decProductCurrentWeight As Decimal?,
                                            ByVal decPriceLvl21 As Decimal?,
                                            ByVal decPriceLvl22 As Decimal?,
                                            ByVal decPriceLvl23 As Decimal?,
                                            ByVal decPriceLvl24 As Decimal?,
                                            ByVal decPriceLvl25 As Decimal?,
                                            ByVal decPriceLvl26 As Decimal?,
                                            ByVal decPriceLvl27 As Decimal?,
                                            ByVal decPriceLvl28 As Decimal?,
                                            ByVal decPriceLvl29 As Decimal?,
                                            ByVal decPriceLvl30 As Decimal?,
                                            ByVal strProductCustomText3 As String,
                                            ByVal strProductCustomText4 As String,
                                            ByVal strProductCustomText5 As String,
                                            ByVal strProductReplacementCode1 As String,
                                            ByVal strProductReplacementCode2 As String,
                                            ByVal decProductMinPrice As Decimal?) As Integer

        ' A single Try covers the insert and the identity read, so a failure in either reaches the
        ' same two Catch blocks.
        Try

            ' The column list and the VALUES list must stay in the same order and the same count.
            ' Each @name must also match a Parameters.Add call exactly, because SqlClient binds
            ' text parameters by name, not by position. Adding a column means changing four
            ' places: the signature, the column list, the VALUES list and one binding below.
            Dim strSql As String =
"INSERT INTO [Product] (" &
"[ProductPLUCode], " &
"[ProductTypeID], " &
"[ProductDescription], " &
"[ProductPackagingID], " &
"[ProductPrice], " &
"[PriceLvl1], " &
"[PriceLvl2], " &
"[PriceLvl3], " &
"[PriceLvl4], " &
"[PriceLvl5], " &
"[PriceLvl6], " &
"[PriceLvl7], " &
"[PriceLvl8], " &
"[PriceLvl9], " &
"[PriceLvl10], " &
"[PriceLvl11], " &
"[PriceLvl12], " &
"[PriceLvl13], " &
"[PriceLvl14], " &
"[PriceLvl15], " &
"[PriceLvl16], " &
"[PriceLvl17], " &
"[PriceLvl18], " &
"[PriceLvl19], " &
"[PriceLvl20], " &
"[ProductInactive], " &
"[ProductWeightBased], " &
"[ProductEANBarcode], " &
"[CyhperType], " &
"[CompanyTypeID], " &
"[ProductAccountingCode], " &
"[ProductTax], " &
"[ProductLocationID], " &
"[ProductWeight], " &
"[ProductTypeOrder], " &
"[SpecieCode], " &
"[ProductAreaID], " &
"[ProductGroupID], " &
"[ProductCost], " &
"[ProductOrderWarn], " &
"[ProductCustomText1], " &
"[ProductCustomText2], " &
"[ProductCustomerCode], " &
"[ProductIsSynch], " &
"[PackSizeID], " &
"[ProductLastSyncBL], " &
"[ProductLastSyncBN], " &
"[ProductLastSyncFS], " &
"[ProductBrandName], " &
"[UnitOfMeasureID], " &
"[ProductCurrentQTY], " &
"[ProductCurrentWeight], " &
"[PriceLvl21], " &
"[PriceLvl22], " &
"[PriceLvl23], " &
"[PriceLvl24], " &
"[PriceLvl25], " &
"[PriceLvl26], " &
"[PriceLvl27], " &
"[PriceLvl28], " &
"[PriceLvl29], " &
"[PriceLvl30], " &
"[ProductCustomText3], " &
"[ProductCustomText4], " &
"[ProductCustomText5], " &
"[ProductReplacementCode1], " &
"[ProductReplacementCode2], " &
"[ProductMinPrice]) " &
"VALUES (@ProductPLUCode, @ProductTypeID, @ProductDescription, @ProductPackagingID, @ProductPrice, @PriceLvl1, @PriceLvl2, @PriceLvl3, @PriceLvl4, @PriceLvl5, @PriceLvl6, @PriceLvl7, @PriceLvl8, @PriceLvl9, @PriceLvl10, @PriceLvl11, @PriceLvl12, @PriceLvl13, @PriceLvl14, @PriceLvl15, @PriceLvl16, @PriceLvl17, @PriceLvl18, @PriceLvl19, @PriceLvl20, @ProductInactive, @ProductWeightBased, @ProductEANBarcode, @CyhperType, @CompanyTypeID, @ProductAccountingCode, @ProductTax, @ProductLocationID, @ProductWeight, @ProductTypeOrder, @SpecieCode, @ProductAreaID, @ProductGroupID, @ProductCost, @ProductOrderWarn, @ProductCustomText1, @ProductCustomText2, @ProductCustomerCode, @ProductIsSynch, @PackSizeID, @ProductLastSyncBL, @ProductLastSyncBN, @ProductLastSyncFS, @ProductBrandName, @UnitOfMeasureID, @ProductCurrentQTY, @ProductCurrentWeight, @PriceLvl21, @PriceLvl22, @PriceLvl23, @PriceLvl24, @PriceLvl25, @PriceLvl26, @PriceLvl27, @PriceLvl28, @PriceLvl29, @PriceLvl30, @ProductCustomText3, @ProductCustomText4, @ProductCustomText5, @ProductReplacementCode1, @ProductReplacementCode2, @ProductMinPrice)"

            ' The command is created with the caller's transaction. SqlClient refuses to run a
            ' command on a connection that has a pending local transaction unless that transaction
            ' is set. The Using block disposes the command once the insert has run, but it leaves
            ' the connection open.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                ' The timeout is set to 15 seconds, which is shorter than the SqlCommand default
                ' of 30. A statement that blocks on locks longer than that throws a timeout
                ' exception, which ends up in the general Catch below.
                cmdToExecute.CommandTimeout = 15

                ' Every parameter gets an explicit SqlDbType. VarChar parameters are added without
                ' a size, so the length is taken from each value as it is sent. This string is
                ' bound as given, without the Nothing-to-DBNull mapping used further down.
                cmdToExecute.Parameters.Add("@ProductPLUCode", SqlDbType.VarChar).Value = strProductPLUCode
                cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
                cmdToExecute.Parameters.Add("@ProductDescription", SqlDbType.VarChar).Value = strProductDescription
                cmdToExecute.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                ' ProductPrice and price levels 1 to 20 are non-nullable Decimals sent as SQL
                ' money. A value therefore always reaches the column, and it is held at money's
                ' four decimal places.
                cmdToExecute.Parameters.Add("@ProductPrice", SqlDbType.Money).Value = decProductPrice
                cmdToExecute.Parameters.Add("@PriceLvl1", SqlDbType.Money).Value = decPriceLvl1
                cmdToExecute.Parameters.Add("@PriceLvl2", SqlDbType.Money).Value = decPriceLvl2
                cmdToExecute.Parameters.Add("@PriceLvl3", SqlDbType.Money).Value = decPriceLvl3
                cmdToExecute.Parameters.Add("@PriceLvl4", SqlDbType.Money).Value = decPriceLvl4
                cmdToExecute.Parameters.Add("@PriceLvl5", SqlDbType.Money).Value = decPriceLvl5
                cmdToExecute.Parameters.Add("@PriceLvl6", SqlDbType.Money).Value = decPriceLvl6
                cmdToExecute.Parameters.Add("@PriceLvl7", SqlDbType.Money).Value = decPriceLvl7
                cmdToExecute.Parameters.Add("@PriceLvl8", SqlDbType.Money).Value = decPriceLvl8
                cmdToExecute.Parameters.Add("@PriceLvl9", SqlDbType.Money).Value = decPriceLvl9
                cmdToExecute.Parameters.Add("@PriceLvl10", SqlDbType.Money).Value = decPriceLvl10
                cmdToExecute.Parameters.Add("@PriceLvl11", SqlDbType.Money).Value = decPriceLvl11
                cmdToExecute.Parameters.Add("@PriceLvl12", SqlDbType.Money).Value = decPriceLvl12
                cmdToExecute.Parameters.Add("@PriceLvl13", SqlDbType.Money).Value = decPriceLvl13
                cmdToExecute.Parameters.Add("@PriceLvl14", SqlDbType.Money).Value = decPriceLvl14
                cmdToExecute.Parameters.Add("@PriceLvl15", SqlDbType.Money).Value = decPriceLvl15
                cmdToExecute.Parameters.Add("@PriceLvl16", SqlDbType.Money).Value = decPriceLvl16
                cmdToExecute.Parameters.Add("@PriceLvl17", SqlDbType.Money).Value = decPriceLvl17
                cmdToExecute.Parameters.Add("@PriceLvl18", SqlDbType.Money).Value = decPriceLvl18
                cmdToExecute.Parameters.Add("@PriceLvl19", SqlDbType.Money).Value = decPriceLvl19
                cmdToExecute.Parameters.Add("@PriceLvl20", SqlDbType.Money).Value = decPriceLvl20
                ' Boolean arguments become bit values, with True stored as 1 and False as 0.
                cmdToExecute.Parameters.Add("@ProductInactive", SqlDbType.Bit).Value = blnProductInactive
                cmdToExecute.Parameters.Add("@ProductWeightBased", SqlDbType.Bit).Value = blnProductWeightBased
                ' The barcode is sent as a BigInt from a Long, so it is stored as a number. A
                ' barcode written with leading zeros, such as 0012345, arrives as 12345.
                cmdToExecute.Parameters.Add("@ProductEANBarcode", SqlDbType.BigInt).Value = lngProductEANBarcode
                ' Like the PLU code and the description, this string and the accounting code below
                ' are assigned directly, with no check for Nothing.
                cmdToExecute.Parameters.Add("@CyhperType", SqlDbType.VarChar).Value = strCyhperType
                ' From here on, each optional argument follows the same pattern. Nothing becomes
                ' DBNull.Value so the column stores SQL NULL, and any other value is boxed and
                ' sent. Both branches add the same parameter name with the same type, so each
                ' placeholder is bound exactly once whichever way the test goes.
                If shtCompanyTypeID Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    ' A Short? that has a value boxes as its underlying Short, so the parameter
                    ' receives a plain SmallInt value.
                    cmdToExecute.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
                End If
                ' This string has no Nothing check, unlike strProductTypeOrder and the other text
                ' arguments below.
                cmdToExecute.Parameters.Add("@ProductAccountingCode", SqlDbType.VarChar).Value = strProductAccountingCode
                ' A nullable Boolean gives three possible column states: NULL when Nothing, 0 for
                ' False and 1 for True.
                If blnProductTax Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = blnProductTax
                End If
                If intProductLocationID Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                End If
                ' The weight is sent as SQL money, the same type as the prices, so it is kept to
                ' four decimal places.
                If decProductWeight Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = decProductWeight
                End If
                ' Only a Nothing reference is mapped to NULL here. Any other string is stored as
                ' text.
                If strProductTypeOrder Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = strProductTypeOrder
                End If
                ' The same Nothing-to-NULL mapping is used for the remaining numeric codes and IDs
                ' in this block.
                If shtSpecieCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                End If
                If intProductAreaID Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = intProductAreaID
                End If
                If intProductGroupID Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = intProductGroupID
                End If
                ' The cost is optional, unlike ProductPrice, so it can be left NULL. Otherwise it
                ' is stored as money.
                If decProductCost Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductCost", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductCost", SqlDbType.Money).Value = decProductCost
                End If
                If blnProductOrderWarn Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = blnProductOrderWarn
                End If
                If strProductCustomText1 Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = strProductCustomText1
                End If
                If strProductCustomText2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = strProductCustomText2
                End If
                If strProductCustomerCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = strProductCustomerCode
                End If
                ' This is a three-state flag: NULL, 0 or 1, with NULL used when the argument is
                ' Nothing.
                If blnProductIsSynch Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
                End If
                If intPackSizeID Is Nothing Then
                    cmdToExecute.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
                End If
                ' The three sync timestamps are sent as SQL datetime. That type has a narrower
                ' range and a coarser precision than .NET DateTime, so an out-of-range value such
                ' as DateTime.MinValue makes the insert fail instead of being stored.
                If dtProductLastSyncBL Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = dtProductLastSyncBL
                End If
                If dtProductLastSyncBN Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = dtProductLastSyncBN
                End If
                If dtProductLastSyncFS Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = dtProductLastSyncFS
                End If
                If strProductBrandName Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = strProductBrandName
                End If
                If intUnitOfMeasureID Is Nothing Then
                    cmdToExecute.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
                End If
                ' The current quantity and weight are both sent as money. Fractional quantities
                ' are therefore kept, up to four decimal places.
                If decProductCurrentQTY Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = decProductCurrentQTY
                End If
                If decProductCurrentWeight Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = decProductCurrentWeight
                End If
                ' Price levels 21 to 30 are nullable, unlike levels 1 to 20. A level the caller
                ' leaves as Nothing is stored as NULL rather than as zero.
                If decPriceLvl21 Is Nothing Then
                    cmdToExecute.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = decPriceLvl21
                End If
                If decPriceLvl22 Is Nothing Then
                    cmdToExecute.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = decPriceLvl22
                End If
                If decPriceLvl23 Is Nothing Then
                    cmdToExecute.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = decPriceLvl23
                End If
                If decPriceLvl24 Is Nothing Then
                    cmdToExecute.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = decPriceLvl24
                End If
                If decPriceLvl25 Is Nothing Then
                    cmdToExecute.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = decPriceLvl25
                End If
                If decPriceLvl26 Is Nothing Then
                    cmdToExecute.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = decPriceLvl26
                End If
                If decPriceLvl27 Is Nothing Then
                    cmdToExecute.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = decPriceLvl27
                End If
                If decPriceLvl28 Is Nothing Then
                    cmdToExecute.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = decPriceLvl28
                End If
                If decPriceLvl29 Is Nothing Then
                    cmdToExecute.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = decPriceLvl29
                End If
                If decPriceLvl30 Is Nothing Then
                    cmdToExecute.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = decPriceLvl30
                End If
                If strProductCustomText3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = strProductCustomText3
                End If
                If strProductCustomText4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = strProductCustomText4
                End If
                If strProductCustomText5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = strProductCustomText5
                End If
                If strProductReplacementCode1 Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = strProductReplacementCode1
                End If
                If strProductReplacementCode2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = strProductReplacementCode2
                End If
                ' Unlike the other prices, the minimum price is bound as SqlDbType.Decimal rather
                ' than Money. No Precision or Scale is set on the parameter, so both come from the
                ' value being sent.
                If decProductMinPrice Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = decProductMinPrice
                End If

                ' This runs the insert inside the caller's transaction, and the returned row count
                ' is not examined. Constraint, conversion or type errors raised by the server
                ' surface here as SqlException and go to the general Catch.
                cmdToExecute.ExecuteNonQuery()

            End Using


            ' This holds the identity read back after the insert, and it becomes the function's
            ' result.
            Dim intInsertedID As Integer
            ' The identity query has to run after the insert, on the same connection and
            ' transaction. @@Identity reports the last identity value made on this connection in
            ' any scope. If a trigger on Product inserts into another table that has an identity
            ' column, the value returned comes from that table.
            Using cmdToReturnID As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                ' This uses the same 15-second limit as the insert, so a blocked identity query
                ' fails just as quickly.
                cmdToReturnID.CommandTimeout = 15

                ' ExecuteScalar returns the identity as a boxed numeric value, and CInt converts
                ' it. For example, a boxed 42 becomes 42. A value beyond Int32 range raises an
                ' overflow, and a NULL identity comes back as DBNull, which CInt cannot convert.
                ' Both errors end up wrapped by the general Catch.
                intInsertedID = CInt(cmdToReturnID.ExecuteScalar)

            End Using

            ' The row stays uncommitted when this returns. It only becomes permanent if the caller
            ' commits stTransaction, and a rollback discards it.
            Return intInsertedID

        Catch Exp As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged, so a thread abort does not get wrapped
            ' in the ApplicationException below.
            Throw
        Catch Exp As Exception
            ' Every other failure, from SQL errors to conversion or overflow errors, is rethrown
            ' as an ApplicationException. Its message names the method and the table, and the
            ' original exception is kept as InnerException. The transaction is not rolled back
            ' here, so the caller has to do that.
            Throw New ApplicationException("clsRalbetoDbProduct.Insert: Error inserting record to table ""Product"": " & Exp.Message, Exp)
        End Try

    End Function

#End Region

End Class

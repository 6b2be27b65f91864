' Inserts one product row into the Product table inside a transaction the caller already opened,
' then reads back the identity value SQL Server generated and stores it in the row. The row object
' supplies every column value by field-name constant, and the same object carries the new key back
' to the caller. Both commands share the caller's connection and transaction, so the identity
' lookup sees the insert just made in that session. Committing or rolling back stays with the
' caller, because nothing here ends the transaction.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProduct

    ''' <summary>
    ''' Takes an open connection, a transaction started on that same connection, and a populated
    ''' product row. ProductID is left out of the column list because the database generates it. On
    ''' success the row's ProductID field holds the generated value. On any failure the method
    ''' throws, and the transaction is left for the caller to roll back.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDbProduct.clsRalbetoDrProduct)
        ' Everything runs inside one Try so that both the insert and the identity read report
        ' failures the same way.
        Try
            ' Begin the insert, don't insert any autokeys.
            Dim strInsert As String = "INSERT INTO [Product] ([ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice]) VALUES (@ProductPLUCode, @ProductTypeID, @ProductDescription, @ProductPackagingID, @ProductPrice, @PriceLvl1, @PriceLvl2, @PriceLvl3, @PriceLvl4, @PriceLvl5, @PriceLvl6, @PriceLvl7, @PriceLvl8, @PriceLvl9, @PriceLvl10, @PriceLvl11, @PriceLvl12, @PriceLvl13, @PriceLvl14, @PriceLvl15, @PriceLvl16, @PriceLvl17, @PriceLvl18, @PriceLvl19, @PriceLvl20, @ProductInactive, @ProductWeightBased, @ProductEANBarcode, @CyhperType, @CompanyTypeID, @ProductAccountingCode, @ProductTax, @ProductLocationID, @ProductWeight, @ProductTypeOrder, @SpecieCode, @ProductAreaID, @ProductGroupID, @ProductCost, @ProductOrderWarn, @ProductCustomText1, @ProductCustomText2, @ProductCustomerCode, @ProductIsSynch, @PackSizeID, @ProductLastSyncBL, @ProductLastSyncBN, @ProductLastSyncFS, @ProductBrandName, @UnitOfMeasureID, @ProductCurrentQTY, @ProductCurrentWeight, @PriceLvl21, @PriceLvl22, @PriceLvl23, @PriceLvl24, @PriceLvl25, @PriceLvl26, @PriceLvl27, @PriceLvl28, @PriceLvl29, @PriceLvl30, @ProductCustomText3, @ProductCustomText4, @ProductCustomText5, @ProductReplacementCode1, @ProductReplacementCode2, @ProductMinPrice)"
            ' The command is built with the caller's transaction; SqlClient rejects a command on a
            ' connection with a pending transaction unless that transaction is attached.
            Using cmdInsert As New SqlCommand(strInsert, scConnection, stTransaction)
                ' A 15-second limit applies here, rather than the 30-second SqlCommand default.
                cmdInsert.CommandTimeout = 15
                ' Each parameter is typed explicitly and its value is read from the row by the
                ' shared field-name constant. A DBNull held in the row passes straight through as
                ' SQL NULL. VarChar parameters have no size set, so SqlClient sizes them from the
                ' value given.
                cmdInsert.Parameters.Add("@ProductPLUCode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductPLUCode)
                cmdInsert.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameProductTypeID)
                cmdInsert.Parameters.Add("@ProductDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductDescription)
                cmdInsert.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameProductPackagingID)
                ' The product price and all thirty price levels are sent as Money, SQL Server's
                ' fixed four-decimal currency type.
                cmdInsert.Parameters.Add("@ProductPrice", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNameProductPrice)
                cmdInsert.Parameters.Add("@PriceLvl1", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl1)
                cmdInsert.Parameters.Add("@PriceLvl2", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl2)
                cmdInsert.Parameters.Add("@PriceLvl3", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl3)
                cmdInsert.Parameters.Add("@PriceLvl4", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl4)
                cmdInsert.Parameters.Add("@PriceLvl5", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl5)
                cmdInsert.Parameters.Add("@PriceLvl6", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl6)
                cmdInsert.Parameters.Add("@PriceLvl7", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl7)
                cmdInsert.Parameters.Add("@PriceLvl8", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl8)
                cmdInsert.Parameters.Add("@PriceLvl9", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl9)
                cmdInsert.Parameters.Add("@PriceLvl10", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl10)
                cmdInsert.Parameters.Add("@PriceLvl11", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl11)
                cmdInsert.Parameters.Add("@PriceLvl12", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl12)
                cmdInsert.Parameters.Add("@PriceLvl13", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl13)
                cmdInsert.Parameters.Add("@PriceLvl14", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl14)
                cmdInsert.Parameters.Add("@PriceLvl15", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl15)
                cmdInsert.Parameters.Add("@PriceLvl16", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl16)
                cmdInsert.Parameters.Add("@PriceLvl17", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl17)
                cmdInsert.Parameters.Add("@PriceLvl18", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl18)
                cmdInsert.Parameters.Add("@PriceLvl19", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl19)
                cmdInsert.Parameters.Add("@PriceLvl20", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl20)
                ' Flag columns such as ProductInactive, ProductWeightBased, ProductTax,
                ' ProductOrderWarn and ProductIsSynch are sent as Bit, so the row is expected to
                ' hold Boolean values or DBNull.
                cmdInsert.Parameters.Add("@ProductInactive", SqlDbType.Bit).Value = drRow(clsRalbetoDbProduct.FieldNameProductInactive)
                cmdInsert.Parameters.Add("@ProductWeightBased", SqlDbType.Bit).Value = drRow(clsRalbetoDbProduct.FieldNameProductWeightBased)
                ' The EAN barcode is sent as BigInt, a 64-bit integer, rather than as text.
                cmdInsert.Parameters.Add("@ProductEANBarcode", SqlDbType.BigInt).Value = drRow(clsRalbetoDbProduct.FieldNameProductEANBarcode)
                cmdInsert.Parameters.Add("@CyhperType", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameCyhperType)
                ' CompanyTypeID and SpecieCode are sent as SmallInt, limiting them to the 16-bit
                ' range of -32768 to 32767.
                cmdInsert.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbProduct.FieldNameCompanyTypeID)
                cmdInsert.Parameters.Add("@ProductAccountingCode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductAccountingCode)
                cmdInsert.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = drRow(clsRalbetoDbProduct.FieldNameProductTax)
                cmdInsert.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameProductLocationID)
                cmdInsert.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNameProductWeight)
                cmdInsert.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductTypeOrder)
                cmdInsert.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbProduct.FieldNameSpecieCode)
                cmdInsert.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameProductAreaID)
                cmdInsert.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameProductGroupID)
                cmdInsert.Parameters.Add("@ProductCost", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNameProductCost)
                cmdInsert.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = drRow(clsRalbetoDbProduct.FieldNameProductOrderWarn)
                cmdInsert.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductCustomText1)
                cmdInsert.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductCustomText2)
                cmdInsert.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductCustomerCode)
                cmdInsert.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(clsRalbetoDbProduct.FieldNameProductIsSynch)
                cmdInsert.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNamePackSizeID)
                ' The three last-sync timestamps are sent as DateTime and may be DBNull when no
                ' sync has happened.
                cmdInsert.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = drRow(clsRalbetoDbProduct.FieldNameProductLastSyncBL)
                cmdInsert.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = drRow(clsRalbetoDbProduct.FieldNameProductLastSyncBN)
                cmdInsert.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = drRow(clsRalbetoDbProduct.FieldNameProductLastSyncFS)
                cmdInsert.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductBrandName)
                cmdInsert.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameUnitOfMeasureID)
                cmdInsert.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNameProductCurrentQTY)
                cmdInsert.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNameProductCurrentWeight)
                ' Price levels 21 to 30 follow the quantity and weight columns here, matching
                ' where they sit in the INSERT text. Each placeholder is bound by name, so only
                ' the pairing of column and placeholder in the SQL string matters, not the order
                ' of these Add calls.
                cmdInsert.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl21)
                cmdInsert.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl22)
                cmdInsert.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl23)
                cmdInsert.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl24)
                cmdInsert.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl25)
                cmdInsert.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl26)
                cmdInsert.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl27)
                cmdInsert.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl28)
                cmdInsert.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl29)
                cmdInsert.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl30)
                cmdInsert.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductCustomText3)
                cmdInsert.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductCustomText4)
                cmdInsert.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductCustomText5)
                cmdInsert.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductReplacementCode1)
                cmdInsert.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductReplacementCode2)
                ' ProductMinPrice is sent as Decimal with no precision or scale set on the
                ' parameter, so SqlClient takes them from the value supplied.
                cmdInsert.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow(clsRalbetoDbProduct.FieldNameProductMinPrice)
                ' The affected-row count is not checked; a failed insert surfaces only as a
                ' SqlException, which the Catch below wraps.
                cmdInsert.ExecuteNonQuery()
            End Using
            ' The second command uses the same connection and transaction as the insert.
            ' @@Identity returns the last identity value generated in this session in any scope,
            ' which here is the Product insert just executed unless a trigger inserts into another
            ' identity table.
            Using cmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmd.CommandTimeout = 15
                ' ExecuteScalar returns the identity as an Object, which SQL Server reports as
                ' numeric, and it is stored directly into the row's ProductID field. The caller
                ' reads the new key from this same row instance.
                drRow(FieldNameProductID) = cmd.ExecuteScalar
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any other failure, from a parameter read, the insert or the identity query, is
            ' wrapped with the method and table name in the message. The original exception is
            ' kept as InnerException so the SqlException details remain available to the caller.
            Throw New ApplicationException("clsRalbetoDbProduct.InsertAutoKeys: Error inserting record to table ""Product"": " & ex.Message, ex)
        End Try
    End Sub

End Class

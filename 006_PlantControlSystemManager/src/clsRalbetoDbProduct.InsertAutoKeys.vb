' Inserts one product record into the SQL Server Product table and writes the database-generated
' key back into the caller's row object. The single shared method opens one connection and runs
' two commands on it in a fixed order. The first is a parameterised INSERT whose values are read
' from the row by field-name constant. The second is SELECT @@Identity, whose result is stored in
' the row's ProductID field. Any failure except a thread abort is rethrown as an
' ApplicationException that carries the method and table name and keeps the original exception as
' its inner exception.
Option Explicit On
Option Strict On

Imports System.ApplicationException
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports PlantControlSystemManager.modGlobals


Partial Friend NotInheritable Class clsRalbetoDbProduct
    ''' <summary>
    ''' Takes the row to insert and also changes it: on success, drRow's ProductID field holds the
    ''' new key, so callers can use the same object as the saved record. If the INSERT fails, the
    ''' identity read never runs and ProductID keeps whatever value it had before. If the INSERT
    ''' succeeds but the identity read fails, the record is already in the table but the row is not
    ''' updated, because the two commands do not share a transaction.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrProduct)
        Try
            ' Lists 68 columns, and each has a matching @ parameter in VALUES at the same
            ' position. ProductID is not in the list; the database generates it, and it is read
            ' back afterwards. Adding a column therefore takes three matching edits: the column
            ' name here, its @ placeholder at the same position in VALUES, and a Parameters.Add
            ' call below. SqlClient binds parameters by name, so the order of the Add calls does
            ' not matter, but every placeholder must have one.
            Const sqlCommandText As String = "INSERT INTO [Product] ([ProductPLUCode], [ProductTypeID], " &
                                             "[ProductDescription], [ProductPackagingID], [ProductPrice], " &
                                             "[PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], " &
                                             "[PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], " &
                                             "[PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], " &
                                             "[PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], " &
                                             "[ProductInactive], [ProductWeightBased], [ProductEANBarcode], " &
                                             "[CyhperType], [CompanyTypeID], " &
                                             "[ProductAccountingCode], [ProductTax], " &
                                             "[ProductLocationID], [ProductWeight], [ProductTypeOrder], " &
                                             "[SpecieCode], " &
                                             "[ProductAreaID], [ProductGroupID], " &
                                             "[ProductCost], [ProductOrderWarn], " &
                                             "[ProductCustomText1], [ProductCustomText2], " &
                                             "[ProductCustomerCode], " &
                                             "[ProductIsSynch], [PackSizeID], " &
                                             "[ProductLastSyncBL], [ProductLastSyncBN], " &
                                             "[ProductLastSyncFS], [ProductBrandName], " &
                                             "[UnitOfMeasureID], " &
                                             "[ProductCurrentQTY], " &
                                             "[ProductCurrentWeight]," &
                                             "[PriceLvl21]," &
                                             "[PriceLvl22]," &
                                             "[PriceLvl23]," &
                                             "[PriceLvl24]," &
                                             "[PriceLvl25]," &
                                             "[PriceLvl26]," &
                                             "[PriceLvl27]," &
                                             "[PriceLvl28]," &
                                             "[PriceLvl29]," &
                                             "[PriceLvl30]," &
                                             "[ProductCustomText3]," &
                                             "[ProductCustomText4]," &
                                             "[ProductCustomText5]," &
                                             "[ProductReplacementCode1]," &
                                             "[ProductReplacementCode2]," &
                                             "[ProductMinPrice]) " &
                                             "VALUES (@ProductPLUCode, @ProductTypeID, " &
                                             "@ProductDescription, @ProductPackagingID, @ProductPrice, " &
                                             "@PriceLvl1, @PriceLvl2, @PriceLvl3, @PriceLvl4, @PriceLvl5, " &
                                             "@PriceLvl6, @PriceLvl7, @PriceLvl8, @PriceLvl9, @PriceLvl10, " &
                                             "@PriceLvl11, @PriceLvl12, @PriceLvl13, @PriceLvl14, @PriceLvl15, " &
                                             "@PriceLvl16, @PriceLvl17, @PriceLvl18, @PriceLvl19, @PriceLvl20, " &
                                             "@ProductInactive, @ProductWeightBased, @ProductEANBarcode, " &
                                             "@CyhperType, @CompanyTypeID, " &
                                             "@ProductAccountingCode, @ProductTax, " &
                                             "@ProductLocationID, @ProductWeight, @ProductTypeOrder, " &
                                             "@SpecieCode, " &
                                             "@ProductAreaID, @ProductGroupID, " &
                                             "@ProductCost, @ProductOrderWarn, " &
                                             "@ProductCustomText1, @ProductCustomText2, " &
                                             "@ProductCustomerCode, " &
                                             "@ProductIsSynch, @PackSizeID, " &
                                             "@ProductLastSyncBL, @ProductLastSyncBN, " &
                                             "@ProductLastSyncFS, @ProductBrandName, @UnitOfMeasureID, " &
                                             "@ProductCurrentQTY, @ProductCurrentWeight, " &
                                             "@PriceLvl21,@PriceLvl22,@PriceLvl23,@PriceLvl24,@PriceLvl25," &
                                             "@PriceLvl26,@PriceLvl27,@PriceLvl28,@PriceLvl29,@PriceLvl30, " &
                                             "@ProductCustomText3,@ProductCustomText4,@ProductCustomText5, " &
                                             "@ProductReplacementCode1,@ProductReplacementCode2,@ProductMinPrice)"
            ' Both the INSERT and the identity query run on this one connection. @@Identity
            ' reports the last identity value generated in the connection's own session, so
            ' reading it on a different connection would not return this insert's key.
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(sqlCommandText, cn)
                    ' Sets a 15-second limit for the INSERT instead of the 30-second SqlCommand
                    ' default. A timeout raises a SqlException, which the general Catch below
                    ' wraps.
                    cm.CommandTimeout = 15
                    ' Each value is taken from drRow as an Object and converted to the declared
                    ' SqlDbType when the command runs. A DBNull.Value is sent as SQL NULL. A value
                    ' that cannot convert, such as text for an Int column, fails at
                    ' ExecuteNonQuery rather than here. VarChar parameters have no size set, so
                    ' SqlClient infers the length from each value.
                    cm.Parameters.Add("@ProductPLUCode", SqlDbType.VarChar).Value = drRow(FieldNameProductPLUCode)
                    cm.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = drRow(FieldNameProductTypeID)
                    cm.Parameters.Add("@ProductDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductDescription)
                    cm.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = drRow(FieldNameProductPackagingID)
                    cm.Parameters.Add("@ProductPrice", SqlDbType.Money).Value = drRow(FieldNameProductPrice)
                    cm.Parameters.Add("@PriceLvl1", SqlDbType.Money).Value = drRow(FieldNamePriceLvl1)
                    cm.Parameters.Add("@PriceLvl2", SqlDbType.Money).Value = drRow(FieldNamePriceLvl2)
                    cm.Parameters.Add("@PriceLvl3", SqlDbType.Money).Value = drRow(FieldNamePriceLvl3)
                    cm.Parameters.Add("@PriceLvl4", SqlDbType.Money).Value = drRow(FieldNamePriceLvl4)
                    cm.Parameters.Add("@PriceLvl5", SqlDbType.Money).Value = drRow(FieldNamePriceLvl5)
                    cm.Parameters.Add("@PriceLvl6", SqlDbType.Money).Value = drRow(FieldNamePriceLvl6)
                    cm.Parameters.Add("@PriceLvl7", SqlDbType.Money).Value = drRow(FieldNamePriceLvl7)
                    cm.Parameters.Add("@PriceLvl8", SqlDbType.Money).Value = drRow(FieldNamePriceLvl8)
                    cm.Parameters.Add("@PriceLvl9", SqlDbType.Money).Value = drRow(FieldNamePriceLvl9)
                    cm.Parameters.Add("@PriceLvl10", SqlDbType.Money).Value = drRow(FieldNamePriceLvl10)
                    cm.Parameters.Add("@PriceLvl11", SqlDbType.Money).Value = drRow(FieldNamePriceLvl11)
                    cm.Parameters.Add("@PriceLvl12", SqlDbType.Money).Value = drRow(FieldNamePriceLvl12)
                    cm.Parameters.Add("@PriceLvl13", SqlDbType.Money).Value = drRow(FieldNamePriceLvl13)
                    cm.Parameters.Add("@PriceLvl14", SqlDbType.Money).Value = drRow(FieldNamePriceLvl14)
                    cm.Parameters.Add("@PriceLvl15", SqlDbType.Money).Value = drRow(FieldNamePriceLvl15)
                    cm.Parameters.Add("@PriceLvl16", SqlDbType.Money).Value = drRow(FieldNamePriceLvl16)
                    cm.Parameters.Add("@PriceLvl17", SqlDbType.Money).Value = drRow(FieldNamePriceLvl17)
                    cm.Parameters.Add("@PriceLvl18", SqlDbType.Money).Value = drRow(FieldNamePriceLvl18)
                    cm.Parameters.Add("@PriceLvl19", SqlDbType.Money).Value = drRow(FieldNamePriceLvl19)
                    cm.Parameters.Add("@PriceLvl20", SqlDbType.Money).Value = drRow(FieldNamePriceLvl20)
                    cm.Parameters.Add("@ProductInactive", SqlDbType.Bit).Value = drRow(FieldNameProductInactive)
                    cm.Parameters.Add("@ProductWeightBased", SqlDbType.Bit).Value = drRow(FieldNameProductWeightBased)
                    ' BigInt holds values beyond Int's upper limit of 2,147,483,647. A 13-digit
                    ' number such as 4006381333931 would overflow Int but fits here.
                    cm.Parameters.Add("@ProductEANBarcode", SqlDbType.BigInt).Value = drRow(FieldNameProductEANBarcode)
                    cm.Parameters.Add("@CyhperType", SqlDbType.VarChar).Value = drRow(FieldNameCyhperType)
                    ' SmallInt accepts only -32768 to 32767. A row value outside that range makes
                    ' the insert fail, and the failure is reported through the wrapped
                    ' ApplicationException.
                    cm.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
                    cm.Parameters.Add("@ProductAccountingCode", SqlDbType.VarChar).Value = drRow(FieldNameProductAccountingCode)
                    cm.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = drRow(FieldNameProductTax)
                    cm.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = drRow(FieldNameProductLocationID)
                    cm.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = drRow(FieldNameProductWeight)
                    cm.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = drRow(FieldNameProductTypeOrder)
                    cm.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNameSpecieCode)
                    cm.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = drRow(FieldNameProductAreaID)
                    cm.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = drRow(FieldNameProductGroupID)
                    cm.Parameters.Add("@ProductCost", SqlDbType.Money).Value = drRow(FieldNameProductCost)
                    cm.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = drRow(FieldNameProductOrderWarn)
                    cm.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText1)
                    cm.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText2)
                    cm.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomerCode)
                    cm.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(FieldNameProductIsSynch)
                    cm.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = drRow(FieldNamePackSizeID)
                    cm.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = drRow(FieldNameProductLastSyncBL)
                    cm.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = drRow(FieldNameProductLastSyncBN)
                    cm.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = drRow(FieldNameProductLastSyncFS)
                    cm.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = drRow(FieldNameProductBrandName)
                    cm.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameUnitOfMeasureID)
                    cm.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = drRow(FieldNameProductCurrentQTY)
                    cm.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = drRow(FieldNameProductCurrentWeight)
                    cm.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = drRow(FieldNamePriceLvl21)
                    cm.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = drRow(FieldNamePriceLvl22)
                    cm.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = drRow(FieldNamePriceLvl23)
                    cm.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = drRow(FieldNamePriceLvl24)
                    cm.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = drRow(FieldNamePriceLvl25)
                    cm.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = drRow(FieldNamePriceLvl26)
                    cm.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = drRow(FieldNamePriceLvl27)
                    cm.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = drRow(FieldNamePriceLvl28)
                    cm.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = drRow(FieldNamePriceLvl29)
                    cm.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = drRow(FieldNamePriceLvl30)
                    cm.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText3)
                    cm.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText4)
                    cm.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText5)
                    cm.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = drRow(FieldNameProductReplacementCode1)
                    cm.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = drRow(FieldNameProductReplacementCode2)
                    ' This is the only parameter typed as Decimal rather than Money. No precision
                    ' or scale is set, so SqlClient derives them from the value it is given.
                    cm.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductMinPrice)
                    ' The row count returned here is ignored. Success is assumed unless an
                    ' exception is thrown, and an exception skips the identity read.
                    cm.ExecuteNonQuery()
                End Using
                ' Must run after the INSERT and on the same open connection, or @@Identity would
                ' not refer to the new record. If no identity value has been generated in the
                ' session, the result is NULL.
                Using cm As New SqlCommand("SELECT @@Identity", cn)
                    cm.CommandTimeout = 15
                    ' @@Identity is returned as a numeric value, so ExecuteScalar gives a boxed
                    ' Decimal. For example, if the new record receives key 1045, the ProductID
                    ' field is set to 1045 as a Decimal and not as an Integer. Any conversion to
                    ' the field's own type depends on how drRow's indexer stores the value.
                    drRow(FieldNameProductID) = cm.ExecuteScalar()
                End Using
                ' Closes the connection once both commands succeed. If an exception skips this
                ' line, the end of the Using block still releases the connection.
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Placed before the general Catch so that a thread abort propagates as itself and is
            ' not wrapped as a database error.
            Throw
        Catch ex As Exception
            ' Prefixes the message with the method and table name and passes ex as the inner
            ' exception, so the SqlException or conversion error that caused the failure is still
            ' available to callers.
            Throw New ApplicationException("clsRalbetoDbProduct.InsertAutoKeys: " &
                                           "Error inserting record to table ""Product"": " & ex.Message, ex)
        End Try
    End Sub

End Class

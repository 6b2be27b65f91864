' Adds one product row to the Product table over a SQL Server connection supplied by the caller,
' then writes the key the server generated back into the same in-memory row. A single shared
' method builds a parameterized INSERT from the row object's values and runs it. It then queries
' @@Identity on that same connection, so the key is read from the session that did the insert. The
' connection is never opened or closed here: the caller owns it and must open it before calling.
' Failures surface as ApplicationException carrying the original error, except thread aborts,
' which pass through untouched.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region "Auto Increment"

    ''' <summary>
    ''' drRow supplies every inserted value and also receives the new key, so the method both reads
    ''' and changes it. ProductID is left out of the column list because the database assigns it.
    ''' Call this only with an open connection, since both commands run on it straight away.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrProduct)

        ' One Try covers both the insert and the key lookup, so a failure in either step is
        ' reported through the same wrapped exception. If only the lookup fails, the inserted row
        ' stays in the table.
        Try
            ' The column list and the VALUES list pair up by position, so they must stay in the
            ' same order. Every @ placeholder also needs a matching parameter added below, or SQL
            ' Server rejects the statement for an unsupplied parameter. Values travel as
            ' parameters, so text containing quotes needs no escaping here.
            Const sSql As String = "INSERT INTO [Product] " & _
             "([ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], " & _
             "[ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], " & _
             "[PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], " & _
             "[PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], " & _
             "[PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], " & _
             "[ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], " & _
             "[ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], " & _
             "[ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], " & _
             "[ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], " & _
             "[ProductIsSynch], [PackSizeID], [ProductLastSyncBL], " & _
             "[ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice]" & _
             ") VALUES " & _
             "(@ProductPLUCode, @ProductTypeID, @ProductDescription, @ProductPackagingID, " & _
             "@ProductPrice, @PriceLvl1, @PriceLvl2, @PriceLvl3, @PriceLvl4, @PriceLvl5, " & _
             "@PriceLvl6, @PriceLvl7, @PriceLvl8, @PriceLvl9, @PriceLvl10, @PriceLvl11, " & _
             "@PriceLvl12, @PriceLvl13, @PriceLvl14, @PriceLvl15, @PriceLvl16, @PriceLvl17, " & _
             "@PriceLvl18, @PriceLvl19, @PriceLvl20, @ProductInactive, @ProductWeightBased, " & _
             "@ProductEANBarcode, @CyhperType, @CompanyTypeID, @ProductAccountingCode, " & _
             "@ProductTax, @ProductLocationID, @ProductWeight, @ProductTypeOrder, " & _
             "@SpecieCode, @ProductAreaID, @ProductGroupID, @ProductCost, " & _
             "@ProductOrderWarn, @ProductCustomText1, @ProductCustomText2, " & _
             "@ProductCustomerCode, @ProductIsSynch, @PackSizeID, @ProductLastSyncBL, " & _
             "@ProductLastSyncBN, @ProductLastSyncFS, @ProductBrandName, @UnitOfMeasureID, @ProductCurrentQTY, @ProductCurrentWeight, @PriceLvl21, @PriceLvl22, @PriceLvl23, @PriceLvl24, @PriceLvl25, @PriceLvl26, @PriceLvl27, @PriceLvl28, @PriceLvl29, @PriceLvl30, @ProductCustomText3, @ProductCustomText4, @ProductCustomText5, @ProductReplacementCode1, @ProductReplacementCode2, @ProductMinPrice)"

            ' Using disposes the command when the block ends, even on an exception, while the
            ' connection stays open for the identity query that follows.
            Using sqlCmd As New SqlCommand(sSql, scConnection)

                ' Each command gets fifteen seconds. A slower insert raises a timeout
                ' SqlException, which the outer Catch wraps.
                sqlCmd.CommandTimeout = 15
                ' SqlClient binds parameters by name, so the order of these Add calls need not
                ' match the column list, but each name must match its placeholder exactly. A row
                ' value of DBNull.Value is sent as SQL NULL. A value of Nothing leaves the
                ' parameter without a value, and the command fails as if it had not been supplied.
                sqlCmd.Parameters.Add("@ProductPLUCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductPLUCode)
                sqlCmd.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = drRow.Item(FieldNameProductTypeID)
                sqlCmd.Parameters.Add("@ProductDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductDescription)
                sqlCmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = drRow.Item(FieldNameProductPackagingID)
                ' Money parameters take the row's price values as decimals. A value that cannot be
                ' converted, or falls outside the Money range, fails when the command executes and
                ' is wrapped by the outer Catch.
                sqlCmd.Parameters.Add("@ProductPrice", SqlDbType.Money).Value = drRow.Item(FieldNameProductPrice)
                sqlCmd.Parameters.Add("@PriceLvl1", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl1)
                sqlCmd.Parameters.Add("@PriceLvl2", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl2)
                sqlCmd.Parameters.Add("@PriceLvl3", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl3)
                sqlCmd.Parameters.Add("@PriceLvl4", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl4)
                sqlCmd.Parameters.Add("@PriceLvl5", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl5)
                sqlCmd.Parameters.Add("@PriceLvl6", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl6)
                sqlCmd.Parameters.Add("@PriceLvl7", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl7)
                sqlCmd.Parameters.Add("@PriceLvl8", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl8)
                sqlCmd.Parameters.Add("@PriceLvl9", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl9)
                sqlCmd.Parameters.Add("@PriceLvl10", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl10)
                sqlCmd.Parameters.Add("@PriceLvl11", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl11)
                sqlCmd.Parameters.Add("@PriceLvl12", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl12)
                sqlCmd.Parameters.Add("@PriceLvl13", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl13)
                sqlCmd.Parameters.Add("@PriceLvl14", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl14)
                sqlCmd.Parameters.Add("@PriceLvl15", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl15)
                sqlCmd.Parameters.Add("@PriceLvl16", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl16)
                sqlCmd.Parameters.Add("@PriceLvl17", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl17)
                sqlCmd.Parameters.Add("@PriceLvl18", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl18)
                sqlCmd.Parameters.Add("@PriceLvl19", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl19)
                sqlCmd.Parameters.Add("@PriceLvl20", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl20)
                sqlCmd.Parameters.Add("@ProductInactive", SqlDbType.Bit).Value = drRow.Item(FieldNameProductInactive)
                sqlCmd.Parameters.Add("@ProductWeightBased", SqlDbType.Bit).Value = drRow.Item(FieldNameProductWeightBased)
                ' The barcode is sent as a 64-bit integer rather than text. Leading zeros
                ' therefore do not survive: 0012345678905 is stored as 12345678905.
                sqlCmd.Parameters.Add("@ProductEANBarcode", SqlDbType.BigInt).Value = drRow.Item(FieldNameProductEANBarcode)
                sqlCmd.Parameters.Add("@CyhperType", SqlDbType.VarChar).Value = drRow.Item(FieldNameCyhperType)
                sqlCmd.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow.Item(FieldNameCompanyTypeID)
                sqlCmd.Parameters.Add("@ProductAccountingCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductAccountingCode)
                sqlCmd.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = drRow.Item(FieldNameProductTax)
                sqlCmd.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = drRow.Item(FieldNameProductLocationID)
                sqlCmd.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = drRow.Item(FieldNameProductWeight)
                sqlCmd.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductTypeOrder)
                sqlCmd.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNameSpecieCode)
                sqlCmd.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = drRow.Item(FieldNameProductAreaID)
                sqlCmd.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = drRow.Item(FieldNameProductGroupID)
                sqlCmd.Parameters.Add("@ProductCost", SqlDbType.Money).Value = drRow.Item(FieldNameProductCost)
                sqlCmd.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = drRow.Item(FieldNameProductOrderWarn)
                sqlCmd.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductCustomText1)
                sqlCmd.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductCustomText2)
                sqlCmd.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductCustomerCode)
                sqlCmd.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow.Item(FieldNameProductIsSynch)
                sqlCmd.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = drRow.Item(FieldNamePackSizeID)
                ' DateTime parameters map to SQL datetime, whose range starts in the year 1753, so
                ' a .NET default date of year 1 fails at execution. DBNull.Value stores NULL
                ' instead.
                sqlCmd.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = drRow.Item(FieldNameProductLastSyncBL)
                sqlCmd.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = drRow.Item(FieldNameProductLastSyncBN)
                sqlCmd.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = drRow.Item(FieldNameProductLastSyncFS)
                sqlCmd.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductBrandName)
                sqlCmd.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow.Item(FieldNameUnitOfMeasureID)
                sqlCmd.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = drRow.Item(FieldNameProductCurrentQTY)
                sqlCmd.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = drRow.Item(FieldNameProductCurrentWeight)
                sqlCmd.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl21)
                sqlCmd.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl22)
                sqlCmd.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl23)
                sqlCmd.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl24)
                sqlCmd.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl25)
                sqlCmd.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl26)
                sqlCmd.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl27)
                sqlCmd.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl28)
                sqlCmd.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl29)
                sqlCmd.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl30)
                sqlCmd.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductCustomText3)
                sqlCmd.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductCustomText4)
                sqlCmd.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductCustomText5)
                sqlCmd.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductReplacementCode1)
                sqlCmd.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductReplacementCode2)
                ' Unlike the other prices, this one is sent as Decimal rather than Money. No
                ' precision or scale is set, so SqlClient infers them from the value supplied.
                sqlCmd.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductMinPrice)

                ' The affected-row count returned here is ignored. A constraint or type error
                ' throws instead, which skips the identity lookup below.
                sqlCmd.ExecuteNonQuery()

            End Using
            ' @@Identity is the last identity value produced in this connection's session, on any
            ' table. So this query must run on the same connection directly after the insert, with
            ' no other insert in between.
            Using sqlCmd As New SqlCommand("SELECT @@Identity", scConnection)
                sqlCmd.CommandTimeout = 15
                ' ExecuteScalar returns the first column of the first row, which for @@Identity is
                ' a Decimal. For example, if the server assigned 1042, the row's ProductID becomes
                ' 1042 held as a Decimal. If the session generated no identity, the result is
                ' DBNull.Value.
                drRow.Item(FieldNameProductID) = sqlCmd.ExecuteScalar()
            End Using

        Catch thread As System.Threading.ThreadAbortException

            ' Rethrown as is so the general handler below cannot turn an abort into a data error.
            ' The runtime would re-raise it at the end of the Catch anyway.
            Throw

        Catch ex As Exception

            ' Wraps every other failure, including SqlException and timeouts, in a message that
            ' names this method and the table. The original exception is kept as InnerException
            ' for callers that need the SQL error details.
            Throw New ApplicationException _
                ("clsRalbetoDbProduct.InsertAutoKeys: Error inserting record to table ""Product"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class

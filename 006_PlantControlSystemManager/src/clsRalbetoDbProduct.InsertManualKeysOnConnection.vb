' Inserts one product record into the Product table over a connection the caller supplies, writing
' every column, ProductID included, from a clsRalbetoDrProduct row. The statement names 69
' columns, each with a matching named placeholder, and each placeholder gets an explicitly typed
' SqlParameter whose value is read from the row through a field-name constant of this class. The
' connection must already be open, and the method never opens, closes or disposes it. Any failure
' except a thread abort leaves as an ApplicationException that wraps the original exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region "Insert"

    ''' <summary>
    ''' Takes the key from drRow rather than from the database, so the caller must supply a
    ''' ProductID the table will accept. Nothing is returned: a normal return means the statement
    ''' ran without error, and any problem surfaces as an exception.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrProduct)

        ' Everything from building the command to executing it sits in one Try, so failures from
        ' parameter conversion, the connection state or the server all go through the same two
        ' Catch clauses.
        Try
            ' The column list and the VALUES list must stay in the same order and have the same
            ' length (69 each), because SQL pairs them by position. Each placeholder name must
            ' exactly match a parameter added below. A placeholder with no parameter makes the
            ' server reject the batch with an undeclared-variable error.
            Dim sSQL As String = "INSERT INTO [Product] (" & _
                  "[ProductID], " & _
                  "[ProductPLUCode], " & _
                  "[ProductTypeID], " & _
                  "[ProductDescription], " & _
                  "[ProductPackagingID], " & _
                  "[ProductPrice], " & _
                  "[PriceLvl1], " & _
                  "[PriceLvl2], " & _
                  "[PriceLvl3], " & _
                  "[PriceLvl4], " & _
                  "[PriceLvl5], " & _
                  "[PriceLvl6], " & _
                  "[PriceLvl7], " & _
                  "[PriceLvl8], " & _
                  "[PriceLvl9], " & _
                  "[PriceLvl10], " & _
                  "[PriceLvl11], " & _
                  "[PriceLvl12], " & _
                  "[PriceLvl13], " & _
                  "[PriceLvl14], " & _
                  "[PriceLvl15], " & _
                  "[PriceLvl16], " & _
                  "[PriceLvl17], " & _
                  "[PriceLvl18], " & _
                  "[PriceLvl19], " & _
                  "[PriceLvl20], " & _
                  "[ProductInactive], " & _
                  "[ProductWeightBased], " & _
                  "[ProductEANBarcode], " & _
                  "[CyhperType], " & _
                  "[CompanyTypeID], " & _
                  "[ProductAccountingCode], " & _
                  "[ProductTax], " & _
                  "[ProductLocationID], " & _
                  "[ProductWeight], " & _
                  "[ProductTypeOrder], " & _
                  "[SpecieCode], " & _
                  "[ProductAreaID], " & _
                  "[ProductGroupID], " & _
                  "[ProductCost], " & _
                  "[ProductOrderWarn], " & _
                  "[ProductCustomText1], " & _
                  "[ProductCustomText2], " & _
                  "[ProductCustomerCode], " & _
                  "[ProductIsSynch], " & _
                  "[PackSizeID], " & _
                  "[ProductLastSyncBL], " & _
                  "[ProductLastSyncBN], " & _
                  "[ProductLastSyncFS], " & _
                  "[ProductBrandName], " & _
                  "[UnitOfMeasureID], " & _
                  "[ProductCurrentQTY], " & _
                  "[ProductCurrentWeight], " & _
                  "[PriceLvl21], " & _
                  "[PriceLvl22], " & _
                  "[PriceLvl23], " & _
                  "[PriceLvl24], " & _
                  "[PriceLvl25], " & _
                  "[PriceLvl26], " & _
                  "[PriceLvl27], " & _
                  "[PriceLvl28], " & _
                  "[PriceLvl29], " & _
                  "[PriceLvl30], " & _
                  "[ProductCustomText3], " & _
                  "[ProductCustomText4], " & _
                  "[ProductCustomText5], " & _
                  "[ProductReplacementCode1], " & _
                  "[ProductReplacementCode2], " & _
                  "[ProductMinPrice]" & _
                ") VALUES (" & _
                   "@ProductID, " & _
                   "@ProductPLUCode, " & _
                   "@ProductTypeID, " & _
                   "@ProductDescription, " & _
                   "@ProductPackagingID, " & _
                   "@ProductPrice, " & _
                   "@PriceLvl1, " & _
                   "@PriceLvl2, " & _
                   "@PriceLvl3, " & _
                   "@PriceLvl4, " & _
                   "@PriceLvl5, " & _
                   "@PriceLvl6, " & _
                   "@PriceLvl7, " & _
                   "@PriceLvl8, " & _
                   "@PriceLvl9, " & _
                   "@PriceLvl10, " & _
                   "@PriceLvl11, " & _
                   "@PriceLvl12, " & _
                   "@PriceLvl13, " & _
                   "@PriceLvl14, " & _
                   "@PriceLvl15, " & _
                   "@PriceLvl16, " & _
                   "@PriceLvl17, " & _
                   "@PriceLvl18, " & _
                   "@PriceLvl19, " & _
                   "@PriceLvl20, " & _
                   "@ProductInactive, " & _
                   "@ProductWeightBased, " & _
                   "@ProductEANBarcode, " & _
                   "@CyhperType, " & _
                   "@CompanyTypeID, " & _
                   "@ProductAccountingCode, " & _
                   "@ProductTax, " & _
                   "@ProductLocationID, " & _
                   "@ProductWeight, " & _
                   "@ProductTypeOrder, " & _
                   "@SpecieCode, " & _
                   "@ProductAreaID, " & _
                   "@ProductGroupID, " & _
                   "@ProductCost, " & _
                   "@ProductOrderWarn, " & _
                   "@ProductCustomText1, " & _
                   "@ProductCustomText2, " & _
                   "@ProductCustomerCode, " & _
                   "@ProductIsSynch, " & _
                   "@PackSizeID, " & _
                   "@ProductLastSyncBL, " & _
                   "@ProductLastSyncBN, " & _
                   "@ProductLastSyncFS, " & _
                   "@ProductBrandName, " & _
                   "@UnitOfMeasureID, " & _
                   "@ProductCurrentQTY, " & _
                   "@ProductCurrentWeight, " & _
                   "@PriceLvl21, " & _
                   "@PriceLvl22, " & _
                   "@PriceLvl23, " & _
                   "@PriceLvl24, " & _
                   "@PriceLvl25, " & _
                   "@PriceLvl26, " & _
                   "@PriceLvl27, " & _
                   "@PriceLvl28, " & _
                   "@PriceLvl29, " & _
                   "@PriceLvl30, " & _
                   "@ProductCustomText3, " & _
                   "@ProductCustomText4, " & _
                   "@ProductCustomText5, " & _
                   "@ProductReplacementCode1, " & _
                   "@ProductReplacementCode2, " & _
                   "@ProductMinPrice" & _
                 ")"

            ' CreateCommand ties the command to scConnection and sets no Transaction. If the
            ' caller has begun a local transaction on that connection, ExecuteNonQuery throws
            ' until the command is enlisted. The Using block disposes only the command, never the
            ' connection.
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                ' Row values go only through parameters, never into this text, so quotes or other
                ' SQL characters in descriptions or codes are sent as data.
                cmdToExecute.CommandText = sSQL
                ' Fifteen seconds is the execution limit. A blocked or slow insert past that limit
                ' raises a SqlException timeout, which the general Catch wraps.
                cmdToExecute.CommandTimeout = 15

                ' SqlClient binds these parameters by name, so the order of the Add calls does not
                ' have to match the statement, although here it does. Each value is whatever
                ' drRow's default indexer returns for the constant, assigned unchanged.
                ' DBNull.Value sends SQL NULL, while Nothing leaves the parameter unsupplied and
                ' the insert fails.
                cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameProductID)
                ' A VarChar parameter with no explicit size takes its size from the assigned
                ' string's length. A text longer than the column therefore reaches the server and
                ' fails there as truncation, not in the client.
                cmdToExecute.Parameters.Add("@ProductPLUCode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductPLUCode)
                cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameProductTypeID)
                cmdToExecute.Parameters.Add("@ProductDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductDescription)
                cmdToExecute.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameProductPackagingID)
                ' Money parameters require a value that converts to a decimal within SQL money's
                ' range. Anything that cannot convert raises an exception before the command is
                ' sent.
                cmdToExecute.Parameters.Add("@ProductPrice", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNameProductPrice)
                ' PriceLvl1 through PriceLvl20 follow ProductPrice in the same sequence as the
                ' column list. PriceLvl21 to PriceLvl30 are bound further down, matching their
                ' later position in the statement.
                cmdToExecute.Parameters.Add("@PriceLvl1", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl1)
                cmdToExecute.Parameters.Add("@PriceLvl2", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl2)
                cmdToExecute.Parameters.Add("@PriceLvl3", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl3)
                cmdToExecute.Parameters.Add("@PriceLvl4", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl4)
                cmdToExecute.Parameters.Add("@PriceLvl5", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl5)
                cmdToExecute.Parameters.Add("@PriceLvl6", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl6)
                cmdToExecute.Parameters.Add("@PriceLvl7", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl7)
                cmdToExecute.Parameters.Add("@PriceLvl8", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl8)
                cmdToExecute.Parameters.Add("@PriceLvl9", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl9)
                cmdToExecute.Parameters.Add("@PriceLvl10", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl10)
                cmdToExecute.Parameters.Add("@PriceLvl11", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl11)
                cmdToExecute.Parameters.Add("@PriceLvl12", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl12)
                cmdToExecute.Parameters.Add("@PriceLvl13", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl13)
                cmdToExecute.Parameters.Add("@PriceLvl14", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl14)
                cmdToExecute.Parameters.Add("@PriceLvl15", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl15)
                cmdToExecute.Parameters.Add("@PriceLvl16", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl16)
                cmdToExecute.Parameters.Add("@PriceLvl17", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl17)
                cmdToExecute.Parameters.Add("@PriceLvl18", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl18)
                cmdToExecute.Parameters.Add("@PriceLvl19", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl19)
                cmdToExecute.Parameters.Add("@PriceLvl20", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl20)
                ' Bit parameters take Boolean values. ProductInactive, ProductWeightBased,
                ' ProductTax, ProductOrderWarn and ProductIsSynch all use this type.
                cmdToExecute.Parameters.Add("@ProductInactive", SqlDbType.Bit).Value = drRow(clsRalbetoDbProduct.FieldNameProductInactive)
                cmdToExecute.Parameters.Add("@ProductWeightBased", SqlDbType.Bit).Value = drRow(clsRalbetoDbProduct.FieldNameProductWeightBased)
                ' BigInt holds a 64-bit integer, so the barcode is stored as a number, not as
                ' text. Leading zeros on a code are not kept by this column type.
                cmdToExecute.Parameters.Add("@ProductEANBarcode", SqlDbType.BigInt).Value = drRow(clsRalbetoDbProduct.FieldNameProductEANBarcode)
                ' The name CyhperType is used as it stands in the column, the placeholder and the
                ' field constant. Renaming any one of them breaks the binding.
                cmdToExecute.Parameters.Add("@CyhperType", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameCyhperType)
                ' SmallInt accepts only -32768 to 32767. For example, a CompanyTypeID of 40000
                ' raises an overflow during conversion and ends up as the wrapped
                ' ApplicationException. SpecieCode below uses the same type and range.
                cmdToExecute.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbProduct.FieldNameCompanyTypeID)
                cmdToExecute.Parameters.Add("@ProductAccountingCode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductAccountingCode)
                cmdToExecute.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = drRow(clsRalbetoDbProduct.FieldNameProductTax)
                cmdToExecute.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameProductLocationID)
                ' ProductWeight, ProductCurrentQTY and ProductCurrentWeight are bound as Money
                ' like the prices. A fractional weight such as 1.25 is sent as a decimal value.
                cmdToExecute.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNameProductWeight)
                cmdToExecute.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductTypeOrder)
                cmdToExecute.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbProduct.FieldNameSpecieCode)
                cmdToExecute.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameProductAreaID)
                cmdToExecute.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameProductGroupID)
                cmdToExecute.Parameters.Add("@ProductCost", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNameProductCost)
                cmdToExecute.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = drRow(clsRalbetoDbProduct.FieldNameProductOrderWarn)
                cmdToExecute.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductCustomText1)
                cmdToExecute.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductCustomText2)
                cmdToExecute.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductCustomerCode)
                cmdToExecute.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(clsRalbetoDbProduct.FieldNameProductIsSynch)
                cmdToExecute.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNamePackSizeID)
                ' The three LastSync parameters use SQL datetime, whose range is narrower than
                ' .NET DateTime. A value such as DateTime.MinValue fails with an overflow instead
                ' of being stored.
                cmdToExecute.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = drRow(clsRalbetoDbProduct.FieldNameProductLastSyncBL)
                cmdToExecute.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = drRow(clsRalbetoDbProduct.FieldNameProductLastSyncBN)
                cmdToExecute.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = drRow(clsRalbetoDbProduct.FieldNameProductLastSyncFS)
                cmdToExecute.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductBrandName)
                cmdToExecute.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow(clsRalbetoDbProduct.FieldNameUnitOfMeasureID)
                cmdToExecute.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNameProductCurrentQTY)
                cmdToExecute.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNameProductCurrentWeight)

                ' This second group of price levels is bound after the quantity and weight fields
                ' because the column list places PriceLvl21 to PriceLvl30 there. Moving these
                ' lines has no effect on binding, since names decide it.
                cmdToExecute.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl21)
                cmdToExecute.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl22)
                cmdToExecute.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl23)
                cmdToExecute.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl24)
                cmdToExecute.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl25)
                cmdToExecute.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl26)
                cmdToExecute.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl27)
                cmdToExecute.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl28)
                cmdToExecute.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl29)
                cmdToExecute.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = drRow(clsRalbetoDbProduct.FieldNamePriceLvl30)
                ' ProductCustomText3 to ProductCustomText5 and the two replacement codes are
                ' VarChar parameters like the earlier text fields, each sized from its value.
                cmdToExecute.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductCustomText3)
                cmdToExecute.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductCustomText4)
                cmdToExecute.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductCustomText5)
                cmdToExecute.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductReplacementCode1)
                cmdToExecute.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProduct.FieldNameProductReplacementCode2)
                ' ProductMinPrice is bound as Decimal, unlike the other prices. With no precision
                ' or scale set, SqlClient infers both from the value, so 12.5 is sent with a scale
                ' of 1.
                cmdToExecute.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow(clsRalbetoDbProduct.FieldNameProductMinPrice)

                ' The affected-row count returned here is discarded. A rejected insert shows up
                ' only as a SqlException, for example a key or constraint violation, not as a zero
                ' return.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched, so the caller sees the abort itself and not an
            ' ApplicationException wrapping it. The more general clause below would otherwise
            ' catch it first.
            Throw
        Catch ex As Exception
            ' The message adds a fixed prefix and the table name to the original text. The
            ' original exception is kept as InnerException, so a caller that needs the
            ' SqlException Number or the details of a conversion error must unwrap it.
            Throw New ApplicationException("clsRalbetoDbProduct.Insert: Error inserting record to table ""Product"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class

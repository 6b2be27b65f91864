' Adds one row to the Product table through an SqlConnection supplied by the caller and returns
' the identity value the database assigned to that row. The single shared function builds a
' parameterised INSERT naming every column, binds each argument to a named parameter, runs it, and
' then asks the same connection for @@Identity. Required arguments are bound directly, while each
' optional argument is checked and sent as DBNull.Value when it is Nothing. Any failure except a
' thread abort is rethrown as an ApplicationException that keeps the original as its inner
' exception. The connection is neither opened nor closed here, so the caller owns its lifetime.
#Region " Imports "

Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class clsRalbetoDbProduct

    ''' <summary>
    ''' Requires scConnection to be open already, and neither command is given a Transaction, so the
    ''' connection must have no pending local SqlTransaction; otherwise SqlClient raises
    ''' InvalidOperationException, which the handler at the end wraps. Arguments map one-to-one, in
    ''' declaration order, to the columns listed in the INSERT, so adding a column means a new
    ''' argument, a column name, a placeholder and a parameter binding that all agree. The plain
    ''' Integer, Decimal, Boolean and Long arguments cannot express NULL and always store a value.
    ''' </summary>
    Friend Shared Function Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal strProductPLUCode As String, _
            ByVal intProductTypeID As Integer, _
            ByVal strProductDescription As String, _
            ByVal intProductPackagingID As Integer, _
            ByVal decProductPrice As Decimal, _
            ByVal decPriceLvl1 As Decimal, _
            ByVal decPriceLvl2 As Decimal, _
            ByVal decPriceLvl3 As Decimal, _
            ByVal decPriceLvl4 As Decimal, _
            ByVal decPriceLvl5 As Decimal, _
            ByVal decPriceLvl6 As Decimal, _
            ByVal decPriceLvl7 As Decimal, _
            ByVal decPriceLvl8 As Decimal, _
            ByVal decPriceLvl9 As Decimal, _
            ByVal decPriceLvl10 As Decimal, _
            ByVal decPriceLvl11 As Decimal, _
            ByVal decPriceLvl12 As Decimal, _
            ByVal decPriceLvl13 As Decimal, _
            ByVal decPriceLvl14 As Decimal, _
            ByVal decPriceLvl15 As Decimal, _
            ByVal decPriceLvl16 As Decimal, _
            ByVal decPriceLvl17 As Decimal, _
            ByVal decPriceLvl18 As Decimal, _
            ByVal decPriceLvl19 As Decimal, _
            ByVal decPriceLvl20 As Decimal, _
            ByVal blnProductInactive As Boolean, _
            ByVal blnProductWeightBased As Boolean, _
            ByVal lngProductEANBarcode As Long, _
            ByVal strCyhperType As String, _
            ByVal shtCompanyTypeID As Nullable(Of Short), _
            ByVal strProductAccountingCode As String, _
            ByVal blnProductTax As Nullable(Of Boolean), _
            ByVal intProductLocationID As Nullable(Of Integer), _
            ByVal decProductWeight As Nullable(Of Decimal), _
            ByVal strProductTypeOrder As String, _
            ByVal shtSpecieCode As Nullable(Of Short), _
            ByVal intProductAreaID As Nullable(Of Integer), _
            ByVal intProductGroupID As Nullable(Of Integer), _
            ByVal decProductCost As Nullable(Of Decimal), _
            ByVal blnProductOrderWarn As Nullable(Of Boolean), _
            ByVal strProductCustomText1 As String, _
            ByVal strProductCustomText2 As String, _
            ByVal strProductCustomerCode As String, _
            ByVal blnProductIsSynch As Nullable(Of Boolean), _
            ByVal intPackSizeID As Nullable(Of Integer), _
            ByVal dtProductLastSyncBL As Nullable(Of Date), _
            ByVal dtProductLastSyncBN As Nullable(Of Date), _
            ByVal dtProductLastSyncFS As Nullable(Of Date), _
            ByVal strProductBrandName As String, _
            ByVal intUnitOfMeasureID As Nullable(Of Integer), _
            ByVal decProductCurrentQTY As Nullable(Of Decimal), _
            ByVal decProductCurrentWeight As Nullable(Of Decimal), _
            ByVal decPriceLvl21 As Nullable(Of Decimal), _
            ByVal decPriceLvl22 As Nullable(Of Decimal), _
            ByVal decPriceLvl23 As Nullable(Of Decimal), _
            ByVal decPriceLvl24 As Nullable(Of Decimal), _
            ByVal decPriceLvl25 As Nullable(Of Decimal), _
            ByVal decPriceLvl26 As Nullable(Of Decimal), _
            ByVal decPriceLvl27 As Nullable(Of Decimal), _
            ByVal decPriceLvl28 As Nullable(Of Decimal), _
            ByVal decPriceLvl29 As Nullable(Of Decimal), _
            ByVal decPriceLvl30 As Nullable(Of Decimal), _
            ByVal strProductCustomText3 As String, _
            ByVal strProductCustomText4 As String, _
            ByVal strProductCustomText5 As String, _
            ByVal strProductReplacementCode1 As String, _
            ByVal strProductReplacementCode2 As String, _
            ByVal decProductMinPrice As Nullable(Of Decimal) _
            ) As Integer

        ' *************************************************************************************
        ' Inserts a record into the "Product" table.
        ' Returns the newly inserted record's unique id.
        ' *************************************************************************************

        Try

            ' define the SQL insert command to insert the values supplied into a new record in the table
            Dim strSQLCommand As String = "INSERT INTO [Product] " & _
                    "([ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice]) " & _
                "VALUES (@ProductPLUCode, @ProductTypeID, @ProductDescription, @ProductPackagingID, @ProductPrice, @PriceLvl1, @PriceLvl2, @PriceLvl3, @PriceLvl4, @PriceLvl5, @PriceLvl6, @PriceLvl7, @PriceLvl8, @PriceLvl9, @PriceLvl10, @PriceLvl11, @PriceLvl12, @PriceLvl13, @PriceLvl14, @PriceLvl15, @PriceLvl16, @PriceLvl17, @PriceLvl18, @PriceLvl19, @PriceLvl20, @ProductInactive, @ProductWeightBased, @ProductEANBarcode, @CyhperType, @CompanyTypeID, @ProductAccountingCode, @ProductTax, @ProductLocationID, @ProductWeight, @ProductTypeOrder, @SpecieCode, @ProductAreaID, @ProductGroupID, @ProductCost, @ProductOrderWarn, @ProductCustomText1, @ProductCustomText2, @ProductCustomerCode, @ProductIsSynch, @PackSizeID, @ProductLastSyncBL, @ProductLastSyncBN, @ProductLastSyncFS, @ProductBrandName, @UnitOfMeasureID, @ProductCurrentQTY, @ProductCurrentWeight, @PriceLvl21, @PriceLvl22, @PriceLvl23, @PriceLvl24, @PriceLvl25, @PriceLvl26, @PriceLvl27, @PriceLvl28, @PriceLvl29, @PriceLvl30, @ProductCustomText3, @ProductCustomText4, @ProductCustomText5, @ProductReplacementCode1, @ProductReplacementCode2, @ProductMinPrice)"

            ' wrap SqlCommand object inside using construct to ensure .Dispose is called as
            ' soon as the code leaves the scope of the using construct. This in turn frees any resources
            ' being held by SqlCommand object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLCommand, scConnection)

                ' set the command timeout
                cmdToExecute.CommandTimeout = 15

                ' add parameters to SqlCommand object to specify the data to be inserted
                cmdToExecute.Parameters.Add("@ProductPLUCode", SqlDbType.VarChar).Value = strProductPLUCode
                ' Parameters are matched to the placeholders by name, not by position, so the
                ' order of these Add calls does not have to follow the column list; a name spelled
                ' differently from its placeholder leaves that placeholder undeclared and the
                ' server rejects the statement.
                cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
                ' No size is given, so SqlClient sizes each VarChar parameter from the length of
                ' the string it holds at execution time.
                cmdToExecute.Parameters.Add("@ProductDescription", SqlDbType.VarChar).Value = strProductDescription
                cmdToExecute.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                ' Money holds amounts at a fixed four decimal places, so a price of 12.5 is stored
                ' as 12.5000 and digits past the fourth are not kept; a Decimal beyond money's
                ' range makes the conversion fail and the insert is not sent.
                cmdToExecute.Parameters.Add("@ProductPrice", SqlDbType.Money).Value = decProductPrice
                ' Levels 1 to 20 are plain Decimal arguments and always store a value, 0 included,
                ' whereas levels 21 to 30 further down are Nullable and can be left NULL.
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
                ' A Boolean goes to a Bit column as 1 for True and 0 for False.
                cmdToExecute.Parameters.Add("@ProductInactive", SqlDbType.Bit).Value = blnProductInactive
                cmdToExecute.Parameters.Add("@ProductWeightBased", SqlDbType.Bit).Value = blnProductWeightBased
                ' The barcode travels as a 64-bit number, so leading zeros of a printed code are
                ' not kept: 0012345678905 is stored as 12345678905. Any 13-digit code fits well
                ' inside Long's range.
                cmdToExecute.Parameters.Add("@ProductEANBarcode", SqlDbType.BigInt).Value = lngProductEANBarcode
                cmdToExecute.Parameters.Add("@CyhperType", SqlDbType.VarChar).Value = strCyhperType
                ' From here on each optional argument follows one pattern: Nothing becomes
                ' DBNull.Value so the column gets SQL NULL, otherwise the value itself is bound.
                ' Assigning a Nullable(Of Short) that has a value boxes the underlying Short, so
                ' the parameter sees an ordinary number.
                If shtCompanyTypeID Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
                End If
                ' Unlike the Strings tested further down, this one is bound without a Nothing
                ' check.
                cmdToExecute.Parameters.Add("@ProductAccountingCode", SqlDbType.VarChar).Value = strProductAccountingCode

                ' Tax has three possible outcomes in the row: NULL for Nothing, 1 for True and 0
                ' for False, so NULL stays distinct from False.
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
                ' Weight is bound as Money too and keeps four decimal places: 1.2345 is stored
                ' exactly, while 1.23456 keeps only its first four decimals.
                If decProductWeight Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = decProductWeight
                End If
                ' Only Nothing becomes NULL; an empty string is a real value and is stored as an
                ' empty string, so a caller wanting NULL must pass Nothing rather than an empty
                ' string.
                If strProductTypeOrder Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = strProductTypeOrder
                End If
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
                ' Cost shares the Money type and four-decimal scale of the prices, but unlike
                ' ProductPrice it may be left NULL.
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
                ' Same three-state handling as the tax flag: Nothing gives NULL, True gives 1,
                ' False gives 0.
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
                ' SQL datetime covers a narrower range than .NET Date; Date.MinValue lies before
                ' its earliest value and makes the insert fail, so an unset date should be passed
                ' as Nothing to get NULL. Fractions of a second are rounded to datetime's coarser
                ' precision.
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
                ' Quantity and current weight are bound as Money as well, so both share its fixed
                ' four decimal places and its range limit.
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
                ' Levels 21 to 30 use the NULL pattern, so an unset level is stored as NULL rather
                ' than 0, and code reading these columns back has to allow for DBNull.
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
                ' Custom texts 3 to 5 and the two replacement codes keep the same String rule as
                ' texts 1 and 2: Nothing gives NULL, an empty string is stored as given.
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
                ' Minimum price is the only amount bound as SqlDbType.Decimal rather than Money;
                ' with no Precision or Scale set on the parameter, SqlClient derives them from the
                ' value it holds.
                If decProductMinPrice Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = decProductMinPrice
                End If

                ' execute the query
                cmdToExecute.ExecuteNonQuery()

            End Using

            ' return the new unique id of the new product
            Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
                ' The identity query has to run after the insert and on the same connection,
                ' because @@Identity reports the last identity value generated in the current
                ' session; it is issued as a separate command once the insert command has been
                ' disposed. CommandTimeout is in seconds, matching the insert's 15.
                cmdToExecute.CommandTimeout = 15
                ' @@Identity comes back as a numeric value that CInt turns into an Integer; if no
                ' identity was generated in the session the result is DBNull and the conversion
                ' throws, and a value above Integer.MaxValue overflows. Either exception reaches
                ' the general handler and becomes an ApplicationException whose message reads
                ' "clsRalbetoDbProduct.Insert: Error inserting record to table "Product": "
                ' followed by the original message, while a ThreadAbortException is rethrown
                ' unchanged because its Catch clause is listed first and the first matching clause
                ' wins.
                Return CInt(cmdToExecute.ExecuteScalar())
            End Using

        Catch er As System.Threading.ThreadAbortException

            ' let this one go without special treatment
            Throw

        Catch ex As Exception

            ' Error inserting record to table "Product"
            Throw New ApplicationException("clsRalbetoDbProduct.Insert: Error inserting record to table ""Product"": " & ex.Message, ex)

        End Try

    End Function

End Class

' Two shared Update overloads each write one row of the Product table with a parameterized UPDATE
' keyed on ProductID. The first sends every column from a typed row through a fixed statement. The
' second builds its SET list from caller-supplied SqlParameters, taking each column name from the
' parameter name. Both open their own connection from Connection.RalbetoConnectionString, run a
' single ExecuteNonQuery with a 15-second timeout, and release the command and connection through
' Using blocks. Any failure other than a thread abort is rethrown as an ApplicationException with
' the original as inner exception. Neither checks the affected row count, so an unmatched
' ProductID returns without error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region "Class Constants"

#End Region

    ' ''' <summary>
    ' ''' Update a record in table "Product".
    ' ''' All fields will be updated.
    ' ''' </summary>
    ' ''' <param name="drRow">Table row holding values to update (typically from a "Product" table).</param>
    Friend Shared Sub Update(drRow As clsRalbetoDrProduct)

        ' ProductID appears only in the WHERE clause, so this overload never changes the key
        ' itself. Every other column is overwritten, including ones the caller may not have
        ' touched. Each @name here must match a parameter added below. Adding a column therefore
        ' means editing both this string and the parameter list, and column names such as
        ' CyhperType must match the table exactly.
        Const strSql As String = _
            "UPDATE [Product] " & _
                "SET " & _
                    "[ProductPLUCode] = @ProductPLUCode, " & _
                    "[ProductTypeID] = @ProductTypeID, " & _
                    "[ProductDescription] = @ProductDescription, " & _
                    "[ProductPackagingID] = @ProductPackagingID, " & _
                    "[ProductPrice] = @ProductPrice, " & _
                    "[PriceLvl1] = @PriceLvl1, " & _
                    "[PriceLvl2] = @PriceLvl2, " & _
                    "[PriceLvl3] = @PriceLvl3, " & _
                    "[PriceLvl4] = @PriceLvl4, " & _
                    "[PriceLvl5] = @PriceLvl5, " & _
                    "[PriceLvl6] = @PriceLvl6, " & _
                    "[PriceLvl7] = @PriceLvl7, " & _
                    "[PriceLvl8] = @PriceLvl8, " & _
                    "[PriceLvl9] = @PriceLvl9, " & _
                    "[PriceLvl10] = @PriceLvl10, " & _
                    "[PriceLvl11] = @PriceLvl11, " & _
                    "[PriceLvl12] = @PriceLvl12, " & _
                    "[PriceLvl13] = @PriceLvl13, " & _
                    "[PriceLvl14] = @PriceLvl14, " & _
                    "[PriceLvl15] = @PriceLvl15, " & _
                    "[PriceLvl16] = @PriceLvl16, " & _
                    "[PriceLvl17] = @PriceLvl17, " & _
                    "[PriceLvl18] = @PriceLvl18, " & _
                    "[PriceLvl19] = @PriceLvl19, " & _
                    "[PriceLvl20] = @PriceLvl20, " & _
                    "[ProductInactive] = @ProductInactive, " & _
                    "[ProductWeightBased] = @ProductWeightBased, " & _
                    "[ProductEANBarcode] = @ProductEANBarcode, " & _
                    "[CyhperType] = @CyhperType, " & _
                    "[CompanyTypeID] = @CompanyTypeID, " & _
                    "[ProductAccountingCode] = @ProductAccountingCode, " & _
                    "[ProductTax] = @ProductTax, " & _
                    "[ProductLocationID] = @ProductLocationID, " & _
                    "[ProductWeight] = @ProductWeight, " & _
                    "[ProductTypeOrder] = @ProductTypeOrder, " & _
                    "[SpecieCode] = @SpecieCode, " & _
                    "[ProductAreaID] = @ProductAreaID, " & _
                    "[ProductGroupID] = @ProductGroupID, " & _
                    "[ProductCost] = @ProductCost, " & _
                    "[ProductOrderWarn] = @ProductOrderWarn, " & _
                    "[ProductCustomText1] = @ProductCustomText1, " & _
                    "[ProductCustomText2] = @ProductCustomText2, " & _
                    "[ProductCustomerCode] = @ProductCustomerCode, " & _
                    "[ProductIsSynch] = @ProductIsSynch, " & _
                    "[PackSizeID] = @PackSizeID, " & _
                    "[ProductLastSyncBL] = @ProductLastSyncBL, " & _
                    "[ProductLastSyncBN] = @ProductLastSyncBN, " & _
                    "[ProductLastSyncFS] = @ProductLastSyncFS, " & _
                    "[ProductBrandName] = @ProductBrandName, " & _
                    "[UnitOfMeasureID] = @UnitOfMeasureID, " & _
                    "[ProductCurrentQTY] = @ProductCurrentQTY, " & _
                    "[ProductCurrentWeight] = @ProductCurrentWeight, " & _
                    "[PriceLvl21] = @PriceLvl21, " & _
                    "[PriceLvl22] = @PriceLvl22, " & _
                    "[PriceLvl23] = @PriceLvl23, " & _
                    "[PriceLvl24] = @PriceLvl24, " & _
                    "[PriceLvl25] = @PriceLvl25, " & _
                    "[PriceLvl26] = @PriceLvl26, " & _
                    "[PriceLvl27] = @PriceLvl27, " & _
                    "[PriceLvl28] = @PriceLvl28, " & _
                    "[PriceLvl29] = @PriceLvl29, " & _
                    "[PriceLvl30] = @PriceLvl30, " & _
                    "[ProductCustomText3] = @ProductCustomText3, " & _
                    "[ProductCustomText4] = @ProductCustomText4, " & _
                    "[ProductCustomText5] = @ProductCustomText5, " & _
                    "[ProductReplacementCode1] = @ProductReplacementCode1, " & _
                    "[ProductReplacementCode2] = @ProductReplacementCode2, " & _
                    "[ProductMinPrice] = @ProductMinPrice " & _
                "WHERE [ProductID] = @ProductID"

        ' Everything from opening the connection to executing the statement sits inside this Try,
        ' so connection, timeout and conversion failures all reach the same handlers below.
        Try
            ' Open connection.
            Using cnRALBETO As New SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened before the command is built because ExecuteNonQuery
                ' needs an open connection.
                cnRALBETO.Open()

                ' Set up command object.
                Using cmRalbeto As New SqlCommand(strSql, cnRALBETO)
                    ' If the update runs longer than 15 seconds, SqlClient raises a SqlException,
                    ' which the general Catch wraps like any other failure.
                    cmRalbeto.CommandTimeout = 15

                    ' Create parameters and set values.
                    cmRalbeto.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(FieldNameProductID)
                    ' Each value is read from the row by its field-name constant, and the
                    ' SqlDbType is set explicitly. The value is converted to that type only when
                    ' the command executes, so an unconvertible value fails there and surfaces as
                    ' the wrapped ApplicationException. SqlClient binds these by name, so their
                    ' order need not follow the column order in the statement. A DBNull in the row
                    ' is sent as SQL NULL.
                    cmRalbeto.Parameters.Add("@ProductPLUCode", SqlDbType.VarChar).Value = drRow(FieldNameProductPLUCode)
                    cmRalbeto.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = drRow(FieldNameProductTypeID)
                    cmRalbeto.Parameters.Add("@ProductDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductDescription)
                    cmRalbeto.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = drRow(FieldNameProductPackagingID)
                    cmRalbeto.Parameters.Add("@ProductPrice", SqlDbType.Money).Value = drRow(FieldNameProductPrice)
                    cmRalbeto.Parameters.Add("@PriceLvl1", SqlDbType.Money).Value = drRow(FieldNamePriceLvl1)
                    cmRalbeto.Parameters.Add("@PriceLvl2", SqlDbType.Money).Value = drRow(FieldNamePriceLvl2)
                    cmRalbeto.Parameters.Add("@PriceLvl3", SqlDbType.Money).Value = drRow(FieldNamePriceLvl3)
                    cmRalbeto.Parameters.Add("@PriceLvl4", SqlDbType.Money).Value = drRow(FieldNamePriceLvl4)
                    cmRalbeto.Parameters.Add("@PriceLvl5", SqlDbType.Money).Value = drRow(FieldNamePriceLvl5)
                    cmRalbeto.Parameters.Add("@PriceLvl6", SqlDbType.Money).Value = drRow(FieldNamePriceLvl6)
                    cmRalbeto.Parameters.Add("@PriceLvl7", SqlDbType.Money).Value = drRow(FieldNamePriceLvl7)
                    cmRalbeto.Parameters.Add("@PriceLvl8", SqlDbType.Money).Value = drRow(FieldNamePriceLvl8)
                    cmRalbeto.Parameters.Add("@PriceLvl9", SqlDbType.Money).Value = drRow(FieldNamePriceLvl9)
                    cmRalbeto.Parameters.Add("@PriceLvl10", SqlDbType.Money).Value = drRow(FieldNamePriceLvl10)
                    cmRalbeto.Parameters.Add("@PriceLvl11", SqlDbType.Money).Value = drRow(FieldNamePriceLvl11)
                    cmRalbeto.Parameters.Add("@PriceLvl12", SqlDbType.Money).Value = drRow(FieldNamePriceLvl12)
                    cmRalbeto.Parameters.Add("@PriceLvl13", SqlDbType.Money).Value = drRow(FieldNamePriceLvl13)
                    cmRalbeto.Parameters.Add("@PriceLvl14", SqlDbType.Money).Value = drRow(FieldNamePriceLvl14)
                    cmRalbeto.Parameters.Add("@PriceLvl15", SqlDbType.Money).Value = drRow(FieldNamePriceLvl15)
                    cmRalbeto.Parameters.Add("@PriceLvl16", SqlDbType.Money).Value = drRow(FieldNamePriceLvl16)
                    cmRalbeto.Parameters.Add("@PriceLvl17", SqlDbType.Money).Value = drRow(FieldNamePriceLvl17)
                    cmRalbeto.Parameters.Add("@PriceLvl18", SqlDbType.Money).Value = drRow(FieldNamePriceLvl18)
                    cmRalbeto.Parameters.Add("@PriceLvl19", SqlDbType.Money).Value = drRow(FieldNamePriceLvl19)
                    cmRalbeto.Parameters.Add("@PriceLvl20", SqlDbType.Money).Value = drRow(FieldNamePriceLvl20)
                    cmRalbeto.Parameters.Add("@ProductInactive", SqlDbType.Bit).Value = drRow(FieldNameProductInactive)
                    cmRalbeto.Parameters.Add("@ProductWeightBased", SqlDbType.Bit).Value = drRow(FieldNameProductWeightBased)
                    ' The barcode is sent as a 64-bit integer, so the row value must convert to a
                    ' whole number and any leading zeros are not kept.
                    cmRalbeto.Parameters.Add("@ProductEANBarcode", SqlDbType.BigInt).Value = drRow(FieldNameProductEANBarcode)
                    cmRalbeto.Parameters.Add("@CyhperType", SqlDbType.VarChar).Value = drRow(FieldNameCyhperType)
                    ' CompanyTypeID and SpecieCode (below) are SmallInt, so their values must fit
                    ' in the 16-bit range -32768 to 32767.
                    cmRalbeto.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
                    cmRalbeto.Parameters.Add("@ProductAccountingCode", SqlDbType.VarChar).Value = drRow(FieldNameProductAccountingCode)
                    cmRalbeto.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = drRow(FieldNameProductTax)
                    cmRalbeto.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = drRow(FieldNameProductLocationID)
                    cmRalbeto.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = drRow(FieldNameProductWeight)
                    cmRalbeto.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = drRow(FieldNameProductTypeOrder)
                    cmRalbeto.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNameSpecieCode)
                    cmRalbeto.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = drRow(FieldNameProductAreaID)
                    cmRalbeto.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = drRow(FieldNameProductGroupID)
                    cmRalbeto.Parameters.Add("@ProductCost", SqlDbType.Money).Value = drRow(FieldNameProductCost)
                    cmRalbeto.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = drRow(FieldNameProductOrderWarn)
                    cmRalbeto.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText1)
                    cmRalbeto.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText2)
                    cmRalbeto.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomerCode)
                    cmRalbeto.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(FieldNameProductIsSynch)
                    cmRalbeto.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = drRow(FieldNamePackSizeID)
                    ' The three sync timestamps use the SQL datetime type, whose range starts in
                    ' the year 1753. A row holding DateTime.MinValue here makes the execute fail
                    ' instead of storing a date.
                    cmRalbeto.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = drRow(FieldNameProductLastSyncBL)
                    cmRalbeto.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = drRow(FieldNameProductLastSyncBN)
                    cmRalbeto.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = drRow(FieldNameProductLastSyncFS)
                    cmRalbeto.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = drRow(FieldNameProductBrandName)
                    cmRalbeto.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameUnitOfMeasureID)
                    cmRalbeto.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = drRow(FieldNameProductCurrentQTY)
                    cmRalbeto.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = drRow(FieldNameProductCurrentWeight)
                    cmRalbeto.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = drRow(FieldNamePriceLvl21)
                    cmRalbeto.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = drRow(FieldNamePriceLvl22)
                    cmRalbeto.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = drRow(FieldNamePriceLvl23)
                    cmRalbeto.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = drRow(FieldNamePriceLvl24)
                    cmRalbeto.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = drRow(FieldNamePriceLvl25)
                    cmRalbeto.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = drRow(FieldNamePriceLvl26)
                    cmRalbeto.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = drRow(FieldNamePriceLvl27)
                    cmRalbeto.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = drRow(FieldNamePriceLvl28)
                    cmRalbeto.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = drRow(FieldNamePriceLvl29)
                    cmRalbeto.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = drRow(FieldNamePriceLvl30)
                    cmRalbeto.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText3)
                    cmRalbeto.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText4)
                    cmRalbeto.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText5)
                    cmRalbeto.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = drRow(FieldNameProductReplacementCode1)
                    cmRalbeto.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = drRow(FieldNameProductReplacementCode2)
                    ' Unlike the other prices, this one is sent as Decimal with no precision or
                    ' scale set on the parameter, so the column's own definition governs how the
                    ' value is stored.
                    cmRalbeto.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductMinPrice)

                    ' Execute query.
                    cmRalbeto.ExecuteNonQuery()

                End Using      ' Dispose of command object.

                ' Close runs only on the success path. When an exception escapes, the Dispose at
                ' End Using still closes the connection.
                cnRALBETO.Close()
            End Using          ' Dispose of connection object.

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so callers still see its real type rather than
            ' an ApplicationException.
            Throw

        Catch ex As Exception
            ' The wrapper puts the method and table name in front of the original message and
            ' keeps the original as InnerException. For example, a timeout surfaces as
            ' "clsRalbetoDbProduct.Update: Error updating record in table "Product": " followed by
            ' SqlClient's timeout text.
            Throw New ApplicationException("clsRalbetoDbProduct.Update: Error updating record in table ""Product"": " & ex.Message, ex)

        End Try
    End Sub


    ' ''' <summary>
    ' ''' Updates a record int Table "Product".
    ' ''' </summary>
    ' ''' <param name="intProductID">ProductID of record to update.</param>
    ' ''' <param name="aspParams">SqlParameters from which the "SET...WHERE" clause will be created. Parameter ParameterName property must include the leading @.</param>
    Friend Shared Sub Update(intProductID As Integer, ParamArray aspParams() As SqlParameter)

        ' Receives the fixed "UPDATE [Product] SET " prefix and then the joined assignment list.
        Dim strSET As System.Text.StringBuilder
        ' Fixed to ProductID, so this overload can only ever target a single product by key.
        Dim strWHERE As String
        Dim strSQL As String

        ' Collects one "[Column] = @Param" fragment per supplied parameter, in the order the
        ' caller passed them.
        Dim aList As New List(Of String)

        ' Validation and SQL building sit inside the Try, so a bad parameter name is caught by the
        ' general handler and reaches the caller wrapped, with the validation message embedded.
        Try
            ' Build WHERE clause identifying record(s) to update.
            ' EXAMPLE: WHERE [ProductID] = @ProductID

            strWHERE = "WHERE [ProductID] = @ProductID"

            ' Validate parameter names.
            For Each aspParam As SqlParameter In aspParams
                ' Each name is checked before any connection is opened, so a name without the
                ' leading @ fails without touching the database.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' The column name is the parameter name with leading @ characters removed. For
                    ' example, "@ProductTax" becomes "[ProductTax] = @ProductTax". TrimStart
                    ' strips every leading @, so "@@ProductTax" would give "[ProductTax] =
                    ' @@ProductTax". A name that matches no Product column fails only at
                    ' execution.
                    aList.Add("[" & aspParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Build parameterised SQL statement.
            ' EXAMPLE: UPDATE [Product] SET [ProductTypeID] = @ProductTypeID, [ProductWeightBased] = @ProductWeightBased WHERE [ProductID] = @ProductID
            strSET = New System.Text.StringBuilder("UPDATE [Product] SET ")
            ' The fragments are joined with ", ". For two parameters this gives "UPDATE [Product]
            ' SET [ProductTypeID] = @ProductTypeID, [ProductTax] = @ProductTax". With an empty
            ' ParamArray nothing is appended, and the resulting "SET  WHERE" statement is rejected
            ' by the server at execute and reported through the wrapper.
            strSET.Append(String.Join(", ", aList.ToArray))

            ' Complete the SQL statement.
            strSQL = strSET.ToString & " " & strWHERE

            ' Open connection.
            Using cnRALBETO As New SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened only after the statement text is complete, so SQL
                ' building never holds a connection.
                cnRALBETO.Open()

                ' Set up command object.
                Using cmRalbeto As New SqlCommand(strSQL, cnRALBETO)
                    ' After the timeout is set, @ProductID is added from intProductID rather than
                    ' from the caller's array, because the WHERE clause always needs it. The
                    ' caller's parameters are then attached as they are. A SqlParameter can belong
                    ' to only one parameter collection, so callers must pass new parameter objects
                    ' on each call instead of reusing ones from an earlier call. Types, sizes and
                    ' values come entirely from the caller's parameters.
                    cmRalbeto.CommandTimeout = 15

                    ' Create WHERE parameter and set value.
                    cmRalbeto.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID

                    ' Add parameters to command object.
                    cmRalbeto.Parameters.AddRange(aspParams)

                    ' Execute query.
                    cmRalbeto.ExecuteNonQuery()

                End Using      ' Dispose of command object.

                ' On an exception this Close is skipped, and End Using still closes and releases
                ' the connection.
                cnRALBETO.Close()
            End Using          ' Dispose of connection object.

        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, matching the first overload.
            Throw

        Catch ex As Exception
            ' The message text is the same as in the first overload, so the inner exception and
            ' its message are the only way to tell which overload failed.
            Throw New ApplicationException("clsRalbetoDbProduct.Update: Error updating record in table ""Product"": " & ex.Message, ex)

        End Try

    End Sub

End Class

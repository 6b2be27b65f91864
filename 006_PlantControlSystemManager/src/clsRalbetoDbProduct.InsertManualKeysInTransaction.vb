' Inserts one Product row inside a transaction the caller already owns, taking every column value,
' including the product ID, from the supplied row object. InsertManualKeys builds a parameterised
' INSERT statement from bracketed column names and matching "@" placeholders, both derived from
' the same field-name constants. It then binds one typed parameter per placeholder from drRow.Item
' and executes the statement on the caller's connection and transaction. The caller must open the
' connection and begin the transaction first, and must commit or roll it back afterwards; this
' method does neither. Any failure other than a thread abort surfaces as an ApplicationException
' that carries the original exception inside.
Option Strict On
Option Explicit On

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region " Constants "

    ' DATABASE FIELD NAMES

#End Region

#Region " DATA ACCESS "

    '***************************************************************
    '*
    '*  RALBETO DATABASE CODE FOR THE PRODUCTS TABLE
    '*
    '***************************************************************

    ''' <summary>insert a new record to table Product</summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDbProduct.clsRalbetoDrProduct)
        ' The Try spans both building the string and executing it, so a problem in either step,
        ' such as a name drRow cannot resolve or a SQL error, reaches the same wrapping handler at
        ' the end.
        Try
            'create insert query
            Dim strQuery As String = "INSERT INTO [Product] ("
            ' Column names are wrapped in square brackets so that a field name that is a reserved
            ' word or contains spaces still parses as an identifier. Each column's position in
            ' this list must match its placeholder's position in the VALUES list below, because
            ' SQL Server pairs them by position, not by name.
            strQuery &= "[" & FieldNameProductID & "], "
            strQuery &= "[" & FieldNameProductPLUCode & "], "
            strQuery &= "[" & FieldNameProductTypeID & "], "
            strQuery &= "[" & FieldNameProductDescription & "], "
            strQuery &= "[" & FieldNameProductPackagingID & "], "
            strQuery &= "[" & FieldNameProductPrice & "], "
            ' Price levels 1 to 20 sit together here, while levels 21 to 30 come further down
            ' after the current weight. Both lists keep that same split, so a new column must be
            ' inserted at the same relative position in each list.
            strQuery &= "[" & FieldNamePriceLvl1 & "], "
            strQuery &= "[" & FieldNamePriceLvl2 & "], "
            strQuery &= "[" & FieldNamePriceLvl3 & "], "
            strQuery &= "[" & FieldNamePriceLvl4 & "], "
            strQuery &= "[" & FieldNamePriceLvl5 & "], "
            strQuery &= "[" & FieldNamePriceLvl6 & "], "
            strQuery &= "[" & FieldNamePriceLvl7 & "], "
            strQuery &= "[" & FieldNamePriceLvl8 & "], "
            strQuery &= "[" & FieldNamePriceLvl9 & "], "
            strQuery &= "[" & FieldNamePriceLvl10 & "], "
            strQuery &= "[" & FieldNamePriceLvl11 & "], "
            strQuery &= "[" & FieldNamePriceLvl12 & "], "
            strQuery &= "[" & FieldNamePriceLvl13 & "], "
            strQuery &= "[" & FieldNamePriceLvl14 & "], "
            strQuery &= "[" & FieldNamePriceLvl15 & "], "
            strQuery &= "[" & FieldNamePriceLvl16 & "], "
            strQuery &= "[" & FieldNamePriceLvl17 & "], "
            strQuery &= "[" & FieldNamePriceLvl18 & "], "
            strQuery &= "[" & FieldNamePriceLvl19 & "], "
            strQuery &= "[" & FieldNamePriceLvl20 & "], "
            strQuery &= "[" & FieldNameProductInactive & "], "
            strQuery &= "[" & FieldNameProductWeightBased & "], "
            strQuery &= "[" & FieldNameProductEANBarcode & "], "
            strQuery &= "[" & FieldNameCyhperType & "], "
            strQuery &= "[" & FieldNameCompanyTypeID & "], "
            strQuery &= "[" & FieldNameProductAccountingCode & "], "
            strQuery &= "[" & FieldNameProductTax & "], "
            strQuery &= "[" & FieldNameProductLocationID & "], "
            strQuery &= "[" & FieldNameProductWeight & "], "
            strQuery &= "[" & FieldNameProductTypeOrder & "], "
            strQuery &= "[" & FieldNameSpecieCode & "], "
            strQuery &= "[" & FieldNameProductAreaID & "], "
            strQuery &= "[" & FieldNameProductGroupID & "], "
            strQuery &= "[" & FieldNameProductCost & "], "
            strQuery &= "[" & FieldNameProductOrderWarn & "], "
            strQuery &= "[" & FieldNameProductCustomText1 & "], "
            strQuery &= "[" & FieldNameProductCustomText2 & "], "
            strQuery &= "[" & FieldNameProductCustomerCode & "], "
            strQuery &= "[" & FieldNameProductIsSynch & "], "
            strQuery &= "[" & FieldNamePackSizeID & "], "
            strQuery &= "[" & FieldNameProductLastSyncBL & "], "
            strQuery &= "[" & FieldNameProductLastSyncBN & "], "
            strQuery &= "[" & FieldNameProductLastSyncFS & "], "
            strQuery &= "[" & FieldNameProductBrandName & "], "
            strQuery &= "[" & FieldNameUnitOfMeasureID & "], "
            strQuery &= "[" & FieldNameProductCurrentQTY & "], "
            strQuery &= "[" & FieldNameProductCurrentWeight & "], "
            ' Price levels 21 to 30 continue here rather than straight after level 20, and the
            ' placeholder list repeats this exact order.
            strQuery &= "[" & FieldNamePriceLvl21 & "], "
            strQuery &= "[" & FieldNamePriceLvl22 & "], "
            strQuery &= "[" & FieldNamePriceLvl23 & "], "
            strQuery &= "[" & FieldNamePriceLvl24 & "], "
            strQuery &= "[" & FieldNamePriceLvl25 & "], "
            strQuery &= "[" & FieldNamePriceLvl26 & "], "
            strQuery &= "[" & FieldNamePriceLvl27 & "], "
            strQuery &= "[" & FieldNamePriceLvl28 & "], "
            strQuery &= "[" & FieldNamePriceLvl29 & "], "
            strQuery &= "[" & FieldNamePriceLvl30 & "], "
            strQuery &= "[" & FieldNameProductCustomText3 & "], "
            strQuery &= "[" & FieldNameProductCustomText4 & "], "
            strQuery &= "[" & FieldNameProductCustomText5 & "], "
            strQuery &= "[" & FieldNameProductReplacementCode1 & "], "
            strQuery &= "[" & FieldNameProductReplacementCode2 & "], "
            ' The last column has no trailing comma. To add a column after it, first append ", "
            ' to this fragment; otherwise two names follow each other with no separator and the
            ' statement fails to parse.
            strQuery &= "[" & FieldNameProductMinPrice & "]"
            ' This closes the column list and opens the VALUES list. The statement carries 69
            ' columns and 69 placeholders, and if the counts differ SQL Server rejects the INSERT.
            strQuery &= ") VALUES ("
            ' Each placeholder is the field name prefixed with "@", which is the same string built
            ' for the parameter names in the Add calls. The placeholder in the text and the
            ' parameter name therefore stay identical as long as both use the same constant.
            strQuery &= "@" & FieldNameProductID & ", "
            strQuery &= "@" & FieldNameProductPLUCode & ", "
            strQuery &= "@" & FieldNameProductTypeID & ", "
            strQuery &= "@" & FieldNameProductDescription & ", "
            strQuery &= "@" & FieldNameProductPackagingID & ", "
            strQuery &= "@" & FieldNameProductPrice & ", "
            strQuery &= "@" & FieldNamePriceLvl1 & ", "
            strQuery &= "@" & FieldNamePriceLvl2 & ", "
            strQuery &= "@" & FieldNamePriceLvl3 & ", "
            strQuery &= "@" & FieldNamePriceLvl4 & ", "
            strQuery &= "@" & FieldNamePriceLvl5 & ", "
            strQuery &= "@" & FieldNamePriceLvl6 & ", "
            strQuery &= "@" & FieldNamePriceLvl7 & ", "
            strQuery &= "@" & FieldNamePriceLvl8 & ", "
            strQuery &= "@" & FieldNamePriceLvl9 & ", "
            strQuery &= "@" & FieldNamePriceLvl10 & ", "
            strQuery &= "@" & FieldNamePriceLvl11 & ", "
            strQuery &= "@" & FieldNamePriceLvl12 & ", "
            strQuery &= "@" & FieldNamePriceLvl13 & ", "
            strQuery &= "@" & FieldNamePriceLvl14 & ", "
            strQuery &= "@" & FieldNamePriceLvl15 & ", "
            strQuery &= "@" & FieldNamePriceLvl16 & ", "
            strQuery &= "@" & FieldNamePriceLvl17 & ", "
            strQuery &= "@" & FieldNamePriceLvl18 & ", "
            strQuery &= "@" & FieldNamePriceLvl19 & ", "
            strQuery &= "@" & FieldNamePriceLvl20 & ", "
            strQuery &= "@" & FieldNameProductInactive & ", "
            strQuery &= "@" & FieldNameProductWeightBased & ", "
            strQuery &= "@" & FieldNameProductEANBarcode & ", "
            strQuery &= "@" & FieldNameCyhperType & ", "
            strQuery &= "@" & FieldNameCompanyTypeID & ", "
            strQuery &= "@" & FieldNameProductAccountingCode & ", "
            strQuery &= "@" & FieldNameProductTax & ", "
            strQuery &= "@" & FieldNameProductLocationID & ", "
            strQuery &= "@" & FieldNameProductWeight & ", "
            strQuery &= "@" & FieldNameProductTypeOrder & ", "
            strQuery &= "@" & FieldNameSpecieCode & ", "
            strQuery &= "@" & FieldNameProductAreaID & ", "
            strQuery &= "@" & FieldNameProductGroupID & ", "
            strQuery &= "@" & FieldNameProductCost & ", "
            strQuery &= "@" & FieldNameProductOrderWarn & ", "
            strQuery &= "@" & FieldNameProductCustomText1 & ", "
            strQuery &= "@" & FieldNameProductCustomText2 & ", "
            strQuery &= "@" & FieldNameProductCustomerCode & ", "
            strQuery &= "@" & FieldNameProductIsSynch & ", "
            strQuery &= "@" & FieldNamePackSizeID & ", "
            strQuery &= "@" & FieldNameProductLastSyncBL & ", "
            strQuery &= "@" & FieldNameProductLastSyncBN & ", "
            strQuery &= "@" & FieldNameProductLastSyncFS & ", "
            strQuery &= "@" & FieldNameProductBrandName & ", "
            strQuery &= "@" & FieldNameUnitOfMeasureID & ", "
            strQuery &= "@" & FieldNameProductCurrentQTY & ", "
            strQuery &= "@" & FieldNameProductCurrentWeight & ", "
            ' Placeholders for price levels 21 to 30 follow the current weight here, exactly as
            ' their columns do above, which keeps the positional pairing intact.
            strQuery &= "@" & FieldNamePriceLvl21 & ", "
            strQuery &= "@" & FieldNamePriceLvl22 & ", "
            strQuery &= "@" & FieldNamePriceLvl23 & ", "
            strQuery &= "@" & FieldNamePriceLvl24 & ", "
            strQuery &= "@" & FieldNamePriceLvl25 & ", "
            strQuery &= "@" & FieldNamePriceLvl26 & ", "
            strQuery &= "@" & FieldNamePriceLvl27 & ", "
            strQuery &= "@" & FieldNamePriceLvl28 & ", "
            strQuery &= "@" & FieldNamePriceLvl29 & ", "
            strQuery &= "@" & FieldNamePriceLvl30 & ", "
            strQuery &= "@" & FieldNameProductCustomText3 & ", "
            strQuery &= "@" & FieldNameProductCustomText4 & ", "
            strQuery &= "@" & FieldNameProductCustomText5 & ", "
            strQuery &= "@" & FieldNameProductReplacementCode1 & ", "
            strQuery &= "@" & FieldNameProductReplacementCode2 & ", "
            ' Like its column counterpart, the final placeholder has no trailing comma before the
            ' closing parenthesis.
            strQuery &= "@" & FieldNameProductMinPrice
            ' The finished text holds no literal data. Every value travels as a separate parameter
            ' rather than being spliced into the statement, so quotes inside descriptions or codes
            ' do not alter the SQL text.
            strQuery &= ")"

            ' Passing stTransaction enlists the command in the caller's transaction. SqlClient
            ' requires that transaction to belong to scConnection and the connection to be open,
            ' or ExecuteNonQuery throws InvalidOperationException. The Using block disposes only
            ' the command and leaves the connection and transaction to the caller.
            Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                ' Fifteen seconds is half the 30-second SqlCommand default. If the insert waits
                ' longer, for example on a lock held by another session, SqlClient raises a
                ' timeout SqlException, which the general handler wraps.
                scCommand.CommandTimeout = 15

                'add query parameters
                scCommand.Parameters.Add("@" & FieldNameProductID, SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
                ' Each value is read from drRow.Item under the same field name, so drRow must
                ' resolve every one of these 69 names. A DBNull.Value stored there is sent as SQL
                ' NULL. VarChar parameters are added without a size, so SqlClient takes each
                ' parameter's length from the value it is given.
                scCommand.Parameters.Add("@" & FieldNameProductPLUCode, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductPLUCode)
                scCommand.Parameters.Add("@" & FieldNameProductTypeID, SqlDbType.Int).Value = drRow.Item(FieldNameProductTypeID)
                scCommand.Parameters.Add("@" & FieldNameProductDescription, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductDescription)
                scCommand.Parameters.Add("@" & FieldNameProductPackagingID, SqlDbType.Int).Value = drRow.Item(FieldNameProductPackagingID)
                ' The SQL money type keeps four decimal places, so prices with finer fractions do
                ' not keep their full precision.
                scCommand.Parameters.Add("@" & FieldNameProductPrice, SqlDbType.Money).Value = drRow.Item(FieldNameProductPrice)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl1, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl1)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl2, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl2)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl3, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl3)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl4, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl4)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl5, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl5)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl6, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl6)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl7, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl7)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl8, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl8)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl9, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl9)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl10, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl10)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl11, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl11)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl12, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl12)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl13, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl13)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl14, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl14)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl15, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl15)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl16, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl16)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl17, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl17)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl18, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl18)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl19, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl19)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl20, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl20)
                ' Bit parameters send True as 1 and False as 0.
                scCommand.Parameters.Add("@" & FieldNameProductInactive, SqlDbType.Bit).Value = drRow.Item(FieldNameProductInactive)
                scCommand.Parameters.Add("@" & FieldNameProductWeightBased, SqlDbType.Bit).Value = drRow.Item(FieldNameProductWeightBased)
                ' BigInt holds values up to 9,223,372,036,854,775,807, so a barcode number above
                ' the Int limit of 2,147,483,647, such as a 13-digit number, fits here.
                scCommand.Parameters.Add("@" & FieldNameProductEANBarcode, SqlDbType.BigInt).Value = drRow.Item(FieldNameProductEANBarcode)
                scCommand.Parameters.Add("@" & FieldNameCyhperType, SqlDbType.VarChar).Value = drRow.Item(FieldNameCyhperType)
                ' SmallInt accepts only -32,768 to 32,767. A larger value fails when the command
                ' executes, and the general handler wraps the error.
                scCommand.Parameters.Add("@" & FieldNameCompanyTypeID, SqlDbType.SmallInt).Value = drRow.Item(FieldNameCompanyTypeID)
                scCommand.Parameters.Add("@" & FieldNameProductAccountingCode, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductAccountingCode)
                scCommand.Parameters.Add("@" & FieldNameProductTax, SqlDbType.Bit).Value = drRow.Item(FieldNameProductTax)
                scCommand.Parameters.Add("@" & FieldNameProductLocationID, SqlDbType.Int).Value = drRow.Item(FieldNameProductLocationID)
                ' Weight also uses Money, so it keeps four decimal places.
                scCommand.Parameters.Add("@" & FieldNameProductWeight, SqlDbType.Money).Value = drRow.Item(FieldNameProductWeight)
                scCommand.Parameters.Add("@" & FieldNameProductTypeOrder, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductTypeOrder)
                ' This uses the same SmallInt range limit as the company type ID.
                scCommand.Parameters.Add("@" & FieldNameSpecieCode, SqlDbType.SmallInt).Value = drRow.Item(FieldNameSpecieCode)
                scCommand.Parameters.Add("@" & FieldNameProductAreaID, SqlDbType.Int).Value = drRow.Item(FieldNameProductAreaID)
                scCommand.Parameters.Add("@" & FieldNameProductGroupID, SqlDbType.Int).Value = drRow.Item(FieldNameProductGroupID)
                scCommand.Parameters.Add("@" & FieldNameProductCost, SqlDbType.Money).Value = drRow.Item(FieldNameProductCost)
                scCommand.Parameters.Add("@" & FieldNameProductOrderWarn, SqlDbType.Bit).Value = drRow.Item(FieldNameProductOrderWarn)
                scCommand.Parameters.Add("@" & FieldNameProductCustomText1, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductCustomText1)
                scCommand.Parameters.Add("@" & FieldNameProductCustomText2, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductCustomText2)
                scCommand.Parameters.Add("@" & FieldNameProductCustomerCode, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductCustomerCode)
                scCommand.Parameters.Add("@" & FieldNameProductIsSynch, SqlDbType.Bit).Value = drRow.Item(FieldNameProductIsSynch)
                scCommand.Parameters.Add("@" & FieldNamePackSizeID, SqlDbType.Int).Value = drRow.Item(FieldNamePackSizeID)
                ' These parameters map to SQL datetime, whose lower bound lies far above .NET's
                ' DateTime.MinValue. An uninitialised .NET date here fails the insert, whereas
                ' DBNull.Value stores NULL.
                scCommand.Parameters.Add("@" & FieldNameProductLastSyncBL, SqlDbType.DateTime).Value = drRow.Item(FieldNameProductLastSyncBL)
                scCommand.Parameters.Add("@" & FieldNameProductLastSyncBN, SqlDbType.DateTime).Value = drRow.Item(FieldNameProductLastSyncBN)
                scCommand.Parameters.Add("@" & FieldNameProductLastSyncFS, SqlDbType.DateTime).Value = drRow.Item(FieldNameProductLastSyncFS)
                scCommand.Parameters.Add("@" & FieldNameProductBrandName, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductBrandName)
                scCommand.Parameters.Add("@" & FieldNameUnitOfMeasureID, SqlDbType.Int).Value = drRow.Item(FieldNameUnitOfMeasureID)
                ' Quantity is stored as Money, so fractional quantities of up to four decimal
                ' places are kept.
                scCommand.Parameters.Add("@" & FieldNameProductCurrentQTY, SqlDbType.Money).Value = drRow.Item(FieldNameProductCurrentQTY)
                scCommand.Parameters.Add("@" & FieldNameProductCurrentWeight, SqlDbType.Money).Value = drRow.Item(FieldNameProductCurrentWeight)
                ' The second block of price levels uses the same Money type as the first.
                scCommand.Parameters.Add("@" & FieldNamePriceLvl21, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl21)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl22, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl22)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl23, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl23)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl24, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl24)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl25, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl25)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl26, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl26)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl27, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl27)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl28, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl28)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl29, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl29)
                scCommand.Parameters.Add("@" & FieldNamePriceLvl30, SqlDbType.Money).Value = drRow.Item(FieldNamePriceLvl30)
                scCommand.Parameters.Add("@" & FieldNameProductCustomText3, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductCustomText3)
                scCommand.Parameters.Add("@" & FieldNameProductCustomText4, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductCustomText4)
                scCommand.Parameters.Add("@" & FieldNameProductCustomText5, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductCustomText5)
                scCommand.Parameters.Add("@" & FieldNameProductReplacementCode1, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductReplacementCode1)
                scCommand.Parameters.Add("@" & FieldNameProductReplacementCode2, SqlDbType.VarChar).Value = drRow.Item(FieldNameProductReplacementCode2)
                ' Unlike the other prices, the minimum price uses Decimal with no precision or
                ' scale set, so SqlClient derives both from the value passed in.
                scCommand.Parameters.Add("@" & FieldNameProductMinPrice, SqlDbType.Decimal).Value = drRow.Item(FieldNameProductMinPrice)

                'execute query
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex1 As System.Threading.ThreadAbortException
            ' A bare Throw rethrows the abort with its original stack trace. This clause sits
            ' before the general one because VB tests Catch clauses in order, and the general
            ' clause would otherwise wrap the abort.
            Throw

        Catch ex As Exception
            ' Every other failure, including timeouts and constraint violations such as a
            ' duplicate key, is rethrown as an ApplicationException. Its message starts with
            ' clsRalbetoDbProduct.Insert and its InnerException keeps the original. The
            ' transaction is left for the caller to roll back.
            Throw New ApplicationException("clsRalbetoDbProduct.Insert: Error inserting record to table ""Product"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class

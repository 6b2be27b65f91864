' Writes Product table rows to SQL Server over a connection the caller has already opened, through
' two overloads of Update. The first sends every column held in a product data row as one fixed,
' fully parameterized UPDATE keyed on ProductID. The second builds its SET list from
' caller-supplied SqlParameters, so only the named columns change and the rest keep their stored
' values. Neither overload opens or closes the connection. Both use a 15-second timeout, pass
' thread aborts through unchanged and wrap every other failure in an ApplicationException that
' names the method and the table.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic


Partial NotInheritable Class clsRalbetoDbProduct

#Region "Constants - Field Names"

#End Region

#Region "Methods - Update"

    ''' -------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Updates the database record with the values from the data row
    ''' </summary>
    ''' <param name="scConnection">Connection to the database server with the database opened</param>
    ''' <param name="drRow">Data row with the field values to be updated to the database record.</param>
    ''' -------------------------------------------------------------------------------------------
    Friend Shared Sub Update( _
     ByVal scConnection As SqlConnection, _
     ByVal drRow As clsRalbetoDrProduct)

        ' Everything from building the command to executing it sits in this Try, so errors from
        ' parameter conversion and from the server are all reported through the same wrapped
        ' exception below.
        Try

            ' The column list is fixed, so each call overwrites all of these columns with the
            ' row's current values, including the sync timestamps and current quantity and weight.
            ' Any column missing from this list keeps its stored value, and ProductID itself is
            ' only used to find the row, never changed.
            Const strSqlUpdate As String = "" & _
             "UPDATE [Product] " & _
             "SET [ProductPLUCode] = @ProductPLUCode, " & _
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

            ' The command runs on the caller's connection with no Transaction assigned, so a
            ' caller holding a pending local transaction on that connection must issue the update
            ' another way, since SqlClient refuses to execute an untransacted command in that
            ' state.
            Using cmdUpdate As New SqlCommand(strSqlUpdate, scConnection)

                ' Fifteen seconds is half the SqlCommand default of 30. A blocked or slow update
                ' ends with a timeout exception, which the general Catch below wraps.
                cmdUpdate.CommandTimeout = 15

                ' Add parameters
                cmdUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(FieldNameProductID)
                
                ' SqlClient binds parameters by name, so the order of these Add calls does not
                ' have to match the SET list. VarChar parameters are given no Size here, so the
                ' size is taken from the length of each value. A null column value must reach
                ' these parameters as DBNull.Value, because a parameter whose Value is Nothing
                ' counts as not supplied and the execution fails.
                cmdUpdate.Parameters.Add("@ProductPLUCode", SqlDbType.VarChar).Value = drRow(FieldNameProductPLUCode)
                
                cmdUpdate.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = drRow(FieldNameProductTypeID)
                
                cmdUpdate.Parameters.Add("@ProductDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductDescription)
                
                cmdUpdate.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = drRow(FieldNameProductPackagingID)
                
                ' Money values are stored with four decimal places, so for example 12.34567 is
                ' kept as 12.3457.
                cmdUpdate.Parameters.Add("@ProductPrice", SqlDbType.Money).Value = drRow(FieldNameProductPrice)
                
                cmdUpdate.Parameters.Add("@PriceLvl1", SqlDbType.Money).Value = drRow(FieldNamePriceLvl1)
                
                cmdUpdate.Parameters.Add("@PriceLvl2", SqlDbType.Money).Value = drRow(FieldNamePriceLvl2)
                
                cmdUpdate.Parameters.Add("@PriceLvl3", SqlDbType.Money).Value = drRow(FieldNamePriceLvl3)
                
                cmdUpdate.Parameters.Add("@PriceLvl4", SqlDbType.Money).Value = drRow(FieldNamePriceLvl4)
                
                cmdUpdate.Parameters.Add("@PriceLvl5", SqlDbType.Money).Value = drRow(FieldNamePriceLvl5)
                
                cmdUpdate.Parameters.Add("@PriceLvl6", SqlDbType.Money).Value = drRow(FieldNamePriceLvl6)
                
                cmdUpdate.Parameters.Add("@PriceLvl7", SqlDbType.Money).Value = drRow(FieldNamePriceLvl7)
                
                cmdUpdate.Parameters.Add("@PriceLvl8", SqlDbType.Money).Value = drRow(FieldNamePriceLvl8)
                
                cmdUpdate.Parameters.Add("@PriceLvl9", SqlDbType.Money).Value = drRow(FieldNamePriceLvl9)
                
                cmdUpdate.Parameters.Add("@PriceLvl10", SqlDbType.Money).Value = drRow(FieldNamePriceLvl10)
                
                cmdUpdate.Parameters.Add("@PriceLvl11", SqlDbType.Money).Value = drRow(FieldNamePriceLvl11)
                
                cmdUpdate.Parameters.Add("@PriceLvl12", SqlDbType.Money).Value = drRow(FieldNamePriceLvl12)
                
                cmdUpdate.Parameters.Add("@PriceLvl13", SqlDbType.Money).Value = drRow(FieldNamePriceLvl13)
                
                cmdUpdate.Parameters.Add("@PriceLvl14", SqlDbType.Money).Value = drRow(FieldNamePriceLvl14)
                
                cmdUpdate.Parameters.Add("@PriceLvl15", SqlDbType.Money).Value = drRow(FieldNamePriceLvl15)
                
                cmdUpdate.Parameters.Add("@PriceLvl16", SqlDbType.Money).Value = drRow(FieldNamePriceLvl16)
                
                cmdUpdate.Parameters.Add("@PriceLvl17", SqlDbType.Money).Value = drRow(FieldNamePriceLvl17)
                
                cmdUpdate.Parameters.Add("@PriceLvl18", SqlDbType.Money).Value = drRow(FieldNamePriceLvl18)
                
                cmdUpdate.Parameters.Add("@PriceLvl19", SqlDbType.Money).Value = drRow(FieldNamePriceLvl19)
                
                cmdUpdate.Parameters.Add("@PriceLvl20", SqlDbType.Money).Value = drRow(FieldNamePriceLvl20)
                
                ' Bit parameters turn True into 1 and False into 0 in the database.
                cmdUpdate.Parameters.Add("@ProductInactive", SqlDbType.Bit).Value = drRow(FieldNameProductInactive)
                
                cmdUpdate.Parameters.Add("@ProductWeightBased", SqlDbType.Bit).Value = drRow(FieldNameProductWeightBased)
                
                ' BigInt accepts values with up to 19 digits, beyond the 2,147,483,647 ceiling
                ' that an Int parameter would impose.
                cmdUpdate.Parameters.Add("@ProductEANBarcode", SqlDbType.BigInt).Value = drRow(FieldNameProductEANBarcode)
                
                ' The parameter and column name CyhperType is spelled the same in the SQL text and
                ' here, and the two must stay identical for the value to bind.
                cmdUpdate.Parameters.Add("@CyhperType", SqlDbType.VarChar).Value = drRow(FieldNameCyhperType)
                
                ' SmallInt only accepts -32768 to 32767, so a larger value in the row fails at
                ' execution and surfaces as the wrapped exception.
                cmdUpdate.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
                
                cmdUpdate.Parameters.Add("@ProductAccountingCode", SqlDbType.VarChar).Value = drRow(FieldNameProductAccountingCode)
                
                cmdUpdate.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = drRow(FieldNameProductTax)
                
                cmdUpdate.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = drRow(FieldNameProductLocationID)
                
                cmdUpdate.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = drRow(FieldNameProductWeight)
                
                cmdUpdate.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = drRow(FieldNameProductTypeOrder)
                
                cmdUpdate.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNameSpecieCode)
                
                cmdUpdate.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = drRow(FieldNameProductAreaID)
                
                cmdUpdate.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = drRow(FieldNameProductGroupID)
                
                cmdUpdate.Parameters.Add("@ProductCost", SqlDbType.Money).Value = drRow(FieldNameProductCost)
                
                cmdUpdate.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = drRow(FieldNameProductOrderWarn)
                
                cmdUpdate.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText1)
                
                cmdUpdate.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText2)
                
                cmdUpdate.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomerCode)
                
                cmdUpdate.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(FieldNameProductIsSynch)
                
                cmdUpdate.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = drRow(FieldNamePackSizeID)
                
                ' SQL datetime starts later than .NET DateTime.MinValue, so an unset DateTime in
                ' any of these three sync fields is rejected at execution rather than stored.
                cmdUpdate.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = drRow(FieldNameProductLastSyncBL)
                
                cmdUpdate.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = drRow(FieldNameProductLastSyncBN)
                
                cmdUpdate.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = drRow(FieldNameProductLastSyncFS)
                
                cmdUpdate.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = drRow(FieldNameProductBrandName)
                
                cmdUpdate.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameUnitOfMeasureID)
                
                cmdUpdate.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = drRow(FieldNameProductCurrentQTY)
                
                cmdUpdate.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = drRow(FieldNameProductCurrentWeight)
                
                cmdUpdate.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = drRow(FieldNamePriceLvl21)
                
                cmdUpdate.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = drRow(FieldNamePriceLvl22)
                
                cmdUpdate.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = drRow(FieldNamePriceLvl23)
                
                cmdUpdate.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = drRow(FieldNamePriceLvl24)
                
                cmdUpdate.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = drRow(FieldNamePriceLvl25)
                
                cmdUpdate.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = drRow(FieldNamePriceLvl26)
                
                cmdUpdate.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = drRow(FieldNamePriceLvl27)
                
                cmdUpdate.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = drRow(FieldNamePriceLvl28)
                
                cmdUpdate.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = drRow(FieldNamePriceLvl29)
                
                cmdUpdate.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = drRow(FieldNamePriceLvl30)
                
                cmdUpdate.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText3)
                
                cmdUpdate.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText4)
                
                cmdUpdate.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText5)
                
                cmdUpdate.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = drRow(FieldNameProductReplacementCode1)
                
                cmdUpdate.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = drRow(FieldNameProductReplacementCode2)
                
                ' This parameter uses Decimal rather than Money and sets no Precision or Scale, so
                ' SqlClient takes both from the value it is given.
                cmdUpdate.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductMinPrice)
                

                ' The affected-row count is discarded, so a ProductID that matches no row changes
                ' nothing and raises no error.
                cmdUpdate.ExecuteNonQuery()

            End Using

        Catch exp As Threading.ThreadAbortException
            ' This clause must come before the general Exception clause, because Catch clauses are
            ' tested in order. The bare Throw keeps the original stack trace and stops the abort
            ' from being wrapped as an ApplicationException.
            Throw

        Catch exp As System.Exception
            ' The original exception is kept as InnerException, so callers can still inspect
            ' SqlException details such as the error number, while the message gains the method
            ' and table names.
            Throw New ApplicationException("clsRalbetoDbProduct.Update: Error updating record in table " & _
             """Product"": " & exp.Message, exp)

        End Try

    End Sub


    ''' -------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update function for clsRalbetoDbProduct. This function should be used when only some 
    ''' fields of the table will be updated by the query.
    ''' 
    ''' HOW TO USE:
    ''' Call the function passing as parameters the desired field names and values as SqlParameters. 
    ''' You can include as many parameters as fields you want to update.
    ''' Each parameter name must be the field name preceded by an "@" character. The value assigned 
    ''' to each parameter must match the type of the field in the database.
    ''' Example: 
    ''' clsRalbetoDbProduct.Update(scConnection, intProductID, _
    '''  New SqlParameter("@" &amp; clsRalbetoDbProduct.FieldNameProductIsSynch, True))
    ''' </summary>
    ''' <param name="scConnection">Connection to the database server with the database opened</param>
    ''' <param name="intProductID">ProductID of the record to be updated</param>
    ''' <param name="aspParams">SqlParameters with the names and values of fields to be updated to 
    ''' database record.</param>
    ''' -------------------------------------------------------------------------------------------
    Friend Shared Sub Update( _
     ByVal scConnection As SqlConnection, _
     ByVal intProductID As Integer, _
     ByVal ParamArray aspParams() As SqlParameter)

        ' The name checks below throw inside this Try, so their ApplicationExceptions also reach
        ' the general Catch and come out wrapped a second time under the Update prefix.
        Try
            ' Let's make some validation to the parameters array
            Dim strSetClauseParams As New List(Of String)
            ' Parameters created with only a name and a value get their SqlDbType inferred from
            ' the value, so the .NET type the caller passes decides how SQL Server receives it.
            ' Naming the same field twice puts that column twice in the SET list, which SQL Server
            ' rejects.
            For Each sp As SqlParameter In aspParams
                ' Parameter names are copied into the SQL text as column names, so each one must
                ' carry the same leading '@' that the SET clause uses as its placeholder.
                If Not sp.ParameterName.StartsWith("@") Then
                    ' All parameter names should start with an "@" character
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
                End If

                ' Field names may only hold letters, digits and underscores
                For Each chrName As Char In sp.ParameterName.Substring(1)
                    ' The name is concatenated into the SQL text while only the values stay as
                    ' parameters, so allowing only letters, digits and underscores stops a ']' or
                    ' other punctuation from closing the bracketed identifier.
                    ' Char.IsLetterOrDigit also accepts non-ASCII letters and digits.
                    If Not (Char.IsLetterOrDigit(chrName) OrElse chrName = "_"c) Then
                        ' A second '@', as in "@@Name", fails here, so the TrimStart below always
                        ' removes exactly one character.
                        Throw New ApplicationException("Invalid parameter name. Parameter: " + sp.ParameterName)
                    End If
                Next

                ' Let's save a record to be used in the creation of the command
                strSetClauseParams.Add("[" + sp.ParameterName.TrimStart(New Char() {"@"c}) + "]" + " = " + sp.ParameterName)
            Next

            ' A call with no parameters leaves the SET list empty, so the server rejects the
            ' statement as a syntax error and the caller receives it as the wrapped exception.
            Dim strSqlUpdate As String
            ' With "@ProductIsSynch" and "@ProductCost" passed in, the text becomes "UPDATE
            ' [Product] SET [ProductIsSynch] = @ProductIsSynch, [ProductCost] = @ProductCost WHERE
            ' [ProductID] = @ProductID".
            strSqlUpdate = "UPDATE [Product] SET " & String.Join(", ", strSetClauseParams.ToArray) & " WHERE [ProductID] = @ProductID"

            ' As in the full-row overload, the caller's connection must already be open, and it is
            ' left open after the Using block ends.
            Using cmdUpdate As New SqlCommand(strSqlUpdate, scConnection)

                ' This uses the same 15-second limit as the full-row overload, so both forms of
                ' Update time out alike.
                cmdUpdate.CommandTimeout = 15

                ' ProductID is the primary key of Product and is the only one condition for calling this
                '  form of the function
                cmdUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID

                ' Add other parameters for the fields to be updated
                cmdUpdate.Parameters.AddRange(aspParams)

                ' An unknown column name passes the character check but fails here on the server.
                ' A SqlParameter that already belongs to another command's collection makes the
                ' AddRange above throw, so callers need fresh parameter objects for each call. As
                ' above, the row count is ignored, so a missing ProductID goes unnoticed.
                cmdUpdate.ExecuteNonQuery()

            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts skip the wrapping below, for the same ordering and stack-trace reasons
            ' as in the full-row overload.
            Throw

        Catch exp As System.Exception
            ' Callers can tell a failure from either overload only by the exception message,
            ' because both use this same prefix and wrap with the original exception as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbProduct.Update: Error updating record in table " & _
             """Product"": " & exp.Message, exp)

        End Try

    End Sub
#End Region

End Class

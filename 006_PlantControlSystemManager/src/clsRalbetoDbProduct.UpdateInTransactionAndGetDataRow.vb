' Reads and writes rows of the SQL Server Product table for the partial class clsRalbetoDbProduct.
' The two Update overloads run on a connection and transaction that the caller supplies, and leave
' opening, committing and rolling back to that caller. One writes every column from a typed
' clsRalbetoDrProduct row; the other writes only the columns named by the SqlParameter objects
' passed in. The two GetDataRow overloads open their own connection from
' Connection.RalbetoConnectionString, so they run outside any caller's transaction, and they
' return the first row of the result or Nothing. Each method rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException that names the method and the
' table.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbProduct


#Region " public Constant Field Name strings "
#End Region

#Region " Shared CRUD Methods "

    ''' <summary>
    ''' Writes every column of one Product row, keyed by the ProductID held in drRow, within the
    ''' caller's transaction. The connection must already be open and stTransaction must belong to
    ''' it; this method never commits or rolls back.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal drRow As clsRalbetoDrProduct)

        Dim sSql As String

        Try

            ' The SET list names every column that the GetDataRow queries select except ProductID,
            ' which only appears in the WHERE clause. A column added to the table must be added
            ' here, to the parameter list below and to both SELECT lists.
            sSql = "UPDATE [Product] SET" _
                   & " [ProductPLUCode] = @ProductPLUCode," _
                   & " [ProductTypeID] = @ProductTypeID," _
                   & " [ProductDescription] = @ProductDescription," _
                   & " [ProductPackagingID] = @ProductPackagingID," _
                   & " [ProductPrice] = @ProductPrice," _
                   & " [PriceLvl1] = @PriceLvl1," _
                   & " [PriceLvl2] = @PriceLvl2," _
                   & " [PriceLvl3] = @PriceLvl3," _
                   & " [PriceLvl4] = @PriceLvl4," _
                   & " [PriceLvl5] = @PriceLvl5," _
                   & " [PriceLvl6] = @PriceLvl6," _
                   & " [PriceLvl7] = @PriceLvl7," _
                   & " [PriceLvl8] = @PriceLvl8," _
                   & " [PriceLvl9] = @PriceLvl9," _
                   & " [PriceLvl10] = @PriceLvl10," _
                   & " [PriceLvl11] = @PriceLvl11," _
                   & " [PriceLvl12] = @PriceLvl12," _
                   & " [PriceLvl13] = @PriceLvl13," _
                   & " [PriceLvl14] = @PriceLvl14," _
                   & " [PriceLvl15] = @PriceLvl15," _
                   & " [PriceLvl16] = @PriceLvl16," _
                   & " [PriceLvl17] = @PriceLvl17," _
                   & " [PriceLvl18] = @PriceLvl18," _
                   & " [PriceLvl19] = @PriceLvl19," _
                   & " [PriceLvl20] = @PriceLvl20," _
                   & " [ProductInactive] = @ProductInactive," _
                   & " [ProductWeightBased] = @ProductWeightBased," _
                   & " [ProductEANBarcode] = @ProductEANBarcode," _
                   & " [CyhperType] = @CyhperType," _
                   & " [CompanyTypeID] = @CompanyTypeID," _
                   & " [ProductAccountingCode] = @ProductAccountingCode," _
                   & " [ProductTax] = @ProductTax," _
                   & " [ProductLocationID] = @ProductLocationID," _
                   & " [ProductWeight] = @ProductWeight," _
                   & " [ProductTypeOrder] = @ProductTypeOrder," _
                   & " [SpecieCode] = @SpecieCode," _
                   & " [ProductAreaID] = @ProductAreaID," _
                   & " [ProductGroupID] = @ProductGroupID," _
                   & " [ProductCost] = @ProductCost," _
                   & " [ProductOrderWarn] = @ProductOrderWarn," _
                   & " [ProductCustomText1] = @ProductCustomText1," _
                   & " [ProductCustomText2] = @ProductCustomText2," _
                   & " [ProductCustomerCode] = @ProductCustomerCode," _
                   & " [ProductIsSynch] = @ProductIsSynch," _
                   & " [PackSizeID] = @PackSizeID," _
                   & " [ProductLastSyncBL] = @ProductLastSyncBL," _
                   & " [ProductLastSyncBN] = @ProductLastSyncBN," _
                   & " [ProductLastSyncFS] = @ProductLastSyncFS," _
                   & " [ProductBrandName] = @ProductBrandName," _
                   & " [UnitOfMeasureID] = @UnitOfMeasureID," _
                   & " [ProductCurrentQTY] = @ProductCurrentQTY," _
                   & " [ProductCurrentWeight] = @ProductCurrentWeight," _
                   & " [PriceLvl21] = @PriceLvl21," _
                   & " [PriceLvl22] = @PriceLvl22," _
                   & " [PriceLvl23] = @PriceLvl23," _
                   & " [PriceLvl24] = @PriceLvl24," _
                   & " [PriceLvl25] = @PriceLvl25," _
                   & " [PriceLvl26] = @PriceLvl26," _
                   & " [PriceLvl27] = @PriceLvl27," _
                   & " [PriceLvl28] = @PriceLvl28," _
                   & " [PriceLvl29] = @PriceLvl29," _
                   & " [PriceLvl30] = @PriceLvl30," _
                   & " [ProductCustomText3] = @ProductCustomText3," _
                   & " [ProductCustomText4] = @ProductCustomText4," _
                   & " [ProductCustomText5] = @ProductCustomText5," _
                   & " [ProductReplacementCode1] = @ProductReplacementCode1," _
                   & " [ProductReplacementCode2] = @ProductReplacementCode2," _
                   & " [ProductMinPrice] = @ProductMinPrice" _
                   & " WHERE [ProductID] = @ProductID"


            ' Passing stTransaction ties the command to the caller's transaction, so the write
            ' commits or rolls back with the caller's other work.
            Using cmd As New SqlCommand(sSql, scConnection, stTransaction)
                ' CommandTimeout is in seconds, so a statement blocked for more than 15 seconds,
                ' for example by a lock held elsewhere, fails with a timeout and reaches the
                ' wrapping catch below.
                cmd.CommandTimeout = 15
                With cmd.Parameters
                    ' Each value is read from the row by its column name and sent with an explicit
                    ' SqlDbType, so the server gets the column's own type rather than one inferred
                    ' from the .NET value. A DBNull.Value in the row is sent as SQL NULL.
                    .Add("@ProductID", SqlDbType.Int).Value = drRow(FieldNameProductID)
                    .Add("@ProductPLUCode", SqlDbType.VarChar).Value = drRow(FieldNameProductPLUCode)
                    .Add("@ProductTypeID", SqlDbType.Int).Value = drRow(FieldNameProductTypeID)
                    .Add("@ProductDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductDescription)
                    .Add("@ProductPackagingID", SqlDbType.Int).Value = drRow(FieldNameProductPackagingID)
                    .Add("@ProductPrice", SqlDbType.Money).Value = drRow(FieldNameProductPrice)
                    .Add("@PriceLvl1", SqlDbType.Money).Value = drRow(FieldNamePriceLvl1)
                    .Add("@PriceLvl2", SqlDbType.Money).Value = drRow(FieldNamePriceLvl2)
                    .Add("@PriceLvl3", SqlDbType.Money).Value = drRow(FieldNamePriceLvl3)
                    .Add("@PriceLvl4", SqlDbType.Money).Value = drRow(FieldNamePriceLvl4)
                    .Add("@PriceLvl5", SqlDbType.Money).Value = drRow(FieldNamePriceLvl5)
                    .Add("@PriceLvl6", SqlDbType.Money).Value = drRow(FieldNamePriceLvl6)
                    .Add("@PriceLvl7", SqlDbType.Money).Value = drRow(FieldNamePriceLvl7)
                    .Add("@PriceLvl8", SqlDbType.Money).Value = drRow(FieldNamePriceLvl8)
                    .Add("@PriceLvl9", SqlDbType.Money).Value = drRow(FieldNamePriceLvl9)
                    .Add("@PriceLvl10", SqlDbType.Money).Value = drRow(FieldNamePriceLvl10)
                    .Add("@PriceLvl11", SqlDbType.Money).Value = drRow(FieldNamePriceLvl11)
                    .Add("@PriceLvl12", SqlDbType.Money).Value = drRow(FieldNamePriceLvl12)
                    .Add("@PriceLvl13", SqlDbType.Money).Value = drRow(FieldNamePriceLvl13)
                    .Add("@PriceLvl14", SqlDbType.Money).Value = drRow(FieldNamePriceLvl14)
                    .Add("@PriceLvl15", SqlDbType.Money).Value = drRow(FieldNamePriceLvl15)
                    .Add("@PriceLvl16", SqlDbType.Money).Value = drRow(FieldNamePriceLvl16)
                    .Add("@PriceLvl17", SqlDbType.Money).Value = drRow(FieldNamePriceLvl17)
                    .Add("@PriceLvl18", SqlDbType.Money).Value = drRow(FieldNamePriceLvl18)
                    .Add("@PriceLvl19", SqlDbType.Money).Value = drRow(FieldNamePriceLvl19)
                    .Add("@PriceLvl20", SqlDbType.Money).Value = drRow(FieldNamePriceLvl20)
                    .Add("@ProductInactive", SqlDbType.Bit).Value = drRow(FieldNameProductInactive)
                    .Add("@ProductWeightBased", SqlDbType.Bit).Value = drRow(FieldNameProductWeightBased)
                    .Add("@ProductEANBarcode", SqlDbType.BigInt).Value = drRow(FieldNameProductEANBarcode)
                    .Add("@CyhperType", SqlDbType.VarChar).Value = drRow(FieldNameCyhperType)
                    .Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
                    .Add("@ProductAccountingCode", SqlDbType.VarChar).Value = drRow(FieldNameProductAccountingCode)
                    .Add("@ProductTax", SqlDbType.Bit).Value = drRow(FieldNameProductTax)
                    .Add("@ProductLocationID", SqlDbType.Int).Value = drRow(FieldNameProductLocationID)
                    .Add("@ProductWeight", SqlDbType.Money).Value = drRow(FieldNameProductWeight)
                    .Add("@ProductTypeOrder", SqlDbType.VarChar).Value = drRow(FieldNameProductTypeOrder)
                    .Add("@SpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNameSpecieCode)
                    .Add("@ProductAreaID", SqlDbType.Int).Value = drRow(FieldNameProductAreaID)
                    .Add("@ProductGroupID", SqlDbType.Int).Value = drRow(FieldNameProductGroupID)
                    .Add("@ProductCost", SqlDbType.Money).Value = drRow(FieldNameProductCost)
                    .Add("@ProductOrderWarn", SqlDbType.Bit).Value = drRow(FieldNameProductOrderWarn)
                    .Add("@ProductCustomText1", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText1)
                    .Add("@ProductCustomText2", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText2)
                    .Add("@ProductCustomerCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomerCode)
                    .Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(FieldNameProductIsSynch)
                    .Add("@PackSizeID", SqlDbType.Int).Value = drRow(FieldNamePackSizeID)
                    .Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = drRow(FieldNameProductLastSyncBL)
                    .Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = drRow(FieldNameProductLastSyncBN)
                    .Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = drRow(FieldNameProductLastSyncFS)
                    .Add("@ProductBrandName", SqlDbType.VarChar).Value = drRow(FieldNameProductBrandName)
                    .Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameUnitOfMeasureID)
                    .Add("@ProductCurrentQTY", SqlDbType.Money).Value = drRow(FieldNameProductCurrentQTY)
                    .Add("@ProductCurrentWeight", SqlDbType.Money).Value = drRow(FieldNameProductCurrentWeight)
                    .Add("@PriceLvl21", SqlDbType.Money).Value = drRow(FieldNamePriceLvl21)
                    .Add("@PriceLvl22", SqlDbType.Money).Value = drRow(FieldNamePriceLvl22)
                    .Add("@PriceLvl23", SqlDbType.Money).Value = drRow(FieldNamePriceLvl23)
                    .Add("@PriceLvl24", SqlDbType.Money).Value = drRow(FieldNamePriceLvl24)
                    .Add("@PriceLvl25", SqlDbType.Money).Value = drRow(FieldNamePriceLvl25)
                    .Add("@PriceLvl26", SqlDbType.Money).Value = drRow(FieldNamePriceLvl26)
                    .Add("@PriceLvl27", SqlDbType.Money).Value = drRow(FieldNamePriceLvl27)
                    .Add("@PriceLvl28", SqlDbType.Money).Value = drRow(FieldNamePriceLvl28)
                    .Add("@PriceLvl29", SqlDbType.Money).Value = drRow(FieldNamePriceLvl29)
                    .Add("@PriceLvl30", SqlDbType.Money).Value = drRow(FieldNamePriceLvl30)
                    .Add("@ProductCustomText3", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText3)
                    .Add("@ProductCustomText4", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText4)
                    .Add("@ProductCustomText5", SqlDbType.VarChar).Value = drRow(FieldNameProductCustomText5)
                    .Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = drRow(FieldNameProductReplacementCode1)
                    .Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = drRow(FieldNameProductReplacementCode2)
                    ' ProductMinPrice is sent as Decimal, while the other price columns use Money.
                    .Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductMinPrice)
                End With
                ' The affected-row count is discarded, so a ProductID that matches no row ends
                ' without any error and without any change.
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            ' ThreadAbortException is rethrown as-is so that an aborting thread keeps its original
            ' exception type rather than an ApplicationException.
            Throw

        Catch ex As Exception
            ' Any other failure, including a missing column name in the row or a type conversion
            ' error, is wrapped with the method and table name while keeping the original as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbProduct.Update: Error updating record in table ""Product"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Writes only the columns the caller names, for one ProductID, within the caller's
    ''' transaction. Each parameter's name, minus its leading '@', must equal a column name in
    ''' Product, because that name becomes the column in the SET clause.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal intProductID As Integer, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Dim sSql As String
        ' Collects one "[Column] = @Column" fragment per parameter, in the order the parameters
        ' were passed.
        Dim aslParams As New List(Of String)

        Try

            ' The name check runs inside the Try, so a name without '@' is rethrown from the
            ' generic catch as an ApplicationException wrapping this one.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: a parameter named "@ProductPrice" gives "[ProductPrice] =
                ' @ProductPrice". TrimStart strips only leading '@' characters.
                aslParams.Add("[" & spParam.ParameterName.TrimStart(New [Char]() {"@"}) & "] = " & spParam.ParameterName)
            Next

            ' With two parameters, @ProductPrice and @ProductInactive, the text becomes "UPDATE
            ' [Product] SET [ProductPrice] = @ProductPrice, [ProductInactive] = @ProductInactive
            ' WHERE [ProductID] = @ProductID". With no parameters the SET clause is empty, the
            ' server rejects the statement, and the error arrives wrapped in an
            ' ApplicationException.
            sSql = "UPDATE [Product]" _
                   & " SET " & String.Join(", ", aslParams.ToArray) _
                   & " WHERE [ProductID] = @ProductID"

            Using cmd As New SqlCommand(sSql, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                ' @ProductID is added by this method, so callers pass the key through intProductID
                ' and not as one of aspParams.
                cmd.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                ' The caller's own SqlParameter instances are added, with whatever types, sizes
                ' and values the caller set on them.
                cmd.Parameters.AddRange(aspParams)
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            ' Uses the same message prefix as the row-based overload, so the text alone does not
            ' say which overload failed.
            Throw New ApplicationException("clsRalbetoDbProduct.Update: Error updating record in table ""Product"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Returns the first row of an unfiltered SELECT over Product, or Nothing when the table is
    ''' empty.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrProduct

        ' Setting the function result to Nothing first means it stays Nothing unless a row is
        ' found below.
        GetDataRow = Nothing
        Dim sSql As String

        Try

            ' The column list mirrors the Update statement's columns plus ProductID. Without an
            ' ORDER BY, which row comes back first is left to the server.
            sSql = "SELECT" _
                   & " [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice]," _
                   & " [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10]," _
                   & " [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20]," _
                   & " [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode]," _
                   & " [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID]," _
                   & " [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch]," _
                   & " [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID]," _
                   & " [ProductCurrentQTY], [ProductCurrentWeight]," _
                   & " [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30]," _
                   & " [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2]," _
                   & " [ProductMinPrice]" _
                   & " FROM [Product]"

            ' This is a new connection, opened from the shared connection string rather than taken
            ' from a caller, so the query takes part in no caller's transaction.
            using scConnection as New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                using cmd as New SqlCommand(sSql, scConnection)
                    cmd.CommandTimeout = 15

                    using da as New SqlDataAdapter(cmd)
                        Using dt As New clsRalbetoDtProduct
                            ' Fill loads every row of the table into the typed
                            ' clsRalbetoDtProduct, even though only the first is returned.
                            da.Fill(dt)
                            ' An empty result leaves the return value at Nothing, so callers must
                            ' test for Nothing before using the row.
                            If dt.Rows.Count > 0 Then
                                ' The cast works because the rows of clsRalbetoDtProduct are
                                ' clsRalbetoDrProduct instances. The row still refers to its table
                                ' after the Using block ends.
                                GetDataRow = CType(dt.Rows(0), clsRalbetoDrProduct)
                            End If
                        End Using
                    End Using
                End Using

                ' The explicit Close runs only on success; on an exception, End Using disposes the
                ' connection instead.
                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            ' Wraps any query or connection failure with the method and table name, keeping the
            ' original as InnerException.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' Returns the first Product row matching every parameter given, as column-equals-value tests
    ''' joined with AND, or Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrProduct

        GetDataRow = Nothing
        Dim sSql As String
        Dim aslParams As New List(Of String)
        ' Declared outside the loop so the For Each below reuses this variable.
        Dim spParam As SqlParameter


        Try

            sSql = "SELECT" _
                   & " [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice]," _
                   & " [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10]," _
                   & " [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20]," _
                   & " [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode]," _
                   & " [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID]," _
                   & " [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch]," _
                   & " [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID]," _
                   & " [ProductCurrentQTY], [ProductCurrentWeight]," _
                   & " [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30]," _
                   & " [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2]," _
                   & " [ProductMinPrice]" _
                   & " FROM [Product]"

            ' A name without '@' throws inside the Try and is rewrapped by the generic catch, as
            ' in the Update overload.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, whereas the Update overload strips
                ' it only from the front. For "@ProductPLUCode" both give "[ProductPLUCode] =
                ' @ProductPLUCode".
                aslParams.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"}) & "] = " & spParam.ParameterName)
            Next
            ' Only adds a WHERE when parameters were given, so a call with none runs the same
            ' unfiltered query as the parameterless overload. Two parameters @ProductTypeID and
            ' @ProductInactive give "WHERE [ProductTypeID] = @ProductTypeID AND [ProductInactive]
            ' = @ProductInactive". A parameter holding DBNull.Value never matches under "=",
            ' because NULL = NULL is not true in SQL.
            If aslParams.Count > 0 Then sSql &= " WHERE " & Join(aslParams.ToArray, " AND ")

            using scConnection as New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                using cmd as New SqlCommand(sSql, scConnection)
                    cmd.CommandTimeout = 15
                    ' The caller's parameters supply both the filter values and the names used in
                    ' the WHERE text built above, so each name must match its fragment.
                    cmd.Parameters.AddRange(aspParams)

                    using da as New SqlDataAdapter(cmd)
                        Using dt As New clsRalbetoDtProduct
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                ' When several rows match, only the first is returned and the rest
                                ' are dropped with the table.
                                GetDataRow = CType(dt.Rows(0), clsRalbetoDrProduct)
                            End If
                        End Using
                    End Using
                End Using

                ' Closed explicitly on the success path; End Using still disposes the connection
                ' if an exception is thrown first.
                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            ' Same wrapping as the parameterless overload, so the message does not show which
            ' filter was used.
            Throw New ApplicationException("clsRalbetoDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & ex.Message, ex)

        End Try

    End Function

#End Region

End Class

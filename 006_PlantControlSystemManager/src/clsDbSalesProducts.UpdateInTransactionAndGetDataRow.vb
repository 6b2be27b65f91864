' Reads and writes rows of the SalesProducts table through ADO.NET. Three Update overloads issue
' an UPDATE keyed by fldSaleID and fldSaleProductID on a connection and transaction the caller
' supplies: one takes typed arguments, one takes a clsDrSalesProducts row, and one takes a
' ParamArray of SqlParameter whose names choose the columns to set. GetDataRow and GetDataRowLike
' open their own connection from Connection.PcsConnectionString, fill a clsDtSalesProducts and
' return its first row or Nothing, turning any parameters into WHERE conditions. Each method
' rethrows ThreadAbortException unchanged and wraps any other failure in an ApplicationException
' that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesProducts

    ''' <summary>
    ''' Updates a record in the SalesProducts table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngfldSaleID As Long, _
                             ByVal intfldSaleProductID As Integer, _
                             ByVal strfldSaleProductCode As String, _
                             ByVal decfldSaleProductWeight As Decimal, _
                             ByVal decfldSaleProductPrice As Decimal, _
                             ByVal intfldSaleProductQuantity As Integer, _
                             ByVal strfldSaleProductDescription As String, _
                             ByVal decfldSaleProductTax As Nullable(Of Decimal), _
                             ByVal decfldSaleProductPriceOrg As Nullable(Of Decimal), _
                             ByVal decfldSaleProductPricePerUnit As Nullable(Of Decimal), _
                             ByVal blnfldSaleProductManualWeight As Nullable(Of Boolean), _
                             ByVal blnfldSaleProductManualPrice As Boolean, _
                             ByVal blnfldSaleProductWeightBased As Nullable(Of Boolean), _
                             ByVal decfldSaleProductCostPrice As Nullable(Of Decimal), _
                             ByVal intGiftCardID As Nullable(Of Integer), _
                             ByVal strScannedBarcode As String, _
                             ByVal blnIsWeightCalculated As Nullable(Of Boolean), _
                             ByVal intParentSaleProductID As Nullable(Of Integer), _
                             ByVal guidPosKitItemID As Nullable(Of Guid), _
                             ByVal guidPosKitID As Nullable(Of Guid), _
                             ByVal strNotes As String, _
                             ByVal blnIsSpecial As Nullable(Of Boolean), _
                             ByVal decPriceBreakPricePerUnitIncTax As Nullable(Of Decimal), _
                             ByVal decPriceBreakTaxPerItem As Nullable(Of Decimal), _
                             ByVal blnTaxable As Nullable(Of Boolean), _
                             ByVal strProductPLU As String)

        ' The caller owns the connection and transaction: this method neither opens, commits,
        ' rolls back nor disposes them, so the connection must already be open and the transaction
        ' must belong to it.
        Try
            ' Every column except the two key columns is overwritten, so a caller changing one
            ' field must still pass the current values of all the others or they are replaced
            ' (nullable ones with NULL).
            Dim SQL As String = "UPDATE [SalesProducts] " & _
                    "SET " & _
                    "[fldSaleProductCode] = @fldSaleProductCode, " & _
                    "[fldSaleProductWeight] = @fldSaleProductWeight, " & _
                    "[fldSaleProductPrice] = @fldSaleProductPrice, " & _
                    "[fldSaleProductQuantity] = @fldSaleProductQuantity, " & _
                    "[fldSaleProductDescription] = @fldSaleProductDescription, " & _
                    "[fldSaleProductTax] = @fldSaleProductTax, " & _
                    "[fldSaleProductPriceOrg] = @fldSaleProductPriceOrg, " & _
                    "[fldSaleProductPricePerUnit] = @fldSaleProductPricePerUnit, " & _
                    "[fldSaleProductManualWeight] = @fldSaleProductManualWeight, " & _
                    "[fldSaleProductManualPrice] = @fldSaleProductManualPrice, " & _
                    "[fldSaleProductWeightBased] = @fldSaleProductWeightBased, " & _
                    "[fldSaleProductCostPrice] = @fldSaleProductCostPrice, " & _
                    "[GiftCardID] = @GiftCardID, " & _
                    "[ScannedBarcode] = @ScannedBarcode, " & _
                    "[IsWeightCalculated] = @IsWeightCalculated, " & _
                    "[ParentSaleProductID] = @ParentSaleProductID, " & _
                    "[PosKitItemID] = @PosKitItemID, " & _
                    "[PosKitID] = @PosKitID, " & _
                    "[Notes] = @Notes, " & _
                    "[IsSpecial] = @IsSpecial, " & _
                    "[PriceBreakPricePerUnitIncTax] = @PriceBreakPricePerUnitIncTax, " & _
                    "[PriceBreakTaxPerItem] = @PriceBreakTaxPerItem, " & _
                    "[Taxable] = @Taxable, " & _
                    "[ProductPLU] = @ProductPLU " & _
                "WHERE " & _
                    "[fldSaleID] = @fldSaleID AND " & _
                    "[fldSaleProductID] = @fldSaleProductID"

            ' Passing the transaction makes the update part of the caller's unit of work; ADO.NET
            ' requires it when the connection has a pending local transaction.
            Using cmdUpdate As New SqlCommand(SQL, scConnection, stTransaction)
                ' Thirty seconds, after which ExecuteNonQuery throws and the error is wrapped
                ' below.
                cmdUpdate.CommandTimeout = 30

                ' The two key parameters feed only the WHERE clause and are never assigned, so
                ' this overload cannot move a line to another sale or product ID.
                cmdUpdate.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID

                cmdUpdate.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = intfldSaleProductID

                ' ADO.NET does not send a parameter whose Value is Nothing, so a missing string is
                ' turned into DBNull.Value to store SQL NULL instead.
                If strfldSaleProductCode Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = strfldSaleProductCode
                End If

                ' Weight, price, quantity and manual-price flag are non-nullable arguments, so
                ' these columns always receive a value here and never NULL.
                cmdUpdate.Parameters.Add("@fldSaleProductWeight", SqlDbType.Money).Value = decfldSaleProductWeight

                cmdUpdate.Parameters.Add("@fldSaleProductPrice", SqlDbType.Money).Value = decfldSaleProductPrice

                cmdUpdate.Parameters.Add("@fldSaleProductQuantity", SqlDbType.Int).Value = intfldSaleProductQuantity

                cmdUpdate.Parameters.Add("@fldSaleProductDescription", SqlDbType.VarChar).Value = strfldSaleProductDescription

                ' For a Nullable(Of T), "Is Nothing" is true when it has no value; that case
                ' becomes DBNull, otherwise the boxed underlying value is sent. For example, a tax
                ' of Nothing stores NULL, while 1.50 stores 1.50.
                If decfldSaleProductTax Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = decfldSaleProductTax
                End If

                If decfldSaleProductPriceOrg Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = decfldSaleProductPriceOrg
                End If

                If decfldSaleProductPricePerUnit Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = decfldSaleProductPricePerUnit
                End If

                If blnfldSaleProductManualWeight Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = blnfldSaleProductManualWeight
                End If

                ' Unlike the manual-weight and weight-based flags around it, this flag is a plain
                ' Boolean, so False rather than NULL is written when the caller has nothing to
                ' say.
                cmdUpdate.Parameters.Add("@fldSaleProductManualPrice", SqlDbType.Bit).Value = blnfldSaleProductManualPrice

                If blnfldSaleProductWeightBased Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = blnfldSaleProductWeightBased
                End If

                If decfldSaleProductCostPrice Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = decfldSaleProductCostPrice
                End If

                If intGiftCardID Is Nothing Then
                    cmdUpdate.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
                End If

                If strScannedBarcode Is Nothing Then
                    cmdUpdate.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = strScannedBarcode
                End If

                If blnIsWeightCalculated Is Nothing Then
                    cmdUpdate.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = blnIsWeightCalculated
                End If

                If intParentSaleProductID Is Nothing Then
                    cmdUpdate.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = intParentSaleProductID
                End If

                ' Guid values go as UniqueIdentifier; a kit item and its kit are set
                ' independently, so either may be NULL while the other is filled.
                If guidPosKitItemID Is Nothing Then
                    cmdUpdate.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = guidPosKitItemID
                End If

                If guidPosKitID Is Nothing Then
                    cmdUpdate.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = guidPosKitID
                End If

                ' Notes is the only NVarChar column here, so it keeps non-ASCII text that the
                ' VarChar columns may not.
                If strNotes Is Nothing Then
                    cmdUpdate.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = strNotes
                End If

                If blnIsSpecial Is Nothing Then
                    cmdUpdate.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = blnIsSpecial
                End If

                If decPriceBreakPricePerUnitIncTax Is Nothing Then
                    cmdUpdate.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = decPriceBreakPricePerUnitIncTax
                End If

                If decPriceBreakTaxPerItem Is Nothing Then
                    cmdUpdate.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = decPriceBreakTaxPerItem
                End If

                If blnTaxable Is Nothing Then
                    cmdUpdate.Parameters.Add("@Taxable", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@Taxable", SqlDbType.Bit).Value = blnTaxable
                End If

                If strProductPLU Is Nothing Then
                    cmdUpdate.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = strProductPLU
                End If


                ' The affected-row count is discarded: if no row matches the sale and product IDs,
                ' nothing changes and no error is raised.
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as-is so the catch below does not wrap a thread abort into an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so the SqlException number and
            ' stack remain available to callers.
            Throw New ApplicationException("clsDbSalesProducts.Update: Error updating record in table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the SalesProducts table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal drRow As clsDrSalesProducts)

        Try
            ' Same statement and key as the typed overload, so the two overloads write identical
            ' columns.
            Dim SQL As String = "UPDATE [SalesProducts] " & _
                    "SET " & _
                    "[fldSaleProductCode] = @fldSaleProductCode, " & _
                    "[fldSaleProductWeight] = @fldSaleProductWeight, " & _
                    "[fldSaleProductPrice] = @fldSaleProductPrice, " & _
                    "[fldSaleProductQuantity] = @fldSaleProductQuantity, " & _
                    "[fldSaleProductDescription] = @fldSaleProductDescription, " & _
                    "[fldSaleProductTax] = @fldSaleProductTax, " & _
                    "[fldSaleProductPriceOrg] = @fldSaleProductPriceOrg, " & _
                    "[fldSaleProductPricePerUnit] = @fldSaleProductPricePerUnit, " & _
                    "[fldSaleProductManualWeight] = @fldSaleProductManualWeight, " & _
                    "[fldSaleProductManualPrice] = @fldSaleProductManualPrice, " & _
                    "[fldSaleProductWeightBased] = @fldSaleProductWeightBased, " & _
                    "[fldSaleProductCostPrice] = @fldSaleProductCostPrice, " & _
                    "[GiftCardID] = @GiftCardID, " & _
                    "[ScannedBarcode] = @ScannedBarcode, " & _
                    "[IsWeightCalculated] = @IsWeightCalculated, " & _
                    "[ParentSaleProductID] = @ParentSaleProductID, " & _
                    "[PosKitItemID] = @PosKitItemID, " & _
                    "[PosKitID] = @PosKitID, " & _
                    "[Notes] = @Notes, " & _
                    "[IsSpecial] = @IsSpecial, " & _
                    "[PriceBreakPricePerUnitIncTax] = @PriceBreakPricePerUnitIncTax, " & _
                    "[PriceBreakTaxPerItem] = @PriceBreakTaxPerItem, " & _
                    "[Taxable] = @Taxable, " & _
                    "[ProductPLU] = @ProductPLU " & _
                "WHERE " & _
                    "[fldSaleID] = @fldSaleID AND " & _
                    "[fldSaleProductID] = @fldSaleProductID"

            ' As above, the connection and transaction come from the caller and remain theirs
            ' after the call.
            Using cmdUpdate As New SqlCommand(SQL, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30

                ' The key is read from the row itself, so whatever fldSaleID and fldSaleProductID
                ' the row holds select the record to overwrite.
                cmdUpdate.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)

                cmdUpdate.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = drRow(FieldNamefldSaleProductID)

                ' Row values are passed through unconverted; a DBNull in the row becomes SQL NULL,
                ' so no Nothing checks are needed as in the typed overload.
                cmdUpdate.Parameters.Add("@fldSaleProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleProductCode)

                cmdUpdate.Parameters.Add("@fldSaleProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductWeight)

                cmdUpdate.Parameters.Add("@fldSaleProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductPrice)

                cmdUpdate.Parameters.Add("@fldSaleProductQuantity", SqlDbType.Int).Value = drRow(FieldNamefldSaleProductQuantity)

                cmdUpdate.Parameters.Add("@fldSaleProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSaleProductDescription)

                cmdUpdate.Parameters.Add("@fldSaleProductTax", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductTax)

                cmdUpdate.Parameters.Add("@fldSaleProductPriceOrg", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductPriceOrg)

                cmdUpdate.Parameters.Add("@fldSaleProductPricePerUnit", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductPricePerUnit)

                cmdUpdate.Parameters.Add("@fldSaleProductManualWeight", SqlDbType.Bit).Value = drRow(FieldNamefldSaleProductManualWeight)

                cmdUpdate.Parameters.Add("@fldSaleProductManualPrice", SqlDbType.Bit).Value = drRow(FieldNamefldSaleProductManualPrice)

                cmdUpdate.Parameters.Add("@fldSaleProductWeightBased", SqlDbType.Bit).Value = drRow(FieldNamefldSaleProductWeightBased)

                cmdUpdate.Parameters.Add("@fldSaleProductCostPrice", SqlDbType.Money).Value = drRow(FieldNamefldSaleProductCostPrice)

                cmdUpdate.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = drRow(FieldNameGiftCardID)

                cmdUpdate.Parameters.Add("@ScannedBarcode", SqlDbType.VarChar).Value = drRow(FieldNameScannedBarcode)

                cmdUpdate.Parameters.Add("@IsWeightCalculated", SqlDbType.Bit).Value = drRow(FieldNameIsWeightCalculated)

                cmdUpdate.Parameters.Add("@ParentSaleProductID", SqlDbType.Int).Value = drRow(FieldNameParentSaleProductID)

                cmdUpdate.Parameters.Add("@PosKitItemID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePosKitItemID)

                cmdUpdate.Parameters.Add("@PosKitID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePosKitID)

                cmdUpdate.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = drRow(FieldNameNotes)

                cmdUpdate.Parameters.Add("@IsSpecial", SqlDbType.Bit).Value = drRow(FieldNameIsSpecial)

                cmdUpdate.Parameters.Add("@PriceBreakPricePerUnitIncTax", SqlDbType.Money).Value = drRow(FieldNamePriceBreakPricePerUnitIncTax)

                cmdUpdate.Parameters.Add("@PriceBreakTaxPerItem", SqlDbType.Money).Value = drRow(FieldNamePriceBreakTaxPerItem)

                cmdUpdate.Parameters.Add("@Taxable", SqlDbType.Bit).Value = drRow(FieldNameTaxable)

                cmdUpdate.Parameters.Add("@ProductPLU", SqlDbType.VarChar).Value = drRow(FieldNameProductPLU)

                ' As with the typed overload, zero matched rows is silent.
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.Update: Error updating record in table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the SalesProducts table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngfldSaleID As Long, _
                             ByVal intfldSaleProductID As Integer, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Dim strFieldName As String
        Dim strSql As String
        ' Collects one "[column] = @column" assignment per supplied parameter; it stays empty when
        ' no parameters are passed.
        Dim astrSets As New List(Of String)
        Try
            ' **** Build field names string
            For Each aspParam As SqlParameter In aspParams
                ' Each parameter name doubles as the column name, so the leading "@" is required
                ' both for the SQL placeholder and for deriving the column.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' TrimStart removes every leading "@"; for example "@Notes" gives the column
                ' Notes.
                strFieldName = aspParam.ParameterName.TrimStart("@"c)
                ' For parameters @Notes and @IsSpecial the SET list becomes "[Notes] = @Notes,
                ' [IsSpecial] = @IsSpecial". With no parameters the list is empty, the server
                ' rejects the statement, and the error surfaces as the wrapped
                ' ApplicationException.
                astrSets.Add("[" & strFieldName & "] = " & aspParam.ParameterName)
            Next aspParam

            ' **** Build SQL Statement
            strSql = "UPDATE [SalesProducts] " & _
                        "SET " & String.Join(", ", astrSets.ToArray) & " " & _
                    "WHERE " & _
                        "[fldSaleID] = @fldSaleID AND " & _
                        "[fldSaleProductID] = @fldSaleProductID"

            ' **** Update record
            Using cmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30

                ' The key parameters are added before the caller's, so a caller passing its own
                ' @fldSaleID or @fldSaleProductID would produce a duplicate parameter name and the
                ' command would fail.
                cmdUpdate.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
                cmdUpdate.Parameters.Add("@fldSaleProductID", SqlDbType.Int).Value = intfldSaleProductID
                ' The caller's parameter objects themselves are attached; ADO.NET lets a
                ' SqlParameter belong to only one command's collection at a time, so fresh objects
                ' are needed for each call.
                cmdUpdate.Parameters.AddRange(aspParams)

                ' Only the named columns change; every other column keeps its stored value.
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Same unwrapped rethrow as the other overloads.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.Update: Error updating record in table ""SalesProducts"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Gets a record from the SalesProducts table as a clsDrSalesProducts object.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrSalesProducts
        ' Stays Nothing unless a row is found, which is how callers detect "no record".
        Dim drRow As clsDrSalesProducts = Nothing

        Try
            ' No WHERE clause, so the whole table is read and only the first row is kept; without
            ' ORDER BY, SQL Server does not define which row comes first.
            Dim SQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts]"

            ' A separate connection is opened here, so this read is independent of any transaction
            ' passed to Update.
            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(SQL, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    ' Fill runs the select through the adapter and loads the results into the
                    ' typed table.
                    Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                        Using dtDataTable As New clsDtSalesProducts
                            ' The column list matches the typed table's columns by name, so Fill
                            ' places each value in its typed column.
                            sdaAdapter.Fill(dtDataTable)
                            ' Only the first row is returned; any further rows are discarded when
                            ' the table is disposed.
                            If dtDataTable.Rows.Count > 0 Then drRow = dtDataTable.Rows(0)
                        End Using
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataRow: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        ' Returns Nothing when the table is empty.
        Return drRow
    End Function

    ''' <summary>
    ''' Gets a record from the SalesProducts table as a clsDrSalesProducts object.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrSalesProducts
        Dim strSql As String
        Dim aspParam As SqlParameter
        Dim strFieldName As String
        ' Collects one equality condition per parameter, joined later with AND.
        Dim astrWheres As New List(Of String)
        Dim drRow As clsDrSalesProducts = Nothing

        Try
            ' **** Build SQL Statement
            strSql = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts]"
            ' Each parameter name doubles as the column it filters, so "@" is required for the
            ' same reason as in the parameter-based Update.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Trim removes "@" from both ends; for "@fldSaleID" this gives fldSaleID.
                strFieldName = aspParam.ParameterName.Trim("@"c)
                astrWheres.Add("[" & strFieldName & "] = " & aspParam.ParameterName)
            Next aspParam
            ' With parameters @fldSaleID and @fldSaleProductID this appends " WHERE [fldSaleID] =
            ' @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"; with none, the query is
            ' unfiltered and behaves like the parameterless GetDataRow.
            If astrWheres.Count > 0 Then strSql &= " WHERE " & Join(astrWheres.ToArray, " AND ")

            ' **** Retrieve data into data table
            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    ' The caller's parameter objects are attached to this command, so the
                    ' one-collection-at-a-time rule above applies here too.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                        Using dtDataTable As New clsDtSalesProducts
                            sdaAdapter.Fill(dtDataTable)
                            ' Only the first match is kept, so callers wanting a specific line
                            ' should filter on both key columns.
                            If dtDataTable.Rows.Count > 0 Then drRow = dtDataTable.Rows(0)
                        End Using
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataRow: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        ' Returns Nothing when no row matches.
        Return drRow
    End Function


    ''' <summary>
    ''' Gets a record from the SalesProducts table as a clsDrSalesProducts object.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrSalesProducts
        Dim strSql As String
        Dim aspParam As SqlParameter
        ' Holds one condition per parameter, either LIKE or equality depending on the value's
        ' type.
        Dim astrWheres As New List(Of String)
        Dim drRow As clsDrSalesProducts = Nothing

        Try
            ' **** Build SQL Statement
            strSql = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] " & _
                "FROM [SalesProducts]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value: string values get pattern
                ' matching, and every other type, including DBNull, gets exact equality.
                If TypeOf (aspParam.Value) Is String Then
                    ' The caller supplies the wildcards in the value: for example Value "ABC%" on
                    ' @fldSaleProductCode matches codes starting with ABC, while "ABC" with no
                    ' wildcard matches only an exact code.
                    astrWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Non-string values such as IDs, decimals and Guids are compared with "=".
                    astrWheres.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            ' Conditions are ANDed, so a row must satisfy every pattern and equality; with no
            ' parameters the query is unfiltered.
            If astrWheres.Count > 0 Then strSql &= " WHERE " & Join(astrWheres.ToArray, " AND ")

            ' **** Retrieve data into data table
            Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSelect As New SqlCommand(strSql, cnDatabase)
                    cmdSelect.CommandTimeout = 30
                    ' As in GetDataRow, the parameters become owned by this command's collection.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                        Using dtDataTable As New clsDtSalesProducts
                            sdaAdapter.Fill(dtDataTable)
                            ' With a pattern several rows may match; only the first one returned
                            ' by the server is kept.
                            If dtDataTable.Rows.Count > 0 Then drRow = dtDataTable.Rows(0)
                        End Using
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesProducts.GetDataRow: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
        End Try

        ' Returns Nothing when no row matches.
        Return drRow
    End Function
End Class

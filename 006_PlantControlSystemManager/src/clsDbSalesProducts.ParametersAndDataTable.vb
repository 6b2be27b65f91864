' Builds typed SqlParameter objects for the SalesProducts columns and reads and deletes a sale's
' product lines, and also declares a typed DataTable describing those columns. Each exact-match
' builder sets a name, SQL type and value; most of them send DBNull when given Nothing or an empty
' Nullable, so the column is written as SQL NULL. The Like builders keep the same parameter names
' as their exact-match partners, so one query text can take either kind. GetSaleItems and Delete
' each open their own connection from modGlobals.Connection.PcsConnectionString, and both select
' rows by sale ID alone. GetWeightBased settles a sale line's weight-based flag from the stored
' value or a product lookup.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesProducts

    ''' <summary>
    ''' Integer is not nullable, so this parameter always carries a number and can never ask for a
    ''' NULL ID.
    ''' </summary>
    Friend Shared Function ParamfldSaleProductID(ByVal intfldSaleProductID As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSaleProductID", .SqlDbType = SqlDbType.Int, .Value = intfldSaleProductID}
    End Function

    ''' <summary>
    ''' Nothing is turned into DBNull.Value so the command sends SQL NULL. Any other string,
    ''' including one with no characters, is sent as it stands.
    ''' </summary>
    Friend Shared Function ParamfldSaleProductCode(ByVal strfldSaleProductCode As String) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@fldSaleProductCode"
        param.SqlDbType = SqlDbType.VarChar
        If strfldSaleProductCode Is Nothing Then
            param.Value = DBNull.Value
        Else
            param.Value = strfldSaleProductCode
        End If
        Return param
    End Function

    Friend Shared Function LikeParamfldSaleProductCode(ByVal strfldSaleProductCode As String) As SqlParameter
        ' Percent signs, underscores and brackets in the input are bracketed so they match
        ' literally, and the whole value is wrapped in percent signs for a contains match, so
        ' "10%" becomes "%10[%]%". Replace is called on the input, so Nothing is not accepted
        ' here, unlike ParamfldSaleProductCode.
        Return New SqlParameter() With {.ParameterName = "@fldSaleProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSaleProductCode) & "%"}
    End Function

    ''' <summary>
    ''' Weight is sent as SQL money, which stores four decimal places, so a weight with more decimal
    ''' places reaches the server as a money value. Decimal is not nullable, so a value is always
    ''' sent.
    ''' </summary>
    Friend Shared Function ParamfldSaleProductWeight(ByVal decfldSaleProductWeight As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSaleProductWeight", .SqlDbType = SqlDbType.Money, .Value = decfldSaleProductWeight}
    End Function

    ''' <summary>
    ''' The sale price is also non-nullable and sent as money. Compare the cost price, tax and
    ''' original price builders below, which accept Nothing.
    ''' </summary>
    Friend Shared Function ParamfldSaleProductPrice(ByVal decfldSaleProductPrice As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSaleProductPrice", .SqlDbType = SqlDbType.Money, .Value = decfldSaleProductPrice}
    End Function

    ''' <summary>
    ''' The quantity is a non-nullable Integer sent as Int.
    ''' </summary>
    Friend Shared Function ParamfldSaleProductQuantity(ByVal intfldSaleProductQuantity As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSaleProductQuantity", .SqlDbType = SqlDbType.Int, .Value = intfldSaleProductQuantity}
    End Function

    Friend Shared Function ParamfldSaleProductDescription(ByVal strfldSaleProductDescription As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSaleProductDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldSaleProductDescription}
    End Function

    ''' <summary>
    ''' Builds its pattern the same way as LikeParamfldSaleProductCode, with a percent sign on each
    ''' side of the escaped text, so the description is matched anywhere in the column.
    ''' </summary>
    Friend Shared Function LikeParamfldSaleProductDescription(ByVal strfldSaleProductDescription As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSaleProductDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSaleProductDescription) & "%"}
    End Function

    ''' <summary>
    ''' Nullable pattern. With no value, for example Nothing, the parameter gets DBNull.Value. With
    ''' a value such as 2.50, assigning the Nullable boxes only the inner Decimal, so the parameter
    ''' holds a plain Decimal 2.50 with type Money.
    ''' </summary>
    Friend Shared Function ParamfldSaleProductTax(ByVal decfldSaleProductTax As Nullable(Of Decimal)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@fldSaleProductTax"
        param.SqlDbType = SqlDbType.Money
        If Not decfldSaleProductTax.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = decfldSaleProductTax
        End If
        Return param
    End Function

    ''' <summary>
    ''' Follows the same Nullable-to-DBNull rule as ParamfldSaleProductTax, applied to the original
    ''' price column.
    ''' </summary>
    Friend Shared Function ParamfldSaleProductPriceOrg(ByVal decfldSaleProductPriceOrg As Nullable(Of Decimal)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@fldSaleProductPriceOrg"
        param.SqlDbType = SqlDbType.Money
        If Not decfldSaleProductPriceOrg.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = decfldSaleProductPriceOrg
        End If
        Return param
    End Function

    ''' <summary>
    ''' The per-unit price follows the same rule: an empty Nullable becomes SQL NULL, and a value is
    ''' sent as money.
    ''' </summary>
    Friend Shared Function ParamfldSaleProductPricePerUnit(ByVal decfldSaleProductPricePerUnit As Nullable(Of Decimal)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@fldSaleProductPricePerUnit"
        param.SqlDbType = SqlDbType.Money
        If Not decfldSaleProductPricePerUnit.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = decfldSaleProductPricePerUnit
        End If
        Return param
    End Function

    ''' <summary>
    ''' Nullable Boolean mapped to Bit: Nothing gives NULL, True gives 1 and False gives 0. The
    ''' manual-price builder below differs because it takes a plain Boolean.
    ''' </summary>
    Friend Shared Function ParamfldSaleProductManualWeight(ByVal blnfldSaleProductManualWeight As Nullable(Of Boolean)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@fldSaleProductManualWeight"
        param.SqlDbType = SqlDbType.Bit
        If Not blnfldSaleProductManualWeight.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = blnfldSaleProductManualWeight
        End If
        Return param
    End Function

    ''' <summary>
    ''' The Boolean cannot be Nothing, so this bit is always 0 or 1 and never NULL.
    ''' </summary>
    Friend Shared Function ParamfldSaleProductManualPrice(ByVal blnfldSaleProductManualPrice As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSaleProductManualPrice", .SqlDbType = SqlDbType.Bit, .Value = blnfldSaleProductManualPrice}
    End Function

    ''' <summary>
    ''' Gives a third state besides True and False. A NULL stored here is the case GetWeightBased
    ''' resolves from its product dictionary.
    ''' </summary>
    Friend Shared Function ParamfldSaleProductWeightBased(ByVal blnfldSaleProductWeightBased As Nullable(Of Boolean)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@fldSaleProductWeightBased"
        param.SqlDbType = SqlDbType.Bit
        If Not blnfldSaleProductWeightBased.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = blnfldSaleProductWeightBased
        End If
        Return param
    End Function

    ''' <summary>
    ''' The cost price can be left NULL by passing Nothing. Otherwise it is sent as money.
    ''' </summary>
    Friend Shared Function ParamfldSaleProductCostPrice(ByVal decfldSaleProductCostPrice As Nullable(Of Decimal)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@fldSaleProductCostPrice"
        param.SqlDbType = SqlDbType.Money
        If Not decfldSaleProductCostPrice.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = decfldSaleProductCostPrice
        End If
        Return param
    End Function

    ''' <summary>
    ''' An empty Nullable gives NULL, which lets a line carry no gift card. Any Integer value,
    ''' including zero, is sent as that number.
    ''' </summary>
    Friend Shared Function ParamGiftCardID(ByVal intGiftCardID As Nullable(Of Integer)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@GiftCardID"
        param.SqlDbType = SqlDbType.Int
        If Not intGiftCardID.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = intGiftCardID
        End If
        Return param
    End Function

    ''' <summary>
    ''' The exact barcode match sends NULL for Nothing, like ParamfldSaleProductCode.
    ''' </summary>
    Friend Shared Function ParamScannedBarcode(ByVal strScannedBarcode As String) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@ScannedBarcode"
        param.SqlDbType = SqlDbType.VarChar
        If strScannedBarcode Is Nothing Then
            param.Value = DBNull.Value
        Else
            param.Value = strScannedBarcode
        End If
        Return param
    End Function

    ''' <summary>
    ''' Contains-match form of the scanned barcode, wrapped and escaped the same way as the other
    ''' Like builders.
    ''' </summary>
    Friend Shared Function LikeParamScannedBarcode(ByVal strScannedBarcode As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ScannedBarcode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strScannedBarcode) & "%"}
    End Function

    ''' <summary>
    ''' The parameter name is spelled IsWeightCalculated. GetSaleItems selects the column as
    ''' IsWeightcalculated; SQL Server resolves this only under a case-insensitive collation.
    ''' </summary>
    Friend Shared Function ParamIsWeightCalculated(ByVal blnIsWeightCalculated As Nullable(Of Boolean)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@IsWeightCalculated"
        param.SqlDbType = SqlDbType.Bit
        If Not blnIsWeightCalculated.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = blnIsWeightCalculated
        End If
        Return param
    End Function

    ''' <summary>
    ''' Nothing gives NULL, so a line can have no parent line.
    ''' </summary>
    Friend Shared Function ParamParentSaleProductID(ByVal intParentSaleProductID As Nullable(Of Integer)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@ParentSaleProductID"
        param.SqlDbType = SqlDbType.Int
        If Not intParentSaleProductID.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = intParentSaleProductID
        End If
        Return param
    End Function

    ''' <summary>
    ''' Guid values use UniqueIdentifier. An empty Nullable becomes NULL, and a value is boxed as a
    ''' plain Guid.
    ''' </summary>
    Friend Shared Function ParamPosKitItemID(ByVal guidPosKitItemID As Nullable(Of Guid)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@PosKitItemID"
        param.SqlDbType = SqlDbType.UniqueIdentifier
        If Not guidPosKitItemID.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = guidPosKitItemID
        End If
        Return param
    End Function

    ''' <summary>
    ''' Same Guid handling as ParamPosKitItemID, applied to the kit ID.
    ''' </summary>
    Friend Shared Function ParamPosKitID(ByVal guidPosKitID As Nullable(Of Guid)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@PosKitID"
        param.SqlDbType = SqlDbType.UniqueIdentifier
        If Not guidPosKitID.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = guidPosKitID
        End If
        Return param
    End Function

    ''' <summary>
    ''' Notes use NVarChar where the other text builders use VarChar, so characters outside the
    ''' server code page keep their values.
    ''' </summary>
    Friend Shared Function ParamNotes(ByVal strNotes As String) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@Notes"
        param.SqlDbType = SqlDbType.NVarChar
        If strNotes Is Nothing Then
            param.Value = DBNull.Value
        Else
            param.Value = strNotes
        End If
        Return param
    End Function

    ''' <summary>
    ''' Pattern built the same way as the other Like builders, but with NVarChar to match
    ''' ParamNotes.
    ''' </summary>
    Friend Shared Function LikeParamNotes(ByVal strNotes As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@Notes", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strNotes) & "%"}
    End Function

    ''' <summary>
    ''' Nullable Bit: Nothing gives NULL, True gives 1 and False gives 0.
    ''' </summary>
    Friend Shared Function ParamIsSpecial(ByVal blnIsSpecial As Nullable(Of Boolean)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@IsSpecial"
        param.SqlDbType = SqlDbType.Bit
        If Not blnIsSpecial.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = blnIsSpecial
        End If
        Return param
    End Function

    ''' <summary>
    ''' An empty Nullable gives NULL. Otherwise the per-unit price-break value is sent as money.
    ''' </summary>
    Friend Shared Function ParamPriceBreakPricePerUnitIncTax(ByVal decPriceBreakPricePerUnitIncTax As Nullable(Of Decimal)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@PriceBreakPricePerUnitIncTax"
        param.SqlDbType = SqlDbType.Money
        If Not decPriceBreakPricePerUnitIncTax.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = decPriceBreakPricePerUnitIncTax
        End If
        Return param
    End Function

    ''' <summary>
    ''' The per-item price-break tax follows the same NULL-or-money rule.
    ''' </summary>
    Friend Shared Function ParamPriceBreakTaxPerItem(ByVal decPriceBreakTaxPerItem As Nullable(Of Decimal)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@PriceBreakTaxPerItem"
        param.SqlDbType = SqlDbType.Money
        If Not decPriceBreakTaxPerItem.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = decPriceBreakTaxPerItem
        End If
        Return param
    End Function

    ''' <summary>
    ''' Nullable Bit, so the taxable state can be true, false or NULL.
    ''' </summary>
    Friend Shared Function ParamTaxable(ByVal blnTaxable As Nullable(Of Boolean)) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@Taxable"
        param.SqlDbType = SqlDbType.Bit
        If Not blnTaxable.HasValue Then
            param.Value = DBNull.Value
        Else
            param.Value = blnTaxable
        End If
        Return param
    End Function

    ''' <summary>
    ''' Exact PLU match. Nothing becomes NULL, as in the other nullable text builders.
    ''' </summary>
    Friend Shared Function ParamProductPLU(ByVal strProductPLU As String) As SqlParameter
        Dim param As New SqlParameter()
        param.ParameterName = "@ProductPLU"
        param.SqlDbType = SqlDbType.VarChar
        If strProductPLU Is Nothing Then
            param.Value = DBNull.Value
        Else
            param.Value = strProductPLU
        End If
        Return param
    End Function

    ''' <summary>
    ''' Contains-match PLU pattern built like the other Like builders.
    ''' </summary>
    Friend Shared Function LikeParamProductPLU(ByVal strProductPLU As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ProductPLU", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strProductPLU) & "%"}
    End Function

    ''' <summary>
    ''' Returns an untyped DataTable named SalesProducts rather than a clsDtSalesProducts. A sale ID
    ''' with no lines gives an empty table with its columns still in place. IsSpecial, the
    ''' price-break fields, Taxable and ProductPLU are not in the select list, so the result does
    ''' not have those columns.
    ''' </summary>
    Friend Shared Function GetSaleItems(ByVal lngSaleID As Long) As DataTable
        Dim dt As DataTable
        ' The LEFT JOIN keeps sale lines whose code matches no active product; their product
        ' columns such as fldProductTax come back as DBNull. Active products are grouped by
        ' barcode first, so a sale line appears once even if several share its barcode. Ordering
        ' by fldSaleProductID returns lines in insertion order of their IDs.
        Dim strSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldProductEANBarcode], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductWeightBased], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldProductTax], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightcalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes] FROM [SalesProducts] LEFT JOIN (SELECT [fldProductEANBarcode], MAX(CAST([fldProductTax] AS INT)) AS [fldProductTax] FROM [Product] WHERE [fldProductActive] = 1 GROUP BY [fldProductEANBarcode]) [Product] ON [Product].[fldProductEANBarcode] = [SalesProducts].[fldSaleProductCode] WHERE [fldSaleID] = @fldSaleID ORDER BY fldSaleProductID ASC"
        ' Both Using blocks dispose the connection and command even when Fill throws, so no
        ' connection stays open after an error.
        Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            conn.Open()
            Using cmd As New SqlCommand(strSQL, conn)
                ' AddWithValue infers the SQL type from the Long argument, which gives BigInt.
                cmd.Parameters.AddWithValue("@fldSaleID", lngSaleID)
                Using da As New SqlDataAdapter(cmd)
                    ' Fill adds one column for each selected field. fldProductTax arrives as an
                    ' integer because the subquery casts the bit before MAX, and SQL Server does
                    ' not accept MAX on a bit column.
                    dt = New DataTable("SalesProducts")
                    da.Fill(dt)
                End Using
            End Using
            conn.Close()
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Removes every product line of the given sale in one statement. A sale ID with no lines
    ''' affects zero rows and raises no error. The deleted row count is not returned.
    ''' </summary>
    Friend Shared Sub Delete(ByVal fldSaleID As Long)
        Dim strSQL As String = "DELETE FROM [SalesProducts] WHERE [fldSaleID] = @fldSaleID"
        Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            conn.Open()
            Using cmd As New SqlCommand(strSQL, conn)
                ' As in GetSaleItems, the Long argument makes this a BigInt parameter.
                cmd.Parameters.AddWithValue("@fldSaleID", fldSaleID)
                cmd.ExecuteNonQuery()
            End Using
            conn.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Precedence: a stored flag wins, then the dictionary entry for the product code, then False.
    ''' For example, a stored False returns False even if the dictionary maps the code to True. A
    ''' DBNull stored value with a dictionary entry "A1"-&gt;True returns True for code "A1" and
    ''' False for code "B2".
    ''' </summary>
    Public Shared Function GetWeightBased(ByVal strSaleProductCode As String, ByVal objSaleProductWeightBased As Object, ByVal dicProductWeightBased As Dictionary(Of String, Boolean)) As Boolean
        Dim blnResult As Boolean
        ' Both Nothing and DBNull count as no stored value, so raw DataRow cells can be passed in
        ' directly.
        If objSaleProductWeightBased Is Nothing OrElse TypeOf objSaleProductWeightBased Is DBNull Then
            ' This branch reads the dictionary, so it must not be Nothing here.
            ' Dictionary.ContainsKey also throws ArgumentNullException when the code is Nothing.
            If dicProductWeightBased.ContainsKey(strSaleProductCode) Then
                blnResult = dicProductWeightBased(strSaleProductCode)
            Else
                blnResult = False
            End If
        Else
            ' With Option Strict Off, CBool accepts a boxed Boolean or a number, where zero gives
            ' False and anything else gives True.
            blnResult = CBool(objSaleProductWeightBased)
        End If
        Return blnResult
    End Function

    Friend Partial Class clsDtSalesProducts
        Inherits TypedTableBase(Of clsDrSalesProducts)

        ''' <summary>
        ''' One field per column of the typed table. The Column properties below hand each of them
        ''' out unchanged.
        ''' </summary>
        Private m_dcfldSaleID As DataColumn
        Private m_dcfldSaleProductID As DataColumn
        Private m_dcfldSaleProductCode As DataColumn
        Private m_dcfldSaleProductWeight As DataColumn
        Private m_dcfldSaleProductPrice As DataColumn
        Private m_dcfldSaleProductQuantity As DataColumn
        Private m_dcfldSaleProductDescription As DataColumn
        Private m_dcfldSaleProductTax As DataColumn
        Private m_dcfldSaleProductPriceOrg As DataColumn
        Private m_dcfldSaleProductPricePerUnit As DataColumn
        Private m_dcfldSaleProductManualWeight As DataColumn
        Private m_dcfldSaleProductManualPrice As DataColumn
        Private m_dcfldSaleProductWeightBased As DataColumn
        Private m_dcfldSaleProductCostPrice As DataColumn
        Private m_dcGiftCardID As DataColumn
        Private m_dcScannedBarcode As DataColumn
        Private m_dcIsWeightCalculated As DataColumn
        Private m_dcParentSaleProductID As DataColumn
        Private m_dcPosKitItemID As DataColumn
        Private m_dcPosKitID As DataColumn
        Private m_dcNotes As DataColumn
        Private m_dcIsSpecial As DataColumn
        Private m_dcPriceBreakPricePerUnitIncTax As DataColumn
        Private m_dcPriceBreakTaxPerItem As DataColumn
        Private m_dcTaxable As DataColumn
        Private m_dcProductPLU As DataColumn

        ''' <summary>
        ''' Four row-change events, all using the handler delegate declared below. The delegate
        ''' passes a clsDtSalesProductsRowChangeEventArgs.
        ''' </summary>
        Public Event SalesProductsRowChanging As SalesProductsRowChangeEventHandler
        Public Event SalesProductsRowChanged As SalesProductsRowChangeEventHandler
        Public Event SalesProductsRowDeleting As SalesProductsRowChangeEventHandler
        Public Event SalesProductsRowDeleted As SalesProductsRowChangeEventHandler
        Public Delegate Sub SalesProductsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSalesProducts.clsDtSalesProductsRowChangeEventArgs)

        ''' <summary>
        ''' InitClass runs between BeginInit and EndInit, so DataTable defers its initialisation
        ''' handling until the class setup has finished.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "SalesProducts"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from an existing table, not its columns or rows.
        ''' CaseSensitive, Locale and Namespace are copied only when they differ from the owning
        ''' DataSet. Because table.DataSet is read, the source table must belong to a DataSet, or a
        ''' NullReferenceException follows.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied without checking them against the DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the table from the serialized data. InitVars then runs so
        ''' the column fields can be set up against the restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Each Column property returns its field as stored. It does not search the Columns
        ''' collection by name.
        ''' </summary>
        Public ReadOnly Property fldSaleIDColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleID
            End Get
        End Property

        Public ReadOnly Property fldSaleProductIDColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductID
            End Get
        End Property

        Public ReadOnly Property fldSaleProductCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductCode
            End Get
        End Property

        Public ReadOnly Property fldSaleProductWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductWeight
            End Get
        End Property

        Public ReadOnly Property fldSaleProductPriceColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductPrice
            End Get
        End Property

        Public ReadOnly Property fldSaleProductQuantityColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductQuantity
            End Get
        End Property

        Public ReadOnly Property fldSaleProductDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductDescription
            End Get
        End Property

        Public ReadOnly Property fldSaleProductTaxColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductTax
            End Get
        End Property

        Public ReadOnly Property fldSaleProductPriceOrgColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductPriceOrg
            End Get
        End Property

        Public ReadOnly Property fldSaleProductPricePerUnitColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductPricePerUnit
            End Get
        End Property

        Public ReadOnly Property fldSaleProductManualWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductManualWeight
            End Get
        End Property

        Public ReadOnly Property fldSaleProductManualPriceColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductManualPrice
            End Get
        End Property

        Public ReadOnly Property fldSaleProductWeightBasedColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductWeightBased
            End Get
        End Property

        Public ReadOnly Property fldSaleProductCostPriceColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleProductCostPrice
            End Get
        End Property

        Public ReadOnly Property GiftCardIDColumn() As DataColumn
            Get
                Return Me.m_dcGiftCardID
            End Get
        End Property

        Public ReadOnly Property ScannedBarcodeColumn() As DataColumn
            Get
                Return Me.m_dcScannedBarcode
            End Get
        End Property

        Public ReadOnly Property IsWeightCalculatedColumn() As DataColumn
            Get
                Return Me.m_dcIsWeightCalculated
            End Get
        End Property

        Public ReadOnly Property ParentSaleProductIDColumn() As DataColumn
            Get
                Return Me.m_dcParentSaleProductID
            End Get
        End Property

        Public ReadOnly Property PosKitItemIDColumn() As DataColumn
            Get
                Return Me.m_dcPosKitItemID
            End Get
        End Property

        Public ReadOnly Property PosKitIDColumn() As DataColumn
            Get
                Return Me.m_dcPosKitID
            End Get
        End Property

        Public ReadOnly Property NotesColumn() As DataColumn
            Get
                Return Me.m_dcNotes
            End Get
        End Property

        Public ReadOnly Property IsSpecialColumn() As DataColumn
            Get
                Return Me.m_dcIsSpecial
            End Get
        End Property

        Public ReadOnly Property PriceBreakPricePerUnitIncTaxColumn() As DataColumn
            Get
                Return Me.m_dcPriceBreakPricePerUnitIncTax
            End Get
        End Property

        Public ReadOnly Property PriceBreakTaxPerItemColumn() As DataColumn
            Get
                Return Me.m_dcPriceBreakTaxPerItem
            End Get
        End Property

        Public ReadOnly Property TaxableColumn() As DataColumn
            Get
                Return Me.m_dcTaxable
            End Get
        End Property

        Public ReadOnly Property ProductPLUColumn() As DataColumn
            Get
                Return Me.m_dcProductPLU
            End Get
        End Property

        ''' <summary>
        ''' Counts the rows currently in Rows.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes Rows directly, so an index outside 0 to Count - 1 raises the collection's
        ''' out-of-range error. CType throws InvalidCastException if the row at that index is not a
        ''' clsDrSalesProducts.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrSalesProducts
            Get
                Return CType(Me.Rows(index), clsDrSalesProducts)
            End Get
        End Property

    End Class

End Class

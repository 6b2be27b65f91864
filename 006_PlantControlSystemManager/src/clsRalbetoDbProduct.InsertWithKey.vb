' Writes one new row to the Product table with a product ID chosen by the caller instead of a
' generated one. A single SQL batch turns identity insert on, inserts each listed column from a
' named parameter, and turns it off again, all on one fresh connection that the method opens and
' disposes itself. Required arguments are bound as given. Nullable arguments and most strings
' become SQL NULL when they are Nothing. Nothing is returned, so success is the absence of an
' exception, and any failure other than a thread abort reaches the caller as an
' ApplicationException wrapping the original error.
Option Strict On

Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region "Public Static Methods"

#Region "Insert"

    ''' <summary>
    ''' Insert a record into the Product table
    ''' </summary>
    Friend Shared Sub Insert( _
    ByVal intProductID As Integer, _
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
    ByVal shtCompanyTypeID As Short?, _
    ByVal strProductAccountingCode As String, _
    ByVal blnProductTax As Boolean?, _
    ByVal intProductLocationID As Integer?, _
    ByVal decProductWeight As Decimal?, _
    ByVal strProductTypeOrder As String, _
    ByVal shtSpecieCode As Short?, _
    ByVal intProductAreaID As Integer?, _
    ByVal intProductGroupID As Integer?, _
    ByVal decProductCost As Decimal?, _
    ByVal blnProductOrderWarn As Boolean?, _
    ByVal strProductCustomText1 As String, _
    ByVal strProductCustomText2 As String, _
    ByVal strProductCustomerCode As String, _
    ByVal blnProductIsSynch As Boolean?, _
    ByVal intPackSizeID As Integer?, _
    ByVal dtProductLastSyncBL As Date?, _
    ByVal dtProductLastSyncBN As Date?, _
    ByVal dtProductLastSyncFS As Date?, _
    ByVal strProductBrandName As String, _
    ByVal intUnitOfMeasureID As Integer?, _
    ByVal decProductCurrentQTY As Decimal?, _
    ByVal decProductCurrentWeight As Decimal?, _
    ByVal decPriceLvl21 As Decimal?, _
    ByVal decPriceLvl22 As Decimal?, _
    ByVal decPriceLvl23 As Decimal?, _
    ByVal decPriceLvl24 As Decimal?, _
    ByVal decPriceLvl25 As Decimal?, _
    ByVal decPriceLvl26 As Decimal?, _
    ByVal decPriceLvl27 As Decimal?, _
    ByVal decPriceLvl28 As Decimal?, _
    ByVal decPriceLvl29 As Decimal?, _
    ByVal decPriceLvl30 As Decimal?, _
    ByVal strProductCustomText3 As String, _
    ByVal strProductCustomText4 As String, _
    ByVal strProductCustomText5 As String, _
    ByVal strProductReplacementCode1 As String, _
    ByVal strProductReplacementCode2 As String, _
    ByVal decProductMinPrice As Decimal?)

        ' The three statements run as one batch on one connection, so the session setting made by
        ' the first applies to the INSERT and is cleared by the last. IDENTITY_INSERT lets the
        ' INSERT supply its own value for the table's identity column, which is possible only
        ' because that column appears in the explicit column list. SQL Server allows the setting
        ' on one table per session at a time, which is why it is switched off at the end. The
        ' column list and the VALUES list must stay in the same order, and each placeholder needs
        ' a matching parameter below.
        Const CommandText As String = _
            "SET IDENTITY_INSERT [Product] ON; INSERT INTO [Product] ([ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice]) VALUES (@ProductID, @ProductPLUCode, @ProductTypeID, @ProductDescription, @ProductPackagingID, @ProductPrice, @PriceLvl1, @PriceLvl2, @PriceLvl3, @PriceLvl4, @PriceLvl5, @PriceLvl6, @PriceLvl7, @PriceLvl8, @PriceLvl9, @PriceLvl10, @PriceLvl11, @PriceLvl12, @PriceLvl13, @PriceLvl14, @PriceLvl15, @PriceLvl16, @PriceLvl17, @PriceLvl18, @PriceLvl19, @PriceLvl20, @ProductInactive, @ProductWeightBased, @ProductEANBarcode, @CyhperType, @CompanyTypeID, @ProductAccountingCode, @ProductTax, @ProductLocationID, @ProductWeight, @ProductTypeOrder, @SpecieCode, @ProductAreaID, @ProductGroupID, @ProductCost, @ProductOrderWarn, @ProductCustomText1, @ProductCustomText2, @ProductCustomerCode, @ProductIsSynch, @PackSizeID, @ProductLastSyncBL, @ProductLastSyncBN, @ProductLastSyncFS, @ProductBrandName, @UnitOfMeasureID, @ProductCurrentQTY, @ProductCurrentWeight, @PriceLvl21, @PriceLvl22, @PriceLvl23, @PriceLvl24, @PriceLvl25, @PriceLvl26, @PriceLvl27, @PriceLvl28, @PriceLvl29, @PriceLvl30, @ProductCustomText3, @ProductCustomText4, @ProductCustomText5, @ProductReplacementCode1, @ProductReplacementCode2, @ProductMinPrice); SET IDENTITY_INSERT [Product] OFF"

        ' The Try covers reading the connection string, opening the connection and running the
        ' command, so every failure in the method passes through the two handlers at the end.
        Try

            ' A new connection is created on each call. Using disposes it even when an exception
            ' leaves the block, so a failed insert does not leave a connection open.
            Using objSqlConnection As New Data.SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                ' The connection must be open before ExecuteNonQuery. An unreachable server or a
                ' rejected login fails here and is wrapped by the general handler.
                objSqlConnection.Open()

                ' The nested Using disposes the command before the connection is closed. No
                ' transaction is attached, so the insert commits by itself when the batch
                ' succeeds.
                Using objSqlCommand As New Data.SqlClient.SqlCommand(CommandText, objSqlConnection)

                    ' Fifteen seconds is half the SqlClient default of 30. A batch still running
                    ' after that is cancelled and raises a SqlException, which reaches the caller
                    ' wrapped by the general handler.
                    objSqlCommand.CommandTimeout = 15

                    ' SqlClient binds parameters by name, not by position, so these Add calls need
                    ' not follow the order of the column list. What matters is that each name in
                    ' CommandText is added exactly once. The key is a plain Integer, so a value is
                    ' always sent.
                    objSqlCommand.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                    ' VarChar with no size lets SqlClient infer the length from the value. Because
                    ' it is non-Unicode, characters outside the database code page may not be kept
                    ' as sent. This string, the description, CyhperType and the accounting code
                    ' are bound exactly as received, with no Nothing check.
                    objSqlCommand.Parameters.Add("@ProductPLUCode", SqlDbType.VarChar).Value = strProductPLUCode
                    objSqlCommand.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
                    objSqlCommand.Parameters.Add("@ProductDescription", SqlDbType.VarChar).Value = strProductDescription
                    objSqlCommand.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                    ' Money holds four decimal places. ProductPrice and PriceLvl1 to PriceLvl20
                    ' are plain Decimal arguments, so each always carries a value, and a zero is
                    ' stored as 0, never as NULL.
                    objSqlCommand.Parameters.Add("@ProductPrice", SqlDbType.Money).Value = decProductPrice
                    objSqlCommand.Parameters.Add("@PriceLvl1", SqlDbType.Money).Value = decPriceLvl1
                    objSqlCommand.Parameters.Add("@PriceLvl2", SqlDbType.Money).Value = decPriceLvl2
                    objSqlCommand.Parameters.Add("@PriceLvl3", SqlDbType.Money).Value = decPriceLvl3
                    objSqlCommand.Parameters.Add("@PriceLvl4", SqlDbType.Money).Value = decPriceLvl4
                    objSqlCommand.Parameters.Add("@PriceLvl5", SqlDbType.Money).Value = decPriceLvl5
                    objSqlCommand.Parameters.Add("@PriceLvl6", SqlDbType.Money).Value = decPriceLvl6
                    objSqlCommand.Parameters.Add("@PriceLvl7", SqlDbType.Money).Value = decPriceLvl7
                    objSqlCommand.Parameters.Add("@PriceLvl8", SqlDbType.Money).Value = decPriceLvl8
                    objSqlCommand.Parameters.Add("@PriceLvl9", SqlDbType.Money).Value = decPriceLvl9
                    objSqlCommand.Parameters.Add("@PriceLvl10", SqlDbType.Money).Value = decPriceLvl10
                    objSqlCommand.Parameters.Add("@PriceLvl11", SqlDbType.Money).Value = decPriceLvl11
                    objSqlCommand.Parameters.Add("@PriceLvl12", SqlDbType.Money).Value = decPriceLvl12
                    objSqlCommand.Parameters.Add("@PriceLvl13", SqlDbType.Money).Value = decPriceLvl13
                    objSqlCommand.Parameters.Add("@PriceLvl14", SqlDbType.Money).Value = decPriceLvl14
                    objSqlCommand.Parameters.Add("@PriceLvl15", SqlDbType.Money).Value = decPriceLvl15
                    objSqlCommand.Parameters.Add("@PriceLvl16", SqlDbType.Money).Value = decPriceLvl16
                    objSqlCommand.Parameters.Add("@PriceLvl17", SqlDbType.Money).Value = decPriceLvl17
                    objSqlCommand.Parameters.Add("@PriceLvl18", SqlDbType.Money).Value = decPriceLvl18
                    objSqlCommand.Parameters.Add("@PriceLvl19", SqlDbType.Money).Value = decPriceLvl19
                    objSqlCommand.Parameters.Add("@PriceLvl20", SqlDbType.Money).Value = decPriceLvl20
                    ' Bit stores True as 1 and False as 0. Both flags are required Booleans, so
                    ' this method cannot write either column as NULL.
                    objSqlCommand.Parameters.Add("@ProductInactive", SqlDbType.Bit).Value = blnProductInactive
                    objSqlCommand.Parameters.Add("@ProductWeightBased", SqlDbType.Bit).Value = blnProductWeightBased
                    ' BigInt covers the full Long range, which is enough for a 13-digit barcode.
                    ' The value is numeric, so leading zeros are not kept: a code read as
                    ' 0012345678905 is stored as 12345678905.
                    objSqlCommand.Parameters.Add("@ProductEANBarcode", SqlDbType.BigInt).Value = lngProductEANBarcode
                    objSqlCommand.Parameters.Add("@CyhperType", SqlDbType.VarChar).Value = strCyhperType
                    ' From here on, each optional argument follows one pattern. When the argument
                    ' is Nothing, the parameter gets DBNull.Value, which the server stores as
                    ' NULL; otherwise the value itself is bound. Both branches add the same name
                    ' with the same type, so exactly one @CompanyTypeID exists whichever path
                    ' runs.
                    If shtCompanyTypeID Is Nothing Then
                        objSqlCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        ' Assigning a Short? that has a value boxes the underlying Short, so the
                        ' parameter receives a plain number rather than a Nullable wrapper.
                        objSqlCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
                    End If
                    ' Unlike the optional strings that follow, the accounting code is bound
                    ' without a Nothing check.
                    objSqlCommand.Parameters.Add("@ProductAccountingCode", SqlDbType.VarChar).Value = strProductAccountingCode
                    ' This tax flag has three states: Nothing gives NULL, False gives 0 and True
                    ' gives 1, so NULL and 0 stay distinct in the table.
                    If blnProductTax Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductTax", SqlDbType.Bit).Value = blnProductTax
                    End If
                    ' The location, area, group, pack size and unit of measure IDs are optional
                    ' integers. Passing Nothing leaves the column NULL rather than storing 0.
                    If intProductLocationID Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                    End If
                    ' Weight is sent as Money, the same type as the prices, so it is held to four
                    ' decimal places on the way in.
                    If decProductWeight Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductWeight", SqlDbType.Money).Value = decProductWeight
                    End If
                    ' For strings, only Nothing becomes NULL. An empty string is not Nothing and
                    ' is stored as an empty value, so a caller that wants NULL must pass Nothing.
                    If strProductTypeOrder Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductTypeOrder", SqlDbType.VarChar).Value = strProductTypeOrder
                    End If
                    If shtSpecieCode Is Nothing Then
                        objSqlCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@SpecieCode", SqlDbType.SmallInt).Value = shtSpecieCode
                    End If
                    If intProductAreaID Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = intProductAreaID
                    End If
                    If intProductGroupID Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductGroupID", SqlDbType.Int).Value = intProductGroupID
                    End If
                    ' Cost follows the nullable Decimal rule: Nothing stores NULL, while 0 stores
                    ' a real zero cost.
                    If decProductCost Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductCost", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductCost", SqlDbType.Money).Value = decProductCost
                    End If
                    If blnProductOrderWarn Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductOrderWarn", SqlDbType.Bit).Value = blnProductOrderWarn
                    End If
                    ' Custom texts 1 and 2 and the customer code use the string rule: only Nothing
                    ' becomes NULL.
                    If strProductCustomText1 Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductCustomText1", SqlDbType.VarChar).Value = strProductCustomText1
                    End If
                    If strProductCustomText2 Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductCustomText2", SqlDbType.VarChar).Value = strProductCustomText2
                    End If
                    If strProductCustomerCode Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductCustomerCode", SqlDbType.VarChar).Value = strProductCustomerCode
                    End If
                    ' ProductIsSynch is nullable, unlike ProductInactive and ProductWeightBased,
                    ' so this flag can be left NULL.
                    If blnProductIsSynch Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = blnProductIsSynch
                    End If
                    If intPackSizeID Is Nothing Then
                        objSqlCommand.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
                    End If
                    ' SQL datetime cannot hold every .NET Date. A value such as Date.MinValue is
                    ' outside its range and makes the command fail, which surfaces through the
                    ' general handler. Stored times are rounded to the type's steps of roughly
                    ' three milliseconds. The three sync stamps are independent, so any of them
                    ' may be NULL.
                    If dtProductLastSyncBL Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductLastSyncBL", SqlDbType.DateTime).Value = dtProductLastSyncBL
                    End If
                    If dtProductLastSyncBN Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductLastSyncBN", SqlDbType.DateTime).Value = dtProductLastSyncBN
                    End If
                    If dtProductLastSyncFS Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductLastSyncFS", SqlDbType.DateTime).Value = dtProductLastSyncFS
                    End If
                    ' The brand name follows the string rule: Nothing becomes NULL and an empty
                    ' string is kept.
                    If strProductBrandName Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductBrandName", SqlDbType.VarChar).Value = strProductBrandName
                    End If
                    If intUnitOfMeasureID Is Nothing Then
                        objSqlCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
                    End If
                    ' Current quantity and current weight are both sent as Money, so fractional
                    ' quantities keep up to four decimal places.
                    If decProductCurrentQTY Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductCurrentQTY", SqlDbType.Money).Value = decProductCurrentQTY
                    End If
                    If decProductCurrentWeight Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductCurrentWeight", SqlDbType.Money).Value = decProductCurrentWeight
                    End If

                    ' PriceLvl21 to PriceLvl30 are nullable, unlike levels 1 to 20. Here Nothing
                    ' stores NULL, whereas the first twenty levels can only receive a number.
                    If decPriceLvl21 Is Nothing Then
                        objSqlCommand.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@PriceLvl21", SqlDbType.Money).Value = decPriceLvl21
                    End If
                    If decPriceLvl22 Is Nothing Then
                        objSqlCommand.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@PriceLvl22", SqlDbType.Money).Value = decPriceLvl22
                    End If
                    If decPriceLvl23 Is Nothing Then
                        objSqlCommand.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@PriceLvl23", SqlDbType.Money).Value = decPriceLvl23
                    End If
                    If decPriceLvl24 Is Nothing Then
                        objSqlCommand.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@PriceLvl24", SqlDbType.Money).Value = decPriceLvl24
                    End If
                    If decPriceLvl25 Is Nothing Then
                        objSqlCommand.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@PriceLvl25", SqlDbType.Money).Value = decPriceLvl25
                    End If
                    If decPriceLvl26 Is Nothing Then
                        objSqlCommand.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@PriceLvl26", SqlDbType.Money).Value = decPriceLvl26
                    End If
                    If decPriceLvl27 Is Nothing Then
                        objSqlCommand.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@PriceLvl27", SqlDbType.Money).Value = decPriceLvl27
                    End If
                    If decPriceLvl28 Is Nothing Then
                        objSqlCommand.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@PriceLvl28", SqlDbType.Money).Value = decPriceLvl28
                    End If
                    If decPriceLvl29 Is Nothing Then
                        objSqlCommand.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@PriceLvl29", SqlDbType.Money).Value = decPriceLvl29
                    End If
                    If decPriceLvl30 Is Nothing Then
                        objSqlCommand.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@PriceLvl30", SqlDbType.Money).Value = decPriceLvl30
                    End If

                    ' Custom texts 3 to 5 follow the string rule: Nothing becomes NULL and an
                    ' empty string is stored as empty.
                    If strProductCustomText3 Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductCustomText3", SqlDbType.VarChar).Value = strProductCustomText3
                    End If
                    If strProductCustomText4 Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductCustomText4", SqlDbType.VarChar).Value = strProductCustomText4
                    End If
                    If strProductCustomText5 Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductCustomText5", SqlDbType.VarChar).Value = strProductCustomText5
                    End If
                    ' The two replacement codes are handled the same way, so passing Nothing
                    ' leaves them NULL.
                    If strProductReplacementCode1 Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductReplacementCode1", SqlDbType.VarChar).Value = strProductReplacementCode1
                    End If
                    If strProductReplacementCode2 Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductReplacementCode2", SqlDbType.VarChar).Value = strProductReplacementCode2
                    End If
                    ' ProductMinPrice is bound as Decimal rather than Money, unlike the other
                    ' prices. With no precision or scale set, SqlClient derives both from the
                    ' value, and the server then converts the value to the column's own type.
                    If decProductMinPrice Is Nothing Then
                        objSqlCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        objSqlCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = decProductMinPrice
                    End If

                    ' Runs the whole three-statement batch. The affected-row count it returns is
                    ' not used, so a caller learns of success only by the method returning
                    ' normally.
                    objSqlCommand.ExecuteNonQuery()

                End Using

                ' Closing here returns the connection to the pool at once when pooling is on. End
                ' Using does the same if an exception skips this line.
                objSqlConnection.Close()

            End Using

        Catch ex As ThreadAbortException
            ' ThreadAbortException derives from Exception, so without this earlier Catch the
            ' general handler below would wrap it. Rethrowing it keeps its own type for abort
            ' handling further up the stack.
            Throw

        Catch ex As Exception
            ' Every other failure, such as a rejected key, a timeout or a value the server cannot
            ' convert, is wrapped with a prefix naming the method and table, followed by the
            ' original message. InnerException keeps the original exception, so callers can still
            ' inspect a SqlException and its error number there.
            Throw New ApplicationException("clsRalbetoDbProduct.Insert: Error inserting record to table ""Product"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

End Class

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region "Parameters..."

    ''' <summary>
    ''' Each call returns a new SqlParameter. A SqlParameter can sit in only one command's
    ''' Parameters collection at a time, so build a fresh one per command instead of reusing one
    ''' instance.
    ''' </summary>
    Friend Shared Function ParamProductLastSyncBL(ByVal dtProductLastSyncBL As Date?) As SqlParameter
        ' Assigning to the function's own name creates the return value. The With block configures
        ' that object in place, and because there is no Return statement, it is returned when End
        ' Function is reached.
        ParamProductLastSyncBL = New SqlParameter
        With ParamProductLastSyncBL
            ' The name includes the @ prefix and must match the placeholder in the command text
            ' exactly, or the command fails because the variable is missing.
            .ParameterName = "@ProductLastSyncBL"
            ' SQL Server datetime has a narrower range than .NET Date, so a value such as
            ' Date.MinValue fails when the command runs. Times are also rounded to steps of about
            ' 3 milliseconds, so a round-tripped value may not compare equal to the one sent.
            .SqlDbType = SqlDbType.DateTime

            ' Nothing is mapped to DBNull.Value so the server receives SQL NULL. SqlClient does
            ' not send a parameter whose Value is Nothing as NULL; it treats it as having no
            ' value.
            If dtProductLastSyncBL Is Nothing Then
                .Value = DBNull.Value
            Else
                ' A Date? that has a value is boxed as its underlying Date, so Value holds a plain
                ' Date and the DateTime type set above applies to it.
                .Value = dtProductLastSyncBL
            End If
        End With
    End Function

    Friend Shared Function ParamProductLastSyncBN(ByVal dtProductLastSyncBN As Date?) As SqlParameter
        ParamProductLastSyncBN = New SqlParameter
        With ParamProductLastSyncBN
            .ParameterName = "@ProductLastSyncBN"
            .SqlDbType = SqlDbType.DateTime

            ' Is Nothing on a Date? is true only when it holds no value. Date.MinValue is a value,
            ' so it takes the Else branch and is sent as a date rather than NULL.
            If dtProductLastSyncBN Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = dtProductLastSyncBN
            End If
        End With
    End Function

    ''' <summary>
    ''' A command that writes all three sync timestamps needs one call to each of the BL, BN and FS
    ''' factories, because each call returns its own parameter object.
    ''' </summary>
    Friend Shared Function ParamProductLastSyncFS(ByVal dtProductLastSyncFS As Date?) As SqlParameter
        ParamProductLastSyncFS = New SqlParameter
        With ParamProductLastSyncFS
            .ParameterName = "@ProductLastSyncFS"
            .SqlDbType = SqlDbType.DateTime

            If dtProductLastSyncFS Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = dtProductLastSyncFS
            End If
        End With
    End Function

    ''' <summary>
    ''' Exact-value counterpart of LikeParamProductBrandName. The string is sent unchanged,
    ''' including trailing spaces and any %, _ or [ characters, which act as wildcards only if the
    ''' command text compares with LIKE.
    ''' </summary>
    Friend Shared Function ParamProductBrandName(ByVal strProductBrandName As String) As SqlParameter
        ParamProductBrandName = New SqlParameter
        With ParamProductBrandName
            .ParameterName = "@ProductBrandName"
            ' VarChar is non-Unicode, so characters outside the server column's code page may not
            ' survive. Size is left unset, so the parameter length follows the string passed.
            .SqlDbType = SqlDbType.VarChar

            ' An empty string is sent as an empty varchar, not as NULL. Only Nothing produces
            ' NULL.
            If strProductBrandName Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strProductBrandName
            End If
        End With
    End Function

    Friend Shared Function LikeParamProductBrandName(ByVal strProductBrandName As String) As SqlParameter
        LikeParamProductBrandName = New SqlParameter
        With LikeParamProductBrandName
            .ParameterName = "@ProductBrandName"
            .SqlDbType = SqlDbType.VarChar
            ' The value is wrapped in percent signs so LIKE matches the text anywhere in the
            ' column. Each literal [, % or _ is bracketed so it matches as a character rather than
            ' as a wildcard. For example, "50% off" is sent as "%50[%] off%". An empty string
            ' becomes "%%", which matches every non-null value. The argument must not be Nothing,
            ' because Replace is called on it without a check.
            .Value = "%" + EscapeLikeWildcards(strProductBrandName) + "%"
        End With
    End Function

    ''' <summary>
    ''' Integer? maps to SqlDbType.Int, so any 32-bit value is accepted as it stands, with none of
    ''' the rounding that the Money and Decimal factories involve.
    ''' </summary>
    Friend Shared Function ParamUnitOfMeasureID(ByVal intUnitOfMeasureID As Integer?) As SqlParameter
        ParamUnitOfMeasureID = New SqlParameter
        With ParamUnitOfMeasureID
            .ParameterName = "@UnitOfMeasureID"
            .SqlDbType = SqlDbType.Int

            ' An ID of 0 is sent as the integer 0, not as NULL. Only Nothing clears the column.
            If intUnitOfMeasureID Is Nothing Then
                .Value = DBNull.Value
            Else
                ' A non-empty Integer? is boxed as a plain Integer.
                .Value = intUnitOfMeasureID
            End If
        End With
    End Function

    ''' <summary>
    ''' The conversion to Money happens inside SqlClient when the command executes, not in this
    ''' factory, so an out-of-range quantity raises no exception at this call.
    ''' </summary>
    Friend Shared Function ParamProductCurrentQTY(ByVal decProductCurrentQTY As Decimal?) As SqlParameter
        ParamProductCurrentQTY = New SqlParameter
        With ParamProductCurrentQTY
            .ParameterName = "@ProductCurrentQTY"
            ' Money keeps four decimal places, so digits past the fourth are not stored. A
            ' quantity of 1.23456 does not come back unchanged. Values outside the money range
            ' fail when the command runs. The weight and PriceLvl21 to PriceLvl30 factories use
            ' the same type.
            .SqlDbType = SqlDbType.Money

            ' A quantity of 0 is sent as 0. Only Nothing becomes NULL, so callers must pass
            ' Nothing, not zero, to mean "unknown".
            If decProductCurrentQTY Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decProductCurrentQTY
            End If
        End With
    End Function

    ''' <summary>
    ''' Weight is sent as Money like the quantity, so a weight such as 0.12345, which has five
    ''' decimal places, cannot be stored exactly.
    ''' </summary>
    Friend Shared Function ParamProductCurrentWeight(ByVal decProductCurrentWeight As Decimal?) As SqlParameter
        ParamProductCurrentWeight = New SqlParameter
        With ParamProductCurrentWeight
            .ParameterName = "@ProductCurrentWeight"
            .SqlDbType = SqlDbType.Money

            ' A weight of 0 takes the Else branch and is sent as a zero money value, not NULL.
            If decProductCurrentWeight Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decProductCurrentWeight
            End If
        End With
    End Function

    ''' <summary>
    ''' The PriceLvl21 to PriceLvl30 factories differ only in parameter name. Each sends Money and
    ''' turns Nothing into NULL, so a price of 0 is stored as 0, and a blank price must be passed as
    ''' Nothing.
    ''' </summary>
    Friend Shared Function ParamPriceLvl21(ByVal decPriceLvl21 As Decimal?) As SqlParameter
        ParamPriceLvl21 = New SqlParameter
        With ParamPriceLvl21
            .ParameterName = "@PriceLvl21"
            .SqlDbType = SqlDbType.Money

            If decPriceLvl21 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decPriceLvl21
            End If
        End With
    End Function

    Friend Shared Function ParamPriceLvl22(ByVal decPriceLvl22 As Decimal?) As SqlParameter
        ParamPriceLvl22 = New SqlParameter
        With ParamPriceLvl22
            .ParameterName = "@PriceLvl22"
            .SqlDbType = SqlDbType.Money

            If decPriceLvl22 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decPriceLvl22
            End If
        End With
    End Function

    Friend Shared Function ParamPriceLvl23(ByVal decPriceLvl23 As Decimal?) As SqlParameter
        ParamPriceLvl23 = New SqlParameter
        With ParamPriceLvl23
            .ParameterName = "@PriceLvl23"
            .SqlDbType = SqlDbType.Money

            If decPriceLvl23 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decPriceLvl23
            End If
        End With
    End Function

    Friend Shared Function ParamPriceLvl24(ByVal decPriceLvl24 As Decimal?) As SqlParameter
        ParamPriceLvl24 = New SqlParameter
        With ParamPriceLvl24
            .ParameterName = "@PriceLvl24"
            .SqlDbType = SqlDbType.Money

            If decPriceLvl24 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decPriceLvl24
            End If
        End With
    End Function

    Friend Shared Function ParamPriceLvl25(ByVal decPriceLvl25 As Decimal?) As SqlParameter
        ParamPriceLvl25 = New SqlParameter
        With ParamPriceLvl25
            .ParameterName = "@PriceLvl25"
            .SqlDbType = SqlDbType.Money

            If decPriceLvl25 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decPriceLvl25
            End If
        End With
    End Function

    Friend Shared Function ParamPriceLvl26(ByVal decPriceLvl26 As Decimal?) As SqlParameter
        ParamPriceLvl26 = New SqlParameter
        With ParamPriceLvl26
            .ParameterName = "@PriceLvl26"
            .SqlDbType = SqlDbType.Money

            If decPriceLvl26 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decPriceLvl26
            End If
        End With
    End Function

    Friend Shared Function ParamPriceLvl27(ByVal decPriceLvl27 As Decimal?) As SqlParameter
        ParamPriceLvl27 = New SqlParameter
        With ParamPriceLvl27
            .ParameterName = "@PriceLvl27"
            .SqlDbType = SqlDbType.Money

            If decPriceLvl27 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decPriceLvl27
            End If
        End With
    End Function

    Friend Shared Function ParamPriceLvl28(ByVal decPriceLvl28 As Decimal?) As SqlParameter
        ParamPriceLvl28 = New SqlParameter
        With ParamPriceLvl28
            .ParameterName = "@PriceLvl28"
            .SqlDbType = SqlDbType.Money

            If decPriceLvl28 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decPriceLvl28
            End If
        End With
    End Function

    Friend Shared Function ParamPriceLvl29(ByVal decPriceLvl29 As Decimal?) As SqlParameter
        ParamPriceLvl29 = New SqlParameter
        With ParamPriceLvl29
            .ParameterName = "@PriceLvl29"
            .SqlDbType = SqlDbType.Money

            If decPriceLvl29 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decPriceLvl29
            End If
        End With
    End Function

    ''' <summary>
    ''' Last of the ten Money price-level factories. Adding a level means writing another factory
    ''' like this by hand, since each level has its own function.
    ''' </summary>
    Friend Shared Function ParamPriceLvl30(ByVal decPriceLvl30 As Decimal?) As SqlParameter
        ParamPriceLvl30 = New SqlParameter
        With ParamPriceLvl30
            .ParameterName = "@PriceLvl30"
            .SqlDbType = SqlDbType.Money

            If decPriceLvl30 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decPriceLvl30
            End If
        End With
    End Function

    Friend Shared Function ParamProductCustomText3(ByVal strProductCustomText3 As String) As SqlParameter
        ParamProductCustomText3 = New SqlParameter
        With ParamProductCustomText3
            .ParameterName = "@ProductCustomText3"
            .SqlDbType = SqlDbType.VarChar

            If strProductCustomText3 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strProductCustomText3
            End If
        End With
    End Function

    ''' <summary>
    ''' Contains-search counterpart of ParamProductCustomText3. With a % on both ends, the term is
    ''' found at the start, middle or end of the column text, and NULL column values never satisfy
    ''' LIKE.
    ''' </summary>
    Friend Shared Function LikeParamProductCustomText3(ByVal strProductCustomText3 As String) As SqlParameter
        LikeParamProductCustomText3 = New SqlParameter
        With LikeParamProductCustomText3
            .ParameterName = "@ProductCustomText3"
            .SqlDbType = SqlDbType.VarChar
            ' Same escaping and wrapping as the brand name search. A Nothing argument throws, and
            ' an empty one matches every non-null value. The parameter name is shared with
            ' ParamProductCustomText3.
            .Value = "%" + EscapeLikeWildcards(strProductCustomText3) + "%"
        End With
    End Function

    ''' <summary>
    ''' Exact form for custom text 4, built like the text 3 factory. The string is passed without
    ''' trimming or case change, so whether matching is case-sensitive depends on the column's
    ''' collation on the server.
    ''' </summary>
    Friend Shared Function ParamProductCustomText4(ByVal strProductCustomText4 As String) As SqlParameter
        ParamProductCustomText4 = New SqlParameter
        With ParamProductCustomText4
            .ParameterName = "@ProductCustomText4"
            .SqlDbType = SqlDbType.VarChar

            If strProductCustomText4 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strProductCustomText4
            End If
        End With
    End Function

    ''' <summary>
    ''' Contains form for custom text 4. Unlike the exact factory it has no Nothing branch, so it
    ''' cannot be used to search for NULL values.
    ''' </summary>
    Friend Shared Function LikeParamProductCustomText4(ByVal strProductCustomText4 As String) As SqlParameter
        LikeParamProductCustomText4 = New SqlParameter
        With LikeParamProductCustomText4
            .ParameterName = "@ProductCustomText4"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" + EscapeLikeWildcards(strProductCustomText4) + "%"
        End With
    End Function

    ''' <summary>
    ''' Custom text 5 exact factory. An empty string and Nothing send different values, which
    ''' matters for UPDATE statements meant to clear the field.
    ''' </summary>
    Friend Shared Function ParamProductCustomText5(ByVal strProductCustomText5 As String) As SqlParameter
        ParamProductCustomText5 = New SqlParameter
        With ParamProductCustomText5
            .ParameterName = "@ProductCustomText5"
            .SqlDbType = SqlDbType.VarChar

            If strProductCustomText5 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strProductCustomText5
            End If
        End With
    End Function

    ''' <summary>
    ''' Because the pattern starts with %, the server cannot seek an index on this column for the
    ''' comparison and has to scan the rows instead.
    ''' </summary>
    Friend Shared Function LikeParamProductCustomText5(ByVal strProductCustomText5 As String) As SqlParameter
        LikeParamProductCustomText5 = New SqlParameter
        With LikeParamProductCustomText5
            .ParameterName = "@ProductCustomText5"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" + EscapeLikeWildcards(strProductCustomText5) + "%"
        End With
    End Function

    ''' <summary>
    ''' Replacement codes are sent as VarChar with no numeric conversion, so a code written with
    ''' leading zeros, such as "007", reaches the server with those zeros intact.
    ''' </summary>
    Friend Shared Function ParamProductReplacementCode1(ByVal strProductReplacementCode1 As String) As SqlParameter
        ParamProductReplacementCode1 = New SqlParameter
        With ParamProductReplacementCode1
            .ParameterName = "@ProductReplacementCode1"
            .SqlDbType = SqlDbType.VarChar

            If strProductReplacementCode1 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strProductReplacementCode1
            End If
        End With
    End Function

    Friend Shared Function LikeParamProductReplacementCode1(ByVal strProductReplacementCode1 As String) As SqlParameter
        LikeParamProductReplacementCode1 = New SqlParameter
        With LikeParamProductReplacementCode1
            .ParameterName = "@ProductReplacementCode1"
            .SqlDbType = SqlDbType.VarChar
            ' Same contains-search rule as the other Like factories. "[[]", "[%]" and "[_]" keep a
            ' literal [, % or _ from acting as a wildcard. The name @ProductReplacementCode1 is
            ' shared with the exact-match factory.
            .Value = "%" + EscapeLikeWildcards(strProductReplacementCode1) + "%"
        End With
    End Function

    ''' <summary>
    ''' ReplacementCode1 and ReplacementCode2 are separate parameters, so a query that checks both
    ''' codes needs a call to each factory.
    ''' </summary>
    Friend Shared Function ParamProductReplacementCode2(ByVal strProductReplacementCode2 As String) As SqlParameter
        ParamProductReplacementCode2 = New SqlParameter
        With ParamProductReplacementCode2
            .ParameterName = "@ProductReplacementCode2"
            .SqlDbType = SqlDbType.VarChar

            If strProductReplacementCode2 Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strProductReplacementCode2
            End If
        End With
    End Function

    Friend Shared Function LikeParamProductReplacementCode2(ByVal strProductReplacementCode2 As String) As SqlParameter
        LikeParamProductReplacementCode2 = New SqlParameter
        With LikeParamProductReplacementCode2
            .ParameterName = "@ProductReplacementCode2"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" + EscapeLikeWildcards(strProductReplacementCode2) + "%"
        End With
    End Function

    ''' <summary>
    ''' Because Precision and Scale come from each value and .NET Decimal keeps trailing zeros, 12.5
    ''' is sent with scale 1 and 12.50 with scale 2.
    ''' </summary>
    Friend Shared Function ParamProductMinPrice(ByVal decProductMinPrice As Decimal?) As SqlParameter
        ParamProductMinPrice = New SqlParameter
        With ParamProductMinPrice
            .ParameterName = "@ProductMinPrice"
            ' Unlike the price levels, this is sent as Decimal rather than Money. Precision and
            ' Scale are left unset, so SqlClient derives them from each value passed.
            .SqlDbType = SqlDbType.Decimal

            If decProductMinPrice Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decProductMinPrice
            End If
        End With
    End Function

#End Region

#Region "Typed data..."

    Partial Friend Class clsRalbetoDtProduct
        Inherits TypedTableBase(Of clsRalbetoDrProduct)

#Region "Columns..."

        ''' <summary>
        ''' Typed Product table whose rows are clsRalbetoDrProduct. Each m_dc field below backs the
        ''' Column property of the same name. PriceLvl1 to PriceLvl20 and PriceLvl21 to PriceLvl30
        ''' are declared in two separate blocks, so a change to one price level range has to be
        ''' repeated for the other.
        ''' </summary>
        Private m_dcProductID As DataColumn
        ''' <summary>
        ''' Each field from m_dcProductPLUCode down to m_dcProductMinPrice is read in this file only
        ''' by its own Column property.
        ''' </summary>
        Private m_dcProductPLUCode As DataColumn
        Private m_dcProductTypeID As DataColumn
        Private m_dcProductDescription As DataColumn
        Private m_dcProductPackagingID As DataColumn
        Private m_dcProductPrice As DataColumn
        Private m_dcPriceLvl1 As DataColumn
        Private m_dcPriceLvl2 As DataColumn
        Private m_dcPriceLvl3 As DataColumn
        Private m_dcPriceLvl4 As DataColumn
        Private m_dcPriceLvl5 As DataColumn
        Private m_dcPriceLvl6 As DataColumn
        Private m_dcPriceLvl7 As DataColumn
        Private m_dcPriceLvl8 As DataColumn
        Private m_dcPriceLvl9 As DataColumn
        Private m_dcPriceLvl10 As DataColumn
        Private m_dcPriceLvl11 As DataColumn
        Private m_dcPriceLvl12 As DataColumn
        Private m_dcPriceLvl13 As DataColumn
        Private m_dcPriceLvl14 As DataColumn
        Private m_dcPriceLvl15 As DataColumn
        Private m_dcPriceLvl16 As DataColumn
        Private m_dcPriceLvl17 As DataColumn
        Private m_dcPriceLvl18 As DataColumn
        Private m_dcPriceLvl19 As DataColumn
        Private m_dcPriceLvl20 As DataColumn
        Private m_dcProductInactive As DataColumn
        Private m_dcProductWeightBased As DataColumn
        Private m_dcProductEANBarcode As DataColumn
        Private m_dcCyhperType As DataColumn
        Private m_dcCompanyTypeID As DataColumn
        Private m_dcProductAccountingCode As DataColumn
        Private m_dcProductTax As DataColumn
        Private m_dcProductLocationID As DataColumn
        Private m_dcProductWeight As DataColumn
        Private m_dcProductTypeOrder As DataColumn
        Private m_dcSpecieCode As DataColumn
        Private m_dcProductAreaID As DataColumn
        Private m_dcProductGroupID As DataColumn
        Private m_dcProductCost As DataColumn
        Private m_dcProductOrderWarn As DataColumn
        Private m_dcProductCustomText1 As DataColumn
        Private m_dcProductCustomText2 As DataColumn
        Private m_dcProductCustomerCode As DataColumn
        Private m_dcProductIsSynch As DataColumn
        Private m_dcPackSizeID As DataColumn
        ''' <summary>
        ''' The three LastSync fields share the BL, BN and FS suffixes of the DateTime parameter
        ''' factories above.
        ''' </summary>
        Private m_dcProductLastSyncBL As DataColumn
        Private m_dcProductLastSyncBN As DataColumn
        Private m_dcProductLastSyncFS As DataColumn
        ''' <summary>
        ''' ProductBrandName is one of the columns with both an exact and a contains parameter
        ''' factory above.
        ''' </summary>
        Private m_dcProductBrandName As DataColumn
        Private m_dcUnitOfMeasureID As DataColumn
        Private m_dcProductCurrentQTY As DataColumn
        Private m_dcProductCurrentWeight As DataColumn
        ''' <summary>
        ''' The fields PriceLvl21 to PriceLvl30 share their names with the ten Money parameter
        ''' factories above.
        ''' </summary>
        Private m_dcPriceLvl21 As DataColumn
        Private m_dcPriceLvl22 As DataColumn
        Private m_dcPriceLvl23 As DataColumn
        Private m_dcPriceLvl24 As DataColumn
        Private m_dcPriceLvl25 As DataColumn
        Private m_dcPriceLvl26 As DataColumn
        Private m_dcPriceLvl27 As DataColumn
        Private m_dcPriceLvl28 As DataColumn
        Private m_dcPriceLvl29 As DataColumn
        Private m_dcPriceLvl30 As DataColumn
        ''' <summary>
        ''' Like ProductBrandName, the CustomText3 to CustomText5 and replacement code columns each
        ''' have both an exact and a contains factory.
        ''' </summary>
        Private m_dcProductCustomText3 As DataColumn
        Private m_dcProductCustomText4 As DataColumn
        Private m_dcProductCustomText5 As DataColumn
        Private m_dcProductReplacementCode1 As DataColumn
        Private m_dcProductReplacementCode2 As DataColumn
        ''' <summary>
        ''' Its parameter factory above is the one that sends SqlDbType.Decimal rather than Money,
        ''' Int, VarChar or DateTime.
        ''' </summary>
        Private m_dcProductMinPrice As DataColumn

#End Region

#Region "Constructors..."

        ''' <summary>
        ''' Builds a new, empty Product table. Of the three constructors, it is the only one that
        ''' calls InitClass.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Product"
            ' InitClass runs between BeginInit and EndInit so the table's setup is applied as a
            ' single initialization. TableName is set first, so it is already "Product" while
            ' InitClass runs.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table. table.DataSet is read without a
        ''' check, so the source table must belong to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' This constructor calls neither InitClass nor InitVars, so the m_dc fields are still
            ' Nothing afterwards, and every Column property returns Nothing until something
            ' assigns them.
            MyBase.New()
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only when they differ from the owning
            ' DataSet's values. A table that follows its DataSet's settings therefore keeps
            ' following them instead of being pinned to the current value.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared through ToString, which gives the culture name, so two
            ' CultureInfo objects for the same culture count as equal.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied every time, whether or not they match the
            ' DataSet.
            Me.Prefix = table.Prefix
            ' MinimumCapacity only reserves room for that many rows in advance; this constructor
            ' copies no rows or columns from the source table.
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Deserialization constructor. It is Protected and must keep this exact signature so that
        ''' the serialization runtime can find it, and derived classes can chain to it.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' InitVars runs after the base constructor has rebuilt the table from the serialized
            ' data. The column fields can only point at the restored columns once that rebuild has
            ' happened.
            Me.InitVars()
        End Sub

#End Region

#Region "Column accessors..."

        ''' <summary>
        ''' Each Column property only returns its backing field and never looks the column up by
        ''' name. It therefore returns Nothing until the field is assigned, and it is unaffected if
        ''' the column's ColumnName changes.
        ''' </summary>
        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return Me.m_dcProductID
            End Get
        End Property

        Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
            Get
                Return Me.m_dcProductPLUCode
            End Get
        End Property

        Public ReadOnly Property ProductTypeIDColumn() As DataColumn
            Get
                Return Me.m_dcProductTypeID
            End Get
        End Property

        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcProductDescription
            End Get
        End Property

        Public ReadOnly Property ProductPackagingIDColumn() As DataColumn
            Get
                Return Me.m_dcProductPackagingID
            End Get
        End Property

        Public ReadOnly Property ProductPriceColumn() As DataColumn
            Get
                Return Me.m_dcProductPrice
            End Get
        End Property

        Public ReadOnly Property PriceLvl1Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl1
            End Get
        End Property

        Public ReadOnly Property PriceLvl2Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl2
            End Get
        End Property

        Public ReadOnly Property PriceLvl3Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl3
            End Get
        End Property

        Public ReadOnly Property PriceLvl4Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl4
            End Get
        End Property

        Public ReadOnly Property PriceLvl5Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl5
            End Get
        End Property

        Public ReadOnly Property PriceLvl6Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl6
            End Get
        End Property

        Public ReadOnly Property PriceLvl7Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl7
            End Get
        End Property

        Public ReadOnly Property PriceLvl8Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl8
            End Get
        End Property

        Public ReadOnly Property PriceLvl9Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl9
            End Get
        End Property

        Public ReadOnly Property PriceLvl10Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl10
            End Get
        End Property

        Public ReadOnly Property PriceLvl11Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl11
            End Get
        End Property

        Public ReadOnly Property PriceLvl12Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl12
            End Get
        End Property

        Public ReadOnly Property PriceLvl13Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl13
            End Get
        End Property

        Public ReadOnly Property PriceLvl14Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl14
            End Get
        End Property

        Public ReadOnly Property PriceLvl15Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl15
            End Get
        End Property

        Public ReadOnly Property PriceLvl16Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl16
            End Get
        End Property

        Public ReadOnly Property PriceLvl17Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl17
            End Get
        End Property

        Public ReadOnly Property PriceLvl18Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl18
            End Get
        End Property

        Public ReadOnly Property PriceLvl19Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl19
            End Get
        End Property

        Public ReadOnly Property PriceLvl20Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl20
            End Get
        End Property

        Public ReadOnly Property ProductInactiveColumn() As DataColumn
            Get
                Return Me.m_dcProductInactive
            End Get
        End Property

        Public ReadOnly Property ProductWeightBasedColumn() As DataColumn
            Get
                Return Me.m_dcProductWeightBased
            End Get
        End Property

        Public ReadOnly Property ProductEANBarcodeColumn() As DataColumn
            Get
                Return Me.m_dcProductEANBarcode
            End Get
        End Property

        Public ReadOnly Property CyhperTypeColumn() As DataColumn
            Get
                Return Me.m_dcCyhperType
            End Get
        End Property

        Public ReadOnly Property CompanyTypeIDColumn() As DataColumn
            Get
                Return Me.m_dcCompanyTypeID
            End Get
        End Property

        Public ReadOnly Property ProductAccountingCodeColumn() As DataColumn
            Get
                Return Me.m_dcProductAccountingCode
            End Get
        End Property

        Public ReadOnly Property ProductTaxColumn() As DataColumn
            Get
                Return Me.m_dcProductTax
            End Get
        End Property

        Public ReadOnly Property ProductLocationIDColumn() As DataColumn
            Get
                Return Me.m_dcProductLocationID
            End Get
        End Property

        Public ReadOnly Property ProductWeightColumn() As DataColumn
            Get
                Return Me.m_dcProductWeight
            End Get
        End Property

        Public ReadOnly Property ProductTypeOrderColumn() As DataColumn
            Get
                Return Me.m_dcProductTypeOrder
            End Get
        End Property

        Public ReadOnly Property SpecieCodeColumn() As DataColumn
            Get
                Return Me.m_dcSpecieCode
            End Get
        End Property

        Public ReadOnly Property ProductAreaIDColumn() As DataColumn
            Get
                Return Me.m_dcProductAreaID
            End Get
        End Property

        Public ReadOnly Property ProductGroupIDColumn() As DataColumn
            Get
                Return Me.m_dcProductGroupID
            End Get
        End Property

        Public ReadOnly Property ProductCostColumn() As DataColumn
            Get
                Return Me.m_dcProductCost
            End Get
        End Property

        Public ReadOnly Property ProductOrderWarnColumn() As DataColumn
            Get
                Return Me.m_dcProductOrderWarn
            End Get
        End Property

        Public ReadOnly Property ProductCustomText1Column() As DataColumn
            Get
                Return Me.m_dcProductCustomText1
            End Get
        End Property

        Public ReadOnly Property ProductCustomText2Column() As DataColumn
            Get
                Return Me.m_dcProductCustomText2
            End Get
        End Property

        Public ReadOnly Property ProductCustomerCodeColumn() As DataColumn
            Get
                Return Me.m_dcProductCustomerCode
            End Get
        End Property

        Public ReadOnly Property ProductIsSynchColumn() As DataColumn
            Get
                Return Me.m_dcProductIsSynch
            End Get
        End Property

        Public ReadOnly Property PackSizeIDColumn() As DataColumn
            Get
                Return Me.m_dcPackSizeID
            End Get
        End Property

        Public ReadOnly Property ProductLastSyncBLColumn() As DataColumn
            Get
                Return Me.m_dcProductLastSyncBL
            End Get
        End Property

        Public ReadOnly Property ProductLastSyncBNColumn() As DataColumn
            Get
                Return Me.m_dcProductLastSyncBN
            End Get
        End Property

        Public ReadOnly Property ProductLastSyncFSColumn() As DataColumn
            Get
                Return Me.m_dcProductLastSyncFS
            End Get
        End Property

        Public ReadOnly Property ProductBrandNameColumn() As DataColumn
            Get
                Return Me.m_dcProductBrandName
            End Get
        End Property

        Public ReadOnly Property UnitOfMeasureIDColumn() As DataColumn
            Get
                Return Me.m_dcUnitOfMeasureID
            End Get
        End Property

        Public ReadOnly Property ProductCurrentQTYColumn() As DataColumn
            Get
                Return Me.m_dcProductCurrentQTY
            End Get
        End Property

        Public ReadOnly Property ProductCurrentWeightColumn() As DataColumn
            Get
                Return Me.m_dcProductCurrentWeight
            End Get
        End Property

        Public ReadOnly Property PriceLvl21Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl21
            End Get
        End Property

        Public ReadOnly Property PriceLvl22Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl22
            End Get
        End Property

        Public ReadOnly Property PriceLvl23Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl23
            End Get
        End Property

        Public ReadOnly Property PriceLvl24Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl24
            End Get
        End Property

        Public ReadOnly Property PriceLvl25Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl25
            End Get
        End Property

        Public ReadOnly Property PriceLvl26Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl26
            End Get
        End Property

        Public ReadOnly Property PriceLvl27Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl27
            End Get
        End Property

        Public ReadOnly Property PriceLvl28Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl28
            End Get
        End Property

        Public ReadOnly Property PriceLvl29Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl29
            End Get
        End Property

        Public ReadOnly Property PriceLvl30Column() As DataColumn
            Get
                Return Me.m_dcPriceLvl30
            End Get
        End Property

        Public ReadOnly Property ProductCustomText3Column() As DataColumn
            Get
                Return Me.m_dcProductCustomText3
            End Get
        End Property

        Public ReadOnly Property ProductCustomText4Column() As DataColumn
            Get
                Return Me.m_dcProductCustomText4
            End Get
        End Property

        Public ReadOnly Property ProductCustomText5Column() As DataColumn
            Get
                Return Me.m_dcProductCustomText5
            End Get
        End Property

        Public ReadOnly Property ProductReplacementCode1Column() As DataColumn
            Get
                Return Me.m_dcProductReplacementCode1
            End Get
        End Property

        Public ReadOnly Property ProductReplacementCode2Column() As DataColumn
            Get
                Return Me.m_dcProductReplacementCode2
            End Get
        End Property

        ''' <summary>
        ''' The last accessor. A new column needs both a new field and an accessor like this one,
        ''' because each accessor returns only its own field.
        ''' </summary>
        Public ReadOnly Property ProductMinPriceColumn() As DataColumn
            Get
                Return Me.m_dcProductMinPrice
            End Get
        End Property

#End Region

#Region "Public properties..."

        ''' <summary>
        ''' Count pairs with the Default Item property below, so a loop can run For i = 0 To Count -
        ''' 1 and read each typed row in turn.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked Deleted until AcceptChanges removes them, so
                ' this can be higher than the number of visible products.
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Because Item is the Default property, table(i) is shorthand for table.Item(i) and
        ''' returns the row already cast to clsRalbetoDrProduct.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrProduct
            Get
                ' index must be between 0 and Count - 1. The cast throws InvalidCastException if
                ' the row at that position is not a clsRalbetoDrProduct.
                Return CType(Me.Rows(index), clsRalbetoDrProduct)
            End Get
        End Property

#End Region

#Region "Events..."

        ''' <summary>
        ''' ProductRowChanging is separate from DataTable.RowChanging. A handler attached here runs
        ''' only when code in this class raises ProductRowChanging with RaiseEvent, not
        ''' automatically on every row change.
        ''' </summary>
        Public Event ProductRowChanging As ProductRowChangeEventHandler

#End Region

    End Class

#End Region

End Class

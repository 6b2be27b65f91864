' Builds SqlParameter objects for the company columns and defines the typed DataTable that holds
' company rows, both inside the partial clsRalbetoDbCompany class. Each Param function turns a
' .NET value into one named parameter and sends Nothing as DBNull.Value, so the database receives
' SQL NULL. Each LikeParam function for a text column puts the escaped value inside % signs for a
' contains-style LIKE test, under the same parameter name as its Param partner. The nested
' clsRalbetoDtCompany keeps one DataColumn field per company column, exposes each through a
' read-only property, and hands back rows as clsRalbetoDrCompany through its default indexer.
' Every function builds and returns a new SqlParameter on each call.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

    Friend Shared Function ParamCompanyStandingOrderNo(ByVal strCompanyStandingOrderNo As String) As SqlParameter
        ' A new SqlParameter per call matters because one instance can belong to only one
        ' SqlParameterCollection at a time. Adding the same instance to a second command's
        ' collection throws ArgumentException.
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyStandingOrderNo"
            ' VarChar sends non-Unicode text, so characters outside the server's code page may not
            ' survive. With no Size set, the size comes from the value's length; for example,
            ' "SO-1234" gives a size of 7.
            .SqlDbType = SqlDbType.VarChar
            ' Leaving Value as Nothing would make ADO.NET treat the parameter as having no value,
            ' and a stored procedure would then report a missing argument instead of receiving
            ' NULL. That is why Nothing is mapped to DBNull.Value.
            If strCompanyStandingOrderNo Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCompanyStandingOrderNo
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Has no Nothing check, unlike ParamCompanyStandingOrderNo, so the parameter value is always
    ''' the wrapped string and never DBNull.
    ''' </summary>
    Friend Shared Function LikeParamCompanyStandingOrderNo(ByVal strCompanyStandingOrderNo As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyStandingOrderNo"
            .SqlDbType = SqlDbType.VarChar
            ' The value is wrapped in % on both sides, and each literal %, _ or [ is bracketed
            ' so it matches itself rather than any run of characters. For example, "10%"
            ' becomes "%10[%]%", and an empty string becomes "%%", which matches every
            ' non-NULL value.
            .Value = "%" & EscapeLikeWildcards(strCompanyStandingOrderNo) & "%"
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Uses the same null rule as the other Param functions. A note of "" is stored as empty text
    ''' while Nothing is stored as NULL, so the two read back differently.
    ''' </summary>
    Friend Shared Function ParamCompanyNote(ByVal strCompanyNote As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyNote"
            .SqlDbType = SqlDbType.VarChar
            If strCompanyNote Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCompanyNote
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Uses the same %…% wrapping as LikeParamCompanyStandingOrderNo. For example, "50_off" becomes
    ''' "%50[_]off%", so the underscore matches only itself and not any single character.
    ''' </summary>
    Friend Shared Function LikeParamCompanyNote(ByVal strCompanyNote As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyNote"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" & EscapeLikeWildcards(strCompanyNote) & "%"
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Nullable(Of Boolean) gives three inputs. Nothing maps to NULL, False to bit 0 and True to
    ''' bit 1.
    ''' </summary>
    Friend Shared Function ParamCompanyIsSynch(ByVal blnCompanyIsSynch As Nullable(Of Boolean)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyIsSynch"
            .SqlDbType = SqlDbType.Bit
            If blnCompanyIsSynch Is Nothing Then
                .Value = DBNull.Value
            Else
                ' Boxing a Nullable that has a value stores the plain Boolean, so Value ends up as
                ' True or False rather than as a Nullable wrapper.
                .Value = blnCompanyIsSynch
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Works like ParamCompanyIsSynch. A caller that passes Nothing writes NULL, which differs from
    ''' passing False.
    ''' </summary>
    Friend Shared Function ParamCompanyIsEnableCarton(ByVal blnCompanyIsEnableCarton As Nullable(Of Boolean)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyIsEnableCarton"
            .SqlDbType = SqlDbType.Bit
            If blnCompanyIsEnableCarton Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = blnCompanyIsEnableCarton
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' A Visual Basic Integer and SQL int are both 32-bit, so every non-Nothing value converts
    ''' without overflow. Zero is a real value and is sent as 0, not as NULL.
    ''' </summary>
    Friend Shared Function ParamHQID(ByVal intHQID As Nullable(Of Integer)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@HQID"
            .SqlDbType = SqlDbType.Int
            If intHQID Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = intHQID
            End If
        End With

        Return sprmParam
    End Function

    Friend Shared Function ParamCompanyReferenceCode(ByVal strCompanyReferenceCode As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyReferenceCode"
            .SqlDbType = SqlDbType.VarChar
            If strCompanyReferenceCode Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCompanyReferenceCode
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' For example, "R%" becomes "%R[%]%", which matches values that contain the two characters R%
    ''' anywhere.
    ''' </summary>
    Friend Shared Function LikeParamCompanyReferenceCode(ByVal strCompanyReferenceCode As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyReferenceCode"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" & EscapeLikeWildcards(strCompanyReferenceCode) & "%"
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Nothing is the only input that becomes NULL. Negative and zero counts are passed through
    ''' unchanged, because this function does no range check.
    ''' </summary>
    Friend Shared Function ParamHooksOnLoan(ByVal intHooksOnLoan As Nullable(Of Integer)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@HooksOnLoan"
            .SqlDbType = SqlDbType.Int
            If intHooksOnLoan Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = intHooksOnLoan
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' SQL money holds four decimal places, so 12.34567 cannot be kept at full precision. Values
    ''' outside money's range of about ±922 trillion fail when the command runs.
    ''' </summary>
    Friend Shared Function ParamCompanyDiscount(ByVal decCompanyDiscount As Nullable(Of Decimal)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyDiscount"
            .SqlDbType = SqlDbType.Money
            If decCompanyDiscount Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decCompanyDiscount
            End If
        End With

        Return sprmParam
    End Function

    Friend Shared Function ParamCompanyOrderNote(ByVal strCompanyOrderNote As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyOrderNote"
            .SqlDbType = SqlDbType.VarChar
            If strCompanyOrderNote Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCompanyOrderNote
            End If
        End With

        Return sprmParam
    End Function

    Friend Shared Function LikeParamCompanyOrderNote(ByVal strCompanyOrderNote As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyOrderNote"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" & EscapeLikeWildcards(strCompanyOrderNote) & "%"
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Nothing becomes NULL and any string goes through unchanged, sized by its length because Size
    ''' is not set.
    ''' </summary>
    Friend Shared Function ParamCompanySalesNote(ByVal strCompanySalesNote As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanySalesNote"
            .SqlDbType = SqlDbType.VarChar
            If strCompanySalesNote Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCompanySalesNote
            End If
        End With

        Return sprmParam
    End Function

    Friend Shared Function LikeParamCompanySalesNote(ByVal strCompanySalesNote As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanySalesNote"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" & EscapeLikeWildcards(strCompanySalesNote) & "%"
        End With

        Return sprmParam
    End Function

    Friend Shared Function ParamCompanyEntity(ByVal strCompanyEntity As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyEntity"
            .SqlDbType = SqlDbType.VarChar
            If strCompanyEntity Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCompanyEntity
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' For example, "Pty [old]" becomes "%Pty [[]old]%" under the escaping rule described for
    ''' LikeParamCompanyStandingOrderNo.
    ''' </summary>
    Friend Shared Function LikeParamCompanyEntity(ByVal strCompanyEntity As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyEntity"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" & EscapeLikeWildcards(strCompanyEntity) & "%"
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' A postcode travels as text, so leading zeros such as "0800" are kept, where an integer
    ''' parameter would drop them.
    ''' </summary>
    Friend Shared Function ParamCompanyPostcode(ByVal strCompanyPostcode As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyPostcode"
            .SqlDbType = SqlDbType.VarChar
            If strCompanyPostcode Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCompanyPostcode
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' A contains-search on a postcode, so "80" matches both "0800" and "2805".
    ''' </summary>
    Friend Shared Function LikeParamCompanyPostcode(ByVal strCompanyPostcode As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyPostcode"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" & EscapeLikeWildcards(strCompanyPostcode) & "%"
        End With

        Return sprmParam
    End Function

    Friend Shared Function ParamCompanyContact(ByVal strCompanyContact As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyContact"
            .SqlDbType = SqlDbType.VarChar
            If strCompanyContact Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCompanyContact
            End If
        End With

        Return sprmParam
    End Function

    Friend Shared Function LikeParamCompanyContact(ByVal strCompanyContact As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyContact"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" & EscapeLikeWildcards(strCompanyContact) & "%"
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' UniqueIdentifier takes a Guid. Only Nothing becomes NULL, and any Guid the caller supplies
    ''' is sent as that value.
    ''' </summary>
    Friend Shared Function ParamCountryID(ByVal guidCountryID As Nullable(Of Guid)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CountryID"
            .SqlDbType = SqlDbType.UniqueIdentifier
            If guidCountryID Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = guidCountryID
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Works like the other Nullable(Of Boolean) functions. Nothing, False and True map to NULL, 0
    ''' and 1.
    ''' </summary>
    Friend Shared Function ParamExcludeExport(ByVal blnExcludeExport As Nullable(Of Boolean)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@ExcludeExport"
            .SqlDbType = SqlDbType.Bit
            If blnExcludeExport Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = blnExcludeExport
            End If
        End With

        Return sprmParam
    End Function

    Friend Shared Function ParamCompanyNotifyBackOrder(ByVal blnCompanyNotifyBackOrder As Nullable(Of Boolean)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyNotifyBackOrder"
            .SqlDbType = SqlDbType.Bit
            If blnCompanyNotifyBackOrder Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = blnCompanyNotifyBackOrder
            End If
        End With

        Return sprmParam
    End Function

    Friend Shared Function ParamCompanyReqCtnPacking(ByVal blnCompanyReqCtnPacking As Nullable(Of Boolean)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyReqCtnPacking"
            .SqlDbType = SqlDbType.Bit
            If blnCompanyReqCtnPacking Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = blnCompanyReqCtnPacking
            End If
        End With

        Return sprmParam
    End Function

    Friend Shared Function ParamSiteID(ByVal intSiteID As Nullable(Of Integer)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@SiteID"
            .SqlDbType = SqlDbType.Int
            If intSiteID Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = intSiteID
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' SQL datetime has a narrower range than the .NET Date type, so a Date below its lower bound,
    ''' such as Date.MinValue, fails when the command runs. SQL datetime also rounds fractional
    ''' seconds to its own precision.
    ''' </summary>
    Friend Shared Function ParamCompanyModified(ByVal dtCompanyModified As Nullable(Of Date)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyModified"
            .SqlDbType = SqlDbType.DateTime
            If dtCompanyModified Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = dtCompanyModified
            End If
        End With

        Return sprmParam
    End Function

    Friend Shared Function ParamCompanyEmailOnExport(ByVal blnCompanyEmailOnExport As Nullable(Of Boolean)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyEmailOnExport"
            .SqlDbType = SqlDbType.Bit
            If blnCompanyEmailOnExport Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = blnCompanyEmailOnExport
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Uses SqlDbType.Decimal, not Money as ParamCompanyDiscount does, so it is not tied to money's
    ''' fixed four-place scale.
    ''' </summary>
    Friend Shared Function ParamCompanyMargin(ByVal decCompanyMargin As Nullable(Of Decimal)) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyMargin"
            .SqlDbType = SqlDbType.Decimal
            If decCompanyMargin Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decCompanyMargin
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' NVarChar sends Unicode text, so any character in the string reaches the server unchanged.
    ''' The inferred size is the string's character count, for example 8 for "ACC-0042".
    ''' </summary>
    Friend Shared Function ParamCompanyExoAccNo(ByVal strCompanyExoAccNo As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyExoAccNo"
            .SqlDbType = SqlDbType.NVarChar
            If strCompanyExoAccNo Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCompanyExoAccNo
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Uses the same %…% wrapping as the VarChar LikeParam functions but keeps NVarChar, so escaped
    ''' text stays Unicode on the way to the LIKE test.
    ''' </summary>
    Friend Shared Function LikeParamCompanyExoAccNo(ByVal strCompanyExoAccNo As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyExoAccNo"
            .SqlDbType = SqlDbType.NVarChar
            .Value = "%" & EscapeLikeWildcards(strCompanyExoAccNo) & "%"
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Nothing becomes NULL, and any other string is sent as Unicode text.
    ''' </summary>
    Friend Shared Function ParamCompanyConsumerKey(ByVal strCompanyConsumerKey As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyConsumerKey"
            .SqlDbType = SqlDbType.NVarChar
            If strCompanyConsumerKey Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCompanyConsumerKey
            End If
        End With

        Return sprmParam
    End Function

    Friend Shared Function LikeParamCompanyConsumerKey(ByVal strCompanyConsumerKey As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyConsumerKey"
            .SqlDbType = SqlDbType.NVarChar
            .Value = "%" & EscapeLikeWildcards(strCompanyConsumerKey) & "%"
        End With

        Return sprmParam
    End Function

    Friend Shared Function ParamCompanyConsumerSecret(ByVal strCompanyConsumerSecret As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyConsumerSecret"
            .SqlDbType = SqlDbType.NVarChar
            If strCompanyConsumerSecret Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCompanyConsumerSecret
            End If
        End With

        Return sprmParam
    End Function

    Friend Shared Function LikeParamCompanyConsumerSecret(ByVal strCompanyConsumerSecret As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyConsumerSecret"
            .SqlDbType = SqlDbType.NVarChar
            .Value = "%" & EscapeLikeWildcards(strCompanyConsumerSecret) & "%"
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Passes the string through as it is; spaces or other separators are not removed before
    ''' sending.
    ''' </summary>
    Friend Shared Function ParamCompanyABN(ByVal strCompanyABN As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyABN"
            .SqlDbType = SqlDbType.NVarChar
            If strCompanyABN Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCompanyABN
            End If
        End With

        Return sprmParam
    End Function

    ''' <summary>
    ''' Because spaces are kept, the contains-search must match the stored spacing; "12 345" will
    ''' not find a value stored without the space.
    ''' </summary>
    Friend Shared Function LikeParamCompanyABN(ByVal strCompanyABN As String) As SqlParameter
        Dim sprmParam As New SqlParameter

        With sprmParam
            .ParameterName = "@CompanyABN"
            .SqlDbType = SqlDbType.NVarChar
            .Value = "%" & EscapeLikeWildcards(strCompanyABN) & "%"
        End With

        Return sprmParam
    End Function

    Partial Friend Class clsRalbetoDtCompany
        Inherits TypedTableBase(Of clsRalbetoDrCompany)

        ''' <summary>
        ''' Each m_dc field is returned as it stands by its matching Column property. Code that
        ''' reads rows by column object depends on these fields being assigned before use.
        ''' </summary>
        Private m_dcCompanyID As DataColumn
        Private m_dcSuburbID As DataColumn
        Private m_dcCompanyName As DataColumn
        Private m_dcCompanyAddress As DataColumn
        Private m_dcStateID As DataColumn
        Private m_dcCompanyPricingLevel As DataColumn
        Private m_dcCompanyInactive As DataColumn
        Private m_dcCompanyWebsite As DataColumn
        Private m_dcCompanyTruckRunNo As DataColumn
        Private m_dcCompanyDeliveryPriority As DataColumn
        Private m_dcCompanyTerminalNo As DataColumn
        Private m_dcCompanyTypeID As DataColumn
        Private m_dcCompanyCode As DataColumn
        Private m_dcCompanyPostalAddress As DataColumn
        Private m_dcCompanyStatus As DataColumn
        Private m_dcCompanyEditDate As DataColumn
        Private m_dcCompanyRebate As DataColumn
        Private m_dcGroupID As DataColumn
        Private m_dcCompanyCreditDays As DataColumn
        Private m_dcCompanyRequiresOrderNo As DataColumn
        Private m_dcCompanyEmailAddress As DataColumn
        Private m_dcCompanyFax As DataColumn
        Private m_dcCompanyTel As DataColumn
        Private m_dcCompanyCustomText3 As DataColumn
        Private m_dcCompanyCustomText2 As DataColumn
        Private m_dcCompanyCustomText1 As DataColumn
        Private m_dcCompanyCustomText5 As DataColumn
        Private m_dcCompanyCustomText4 As DataColumn
        Private m_dcCompanyStandingOrderNoDate As DataColumn
        Private m_dcCompanyStandingOrderNo As DataColumn
        Private m_dcCompanyNote As DataColumn
        Private m_dcCompanyIsSynch As DataColumn
        Private m_dcCompanyIsEnableCarton As DataColumn
        Private m_dcHQID As DataColumn
        Private m_dcCompanyReferenceCode As DataColumn
        Private m_dcHooksOnLoan As DataColumn
        Private m_dcCompanyDiscount As DataColumn
        Private m_dcCompanyOrderNote As DataColumn
        Private m_dcCompanySalesNote As DataColumn
        Private m_dcCompanyEntity As DataColumn
        Private m_dcCompanyPostcode As DataColumn
        Private m_dcCompanyContact As DataColumn
        Private m_dcCountryID As DataColumn
        Private m_dcExcludeExport As DataColumn
        Private m_dcCompanyNotifyBackOrder As DataColumn
        Private m_dcCompanyReqCtnPacking As DataColumn
        Private m_dcSiteID As DataColumn
        Private m_dcCompanyModified As DataColumn
        Private m_dcCompanyEmailOnExport As DataColumn
        Private m_dcCompanyMargin As DataColumn
        Private m_dcCompanyExoAccNo As DataColumn
        Private m_dcCompanyConsumerKey As DataColumn
        Private m_dcCompanyConsumerSecret As DataColumn
        Private m_dcCompanyABN As DataColumn

        ''' <summary>
        ''' Creates an empty table named "Company" for standalone use.
        ''' </summary>
        Public Sub New()
            Me.TableName = "Company"
            ' InitClass runs between BeginInit and EndInit, so the table's initialization
            ' completes together when EndInit is called.
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from an existing table. The table passed in must belong
        ''' to a DataSet, because its DataSet's properties are read for comparison and a table with
        ''' no DataSet would fail there.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            ' Each setting is copied only when it differs from the DataSet's value. A property
            ' left unset keeps following the DataSet's value once this table is added to one,
            ' while an explicit copy would fix it.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string form, so two CultureInfo objects for the same
            ' culture count as equal and nothing is copied.
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied whether or not they match the DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Builds the table from serialized data. The base constructor must run first, so InitVars
        ''' runs on a table that the base class has already rebuilt from info and context.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Each Column property returns its stored DataColumn field. Callers can then index a row
        ''' by column object, for example row(tbl.CompanyIDColumn), instead of by a name string.
        ''' </summary>
        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return m_dcCompanyID
            End Get
        End Property

        Public ReadOnly Property SuburbIDColumn() As DataColumn
            Get
                Return m_dcSuburbID
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return m_dcCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyAddressColumn() As DataColumn
            Get
                Return m_dcCompanyAddress
            End Get
        End Property

        Public ReadOnly Property StateIDColumn() As DataColumn
            Get
                Return m_dcStateID
            End Get
        End Property

        Public ReadOnly Property CompanyPricingLevelColumn() As DataColumn
            Get
                Return m_dcCompanyPricingLevel
            End Get
        End Property

        Public ReadOnly Property CompanyInactiveColumn() As DataColumn
            Get
                Return m_dcCompanyInactive
            End Get
        End Property

        Public ReadOnly Property CompanyWebsiteColumn() As DataColumn
            Get
                Return m_dcCompanyWebsite
            End Get
        End Property

        Public ReadOnly Property CompanyTruckRunNoColumn() As DataColumn
            Get
                Return m_dcCompanyTruckRunNo
            End Get
        End Property

        Public ReadOnly Property CompanyDeliveryPriorityColumn() As DataColumn
            Get
                Return m_dcCompanyDeliveryPriority
            End Get
        End Property

        Public ReadOnly Property CompanyTerminalNoColumn() As DataColumn
            Get
                Return m_dcCompanyTerminalNo
            End Get
        End Property

        Public ReadOnly Property CompanyTypeIDColumn() As DataColumn
            Get
                Return m_dcCompanyTypeID
            End Get
        End Property

        Public ReadOnly Property CompanyCodeColumn() As DataColumn
            Get
                Return m_dcCompanyCode
            End Get
        End Property

        Public ReadOnly Property CompanyPostalAddressColumn() As DataColumn
            Get
                Return m_dcCompanyPostalAddress
            End Get
        End Property

        Public ReadOnly Property CompanyStatusColumn() As DataColumn
            Get
                Return m_dcCompanyStatus
            End Get
        End Property

        Public ReadOnly Property CompanyEditDateColumn() As DataColumn
            Get
                Return m_dcCompanyEditDate
            End Get
        End Property

        Public ReadOnly Property CompanyRebateColumn() As DataColumn
            Get
                Return m_dcCompanyRebate
            End Get
        End Property

        Public ReadOnly Property GroupIDColumn() As DataColumn
            Get
                Return m_dcGroupID
            End Get
        End Property

        Public ReadOnly Property CompanyCreditDaysColumn() As DataColumn
            Get
                Return m_dcCompanyCreditDays
            End Get
        End Property

        Public ReadOnly Property CompanyRequiresOrderNoColumn() As DataColumn
            Get
                Return m_dcCompanyRequiresOrderNo
            End Get
        End Property

        Public ReadOnly Property CompanyEmailAddressColumn() As DataColumn
            Get
                Return m_dcCompanyEmailAddress
            End Get
        End Property

        Public ReadOnly Property CompanyFaxColumn() As DataColumn
            Get
                Return m_dcCompanyFax
            End Get
        End Property

        Public ReadOnly Property CompanyTelColumn() As DataColumn
            Get
                Return m_dcCompanyTel
            End Get
        End Property

        Public ReadOnly Property CompanyCustomText3Column() As DataColumn
            Get
                Return m_dcCompanyCustomText3
            End Get
        End Property

        Public ReadOnly Property CompanyCustomText2Column() As DataColumn
            Get
                Return m_dcCompanyCustomText2
            End Get
        End Property

        Public ReadOnly Property CompanyCustomText1Column() As DataColumn
            Get
                Return m_dcCompanyCustomText1
            End Get
        End Property

        Public ReadOnly Property CompanyCustomText5Column() As DataColumn
            Get
                Return m_dcCompanyCustomText5
            End Get
        End Property

        Public ReadOnly Property CompanyCustomText4Column() As DataColumn
            Get
                Return m_dcCompanyCustomText4
            End Get
        End Property

        Public ReadOnly Property CompanyStandingOrderNoDateColumn() As DataColumn
            Get
                Return m_dcCompanyStandingOrderNoDate
            End Get
        End Property

        Public ReadOnly Property CompanyStandingOrderNoColumn() As DataColumn
            Get
                Return m_dcCompanyStandingOrderNo
            End Get
        End Property

        Public ReadOnly Property CompanyNoteColumn() As DataColumn
            Get
                Return m_dcCompanyNote
            End Get
        End Property

        Public ReadOnly Property CompanyIsSynchColumn() As DataColumn
            Get
                Return m_dcCompanyIsSynch
            End Get
        End Property

        Public ReadOnly Property CompanyIsEnableCartonColumn() As DataColumn
            Get
                Return m_dcCompanyIsEnableCarton
            End Get
        End Property

        Public ReadOnly Property HQIDColumn() As DataColumn
            Get
                Return m_dcHQID
            End Get
        End Property

        Public ReadOnly Property CompanyReferenceCodeColumn() As DataColumn
            Get
                Return m_dcCompanyReferenceCode
            End Get
        End Property

        Public ReadOnly Property HooksOnLoanColumn() As DataColumn
            Get
                Return m_dcHooksOnLoan
            End Get
        End Property

        Public ReadOnly Property CompanyDiscountColumn() As DataColumn
            Get
                Return m_dcCompanyDiscount
            End Get
        End Property

        Public ReadOnly Property CompanyOrderNoteColumn() As DataColumn
            Get
                Return m_dcCompanyOrderNote
            End Get
        End Property

        Public ReadOnly Property CompanySalesNoteColumn() As DataColumn
            Get
                Return m_dcCompanySalesNote
            End Get
        End Property

        Public ReadOnly Property CompanyEntityColumn() As DataColumn
            Get
                Return m_dcCompanyEntity
            End Get
        End Property

        Public ReadOnly Property CompanyPostcodeColumn() As DataColumn
            Get
                Return m_dcCompanyPostcode
            End Get
        End Property

        Public ReadOnly Property CompanyContactColumn() As DataColumn
            Get
                Return m_dcCompanyContact
            End Get
        End Property

        Public ReadOnly Property CountryIDColumn() As DataColumn
            Get
                Return m_dcCountryID
            End Get
        End Property

        Public ReadOnly Property ExcludeExportColumn() As DataColumn
            Get
                Return m_dcExcludeExport
            End Get
        End Property

        Public ReadOnly Property CompanyNotifyBackOrderColumn() As DataColumn
            Get
                Return m_dcCompanyNotifyBackOrder
            End Get
        End Property

        Public ReadOnly Property CompanyReqCtnPackingColumn() As DataColumn
            Get
                Return m_dcCompanyReqCtnPacking
            End Get
        End Property

        Public ReadOnly Property SiteIDColumn() As DataColumn
            Get
                Return m_dcSiteID
            End Get
        End Property

        Public ReadOnly Property CompanyModifiedColumn() As DataColumn
            Get
                Return m_dcCompanyModified
            End Get
        End Property

        Public ReadOnly Property CompanyEmailOnExportColumn() As DataColumn
            Get
                Return m_dcCompanyEmailOnExport
            End Get
        End Property

        Public ReadOnly Property CompanyMarginColumn() As DataColumn
            Get
                Return m_dcCompanyMargin
            End Get
        End Property

        Public ReadOnly Property CompanyExoAccNoColumn() As DataColumn
            Get
                Return m_dcCompanyExoAccNo
            End Get
        End Property

        Public ReadOnly Property CompanyConsumerKeyColumn() As DataColumn
            Get
                Return m_dcCompanyConsumerKey
            End Get
        End Property

        Public ReadOnly Property CompanyConsumerSecretColumn() As DataColumn
            Get
                Return m_dcCompanyConsumerSecret
            End Get
        End Property

        Public ReadOnly Property CompanyABNColumn() As DataColumn
            Get
                Return m_dcCompanyABN
            End Get
        End Property

        ''' <summary>
        ''' Rows.Count includes rows marked Deleted until AcceptChanges runs. For example, three
        ''' rows with one deleted and not yet accepted still gives a count of 3.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The index must be from 0 to Count - 1. An index outside that range makes Rows(index)
        ''' throw IndexOutOfRangeException before any cast happens.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrCompany
            Get
                ' The cast throws InvalidCastException if the row at index is not a
                ' clsRalbetoDrCompany.
                Return CType(Me.Rows(index), clsRalbetoDrCompany)
            End Get
        End Property


        ''' <summary>
        ''' Handlers must match the CompanyRowChangeEventHandler delegate signature and are attached
        ''' with AddHandler.
        ''' </summary>
        Public Event CompanyRowChanging As CompanyRowChangeEventHandler

    End Class
End Class

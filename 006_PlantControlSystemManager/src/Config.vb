Imports System.Data.SqlClient
Imports LoyaltyAppApi

''' <summary>
''' Each Shared property tagged with ConfigEntry maps to one row of the Config table. Its
''' initializer is the default used until LoadConfig runs, and the value written when the row is
''' missing.
''' </summary>
Public Class Config
#Region "Inner Classes"
    ''' <summary>
    ''' Pairs a reflected config property with its ConfigEntry attribute, which supplies the row
    ''' name and description.
    ''' </summary>
    Private Class ConfigEntry
        Private _Prop As Reflection.PropertyInfo = Nothing
        Private _Attrib As ConfigEntryAttribute = Nothing

        Public Property Prop As Reflection.PropertyInfo
            Get
                Return _Prop
            End Get
            Set(value As Reflection.PropertyInfo)
                _Prop = value
            End Set
        End Property

        Public Property Attrib As ConfigEntryAttribute
            Get
                Return _Attrib
            End Get
            Set(value As ConfigEntryAttribute)
                _Attrib = value
            End Set
        End Property

        Public Sub New(piProp As Reflection.PropertyInfo, ceaAttrib As ConfigEntryAttribute)
            Me.Prop = piProp
            Me.Attrib = ceaAttrib
        End Sub
    End Class
    ''' <summary>
    ''' Holds the raw text value and description of one table row. A NULL description is held as an
    ''' empty string.
    ''' </summary>
    Private Class ConfigValue
        Private _Value As String = Nothing
        Private _Description As String = Nothing

        Public Property Value As String
            Get
                Return _Value
            End Get
            Set(value As String)
                _Value = value
            End Set
        End Property

        Public Property Description As String
            Get
                Return _Description
            End Get
            Set(value As String)
                _Description = value
            End Set
        End Property

        Public Sub New(strValue As String, strDescription As String)
            Me.Value = strValue
            Me.Description = strDescription
        End Sub
    End Class
#End Region

#Region "Config Entries"
    '// POS
    ' Start with a greeting
    <ConfigEntry("POSLineDisplayGreetingText", "Text to display on line display when no sale is active")>
    Public Shared Property LineDisplayGreetingText As String = "Welcome"
    ' On completion of sale, force the POS to re-enter hot-cashier mode
    <ConfigEntry("POSSaleCompleteForceHotCashier", "(True/False) When true, enable hot-cashier mode")>
    Public Shared Property SaleCompleteForceHotCashier As Boolean = False
    ' Ask the operator for the customer's postcode before completing the sale
    <ConfigEntry("POSAskForPostcode", "(True/False) When true, force the cashier to enter the customer's postcode")>
    Public Shared Property AskForPostcode As Boolean = False
    ' Force only one item in the cart to be marked down at a time
    <ConfigEntry("POSForceSingleMarkdown", "(True/False) When true, only a single markdown can be applied to a line item")> _
    Public Shared Property ForceSingleMarkdown As Boolean = False
    ' Decimal places to show on line display
    <ConfigEntry("POSWeightDisplayDecimalPlaces", "Number of decimal places to display for weights")>
    Public Shared Property WeightDecimalPlaces As Integer = 3
    ' User defined Site Name
    <ConfigEntry("SiteName", "The name of the site where this database is used")>
    Public Shared Property SiteName As String = ""
    ''' <summary>
    ''' With an empty description, LoadConfig never updates the stored description of this row.
    ''' </summary>
    <ConfigEntry("DefaultCustomerCustomization", "")>
    Public Shared Property Customization As String = ""
    ' The default sale tax
    <ConfigEntry("DefaultSaleTax", "Amount of sales tax to apply to taxable items")>
    Public Shared Property TaxRate As Decimal = 0.1
    ' Payment types that can have a cash-out
    <ConfigEntry("POSPaymentTypesAllowCashOut", "(Lost) Payment type names that allow cash-out")>
    Public Shared Property PaymentTypesAllowCashOut As List(Of String) = New List(Of String)(New String() {"EFTPOS"})
    ' Payment types that should kick the cash drawer
    <ConfigEntry("POSPaymentTypesKickCashDrawer", "(List) Payment type names that should kick the cash drawer when used")>
    Public Shared Property PaymentTypesKickCashDrawer As List(Of String) = New List(Of String)(New String() {"CASH"})
    ' Flag as to whether we print a customer receipt, when using an EFTPOS payment
    <ConfigEntry("POSEftposPrintCustomerReceipt", "(True/False) When true, a customer receipt is printed for EFTPOS sales")>
    Public Shared Property EftposPrintCustomerReceipt As Boolean = True
    ' FLag as to whether we print the merchant receipt, when using an EFTPOS payment
    <ConfigEntry("POSEftposPrintMerchantReceipt", "(True/False) When true, a merchant receipt is printed for EFTPOS sales")>
    Public Shared Property EftposPrintMerchantReceipt As Boolean = True
    ' Flag to optionally calculate the weight from the price field with the price per kilo
    <ConfigEntry("POSCalculateWeightFromPrice", "Use the entered price to calculate the weight of the item")>
    Public Shared Property CalculateWeightFromPrice As Boolean = False
    ' Allow a fully custom variable measure barcode format based from the VariableMeasureBarcodeSettings table
    <ConfigEntry("POSFullyCustomVariableMeasureBarcodeLogic", "Enable fully customizable variable measure barcodes (no fixed formats)")>
    Public Shared Property FullyCustomVariableMeasureBarcodeLogic As Boolean = False
    ' Allow restriction of whether the cashier can open the till
    <ConfigEntry("POSRestrictTillOpen", "Disable the till open button to the configured access list.")>
    Public Shared Property RestrictTillOpen As Boolean = False
    'Configurable barcode formatting settings
    <ConfigEntry("POSMarkdownBarcodeFormat", "Format to follow when decoding markdown barcodes.")>
    Public Shared Property MarkdownBarcodeFormat As String = "0200000VPPPPC"
    ' The default Markdown Percentage barcode format
    <ConfigEntry("POSMarkdownPercentageBarcodeFormat", "Format to follow when decoding markdown percentage barcodes.")>
    Public Shared Property MarkdownPercentageBarcodeFormat As String = "0200001VPPPPC"
    'Allow discounts to be turned on or off for markdown items
    <ConfigEntry("POSNoDiscountOnMarkdowns", "If true, discounts will not be applied to sale items already marked down.")>
    Public Shared Property NoDiscountOnMarkdowns As Boolean = False
    'Allow discounts to be turned on or off for kit items
    <ConfigEntry("POSNoDiscountOnKits", "If true, discounts will not be applied to sale kits.")>
    Public Shared Property NoDiscountOnKits As Boolean = False
    ' Allow "fix" weight to be used for quantity-based items
    <ConfigEntry("POSAllowWeightOnQuantityItems", "If true, allows Fixed Weight value to be used for quantity-based items.")>
    Public Shared Property AllowWeightOnQuantityItems As Boolean = False
    ' Configuration to allow weight-based calculation on variable measure products
    <ConfigEntry("POSEnableWeightCalcFromPrice", "If True, allows the calculation of the product weight from the price and price-per-kilo for weight-based items.")>
    Public Shared Property EnableWeightCalcFromPrice As Boolean = False
    'Allow partial sales of items based on current location stock levels vs the ordered, along with logging of stock deductions.
    <ConfigEntry("POSPartialTransactionItemSaleEnabled", "If True, implements LandeNex custom stock logic.")>
    Public Shared Property PartialTransactionItemSaleEnabled As Boolean = False
    'Allows the system to ask the operator for a refund reason and log the reason against the serial return
    <ConfigEntry("POSRefundAskForReason", "If True, implements LandeNex custom stock logic.")>
    Public Shared Property RefundAskForReason As Boolean = False
    'Allow specific configuration for the defined Product Menu item to take the fixweight value rather than just the weight PLU barcodes
    <ConfigEntry("POSProductMenuUseFixWeight", "If True, uses the product's FixWeight field for the weight")>
    Public Shared Property ProductMenuUseFixWeight As Boolean = False
    'Allow specific configuration for the defined Product Menu item to take the product price value rather than the weight based price calculation
    <ConfigEntry("POSProductMenuUseProductPrice", "If True, uses the product's Price field when item is weight based")>
    Public Shared Property ProductMenuUseProductPrice As Boolean = False
    'Allow the functionality where only a singular logon is allowed for any operator.
    <ConfigEntry("POSOperatorSingleLogon", "Only allow operator to log on to a single terminal")>
    Public Shared Property OperatorSingleLogon As Boolean = False
    ' Populate the price from the weight using the price per kilo
    <ConfigEntry("POSCalculatePriceFromManualWeight", "If a weight is manually entered, use the configured price/kilo to calculcate the price.")>
    Public Shared Property CalculatePriceFromManualWeight As Boolean = False
    ' Support for markdown barcodes beginning with "MD-"
    <ConfigEntry("POSEnableSeasonsMarkdownBarcode", "The ""MD-"" style markdown barcodes from Seasons are enabled")>
    Public Shared Property EnableSeasonsMarkdownBarcode As Boolean = False
    ' Round the sale by the unit price, not the line total
    <ConfigEntry("POSRoundByLineUnitPrice", "Sale lines are rounded by the unit price, rather than the line total.")>
    Public Shared Property RoundByLineUnitPrice As Boolean = False
    ' Configuration for the background outline color for the customer display.
    <ConfigEntry("POSCustomerDisplayBorderColor", "Border color of customer-facing screen")>
    Public Shared Property CustomerDisplayBorderColor As Color = Color.Aqua
    ' Configuration for the background color for the customer display.
    <ConfigEntry("POSCustomerDisplayBackColor", "Background color of customer-facing screen")>
    Public Shared Property CustomerDisplayBackColor As Color = Color.White
    'Flag to allow scans of product-not-found to get transformed to miscelaneous items
    <ConfigEntry("POSProductNotFoundAsMisc", "If true, enables logic to transform product-not-found scans into sales against a miscelaneous PLU.")>
    Public Shared Property ProductNotFoundAsMisc As Boolean = False
    ' Configurable miscelanous product code
    <ConfigEntry("POSMiscProductCode", "Miscelaneous product code.")>
    Public Shared Property MiscProductCode As String = "M"
    ' Configurable option to confirm if the till is to print a cash slip when end shift occurs
    <ConfigEntry("POSPrintCashDepositSlipOnShiftEnd", "If True, till will emit a ""Cash Deposit"" slip when the operator ends shift.")>
    Public Shared Property PrintCashDepositSlipOnShiftEnd As Boolean = False
    ' Defines the prefix letters on the barcode on the product scan to determine whether to show a dropdown of products based on the scan key in.
    <ConfigEntry("POSProductSearchBarcodePrefixFilter", "Defines the prefix characters to match on the product barcode to allow the item to be displayed in the Product Search.")>
    Public Shared Property ProductSearchBarcodePrefixFilter As String = ""
    ' Determine if the payment type EFTPOS should have the same code as the CASH payment type
    <ConfigEntry("POSSimplifiedManualEftpos", "When true, switches the EFTPOS payment type to work like the cash payment type.")>
    Public Shared Property SimplifiedManualEftpos As Boolean = False
    ' Support storing loyalty app account details
    <ConfigEntry("POSLoyaltyAppUser", "Loyalty app account e-mail")>
    Public Shared Property LoyaltyAppUser As String = ""
    <ConfigEntry("POSLoyaltyAppPass", "Loyalty app account password")>
    Public Shared Property LoyaltyAppPass As String = ""
    <ConfigEntry("POSLoyaltyAppPin", "Loyalty app account PIN code")>
    Public Shared Property LoyaltyAppPin As String = ""
    ' Sale Mode
    <ConfigEntry("SaleMode", "Whether to use the original sales screen, or the ""boutique"" scales screen.")>
    Public Shared Property SaleMode As SaleModeEnum = SaleModeEnum.Original
    ' The sale demographic capture force option
    <ConfigEntry("SaleDemographicForceCaptureInterval", "How many sales before forcing the operator to capture demographic information.")>
    Public Shared Property SaleDemographicForceCaptureInterval As Integer = 0
    ' Scales display defaults
    <ConfigEntry("POSButtonSelectedForeColor", "For color for selected buttons in boutique mode")>
    Public Shared Property PosButtonSelectedForeColor As Color = Color.LightGreen
    <ConfigEntry("POSButtonSelectedBackColor", "Back color for selected buttons in boutique mode")>
    Public Shared Property PosButtonSelectedBackColor As Color = Color.Black
    ' Print receipt option
    <ConfigEntry("POSPrintReceipt", "(True/False) When true, print receipts (???)")>
    Public Shared Property PosPrintReceipt As Boolean = True
    ' Default Sale Customer ID (when not set against config)
    <ConfigEntry("POSDefaultSaleCustomerID", "Default CustomerID to use when no customer is selected")>
    Public Shared Property PosDefaultSaleCustomerID As Long = 1
    'Gift Card Source
    <ConfigEntry("POSGiftCardSource", "Where to query for gift cards")>
    Public Shared Property PosGiftCardSource As GiftCardSource = GiftCardSource.Local
    'Denomination Entry option
    <ConfigEntry("POSEndShiftEnterDenominations", "If true, the operator will be asked to enter denomination counts when ending shift")>
    Public Shared Property PosEndShiftEnterDenominations As Boolean = False
    ' Auto Kitting option
    <ConfigEntry("POSEnableAutoKitting", "When true, kits will be added to sale when tendering")>
    Public Shared Property EnableAutoKitting As Boolean = False
    ' Invoice Sale Account Product
    <ConfigEntry("DefaultSaleAccountProduct", "Product PLU for invoice payments")>
    Public Shared Property DefaultSaleAccountProduct As String = ""
    ' Configuration to show the expected till count for an operator on End Shift screen
    <ConfigEntry("POSShowExpectedCountOnShiftEnd", "When true, the expected till count will be shown on the End Shift screen")>
    Public Shared Property ShowExpectedCountOnShiftEnd As Boolean = False
    ' Second receipt print mode
    <ConfigEntry("POSSecondReceiptPrintMode", "How to handle the second receipt printer (do not print, print always, ask operator)")>
    Public Shared Property SecondReceiptPrintMode As SecondReceiptPrintModeEnum = SecondReceiptPrintModeEnum.Ask
    ' Receipt Method
    <ConfigEntry("POSReceiptMethod", "How to handle receipt printing - Basic = original default method, Popup = popup screen replacing the cash display")>
    Public Shared Property ReceiptMethod As ReceiptMethodEnum = ReceiptMethodEnum.Basic
    ' Receipt Layouts
    <ConfigEntry("POSReceiptLayoutCamera", "Which receipt layout to use for serial camera receipts")>
    Public Shared Property ReceiptLayoutCamera As String = "Serial Receipt"
    <ConfigEntry("POSReceiptLayoutCustomer", "Which receipt layout to use for customer receipts")>
    Public Shared Property ReceiptLayoutCustomer As String = "Sale Receipt"
    <ConfigEntry("POSReceiptLayoutKitchen", "Which receipt layout to use for kitchen dockets")>
    Public Shared Property ReceiptLayoutKitchen As String = "Sale Receipt 2"
    <ConfigEntry("POSReceiptLayoutOperatorChoose", "Operator chooses which receipt layout to use (customer or kitchen)")>
    Public Shared Property ReceiptLayoutOperatorChoose As Boolean = False
    ' Sync multicast address/port
    <ConfigEntry("POSSyncMulticastAddress", "Multicast address to use for POS terminals to talk to each other")>
    Public Shared Property SyncMulticastAddress As String = "239.0.0.222"
    <ConfigEntry("POSSyncMulticastPort", "Multicast port to use for POS temrinals to talk to each other")>
    Public Shared Property SyncMulticastPort As Integer = 16300

    '// Licensing
    <ConfigEntry("LicensedAddressState", "The state where this installation is licensed to")>
    Public Shared Property LicensedAddressState As String = ""
#End Region

#Region "Methods"
    ''' <summary>
    ''' Config holds only Shared members and is never instantiated.
    ''' </summary>
    Private Sub New()
        ' Block instance constructor
    End Sub

    ' Initialize the configuration data
    Public Shared Sub LoadConfig(ByVal strConnectionString As String)
        Using scConnection As New SqlConnection(strConnectionString)
            scConnection.Open()

            ' The connection overload expects an open connection and leaves it open for its
            ' caller.
            LoadConfig(scConnection)

            scConnection.Close()
        End Using
    End Sub

    ' Initialize the configuration data
    Public Shared Sub LoadConfig(ByVal scConnection As SqlConnection)
        ' Read in the current config from DB
        Dim dicConfig As System.Collections.Generic.Dictionary(Of String, ConfigValue) = GetConfig(scConnection)

        ' Every public Shared property of Config that carries ConfigEntry is loaded and saved
        ' here. Its type must be handled by both ParseValue and SerializeValue. Otherwise
        ' SerializeValue throws when the row is missing, and that exception is not caught.
        For Each ceCurrent As ConfigEntry In GetConfigProperties()
            ' Keys are upper-cased both here and in GetConfig, so matching a config name to a row
            ' ignores letter case.
            If dicConfig.ContainsKey(ceCurrent.Attrib.ConfigName.ToUpper) Then
                Dim cvCurrent As ConfigValue = dicConfig(ceCurrent.Attrib.ConfigName.ToUpper)

                ' Check the description's up-to-date
                If (Not String.IsNullOrEmpty(ceCurrent.Attrib.ConfigDescription)) AndAlso (cvCurrent.Description <> ceCurrent.Attrib.ConfigDescription) Then
                    UpdateDescription(scConnection, ceCurrent.Attrib.ConfigName, ceCurrent.Attrib.ConfigDescription)
                End If

                ' Parse the value
                Dim objValue As Object = Nothing
                ' Parse failures are swallowed on purpose. objValue stays Nothing and the property
                ' keeps its current value. The bad text is left in the table as it is; it is only
                ' replaced when SaveConfig writes the current value back.
                Try
                    objValue = ParseValue(ceCurrent.Prop, cvCurrent.Value)
                Catch
                End Try

                ' If we had a value, save it
                If (objValue IsNot Nothing) Then
                    ' The target is Nothing because every config property is Shared.
                    ceCurrent.Prop.SetValue(Nothing, objValue, Nothing)
                End If
            Else
                ' Serialize the current (default) value
                Dim strValue As String = SerializeValue(ceCurrent.Prop, ceCurrent.Prop.GetValue(Nothing, Nothing))

                ' Add the record
                AddConfig(scConnection, ceCurrent.Attrib.ConfigName, strValue, ceCurrent.Attrib.ConfigDescription)
            End If
        Next
    End Sub

    ' Save out config
    Public Shared Sub SaveConfig(ByVal strConnectionString As String)
        Using scConnection As New SqlConnection(strConnectionString)
            scConnection.Open()

            ' The connection overload expects an open connection and leaves it open for its
            ' caller.
            SaveConfig(scConnection)

            scConnection.Close()
        End Using
    End Sub

    ' Save out config
    Public Shared Sub SaveConfig(ByVal scConnection As SqlConnection)
        ' Save out values, inserting if no rows updated
        For Each ceCurrent As ConfigEntry In GetConfigProperties()
            Dim strValue As String = SerializeValue(ceCurrent.Prop, ceCurrent.Prop.GetValue(Nothing, Nothing))
            ' UpdateValue returns the number of rows changed. Zero means the key has no row yet,
            ' so one is inserted with the attribute's description.
            If UpdateValue(scConnection, ceCurrent.Attrib.ConfigName, strValue) = 0 Then
                AddConfig(scConnection, ceCurrent.Attrib.ConfigName, strValue, ceCurrent.Attrib.ConfigDescription)
            End If
        Next
    End Sub

    ' Get a list of all the config properties for us
    Private Shared Function GetConfigProperties() As List(Of ConfigEntry)
        Dim lstConfigEntries As New List(Of ConfigEntry)

        ' Only Public Shared properties declared on Config are searched. Instance or private
        ' properties are never persisted, even if tagged.
        For Each piProperty As Reflection.PropertyInfo In GetType(Config).GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
            If Attribute.IsDefined(piProperty, GetType(ConfigEntryAttribute)) Then
                Dim aAttributes() As Object = piProperty.GetCustomAttributes(GetType(ConfigEntryAttribute), False)
                If (aAttributes.Length > 0) AndAlso (TypeOf aAttributes(0) Is ConfigEntryAttribute) Then
                    lstConfigEntries.Add(New ConfigEntry(piProperty, DirectCast(aAttributes(0), ConfigEntryAttribute)))
                End If
            End If
        Next

        Return lstConfigEntries
    End Function

    ' Read current config values from the server
    Private Shared Function GetConfig(ByVal scConnection As SqlConnection) As Dictionary(Of String, ConfigValue)
        Dim dicConfig As New Dictionary(Of String, ConfigValue)

        ' The reader uses column positions 0, 1 and 2, so the order of the selected columns must
        ' match the Item and IsDBNull indexes below.
        Dim strSQL As String = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"
        Using scCommand As New SqlCommand(strSQL, scConnection)
            Using dtrDataReader As SqlDataReader = scCommand.ExecuteReader
                Try
                    Do While dtrDataReader.Read
                        If dtrDataReader.IsDBNull(2) Then
                            ' Keys are upper-cased before Add. Two rows whose keys differ only in
                            ' case make Dictionary.Add throw, and LoadConfig then fails. Only the
                            ' description column is checked for DBNull, so fldConfigValue must not
                            ' be NULL.
                            dicConfig.Add(CType(dtrDataReader.Item(0), String).ToUpper, New ConfigValue(CType(dtrDataReader.Item(1), String), String.Empty))
                        Else
                            dicConfig.Add(CType(dtrDataReader.Item(0), String).ToUpper, New ConfigValue(CType(dtrDataReader.Item(1), String), CType(dtrDataReader.Item(2), String)))
                        End If
                    Loop
                Finally
                    dtrDataReader.Close()
                End Try
            End Using
        End Using

        Return dicConfig
    End Function

    ' Write/add a configuration entry
    Private Shared Sub AddConfig(ByVal scConnection As SqlConnection, ByVal strKey As String, ByVal strValue As String, ByVal strDescription As String)
        Dim strSQL As String = "INSERT INTO [Config] ([fldConfigKey], [fldConfigValue], [ConfigDescription]) VALUES (@Key, @Value, @Description)"
        Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.Parameters.Add("@Key", Data.SqlDbType.VarChar).Value = strKey
            scCommand.Parameters.Add("@Value", Data.SqlDbType.VarChar).Value = strValue
            scCommand.Parameters.Add("@Description", Data.SqlDbType.VarChar).Value = strDescription

            scCommand.ExecuteNonQuery()
        End Using
    End Sub

    ' Write/update a configuration entry
    Private Shared Function UpdateValue(ByVal scConnection As SqlConnection, ByVal strKey As String, ByVal strValue As String) As Integer
        ' LIKE with no wildcard matches the key as a whole, but "_" and "%" inside a config name
        ' would act as wildcards and could update other rows. Config names must stay free of those
        ' characters.
        Dim strSQL As String = "UPDATE [Config] SET [fldConfigValue] = @Value WHERE [fldConfigKey] LIKE @Key"
        Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.Parameters.Add("@Key", Data.SqlDbType.VarChar).Value = strKey
            scCommand.Parameters.Add("@Value", Data.SqlDbType.VarChar).Value = strValue

            ' This is the count of rows matched by LIKE. SaveConfig treats zero as a missing row.
            Return scCommand.ExecuteNonQuery
        End Using
    End Function

    ' Update a configuration description entry
    Private Shared Sub UpdateDescription(ByVal scConnection As SqlConnection, ByVal strKey As String, ByVal strDescription As String)
        ' This uses the same LIKE match as UpdateValue, so the same rule about "_" and "%" in
        ' config names applies.
        Dim strSQL As String = "UPDATE [Config] SET [ConfigDescription] = @Description WHERE [fldConfigKey] LIKE @Key"
        Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.Parameters.Add("@Key", Data.SqlDbType.VarChar).Value = strKey
            scCommand.Parameters.Add("@Description", Data.SqlDbType.VarChar).Value = strDescription

            scCommand.ExecuteNonQuery()
        End Using
    End Sub

    ' Parse a config value as a given type
    Private Shared Function ParseValue(ByVal piProp As System.Reflection.PropertyInfo, ByVal strValue As String) As Object
        If piProp.PropertyType.IsEnum Then
            ' The value is stored as the member name by SerializeValue. Enum.Parse matches names
            ' case-sensitively and also accepts a plain number. A failure is caught in LoadConfig
            ' and the default is kept.
            Return System.Enum.Parse(piProp.PropertyType, strValue)
        Else
            Select Case piProp.PropertyType
                Case GetType(String)
                    Return strValue
                Case GetType(Boolean)
                    ' Only TRUE, YES, Y and 1 count as true, in any letter case. Every other text,
                    ' including an empty value or a misspelling, becomes False rather than
                    ' failing. So an unreadable boolean replaces the default with False, while an
                    ' unreadable number keeps its default.
                    Return ((strValue.ToUpper = "TRUE") OrElse (strValue.ToUpper = "YES") OrElse (strValue.ToUpper = "Y") OrElse (strValue.ToUpper = "1"))
                Case GetType(Integer)
                    ' Integer, Long and Decimal values are parsed with the current culture, as
                    ' they are written by ToString. The table must therefore be read and written
                    ' under the same culture. For example, "0.1" fails to parse under a culture
                    ' that uses a comma as the decimal separator.
                    Return Integer.Parse(strValue)
                Case GetType(Long)
                    Return Long.Parse(strValue)
                Case GetType(Decimal)
                    ' A failure here leaves TaxRate at its current value, which is 0.1 unless
                    ' changed earlier.
                    Return Decimal.Parse(strValue)
                Case GetType(List(Of String))
                    ' The split does not trim. "EFTPOS, CASH" gives "EFTPOS" and " CASH" with a
                    ' leading space. An empty value gives a list holding one empty string.
                    Return New List(Of String)(strValue.Split(","c))
                Case GetType(Color)
                    ' Colours are stored as six hex digits with no alpha. OR-ing with &HFF000000
                    ' forces the alpha byte to FF, so every loaded colour is fully opaque. For
                    ' example, "00FFFF" becomes &HFF00FFFF, which is Aqua. Any alpha given in an
                    ' eight-digit value is overridden.
                    Return Color.FromArgb(Integer.Parse(strValue.ToUpper, System.Globalization.NumberStyles.HexNumber) Or &HFF000000)
                Case Else
                    ' An unsupported property type throws here. During LoadConfig this is caught,
                    ' so such a property always keeps its default.
                    Throw New Exception
            End Select
        End If
    End Function

    ' Unparse a config value as a given type
    Private Shared Function SerializeValue(ByVal piProp As System.Reflection.PropertyInfo, ByVal objValue As Object) As String
        If piProp.PropertyType.IsEnum Then
            ' The enum is written as its member name so the table row stays readable. ParseValue
            ' reads the name back.
            Return System.Enum.GetName(piProp.PropertyType, objValue)
        Else
            Select Case piProp.PropertyType
                Case GetType(String)
                    Return CType(objValue, String)
                Case GetType(Boolean)
                    Return objValue.ToString
                Case GetType(Integer)
                    Return objValue.ToString
                Case GetType(Long)
                    Return objValue.ToString
                Case GetType(Decimal)
                    Return objValue.ToString
                Case GetType(List(Of String))
                    ' A list item that itself contains a comma would come back as two items after
                    ' the next load.
                    Return String.Join(",", DirectCast(objValue, List(Of String)))
                Case GetType(Color)
                    ' ToArgb And &HFFFFFF drops the alpha byte, and "X6" pads to six upper-case
                    ' hex digits. For example, Color.Aqua is written as "00FFFF" and Color.Black
                    ' as "000000". This is the exact form ParseValue reads back, so alpha never
                    ' survives a save and load.
                    Return (DirectCast(objValue, Color).ToArgb And &HFFFFFF).ToString("X6")
                Case Else
                    ' An unsupported property type throws here. This exception is not caught by
                    ' LoadConfig or SaveConfig.
                    Throw New Exception
            End Select
        End If
    End Function
#End Region
End Class

''' <summary>
''' Lets the user switch the print options of one named receipt on and off and see a live preview of
''' the result. On load the options for the name in ReceiptName are read into an in-memory table and
''' shown as a checked list. Each tick changes that table and rebuilds the preview: a sample XML
''' docket is generated for the receipt kind and passed with the options to clsRecieptTemplate, and
''' its lines are shown in rpReceipt. The options are written back to the database only when OK is
''' clicked. The preview can also be exported as a PNG image.
''' </summary>
Public Class frmPosConfigureReceipt

    ''' <summary>
    ''' In-memory copy of the receipt's option rows. The checked list edits it, every preview reads
    ''' it, and SaveForm writes it back.
    ''' </summary>
    Private m_dtOptions As clsDbPosReceiptOptions.clsDtPosReceiptOptions
    ''' <summary>
    ''' Must be set through ReceiptName before the form loads, because Populate filters the options
    ''' by it and CreateReceiptDocument picks the sample data by it.
    ''' </summary>
    Private m_strReceiptName As String
    ''' <summary>
    ''' While True, ItemCheck ignores check changes, so the option rows and the preview are left
    ''' alone.
    ''' </summary>
    Private m_blnUpdating As Boolean
    ''' <summary>
    ''' Sample docket used by the most recent preview. It is replaced on every refresh, so it always
    ''' reflects the current option values.
    ''' </summary>
    Private m_xdReceipt As Xml.XmlDocument

    ''' <summary>
    ''' Name of the receipt being configured. It is used as the database filter and as the template
    ''' name.
    ''' </summary>
    Public Property ReceiptName() As String
        Get
            Return m_strReceiptName
        End Get
        Set(ByVal value As String)
            m_strReceiptName = value
        End Set
    End Property

    ''' <summary>
    ''' Populate must run before UpdateRecieptFormat, because the preview reads m_dtOptions and
    ''' would fail on a Nothing table.
    ''' </summary>
    Private Sub frmPosConfigureReceipt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Populate()
        UpdateRecieptFormat()

    End Sub

    ''' <summary>
    ''' Saves the bitmap currently rendered by rpReceipt, so the export matches what is shown on
    ''' screen.
    ''' </summary>
    Private Sub butExportImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butExportImage.Click

        Using sfdSave As SaveFileDialog = New SaveFileDialog()
            sfdSave.Title = "Export Receipt Image"
            sfdSave.DefaultExt = ".png"
            sfdSave.Filter = "PNG Image|*.png|All Files (*.*)|*.*"
            sfdSave.OverwritePrompt = True

            ' Nothing is written if the dialog is cancelled.
            If sfdSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The image is always encoded as PNG, even if the user picks "All Files" and types
                ' another extension.
                rpReceipt.GetReceiptBitmap().Save(sfdSave.FileName, Imaging.ImageFormat.Png)
                MsgBox("Image export successful.", MsgBoxStyle.Information, "Export Receipt Image")
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Persists every option row, changed or not, using the values held in m_dtOptions.
    ''' </summary>
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click

        SaveForm()

    End Sub

    ''' <summary>
    ''' ItemCheck fires before the box's state changes, so the new state must be read from
    ''' e.NewValue rather than from the list.
    ''' </summary>
    Private Sub clbOptions_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbOptions.ItemCheck

        ' When the flag is set, the tick is ignored and the preview is not rebuilt.
        If m_blnUpdating = False Then
            ' Rows are matched by option name, not by position. If two rows share a name, both
            ' take the new value.
            For Each drOption As clsDbPosReceiptOptions.clsDrPosReceiptOptions In m_dtOptions.Rows
                If drOption.ReceiptOptionName = CStr(clbOptions.Items(e.Index)) Then
                    ' Checked becomes True. Unchecked and Indeterminate both become False.
                    If e.NewValue = CheckState.Checked Then
                        drOption.ReceiptOptionValue = True
                    Else
                        drOption.ReceiptOptionValue = False
                    End If
                End If
            Next
            ' Rebuilds the whole preview so the template sees the updated option value straight
            ' away.
            UpdateRecieptFormat()
        End If

    End Sub

#Region "Methods"

    ''' <summary>
    ''' Loads the option rows for this receipt and mirrors them into the checked list in the same
    ''' order.
    ''' </summary>
    Private Sub Populate()

        ' Sorting by ReceiptOptionSortOrder keeps the list order stable between loads. The
        ' @ReceiptName parameter restricts the rows to this receipt.
        m_dtOptions = clsDbPosReceiptOptions.GetDataTableSort("ReceiptOptionSortOrder ASC", _
                                                    modHelpers.CreateSqlParameter("@ReceiptName", SqlDbType.VarChar, m_strReceiptName))

        clbOptions.Items.Clear()

        ' Each item is the option name, ticked according to its stored value. ItemCheck relies on
        ' this name text to find the row again.
        For Each drOption As clsDbPosReceiptOptions.clsDrPosReceiptOptions In m_dtOptions
            clbOptions.Items.Add(drOption.ReceiptOptionName, drOption.ReceiptOptionValue)
        Next

    End Sub

    ''' <summary>
    ''' Writes each option's current value back to the database, one update call per row, keyed by
    ''' receipt name and option name.
    ''' </summary>
    Private Sub SaveForm()

        For Each drOption As clsDbPosReceiptOptions.clsDrPosReceiptOptions In m_dtOptions
            ' The value is sent as a Bit parameter, so True and False are stored as 1 and 0.
            clsDbPosReceiptOptions.Update(m_strReceiptName, drOption.ReceiptOptionName, _
                                           CreateSqlParameter("@ReceiptOptionValue", SqlDbType.Bit, drOption.ReceiptOptionValue))
        Next
       
    End Sub


    ''' <summary>
    ''' Rebuilds the sample docket, renders it through the template, and shows the resulting lines
    ''' in the preview control.
    ''' </summary>
    Private Sub UpdateRecieptFormat()

        ' Runs first because the sample document embeds the current option values in its options
        ' element.
        CreateReceiptDocument()
        ' The template gets both the receipt name and the live option table, so unsaved ticks
        ' affect the preview.
        Dim clsTemplate As New clsRecieptTemplate(m_strReceiptName, m_dtOptions)
        clsTemplate.ConnectionString = Connection.PcsConnectionString
        clsTemplate.ReceiptWidthChars = 43
        clsTemplate.OperatorCode = g_objCurrentUser.OperatorCode
        clsTemplate.OperatorName = g_objCurrentUser.OperatorName
        clsTemplate.WeightDecimalPlaces = 3
        ' The True argument is passed on to ProcessTemplate together with the freshly built sample
        ' document. The lines it returns replace the preview's contents before they are displayed.
        rpReceipt.ReceiptLines = clsTemplate.ProcessTemplate(m_xdReceipt, True)
        rpReceipt.DisplayReceipt()

    End Sub

    ''' <summary>
    ''' Chooses the sample data generator by receipt name.
    ''' </summary>
    Private Sub CreateReceiptDocument()

        Select Case m_strReceiptName
            Case "Sale Receipt"
                m_xdReceipt = GetSampleSaleReceiptData()
            Case "Safe Drop"
                m_xdReceipt = GetSampleSafeDropReceiptData()
            Case "Shift Receipt"
                m_xdReceipt = GetSampleShiftReceiptData()
            ' Any name not listed above falls back to the sale sample, so an unknown receipt still
            ' gets a preview.
            Case Else
                m_xdReceipt = GetSampleSaleReceiptData()
        End Select

    End Sub

    ''' <summary>
    ''' Builds a two-item sample sale docket with computed totals, a cash payment, POS config values
    ''' and the current option values.
    ''' </summary>
    Private Function GetSampleSaleReceiptData() As Xml.XmlDocument

        ' Running sums across the items. Both start at zero because Decimal locals are
        ' zero-initialised.
        Dim decSubtotal As Decimal
        Dim decTax As Decimal

        Dim xdReceipt As New Xml.XmlDocument
        Dim xeDocket As Xml.XmlElement = xdReceipt.CreateElement("docket")

        Dim xePrintProperties As Xml.XmlElement = xdReceipt.CreateElement("printproperties")
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "site", "PCS POS Test Site"))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "terminal", "POS1"))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "operatorcode", "123"))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "operatorname", "Alex Sample"))
        ' The custom format gives local time with its UTC offset. The T is copied literally
        ' because it is not a format specifier.
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "timestamp", Now.ToString("yyyy-MM-ddTHH:mm:sszzz")))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "type", "receipt"))
        xeDocket.AppendChild(xePrintProperties)

        Dim xeSaleProperties As Xml.XmlElement = xdReceipt.CreateElement("saleproperties")
        xeSaleProperties.AppendChild(CreateTextElement(xdReceipt, "terminal", "POS1"))
        xeSaleProperties.AppendChild(CreateTextElement(xdReceipt, "operatorcode", "123"))
        xeSaleProperties.AppendChild(CreateTextElement(xdReceipt, "operatorname", "Alex Sample"))
        xeSaleProperties.AppendChild(CreateTextElement(xdReceipt, "timestamp", Now.ToString("yyyy-MM-ddTHH:mm:sszzz")))
        xeSaleProperties.AppendChild(CreateTextElement(xdReceipt, "invoicenum", ""))
        xeSaleProperties.AppendChild(CreateTextElement(xdReceipt, "saleid", "313964"))
        xeSaleProperties.AppendChild(CreateTextElement(xdReceipt, "salenotes", "These are some sale notes..."))
        xeDocket.AppendChild(xeSaleProperties)

        Dim xeSaleItems As Xml.XmlElement = xdReceipt.CreateElement("saleitems")

#Region "Item 1"
        ' Weight-based item. Its totals come from weight times price, so the quantity does not
        ' enter the sums.
        Dim decQuantitySold As Decimal = 1D
        Dim decWeightItem As Decimal = 5.73D
        Dim decLinePrice As Decimal = 12.4D
        Dim xeSaleItem As Xml.XmlElement = xdReceipt.CreateElement("item")
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "barcode", "9310075001842"))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "code", "0184"))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "description", "HEART ATTACK MEAT PACK"))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "quantity", decQuantitySold))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "weight", decWeightItem))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "productWeightBased", True))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "productManualWeight", True))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "productAdjustedPrice", False))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "priceItemIncTax", decLinePrice))
        ' The price is treated as tax-inclusive at a 1.1 divisor. For example, 5.73 × 12.4 =
        ' 71.052 inc tax, and 71.052 / 1.1 ≈ 64.5927 ex tax.
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "totalExTax", (decWeightItem * decLinePrice) / 1.1D))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "totalIncTax", decWeightItem * decLinePrice))
        ' Tax is inc minus ex. For this item that is 71.052 − 64.5927 ≈ 6.4593.
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "tax", (decWeightItem * decLinePrice) - ((decWeightItem * decLinePrice) / 1.1D)))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "notes", "Vac pack"))
        xeSaleItems.AppendChild(xeSaleItem)
        ' decSubtotal accumulates tax-inclusive line totals.
        decSubtotal += decWeightItem * decLinePrice
        decTax += (decWeightItem * decLinePrice) - ((decWeightItem * decLinePrice) / 1.1D)
#End Region

#Region "Item 2"
        decQuantitySold = 1D
        ' Second item is priced per unit: quantity × price = 65.50, with no tax, so ex and inc
        ' totals are equal.
        decWeightItem = 7.25D
        decLinePrice = 65.5D
        xeSaleItem = xdReceipt.CreateElement("item")
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "barcode", "9310075001828"))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "code", "0182"))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "description", "MEAT TUB 5KG"))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "quantity", decQuantitySold))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "weight", decWeightItem))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "productWeightBased", False))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "productManualWeight", False))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "productAdjustedPrice", False))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "priceItemIncTax", decLinePrice))
        ' The ex-tax total equals the inc-tax total here because this item carries zero tax.
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "totalExTax", decQuantitySold * decLinePrice))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "totalIncTax", decQuantitySold * decLinePrice))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "tax", 0D))
        xeSaleItem.AppendChild(CreateTextElement(xdReceipt, "notes", String.Empty))
        xeSaleItems.AppendChild(xeSaleItem)
        ' No tax is added for this item. Totals now: decSubtotal = 71.052 + 65.5 = 136.552, decTax
        ' ≈ 6.4593.
        decSubtotal += decQuantitySold * decLinePrice
#End Region
        xeDocket.AppendChild(xeSaleItems)

        ' Fixed cash tendered. It must exceed the total so the change comes out positive: 150 −
        ' 136.552 = 13.448.
        Dim decSaleTotalPaid As Decimal = 150D

        Dim xeSaleTotals As Xml.XmlElement = xdReceipt.CreateElement("saletotal")
        ' The subtotal element holds the ex-tax amount (≈ 130.0927), while total holds the
        ' tax-inclusive decSubtotal.
        xeSaleTotals.AppendChild(CreateTextElement(xdReceipt, "subtotal", decSubtotal - decTax))
        xeSaleTotals.AppendChild(CreateTextElement(xdReceipt, "discount", 0D))
        xeSaleTotals.AppendChild(CreateTextElement(xdReceipt, "markdown", 0D))
        xeSaleTotals.AppendChild(CreateTextElement(xdReceipt, "total", decSubtotal))
        xeSaleTotals.AppendChild(CreateTextElement(xdReceipt, "tax", decTax))
        xeSaleTotals.AppendChild(CreateTextElement(xdReceipt, "paid", decSaleTotalPaid))
        ' Change is paid minus the tax-inclusive total.
        xeSaleTotals.AppendChild(CreateTextElement(xdReceipt, "change", decSaleTotalPaid - decSubtotal))
        xeSaleTotals.AppendChild(CreateTextElement(xdReceipt, "cashout", 0D))
        xeDocket.AppendChild(xeSaleTotals)

        Dim xePayments As Xml.XmlElement = xdReceipt.CreateElement("payments")
        Dim xePayment As Xml.XmlElement = xdReceipt.CreateElement("payment")
        ' The Long literal selects the Long overload of CreateTextElement.
        xePayment.AppendChild(CreateTextElement(xdReceipt, "id", 1L))
        xePayment.AppendChild(CreateTextElement(xdReceipt, "type", "CASH"))
        xePayment.AppendChild(CreateTextElement(xdReceipt, "amount", decSaleTotalPaid))
        xePayments.AppendChild(xePayment)
        xeDocket.AppendChild(xePayments)

        Dim xeConfig As Xml.XmlElement = xdReceipt.CreateElement("config")
        ' Only config rows whose key starts with "POS" and whose value is not null are copied,
        ' each as <value name="key">text</value>.
        Using dtConfig As clsDbConfig.clsDtConfig = clsDbConfig.GetDataTable()
            For Each drConfig As clsDbConfig.clsDrConfig In dtConfig.Rows
                ' The null check comes first, so fldConfigValue is never read from a null row.
                If drConfig.IsfldConfigValueNull = False AndAlso drConfig.fldConfigKey.StartsWith("POS") Then
                    Dim xeConfigValue As Xml.XmlElement = xdReceipt.CreateElement("value")
                    Dim xaConfigAttribute As Xml.XmlAttribute = xdReceipt.CreateAttribute("name")
                    xaConfigAttribute.Value = CStr(drConfig("fldConfigKey"))
                    xeConfigValue.Attributes.Append(xaConfigAttribute)
                    xeConfigValue.AppendChild(xdReceipt.CreateTextNode(drConfig.fldConfigValue))
                    xeConfig.AppendChild(xeConfigValue)
                End If
            Next
        End Using
        xeDocket.AppendChild(xeConfig)

        ' The variable is reused to build a separate options element listing every receipt option,
        ' ticked or not.
        xeConfig = xdReceipt.CreateElement("options")
        For Each drOption As clsDbPosReceiptOptions.clsDrPosReceiptOptions In m_dtOptions.Rows
            Dim xeConfigValue As Xml.XmlElement = xdReceipt.CreateElement("value")
            Dim xaConfigAttribute As Xml.XmlAttribute = xdReceipt.CreateAttribute("name")
            xaConfigAttribute.Value = drOption.ReceiptOptionName
            xeConfigValue.Attributes.Append(xaConfigAttribute)
            ' Options are written as "1" or "0", the same encoding as the Boolean overload of
            ' CreateTextElement.
            If drOption.ReceiptOptionValue Then
                xeConfigValue.AppendChild(xdReceipt.CreateTextNode("1"))
            Else
                xeConfigValue.AppendChild(xdReceipt.CreateTextNode("0"))
            End If
            xeConfig.AppendChild(xeConfigValue)

        Next
        xeDocket.AppendChild(xeConfig)

        ' The docket root is attached last, after all its children are built, making it the
        ' document element.
        xdReceipt.AppendChild(xeDocket)

        Return xdReceipt

    End Function

    ''' <summary>
    ''' Builds a sample closed-shift docket with three payment types, shift totals, POS config
    ''' values and the current option values.
    ''' </summary>
    Private Function GetSampleShiftReceiptData() As Xml.XmlDocument

        Dim xdReceipt As New Xml.XmlDocument
        Dim xeDocket As Xml.XmlElement = xdReceipt.CreateElement("docket")

        Dim xePrintProperties As Xml.XmlElement = xdReceipt.CreateElement("printproperties")
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "site", "PCS POS Test Site"))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "terminal", "POS1"))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "operatorcode", "123"))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "operatorname", "Alex Sample"))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "timestamp", Now.ToString("yyyy-MM-ddTHH:mm:sszzz")))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "type", "receipt"))
        xeDocket.AppendChild(xePrintProperties)

        Dim xeShiftInfo As Xml.XmlElement = xdReceipt.CreateElement("shiftinfo")
        xeShiftInfo.AppendChild(CreateTextElement(xdReceipt, "shiftid", "1983"))
        ' The shift is dated today, opening at 09:00 and closing at 17:00 local time, offset from
        ' midnight of the current date.
        xeShiftInfo.AppendChild(CreateTextElement(xdReceipt, "opentimestamp", Now.Date.AddHours(9).ToString("yyyy-MM-ddTHH:mm:sszzz")))
        xeShiftInfo.AppendChild(CreateTextElement(xdReceipt, "closetimestamp", Now.Date.AddHours(17).ToString("yyyy-MM-ddTHH:mm:sszzz")))
        xeShiftInfo.AppendChild(CreateTextElement(xdReceipt, "closed", True))
        ' The terminal comes from Settings, while the print properties above use a fixed terminal
        ' name.
        xeShiftInfo.AppendChild(CreateTextElement(xdReceipt, "terminal", Settings.TerminalName))
        xeShiftInfo.AppendChild(CreateTextElement(xdReceipt, "note", ""))
        xeDocket.AppendChild(xeShiftInfo)

        Dim xeShiftPayments As Xml.XmlElement = xdReceipt.CreateElement("shiftpayments")

        Dim xeShiftPayment As Xml.XmlElement = xdReceipt.CreateElement("paymentitem")
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "paymentid", "1"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "paymentname", "CASH"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "floatin", "250"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "floatout", "600.25"))
        ' Amounts here are passed as strings, so they are copied as written, not formatted through
        ' Decimal.ToString.
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "amounttaken", "2950.25"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "difference", "0"))
        xeShiftPayments.AppendChild(xeShiftPayment)

        xeShiftPayment = xdReceipt.CreateElement("paymentitem")
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "paymentid", "2"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "paymentname", "EFTPOS"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "floatin", "0"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "floatout", "0"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "amounttaken", "7190.73"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "difference", "0"))
        xeShiftPayments.AppendChild(xeShiftPayment)

        xeShiftPayment = xdReceipt.CreateElement("paymentitem")
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "paymentid", "3"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "paymentname", "VOUCHER"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "floatin", "0"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "floatout", "0"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "amounttaken", "100"))
        xeShiftPayment.AppendChild(CreateTextElement(xdReceipt, "difference", "0"))
        xeShiftPayments.AppendChild(xeShiftPayment)
        xeDocket.AppendChild(xeShiftPayments)

        Dim xeShiftTotals As Xml.XmlElement = xdReceipt.CreateElement("shifttotals")
        xeShiftTotals.AppendChild(CreateTextElement(xdReceipt, "totalsafedrop", "2100"))
        xeShiftTotals.AppendChild(CreateTextElement(xdReceipt, "totalcashout", "0"))
        ' Total takings equal the sum of the amounts taken: 2950.25 + 7190.73 + 100 = 10240.98.
        xeShiftTotals.AppendChild(CreateTextElement(xdReceipt, "totaltakings", "10240.98"))
        xeDocket.AppendChild(xeShiftTotals)

        Dim xeConfig As Xml.XmlElement = xdReceipt.CreateElement("config")
        ' Same POS config filter as the sale sample. The table is typed as DataTable here but its
        ' rows are still cast to clsDrConfig.
        Using dtConfig As DataTable = clsDbConfig.GetDataTable()
            For Each drConfig As clsDbConfig.clsDrConfig In dtConfig.Rows
                If drConfig.IsfldConfigValueNull = False AndAlso drConfig.fldConfigKey.StartsWith("POS") Then
                    Dim xeConfigValue As Xml.XmlElement = xdReceipt.CreateElement("value")
                    Dim xaConfigAttribute As Xml.XmlAttribute = xdReceipt.CreateAttribute("name")
                    xaConfigAttribute.Value = drConfig.fldConfigKey
                    xeConfigValue.Attributes.Append(xaConfigAttribute)
                    xeConfigValue.AppendChild(xdReceipt.CreateTextNode(drConfig.fldConfigValue))
                    xeConfig.AppendChild(xeConfigValue)
                End If
            Next
        End Using
        xeDocket.AppendChild(xeConfig)

        ' Current option values are appended so the shift template can test them just as the sale
        ' template does.
        xeConfig = xdReceipt.CreateElement("options")
        For Each drOption As clsDbPosReceiptOptions.clsDrPosReceiptOptions In m_dtOptions.Rows
            Dim xeConfigValue As Xml.XmlElement = xdReceipt.CreateElement("value")
            Dim xaConfigAttribute As Xml.XmlAttribute = xdReceipt.CreateAttribute("name")
            xaConfigAttribute.Value = drOption.ReceiptOptionName
            xeConfigValue.Attributes.Append(xaConfigAttribute)
            If drOption.ReceiptOptionValue Then
                xeConfigValue.AppendChild(xdReceipt.CreateTextNode("1"))
            Else
                xeConfigValue.AppendChild(xdReceipt.CreateTextNode("0"))
            End If
            xeConfig.AppendChild(xeConfigValue)

        Next
        xeDocket.AppendChild(xeConfig)

        xdReceipt.AppendChild(xeDocket)

        Return xdReceipt


    End Function

    ''' <summary>
    ''' Builds a sample safe-drop docket with one drop record, POS config values and the current
    ''' option values.
    ''' </summary>
    Private Function GetSampleSafeDropReceiptData() As Xml.XmlDocument

        Dim xdReceipt As New Xml.XmlDocument
        Dim xeDocket As Xml.XmlElement = xdReceipt.CreateElement("docket")

        Dim xePrintProperties As Xml.XmlElement = xdReceipt.CreateElement("printproperties")
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "site", "PCS POS Test Site"))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "terminal", "POS1"))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "operatorcode", "123"))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "operatorname", "Alex Sample"))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "timestamp", Now.ToString("yyyy-MM-ddTHH:mm:sszzz")))
        xePrintProperties.AppendChild(CreateTextElement(xdReceipt, "type", "receipt"))
        xeDocket.AppendChild(xePrintProperties)

        Dim xeSafeDrop As Xml.XmlElement = xdReceipt.CreateElement("safedrop")
        ' A new GUID is generated on every refresh, so this value changes each time the preview is
        ' rebuilt.
        xeSafeDrop.AppendChild(CreateTextElement(xdReceipt, "guid", Guid.NewGuid.ToString()))
        xeSafeDrop.AppendChild(CreateTextElement(xdReceipt, "timestamp", Now.ToString("yyyy-MM-ddTHH:mm:sszzz")))
        xeSafeDrop.AppendChild(CreateTextElement(xdReceipt, "shiftid", "1983"))
        xeSafeDrop.AppendChild(CreateTextElement(xdReceipt, "operatorname", "Alex Sample"))
        ' As in the shift sample, the terminal here comes from Settings.
        xeSafeDrop.AppendChild(CreateTextElement(xdReceipt, "terminal", Settings.TerminalName))
        ' The amount is passed as a string, so it appears in the XML as "250".
        xeSafeDrop.AppendChild(CreateTextElement(xdReceipt, "amount", "250"))
        xeDocket.AppendChild(xeSafeDrop)

        Dim xeConfig As Xml.XmlElement = xdReceipt.CreateElement("config")
        Using dtConfig As DataTable = clsDbConfig.GetDataTable()
            For Each drConfig As clsDbConfig.clsDrConfig In dtConfig.Rows
                If drConfig.IsfldConfigValueNull = False AndAlso drConfig.fldConfigKey.StartsWith("POS") Then
                    Dim xeConfigValue As Xml.XmlElement = xdReceipt.CreateElement("value")
                    Dim xaConfigAttribute As Xml.XmlAttribute = xdReceipt.CreateAttribute("name")
                    xaConfigAttribute.Value = drConfig.fldConfigKey
                    xeConfigValue.Attributes.Append(xaConfigAttribute)
                    xeConfigValue.AppendChild(xdReceipt.CreateTextNode(drConfig.fldConfigValue))
                    xeConfig.AppendChild(xeConfigValue)
                End If
            Next
        End Using
        xeDocket.AppendChild(xeConfig)

        xeConfig = xdReceipt.CreateElement("options")
        For Each drOption As clsDbPosReceiptOptions.clsDrPosReceiptOptions In m_dtOptions.Rows
            Dim xeConfigValue As Xml.XmlElement = xdReceipt.CreateElement("value")
            Dim xaConfigAttribute As Xml.XmlAttribute = xdReceipt.CreateAttribute("name")
            xaConfigAttribute.Value = drOption.ReceiptOptionName
            xeConfigValue.Attributes.Append(xaConfigAttribute)
            If drOption.ReceiptOptionValue Then
                xeConfigValue.AppendChild(xdReceipt.CreateTextNode("1"))
            Else
                xeConfigValue.AppendChild(xdReceipt.CreateTextNode("0"))
            End If
            xeConfig.AppendChild(xeConfigValue)

        Next
        xeDocket.AppendChild(xeConfig)


        xdReceipt.AppendChild(xeDocket)

        Return xdReceipt

    End Function

    ''' <summary>
    ''' String overload: the text is copied verbatim into a child text node.
    ''' </summary>
    Private Function CreateTextElement(ByVal xdDocument As Xml.XmlDocument, ByVal strName As String, ByVal strValue As String) As Xml.XmlElement

        Dim xeNew As Xml.XmlElement = xdDocument.CreateElement(strName)
        xeNew.AppendChild(xdDocument.CreateTextNode(strValue))
        Return xeNew

    End Function

    ''' <summary>
    ''' Boolean overload: True becomes "1" and False becomes "0", matching the option encoding used
    ''' in the options element.
    ''' </summary>
    Private Function CreateTextElement(ByVal xdDocument As Xml.XmlDocument, ByVal strName As String, ByVal blnValue As Boolean) As Xml.XmlElement

        Dim xeNew As Xml.XmlElement = xdDocument.CreateElement(strName)
        If blnValue Then
            xeNew.AppendChild(xdDocument.CreateTextNode("1"))
        Else
            xeNew.AppendChild(xdDocument.CreateTextNode("0"))
        End If
        Return xeNew

    End Function

    ''' <summary>
    ''' Decimal overload. ToString uses the current culture, so the decimal separator follows the
    ''' machine's regional settings, and trailing zeros kept by the Decimal value, such as 12.40,
    ''' are preserved.
    ''' </summary>
    Private Function CreateTextElement(ByVal xdDocument As Xml.XmlDocument, ByVal strName As String, ByVal decValue As Decimal) As Xml.XmlElement

        Dim xeNew As Xml.XmlElement = xdDocument.CreateElement(strName)
        xeNew.AppendChild(xdDocument.CreateTextNode(decValue.ToString()))
        Return xeNew

    End Function

    ''' <summary>
    ''' Long overload, used for integer ids such as the payment id.
    ''' </summary>
    Private Function CreateTextElement(ByVal xdDocument As Xml.XmlDocument, ByVal strName As String, ByVal lngValue As Long) As Xml.XmlElement

        Dim xeNew As Xml.XmlElement = xdDocument.CreateElement(strName)
        xeNew.AppendChild(xdDocument.CreateTextNode(lngValue.ToString()))
        Return xeNew

    End Function
    

#End Region


End Class

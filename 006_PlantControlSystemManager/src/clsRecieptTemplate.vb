' Builds XML "docket" documents from database records for a sale, a safe drop, a shift end or a
' cash deposit, then turns a docket into printable receipt lines with an XSLT stylesheet stored
' under a receipt name. A constructor loads and compiles that stylesheet and keeps the receipt
' option rows. Each Get...Data method creates a docket root and appends sections from the
' Build...Element helpers, always starting with printproperties and ending with config and
' options. ProcessTemplate serializes the docket, transforms it with width and reprint parameters
' plus a text extension object, and splits the output into lines. Set the operator, width and
' weight properties before building and transforming, and set ConnectionString before
' GetCashDepositData, whose denominations section opens its own connection.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Xml.Xsl
Imports System.Text
Imports System.IO
Imports System.Net

Public Class clsRecieptTemplate

    ''' <summary>
    ''' Compiled stylesheet, built once by whichever constructor ran and reused by every
    ''' ProcessTemplate call on this instance.
    ''' </summary>
    Private m_xctTranslator As XslCompiledTransform

    ''' <summary>
    ''' Passed to the stylesheet as the DocumentWidth parameter and also to the text extension
    ''' object, so both see the same width. It defaults to 43 characters.
    ''' </summary>
    Public Property ReceiptWidthChars As Integer = 43
    ''' <summary>
    ''' Written into printproperties/operatorcode as a Long; it is 0 if never set.
    ''' </summary>
    Public Property OperatorCode As Integer
    Public Property OperatorName As String
    ''' <summary>
    ''' Used only to construct the clsXsltTextExtensions object handed to the stylesheet.
    ''' </summary>
    Public Property WeightDecimalPlaces As Integer
    ''' <summary>
    ''' Read only by BuildDenominationsElement, which opens and closes its own SqlConnection with
    ''' it.
    ''' </summary>
    Public Property ConnectionString As String

    ''' <summary>
    ''' Looks up the receipt row and the option rows by the same receipt name, then compiles the
    ''' stylesheet text held in the row's ReceiptXslt column. The row is indexed without a null
    ''' check, so the name must match an existing receipt.
    ''' </summary>
    Public Sub New(strReceiptName As String)
        Dim drReceipt As DataRow
        Dim strTransform As String

        drReceipt = clsDbPosReceipts.GetDataRow(New SqlParameter("@ReceiptName", strReceiptName))

        ' Options come from the database here; the other constructor takes them from the caller
        ' instead.
        m_dtReceiptOptions = clsDbPosReceiptOptions.GetDataTable(New SqlParameter("@ReceiptName", strReceiptName))

        ' The column value is converted from Object to String implicitly.
        strTransform = drReceipt("ReceiptXslt")

        ' The stylesheet text is read directly as characters, so no code page conversion takes
        ' place before parsing.
        Using srTransform As New StringReader(strTransform)
            Using xtrTransform As New XmlTextReader(srTransform)
                ' With no resolver, the reader does not fetch external resources named in the
                ' stylesheet text.
                xtrTransform.XmlResolver = Nothing
                m_xctTranslator = New XslCompiledTransform
                ' TrustedXslt enables the document() function and embedded script blocks in the
                ' stylesheet; the Nothing resolver gives xsl:import and xsl:include nothing to
                ' resolve against.
                m_xctTranslator.Load(xtrTransform, XsltSettings.TrustedXslt, Nothing)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same as the other constructor, but the option table is supplied by the caller. The same
    ''' DataTable object is kept and is read again on each BuildOptionsElement call, so it must have
    ''' ReceiptOptionName and ReceiptOptionValue columns.
    ''' </summary>
    Public Sub New(strReceiptName As String, dtReceiptOptions As DataTable)
        Dim drReceipt As DataRow
        Dim strTransform As String

        drReceipt = clsDbPosReceipts.GetDataRow(New SqlParameter("@ReceiptName", strReceiptName))

        Me.m_dtReceiptOptions = dtReceiptOptions

        strTransform = drReceipt("ReceiptXslt")

        Using srTransform As New StringReader(strTransform)
            Using xtrTransform As New XmlTextReader(srTransform)
                xtrTransform.XmlResolver = Nothing
                m_xctTranslator = New XslCompiledTransform
                m_xctTranslator.Load(xtrTransform, XsltSettings.TrustedXslt, Nothing)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Receipt option rows, emitted as the docket's options section; each row yields one value
    ''' element.
    ''' </summary>
    Private m_dtReceiptOptions As DataTable

    ''' <summary>
    ''' Returns one string per output line. A Nothing document gives an empty list without touching
    ''' the stylesheet.
    ''' </summary>
    Public Function ProcessTemplate(xdInput As XmlDocument, blnReprint As Boolean) As List(Of String)
        Dim strReceipt As String
        Dim lstReturn As New List(Of String)
        Dim xslParams As XsltArgumentList
        Dim bytOutput As Byte()
        Dim lngStreamLength As Integer

        'If no document then return an empty list
        If xdInput Is Nothing Then
            Return lstReturn
        End If

        strReceipt = ""
        xslParams = New XsltArgumentList
        ' Both parameters use the empty namespace, so the stylesheet reads them through top-level
        ' xsl:param elements named DocumentWidth and Reprint.
        xslParams.AddParam("DocumentWidth", "", ReceiptWidthChars)
        xslParams.AddParam("Reprint", "", blnReprint)
        ' The stylesheet calls this object's methods through a prefix bound to the
        ' urn:XsltTextExtensions namespace. A fresh object is created on each call with the
        ' current width and decimal places.
        xslParams.AddExtensionObject("urn:XsltTextExtensions", New clsXsltTextExtensions(ReceiptWidthChars, Me.WeightDecimalPlaces))

        Using msStream As New MemoryStream
            Dim wrsSettings As New XmlWriterSettings
            wrsSettings.Encoding = Encoding.UTF8
            wrsSettings.Indent = False
            ' No indenting and no newline handling keep the serialized docket free of added
            ' whitespace, and line breaks inside text values are kept as written.
            wrsSettings.NewLineChars = String.Empty
            wrsSettings.NewLineHandling = NewLineHandling.None
            ' CloseOutput False lets the writer's disposal leave msStream open, so it can be
            ' reread below.
            wrsSettings.CloseOutput = False
            Using xmlWriter As XmlWriter = XmlWriter.Create(msStream, wrsSettings)
                xdInput.Save(xmlWriter)
            End Using

            ' The stream has to be rewound to its start; otherwise the reader begins at the end
            ' and finds no document.
            msStream.Seek(0, SeekOrigin.Begin)


            Using xtrOriginal As New XmlTextReader(msStream)

                Using stmOutput As New MemoryStream()

                    ' Encoding.UTF8 carries a byte order mark, and the writer places it at the
                    ' start of stmOutput, which the check below strips.
                    Using xtwOutput As New XmlTextWriter(stmOutput, Encoding.UTF8)
                        m_xctTranslator.Transform(xtrOriginal, xslParams, xtwOutput)
                        xtwOutput.Flush()

                        ' The length is read while the writer still holds the stream, before
                        ' disposal of the writer also closes it.
                        lngStreamLength = stmOutput.Length
                    End Using

                    ' GetBuffer returns the whole internal buffer, which is usually longer than
                    ' the written data. For example, 300 written bytes in a 512-byte buffer leave
                    ' 212 trailing zero bytes until the ReDim cuts the array to 300.
                    bytOutput = stmOutput.GetBuffer()

                    ReDim Preserve bytOutput(lngStreamLength - 1)

                    ' 239, 187, 191 is the UTF-8 byte order mark. Skipping those three bytes keeps
                    ' a stray U+FEFF character off the first receipt line.
                    If bytOutput(0) = 239 And bytOutput(1) = 187 And bytOutput(2) = 191 Then
                        strReceipt = Encoding.UTF8.GetString(bytOutput, 3, bytOutput.Length - 3)
                    Else
                        strReceipt = Encoding.UTF8.GetString(bytOutput)
                    End If
                End Using
            End Using
        End Using

        ' The writer escapes text such as & and < into entity references. Decoding turns "&amp;"
        ' back into "&", so printed text matches the source data.
        strReceipt = WebUtility.HtmlDecode(strReceipt)

        ' Line feeds are removed and the text is split on carriage returns, so CRLF and lone CR
        ' both end a line while a lone LF joins its neighbours. For example, "A" CR LF "B" LF "C"
        ' gives "A" and "BC"; a trailing CR adds a final empty string.
        lstReturn.AddRange(Split(strReceipt.Replace(vbLf, ""), vbCr))

        Return lstReturn
    End Function

    ''' <summary>
    ''' Builds a docket of type "receipt" for one sale. When the sale id matches no row, the
    ''' document comes back with no root element at all.
    ''' </summary>
    Public Function GetSaleData(lngSaleID As Long) As XmlDocument
        Dim xdDocument As XmlDocument
        Dim xeDocket As XmlElement
        Dim drSale As clsDbSales.clsDrSales

        xdDocument = New XmlDocument
        xeDocket = xdDocument.CreateElement("docket")

        drSale = clsDbSales.GetDataRow(lngSaleID)
        If Not drSale Is Nothing Then
            ' The order of these calls fixes the order of the docket's child sections that the
            ' stylesheet sees.
            xeDocket.AppendChild(BuildPrintPropertiesElement(xdDocument, "receipt"))
            xeDocket.AppendChild(BuildSalePropertiesElement(xdDocument, drSale))
            xeDocket.AppendChild(BuildSaleItemsElement(xdDocument, drSale))
            xeDocket.AppendChild(BuildSaleTotalElement(xdDocument, drSale))
            xeDocket.AppendChild(BuildPaymentsElement(xdDocument, drSale))
            xeDocket.AppendChild(BuildReceiptsElement(xdDocument, drSale))
            xeDocket.AppendChild(BuildConfigElement(xdDocument))
            xeDocket.AppendChild(BuildOptionsElement(xdDocument))

            xdDocument.AppendChild(xeDocket)
        End If

        Return xdDocument
    End Function

    ''' <summary>
    ''' Builds a "safedrop" docket: printproperties, the safe drop record, then config and options.
    ''' An unknown guid leaves an empty safedrop element.
    ''' </summary>
    Public Function GetSafeDropData(guidSafeDropGuid As Guid) As XmlDocument
        Dim xdDocument As XmlDocument
        Dim xeDocket As XmlElement
        xdDocument = New XmlDocument
        xeDocket = xdDocument.CreateElement("docket")
        xeDocket.AppendChild(BuildPrintPropertiesElement(xdDocument, "safedrop"))

        xeDocket.AppendChild(BuildSafeDropElement(xdDocument, guidSafeDropGuid))

        xeDocket.AppendChild(BuildConfigElement(xdDocument))
        xeDocket.AppendChild(BuildOptionsElement(xdDocument))

        xdDocument.AppendChild(xeDocket)

        Return xdDocument
    End Function

    ''' <summary>
    ''' Builds a "shiftend" docket from the shift record, its per-payment float and count rows, and
    ''' totals computed from the shift's transactions.
    ''' </summary>
    Public Function GetShiftEndData(lngShiftID As Long) As XmlDocument
        Dim xdDocument As XmlDocument
        Dim xeDocket As XmlElement
        xdDocument = New XmlDocument
        xeDocket = xdDocument.CreateElement("docket")
        xeDocket.AppendChild(BuildPrintPropertiesElement(xdDocument, "shiftend"))

        xeDocket.AppendChild(BuildShiftInfoElement(xdDocument, lngShiftID))
        xeDocket.AppendChild(BuildShiftPaymentsElement(xdDocument, lngShiftID))
        xeDocket.AppendChild(BuildShiftTotalsElement(xdDocument, lngShiftID))

        xeDocket.AppendChild(BuildConfigElement(xdDocument))
        xeDocket.AppendChild(BuildOptionsElement(xdDocument))

        xdDocument.AppendChild(xeDocket)

        Return xdDocument
    End Function

    ''' <summary>
    ''' Builds a cash deposit docket for a shift. Its printproperties type is also "shiftend", so
    ''' that type alone does not set it apart from a shift end docket; its cashdeposit and
    ''' denominations sections do.
    ''' </summary>
    Public Function GetCashDepositData(lngShiftID As Long) As XmlDocument
        Dim xdDocument As XmlDocument
        Dim xeDocket As XmlElement
        xdDocument = New XmlDocument
        xeDocket = xdDocument.CreateElement("docket")
        xeDocket.AppendChild(BuildPrintPropertiesElement(xdDocument, "shiftend"))

        xeDocket.AppendChild(BuildShiftInfoElement(xdDocument, lngShiftID))
        xeDocket.AppendChild(BuildCashDepositElement(xdDocument, lngShiftID))
        xeDocket.AppendChild(BuildDenominationsElement(xdDocument, lngShiftID))
        xeDocket.AppendChild(BuildConfigElement(xdDocument))
        xeDocket.AppendChild(BuildOptionsElement(xdDocument))
        xdDocument.AppendChild(xeDocket)

        Return xdDocument
    End Function

    ''' <summary>
    ''' Emits one paymentitem per row recorded for the shift, in table order. Payment names come
    ''' from the payments dictionary, and a payment id missing from that dictionary raises
    ''' KeyNotFoundException.
    ''' </summary>
    Private Function BuildShiftPaymentsElement(xdDocument As XmlDocument, lngShiftID As Long) As XmlElement
        Dim xeShiftPayments As XmlElement
        Dim drPaymments As DataRow
        Dim dicPayments As Dictionary(Of Long, String)
        Dim dtShiftPayments As DataTable

        dicPayments = clsDbPayments.GetPaymentsDictionary(True)
        xeShiftPayments = xdDocument.CreateElement("shiftpayments")

        dtShiftPayments = clsDbSalesShiftPayments.GetDataTable(New SqlParameter("@fldSalesShiftID", lngShiftID))

        For Each drPaymments In dtShiftPayments.Rows
            If dicPayments(CLng(drPaymments("fldPaymentID"))).ToUpper = "CASH" Then
                xeShiftPayments.AppendChild(BuildPaymentsItemElement(xdDocument, drPaymments, dicPayments))
            Else
                xeShiftPayments.AppendChild(BuildPaymentsItemElement(xdDocument, drPaymments, dicPayments))
            End If
        Next

        Return xeShiftPayments
    End Function
    ''' <summary>
    ''' Emits the float, counted, collected and difference values only for shift payment rows whose
    ''' payment name is CASH in any letter case. Rows for other payment types add nothing, so a
    ''' shift without a cash row yields an empty cashdeposit element.
    ''' </summary>
    Private Function BuildCashDepositElement(xdDocument As XmlDocument, lngShiftID As Long) As XmlElement
        Dim xeCashDeposit As XmlElement
        Dim drPaymments As DataRow
        Dim dicPayments As Dictionary(Of Long, String)
        Dim dtShiftPayments As DataTable

        dicPayments = clsDbPayments.GetPaymentsDictionary(True)
        xeCashDeposit = xdDocument.CreateElement("cashdeposit")

        dtShiftPayments = clsDbSalesShiftPayments.GetDataTable(New SqlParameter("@fldSalesShiftID", lngShiftID))

        For Each drPaymments In dtShiftPayments.Rows
            If dicPayments(CLng(drPaymments("fldPaymentID"))).ToUpper = "CASH" Then
                Dim decCashOut As Decimal
                decCashOut = clsDbSalesPayments.GetChangeTotalForShift(lngShiftID, CLng(drPaymments("fldPaymentID")))
                xeCashDeposit.AppendChild(CreateTextElement(xdDocument, "floatin", CDec(drPaymments("fldSalesShiftPaymentAmount"))))
                xeCashDeposit.AppendChild(CreateTextElement(xdDocument, "floatout", CDec(drPaymments("fldSalesShiftCountedAmount"))))
                xeCashDeposit.AppendChild(CreateTextElement(xdDocument, "amounttaken", CDec(drPaymments("fldSalesShiftPaymentCollected"))))
                xeCashDeposit.AppendChild(CreateTextElement(xdDocument, "difference", CDec(drPaymments("fldSalesShiftPaymentDiffrence"))))
            End If
        Next

        Return xeCashDeposit
    End Function

    ''' <summary>
    ''' Lists every denomination in SortIndex order. The LEFT JOIN keeps denominations that have no
    ''' count for the shift, and for those the value falls back to the denomination's own Value
    ''' while count and total become 0.
    ''' </summary>
    Private Function BuildDenominationsElement(xdDocument As XmlDocument, lngShiftID As Long) As XmlElement
        Dim xeDenominations As XmlElement
        Dim xeDenomination As XmlElement
        Dim strSQL As String
        xeDenominations = xdDocument.CreateElement("denominations")
        Using sqlConn As New SqlConnection(ConnectionString)
            sqlConn.Open()
            strSQL = "SELECT ptcd.[Name], ptcd.[Value], ptc.[Value], ptc.[Count], ptc.[TotalValue] FROM [PosTillCountDenominations] ptcd " &
                      "LEFT JOIN (SELECT [DenominationID], [Value], [Count], [TotalValue] FROM [PosTillCounts] WHERE [fldSalesShiftID] = @fldSalesShiftID) ptc ON ptc.[DenominationID] = ptcd.[DenominationID] " &
                      "ORDER BY ptcd.[SortIndex] ASC"
            Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                ' The shift id is sent as a typed BigInt parameter instead of being concatenated
                ' into the SQL text.
                sqlCmd.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngShiftID
                Using sqlReader As SqlDataReader = sqlCmd.ExecuteReader
                    Try
                        While sqlReader.Read
                            xeDenomination = xdDocument.CreateElement("denomination")
                            xeDenomination.AppendChild(CreateTextElement(xdDocument, "name", CType(sqlReader(0), String)))

                            ' Column 2 is the value recorded in the shift's count and column 1 is
                            ' the denomination's default value; the recorded one wins when
                            ' present.
                            If Not sqlReader.IsDBNull(2) Then
                                xeDenomination.AppendChild(CreateTextElement(xdDocument, "value", CType(sqlReader(2), String)))
                            Else
                                xeDenomination.AppendChild(CreateTextElement(xdDocument, "value", CType(sqlReader(1), String)))
                            End If
                            If Not sqlReader.IsDBNull(3) Then
                                xeDenomination.AppendChild(CreateTextElement(xdDocument, "count", CType(sqlReader(3), String)))
                            Else
                                ' CLng(0) selects the Long overload of CreateTextElement, so the
                                ' text is "0".
                                xeDenomination.AppendChild(CreateTextElement(xdDocument, "count", CLng(0)))
                            End If
                            If Not sqlReader.IsDBNull(4) Then
                                xeDenomination.AppendChild(CreateTextElement(xdDocument, "total", CType(sqlReader(4), String)))
                            Else
                                xeDenomination.AppendChild(CreateTextElement(xdDocument, "total", CLng(0)))
                            End If

                            xeDenominations.AppendChild(xeDenomination)
                        End While
                    Finally
                        ' The Finally block closes the reader even if building an element throws
                        ' partway through the rows.
                        sqlReader.Close()
                    End Try
                End Using
            End Using
            sqlConn.Close()
        End Using
        Return xeDenominations
    End Function

    ''' <summary>
    ''' Produces one paymentitem with the id, the dictionary name and four decimal amounts. Each
    ''' CDec needs a non-null column value.
    ''' </summary>
    Private Function BuildPaymentsItemElement(xdDocument As XmlDocument, drSalesShiftPayments As DataRow, dicPayments As Dictionary(Of Long, String)) As XmlElement
        Dim xeShiftPayment As XmlElement
        xeShiftPayment = xdDocument.CreateElement("paymentitem")
        xeShiftPayment.AppendChild(CreateTextElement(xdDocument, "paymentid", CLng(drSalesShiftPayments("fldPaymentID"))))
        xeShiftPayment.AppendChild(CreateTextElement(xdDocument, "paymentname", dicPayments(CLng(drSalesShiftPayments("fldPaymentID")))))

        xeShiftPayment.AppendChild(CreateTextElement(xdDocument, "floatin", CDec(drSalesShiftPayments("fldSalesShiftPaymentAmount"))))
        xeShiftPayment.AppendChild(CreateTextElement(xdDocument, "floatout", CDec(drSalesShiftPayments("fldSalesShiftCountedAmount"))))
        xeShiftPayment.AppendChild(CreateTextElement(xdDocument, "amounttaken", CDec(drSalesShiftPayments("fldSalesShiftPaymentCollected"))))
        xeShiftPayment.AppendChild(CreateTextElement(xdDocument, "difference", CDec(drSalesShiftPayments("fldSalesShiftPaymentDiffrence"))))
        Return xeShiftPayment

    End Function

    Private Function BuildShiftInfoElement(xdDocument As XmlDocument, lngShiftID As Long) As XmlElement
        Dim xeShiftInfo As XmlElement
        Dim drShiftInfo As DataRow

        drShiftInfo = clsDbSalesShift.GetDataRow(New SqlParameter("@fldSalesShiftID", lngShiftID))

        xeShiftInfo = xdDocument.CreateElement("shiftinfo")

        ' An unknown shift yields an empty shiftinfo element. The same holds for an unknown safe
        ' drop in BuildSafeDropElement.
        If Not drShiftInfo Is Nothing Then
            xeShiftInfo.AppendChild(CreateTextElement(xdDocument, "shiftid", CLng(drShiftInfo("fldSalesShiftID"))))
            ' The format yields ISO-style text such as T14:05:09+10:00 at the end; zzz is the
            ' offset of the local time zone of the machine running the code.
            xeShiftInfo.AppendChild(CreateTextElement(xdDocument, "opentimestamp", CDate(drShiftInfo("fldSalesShiftOpenDate")).ToString("yyyy-MM-ddTHH:mm:sszzz")))
            xeShiftInfo.AppendChild(CreateTextElement(xdDocument, "closetimestamp", CDate(drShiftInfo("fldSalesShiftCloseDate")).ToString("yyyy-MM-ddTHH:mm:sszzz")))
            xeShiftInfo.AppendChild(CreateTextElement(xdDocument, "closed", CBool(drShiftInfo("fldSalesShiftClosed"))))
            xeShiftInfo.AppendChild(CreateTextElement(xdDocument, "terminal", CStr(drShiftInfo("fldSalesShiftcomputerName"))))
            ' A null note becomes an empty note element, so the stylesheet always finds the child.
            If drShiftInfo.IsNull("fldSalesShiftNote") Then
                xeShiftInfo.AppendChild(CreateTextElement(xdDocument, "note", ""))
            Else
                xeShiftInfo.AppendChild(CreateTextElement(xdDocument, "note", CStr(drShiftInfo("fldSalesShiftNote"))))
            End If
        End If

        Return xeShiftInfo
    End Function

    ''' <summary>
    ''' Finds the id of the active payment type named exactly CASH, then walks the shift's
    ''' transactions. Takings add each cash amount after rounding it to five cents on its own and
    ''' each other amount unchanged, and cashout sums TransactionAmount2 over all transactions.
    ''' </summary>
    Private Function BuildShiftTotalsElement(xdDocument As XmlDocument, lngShiftID As Long) As XmlElement
        Dim xeShiftTotals As XmlElement
        ' -1 stands for "no active CASH type found"; in that case no transaction amount is
        ' rounded.
        Dim lngCashPayment As Integer = -1
        Dim decTotalTakings As Decimal
        Dim decTotalCashout As Decimal
        xeShiftTotals = xdDocument.CreateElement("shifttotals")

        Using dtPayments As clsDbPayments.clsDtPayments = clsDbPayments.GetDataTable(New SqlClient.SqlParameter("@fldPaymentActive", True))
            For Each drPayments As clsDbPayments.clsDrPayments In dtPayments.Rows
                If drPayments.fldPaymentDescription = "CASH" Then
                    lngCashPayment = drPayments.fldPaymentID
                    ' Only the first matching row is used if more than one active type is named
                    ' CASH.
                    Exit For
                End If
            Next
        End Using

        Using dtSaleEndShiftPayment As clsDbPosPaymentsTransaction.clsDtPosPaymentsTransaction = clsDbPosPaymentsTransaction.GetShiftPayments(lngShiftID)
            For Each drSaleEndShiftPayment As clsDbPosPaymentsTransaction.clsDrPosPaymentsTransaction In dtSaleEndShiftPayment.Rows
                ' AndAlso skips the id comparison when no cash type was found.
                If lngCashPayment <> -1 AndAlso drSaleEndShiftPayment.TransactionPaymentID = lngCashPayment Then
                    decTotalTakings += modHelpers.RoundMoneyToFiveCents(drSaleEndShiftPayment.TransactionAmount)
                Else
                    decTotalTakings += drSaleEndShiftPayment.TransactionAmount
                End If
                decTotalCashout += drSaleEndShiftPayment.TransactionAmount2
            Next
        End Using

        ' The safe drop total comes from a separate query, not from the transaction rows summed
        ' above.
        xeShiftTotals.AppendChild(CreateTextElement(xdDocument, "totalsafedrop", clsDbPosSafeDrop.GetShiftSafeDropTotal(lngShiftID)))
        xeShiftTotals.AppendChild(CreateTextElement(xdDocument, "totalcashout", decTotalCashout))
        xeShiftTotals.AppendChild(CreateTextElement(xdDocument, "totaltakings", decTotalTakings))

        Return xeShiftTotals
    End Function

    Private Function BuildSafeDropElement(xdDocument As XmlDocument, guidSafeDropGuid As Guid) As XmlElement
        Dim xeSafeDrop As XmlElement
        Dim drSafeDrop As DataRow

        ' An unknown guid leaves the row as Nothing and the safedrop element stays empty.
        drSafeDrop = clsDbPosSafeDrop.GetDataRow(New SqlParameter("@SafeDropGuid", guidSafeDropGuid))

        xeSafeDrop = xdDocument.CreateElement("safedrop")

        If Not drSafeDrop Is Nothing Then
            ' DirectCast requires the column to hold a Guid, not its string form.
            xeSafeDrop.AppendChild(CreateTextElement(xdDocument, "guid", DirectCast(drSafeDrop("SafeDropGuid"), Guid).ToString))
            xeSafeDrop.AppendChild(CreateTextElement(xdDocument, "timestamp", CDate(drSafeDrop("SafeDropDate")).ToString("yyyy-MM-ddTHH:mm:sszzz")))
            xeSafeDrop.AppendChild(CreateTextElement(xdDocument, "shiftid", CLng(drSafeDrop("SafeDropShiftID"))))
            xeSafeDrop.AppendChild(CreateTextElement(xdDocument, "operatorname", CType(drSafeDrop("SafeDropUser"), String)))
            xeSafeDrop.AppendChild(CreateTextElement(xdDocument, "terminal", CType(drSafeDrop("SafeDropTerminal"), String)))
            xeSafeDrop.AppendChild(CreateTextElement(xdDocument, "amount", CType(drSafeDrop("SafeDropAmount"), Decimal)))
        End If

        Return xeSafeDrop
    End Function

    ''' <summary>
    ''' Records where and by whom the docket is printed: site and terminal come from global
    ''' settings, the operator from this instance's properties, and the timestamp is the time of
    ''' building, not of the sale.
    ''' </summary>
    Private Function BuildPrintPropertiesElement(xdDocument As XmlDocument, strDocketType As String) As XmlElement
        Dim xePrintProperties As XmlElement

        xePrintProperties = xdDocument.CreateElement("printproperties")
        xePrintProperties.AppendChild(CreateTextElement(xdDocument, "site", Config.SiteName))
        xePrintProperties.AppendChild(CreateTextElement(xdDocument, "terminal", modGlobals.Settings.TerminalName))
        xePrintProperties.AppendChild(CreateTextElement(xdDocument, "operatorcode", CLng(Me.OperatorCode)))
        xePrintProperties.AppendChild(CreateTextElement(xdDocument, "operatorname", Me.OperatorName))
        xePrintProperties.AppendChild(CreateTextElement(xdDocument, "timestamp", Now.ToString("yyyy-MM-ddTHH:mm:sszzz")))
        xePrintProperties.AppendChild(CreateTextElement(xdDocument, "type", strDocketType))

        Return xePrintProperties
    End Function

    ''' <summary>
    ''' Describes who made the sale and when. Each nullable column becomes an empty element instead
    ''' of being left out, so every child is present for the stylesheet.
    ''' </summary>
    Private Function BuildSalePropertiesElement(xdDocument As XmlDocument, drSale As clsDbSales.clsDrSales) As XmlElement
        Dim xeSaleProperties As XmlElement
        xeSaleProperties = xdDocument.CreateElement("saleproperties")

        If drSale.IsNull("fldSaleComputerName") = True Then
            xeSaleProperties.AppendChild(CreateTextElement(xdDocument, "terminal", ""))
        Else
            xeSaleProperties.AppendChild(CreateTextElement(xdDocument, "terminal", drSale.fldSaleComputerName))
        End If

        If drSale.IsfldOperatorCodeNull = True Then
            xeSaleProperties.AppendChild(CreateTextElement(xdDocument, "operatorcode", ""))
            xeSaleProperties.AppendChild(CreateTextElement(xdDocument, "operatorname", ""))
        Else
            ' The operator code is converted to a whole number and then to text, and the same text
            ' is passed to ResolveOperator to look up the name.
            xeSaleProperties.AppendChild(CreateTextElement(xdDocument, "operatorcode", CStr(CInt(drSale.fldOperatorCode))))
            xeSaleProperties.AppendChild(CreateTextElement(xdDocument, "operatorname", clsDbOperator.ResolveOperator(CStr(CInt(drSale.fldOperatorCode)))))
        End If
        xeSaleProperties.AppendChild(CreateTextElement(xdDocument, "timestamp", drSale.fldSaleDateTime.ToString("yyyy-MM-ddTHH:mm:sszzz")))
        If drSale.IsfldSaleInvoiceNumberNull = True Then
            xeSaleProperties.AppendChild(CreateTextElement(xdDocument, "invoicenum", ""))
        Else
            xeSaleProperties.AppendChild(CreateTextElement(xdDocument, "invoicenum", drSale.fldSaleInvoiceNumber))
        End If
        xeSaleProperties.AppendChild(CreateTextElement(xdDocument, "saleid", CStr(drSale.fldSaleID)))

        If drSale.IsSaleNotesNull = True Then
            xeSaleProperties.AppendChild(CreateTextElement(xdDocument, "salenotes", ""))
        Else
            xeSaleProperties.AppendChild(CreateTextElement(xdDocument, "salenotes", drSale.SaleNotes))
        End If

        Return xeSaleProperties
    End Function

    ''' <summary>
    ''' Emits one item per top-level sale row, meaning a row with a null ParentSaleProductID, with
    ''' its descendants nested inside it. lstProcessedIDs is shared with the recursion so each row
    ''' is emitted at most once.
    ''' </summary>
    Private Function BuildSaleItemsElement(xdDocument As XmlDocument, drSale As clsDbSales.clsDrSales) As XmlElement
        Dim xeSaleItems As XmlElement
        Dim dtSaleItems As DataTable
        Dim drSaleItem As DataRow
        Dim dicProductWeightBased As Dictionary(Of String, Boolean)
        Dim lstProcessedIDs As New List(Of Integer)
        Dim xeSaleItemElement As XmlElement

        xeSaleItems = xdDocument.CreateElement("saleitems")

        dicProductWeightBased = clsDbProduct.GetProductWeightBasedDictionary()

        dtSaleItems = clsDbSalesProducts.GetSaleItems(drSale.fldSaleID)

        For Each drSaleItem In dtSaleItems.Rows
            If drSaleItem.IsNull("ParentSaleProductID") Then
                If lstProcessedIDs.Contains(CInt(drSaleItem("fldSaleProductID"))) = False Then
                    ' The recursive builder already adds this id to the list; adding it again
                    ' below only duplicates an entry that is checked with Contains.
                    xeSaleItemElement = BuildSaleItemsElementInternal(xdDocument, drSale, dicProductWeightBased, dtSaleItems, drSaleItem, lstProcessedIDs)
                    xeSaleItems.AppendChild(xeSaleItemElement)
                    lstProcessedIDs.Add(CInt(drSaleItem("fldSaleProductID")))
                End If
            End If
        Next

        Return xeSaleItems
    End Function

    ''' <summary>
    ''' Builds the item for one row, then scans the whole table for unprocessed rows naming this row
    ''' as parent and builds each of them recursively. Example: rows 1, 2 with parent 1 and 3 with
    ''' parent 2 give item 1, subitems, item 2, subitems, item 3. Every call rescans all rows, so
    ''' work grows with the square of the row count.
    ''' </summary>
    Private Function BuildSaleItemsElementInternal(xdDocument As XmlDocument, drSale As clsDbSales.clsDrSales, dicProductWeightBased As Dictionary(Of String, Boolean), dtSalesProducts As DataTable, drSalesProduct As DataRow, lstProcessedIDs As List(Of Integer)) As XmlElement
        Dim xeItem As XmlElement
        Dim xeSubItems As XmlElement
        Dim drSalesProductChild As DataRow
        Dim lstSubItems As New List(Of XmlElement)

        xeItem = BuildSaleItemElement(xdDocument, drSalesProduct, dicProductWeightBased)
        ' Marking the row before scanning for children stops a row that names itself as its parent
        ' from recursing forever.
        lstProcessedIDs.Add(CInt(drSalesProduct("fldSaleProductID")))

        For Each drSalesProductChild In dtSalesProducts.Rows
            If lstProcessedIDs.Contains(CInt(drSalesProductChild("fldSaleProductID"))) = False Then
                If drSalesProductChild.IsNull("ParentSaleProductID") = False Then
                    ' Both sides are Objects, so the comparison is late-bound and compares the
                    ' stored values.
                    If drSalesProductChild("ParentSaleProductID") = drSalesProduct("fldSaleProductID") Then
                        lstSubItems.Add(BuildSaleItemsElementInternal(xdDocument, drSale, dicProductWeightBased, dtSalesProducts, drSalesProductChild, lstProcessedIDs))
                    End If
                End If
            End If
        Next

        ' A subitems element is added only when the row has children, after the item's own fields.
        If lstSubItems.Count > 0 Then
            xeSubItems = xdDocument.CreateElement("subitems")

            For Each xeSubItem In lstSubItems
                xeSubItems.AppendChild(xeSubItem)
            Next
            xeItem.AppendChild(xeSubItems)
        End If

        Return xeItem
    End Function

    ''' <summary>
    ''' Computes the sale totals from the line rows. Prices are added for non-negative quantities
    ''' and subtracted for negative ones, tax is summed as stored, and the discount and total come
    ''' from the sale row.
    ''' </summary>
    Private Function BuildSaleTotalElement(xdDocument As XmlDocument, drSale As clsDbSales.clsDrSales) As XmlElement
        Dim xeSaleTotal As XmlElement
        Dim drSalesProduct As DataRow
        Dim dtSalesProducts As DataTable
        Dim decSubTotal As Decimal
        Dim decDiscount As Decimal
        Dim decMarkdown As Decimal
        Dim decTotal As Decimal
        Dim decTax As Decimal

        xeSaleTotal = xdDocument.CreateElement("saletotal")
        dtSalesProducts = clsDbSalesProducts.GetSaleItems(drSale.fldSaleID)

        For Each drSalesProduct In dtSalesProducts.Rows
            If drSalesProduct("fldSaleProductQuantity") >= 0 Then
                decSubTotal += CDec(drSalesProduct("fldSaleProductPrice"))
            Else
                decSubTotal -= CDec(drSalesProduct("fldSaleProductPrice"))
            End If
            decTax += CDec(drSalesProduct("fldSaleProductTax"))
            ' decMarkdown is the sum of original price times quantity. With priceOrg 5.00,
            ' quantity 2 and price 9.00, it is 10.00 and the markdown printed below is 9.00 -
            ' 10.00 = -1.00.
            decMarkdown += CDec(drSalesProduct("fldSaleProductPriceOrg")) * CInt(drSalesProduct("fldSaleProductQuantity"))
        Next

        decDiscount = modHelpers.RoundMoneyToWholeCents(drSale.fldSaleDiscount)
        ' The total uses the summed line tax. Example: subtotal 18.00, tax 1.80 and discount 2.00
        ' give 17.80.
        decTotal = modHelpers.RoundMoneyToWholeCents((decSubTotal + decTax - decDiscount))

        Dim decToPrint As Decimal
        ' When the sale stores its own tax total, that figure is printed as tax, and its gap from
        ' the summed line tax moves into the printed subtotal. Example: line tax 1.82 and stored
        ' 1.80 give tax 1.80 and subtotal 18.02, while total stays as computed above.
        If Not drSale.IsfldSaleTaxTotalNull Then
            decToPrint = decTax - drSale.fldSaleTaxTotal
            decTax = drSale.fldSaleTaxTotal
        End If

        Dim decTotalCashout As Decimal = clsDbPosPaymentsTransaction.GetSaleTotal2(drSale.fldSaleID)

        xeSaleTotal.AppendChild(CreateTextElement(xdDocument, "subtotal", modHelpers.RoundMoneyToWholeCents(decSubTotal + decToPrint)))
        xeSaleTotal.AppendChild(CreateTextElement(xdDocument, "discount", decDiscount))
        ' Markdown is printed unrounded, as the line price sum minus the original-price sum built
        ' in the loop.
        xeSaleTotal.AppendChild(CreateTextElement(xdDocument, "markdown", decSubTotal - decMarkdown))
        xeSaleTotal.AppendChild(CreateTextElement(xdDocument, "total", decTotal))
        xeSaleTotal.AppendChild(CreateTextElement(xdDocument, "tax", decTax))

        xeSaleTotal.AppendChild(CreateTextElement(xdDocument, "paid", drSale.fldSaleMoneyReceived))
        ' Change is the money received minus the sale's fldSaleGrandTotalEx, rounded to five
        ' cents; it does not use the total computed above.
        xeSaleTotal.AppendChild(CreateTextElement(xdDocument, "change", modHelpers.RoundMoneyToFiveCents(drSale.fldSaleMoneyReceived - drSale.fldSaleGrandTotalEx)))


        xeSaleTotal.AppendChild(CreateTextElement(xdDocument, "cashout", decTotalCashout))
        Return xeSaleTotal
    End Function

    ''' <summary>
    ''' Builds one item element from a sale line. Null columns fall back through DeNull to "", 1 for
    ''' quantity or 0 for amounts. The exclusive total is the stored price, negated when quantity is
    ''' negative, and the inclusive total adds the stored tax. Example: price 10.00, tax 1.00 and
    ''' quantity 2 give totalExTax 10.00 and totalIncTax 11.00.
    ''' </summary>
    Private Function BuildSaleItemElement(xdDocument As XmlDocument, drSalesProduct As DataRow, dicProductWeightBased As Dictionary(Of String, Boolean)) As XmlElement
        Dim xeItem As XmlElement
        Dim decSaleProductPriceExclusive As Decimal
        Dim decSaleProductPriceInclusive As Decimal
        ' Whether the line counts as weight based is decided by GetWeightBased from the product
        ' code, the line's own flag and the product dictionary.
        Dim boolWeightBased As Boolean = clsDbSalesProducts.GetWeightBased(CStr(drSalesProduct("fldSaleProductCode")), drSalesProduct("fldSaleProductWeightBased"), dicProductWeightBased)

        xeItem = xdDocument.CreateElement("item")

        xeItem.AppendChild(CreateTextElement(xdDocument, "barcode", CStr(DeNull(drSalesProduct("fldProductEANBarcode"), ""))))

        xeItem.AppendChild(CreateTextElement(xdDocument, "code", CStr(DeNull(drSalesProduct("fldSaleProductCode"), ""))))

        xeItem.AppendChild(CreateTextElement(xdDocument, "description", CStr(DeNull(drSalesProduct("fldSaleProductDescription"), ""))))

        xeItem.AppendChild(CreateTextElement(xdDocument, "quantity", CDec(DeNull(drSalesProduct("fldSaleProductQuantity"), CDec(1)))))

        xeItem.AppendChild(CreateTextElement(xdDocument, "weight", CDec(DeNull(drSalesProduct("fldSaleProductWeight"), CDec(0)))))

        If drSalesProduct("fldSaleProductQuantity") >= 0 Then
            decSaleProductPriceExclusive = CDec(DeNull(drSalesProduct("fldSaleProductPrice"), CDec(0)))
            decSaleProductPriceInclusive = CDec(DeNull(drSalesProduct("fldSaleProductPrice"), CDec(0))) + CDec(DeNull(drSalesProduct("fldSaleProductTax"), CDec(0)))
        Else
            decSaleProductPriceExclusive = -CDec(DeNull(drSalesProduct("fldSaleProductPrice"), CDec(0)))
            decSaleProductPriceInclusive = -CDec(DeNull(drSalesProduct("fldSaleProductPrice"), CDec(0))) + CDec(DeNull(drSalesProduct("fldSaleProductTax"), CDec(0)))
        End If

        ' Boolean flags go through the Boolean overload and are written as 1 or 0.
        xeItem.AppendChild(CreateTextElement(xdDocument, "productWeightBased", boolWeightBased))
        xeItem.AppendChild(CreateTextElement(xdDocument, "productManualWeight", CBool(drSalesProduct("fldSaleProductManualWeight"))))
        xeItem.AppendChild(CreateTextElement(xdDocument, "productAdjustedPrice", CBool(drSalesProduct("fldSaleProductManualPrice"))))
        xeItem.AppendChild(CreateTextElement(xdDocument, "isWeightCalculated", CBool(drSalesProduct("IsWeightcalculated"))))

        Try
            If CDec(drSalesProduct("fldSaleProductQuantity")) <> 0 Then
                If boolWeightBased = True And CDec(drSalesProduct("fldSaleProductWeight")) > 0 Then
                    Dim decPriceExc As Decimal = decSaleProductPriceExclusive / CDec(DeNull(drSalesProduct("fldSaleProductQuantity"), CDec(1))) / CDec(drSalesProduct("fldSaleProductWeight"))
                    Dim decPriceInc As Decimal = decSaleProductPriceInclusive / CDec(DeNull(drSalesProduct("fldSaleProductQuantity"), CDec(1))) / CDec(drSalesProduct("fldSaleProductWeight"))

                Else
                    Dim decPriceExc As Decimal = decSaleProductPriceExclusive / CDec(DeNull(drSalesProduct("fldSaleProductQuantity"), CDec(1)))
                    Dim decPriceInc As Decimal = decSaleProductPriceInclusive / CDec(DeNull(drSalesProduct("fldSaleProductQuantity"), CDec(1)))
                End If
            End If
        Catch

        End Try

        ' The unit price comes straight from the stored per-unit column, not from a division of
        ' the totals.
        xeItem.AppendChild(CreateTextElement(xdDocument, "priceItemIncTax", CDec(DeNull(drSalesProduct("fldSaleProductPricePerUnit"), CDec(0)))))

        ' Totals and tax are rounded to whole cents only here for printing, while the sums in
        ' BuildSaleTotalElement use the stored values.
        xeItem.AppendChild(CreateTextElement(xdDocument, "totalExTax", modHelpers.RoundMoneyToWholeCents(decSaleProductPriceExclusive)))

        xeItem.AppendChild(CreateTextElement(xdDocument, "totalIncTax", modHelpers.RoundMoneyToWholeCents(decSaleProductPriceInclusive)))

        xeItem.AppendChild(CreateTextElement(xdDocument, "tax", modHelpers.RoundMoneyToWholeCents(CDec(DeNull(drSalesProduct("fldSaleProductTax"), CDec(0))))))

        xeItem.AppendChild(CreateTextElement(xdDocument, "notes", CStr(DeNull(drSalesProduct("Notes"), ""))))
        Return xeItem
    End Function

    ''' <summary>
    ''' Returns the default only for DBNull; Nothing and every other value are returned unchanged.
    ''' </summary>
    Private Function DeNull(objSource As Object, objDefault As Object) As Object
        If TypeOf objSource Is DBNull Then
            Return objDefault
        Else
            Return objSource
        End If
    End Function

    ''' <summary>
    ''' Emits one payment element per non-zero payment on the sale, naming its type from a
    ''' dictionary of all payment types. A duplicate payment id in that table makes Dictionary.Add
    ''' throw, and an unknown id makes the lookup throw.
    ''' </summary>
    Private Function BuildPaymentsElement(xdDocument As XmlDocument, drSale As clsDbSales.clsDrSales) As XmlElement
        Dim xePayments As XmlElement
        Dim drPayment As clsDbSalesPayments.clsDrSalesPayments
        Dim xePayment As XmlElement
        Dim dicPayments As Dictionary(Of Long, String)
        Dim dtPaymentTypes As clsDbPayments.clsDtPayments
        Dim drPaymentType As clsDbPayments.clsDrPayments
        dicPayments = New Dictionary(Of Long, String)
        dtPaymentTypes = clsDbPayments.GetDataTable
        For Each drPaymentType In dtPaymentTypes.Rows
            dicPayments.Add(drPaymentType.fldPaymentID, drPaymentType.fldPaymentDescription)
        Next
        xePayments = xdDocument.CreateElement("payments")

        Using dtPayments As clsDbSalesPayments.clsDtSalesPayments = clsDbSalesPayments.GetDataTable(New SqlParameter("@fldSaleID", drSale.fldSaleID))

            For Each drPayment In dtPayments.Rows
                ' Zero-amount payment rows are left out of the receipt.
                If drPayment.fldPaymentAmount <> 0 Then
                    xePayment = xdDocument.CreateElement("payment")
                    xePayment.AppendChild(CreateTextElement(xdDocument, "id", drPayment.fldPaymentID))
                    xePayment.AppendChild(CreateTextElement(xdDocument, "type", dicPayments(drPayment.fldPaymentID)))
                    xePayment.AppendChild(CreateTextElement(xdDocument, "amount", drPayment.fldPaymentAmount))
                    xePayments.AppendChild(xePayment)
                End If
            Next

        End Using
        Return xePayments
    End Function

    ''' <summary>
    ''' Emits one receipt element per transaction that has non-empty receipt text. The text goes in
    ''' as a text node, so characters such as &amp; and &lt; are escaped when the docket is
    ''' serialized.
    ''' </summary>
    Private Function BuildReceiptsElement(xdDocument As XmlDocument, drSale As clsDbSales.clsDrSales) As XmlElement
        Dim xeReceipts As XmlElement
        Dim xeReceipt As XmlElement
        xeReceipts = xdDocument.CreateElement("receipts")

        Using dtPosPaymentsTransaction As clsDbPosPaymentsTransaction.clsDtPosPaymentsTransaction = clsDbPosPaymentsTransaction.GetDataTable(New SqlParameter("@TransactionSaleID", drSale.fldSaleID))
            For Each drPosPaymentsTransaction As clsDbPosPaymentsTransaction.clsDrPosPaymentsTransaction In dtPosPaymentsTransaction.Rows
                If Not drPosPaymentsTransaction.IsTransactonReceiptNull() AndAlso Not String.IsNullOrEmpty(drPosPaymentsTransaction.TransactonReceipt) Then
                    xeReceipt = CreateTextElement(xdDocument, "receipt", drPosPaymentsTransaction.TransactonReceipt)
                    xeReceipts.AppendChild(xeReceipt)
                End If
            Next
        End Using

        Return xeReceipts
    End Function

    ''' <summary>
    ''' Copies every configuration row whose key starts with POS, case-sensitive, and whose value is
    ''' not null. Example: key POSFooter with text T becomes a value element with name attribute
    ''' POSFooter and content T.
    ''' </summary>
    Private Function BuildConfigElement(xdDocument As XmlDocument) As XmlElement
        Dim xeConfig As XmlElement
        Dim xeValue As XmlElement
        Dim xaValue As XmlAttribute
        xeConfig = xdDocument.CreateElement("config")

        Using dtConfig As DataTable = clsDbConfig.GetDataTable

            For Each drConfig As DataRow In dtConfig.Rows
                If Not drConfig.IsNull("fldConfigValue") AndAlso CType(drConfig("fldConfigKey"), String).StartsWith("POS") Then
                    xeValue = xdDocument.CreateElement("value")

                    xaValue = xdDocument.CreateAttribute("name")
                    xaValue.Value = CType(drConfig("fldConfigKey"), String)
                    xeValue.Attributes.Append(xaValue)
                    xeValue.AppendChild(xdDocument.CreateTextNode(CType(drConfig("fldConfigValue"), String)))

                    xeConfig.AppendChild(xeValue)
                End If
            Next

        End Using

        Return xeConfig
    End Function

    ''' <summary>
    ''' Writes each option row as a value element with a name attribute and 1 or 0; a DBNull option
    ''' value makes the Boolean conversion throw.
    ''' </summary>
    Private Function BuildOptionsElement(xdDocument As XmlDocument) As XmlElement
        Dim xeOptions As XmlElement
        Dim xeValue As XmlElement
        Dim xaValue As XmlAttribute

        xeOptions = xdDocument.CreateElement("options")

        For Each drOption As DataRow In m_dtReceiptOptions.Rows
            xeValue = xdDocument.CreateElement("value")

            xaValue = xdDocument.CreateAttribute("name")
            xaValue.Value = CType(drOption("ReceiptOptionName"), String)
            xeValue.Attributes.Append(xaValue)

            If CType(drOption("ReceiptOptionValue"), Boolean) = True Then
                xeValue.AppendChild(xdDocument.CreateTextNode("1"))
            Else
                xeValue.AppendChild(xdDocument.CreateTextNode("0"))
            End If

            xeOptions.AppendChild(xeValue)
        Next

        Return xeOptions
    End Function

    ''' <summary>
    ''' The four CreateTextElement overloads differ only in how the value becomes text; the
    ''' argument's type at the call site picks the overload.
    ''' </summary>
    Private Function CreateTextElement(xdDocument As XmlDocument, strName As String, strValue As String) As XmlElement
        Dim xeElement As XmlElement

        xeElement = xdDocument.CreateElement(strName)
        xeElement.AppendChild(xdDocument.CreateTextNode(strValue))
        Return xeElement

    End Function
    ''' <summary>
    ''' Booleans are written as 1 and 0, matching the options section, so the stylesheet tests
    ''' against those strings rather than true and false.
    ''' </summary>
    Private Function CreateTextElement(xdDocument As XmlDocument, strName As String, blnValue As Boolean) As XmlElement
        Dim xeElement As XmlElement

        xeElement = xdDocument.CreateElement(strName)
        If blnValue = True Then
            xeElement.AppendChild(xdDocument.CreateTextNode("1"))
        Else
            xeElement.AppendChild(xdDocument.CreateTextNode("0"))
        End If

        Return xeElement

    End Function

    Private Function CreateTextElement(xdDocument As XmlDocument, strName As String, decValue As Decimal) As XmlElement
        Dim xeElement As XmlElement

        xeElement = xdDocument.CreateElement(strName)
        ' Decimal.ToString keeps the stored scale and follows the current culture. For example,
        ' 5.50 prints as "5.50", or "5,50" under a culture with a comma separator.
        xeElement.AppendChild(xdDocument.CreateTextNode(decValue.ToString()))
        Return xeElement

    End Function

    Private Function CreateTextElement(xdDocument As XmlDocument, strName As String, lngValue As Long) As XmlElement
        Dim xeElement As XmlElement

        xeElement = xdDocument.CreateElement(strName)
        xeElement.AppendChild(xdDocument.CreateTextNode(lngValue.ToString()))
        Return xeElement

    End Function

    ''' <summary>
    ''' Encodes the string as UTF-8, strips a leading preamble if present, then decodes the bytes as
    ''' ASCII, so each byte of 128 or more becomes "?". For example, a two-byte character such as é
    ''' turns into "??".
    ''' </summary>
    Private Function ConvertString(strUTF8 As String) As String
        Dim bUTF8 As Byte() = Encoding.UTF8.GetBytes(strUTF8)

        Dim bPreamble As Byte() = Encoding.UTF8.GetPreamble()
        Dim hasPreamble As Boolean

        ' GetBytes emits no preamble of its own, so the match only succeeds when the string itself
        ' starts with U+FEFF. A string shorter than the preamble skips the check and keeps
        ' hasPreamble False.
        If bUTF8.Length >= bPreamble.Length Then
            hasPreamble = True

            For i As Integer = 0 To bPreamble.Length - 1
                If bUTF8(i) <> bPreamble(i) Then
                    hasPreamble = False
                    Exit For
                End If
            Next
        End If

        Dim bPure As Byte()
        If hasPreamble Then
            bPure = New Byte(bUTF8.Length - bPreamble.Length - 1) {}
            Array.Copy(bUTF8, bPreamble.Length, bPure, 0, bUTF8.Length - bPreamble.Length)
        Else
            bPure = New Byte(bUTF8.Length - 1) {}
            Array.Copy(bUTF8, bPure, bUTF8.Length)
        End If

        Return Encoding.ASCII.GetString(bPure)

    End Function


End Class

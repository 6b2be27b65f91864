''' <summary>
''' Represents a PC-EFTPOS container form.
''' </summary>
Friend Class frmPCEFTPOS
    Public Event MessageUpdated(sender As Object, e As MessageUpdatedEventArgs)
    Public Event QuestionAsked(sender As Object, e As QuestionAskedEventArgs)
    Public Event TransactionBegin(sender As Object, e As TransactionBeginEventArgs)
    Public Event TransactionComplete(sender As Object, e As TransactionCompleteEventArgs)
    Public Event TransactionError(sender As Object, e As TransactionErrorEventArgs)
    Public Event PrintReceipt(sender As Object, e As PrintReceiptEventArgs)
    Public Event SettlementReady()

    ''' <summary>
    ''' Holds the receipt kind announced by a PrintReceiptEvent whose receiptType is neither "R" nor
    ''' "A", so that the next "R" event knows which PrintReceipt category to raise.
    ''' </summary>
    Private m_strNextReceiptType As String
    ''' <summary>
    ''' True only between BeginSale or BeginRefund and the following TransactionEvent;
    ''' CancelTransaction sends nothing to the control while it is False, so settlements, power-fail
    ''' checks and self tests cannot be cancelled through it.
    ''' </summary>
    Private m_blnInTransaction As Boolean
    ''' <summary>
    ''' Status text from the last DisplayEvent, split into at most two trimmed 20-character lines
    ''' and reused as the QuestionAsked prompt or the MessageUpdated text.
    ''' </summary>
    Private m_strLastStatusText As String
    ''' <summary>
    ''' Set when a merchant-copy receipt has been raised during the current sale or refund, so
    ''' TransactionEvent does not raise a second merchant copy from m_strLastReceipt.
    ''' </summary>
    Private m_blnMerchantReceiptPrinted As Boolean
    ''' <summary>
    ''' Text of the last receipt delivered with receiptType "R"; Nothing means none arrived since
    ''' the last Begin call, and TransactionEvent then skips its merchant-copy fallback.
    ''' </summary>
    Private m_strLastReceipt As String
    ''' <summary>
    ''' Reference supplied to CheckPowerFail, compared with the control's TxnRef in
    ''' GetLastTransactionEvent to decide whether the last transaction still needs handling.
    ''' </summary>
    Private m_strLastTransactionRef As String
    ''' <summary>
    ''' Amounts remembered at Begin time and reported in TransactionComplete from TransactionEvent,
    ''' instead of the values the control holds by then.
    ''' </summary>
    Private m_decAmount As Decimal, m_decCashOut As Decimal

    ''' <summary>
    ''' Begins a sale.
    ''' </summary>
    Public Sub BeginSale(decSaleAmount As Decimal, decCashOut As Decimal)
        Log.Write("frmPCEFTPOS", "BeginSale")

        ' Clearing the captured receipt and the merchant flag keeps a receipt from an earlier
        ' transaction out of this sale's merchant-copy fallback.
        m_strLastReceipt = Nothing
        m_blnInTransaction = True

        m_blnMerchantReceiptPrinted = False

        m_decAmount = decSaleAmount
        m_decCashOut = decCashOut

        Log.Write("frmPCEFTPOS", "TransactionBegin")
        ' Subscribers hear of the sale before the control is configured and started, so any UI
        ' they open is ready for the DisplayEvent and QuestionAsked traffic that follows.
        RaiseEvent TransactionBegin(Me, New TransactionBeginEventArgs(TransactionType.Sale, decSaleAmount, decCashOut))
        m_blnMerchantReceiptPrinted = False
        ' "P" is the code that TransactionEvent and GetLastReceiptEvent test to report the result
        ' as a Sale; any other value is reported as a Refund.
        axLanterixEft.TxnType = "P"
        axLanterixEft.TxnRef = GenerateUnique()
        axLanterixEft.DialogType = "touchscreen"
        axLanterixEft.DialogTitle = "EFTPOS"
        axLanterixEft.AmtPurchase = decSaleAmount
        axLanterixEft.AmtCash = decCashOut
        axLanterixEft.PrinterName = ""
        ' Automatic printing and the control's own error dialog are turned off, so receipts reach
        ' the host only through PrintReceiptEvent and failures only through the events raised
        ' here.
        axLanterixEft.ReceiptAutoPrint = False
        axLanterixEft.EnableErrorDialog = False
        axLanterixEft.EnableTopmost = False

        Log.Write("axLanterixEft", "DoTransaction")
        ' The call only starts the transaction; the result arrives later in TransactionEvent, with
        ' DisplayEvent and PrintReceiptEvent firing in between.
        axLanterixEft.DoTransaction()
    End Sub

    ''' <summary>
    ''' Begins a refund.
    ''' </summary>
    Public Sub BeginRefund(decRefundAmount As Decimal, decCashIn As Decimal)
        Log.Write("frmPCEFTPOS", "BeginRefund")

        m_strLastReceipt = Nothing
        m_blnInTransaction = True

        m_blnMerchantReceiptPrinted = False

        m_decAmount = decRefundAmount
        ' The cash-in amount is kept in the cash-out field, so TransactionComplete for a refund
        ' reports it as the second amount even though TransactionBegin passed 0.
        m_decCashOut = decCashIn

        Log.Write("frmPCEFTPOS", "TransactionBegin")
        RaiseEvent TransactionBegin(Me, New TransactionBeginEventArgs(TransactionType.Refund, decRefundAmount, 0))
        m_blnMerchantReceiptPrinted = False
        axLanterixEft.TxnType = "R"
        axLanterixEft.TxnRef = GenerateUnique()
        axLanterixEft.DialogType = "touchscreen"
        axLanterixEft.DialogTitle = "EFTPOS"
        ' The terminal is sent one combined amount with no cash component; a refund of 50 with
        ' cash in 10 sends AmtPurchase 60 and AmtCash 0.
        axLanterixEft.AmtPurchase = decRefundAmount + decCashIn
        axLanterixEft.AmtCash = 0
        axLanterixEft.PrinterName = ""
        axLanterixEft.ReceiptAutoPrint = False
        axLanterixEft.EnableErrorDialog = False
        axLanterixEft.EnableTopmost = False

        Log.Write("axLanterixEft", "DoTransaction")
        axLanterixEft.DoTransaction()
    End Sub

    ''' <summary>
    ''' Do a manual settlement.
    ''' </summary>
    Public Sub DoSettlement(strType As String)
        Log.Write("frmPCEFTPOS", "DoSettlement(" & Log.Null(strType) & ")")

        ' Unlike sales and refunds, m_blnInTransaction is not set here, so CancelTransaction has
        ' no effect during a settlement.
        m_strLastReceipt = Nothing

        Log.Write("frmPCEFTPOS", "TransactionBegin")
        RaiseEvent TransactionBegin(Me, New TransactionBeginEventArgs(TransactionType.Settlement, 0, 0))
        m_blnMerchantReceiptPrinted = False
        ' strType is passed to the control unchanged as the transaction type; the result is
        ' reported through SettlementEvent or DisplaySettlementEvent.
        axLanterixEft.TxnType = strType
        axLanterixEft.TxnRef = GenerateUnique()
        axLanterixEft.DialogType = "touchscreen"
        axLanterixEft.DialogTitle = "EFTPOS"
        axLanterixEft.PrinterName = ""
        axLanterixEft.ReceiptAutoPrint = False
        axLanterixEft.EnableErrorDialog = False
        axLanterixEft.EnableTopmost = False

        Log.Write("axLanterixEft", "DoSettlement")
        axLanterixEft.DoSettlement()
        ' After starting the settlement the control is hidden and its dialog re-shown non-modally,
        ' the same step DisplayEvent performs for each status update.
        axLanterixEft.Hide()
        axLanterixEft.DoShowDialog(False)
    End Sub

    ''' <summary>
    ''' Decides whether to pursue the last unfinished transction.
    ''' </summary>
    Public Sub CheckPowerFail(strLastTransactionRef As String)
        Log.Write("frmPCEFTPOS", "CheckPowerFail")

        m_strLastReceipt = Nothing

        Log.Write("frmPCEFTPOS", "TransactionBegin")
        RaiseEvent TransactionBegin(Me, New TransactionBeginEventArgs(TransactionType.PowerFail, 0, 0))
        m_blnMerchantReceiptPrinted = False

        ' The stored reference is needed later, when GetLastTransactionEvent compares it with the
        ' terminal's last TxnRef.
        m_strLastTransactionRef = strLastTransactionRef

        axLanterixEft.EnableErrorDialog = False

        Log.Write("axLanterixEft", "DoGetLastTransaction")
        ' Results come back in GetLastTransactionEvent, which may chain to DoGetLastReceipt and
        ' then to GetLastReceiptEvent.
        axLanterixEft.DoGetLastTransaction()
    End Sub

    ''' <summary>
    ''' Begins the terminal test.
    ''' </summary>
    Public Sub TestTerminal()
        Log.Write("frmPCEFTPOS", "TestTerminal")

        m_strLastReceipt = Nothing

        Log.Write("frmPCEFTPOS", "TransactionBegin")
        RaiseEvent TransactionBegin(Me, New TransactionBeginEventArgs(TransactionType.TestTerminal, 0, 0))

        Log.Write("axLanterixEft", "DoSelfTest")
        ' A successful self test is reported as SettlementReady, not as TransactionComplete; a
        ' failure is reported as a TestTerminal TransactionError.
        axLanterixEft.DoSelfTest()
    End Sub

    ''' <summary>
    ''' Shows the PC-EFTPOS control panel.
    ''' </summary>
    Public Sub ShowControlPanel()
        Log.Write("frmPCEFTPOS", "ShowControlPanel")

        Log.Write("axLanterixEft", "DoControlPanel")
        axLanterixEft.DoControlPanel()
    End Sub

    ''' <summary>
    ''' Cancels the present transaction.
    ''' </summary>
    Public Sub CancelTransaction()
        Log.Write("frmPCEFTPOS", "CancelTransaction")

        If m_blnInTransaction Then
            ' DataField carries the reply for LanterixReservedMethod1: "0" here, "1" or "2" in
            ' AnswerQuestion, and "1" for the automatic reply in DisplayEvent.
            axLanterixEft.DataField = "0"
            Log.Write("axLanterixEft", "LanterixReservedMethod1")
            axLanterixEft.LanterixReservedMethod1()
        End If
    End Sub

    ''' <summary>
    ''' Answers a transaction question (yes/no).
    ''' </summary>
    Public Sub AnswerQuestion(strResponse As String)
        Log.Write("axLanterixEft", "AnswerQuestion(" & strResponse & ")")
        ' The comparison is exact and case-sensitive: only "YES" sends "1", and every other
        ' string, including "yes" or Nothing, sends "2".
        If strResponse = "YES" Then
            axLanterixEft.DataField = "1"
            Log.Write("axLanterixEft", "LanterixReservedMethod1(1)")
            axLanterixEft.LanterixReservedMethod1()
        Else
            axLanterixEft.DataField = "2"
            Log.Write("axLanterixEft", "LanterixReservedMethod1(2)")
            axLanterixEft.LanterixReservedMethod1()
        End If
    End Sub

    Private Sub axLanterixEft_DisplaySettlementEvent(sender As Object, e As System.EventArgs) Handles axLanterixEft.DisplaySettlementEvent
        Log.Write("axLanterixEft", "DisplaySettlementEvent")

        ' This handler and SettlementEvent raise the same Settlement completion or error, so a
        ' caller that receives both gets two reports.
        If axLanterixEft.Success Then
            Log.Write("frmPCEFTPOS", "TransactionComplete")
            RaiseEvent TransactionComplete(Me, New TransactionCompleteEventArgs(TransactionType.Settlement, axLanterixEft.AmtPurchase, axLanterixEft.AmtCash, axLanterixEft.Success, axLanterixEft.TxnRef, axLanterixEft.AuthCode))
        Else
            Log.Write("frmPCEFTPOS", "TransactionError")
            RaiseEvent TransactionError(Me, New TransactionErrorEventArgs(TransactionType.Settlement, 0, 0, axLanterixEft.ResponseText))
        End If
    End Sub

    Private Sub axLanterixEft_GetLastReceiptEvent(sender As Object, e As System.EventArgs) Handles axLanterixEft.GetLastReceiptEvent
        Log.Write("axLanterixEft", "GetLastReceiptEvent")

        If axLanterixEft.Success Then
            Log.Write("frmPCEFTPOS", "PrintReceipt(CustomerCopy)")
            ' The recovered receipt is always raised as a customer copy, before the completion
            ' report.
            RaiseEvent PrintReceipt(Me, New PrintReceiptEventArgs(ReceiptType.CustomerCopy, axLanterixEft.Receipt))

            ' The sale-or-refund decision uses the control's TxnType from the recovered
            ' transaction; success comes from LastTxnSuccess rather than Success, which here only
            ' means the receipt fetch succeeded.
            If axLanterixEft.TxnType = "P" Then
                Log.Write("frmPCEFTPOS", "TransactionComplete(Sale)")
                RaiseEvent TransactionComplete(Me, New TransactionCompleteEventArgs(TransactionType.Sale, axLanterixEft.AmtPurchase, axLanterixEft.AmtCash, axLanterixEft.LastTxnSuccess, axLanterixEft.TxnRef, axLanterixEft.AuthCode))
            Else
                Log.Write("frmPCEFTPOS", "TransactionComplete(Refund)")
                RaiseEvent TransactionComplete(Me, New TransactionCompleteEventArgs(TransactionType.Refund, axLanterixEft.AmtPurchase, axLanterixEft.AmtCash, axLanterixEft.LastTxnSuccess, axLanterixEft.TxnRef, axLanterixEft.AuthCode))
            End If
        Else
            Log.Write("frmPCEFTPOS", "TransactionError(PowerFail)")
            RaiseEvent TransactionError(Me, New TransactionErrorEventArgs(TransactionType.PowerFail, axLanterixEft.AmtPurchase, axLanterixEft.AmtCash, axLanterixEft.ResponseText))
        End If
    End Sub

    Private Sub axLanterixEft_GetLastTransactionEvent(sender As Object, e As System.EventArgs) Handles axLanterixEft.GetLastTransactionEvent
        Log.Write("axLanterixEft", "GetLastTransactionEvent")

        If axLanterixEft.Success Then
            ' A different reference means the terminal's last transaction was not one the caller
            ' already knows about, so its receipt is fetched; an equal reference ends the check
            ' with an error.
            If axLanterixEft.TxnRef <> m_strLastTransactionRef Then
                axLanterixEft.MessageType = 0
                axLanterixEft.DataField = String.Empty

                ' BeginInvoke posts the DoGetLastReceipt call to the form's message queue, so it
                ' runs after this handler returns instead of re-entering the control from inside
                ' its own event.
                Me.BeginInvoke(Sub()
                                   Log.Write("axLanterixEft", "DoGetLastReceipt")
                                   axLanterixEft.DoGetLastReceipt()
                               End Sub)
            Else
                Log.Write("frmPCEFTPOS", "TransactionError(PowerFail)")
                ' The amounts passed are those of the matching transaction, letting the caller see
                ' what was already processed.
                RaiseEvent TransactionError(Me, New TransactionErrorEventArgs(TransactionType.PowerFail, axLanterixEft.AmtPurchase, axLanterixEft.AmtCash, "Last transaction already processed."))
            End If
        Else
            Log.Write("frmPCEFTPOS", "TransactionError(PowerFail)")
            RaiseEvent TransactionError(Me, New TransactionErrorEventArgs(TransactionType.PowerFail, 0, 0, axLanterixEft.ResponseText))
        End If
    End Sub

    Private Sub axLanterixEft_SelfTestEvent(sender As Object, e As System.EventArgs) Handles axLanterixEft.SelfTestEvent
        Log.Write("axLanterixEft", "SelfTestEvent")

        ' Only the self test raises SettlementReady; its failure is reported under TestTerminal.
        If axLanterixEft.Success Then
            Log.Write("frmPCEFTPOS", "SettlementReady")
            RaiseEvent SettlementReady()
        Else
            Log.Write("frmPCEFTPOS", "TransactionError(TestTerminal)")
            RaiseEvent TransactionError(Me, New TransactionErrorEventArgs(TransactionType.TestTerminal, 0, 0, axLanterixEft.ResponseText))
        End If
    End Sub

    Private Sub axLanterixEft_SettlementEvent(sender As Object, e As System.EventArgs) Handles axLanterixEft.SettlementEvent
        Log.Write("axLanterixEft", "SettlementEvent")

        ' Settlement amounts and reference are read from the control at completion; on failure the
        ' amounts are reported as 0 with the control's response text.
        If axLanterixEft.Success Then
            Log.Write("frmPCEFTPOS", "TransactionComplete(Settlement)")
            RaiseEvent TransactionComplete(Me, New TransactionCompleteEventArgs(TransactionType.Settlement, axLanterixEft.AmtPurchase, axLanterixEft.AmtCash, axLanterixEft.Success, axLanterixEft.TxnRef, axLanterixEft.AuthCode))
        Else
            Log.Write("frmPCEFTPOS", "TransactionError(Settlement)")
            RaiseEvent TransactionError(Me, New TransactionErrorEventArgs(TransactionType.Settlement, 0, 0, axLanterixEft.ResponseText))
        End If
    End Sub

    Private Sub axLanterixEft_TransactionEvent(sender As Object, e As System.EventArgs) Handles axLanterixEft.TransactionEvent
        Log.Write("axLanterixEft", "TransactionEvent")
        ' The flag is cleared first, so CancelTransaction called from a handler of the events
        ' below sends nothing.
        m_blnInTransaction = False

        ' This is a fallback merchant copy: it is raised only when the transaction succeeded, no
        ' "M" receipt was raised, and an "R" receipt was captured.
        If axLanterixEft.Success AndAlso Not m_blnMerchantReceiptPrinted AndAlso m_strLastReceipt IsNot Nothing Then
            Log.Write("frmPCEFTPOS", "PrintReceipt(MerchantCopy)")
            RaiseEvent PrintReceipt(Me, New PrintReceiptEventArgs(ReceiptType.MerchantCopy, m_strLastReceipt))
        End If

        ' Both branches raise the same MessageUpdated text; they differ only in whether
        ' TransactionComplete reports Sale ("P") or Refund (any other type).
        If axLanterixEft.TxnType = "P" Then
            Log.Write("frmPCEFTPOS", "MessageUpdated")
            RaiseEvent MessageUpdated(Me, New MessageUpdatedEventArgs(axLanterixEft.ResponseText))
            Log.Write("frmPCEFTPOS", "TransactionComplete(Sale)")
            RaiseEvent TransactionComplete(Me, New TransactionCompleteEventArgs(TransactionType.Sale, m_decAmount, m_decCashOut, axLanterixEft.Success, axLanterixEft.TxnRef, axLanterixEft.AuthCode))
        Else
            Log.Write("frmPCEFTPOS", "MessageUpdated")
            RaiseEvent MessageUpdated(Me, New MessageUpdatedEventArgs(axLanterixEft.ResponseText))
            Log.Write("frmPCEFTPOS", "TransactionComplete(Refund)")
            RaiseEvent TransactionComplete(Me, New TransactionCompleteEventArgs(TransactionType.Refund, m_decAmount, m_decCashOut, axLanterixEft.Success, axLanterixEft.TxnRef, axLanterixEft.AuthCode))
        End If

        ' The control is hidden after every TransactionEvent, whatever its success.
        axLanterixEft.Hide()
    End Sub

    Private Sub axLanterixEft_PrintReceiptEvent(sender As Object, e As AxBrareRa._DLanterixEftEvents_PrintReceiptEventEvent) Handles axLanterixEft.PrintReceiptEvent
        Log.Write("axLanterixEft", "PrintReceiptEvent(receiptType=" & Log.Null(e.receiptType) & ", m_strNextReceiptType=" & Log.Null(m_strNextReceiptType) & ")")
        ' An "R" event delivers receipt text, and the category it is raised under comes from the
        ' receiptType stored by an earlier event.
        If e.receiptType = "R" Then
            m_strLastReceipt = axLanterixEft.Receipt

            ' A stored type other than C, M, S, L or A raises nothing, but the receipt is still
            ' kept in m_strLastReceipt for the merchant-copy fallback.
            Select Case m_strNextReceiptType
                Case "C"
                    Log.Write("frmEFTPOS", "PrintReceipt(CustomerCopy)")
                    RaiseEvent PrintReceipt(Me, New PrintReceiptEventArgs(ReceiptType.CustomerCopy, axLanterixEft.Receipt))

                Case "M"
                    ' Setting the flag here stops TransactionEvent from raising a second merchant
                    ' copy.
                    m_blnMerchantReceiptPrinted = True
                    Log.Write("frmEFTPOS", "PrintReceipt(MerchantCopy)")
                    RaiseEvent PrintReceipt(Me, New PrintReceiptEventArgs(ReceiptType.MerchantCopy, axLanterixEft.Receipt))

                Case "S"
                    Log.Write("frmEFTPOS", "PrintReceipt(Settlement)")
                    RaiseEvent PrintReceipt(Me, New PrintReceiptEventArgs(ReceiptType.Settlement, axLanterixEft.Receipt))

                Case "L"
                    Log.Write("frmEFTPOS", "PrintReceipt(Logon)")
                    RaiseEvent PrintReceipt(Me, New PrintReceiptEventArgs(ReceiptType.Logon, axLanterixEft.Receipt))

                Case "A"
                    Log.Write("frmEFTPOS", "PrintReceipt(Audit)")
                    RaiseEvent PrintReceipt(Me, New PrintReceiptEventArgs(ReceiptType.Audit, axLanterixEft.Receipt))
            End Select

        ElseIf e.receiptType = "A" Then
            ' An "A" event is raised at once as a customer copy and leaves m_strNextReceiptType
            ' unchanged.
            Log.Write("frmEFTPOS", "PrintReceipt(CustomerCopy)")
            RaiseEvent PrintReceipt(Me, New PrintReceiptEventArgs(ReceiptType.CustomerCopy, axLanterixEft.Receipt))
        Else
            ' Any other code is only remembered; for example "M" followed by "R" raises one
            ' MerchantCopy with the receipt text.
            m_strNextReceiptType = e.receiptType
        End If
    End Sub

    Private Sub axLanterixEft_DisplayEvent(sender As Object, e As System.EventArgs) Handles axLanterixEft.DisplayEvent
        Log.Write("axLanterixEft", "DisplayEvent(LanterixReservedString1=" & Log.Null(axLanterixEft.LanterixReservedString1) & ", DataField=" & Log.Null(axLanterixEft.DataField).Replace(vbCr, "<CR>").Replace(vbLf, "<LF>") & ")")
        Select Case axLanterixEft.LanterixReservedString1
            Case Else
                ' DataField is read as two fixed 20-character fields; Substring(20, 20) needs at
                ' least 40 characters and throws otherwise.
                Dim strStatusText As String = axLanterixEft.DataField
                ' If characters 20 to 39 are blank, only the first field is shown; otherwise the
                ' two trimmed fields are joined with a line break.
                If strStatusText.Substring(20, 20).Trim.Length > 0 Then
                    strStatusText = strStatusText.Substring(0, 20).Trim & vbNewLine & strStatusText.Substring(20, 20).Trim
                Else
                    strStatusText = strStatusText.Substring(0, 20).Trim
                End If

                m_strLastStatusText = strStatusText

                ' Hiding the control and re-showing its dialog non-modally happens on every
                ' display update, before the text is passed on.
                axLanterixEft.Hide()
                axLanterixEft.DoShowDialog(False)

                Text = axLanterixEft.LanterixReservedString1
                ' Values ending in "6" are answered automatically with "1" and raise no event;
                ' values ending in "1" become a YES/NO question; all others become a
                ' MessageUpdated status.
                If axLanterixEft.LanterixReservedString1.EndsWith("6") Then
                    axLanterixEft.DataField = "1"
                    axLanterixEft.LanterixReservedMethod1()
                ElseIf axLanterixEft.LanterixReservedString1.EndsWith("1") Then
                    Log.Write("frmEFTPOS", "QuestionAsked")
                    ' The prompt is the reformatted status text, and the caller answers through
                    ' AnswerQuestion with one of the two offered strings.
                    RaiseEvent QuestionAsked(Me, New QuestionAskedEventArgs(m_strLastStatusText, New String() {"YES", "NO"}))
                Else
                    Log.Write("frmEFTPOS", "MessageUpdated")
                    RaiseEvent MessageUpdated(Me, New MessageUpdatedEventArgs(m_strLastStatusText))
                End If
        End Select
    End Sub
End Class

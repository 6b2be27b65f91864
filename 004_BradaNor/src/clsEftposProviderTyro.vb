' Adapts the Tyro Integ headless terminal adapter to the IEftposProvider interface, running sales,
' refunds and settlements through modal forms. PerformSale and PerformRefund record the
' transaction type and open frmEftposTransaction modally. That form's TransactionStart event calls
' the adapter's Purchase or Refund. The adapter's message, question, receipt, error and completion
' events then update the form, raise this class's events and call CompleteOperation, and the
' Perform method reads the form's Result once the dialog closes. Settlement instead runs
' synchronously through TerminalAdapterSettlement inside frmEftposSettle's start handler. Type,
' amounts, reference, auth code and receipt flags are kept in fields shared by all handlers, so
' m_intTransactionType must be set before a form is shown.
Imports BradaNor.frmEftposTransaction
Imports BradaNor.frmEftposQuestion

Imports Tyro.Integ
Imports Tyro.Integ.Domain

Public Class clsEftposProviderTyro
    Implements IEftposProvider
    Implements IDisposable

    ''' <summary>
    ''' PrintReceipt can fire twice per transaction: once from ReceiptReturned, and again from
    ''' TransactionCompleted for the copy that was held back, but only on an approved or
    ''' reversal-failed result.
    ''' </summary>
    Public Event PrintReceipt As IEftposProvider.PrintReceiptEventHandler Implements IEftposProvider.PrintReceipt
    Public Event TransactionBegin As IEftposProvider.TransactionBeginEventHandler Implements IEftposProvider.TransactionBegin
    Public Event TransactionComplete As IEftposProvider.TransactionCompleteEventHandler Implements IEftposProvider.TransactionComplete
    Public Event TransactionError As IEftposProvider.TransactionErrorEventHandler Implements IEftposProvider.TransactionError

    Private m_blnAllowAmount As Boolean = True
    Private m_decMaxAmount As Decimal

    ''' <summary>
    ''' Set from the amount the form reports in TransactionStart, not from the amount passed to
    ''' PerformSale or PerformRefund. It is reported in the begin, complete and error events.
    ''' </summary>
    Private m_decAmount As Decimal

    Private m_blnAllowCashOut As Boolean = False
    ''' <summary>
    ''' Defaults to 1000 and is passed to the transaction form as the cash-out limit for both sales
    ''' and refunds.
    ''' </summary>
    Private m_decMaxCashOut As Decimal = 1000

    Private m_decCashOut As Decimal

    Private m_strPrompt As String
    ''' <summary>
    ''' Returns the type set by the most recent PerformSale, PerformRefund or PerformSettlement;
    ''' PerformPowerFail leaves it unchanged.
    ''' </summary>
    Public ReadOnly Property LastTransactionType() As TransactionType Implements IEftposProvider.LastTransactionType
        Get
            Return m_intTransactionType
        End Get
    End Property


    ''' <summary>
    ''' Each Perform method clears this to an empty string, and it is filled only in
    ''' TransactionCompleted, so it stays empty after an error-only outcome.
    ''' </summary>
    Private m_strTransactionReference As String = ""
    Public ReadOnly Property TransactionReference() As String Implements IEftposProvider.TransactionReference
        Get
            Return m_strTransactionReference
        End Get
    End Property

    Private m_strTransactionAuthNo As String = ""
    Public ReadOnly Property TransactionAuth() As String Implements IEftposProvider.TransactionAuth
        Get
            Return m_strTransactionAuthNo
        End Get
    End Property


    Private m_intTransactionType As TransactionType


    ''' <summary>
    ''' VB runs field initializers in declaration order, so this must stay declared above
    ''' m_taAdapter, whose initializer passes it to the adapter constructor.
    ''' </summary>
    Private m_piInfo As _
        New Tyro.Integ.Domain.POSInformation( _
            "Valtatia Pty Ltd", "BradaNor Interface", "1.0.0")

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below receive the adapter's callbacks; both
    ''' adapters live as long as this provider.
    ''' </summary>
    Private WithEvents m_taAdapter As New TerminalAdapterHeadless(m_piInfo)
    Private WithEvents m_taAdapterSettle As New TerminalAdapterSettlement

    ''' <summary>
    ''' Each form field is non-Nothing only while its Perform call (or, for the question form, its
    ''' question) is active. The adapter handlers dereference m_frmTransaction for sales and refunds
    ''' without a null check.
    ''' </summary>
    Private WithEvents m_frmTransaction As frmEftposTransaction
    Private WithEvents m_frmSettle As frmEftposSettle
    Private WithEvents m_frmQuestion As frmEftposQuestion

#Region "Delegate Code"

    Public Property AllowAmount() As Boolean Implements IEftposProvider.AllowAmount

        Set(ByVal value As Boolean)
            m_blnAllowAmount = value
        End Set
        Get
            Return m_blnAllowAmount
        End Get

    End Property

    Public Property MaxAmount() As Decimal Implements IEftposProvider.MaxAmount

        Set(ByVal value As Decimal)

            ' Only negative values are rejected; zero is accepted.
            If value < 0 Then
                Throw New ArgumentOutOfRangeException("MaxAmount", _
                    value, "MaxAmount must be a positive value.")
            Else
                m_decMaxAmount = value
            End If


        End Set
        Get
            Return m_decMaxAmount
        End Get

    End Property

    Public ReadOnly Property Amount() As Decimal Implements IEftposProvider.Amount

        Get
            Return m_decAmount
        End Get

    End Property

    Public Property AllowCashOut() As Boolean Implements IEftposProvider.AllowCashOut

        Set(ByVal value As Boolean)
            m_blnAllowCashOut = value
        End Set
        Get
            Return m_blnAllowCashOut
        End Get

    End Property

    Public Property MaxCashOut() As Decimal Implements IEftposProvider.MaxCashOut

        Set(ByVal value As Decimal)

            If value < 0 Then
                ' As with MaxAmount, zero is allowed and only negatives throw.
                Throw New ArgumentOutOfRangeException("MaxCashOut must be a positive value.")
            Else
                m_decMaxCashOut = value
            End If

        End Set
        Get

            Return m_decMaxCashOut

        End Get
    End Property


    Public ReadOnly Property CashOut() As Decimal Implements IEftposProvider.CashOut

        Get
            Return m_decCashOut
        End Get

    End Property

    Public Property Prompt() As String Implements IEftposProvider.Prompt

        Set(ByVal value As String)

            ' Nothing is rejected, but an empty string is accepted. PerformSettlement overwrites
            ' this with "Ready to settle", so a prompt set earlier must be set again before the
            ' next sale or refund.
            If value Is Nothing Then
                Throw New ArgumentNullException("Prompt")
            Else
                m_strPrompt = value
            End If

        End Set

        Get
            Return m_strPrompt
        End Get

    End Property

    ''' <summary>
    ''' Runs Destructor when Dispose was never called; every form close inside it is wrapped in Try
    ''' so a failure cannot escape.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Destructor()
        MyBase.Finalize()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag stops a second Dispose from running Destructor again, and SuppressFinalize
        ' keeps the finalizer from running it a further time.
        If Not m_blnDisposed Then
            m_blnDisposed = True
            Destructor()
        End If
        System.GC.SuppressFinalize(Me) ' I already disposed of what I needed to, so tell the GC to not bother
    End Sub

    Private m_blnDisposed As Boolean

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Closes and disposes whichever forms are still open, swallowing any exception from each, and
    ''' clears the fields so later checks see Nothing.
    ''' </summary>
    Private Sub Destructor()

        If Not m_frmQuestion Is Nothing Then
            Try
                m_frmQuestion.Close()
                m_frmQuestion.Dispose()
                m_frmQuestion = Nothing
            Catch
            End Try
        End If

        If Not m_frmTransaction Is Nothing Then
            Try
                m_frmTransaction.Close()
                m_frmTransaction.Dispose()
                m_frmTransaction = Nothing
            Catch
            End Try
        End If

        If Not m_frmSettle Is Nothing Then
            Try
                m_frmSettle.Close()
                m_frmSettle.Dispose()
                m_frmSettle = Nothing
            Catch
            End Try
        End If

    End Sub
#End Region

#Region "Events"

    ''' <summary>
    ''' These flags record which receipt copy is still owed after ReceiptReturned has printed the
    ''' other one. They are written only in ReceiptReturned and read in TransactionCompleted.
    ''' </summary>
    Private m_blnMerchantReceiptNeedsPrinting As Boolean
    Private m_blnCustomerReceiptNeedsPrinting As Boolean
    Private m_strReceiptBaseContent As String

    Private Sub m_taAdapter_ReceiptReturned(ByVal receipt As Tyro.Integ.Domain.Receipt) Handles m_taAdapter.ReceiptReturned

        ' The plain receipt text is kept so TransactionCompleted can print the deferred copy with
        ' its own header.
        m_strReceiptBaseContent = receipt.Text

        ' When a signature is needed, the merchant copy is printed at once with a signature line
        ' and the customer copy waits for approval. Otherwise the customer copy is printed now and
        ' the merchant copy waits.
        If receipt.SignatureRequired Then

            m_blnMerchantReceiptNeedsPrinting = False
            m_blnCustomerReceiptNeedsPrinting = True

            RaiseEvent PrintReceipt(Me, New PrintReceiptEventArgs( _
                                    ReceiptType.MerchantCopy, _
                                    "MERCHANT COPY" & vbCrLf & vbCrLf & receipt.Text & vbCrLf & vbLf & vbLf & vbLf & _
                                    "___________________________" & vbCrLf & _
                                    "SIGNATURE" & vbLf))

        Else

            m_blnMerchantReceiptNeedsPrinting = True
            m_blnCustomerReceiptNeedsPrinting = False

            RaiseEvent PrintReceipt(Me, New PrintReceiptEventArgs( _
                                ReceiptType.CustomerCopy, _
                                "CUSTOMER COPY" & vbCrLf & vbCrLf & receipt.Text))

        End If


    End Sub

    ''' <summary>
    ''' For sales and refunds, the form is marked failed and left with Cancel enabled so the user
    ''' can close it, and its operation is completed with the error text. TransactionError is raised
    ''' for every transaction type.
    ''' </summary>
    Private Sub m_taAdapter_ErrorOccured(ByVal [error] As Tyro.Integ.Domain.Error) Handles m_taAdapter.ErrorOccured

        Select Case m_intTransactionType
            Case TransactionType.Refund, _
                    TransactionType.Sale

                m_frmTransaction.StatusText = [error].ErrorMessage
                m_frmTransaction.StatusType = StatusType.Fail
                m_frmTransaction.StateInTransaction = False
                m_frmTransaction.StateCancelEnabled = True

                m_frmTransaction.CompleteOperation(New TransactionResult( _
                    TransactionStatus.TransactionError, _
                    [error].ErrorMessage))

        End Select

        RaiseEvent TransactionError(Me, _
                                    New TransactionErrorEventArgs( _
                                        m_intTransactionType, _
                                        m_decAmount, _
                                        m_decCashOut, _
                                        [error].ErrorMessage))

    End Sub

    Private Sub m_taAdapter_NewMessage(ByVal message As String) Handles m_taAdapter.NewMessage

        ' Status text is shown only for sales and refunds, because only those have a transaction
        ' form open.
        Select Case m_intTransactionType
            Case TransactionType.Refund, _
                    TransactionType.Sale

                m_frmTransaction.StatusText = message

        End Select


    End Sub

    Private Sub m_taAdapter_QuestionAsked(ByVal question As Tyro.Integ.Domain.Question) Handles m_taAdapter.QuestionAsked

        ' Any earlier question form is closed first, so at most one is open at a time.
        If Not m_frmQuestion Is Nothing Then
            Try
                m_frmQuestion.Close()
                m_frmQuestion.Dispose()
            Catch
            End Try

            m_frmQuestion = Nothing
        End If

        m_frmQuestion = New frmEftposQuestion(question.Text, question.Answers)

        m_frmQuestion.StartPosition = FormStartPosition.Manual
        ' Centres the question over the transaction form, e.g. a form at X=100 and 600 wide with a
        ' 400-wide question gives 100+(600-400)/2 = 200. The centring uses the question form's
        ' size before ClientSize is set below.
        m_frmQuestion.Location = New Point(CInt(m_frmTransaction.Location.X + (m_frmTransaction.Size.Width - m_frmQuestion.Size.Width) / 2), _
                                           CInt(m_frmTransaction.Location.Y + (m_frmTransaction.Size.Height - m_frmQuestion.Size.Height) / 2))

        m_frmQuestion.ClientSize = New Size(442, 166)
        ' Shown modelessly with the transaction form as owner, so it stays above that form while
        ' the modal dialog keeps running.
        m_frmQuestion.Show(m_frmTransaction)

    End Sub

    Private Sub m_frmQuestion_QuestionAnswered(ByVal sender As Object, ByVal e As frmEftposQuestion.EftposQuestionResponseEventArgs) Handles m_frmQuestion.QuestionAnswered

        ' The answer goes to the terminal first; the question form is then closed, and errors from
        ' closing it are ignored.
        m_taAdapter.AnswerQuestion(e.Response)

        Try
            m_frmQuestion.Close()
            m_frmQuestion.Dispose()
        Catch
        End Try

        m_frmQuestion = Nothing

    End Sub

    Private Sub m_taAdapter_TransactionCompleted(ByVal transaction As Tyro.Integ.Domain.Transaction) Handles m_taAdapter.TransactionCompleted

        ' Stored before anything else so the TransactionComplete events below carry the reference
        ' and auth code.
        m_strTransactionReference = transaction.ReferenceNumber
        m_strTransactionAuthNo = transaction.AuthorisationCode

        ' A completion can arrive while a question is still open, so that form is closed here.
        If Not m_frmQuestion Is Nothing Then
            Try
                m_frmQuestion.Close()
                m_frmQuestion.Dispose()
            Catch
            End Try

            m_frmQuestion = Nothing
        End If

        ' REVERSAL_FAILED takes the same path as APPROVED: deferred receipts print and success is
        ' reported.
        If transaction.Result = "APPROVED" _
        Or transaction.Result = "REVERSAL_FAILED" Then

            If m_blnMerchantReceiptNeedsPrinting = True Then
                RaiseEvent PrintReceipt(Me, New PrintReceiptEventArgs( _
                                        ReceiptType.MerchantCopy, _
                                        "MERCHANT COPY" & vbCrLf & vbCrLf & m_strReceiptBaseContent))

            End If

            If m_blnCustomerReceiptNeedsPrinting = True Then

                RaiseEvent PrintReceipt(Me, New PrintReceiptEventArgs( _
                                        ReceiptType.CustomerCopy, _
                                        "CUSTOMER COPY" & vbCrLf & vbCrLf & m_strReceiptBaseContent))

            End If

            If m_decCashOut > 0 Then

                ' "C" formats with the current culture's currency, e.g. 20 shows as "Approved
                ' ($20.00 cash out)" under an en-AU culture.
                m_frmTransaction.StatusText = "Approved (" & m_decCashOut.ToString("C") & " cash out)"
                m_frmTransaction.StatusType = StatusType.Success

            Else

                m_frmTransaction.StatusText = "Approved"
                m_frmTransaction.StatusType = StatusType.Success

            End If

            m_frmTransaction.StateInTransaction = False
            m_frmTransaction.StateCancelEnabled = False

            RaiseEvent TransactionComplete(Me, _
                        New TransactionCompleteEventArgs( _
                            m_intTransactionType, _
                            m_decAmount, _
                            m_decCashOut, _
                            True, _
                            m_strTransactionReference, _
                            m_strTransactionAuthNo))

            ' Pauses one second before completing. Setting DialogResult then closes the modal
            ' dialog, so PerformSale or PerformRefund returns.
            System.Threading.Thread.Sleep(1000)

            m_frmTransaction.CompleteOperation(New TransactionResult(TransactionStatus.Approved))
            m_frmTransaction.DialogResult = DialogResult.OK

        ElseIf transaction.Result = "CANCELLED" Then

            m_frmTransaction.StatusText = transaction.Result

            m_frmTransaction.StatusType = StatusType.Fail

            m_frmTransaction.StateInTransaction = False
            m_frmTransaction.StateCancelEnabled = True

            RaiseEvent TransactionComplete(Me, _
                        New TransactionCompleteEventArgs( _
                            m_intTransactionType, _
                            m_decAmount, _
                            m_decCashOut, _
                            False, _
                            m_strTransactionReference, _
                            m_strTransactionAuthNo))

            m_frmTransaction.CompleteOperation(New TransactionResult(TransactionStatus.Cancelled))

        Else
            m_frmTransaction.StatusText = transaction.Result
            m_frmTransaction.StatusType = StatusType.Fail

            m_frmTransaction.StateInTransaction = False
            m_frmTransaction.StateCancelEnabled = True

            RaiseEvent TransactionComplete(Me, _
                        New TransactionCompleteEventArgs( _
                            m_intTransactionType, _
                            m_decAmount, _
                            m_decCashOut, _
                            False, _
                            m_strTransactionReference, _
                            m_strTransactionAuthNo))

            m_frmTransaction.CompleteOperation(New TransactionResult(TransactionStatus.Declined))

        End If

    End Sub

    ''' <summary>
    ''' During a transaction, Cancel only asks the terminal to cancel, and the outcome arrives later
    ''' through TransactionCompleted or ErrorOccured. Otherwise it closes the dialog.
    ''' </summary>
    Private Sub m_frmTransaction_TransactionCancel() Handles m_frmTransaction.TransactionCancel

        If m_frmTransaction.StateInTransaction Then

            m_taAdapter.AttemptCancel()

        Else

            m_frmTransaction.DialogResult = DialogResult.Cancel

        End If
    End Sub

    Private Sub m_frmTransaction_TransactionStart(ByVal decAmount As Decimal, ByVal decCashOut As Decimal) Handles m_frmTransaction.TransactionStart

        ' The form's amounts replace the stored ones here, before the begin event is raised.
        m_decAmount = decAmount
        m_decCashOut = decCashOut

        m_frmTransaction.StatusText = ""
        m_frmTransaction.StatusType = StatusType.Normal

        Select Case m_intTransactionType

            Case TransactionType.Sale

                m_frmTransaction.StateInTransaction = True
                m_frmTransaction.StateCancelEnabled = True

                RaiseEvent TransactionBegin(Me, _
                    New TransactionBeginEventArgs(m_intTransactionType, _
                        m_decAmount, m_decCashOut))

                ' Amounts go to the terminal in cents, truncated by Int, e.g. 50.00 and 20.00
                ' become 5000 and 2000, while 12.345 becomes 1234.
                m_taAdapter.Purchase( _
                    CInt(Int(m_decAmount * 100)), CInt(Int(m_decCashOut * 100)))


            Case TransactionType.Refund

                m_frmTransaction.StateInTransaction = True
                m_frmTransaction.StateCancelEnabled = True

                RaiseEvent TransactionBegin(Me, _
                    New TransactionBeginEventArgs(m_intTransactionType, _
                        m_decAmount, m_decCashOut))

                ' A refund has no separate cash argument, so the cash value is added to the refund
                ' amount, e.g. 30.00 plus 10.00 gives 3000 + 1000 = 4000 cents.
                m_taAdapter.Refund( _
                    CInt(Int(decAmount * 100) + Int(m_decCashOut * 100)))

        End Select

    End Sub

    ''' <summary>
    ''' Nothing is sent to the terminal; the settlement dialog is just completed as cancelled and
    ''' closed.
    ''' </summary>
    Private Sub m_frmSettle_TransactionCancel() Handles m_frmSettle.TransactionCancel

        m_frmSettle.CompleteOperation(New TransactionResult(TransactionStatus.Cancelled))
        m_frmSettle.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub m_frmSettle_TransactionStart() Handles m_frmSettle.TransactionStart

        m_frmSettle.StatusText = "Settlement in progress..."
        m_frmSettle.StatusType = StatusType.Normal

        m_frmSettle.StateCancelEnabled = False
        ' Cancel is disabled because ManuallySettle runs synchronously in this handler and returns
        ' only when settlement ends.
        m_frmSettle.StateInTransaction = True

        Dim rtsSettleResult As Tyro.Integ.Domain.ISettlementResult
        rtsSettleResult = m_taAdapterSettle.ManuallySettle()

        m_frmSettle.StateInTransaction = False
        m_frmSettle.StateCancelEnabled = True

        ' On error the dialog stays open with Cancel re-enabled, so the user closes it after
        ' reading the message; on success it closes itself after a one-second pause.
        If rtsSettleResult.ErrorOccurred() Then

            m_frmSettle.StatusType = StatusType.Fail
            m_frmSettle.StatusText = rtsSettleResult.GetError().GetErrorMessage()
            m_frmSettle.CompleteOperation(New TransactionResult(TransactionStatus.TransactionError, m_frmSettle.StatusText))

        Else
            m_frmSettle.StatusType = StatusType.Success
            m_frmSettle.StatusText = rtsSettleResult.GetMessage()

            System.Threading.Thread.Sleep(1000)
            m_frmSettle.CompleteOperation(New TransactionResult(TransactionStatus.Approved))
            m_frmSettle.DialogResult = DialogResult.OK

        End If


    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' ShowDialog blocks until the form closes, and all terminal interaction happens in the
    ''' handlers meanwhile. decCashIn is passed in the form's cash-out position, and decRefundAmount
    ''' fills both amount positions.
    ''' </summary>
    Public Function PerformRefund(ByVal owner As IWin32Window, _
            ByVal decRefundAmount As Decimal, ByVal decCashIn As Decimal) As TransactionResult Implements IEftposProvider.PerformRefund

        m_intTransactionType = TransactionType.Refund

        m_strTransactionReference = ""
        m_strTransactionAuthNo = ""

        m_frmTransaction = New frmEftposTransaction(m_strPrompt, _
            m_blnAllowAmount, decRefundAmount, decRefundAmount, _
            m_blnAllowCashOut, m_decMaxCashOut, decCashIn)

        m_frmTransaction.ShowDialog(owner)

        ' Result must be read before Close and Dispose, since the form is released immediately
        ' after.
        Dim trsResult As TransactionResult = m_frmTransaction.Result

        m_frmTransaction.Close()
        m_frmTransaction.Dispose()

        m_frmTransaction = Nothing

        Return trsResult
    End Function

    Public Function PerformSale(ByVal owner As IWin32Window, _
            ByVal decSaleAmount As Decimal, ByVal decCashOut As Decimal) As TransactionResult Implements IEftposProvider.PerformSale

        m_intTransactionType = TransactionType.Sale

        m_strTransactionReference = ""
        m_strTransactionAuthNo = ""

        ' The sale amount fills both amount positions of the form; MaxAmount is not passed.
        m_frmTransaction = New frmEftposTransaction(m_strPrompt, _
            m_blnAllowAmount, decSaleAmount, decSaleAmount, _
            m_blnAllowCashOut, m_decMaxCashOut, decCashOut)

        m_frmTransaction.ShowDialog(owner)

        Dim trsResult As TransactionResult = m_frmTransaction.Result

        m_frmTransaction.Close()
        m_frmTransaction.Dispose()

        m_frmTransaction = Nothing

        Return trsResult
    End Function

    Public Function PerformSettlement(ByVal owner As IWin32Window) As TransactionResult Implements IEftposProvider.PerformSettlement

        m_intTransactionType = TransactionType.Settlement

        m_strTransactionReference = ""
        m_strTransactionAuthNo = ""
        ' The prompt field is overwritten here, and that value is also used by later sales and
        ' refunds until Prompt is set again.
        m_strPrompt = "Ready to settle"

        m_frmSettle = New frmEftposSettle(m_strPrompt)

        m_frmSettle.ShowDialog(owner)

        Dim trsResult As TransactionResult = m_frmSettle.Result

        m_frmSettle.Close()
        m_frmSettle.Dispose()

        m_frmSettle = Nothing

        Return trsResult


    End Function

    ''' <summary>
    ''' Returns Cancelled without contacting the terminal; only the reference and auth code are
    ''' cleared.
    ''' </summary>
    Public Function PerformPowerFail(ByVal owner As IWin32Window, ByVal strLastTransactionRef As String) As TransactionResult Implements IEftposProvider.PerformPowerFail

        m_strTransactionReference = ""
        m_strTransactionAuthNo = ""

        'not supported by TYRO Integ
        Return New TransactionResult(TransactionStatus.Cancelled)

    End Function

    ''' <summary>
    ''' Has no effect for this provider.
    ''' </summary>
    Public Sub ShowControlPanel(ByVal owner As IWin32Window) Implements IEftposProvider.ShowControlPanel

        'nothing to do here

    End Sub

#End Region

End Class

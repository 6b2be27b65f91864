''' <summary>
''' Runs card-terminal operations (sale, refund, settlement with a terminal test, and power-fail
''' recovery) through a hidden terminal form, showing one modal dialog per operation and turning the
''' terminal form's events into this class's events and dialog updates. Each Perform method stores
''' the operation in m_intTransactionType, creates its dialog, blocks in ShowDialog, then reads the
''' dialog's Result, disposes the dialog and sets its field back to Nothing. While a dialog is open,
''' its start and cancel events call into the terminal form. The terminal form's begin, message,
''' question, complete and error events are routed back to the dialog that matches the stored type
''' or the event's own type. Because the handlers reach dialogs through fields, each terminal event
''' acts on whichever dialog the current Perform call has open. Dispose closes any open dialog and
''' then the terminal form.
''' </summary>
Public Class clsEftposProviderPCEFTPOS
    Implements IEftposProvider, IDisposable

    Public Event PrintReceipt(ByVal sender As Object, ByVal e As PrintReceiptEventArgs) Implements IEftposProvider.PrintReceipt
    Public Event TransactionBegin(ByVal sender As Object, ByVal e As TransactionBeginEventArgs) Implements IEftposProvider.TransactionBegin
    Public Event TransactionComplete(ByVal sender As Object, ByVal e As TransactionCompleteEventArgs) Implements IEftposProvider.TransactionComplete
    Public Event TransactionError(ByVal sender As Object, ByVal e As TransactionErrorEventArgs) Implements IEftposProvider.TransactionError

    ''' <summary>
    ''' Copied into every sale and refund dialog when it is created, so a change made while a dialog
    ''' is open only affects the next operation.
    ''' </summary>
    Private m_blnAllowAmount As Boolean = True
    Private m_decMaxAmount As Decimal
    ''' <summary>
    ''' Set from the dialog's entered figures when a sale or refund starts, then overwritten with
    ''' the terminal's figures when it completes, so after a completed operation Amount and CashOut
    ''' hold what the terminal reported.
    ''' </summary>
    Private m_decAmount As Decimal
    Private m_blnAllowCashOut As Boolean = False
    ''' <summary>
    ''' Cash-out limit passed to each sale and refund dialog; it starts at 1000 and can be set to
    ''' any value of zero or more.
    ''' </summary>
    Private m_decMaxCashOut As Decimal = 1000
    Private m_decCashOut As Decimal
    Private m_strPrompt As String
    ''' <summary>
    ''' Reference and auth number are cleared when the terminal reports a transaction begin and when
    ''' a settlement starts, and are filled from each completion. PerformPowerFail overwrites the
    ''' reference with the caller's value so the recovery check can use it.
    ''' </summary>
    Private m_strTransactionReference As String = ""
    Private m_strTransactionAuthNo As String = ""
    ''' <summary>
    ''' The operation in progress. It is set before each dialog opens and selects the dialog that
    ''' receives messages, questions and completions. It is never cleared, so it keeps its last
    ''' value between calls, which LastTransactionType exposes.
    ''' </summary>
    Private m_intTransactionType As BradaNor.TransactionType

    ''' <summary>
    ''' The terminal form lives as long as this object. The dialogs below are created for one
    ''' Perform call each and are set to Nothing when that call ends.
    ''' </summary>
    Private WithEvents m_objPCEFTPOS As frmPCEFTPOS
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to each new dialog as it is assigned to the
    ''' field and detach when the field is cleared.
    ''' </summary>
    Private WithEvents m_frmTransaction As frmEftposTransaction
    Private WithEvents m_frmSettle As frmEftposSettle
    Private WithEvents m_frmQuestion As frmEftposQuestion
    Private WithEvents m_frmPowerFail As frmEftposPowerFail

#Region "Interface"

    Public Property AllowAmount() As Boolean Implements BradaNor.IEftposProvider.AllowAmount
        Get
            Return m_blnAllowAmount
        End Get
        Set(ByVal value As Boolean)
            m_blnAllowAmount = value
        End Set
    End Property

    Public Property MaxAmount() As Decimal Implements BradaNor.IEftposProvider.MaxAmount
        Get
            Return m_decMaxAmount
        End Get
        Set(ByVal value As Decimal)
            ' Zero is accepted; only a negative value throws.
            If value < 0 Then Throw New ArgumentOutOfRangeException("MaxAmount", value, "MaxAmount must be a positive value.")
            m_decMaxAmount = value
        End Set
    End Property

    Public ReadOnly Property Amount() As Decimal Implements BradaNor.IEftposProvider.Amount
        Get
            Return m_decAmount
        End Get
    End Property

    Public Property AllowCashOut() As Boolean Implements BradaNor.IEftposProvider.AllowCashOut
        Get
            Return m_blnAllowCashOut
        End Get
        Set(ByVal value As Boolean)
            m_blnAllowCashOut = value
        End Set
    End Property

    Public Property MaxCashOut() As Decimal Implements BradaNor.IEftposProvider.MaxCashOut
        Get
            Return m_decMaxCashOut
        End Get
        Set(ByVal value As Decimal)
            ' Zero is accepted; only a negative value throws.
            If value < 0 Then Throw New ArgumentOutOfRangeException("MaxCashOut must be a positive value.")
            m_decMaxCashOut = value
        End Set
    End Property

    Public ReadOnly Property CashOut() As Decimal Implements BradaNor.IEftposProvider.CashOut
        Get
            Return m_decCashOut
        End Get
    End Property

    Public Property Prompt() As String Implements BradaNor.IEftposProvider.Prompt
        Get
            Return m_strPrompt
        End Get
        Set(ByVal value As String)
            ' Nothing is rejected. PerformSettlement replaces the prompt with its own wait text,
            ' so a prompt set before a settlement is not what later sales and refunds show.
            If value Is Nothing Then Throw New ArgumentNullException("Prompt")
            m_strPrompt = value
        End Set
    End Property

    Public ReadOnly Property TransactionReference() As String Implements BradaNor.IEftposProvider.TransactionReference
        Get
            Return m_strTransactionReference
        End Get
    End Property

    Public ReadOnly Property TransactionAuth() As String Implements BradaNor.IEftposProvider.TransactionAuth
        Get
            Return m_strTransactionAuthNo
        End Get
    End Property

    ''' <summary>
    ''' Reflects the most recent Perform call or completion; it is not reset when a call ends.
    ''' </summary>
    Public ReadOnly Property LastTransactionType() As BradaNor.TransactionType Implements BradaNor.IEftposProvider.LastTransactionType
        Get
            Return m_intTransactionType
        End Get
    End Property

#End Region

    Private m_blnDisposed As Boolean
    ''' <summary>
    ''' The flag makes repeated calls skip the cleanup, so forms are closed at most once per
    ''' instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If m_blnDisposed = False Then
            m_blnDisposed = True
            Destructor()
        End If
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The terminal form is created once here and kept until Dispose, so all operations on this
    ''' provider share one terminal connection form.
    ''' </summary>
    Public Sub New()
        m_objPCEFTPOS = New frmPCEFTPOS()
        ' The form's handle is made without showing the form (CreateControl alone makes none for a
        ' form that is not visible), so the terminal form can raise events and BeginInvoke before
        ' any dialog is open.
        m_objPCEFTPOS.CreateControl()
        Dim hWnd As IntPtr = m_objPCEFTPOS.Handle
    End Sub

    ''' <summary>
    ''' Dialogs are closed before the terminal form. Each form has its own Try, so a failure on one
    ''' form does not stop the rest from being closed. A field is cleared only when its Close and
    ''' Dispose succeed.
    ''' </summary>
    Private Sub Destructor()
        If m_frmQuestion IsNot Nothing Then
            Try
                m_frmQuestion.Close()
                m_frmQuestion.Dispose()
                m_frmQuestion = Nothing
            Catch
            End Try
        End If
        If m_frmTransaction IsNot Nothing Then
            Try
                m_frmTransaction.Close()
                m_frmTransaction.Dispose()
                m_frmTransaction = Nothing
            Catch
            End Try
        End If
        If m_frmSettle IsNot Nothing Then
            Try
                m_frmSettle.Close()
                m_frmSettle.Dispose()
                m_frmSettle = Nothing
            Catch
            End Try
        End If
        If m_frmPowerFail IsNot Nothing Then
            Try
                m_frmPowerFail.Close()
                m_frmPowerFail.Dispose()
                m_frmPowerFail = Nothing
            Catch
            End Try
        End If
        If m_objPCEFTPOS IsNot Nothing Then
            Try
                m_objPCEFTPOS.Close()
                m_objPCEFTPOS.Dispose()
                m_objPCEFTPOS = Nothing
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Passes the terminal's receipt request straight to callers, with this provider as the sender.
    ''' </summary>
    Private Sub m_objPCEFTPOS_PrintReceipt(ByVal sender As Object, ByVal e As BradaNor.PrintReceiptEventArgs) Handles m_objPCEFTPOS.PrintReceipt
        Log.Write("clsEftposProviderPCEFTPOS", "PrintReceipt(" & e.Type.ToString & ")")
        RaiseEvent PrintReceipt(Me, e)
    End Sub

    ''' <summary>
    ''' Branches on the event's own type. Sale and refund use the transaction dialog, while
    ''' settlement and test-terminal both use the settle dialog. Earlier reference and auth values
    ''' are cleared first so they cannot be read as belonging to the new transaction. A type with no
    ''' case here is only logged and raised.
    ''' </summary>
    Private Sub m_objPCEFTPOS_TransactionBegin(ByVal sender As Object, ByVal e As BradaNor.TransactionBeginEventArgs) Handles m_objPCEFTPOS.TransactionBegin
        m_strTransactionReference = ""
        m_strTransactionAuthNo = ""
        Select Case e.Type
            Case TransactionType.Sale, TransactionType.Refund
                Me.m_frmTransaction.StateInTransaction = True
                Me.m_frmTransaction.StateCancelEnabled = True
            Case TransactionType.Settlement
                Me.m_frmSettle.StateInTransaction = True
                Me.m_frmSettle.StateCancelEnabled = True
            Case TransactionType.TestTerminal
                Me.m_frmSettle.StateInTransaction = True
                Me.m_frmSettle.StateCancelEnabled = True
        End Select
        Log.Write("clsEftposProviderPCEFTPOS", "TransactionBegin(" & e.Type.ToString & ")")
        RaiseEvent TransactionBegin(Me, e)
    End Sub

    ''' <summary>
    ''' Stores the terminal's figures and then branches on the stored operation type, not e.Type,
    ''' after which e.Type becomes the stored type. A following message or question is therefore
    ''' routed by the type the terminal reported.
    ''' </summary>
    Private Sub m_objPCEFTPOS_TransactionComplete(ByVal sender As Object, ByVal e As BradaNor.TransactionCompleteEventArgs) Handles m_objPCEFTPOS.TransactionComplete
        m_decAmount = e.Amount
        m_decCashOut = e.CashOut
        m_strTransactionReference = e.Reference
        m_strTransactionAuthNo = e.AuthNo
        Select Case m_intTransactionType
            Case TransactionType.Sale, TransactionType.Refund
                m_intTransactionType = e.Type
                ' Success shows approval, raises the event, then waits one second on the calling
                ' thread before completing the dialog and setting DialogResult OK, which ends
                ' ShowDialog in PerformSale or PerformRefund.
                If e.Success = True Then
                    If e.CashOut > 0 Then
                        ' The cash out is formatted as currency for the current culture. For
                        ' example, 20 under an en-US culture gives "Approved ($20.00 cash out)".
                        m_frmTransaction.StatusText = "Approved (" & m_decCashOut.ToString("C") & " cash out)"
                        m_frmTransaction.StatusType = BradaNor.StatusType.Success
                    Else
                        m_frmTransaction.StatusText = "Approved"
                        m_frmTransaction.StatusType = BradaNor.StatusType.Success
                    End If
                    m_frmTransaction.StateInTransaction = False
                    m_frmTransaction.StateCancelEnabled = False
                    Log.Write("clsEftposProviderPCEFTPOS", "TransactionComplete(" & e.Type.ToString & ", " & e.Success.ToString & ")")
                    RaiseEvent TransactionComplete(Me, e)
                    System.Threading.Thread.Sleep(1000)
                    m_frmTransaction.CompleteOperation(New TransactionResult(BradaNor.TransactionStatus.Approved))
                    m_frmTransaction.DialogResult = System.Windows.Forms.DialogResult.OK
                Else
                    ' On decline the status text keeps the last terminal message. The dialog stays
                    ' open with Cancel enabled and out of transaction, so Cancel takes the
                    ' close-window branch of m_frmTransaction_TransactionCancel.
                    m_frmTransaction.StatusType = BradaNor.StatusType.Fail
                    m_frmTransaction.StateInTransaction = False
                    m_frmTransaction.StateCancelEnabled = True
                    m_frmTransaction.CompleteOperation(New BradaNor.TransactionResult(BradaNor.TransactionStatus.Declined))
                    Log.Write("clsEftposProviderPCEFTPOS", "TransactionComplete(" & e.Type.ToString & ", " & e.Success.ToString & ")")
                    RaiseEvent TransactionComplete(Me, e)
                End If
            Case BradaNor.TransactionType.Settlement
                m_intTransactionType = e.Type
                ' Settlement follows the same pattern as a sale. Success completes and closes the
                ' settle dialog after the one-second wait, and a decline leaves it open for the
                ' user to cancel.
                If e.Success = True Then
                    m_frmSettle.StatusType = BradaNor.StatusType.Success
                    m_frmSettle.StateInTransaction = False
                    m_frmSettle.StateCancelEnabled = False
                    Log.Write("clsEftposProviderPCEFTPOS", "TransactionComplete(" & e.Type.ToString & ", " & e.Success.ToString & ")")
                    RaiseEvent TransactionComplete(Me, e)
                    System.Threading.Thread.Sleep(1000)
                    m_frmSettle.CompleteOperation(New BradaNor.TransactionResult(BradaNor.TransactionStatus.Approved))
                    m_frmSettle.DialogResult = System.Windows.Forms.DialogResult.OK
                Else
                    m_frmSettle.StatusType = BradaNor.StatusType.Fail
                    m_frmSettle.StateInTransaction = False
                    m_frmSettle.StateCancelEnabled = True
                    m_frmSettle.CompleteOperation(New BradaNor.TransactionResult(BradaNor.TransactionStatus.Declined))
                    Log.Write("clsEftposProviderPCEFTPOS", "TransactionComplete(" & e.Type.ToString & ", " & e.Success.ToString & ")")
                    RaiseEvent TransactionComplete(Me, e)
                End If
            Case BradaNor.TransactionType.TestTerminal
                m_intTransactionType = e.Type
                ' A successful terminal test only updates the settle dialog and logs. It raises no
                ' event and does not complete or close the dialog, so the dialog stays open.
                If e.Success = True Then
                    m_frmSettle.StatusType = BradaNor.StatusType.Success
                    m_frmSettle.StateInTransaction = False
                    m_frmSettle.StateCancelEnabled = False
                    Log.Write("clsEftposProviderPCEFTPOS", "TransactionComplete(" & e.Type.ToString & ", " & e.Success.ToString & ")")
                Else
                    m_frmSettle.StatusType = BradaNor.StatusType.Fail
                    m_frmSettle.StateInTransaction = False
                    m_frmSettle.StateCancelEnabled = True
                    m_frmSettle.CompleteOperation(New BradaNor.TransactionResult(BradaNor.TransactionStatus.Declined))
                    Log.Write("clsEftposProviderPCEFTPOS", "TransactionComplete(" & e.Type.ToString & ", " & e.Success.ToString & ")")
                    RaiseEvent TransactionComplete(Me, e)
                End If
            ' Unlike the other types, power-fail recovery closes its dialog on both outcomes after
            ' the one-second wait: OK when the last transaction was approved, Cancel when it was
            ' declined.
            Case BradaNor.TransactionType.PowerFail
                m_intTransactionType = e.Type
                If e.Success = True Then
                    If e.CashOut > 0 Then
                        m_frmPowerFail.StatusText = "Approved (" & m_decCashOut.ToString("C") & " cash out)"
                        m_frmPowerFail.StatusType = BradaNor.StatusType.Success
                    Else
                        m_frmPowerFail.StatusText = "Approved"
                        m_frmPowerFail.StatusType = BradaNor.StatusType.Success
                    End If
                    Log.Write("clsEftposProviderPCEFTPOS", "TransactionComplete(" & e.Type.ToString & ", " & e.Success.ToString & ")")
                    RaiseEvent TransactionComplete(Me, e)
                    System.Threading.Thread.Sleep(1000)
                    m_frmPowerFail.CompleteOperation(New BradaNor.TransactionResult(BradaNor.TransactionStatus.Approved))
                    m_frmPowerFail.DialogResult = System.Windows.Forms.DialogResult.OK
                Else
                    m_frmPowerFail.StatusText = "Declined"
                    m_frmPowerFail.StatusType = BradaNor.StatusType.Fail
                    Log.Write("clsEftposProviderPCEFTPOS", "TransactionComplete(" & e.Type.ToString & ", " & e.Success.ToString & ")")
                    RaiseEvent TransactionComplete(Me, e)
                    System.Threading.Thread.Sleep(1000)
                    m_frmPowerFail.CompleteOperation(New BradaNor.TransactionResult(BradaNor.TransactionStatus.Declined))
                    m_frmPowerFail.DialogResult = System.Windows.Forms.DialogResult.Cancel
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Errors branch on the event's own type. Each listed case except power-fail shows the text,
    ''' marks failure, leaves Cancel enabled and completes the dialog with a TransactionError result
    ''' carrying the text.
    ''' </summary>
    Private Sub m_objPCEFTPOS_TransactionError(ByVal sender As Object, ByVal e As BradaNor.TransactionErrorEventArgs) Handles m_objPCEFTPOS.TransactionError
        Select Case e.Type
            Case TransactionType.Sale, TransactionType.Refund
                m_frmTransaction.StatusText = e.ErrorText
                m_frmTransaction.StatusType = BradaNor.StatusType.Fail
                m_frmTransaction.StateInTransaction = False
                m_frmTransaction.StateCancelEnabled = True
                m_frmTransaction.CompleteOperation(New TransactionResult(TransactionStatus.TransactionError, e.ErrorText))
                Log.Write("clsEftposProviderPCEFTPOS", "TransactionError(" & e.Type.ToString & ", " & Log.Null(e.ErrorText) & ")")
                RaiseEvent TransactionError(Me, e)
            Case TransactionType.Settlement
                m_frmSettle.StatusText = e.ErrorText
                m_frmSettle.StatusType = BradaNor.StatusType.Fail
                m_frmSettle.StateInTransaction = False
                m_frmSettle.StateCancelEnabled = True
                m_frmSettle.CompleteOperation(New TransactionResult(TransactionStatus.TransactionError, e.ErrorText))
                Log.Write("clsEftposProviderPCEFTPOS", "TransactionError(" & e.Type.ToString & ", " & Log.Null(e.ErrorText) & ")")
                RaiseEvent TransactionError(Me, e)
            Case TransactionType.TestTerminal
                ' Nothing or empty error text is replaced only for display; the completed result
                ' still carries the original text.
                If String.IsNullOrEmpty(e.ErrorText) Then
                    m_frmSettle.StatusText = "Terminal test failed"
                Else
                    m_frmSettle.StatusText = e.ErrorText
                End If
                m_frmSettle.StatusType = BradaNor.StatusType.Fail
                m_frmSettle.StateInTransaction = False
                m_frmSettle.StateCancelEnabled = True
                m_frmSettle.CompleteOperation(New TransactionResult(TransactionStatus.TransactionError, e.ErrorText))
                Log.Write("clsEftposProviderPCEFTPOS", "TransactionError(" & e.Type.ToString & ", " & Log.Null(e.ErrorText) & ")")
                RaiseEvent TransactionError(Me, e)
            ' A power-fail error only updates the dialog. It raises no event and does not complete
            ' the dialog, so the dialog stays open until its Cancel handler closes it.
            Case TransactionType.PowerFail
                m_frmPowerFail.StateInTransaction = False
                m_frmPowerFail.StateCancelEnabled = True
                m_frmPowerFail.StatusText = e.ErrorText
                m_frmPowerFail.StatusType = BradaNor.StatusType.Fail
        End Select
    End Sub

    ''' <summary>
    ''' Terminal display messages go to the dialog for the stored type. A type with no case here
    ''' drops the message.
    ''' </summary>
    Private Sub m_objPCEFTPOS_MessageUpdated(ByVal sender As Object, ByVal e As BradaNor.MessageUpdatedEventArgs) Handles m_objPCEFTPOS.MessageUpdated
        Select Case m_intTransactionType
            Case TransactionType.Sale, TransactionType.Refund
                m_frmTransaction.StatusText = e.Message
            Case TransactionType.Settlement
                m_frmSettle.StatusText = e.Message
            Case TransactionType.TestTerminal
                m_frmSettle.StatusText = e.Message
            Case TransactionType.PowerFail
                m_frmPowerFail.StatusText = e.Message
        End Select
    End Sub

    ''' <summary>
    ''' A new question form is made for each question and replaces the field. It is shown
    ''' modelessly, so this handler returns at once and the answer arrives later through
    ''' m_frmQuestion_QuestionAnswered.
    ''' </summary>
    Private Sub m_objPCEFTPOS_QuestionAsked(ByVal sender As Object, ByVal e As BradaNor.QuestionAskedEventArgs) Handles m_objPCEFTPOS.QuestionAsked
        m_frmQuestion = New frmEftposQuestion(e.Question, e.Responses)

        m_frmQuestion.StartPosition = Windows.Forms.FormStartPosition.Manual
        ' The position centres the question over the open dialog using the size from before
        ' ClientSize is set. For example, X = 100, parent width 601 and question width 400 give
        ' 100 + 100.5, and CInt rounds that half to even, giving 200.
        Dim frmParent As System.Windows.Forms.Form = m_frmTransaction
        If frmParent Is Nothing Then frmParent = m_frmSettle
        If frmParent Is Nothing Then frmParent = m_frmPowerFail
        If frmParent IsNot Nothing Then
            m_frmQuestion.Location = New System.Drawing.Point(CInt(frmParent.Location.X + ((frmParent.Size.Width - m_frmQuestion.Size.Width) / 2)), CInt(frmParent.Location.Y + ((frmParent.Size.Height - m_frmQuestion.Size.Height) / 2)))
        End If
        m_frmQuestion.ClientSize = New System.Drawing.Size(442, 166)

        ' The owner keeps the question above the dialog for the stored type; with no matching case
        ' the question is shown without an owner.
        Select Case m_intTransactionType
            Case TransactionType.Sale, TransactionType.Refund
                m_frmQuestion.Show(m_frmTransaction)
            Case TransactionType.Settlement
                m_frmQuestion.Show(m_frmSettle)
            Case TransactionType.TestTerminal
                m_frmQuestion.Show(m_frmSettle)
            Case TransactionType.PowerFail
                m_frmQuestion.Show(m_frmPowerFail)
            Case Else
                m_frmQuestion.Show()
        End Select
    End Sub

    ''' <summary>
    ''' Marks the terminal check as done. A Cancel on the settle dialog now takes its close-window
    ''' branch instead of cancelling at the terminal.
    ''' </summary>
    Private Sub m_objPCEFTPOS_SettlementReady() Handles m_objPCEFTPOS.SettlementReady
        m_frmSettle.StateInTransaction = False
        m_frmSettle.StatusText = "Ready to settle"
    End Sub

    ''' <summary>
    ''' The answer is passed to the terminal before the form is closed. Close errors are ignored and
    ''' the field is cleared in either case.
    ''' </summary>
    Private Sub m_frmQuestion_QuestionAnswered(ByVal sender As Object, ByVal e As BradaNor.frmEftposQuestion.EftposQuestionResponseEventArgs) Handles m_frmQuestion.QuestionAnswered
        m_objPCEFTPOS.AnswerQuestion(e.Response)
        Try
            m_frmQuestion.Close()
            m_frmQuestion.Dispose()
        Catch
        End Try
        m_frmQuestion = Nothing
    End Sub

    ''' <summary>
    ''' During a transaction, Cancel asks the terminal to stop and records a Cancelled result but
    ''' leaves the dialog open. Outside a transaction it closes the dialog, ending ShowDialog.
    ''' </summary>
    Private Sub m_frmTransaction_TransactionCancel() Handles m_frmTransaction.TransactionCancel
        If m_frmTransaction.StateInTransaction Then
            m_objPCEFTPOS.CancelTransaction()
            m_frmTransaction.CompleteOperation(New TransactionResult(TransactionStatus.Cancelled))
        Else
            m_frmTransaction.DialogResult = System.Windows.Forms.DialogResult.Cancel    'just close the window
        End If
    End Sub

    ''' <summary>
    ''' Called when the dialog starts a transaction. It records the entered amounts, clears any
    ''' earlier status, then starts a sale or refund at the terminal by the stored type. Any other
    ''' stored type records the amounts but starts nothing.
    ''' </summary>
    Private Sub m_frmTransaction_TransactionStart(ByVal decAmount As Decimal, ByVal decCashOut As Decimal) Handles m_frmTransaction.TransactionStart
        m_decAmount = decAmount
        m_decCashOut = decCashOut
        m_frmTransaction.StatusText = ""
        m_frmTransaction.StatusType = BradaNor.StatusType.Normal
        Select Case m_intTransactionType
            Case TransactionType.Sale
                m_frmTransaction.StateInTransaction = True
                m_frmTransaction.StateCancelEnabled = True
                m_objPCEFTPOS.BeginSale(decAmount, decCashOut)
            Case TransactionType.Refund
                m_frmTransaction.StateInTransaction = True
                m_frmTransaction.StateCancelEnabled = True
                m_objPCEFTPOS.BeginRefund(m_decAmount, m_decCashOut)
        End Select
    End Sub

    ''' <summary>
    ''' Same rule as the transaction dialog: cancel at the terminal while in a transaction,
    ''' otherwise close the dialog.
    ''' </summary>
    Private Sub m_frmSettle_TransactionCancel() Handles m_frmSettle.TransactionCancel
        If m_frmSettle.StateInTransaction Then
            m_objPCEFTPOS.CancelTransaction()
            m_frmSettle.CompleteOperation(New TransactionResult(TransactionStatus.Cancelled))
        Else
            m_frmSettle.DialogResult = System.Windows.Forms.DialogResult.Cancel    'just close the window
        End If
    End Sub

    ''' <summary>
    ''' Cancel is not enabled here; TransactionBegin enables it when the terminal reports that the
    ''' settlement has begun.
    ''' </summary>
    Private Sub m_frmSettle_TransactionStart() Handles m_frmSettle.TransactionStart
        m_frmSettle.StateInTransaction = True
        m_objPCEFTPOS.DoSettlement("S")
    End Sub

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Starts the recovery check with the reference stored by PerformPowerFail. Cancel stays
    ''' disabled while the terminal is queried.
    ''' </summary>
    Private Sub m_frmPowerFail_TransactionStart() Handles m_frmPowerFail.TransactionStart
#Enable Warning IDE1006 ' Naming Styles
        m_intTransactionType = BradaNor.TransactionType.PowerFail
        m_frmPowerFail.StateInTransaction = True
        m_frmPowerFail.StateCancelEnabled = False
        m_frmPowerFail.StatusText = "Checking last transaction..."
        m_frmPowerFail.StatusType = BradaNor.StatusType.Normal
        m_objPCEFTPOS.CheckPowerFail(m_strTransactionReference)
    End Sub

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Closes the dialog with a Cancelled result whether or not a check is running; it does not
    ''' call CancelTransaction on the terminal.
    ''' </summary>
    Private Sub m_frmPowerFail_TransactionCancel() Handles m_frmPowerFail.TransactionCancel
#Enable Warning IDE1006 ' Naming Styles
        m_frmPowerFail.CompleteOperation(New TransactionResult(TransactionStatus.Cancelled))
        m_frmPowerFail.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

#Region "Interface"

    ''' <summary>
    ''' The refund amount is passed in two argument positions of the dialog's constructor, followed
    ''' by the current cash-out settings. ShowDialog blocks until a handler sets DialogResult.
    ''' Result is read afterwards and may be Nothing if the dialog closed before any completion,
    ''' which the log records as &lt;parent_null&gt;.
    ''' </summary>
    Public Function PerformRefund(owner As System.Windows.Forms.IWin32Window, decRefundAmount As Decimal, decCashIn As Decimal) As TransactionResult _
    Implements IEftposProvider.PerformRefund
        Log.Write("clsEftposProviderPCEFTPOS", "PerformRefund")
        m_intTransactionType = BradaNor.TransactionType.Refund
        m_frmTransaction = New frmEftposTransaction(m_strPrompt, m_blnAllowAmount, decRefundAmount, decRefundAmount, m_blnAllowCashOut, m_decMaxCashOut, decCashIn)
        m_frmTransaction.ShowDialog(owner)
        Dim objResult As BradaNor.TransactionResult = m_frmTransaction.Result
        m_frmTransaction.Close()
        m_frmTransaction.Dispose()
        m_frmTransaction = Nothing
        If objResult IsNot Nothing Then
            Log.Write("clsEftposProviderPCEFTPOS", "PerformRefund(" & objResult.Result.ToString & ") done")
        Else
            Log.Write("clsEftposProviderPCEFTPOS", "PerformRefund(<parent_null>) done")
        End If
        Return objResult
    End Function

    ''' <summary>
    ''' Follows the same flow as PerformRefund, with the sale type and the caller's sale amount and
    ''' cash out.
    ''' </summary>
    Public Function PerformSale(owner As System.Windows.Forms.IWin32Window, decSaleAmount As Decimal, decCashOut As Decimal) As TransactionResult _
    Implements IEftposProvider.PerformSale
        Log.Write("clsEftposProviderPCEFTPOS", "PerformSale")
        m_intTransactionType = BradaNor.TransactionType.Sale
        m_frmTransaction = New frmEftposTransaction(m_strPrompt, m_blnAllowAmount, decSaleAmount, decSaleAmount, m_blnAllowCashOut, m_decMaxCashOut, decCashOut)
        m_frmTransaction.ShowDialog(owner)
        m_frmTransaction.Close()
        Dim objResult As BradaNor.TransactionResult = m_frmTransaction.Result
        m_frmTransaction.Dispose()
        m_frmTransaction = Nothing
        If objResult IsNot Nothing Then
            Log.Write("clsEftposProviderPCEFTPOS", "PerformSale(" & objResult.Result.ToString & ") done")
        Else
            Log.Write("clsEftposProviderPCEFTPOS", "PerformSale(<parent_null>) done")
        End If
        Return objResult
    End Function

    ''' <summary>
    ''' The terminal test is started before the dialog is shown, so terminal events can reach
    ''' m_frmSettle before ShowDialog runs. This is why the dialog is created and put into
    ''' transaction state first. The fixed wait prompt replaces m_strPrompt for later calls as well.
    ''' </summary>
    Public Function PerformSettlement(owner As System.Windows.Forms.IWin32Window) As TransactionResult _
    Implements IEftposProvider.PerformSettlement
        Log.Write("clsEftposProviderPCEFTPOS", "PerformSettlement")
        m_intTransactionType = BradaNor.TransactionType.Settlement
        m_strTransactionReference = ""
        m_strTransactionAuthNo = ""
        m_strPrompt = "Please wait..."
        Log.Write("clsEftposProviderPCEFTPOS(PerformSettlement)", "New frmEftposSettle")
        m_frmSettle = New frmEftposSettle(m_strPrompt)
        m_frmSettle.StateInTransaction = True
        Log.Write("clsEftposProviderPCEFTPOS(PerformSettlement)", "TestTerminal")
        m_objPCEFTPOS.TestTerminal()
        Log.Write("clsEftposProviderPCEFTPOS(PerformSettlement)", "ShowDialog")
        m_frmSettle.ShowDialog(owner)
        Dim objResult As BradaNor.TransactionResult = m_frmSettle.Result
        m_frmSettle.Close()
        m_frmSettle.Dispose()
        m_frmSettle = Nothing
        If objResult IsNot Nothing Then
            Log.Write("clsEftposProviderPCEFTPOS", "PerformSettlement(" & objResult.Result.ToString & ") done")
        Else
            Log.Write("clsEftposProviderPCEFTPOS", "PerformSettlement(<parent_null>) done")
        End If
        Return objResult
    End Function

    ''' <summary>
    ''' The caller's last reference is stored so that m_frmPowerFail_TransactionStart can pass it to
    ''' CheckPowerFail once the dialog starts the check.
    ''' </summary>
    Public Function PerformPowerFail(owner As System.Windows.Forms.IWin32Window, strLastTransactionRef As String) As TransactionResult _
    Implements IEftposProvider.PerformPowerFail
        Log.Write("clsEftposProviderPCEFTPOS", "PerformPowerFail")
        m_intTransactionType = BradaNor.TransactionType.PowerFail
        m_strTransactionReference = strLastTransactionRef
        m_frmPowerFail = New frmEftposPowerFail()
        m_frmPowerFail.ShowDialog(owner)
        Dim objResult As BradaNor.TransactionResult = m_frmPowerFail.Result
        m_frmPowerFail.Close()
        m_frmPowerFail.Dispose()
        m_frmPowerFail = Nothing
        Log.Write("clsEftposProviderPCEFTPOS", "PerformPowerFail(" & objResult.Result.ToString & ") done")
        Return objResult
    End Function

    ''' <summary>
    ''' Forwards to the terminal form's own control panel; the owner argument is not passed on.
    ''' </summary>
    Public Sub ShowControlPanel(owner As System.Windows.Forms.IWin32Window) Implements IEftposProvider.ShowControlPanel
        Log.Write("clsEftposProviderPCEFTPOS", "ShowControlPanel")
        m_objPCEFTPOS.ShowControlPanel()
    End Sub

#End Region

End Class

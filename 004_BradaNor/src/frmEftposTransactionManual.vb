Friend Class frmEftposTransactionManual
    '' An EFTPOS transaction has begun, with the specified amounts.
    Public Event TransactionStart(ByVal decAmount As Decimal, ByVal decCashOut As Decimal)

    '' Cancel the current EFTPOS transaction.
    Public Event TransactionCancel()

    '' At the completion of the transaction, with the result returned as string strResult.
    Public Event TransactionResult(ByVal strResult As String)

    ''' <summary>
    ''' The settings are only stored here. The controls are filled from them in Load, after the
    ''' form's handle exists.
    ''' </summary>
    Public Sub New(ByVal strPrompt As String, ByVal blnAllowAmount As Boolean, ByVal decMaxAmount As Decimal, ByVal decAmount As Decimal, ByVal blnAllowCashOut As Boolean, ByVal decMaxCashOut As Decimal, ByVal decCashOut As Decimal)
        InitializeComponent()
        ' Initialize other form settings.
        Me.m_strPrompt = strPrompt
        Me.m_blnAllowAmount = blnAllowAmount
        Me.m_decMaxAmount = decMaxAmount
        Me.m_decAmount = decAmount
        Me.m_blnAllowCashOut = blnAllowCashOut
        Me.m_decMaxCashOut = decMaxCashOut
        Me.m_decCashOut = decCashOut
    End Sub

#Region "Form Settings"
    Private m_strPrompt As String
    Private m_blnAllowAmount As Boolean
    Private m_decMaxAmount As Decimal
    Private m_decAmount As Decimal
    Private m_blnAllowCashOut As Boolean
    Private m_decMaxCashOut As Decimal
    Private m_decCashOut As Decimal
    Private m_trResult As TransactionResult
#End Region

#Region "Form Control"
    '' Set up the form's initial control settings.
    Private Sub frmEftposTransactionManual_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Empty all the amount textboxes
        UpdateDisplayAmounts()

        ' Hook the active textboxes up to the active textbox manager.
        Me.atmManager.EnrolledTextboxes.AddRange(New TextBox() {Me.txtAmount, Me.txtCashOut})

        ' Set the prompt.
        Me.lblPrompt.Text = m_strPrompt

        ' Enable or disable user inputs for the edit boxes.
        Me.txtAmount.Enabled = m_blnAllowAmount
        Me.txtCashOut.Enabled = m_blnAllowCashOut

        ' Determine where the focus should go.
        If m_blnAllowAmount Then
            ' If amount input is allowed, put the focus there. This box is initially active.
            Me.atmManager.ActiveTextbox = Me.txtAmount

            ' Make sure that the tab order doesn't put the focus on the CancelOk buttons.
            Me.txtAmount.TabIndex = 1

            ' Set the focus and highlight on the amount box.
            Me.txtAmount.Focus()
            ' Selecting all lets the first keypress replace the formatted value instead of
            ' appending to it.
            Me.txtAmount.SelectAll()
        ElseIf m_blnAllowCashOut Then
            ' Otherwise, if cashout input is allowed, put the focus there. This box is initially active.
            Me.atmManager.ActiveTextbox = Me.txtCashOut

            ' Make sure that the tab order puts the focus on the cashout box first.
            Me.txtCashOut.TabIndex = 1

            ' Set the focus and highlight on the cashout box.
            Me.txtCashOut.Focus()
            Me.txtCashOut.SelectAll()
        Else
            ' Otherwise, the start button is the only control enabled, so it's the most important.
            Me.atmManager.ActiveTextbox = Nothing

            ' Ensure that the start button is highlighted unless the user does something else.
            Me.butStart.TabIndex = 1
            Me.butStart.Focus()
        End If

        ' This formats the boxes again from the stored amounts after the active box and focus have
        ' changed above.
        UpdateDisplayAmounts()
    End Sub

    '' State settings
    Private m_blnStateInTransaction As Boolean
    Private m_blnStateCancelEnabled As Boolean
    Private m_strStatusText As String = ""
    Private m_intStatusType As BradaNor.StatusType

    ' Manually transaction status
    Public Property StateInTransaction() As Boolean
        Get
            Return m_blnStateInTransaction
        End Get
        Set(ByVal value As Boolean)
            m_blnStateInTransaction = value
            ' Every setter redraws the whole form, so setting several properties in a row repaints
            ' once per property.
            UpdateFormState()
        End Set
    End Property
    Public Property StateCancelEnabled() As Boolean
        Get
            Return m_blnStateCancelEnabled
        End Get
        Set(ByVal value As Boolean)
            m_blnStateCancelEnabled = value
            UpdateFormState()
        End Set
    End Property
    Public Property StatusText() As String
        Get
            Return m_strStatusText
        End Get
        Set(ByVal value As String)
            m_strStatusText = value
            UpdateFormState()
        End Set
    End Property
    Public Property StatusType() As BradaNor.StatusType
        Get
            Return m_intStatusType
        End Get
        Set(ByVal value As BradaNor.StatusType)
            m_intStatusType = value
            UpdateFormState()
        End Set
    End Property
    ''' <summary>
    ''' This keeps its default value until CompleteOperation or Cancel assigns it.
    ''' </summary>
    Public ReadOnly Property Result() As TransactionResult
        Get
            Return m_trResult
        End Get
    End Property

    '' Update the form's state settings and then refresh the form (invoke if necessary)
    Private Sub UpdateFormState()
        ' Properties may be set from a thread other than the form's, so the update is marshalled
        ' with a synchronous Invoke. Both branches must set the same controls in the same way.
        If (Me.lblStatus.InvokeRequired) Then
            Me.lblStatus.Invoke(New System.Action(
                Sub()
                    ' Set the amount input controls at their last keypad focus mode.
                    Me.txtAmount.Enabled = (Not m_blnStateInTransaction) And m_blnAllowAmount
                    Me.txtCashOut.Enabled = (Not m_blnStateInTransaction) And m_blnAllowCashOut
                    Me.txtTotal.Enabled = (Not m_blnStateInTransaction)
                    Me.kpKeypad.Enabled = (Not m_blnStateInTransaction)

                    ' If we're in transaction then make sure that the start button is not enabled
                    Me.butStart.Enabled = (Not m_blnStateInTransaction)

                    ' Determine whether the cancel button should be enabled.
                    Me.butCancel.Enabled = (Not m_blnStateInTransaction) Or m_blnStateCancelEnabled

                    ' Enable or disable the stand-alone instructions depending
                    ' on whether we're in a standalone transaction or not.
                    Me.lblStandAloneInstructions.Enabled = m_blnStateInTransaction

                    ' Enable the Approved/Declined/Aborted buttons only when running a Standalone transaction
                    Me.butApproved.Enabled = m_blnStateInTransaction
                    Me.butDeclined.Enabled = m_blnStateInTransaction
                    Me.butAborted.Enabled = m_blnStateInTransaction

                    ' Update the status.
                    Me.lblStatus.Text = m_strStatusText

                    '' Draw the appropriate colour
                    Select Case Me.m_intStatusType
                        Case BradaNor.StatusType.Normal
                            Me.lblStatus.ForeColor = Color.Black
                        Case BradaNor.StatusType.Success
                            Me.lblStatus.ForeColor = Color.DarkGreen
                        Case BradaNor.StatusType.Fail
                            Me.lblStatus.ForeColor = Color.Red
                    End Select

                    ' Refresh the form
                    Me.Refresh()
                    Me.lblStatus.Refresh()
                End Sub
            ))
            ' Done under invoked control
        Else
            ' Set the amount input controls at their last keypad focus mode.
            Me.txtAmount.Enabled = (Not m_blnStateInTransaction) And m_blnAllowAmount
            ' Outside a transaction the inputs follow the constructor's allow flags. During one,
            ' only the outcome buttons, and Cancel when StateCancelEnabled is set, stay usable.
            Me.txtCashOut.Enabled = (Not m_blnStateInTransaction) And m_blnAllowCashOut
            Me.txtTotal.Enabled = (Not m_blnStateInTransaction)
            Me.kpKeypad.Enabled = (Not m_blnStateInTransaction)

            ' If we're in transaction then make sure that the start button is not enabled
            Me.butStart.Enabled = (Not m_blnStateInTransaction)

            ' Determine whether the cancel button should be enabled.
            Me.butCancel.Enabled = (Not m_blnStateInTransaction) Or m_blnStateCancelEnabled

            ' Enable or disable the stand-alone instructions depending
            ' on whether we're in a standalone transaction or not.
            Me.lblStandAloneInstructions.Enabled = m_blnStateInTransaction

            ' Enable the Approved/Declined/Aborted buttons only when running a Standalone transaction
            Me.butApproved.Enabled = m_blnStateInTransaction
            Me.butDeclined.Enabled = m_blnStateInTransaction
            Me.butAborted.Enabled = m_blnStateInTransaction

            ' Update the status.
            Me.lblStatus.Text = m_strStatusText

            '' Draw the appropriate colour
            Select Case Me.m_intStatusType
                ' A StatusType not listed here leaves the previous colour in place.
                Case BradaNor.StatusType.Normal
                    Me.lblStatus.ForeColor = Color.Black
                Case BradaNor.StatusType.Success
                    Me.lblStatus.ForeColor = Color.DarkGreen
                Case BradaNor.StatusType.Fail
                    Me.lblStatus.ForeColor = Color.Red
            End Select

            ' Refresh the form
            Me.Refresh()
            Me.lblStatus.Refresh()
        End If
    End Sub

    '' Input Validation
    Private Sub UpdateDisplayAmounts()
        ' The total is the sum of both amounts, e.g. 12.50 + 20 shows $32.50.
        Me.txtAmount.Text = m_decAmount.ToString("C2")
        Me.txtCashOut.Text = m_decCashOut.ToString("C2")
        Me.txtTotal.Text = (m_decAmount + m_decCashOut).ToString("C2")
    End Sub
    Private Function ValidateInput(ByVal strAmount As String, ByVal decDefault As Decimal, ByRef decAmount As Decimal) As Boolean
        Try
            If String.IsNullOrEmpty(strAmount) Then
                decAmount = decDefault
                Return True
            Else
                Dim decInput As Decimal
                ' Currency style with the current culture accepts text such as "$1,234.56" as
                ' written back by ToString("C2"). Negative input is rejected. On any failure
                ' decAmount is not assigned, so the caller's field keeps its last accepted value.
                If Decimal.TryParse(strAmount, System.Globalization.NumberStyles.Currency, Nothing, decInput) AndAlso decInput >= 0 Then
                    decAmount = decInput
                    Return True
                End If
            End If
        Catch ex As Exception
            '' do nothing
        End Try
        Return False
    End Function
    Private Function ValidateForm() As Boolean
        ' Both inputs are always parsed, because the outer And does not short-circuit, and each
        ' parsed value is written to its field before its limit is checked. An empty amount box
        ' means the maximum, e.g. max 200 gives amount 200, and the amount must then be above
        ' zero. An empty cash-out box means 0, which is allowed.
        Return (ValidateInput(Me.txtAmount.Text, m_decMaxAmount, m_decAmount) AndAlso m_decAmount <= m_decMaxAmount) _
            And m_decAmount > 0 And (ValidateInput(Me.txtCashOut.Text, 0, m_decCashOut) AndAlso m_decCashOut <= m_decMaxCashOut)
    End Function

    '' Completes the operation, with the result trResult as a transaction result.
    Public Sub CompleteOperation(ByVal trResult As TransactionResult)
        ' This only stores the result and does not close the form.
        m_trResult = trResult
    End Sub

    '' Validate the contents of the contained textboxes as their values change.
    Private Sub Textbox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtAmount.Validating, txtCashOut.Validating
        ' Start stays disabled until both boxes hold input within limits.
        Me.butStart.Enabled = ValidateForm()
    End Sub

    '' A button has received focus - refresh the amounts and deactivate the textboxes.
    Private Sub Buttons_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles butStart.Enter, butCancel.Enter
        ' The text is reformatted only when valid, so invalid input stays visible for correction.
        ' Clearing the active box stops keypad input going to either textbox.
        If ValidateForm() Then UpdateDisplayAmounts()
        Me.atmManager.ActiveTextbox = Nothing
    End Sub

    '' A different active textbox has been selected - do something...
    Private Sub atmManager_ActiveTextboxChanged(ByVal txtOldActiveTextbox As System.Windows.Forms.TextBox, ByVal txtNewActiveTextbox As System.Windows.Forms.TextBox) _
        Handles atmManager.ActiveTextboxChanged
        ' The result is ignored. The call only parses the text into the fields, so invalid text is
        ' then replaced by the last accepted amount.
        ValidateForm()
        UpdateDisplayAmounts()
    End Sub

    '' An event occurred to cause the handler to move between the two active boxen.
    Private Sub kpKeypad_InputEnter() Handles kpKeypad.InputEnter
        ' Enter on the amount box moves to cash-out when that is allowed, otherwise it starts the
        ' transaction. Enter on cash-out always starts it.
        If Me.atmManager.ActiveTextbox IsNot Nothing Then
            If Me.atmManager.ActiveTextbox Is Me.txtAmount Then
                ' Switch to cashout if it's enabled. Otherwise, start the transaction.
                If Me.m_blnAllowCashOut Then
                    Me.atmManager.ActiveTextbox = Me.txtCashOut
                Else
                    Me.atmManager.ActiveTextbox = Nothing
                    Me.butStart.PerformClick()
                End If
            ElseIf Me.atmManager.ActiveTextbox Is Me.txtCashOut Then
                Me.atmManager.ActiveTextbox = Nothing
                Me.butStart.PerformClick()
            End If
        End If
    End Sub
#End Region

#Region "Keypad Controls"
    Private Sub butStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butStart.Click
        ' This only raises the request. The owner must set StateInTransaction to lock the inputs
        ' and enable the outcome buttons.
        If ValidateForm() Then
            UpdateDisplayAmounts()
            RaiseEvent TransactionStart(m_decAmount, m_decCashOut)
        End If
    End Sub
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        ' The event is raised before Result is set, so a handler reading Result during the event
        ' still sees the earlier value.
        RaiseEvent TransactionCancel()
        m_trResult = New TransactionResult(BradaNor.TransactionStatus.TransactionError)

    End Sub
    Private Sub butApproved_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butApproved.Click
        ' The outcome buttons only report a fixed string. Result changes only through
        ' CompleteOperation or Cancel.
        RaiseEvent TransactionResult("APPROVED")
    End Sub
    Private Sub butDeclined_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDeclined.Click
        RaiseEvent TransactionResult("DECLINED")
    End Sub
    Private Sub butAborted_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAborted.Click
        RaiseEvent TransactionResult("ABORTED")
    End Sub

#End Region

End Class

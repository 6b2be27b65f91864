''' <summary>
''' A dialog that collects a purchase amount and an optional cash-out, checks them against
''' caller-supplied maxima, and passes them on through TransactionStart. The owner then drives the
''' form's look through the state properties, which may be set from any thread, and records the
''' outcome with CompleteOperation for reading back through Result. On Load the stored settings are
''' shown, both fields are enrolled with atmManager, and the first editable field gets focus. Keypad
''' Enter steps from amount to cash-out and then clicks Start. Cancel raises TransactionCancel and,
''' if no result is recorded, stores Cancelled.
''' </summary>
Friend Class frmEftposTransaction

    Delegate Sub TransactionStartEventHandler(ByVal decAmount As Decimal, ByVal decCashOut As Decimal)
    Public Event TransactionStart As TransactionStartEventHandler

    Delegate Sub TransactionCancelEventHandler()
    Public Event TransactionCancel As TransactionCancelEventHandler

    ''' <summary>
    ''' Only stores the settings; no control is touched until Load, so the values reach the screen
    ''' then.
    ''' </summary>
    Public Sub New(ByVal strPrompt As String, ByVal blnAllowAmount As Boolean, ByVal decMaxAmount As Decimal, _
                   ByVal decAmount As Decimal, ByVal blnAllowCashOut As Boolean, ByVal decMaxCashOut As Decimal, _
                   ByVal decCashOut As Decimal)

        InitializeComponent()

        Me.m_strPrompt = strPrompt
        Me.m_blnAllowAmount = blnAllowAmount
        Me.m_decMaxAmount = decMaxAmount
        Me.m_decAmount = decAmount
        Me.m_blnAllowCashOut = blnAllowCashOut
        Me.m_decMaxCashOut = decMaxCashOut
        Me.m_decCashOut = decCashOut

    End Sub

    Private m_strPrompt As String

    Private m_blnAllowAmount As Boolean
    Private m_decMaxAmount As Decimal
    Private m_decAmount As Decimal

    Private m_blnAllowCashOut As Boolean
    Private m_decMaxCashOut As Decimal
    Private m_decCashOut As Decimal

    Private m_trResult As TransactionResult

    Private Sub frmEftposTransaction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        UpdateDisplayAmounts()

        ' Both fields are enrolled even when disabled, so that ActiveTextbox can be set to either
        ' one.
        Me.atmManager.EnrolledTextboxes.AddRange(New TextBox() {Me.txtAmount, Me.txtCashOut})
        Me.lblPrompt.Text = Me.m_strPrompt

        Me.txtAmount.Enabled = Me.m_blnAllowAmount
        Me.txtCashOut.Enabled = Me.m_blnAllowCashOut

        ' Focus goes to the amount if it is editable, otherwise to cash-out, and otherwise to
        ' Start, so the dialog always opens with a usable control active.
        If Me.m_blnAllowAmount Then
            Me.atmManager.ActiveTextbox = Me.txtAmount
            Me.txtAmount.TabIndex = 1
            Me.txtAmount.Focus()
            Me.txtAmount.SelectAll()
        ElseIf Me.m_blnAllowCashOut Then
            Me.atmManager.ActiveTextbox = Me.txtCashOut
            Me.txtCashOut.TabIndex = 1
            Me.txtCashOut.Focus()
            Me.txtCashOut.SelectAll()
        Else
            Me.atmManager.ActiveTextbox = Nothing
            Me.butStart.TabIndex = 1
            Me.butStart.Focus()
        End If

        ' Formats the fields again after the active-textbox and focus changes above.
        UpdateDisplayAmounts()

    End Sub

    Private m_blnStateInTransaction As Boolean
    ''' <summary>
    ''' Each state setter calls UpdateFormState, so a change shows on screen at once.
    ''' </summary>
    Public Property StateInTransaction() As Boolean
        Get
            Return Me.m_blnStateInTransaction
        End Get
        Set(ByVal blnStateInTransaction As Boolean)
            Me.m_blnStateInTransaction = blnStateInTransaction
            UpdateFormState()
        End Set
    End Property

    Private m_blnStateCancelEnabled As Boolean
    Public Property StateCancelEnabled() As Boolean
        Get
            Return Me.m_blnStateCancelEnabled
        End Get
        Set(ByVal blnStateCancelEnabled As Boolean)
            Me.m_blnStateCancelEnabled = blnStateCancelEnabled
            UpdateFormState()
        End Set
    End Property

    Private m_strStatusText As String = ""
    Public Property StatusText() As String
        Get
            Return Me.m_strStatusText
        End Get
        Set(ByVal strStatusText As String)
            Me.m_strStatusText = strStatusText
            UpdateFormState()
        End Set
    End Property

    Private m_intStatusType As StatusType
    Public Property StatusType() As StatusType
        Get
            Return Me.m_intStatusType
        End Get
        Set(ByVal intStatusType As StatusType)
            Me.m_intStatusType = intStatusType
            UpdateFormState()
        End Set
    End Property


    Public ReadOnly Property Result() As TransactionResult
        Get
            Return Me.m_trResult
        End Get
    End Property


    Private Sub UpdateFormState()

        ' When called off the UI thread, it re-runs itself on the thread that owns the label and
        ' returns, so controls are only changed on their own thread.
        If Me.lblStatus.InvokeRequired Then
            Me.lblStatus.Invoke(DirectCast(AddressOf UpdateFormState, MethodInvoker))
            Return
        End If

        ' During a transaction all input is locked, and the two amount fields also honour their
        ' allow flags outside one.
        Me.txtAmount.Enabled = Not Me.m_blnStateInTransaction And Me.m_blnAllowAmount
        Me.txtCashOut.Enabled = Not Me.m_blnStateInTransaction And Me.m_blnAllowCashOut
        Me.txtTotal.Enabled = Not Me.m_blnStateInTransaction
        Me.kpKeypad.Enabled = Not Me.m_blnStateInTransaction
        Me.butStart.Enabled = Not Me.m_blnStateInTransaction
        ' Cancel is always usable outside a transaction, and during one only while
        ' StateCancelEnabled is set.
        Me.butCancel.Enabled = Not Me.m_blnStateInTransaction Or Me.m_blnStateCancelEnabled

        Me.lblStatus.Text = Me.m_strStatusText

        ' A StatusType outside these three cases leaves the label colour as it was.
        Select Case Me.m_intStatusType
            Case BradaNor.StatusType.Normal
                Me.lblStatus.ForeColor = Color.Black
            Case BradaNor.StatusType.Success
                Me.lblStatus.ForeColor = Color.DarkGreen
            Case BradaNor.StatusType.Fail
                Me.lblStatus.ForeColor = Color.Red
        End Select

        ' Refresh repaints at once instead of waiting for the message loop.
        Me.Refresh()
        Me.lblStatus.Refresh()

    End Sub

    Private Sub UpdateDisplayAmounts()

        ' "C2" formats with the current culture's currency, which ValidateInput parses back with
        ' NumberStyles.Currency and the default provider.
        Me.txtAmount.Text = Me.m_decAmount.ToString("C2")
        Me.txtCashOut.Text = Me.m_decCashOut.ToString("C2")
        Me.txtTotal.Text = (Me.m_decAmount + Me.m_decCashOut).ToString("C2")

    End Sub

    'Validates user input from a textbox.
    Private Function ValidateInput(ByVal strAmount As String, ByVal decDefault As Decimal, ByRef decAmount As Decimal) As Boolean

        Try
            ' An empty box takes the default, so a cleared amount with a maximum of 50 becomes 50,
            ' and a cleared cash-out becomes 0.
            If String.IsNullOrEmpty(strAmount) Then
                decAmount = decDefault
                Return True
            End If

            Dim decTempAmount As Decimal

            ' Text that won't parse, or a negative value, returns False and leaves decAmount
            ' unchanged.
            If Decimal.TryParse(strAmount, System.Globalization.NumberStyles.Currency, Nothing, decTempAmount) AndAlso decTempAmount >= Decimal.Zero Then
                decAmount = decTempAmount
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Function ValidateForm() As Boolean
        ' The non-short-circuit And parses both fields every time, storing each into its field
        ' before the range checks. The amount must be above zero and at most its maximum, and the
        ' cash-out at most its maximum. For example, with a maximum of 100, "$150.00" is stored as
        ' 150 and fails.
        Return (ValidateInput(Me.txtAmount.Text, Me.m_decMaxAmount, Me.m_decAmount) AndAlso Me.m_decAmount <= Me.m_decMaxAmount AndAlso Me.m_decAmount > Decimal.Zero) _
            And (ValidateInput(Me.txtCashOut.Text, Decimal.Zero, Me.m_decCashOut) AndAlso Me.m_decCashOut <= Me.m_decMaxCashOut)
    End Function


    ''' <summary>
    ''' Stores the outcome that Result returns, and that butCancel_Click then won't overwrite.
    ''' </summary>
    Public Sub CompleteOperation(ByVal trResult As TransactionResult)
        Me.m_trResult = trResult
    End Sub

    Private Sub Textbox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAmount.Validating, txtCashOut.Validating
        ' Start is enabled only while both fields pass ValidateForm.
        Me.butStart.Enabled = ValidateForm()
    End Sub

    Private Sub Buttons_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles butStart.Enter, butCancel.Enter

        If ValidateForm() Then
            UpdateDisplayAmounts()
        End If

        ' Clearing the active textbox stops keypad input from going to a field once a button has
        ' focus.
        Me.atmManager.ActiveTextbox = Nothing

    End Sub

    Private Sub atmManager_ActiveTextboxChanged(ByVal txtOldActiveTextbox As System.Windows.Forms.TextBox, ByVal txtNewActiveTextbox As System.Windows.Forms.TextBox) Handles atmManager.ActiveTextboxChanged

        ' The return value is ignored; the call parses and stores the current text so the
        ' redisplay shows it.
        ValidateForm()
        UpdateDisplayAmounts()

    End Sub

    Private Sub kpKeypad_InputEnter() Handles kpKeypad.InputEnter

        ' Enter on the amount moves to cash-out when it is allowed, otherwise it starts. Enter on
        ' cash-out always starts.
        If Me.atmManager.ActiveTextbox IsNot Nothing Then
            If Me.atmManager.ActiveTextbox Is Me.txtAmount Then
                If Me.m_blnAllowCashOut Then
                    Me.atmManager.ActiveTextbox = Me.txtCashOut
                Else
                    Me.atmManager.ActiveTextbox = Nothing
                    ' PerformClick runs butStart_Click, so validation still decides whether
                    ' TransactionStart is raised.
                    Me.butStart.PerformClick()
                End If

            ElseIf Me.atmManager.ActiveTextbox Is Me.txtCashOut Then
                Me.atmManager.ActiveTextbox = Nothing
                Me.butStart.PerformClick()
            End If
        End If

    End Sub

    Private Sub butStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butStart.Click

        If ValidateForm() Then
            UpdateDisplayAmounts()

            RaiseEvent TransactionStart(Me.m_decAmount, Me.m_decCashOut)
        End If

    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click

        ' Raised before the default result is set, so a handler can record its own outcome through
        ' CompleteOperation first.
        RaiseEvent TransactionCancel()

        ' A result already recorded (declined, cancelled or an error) is kept; otherwise the
        ' operator cancelled.
        If Me.m_trResult Is Nothing Then Me.m_trResult = New TransactionResult(TransactionStatus.Cancelled)

    End Sub

End Class

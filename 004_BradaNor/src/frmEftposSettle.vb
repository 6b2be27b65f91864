''' <summary>
''' Settlement dialog that shows a prompt and turns clicks on its Start and Cancel buttons into the
''' TransactionStart and TransactionCancel events. Its owner drives the display through four state
''' properties; every setter stores the value and calls UpdateFormState, which redraws the buttons
''' and status label on the UI thread. CompleteOperation stores a TransactionResult that Result then
''' returns; it does not update or close the form.
''' </summary>
Friend Class frmEftposSettle
    Public Event TransactionStart()
    Public Event TransactionCancel()

    Private m_strPrompt As String
    Private m_blnStateInTransaction As Boolean
    Private m_blnStateCancelEnabled As Boolean
    ''' <summary>
    ''' Starts empty rather than as the prompt, so the first call to any state setter after Load
    ''' replaces the prompt in lblStatus with an empty string unless StatusText was set first.
    ''' </summary>
    Private m_strStatusText As String = ""
    Private m_intStatusType As StatusType
    ''' <summary>
    ''' Stays Nothing until CompleteOperation is called.
    ''' </summary>
    Private m_trResult As TransactionResult

    Public Sub New(ByVal strPrompt As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_strPrompt = strPrompt
    End Sub

    Public Property StateInTransaction() As Boolean
        Get
            Return m_blnStateInTransaction
        End Get
        Set(ByVal value As Boolean)
            m_blnStateInTransaction = value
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

    Public Property StatusType() As StatusType
        Get
            Return m_intStatusType
        End Get
        Set(ByVal value As StatusType)
            m_intStatusType = value
            UpdateFormState()
        End Set
    End Property

    Public ReadOnly Property Result() As TransactionResult
        Get
            Return m_trResult
        End Get
    End Property

    Private Sub frmEftposSettle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblStatus.Text = m_strPrompt
    End Sub

    Private Sub UpdateFormState()
        ' When a setter is called from a worker thread, the update is marshalled to the control's
        ' thread with Invoke, which blocks until it runs. Both branches apply the same changes.
        If Me.lblStatus.InvokeRequired Then
            Me.lblStatus.Invoke(New MethodInvoker(Sub()
                                                             Me.butStart.Enabled = Not m_blnStateInTransaction
                                                             ' Not binds tighter than Or, so Cancel is enabled
                                                             ' when idle, or during a transaction only if
                                                             ' StateCancelEnabled is True. In a transaction with
                                                             ' it False, Cancel is disabled.
                                                             Me.butCancel.Enabled = Not m_blnStateInTransaction Or m_blnStateCancelEnabled
                                                             Me.lblStatus.Text = m_strStatusText
                                                             Select Case m_intStatusType
                                                                 Case StatusType.Normal
                                                                     lblStatus.ForeColor = Color.Black
                                                                 Case StatusType.Success
                                                                     lblStatus.ForeColor = Color.DarkGreen
                                                                 Case StatusType.Fail
                                                                     lblStatus.ForeColor = Color.Red
                                                             End Select
                                                             Me.Refresh()
                                                             lblStatus.Refresh()
                                                         End Sub))
        Else
            Me.butStart.Enabled = Not m_blnStateInTransaction
            Me.butCancel.Enabled = Not m_blnStateInTransaction Or m_blnStateCancelEnabled
            Me.lblStatus.Text = m_strStatusText
            ' A StatusType value outside the three cases leaves the previous colour in place.
            Select Case m_intStatusType
                Case StatusType.Normal
                    lblStatus.ForeColor = Color.Black
                Case StatusType.Success
                    lblStatus.ForeColor = Color.DarkGreen
                Case StatusType.Fail
                    lblStatus.ForeColor = Color.Red
            End Select
            ' Refresh repaints immediately instead of waiting for the message loop to process the
            ' invalidation.
            Me.Refresh()
            lblStatus.Refresh()
        End If

    End Sub

    Public Sub CompleteOperation(ByVal trResult As TransactionResult)
        m_trResult = trResult
    End Sub

    Private Sub butStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butStart.Click
        RaiseEvent TransactionStart()
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        RaiseEvent TransactionCancel()
    End Sub
End Class

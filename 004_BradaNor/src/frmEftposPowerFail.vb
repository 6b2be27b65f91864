''' <summary>
''' Presents Start and Cancel buttons and a status label whose state is driven by four properties,
''' and reports button presses to its owner through the TransactionStart and TransactionCancel
''' events. Each property setter stores its value and then calls UpdateFormState, which redraws the
''' buttons and label from all four fields. When a setter runs on a thread other than the UI thread,
''' the update is marshalled through Invoke. The owner hands back the outcome with
''' CompleteOperation, and Result then returns it.
''' </summary>
Friend Class frmEftposPowerFail
    Public Event TransactionStart()
    Public Event TransactionCancel()
    ''' <summary>
    ''' Holds the value passed to CompleteOperation, and stays at the type's default until that
    ''' call.
    ''' </summary>
    Private m_trResult As TransactionResult
    Private m_blnStateInTransaction As Boolean
    Private m_blnStateCancelEnabled As Boolean
    Private m_strStatusText As String = ""
    ''' <summary>
    ''' Selects the label colour in UpdateFormState; any value other than Normal, Success or Fail
    ''' leaves the current colour unchanged.
    ''' </summary>
    Private m_intStatusType As StatusType

    Public Property StateInTransaction() As Boolean
        Get
            Return m_blnStateInTransaction
        End Get
        Set(ByVal blnStateInTransaction As Boolean)
            ' Each setter stores its value before redrawing, so UpdateFormState reads the new
            ' value along with the other three current fields.
            m_blnStateInTransaction = blnStateInTransaction
            UpdateFormState()
        End Set
    End Property

    Public Property StateCancelEnabled() As Boolean
        Get
            Return m_blnStateCancelEnabled
        End Get
        Set(ByVal blnStateCancelEnabled As Boolean)
            m_blnStateCancelEnabled = blnStateCancelEnabled
            UpdateFormState()
        End Set
    End Property

    Public Property StatusText() As String
        Get
            Return m_strStatusText
        End Get
        Set(ByVal strStatusText As String)
            m_strStatusText = strStatusText
            UpdateFormState()
        End Set
    End Property

    Public Property StatusType() As StatusType
        Get
            Return m_intStatusType
        End Get
        Set(ByVal intStatusType As StatusType)
            m_intStatusType = intStatusType
            UpdateFormState()
        End Set
    End Property

    Public ReadOnly Property Result() As TransactionResult
        Get
            Return m_trResult
        End Get
    End Property

    Private Sub UpdateFormState()
        ' Controls may only be touched from the thread that created them, so a call from another
        ' thread runs the same update through Control.Invoke, which blocks until the UI thread has
        ' finished it.
        If lblStatus.InvokeRequired Then
            lblStatus.Invoke(New frmStartStatus.Setter(Sub()
                                                           ' Start is the inverse of StateInTransaction, so
                                                           ' setting it True disables Start; Cancel follows its
                                                           ' own flag, so both buttons can be disabled at the
                                                           ' same time.
                                                           butStart.Enabled = Not (m_blnStateInTransaction)
                                                           butCancel.Enabled = m_blnStateCancelEnabled

                                                           lblStatus.Text = m_strStatusText

                                                           Select Case m_intStatusType
                                                               Case StatusType.Normal
                                                                   lblStatus.ForeColor = System.Drawing.Color.Black
                                                               Case StatusType.Success
                                                                   lblStatus.ForeColor = System.Drawing.Color.DarkGreen
                                                               Case StatusType.Fail
                                                                   lblStatus.ForeColor = System.Drawing.Color.Red
                                                           End Select

                                                           ' Forces an immediate repaint of the form and label
                                                           ' instead of waiting for queued paint messages.
                                                           Refresh()

                                                           lblStatus.Refresh()
                                                       End Sub))
        Else
            butStart.Enabled = Not (m_blnStateInTransaction)
            butCancel.Enabled = m_blnStateCancelEnabled

            lblStatus.Text = m_strStatusText

            Select Case m_intStatusType
                Case StatusType.Normal
                    lblStatus.ForeColor = System.Drawing.Color.Black
                Case StatusType.Success
                    lblStatus.ForeColor = System.Drawing.Color.DarkGreen
                Case StatusType.Fail
                    lblStatus.ForeColor = System.Drawing.Color.Red
            End Select

            Refresh()

            lblStatus.Refresh()
        End If
    End Sub

    Public Sub CompleteOperation(ByVal trResult As TransactionResult)
        ' Only records the result; it changes no control and raises no event.
        m_trResult = trResult

    End Sub

    Private Sub butStartClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles butStart.Click
        ' Only raises the event; any work and any later state changes come from the
        ' TransactionStart handler.
        RaiseEvent TransactionStart()
    End Sub

    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click
        RaiseEvent TransactionCancel()
    End Sub
End Class

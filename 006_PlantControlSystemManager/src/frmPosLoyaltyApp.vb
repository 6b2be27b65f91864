' Loyalty app credentials are edited here: they are loaded from Config, saved back to the
' database, and tested on a background worker. Load fills the text boxes from Config, and Save
' writes them back and persists them through a newly opened SQL connection. Test hands a snapshot
' of the fields to the worker, which opens a session, verifies the PIN and closes the session.
' Progress and the final result appear in lblStatus, and a check queued in m_ccpNextCheck starts
' when the running one completes.
Imports System.ComponentModel

Public Class frmPosLoyaltyApp

    Private Sub frmPosLoyaltyApp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtEmail.Text = Config.LoyaltyAppUser
        txtPassword.Text = Config.LoyaltyAppPass
        txtPin.Text = Config.LoyaltyAppPin
    End Sub

    Private Sub butSave_Click(sender As Object, e As EventArgs) Handles butSave.Click
        ' Config is updated before the connection opens, so the new values stay in memory even if
        ' opening or saving throws.
        Config.LoyaltyAppUser = txtEmail.Text
        Config.LoyaltyAppPass = txtPassword.Text
        Config.LoyaltyAppPin = txtPin.Text
        Using conn = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            conn.Open()
            Config.SaveConfig(conn)
            conn.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Carries the three field values to the worker as its argument.
    ''' </summary>
    Private Class CheckCredsParams
        Public Property Email As String
        Public Property Password As String
        Public Property Pin As String

        Public Sub New(strEmail As String, strPassword As String, strPin As String)
            Me.Email = strEmail
            Me.Password = strPassword
            Me.Pin = strPin
        End Sub
    End Class

    Private Sub butTest_Click(sender As Object, e As EventArgs) Handles butTest.Click
        ' The text is read here on the UI thread and passed along, because DoWork runs on a pool
        ' thread and must not touch the text boxes.
        ' While a check runs, it is cancelled and this one starts when it has ended.
        If m_bwCheckCreds.IsBusy Then
            m_ccpNextCheck = New CheckCredsParams(txtEmail.Text, txtPassword.Text, txtPin.Text)
            m_bwCheckCreds.CancelAsync()
            Exit Sub
        End If
        m_bwCheckCreds.RunWorkerAsync(New CheckCredsParams(txtEmail.Text, txtPassword.Text, txtPin.Text))
    End Sub
    ''' <summary>
    ''' Holds only the newest queued check, because each click made while the worker is busy
    ''' overwrites it. It is cleared in RunWorkerCompleted.
    ''' </summary>
    Private m_ccpNextCheck As CheckCredsParams
    Private WithEvents m_bwCheckCreds As New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}
    ''' <summary>
    ''' Cancellation is checked only between steps, so a call already under way runs to its end.
    ''' Exiting early leaves e.Cancel unset.
    ''' </summary>
    Private Sub m_bwCheckCreds_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_bwCheckCreds.DoWork
        Dim params = CType(e.Argument, CheckCredsParams)
        Dim api As LoyaltyAppApi.LoyaltyApiBase = New LoyaltyAppApi.LoyaltyApiProduction

        Try
            api.DeviceUid = Guid.NewGuid
            If m_bwCheckCreds.CancellationPending Then Exit Sub

            m_bwCheckCreds.ReportProgress(0, "Checking credentials...")
            api.OpenSession(params.Email, params.Password, params.Pin)
            ' Once OpenSession has succeeded, this Finally closes the session on success, failure
            ' or cancellation.
            Try
                If m_bwCheckCreds.CancellationPending Then Exit Sub

                m_bwCheckCreds.ReportProgress(0, "Checking PIN...")
                api.VerifyPinCode(params.Pin)
            Finally
                api.CloseSession()
            End Try

        Catch ex As Exception
            ' After a cancel the exception is dropped, since a queued check replaces this result.
            ' Otherwise it is rethrown and reaches e.Error.
            If m_bwCheckCreds.CancellationPending Then
                Exit Sub
            Else
                Throw
            End If
        End Try
    End Sub

    Private Sub m_bwCheckCreds_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles m_bwCheckCreds.ProgressChanged
        lblStatus.Text = CStr(e.UserState)
        lblStatus.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
    End Sub

    Private Sub m_bwCheckCreds_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_bwCheckCreds.RunWorkerCompleted
        ' The queued check starts and this result is discarded. The worker is no longer busy here,
        ' so RunWorkerAsync can be called.
        If m_ccpNextCheck IsNot Nothing Then
            m_bwCheckCreds.RunWorkerAsync(m_ccpNextCheck)
            m_ccpNextCheck = Nothing
            Exit Sub
        End If
        ' e.Error holds the exception rethrown in DoWork.
        If e.Error IsNot Nothing Then
            lblStatus.Text = e.Error.Message
            lblStatus.ForeColor = Color.Red
        Else
            lblStatus.Text = "Credentials OK"
            lblStatus.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        End If
    End Sub

End Class

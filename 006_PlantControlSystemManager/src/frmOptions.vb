''' <summary>
''' File > Settings: the terminal's settings that no other screen edits. OK saves them to the settings file.
''' </summary>
Public Class frmOptions

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtTerminalName.Text = Settings.TerminalName
        txtDeliveryEmployeePosition.Text = Settings.DelvieryEmployeePosition
        txtAutoUpdateBasePath.Text = Settings.AutoUpdateBasePath
        chkAutoUpdateEnableBeta.Checked = Settings.AutoUpdateEnableBeta
    End Sub

    Private Sub butOK_Click(sender As Object, e As EventArgs) Handles butOK.Click
        Settings.TerminalName = txtTerminalName.Text
        Settings.DelvieryEmployeePosition = txtDeliveryEmployeePosition.Text
        Settings.AutoUpdateBasePath = txtAutoUpdateBasePath.Text
        Settings.AutoUpdateEnableBeta = chkAutoUpdateEnableBeta.Checked
        Settings.SaveSettings()
    End Sub

End Class

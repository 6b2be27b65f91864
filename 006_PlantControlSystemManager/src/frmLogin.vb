Imports PlantControlSystemManager.DatabaseUpgrade

Public Class frmLogin

    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '' Populate profiles, select last used if possible.
        PopulateProfiles()

        '' Start off with the last used username.
        txtUsername.Text = Settings.LoginOperatorCode

        '' If it wants to be remembered, populate the password box too.
        If Settings.LoginRememberUser Then
            chkRememberMe.Checked = True
            txtPassword.Text = Settings.LoginOperatorPassword
        Else
            chkRememberMe.Checked = False
        End If
    End Sub

    Private Sub PopulateProfiles()
        cmbProfile.Items.Clear()

        For Each profile In Settings.ConnectionProfiles
            cmbProfile.Items.Add(New clsConnectionProfile(profile.ProfileName, profile.PcsConnectionString, profile.RalbetoConnectionString))

            '' Select the last used profile.
            If profile.ProfileName = Settings.LoginProfile Then
                cmbProfile.SelectedIndex = cmbProfile.Items.Count - 1
            End If
        Next

        butLogin.Enabled = cmbProfile.SelectedIndex >= 0 And txtUsername.Text.Length > 0
    End Sub

    Private Sub cmbProfile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbProfile.SelectedIndexChanged
        butLogin.Enabled = cmbProfile.SelectedIndex >= 0 And txtUsername.Text.Length > 0
    End Sub

    Private Sub txtUsername_TextChanged(sender As Object, e As EventArgs) Handles txtUsername.TextChanged
        butLogin.Enabled = cmbProfile.SelectedIndex >= 0 And txtUsername.Text.Length > 0
    End Sub

    Private Sub butLogin_Click(sender As Object, e As EventArgs) Handles butLogin.Click
        '' Define global Connection object.
        Connection = DirectCast(cmbProfile.SelectedItem, clsConnectionProfile)

        Try
            Dim OperatorCode As UInt16
            If UInt16.TryParse(txtUsername.Text, OperatorCode) AndAlso g_objCurrentUser.Login(OperatorCode, txtPassword.Text) Then
                Settings.LoginProfile = Connection.ProfileName

                'check if they want us to remember the password.
                If chkRememberMe.Checked Then
                    Settings.LoginRememberUser = True
                    Settings.LoginOperatorCode = OperatorCode
                    Settings.LoginOperatorPassword = txtPassword.Text
                    Settings.SaveSettings()
                Else
                    Settings.LoginRememberUser = False
                    Settings.LoginOperatorCode = OperatorCode
                    Settings.LoginOperatorPassword = ""
                    Settings.SaveSettings()
                End If

                ''OKAY, so we know they can login, but we should do a check before we
                ''allow them to go in...
                If Not DoDatabaseUpgradeCheck() Then
                    g_objCurrentUser.Logout()
                    Connection = Nothing
                    Exit Sub   ''Exit the Sub, as we don't want a succesful login now.
                End If

                DialogResult = Windows.Forms.DialogResult.OK
                'Log In
            Else
                Settings.LoginRememberUser = False
                Settings.LoginOperatorCode = ""
                Settings.LoginOperatorPassword = ""
                Settings.SaveSettings()
                Connection = Nothing
                MsgBox("Authentication failed." & vbCrLf & vbCrLf & _
                       "Check username/password and try again.", MsgBoxStyle.Critical, "Login")
            End If
        Catch ex As Exception
            Connection = Nothing
            MsgBox("Error logging in." & vbCrLf & vbCrLf & _
                   "Error details: " & ex.GetType.Name & ": " & ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Function DoDatabaseUpgradeCheck() As Boolean
        '' Check if the database is up-to-date.

        If IsDatabaseUpgradeNeeded(Connection.PcsConnectionString, Connection.RalbetoConnectionString) Then
            If MsgBox("Your database needs to be upgraded in order to use this version." & vbCrLf & vbCrLf & _
                    "Do you wish to perform the upgrade now?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Upgrade") = MsgBoxResult.Yes Then

                '' Do database checks and upgrades.
                Try
                    Return UpgradeDatabase(Connection.PcsConnectionString, Connection.RalbetoConnectionString)
                Catch ex As Exception
                    MsgBox("Failed to upgrade database." & vbCrLf & vbCrLf & _
                           "Error details: " & ex.GetType.Name & ": " & ex.Message, MsgBoxStyle.Critical, "Error")
                    Return False
                End Try
            Else
                Return False
            End If
        Else
            '' Database is up-to-date, no upgrade needed.
            Return True
        End If
    End Function

End Class

Friend Module modMain

    Public Sub Main()

        Application.EnableVisualStyles()


        Try
            ' A failed load falls back to default settings, saved at once; if even that fails, the
            ' application exits before any form opens.
            Settings = clsSettings.LoadSettings()
        Catch er As Exception
            ' Either settings file is newer version or there is an error reading the local settings file.
            ' So construct a new file
            Try
                Settings = New clsSettings
                Settings.SaveSettings()
            Catch err As Exception
                MsgBox("Application caused an error and will close" & vbCrLf & vbCrLf & err.GetType.ToString & vbCrLf & err.Message,
                        MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical,
                        "Plant Control System")
                Exit Sub
            End Try
        End Try

        Try
            ' False means the report engine is not ready and startup stops; an exception here is
            ' only shown, and startup continues.
            If CrystalVersion.CheckAndInstallUpdate(False) = False Then
                'User choose not to update Crystal so don't run Plant Control System
                Exit Sub
            End If
        Catch er As Exception
            MsgBox("Application caused an error and will close" & vbCrLf & vbCrLf & er.GetType.ToString & vbCrLf & er.Message,
                    MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical,
                    "Plant Control System")
        End Try

        Try
            Using frm = New frmMain
                Application.Run(frm)
            End Using
        Catch er As Exception
            MsgBox("Application caused an error and will close" & vbCrLf & vbCrLf & er.GetType.ToString & vbCrLf & er.Message,
                    MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical,
                    "Plant Control System")
        End Try

        Try
            ' Saved after the main window closes, even if it crashed; save errors are ignored so
            ' exit stays silent.
            Settings.SaveSettings()
        Catch er As Exception
        End Try


    End Sub

End Module

''' <summary>
''' Checks at start-up that the report runtime the program's reports need can be loaded.
''' </summary>
Friend NotInheritable Class CrystalVersion

    Private Const REPORT_ENGINE_TYPE As String = "CrystalDecisions.CrystalReports.Engine.ReportDocument, CrystalDecisions.CrystalReports.Engine"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns True when the report runtime is present. When it is not, the user is asked whether to go on
    ''' without reports (unless blnSilent), and False is returned when the user declines or when silent.
    ''' </summary>
    Public Shared Function CheckAndInstallUpdate(ByVal blnSilent As Boolean) As Boolean
        If Type.GetType(REPORT_ENGINE_TYPE, False) IsNot Nothing Then
            Return True
        End If

        If blnSilent Then
            Return False
        End If

        Return MsgBox("The report runtime is not installed, so reports cannot be shown." & vbCrLf & vbCrLf & "Start Plant Control System anyway?",
                      MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "Plant Control System") = MsgBoxResult.Yes
    End Function

End Class

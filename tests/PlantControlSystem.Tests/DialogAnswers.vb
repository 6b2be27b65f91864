''' <summary>
''' Answering the dialogs a screen opens, as a user would, while the test's own call waits on them.
''' </summary>
Friend Module DialogAnswers

    ''' <summary>Runs the action on the first visible form of type T (that fnMatch accepts, when given) once it shows.</summary>
    Public Sub WhenShown(Of T As Form)(ByVal actAnswer As Action(Of T), Optional ByVal fnMatch As Func(Of T, Boolean) = Nothing)
        Dim tmrWait As New Timer With {.Interval = 50}
        AddHandler tmrWait.Tick, Sub()
                                     Dim fDialog As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso (fnMatch Is Nothing OrElse fnMatch(f)))
                                     If fDialog Is Nothing Then Return
                                     tmrWait.Stop()
                                     tmrWait.Dispose()
                                     actAnswer(fDialog)
                                 End Sub
        tmrWait.Start()
    End Sub

    ''' <summary>Clicks the form's button of that caption (its &amp; left out); False when it has none.</summary>
    Public Function ClickButton(ByVal f As Form, ByVal strText As String) As Boolean
        Dim butFound As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = strText)
        If butFound Is Nothing Then Return False
        butFound.PerformClick()
        Return True
    End Function

End Module

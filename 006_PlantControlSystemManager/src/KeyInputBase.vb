''' <summary>
''' The base of the on-screen key input controls (such as Keyboard): raises the keys the user
''' presses as events, for a text box manager to apply to the active text box.
''' </summary>
<System.ComponentModel.DefaultEvent("Input")> _
Public MustInherit Class KeyInputBase
    Inherits UserControl

    Public Event Input(ByVal strKeyChar As String)
    Public Event InputEnter()
    Public Event InputBackspace()

    ''' <summary>
    ''' Enables or disables the Backspace key.
    ''' </summary>
    Public MustOverride Property EnableBackspace() As Boolean

    ''' <summary>
    ''' Enables or disables the Enter key.
    ''' </summary>
    Public MustOverride Property EnableEnter() As Boolean

    Friend Sub OnInput(ByVal strKeyChar As String)
        RaiseEvent Input(strKeyChar)
    End Sub

    Friend Sub OnInputEnter()
        RaiseEvent InputEnter()
    End Sub

    Friend Sub OnInputBackspace()
        RaiseEvent InputBackspace()
    End Sub

End Class

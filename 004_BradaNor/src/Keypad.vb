''' <summary>
''' A keypad control that turns button clicks into four events: the value buttons raise Input with
''' the clicked button's caption, while the Enter, Clear and Backspace buttons each raise their own
''' parameterless event. The Friend On methods raise the same events from code, so subscribers get
''' identical notifications whether a key was clicked or sent programmatically. DefaultEvent makes
''' Input the handler the designer creates when the control is double-clicked.
''' </summary>
<System.ComponentModel.DefaultEvent("Input")> _
Friend Class Keypad

    Public Event Input(ByVal strKeyChar As String)
    Public Event InputEnter()
    Public Event InputBackspace()
    Public Event InputClear()

    <System.ComponentModel.Description("Enables or disables the Enter button."), System.ComponentModel.DefaultValue(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Property EnableEnter() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <System.ComponentModel.Description("Enables or disables the Clear button."), System.ComponentModel.DefaultValue(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Property EnableClear() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <System.ComponentModel.Description("Enables or disables the Backspace button."), System.ComponentModel.DefaultValue(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Property EnableBackspace() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' The keypad keeps no input text of its own, so each subscriber decides what Enter, Clear or
    ''' Backspace does to its value.
    ''' </summary>
    Private Sub butPickAmountEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPickAmountEnter.Click
        RaiseEvent InputEnter()
    End Sub

    Private Sub butPickAmountClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPickAmountClear.Click
        RaiseEvent InputClear()
    End Sub

    Private Sub butPickAmountBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPickAmountBack.Click
        RaiseEvent InputBackspace()
    End Sub
    ''' <summary>
    ''' One handler serves all twelve value buttons. The key string is the sender's Text, so a
    ''' button captioned 00 sends the two-character string "00", and changing a caption changes what
    ''' Input delivers.
    ''' </summary>
    Private Sub butKeypad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPickAmount1.Click, butPickAmount3.Click, butPickAmount6.Click, butPickAmount9.Click, butPickAmountDecimal.Click, butPickAmount00.Click, butPickAmount0.Click, butPickAmount8.Click, butPickAmount5.Click, butPickAmount2.Click, butPickAmount7.Click, butPickAmount4.Click
        RaiseEvent Input(CType(sender, Button).Text)
    End Sub
    ''' <summary>
    ''' Lets code other than the buttons feed keys to the same Input subscribers; the string is
    ''' passed on unchecked and may be any length.
    ''' </summary>
    Friend Sub OnInput(ByVal strKeyChar As String)
        RaiseEvent Input(strKeyChar)
    End Sub
    Friend Sub OnInputEnter()
        RaiseEvent InputEnter()
    End Sub

    Friend Sub OnInputBackspace()
        RaiseEvent InputBackspace()
    End Sub

    Friend Sub OnInputClear()
        RaiseEvent InputClear()
    End Sub

End Class

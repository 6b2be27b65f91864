''' <summary>
''' The designer creates a handler for EnterChainEndReached when the component is double-clicked.
''' </summary>
<System.ComponentModel.DefaultEvent("EnterChainEndReached")> _
Class ActiveTextboxManager
    Inherits System.ComponentModel.Component

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Calls the parameterless constructor first, so InitializeComponent has run before the
        ' component joins the container.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#Region " Declarations"
    ''' <summary>
    ''' List of Textboxes participating in the Manager.
    ''' </summary>
    Private WithEvents m_lstEnrolledTextboxes As New TextBoxCollection
    ''' <summary>
    ''' Reference to the currently active textbox.
    ''' </summary>
    Private m_txtActiveTextbox As TextBox
    ''' <summary>
    ''' Gets or sets a value indicating if the Enter key acts like the Tab key.
    ''' </summary>
    Private m_blnEnterKeyBehaviour As Boolean = True
    ''' <summary>
    ''' Used to select the entire text of a newly focused textbox.
    ''' </summary>
    Private m_blnAlreadyFocused As Boolean
    ''' <summary>
    ''' Reference to the Keypad control
    ''' </summary>
    Private WithEvents m_kiKeyInput As Keypad
    ''' <summary>
    ''' Event fired when enter chain end reached
    ''' </summary>
    <System.ComponentModel.Description("Event fires when the Enter key is pressed, and the current textbox is the last one in the list.")> _
    Public Event EnterChainEndReached()
    ''' <summary>
    ''' Event fired when the active textbox changes
    ''' </summary>
    ''' <param name="txtOldActiveTextbox">Textbox that was active</param>
    ''' <param name="txtNewActiveTextbox">Textbox that is becoming active</param>
    <System.ComponentModel.Description("Event fires when the active textbox changes.")> _
    Public Event ActiveTextboxChanged(ByVal txtOldActiveTextbox As TextBox, ByVal txtNewActiveTextbox As TextBox)
#End Region

#Region " Properties"
#Region " Behaviour"
    ''' <summary>
    ''' The designer only writes the property when it differs from this DefaultValue, so the default
    ''' must match the field initializer.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Category("Behaviour")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    <System.ComponentModel.Description("Gets or sets a value indicating if the Enter button should move to the next field.")> _
    Public Property EnterKeyBehaviour() As Boolean
        Get
            Return m_blnEnterKeyBehaviour
        End Get
        Set(ByVal value As Boolean)
            m_blnEnterKeyBehaviour = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Category("Behaviour")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    <System.ComponentModel.Description("Gets or sets a value indicating if the manager should react to keypad presses.")> _
    Public Property EnableKeyInteraction() As Boolean = True
#End Region

#Region " Appearance"
    ''' <summary>
    ''' This default string must stay equal to the initializer below, or the designer will save or
    ''' drop the colour wrongly.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.DefaultValue(GetType(Color), "255, 144, 238, 144")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    <System.ComponentModel.Description("Gets or sets the background color for active textboxes.")> _
    Public Property ActiveTextboxColor() As Color = System.Drawing.Color.LightGreen
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.DefaultValue(GetType(Color), "255, 255, 255, 255")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    <System.ComponentModel.Description("Gets or sets the background color for inactive textboxes.")> _
    Public Property InactiveTextboxColor() As Color = System.Drawing.Color.White
#End Region

#Region " List of Enrolled Textboxes"
    ''' <summary>
    ''' Hidden from the property grid; boxes are enrolled in code through the returned collection,
    ''' whose Add and Remove events attach and detach the handlers.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Description("List of Textbox objects enrolled in this manager.")> _
    Public ReadOnly Property EnrolledTextboxes() As TextBoxCollection
        Get
            Return m_lstEnrolledTextboxes
        End Get
    End Property
    ''' <summary>
    ''' Handles the ItemAdded event of the m_lstEnrolledTextboxes control.
    ''' </summary>
    ''' <param name="item">The item that was just added.</param>
    Private Sub m_lstEnrolledTextboxes_ItemAdded(ByVal item As TextBox) Handles m_lstEnrolledTextboxes.ItemAdded
        ' Each ItemAdded attaches another set of handlers, so a box enrolled twice gets two sets
        ' and needs two removals.
        With item
            AddHandler .MouseUp, AddressOf Textbox_MouseUp
            AddHandler .GotFocus, AddressOf Textbox_GotFocus
            AddHandler .KeyPress, AddressOf Textbox_KeyPress
        End With
    End Sub
    ''' <summary>
    ''' Handles the ItemRemoved event of the m_lstEnrolledTextboxes control.
    ''' </summary>
    ''' <param name="item">The item that was just removed.</param>
    Private Sub m_lstEnrolledTextboxes_ItemRemoved(ByVal item As TextBox) Handles m_lstEnrolledTextboxes.ItemRemoved
        ' RemoveHandler matches by target and method, so these detach exactly the delegates
        ' attached in ItemAdded.
        With item
            RemoveHandler .MouseUp, AddressOf Textbox_MouseUp
            RemoveHandler .GotFocus, AddressOf Textbox_GotFocus
            RemoveHandler .KeyPress, AddressOf Textbox_KeyPress
        End With
    End Sub
    ''' <summary>
    ''' Handles the MouseUp event of the Textbox control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.MouseEventArgs" /> instance containing the event data.</param>
    Private Sub Textbox_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txtActive As TextBox = DirectCast(sender, TextBox)
        ' Runs only on the first click after focus arrived by mouse; a selection already dragged
        ' by the user is kept.
        If m_blnAlreadyFocused = False And txtActive.SelectionLength = 0 Then
            m_blnAlreadyFocused = True
            'select all the text in the textbox when clicked if previously not focused
            txtActive.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Handles the GotFocus event of the Textbox control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs" /> instance containing the event data.</param>
    Private Sub Textbox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txtActive As TextBox = DirectCast(sender, TextBox)
        ' Focus returning to the current box changes nothing; this also stops the Focus call in
        ' the ActiveTextbox setter from re-entering here.
        If Not txtActive Is m_txtActiveTextbox Then
            m_blnAlreadyFocused = False
            Me.ActiveTextbox = txtActive
            ' While a mouse button is down, the click will still place the caret, so select-all is
            ' left to MouseUp.
            If Control.MouseButtons = Windows.Forms.MouseButtons.None Then
                txtActive.SelectAll()
                m_blnAlreadyFocused = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the KeyPress event of the Textbox control. Checks for the Enter key.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="KeyPressEventArgs" /> instance containing the event data.</param>
    Private Sub Textbox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' A physical Enter on the active box goes through the keypad when one is assigned, so it
        ' follows the same path as the on-screen Enter key; Handled stops the character reaching the box.
        If CType(sender, TextBox) Is m_txtActiveTextbox Then
            If e.KeyChar = ChrW(Keys.Enter) Then
                If m_kiKeyInput IsNot Nothing Then
                    m_kiKeyInput.OnInputEnter()
                Else
                    m_kiKeyInput_InputEnter()
                End If
                e.Handled = True
            End If
        End If
    End Sub
#End Region

#Region " Key Input"
    ''' <summary>
    ''' Gets or sets the keypad control the manager should listen to.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Category("Behaviour")> _
    <System.ComponentModel.DefaultValue(CStr(Nothing))> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    <System.ComponentModel.Description("Gets or sets the keypad control the manager should listen to.")> _
    Public Property KeyInputControl() As Keypad
        Get
            Return m_kiKeyInput
        End Get
        Set(ByVal value As Keypad)
            ' Assigning a WithEvents field unhooks the old keypad's handlers and hooks the new
            ' one's.
            m_kiKeyInput = value
        End Set
    End Property
    ''' <summary>
    ''' Handles the Input event of the m_kiKeyInput control. Adds character to the textbox.
    ''' </summary>
    ''' <param name="strKeyChar">The key character.</param>
    Private Sub m_kiKeyInput_Input(ByVal strKeyChar As String) Handles m_kiKeyInput.Input
        'check if the control is allowed to process the input
        If Me.EnableKeyInteraction AndAlso Not m_txtActiveTextbox Is Nothing AndAlso Not m_txtActiveTextbox.ReadOnly Then
            ' Saved first, because setting Text resets the selection.
            Dim intSelectionStart As Integer = m_txtActiveTextbox.SelectionStart
            'first, remove any currently selected text
            m_txtActiveTextbox.Text = m_txtActiveTextbox.Text.Remove(intSelectionStart, m_txtActiveTextbox.SelectionLength)
            m_txtActiveTextbox.SelectionStart = intSelectionStart
            m_txtActiveTextbox.SelectionLength = 0
            'insert the pressed character in the textbox
            m_txtActiveTextbox.Text = m_txtActiveTextbox.Text.Substring(0, intSelectionStart) & strKeyChar & m_txtActiveTextbox.Text.Substring(intSelectionStart)
            m_txtActiveTextbox.SelectionStart = intSelectionStart + strKeyChar.Length
            ' Puts focus back on the box after the keypad press.
            m_txtActiveTextbox.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Handles the InputBackspace event of the m_kiKeyInput control. Removes a character from the textbox.
    ''' </summary>
    Private Sub m_kiKeyInput_InputBackspace() Handles m_kiKeyInput.InputBackspace
        'check if the control is allowed to process the input
        If Me.EnableKeyInteraction AndAlso Not m_txtActiveTextbox Is Nothing AndAlso Not m_txtActiveTextbox.ReadOnly Then
            Dim intSelectionStart As Integer = m_txtActiveTextbox.SelectionStart
            ' A selection is deleted whole; otherwise the character before the caret is removed.
            ' With "123" and the caret at 2, the result is "13" with the caret at 1.
            If m_txtActiveTextbox.SelectionLength > 0 Then
                'remove selected text
                m_txtActiveTextbox.Text = m_txtActiveTextbox.Text.Remove(intSelectionStart, m_txtActiveTextbox.SelectionLength)
                m_txtActiveTextbox.SelectionStart = intSelectionStart
            ElseIf intSelectionStart > 0 Then
                m_txtActiveTextbox.Text = m_txtActiveTextbox.Text.Remove(intSelectionStart - 1, 1)
                m_txtActiveTextbox.SelectionStart = intSelectionStart - 1
            End If
            m_txtActiveTextbox.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Handles the InputClear event of the m_kiKeyInput control. Clears the current textbox's text.
    ''' </summary>
    Private Sub m_kiKeyInput_InputClear() Handles m_kiKeyInput.InputClear
        'check if the control is allowed to process the input
        If Me.EnableKeyInteraction AndAlso Not m_txtActiveTextbox Is Nothing AndAlso Not m_txtActiveTextbox.ReadOnly Then
            'clear the textbox's text
            m_txtActiveTextbox.Text = ""
            m_txtActiveTextbox.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Handles the InputEnter event of the m_kiKeyInput control. Provides "Enter-as-Tab" behaviour.
    ''' </summary>
    Private Sub m_kiKeyInput_InputEnter() Handles m_kiKeyInput.InputEnter
        'check if the control is allowed to process the input and if it should replicate the TAB button
        If Me.EnableKeyInteraction AndAlso Not m_txtActiveTextbox Is Nothing AndAlso m_blnEnterKeyBehaviour AndAlso m_lstEnrolledTextboxes.Contains(m_txtActiveTextbox) Then
            'find the index of the active textbox
            Dim intActiveTextboxSearchindex As Integer = m_lstEnrolledTextboxes.IndexOf(m_txtActiveTextbox)
            'check of the current textbox is found and is not the last one on the list
            If intActiveTextboxSearchindex < m_lstEnrolledTextboxes.Count - 1 Then
                'search through the enrolled textboxes starting with the first one after the active one
                Dim intI As Integer
                ' The loop reads intI + 1, so it starts at the box after the active one and stops
                ' at the last box. With 4 boxes and active index 1, it checks indexes 2 and 3.
                For intI = intActiveTextboxSearchindex To m_lstEnrolledTextboxes.Count - 2
                    'activate the first enabled textbox on the list after the active one
                    If m_lstEnrolledTextboxes(intI + 1).Enabled AndAlso Not m_lstEnrolledTextboxes(intI + 1).ReadOnly Then
                        Me.ActiveTextbox = m_lstEnrolledTextboxes(intI + 1)
                        Exit Sub
                    End If
                Next
                'fire event indicating end of the enter-as-tab chain
                RaiseEvent EnterChainEndReached()
                'if current textbox is the last one, raise the enter chain end event
            Else
                RaiseEvent EnterChainEndReached()
            End If
        End If
    End Sub
#End Region

#Region " Active Textbox"
    ''' <summary>
    ''' Gets or sets the currently active Textbox.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.DefaultValue(CStr(Nothing))> _
    <System.ComponentModel.Description("Gets or sets the currently active Textbox.")> _
    Public Property ActiveTextbox() As TextBox
        Get
            Return m_txtActiveTextbox
        End Get
        Set(ByVal value As TextBox)
            ' Recolouring happens only on a real change. The new box gets the active colour even
            ' if it is read-only, and a box that is not enrolled is not coloured.
            If Not m_txtActiveTextbox Is value Then
                'set the colours for the enrolled textboxes
                Dim objEnumerator As IEnumerator(Of TextBox) = m_lstEnrolledTextboxes.GetEnumerator()
                While objEnumerator.MoveNext()
                    If objEnumerator.Current Is value Then
                        objEnumerator.Current.BackColor = Me.ActiveTextboxColor
                    ElseIf objEnumerator.Current.ReadOnly Then
                        ' Other read-only boxes are shown greyed with ButtonFace.
                        objEnumerator.Current.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.ButtonFace)
                    Else
                        objEnumerator.Current.BackColor = Me.InactiveTextboxColor
                    End If
                End While
                'raise the active textbox changed event
                RaiseEvent ActiveTextboxChanged(m_txtActiveTextbox, value)
                'set the new active textbox
                m_txtActiveTextbox = value
            End If
            ' The field is already set when Focus runs, so GotFocus sees the same box and does not
            ' call back into this setter. Focus and select-all also run when the value is
            ' unchanged.
            If Not m_txtActiveTextbox Is Nothing Then
                m_txtActiveTextbox.Focus()
                m_txtActiveTextbox.SelectAll()
            End If
        End Set
    End Property
#End Region
#End Region
End Class

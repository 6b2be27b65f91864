Imports System.ComponentModel

''' <summary>
''' Highlights one enrolled TextBox at a time and applies keypad digits, backspace, clear and Enter
''' to it. The keypad is ignored while EnableKeyInteraction is False or no box is active, and
''' its digits, backspace and clear while the active box is read-only.
''' </summary>
<DefaultEvent("EnterChainEndReached")> Public Class ActiveTextboxManager
    Inherits System.ComponentModel.Component

#Region "Campi"

    ''' <summary>
    ''' WithEvents lets the ItemAdded and ItemRemoved handlers below hook and unhook every box that
    ''' passes through this collection.
    ''' </summary>
    Private WithEvents m_lstEnrolledTextboxes As New TextBoxCollection()
    Private m_txtActiveTextbox As TextBox
    Private m_blnEnterKeyBehaviour As Boolean = True
    ''' <summary>
    ''' WithEvents ties the Input handlers to whichever keypad is assigned. Assigning Nothing leaves
    ''' the manager deaf to the keypad.
    ''' </summary>
    Private WithEvents m_kiKeyInput As KeyInputBase

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

#End Region

#Region "Costruttori"

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' MyClass.New runs InitializeComponent before the component joins the container.
        MyClass.New()
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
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
            ' In Finally so the base class is disposed even when disposing the inner container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#End Region

    <Description("Event fires when the Enter key is pressed, and the current textbox is the last one in the list.")> _
    Public Event EnterChainEndReached()

#Region "Proprietà"

    ''' <summary>
    ''' Gets or sets the background color for active textboxes.
    ''' </summary>
    <Category("Appearance"), _
    Description("Gets or sets the background color for active textboxes."), _
    DefaultValue(GetType(Color), "255, 144, 238, 144"), _
    EditorBrowsable(EditorBrowsableState.Always), _
    Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> Public Property ActiveTextboxColor As Color = Color.LightGreen

    ''' <summary>
    ''' Gets or sets the background color for inactive textboxes.
    ''' </summary>
    <Category("Appearance"), _
    Description("Gets or sets the background color for inactive textboxes."), _
    DefaultValue(GetType(Color), "255, 255, 255, 255"), _
    EditorBrowsable(EditorBrowsableState.Always), _
    Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> Public Property InactiveTextboxColor As Color = Color.White

    ''' <summary>
    ''' Gets or sets a value indicating if the manager should react to keypad presses.
    ''' </summary>
    <Category("Behaviour"), _
    Description("Gets or sets a value indicating if the manager should react to keypad presses."), _
    DefaultValue(True), _
    EditorBrowsable(EditorBrowsableState.Always), _
    Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> Public Property EnableKeyInteraction As Boolean = True

    ''' <summary>
    ''' List of Textbox objects enrolled in this manager.
    ''' </summary>
    <Browsable(False), _
    Description("List of Textbox objects enrolled in this manager."), _
    EditorBrowsable(EditorBrowsableState.Always)> Public ReadOnly Property EnrolledTextboxes As TextBoxCollection
        Get
            Return Me.m_lstEnrolledTextboxes
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the keypad control the manager should listen to.
    ''' </summary>
    <Category("Behaviour"), _
    Description("Gets or sets the keypad control the manager should listen to."), _
    DefaultValue(CStr(Nothing)), _
    EditorBrowsable(EditorBrowsableState.Always), _
    Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> Public Property KeyInputControl As KeyInputBase
        Get
            Return Me.m_kiKeyInput
        End Get
        Set(ByVal value As KeyInputBase)
            ' Through WithEvents, this assignment detaches the handlers from the previous keypad
            ' and attaches them to the new one.
            Me.m_kiKeyInput = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the currently active Textbox.
    ''' </summary>
    <Description("Gets or sets the currently active Textbox."), DefaultValue(CStr(Nothing)), _
    EditorBrowsable(EditorBrowsableState.Always), _
    Browsable(False)> Public Property ActiveTextbox As TextBox
        Get
            Return Me.m_txtActiveTextbox
        End Get
        Set(ByVal value As TextBox)
            ' Every enrolled box is recoloured, not only the old and new active ones. A value that
            ' is Nothing or not enrolled leaves every box unhighlighted. Read-only boxes always
            ' get ButtonFace.
            For Each txtElem In m_lstEnrolledTextboxes
                If txtElem Is value Then
                    'Cambia colore all'active textbox
                    txtElem.BackColor = Me.ActiveTextboxColor
                ElseIf txtElem.ReadOnly Then
                    'Cambia colore
                    txtElem.BackColor = Color.FromKnownColor(KnownColor.ButtonFace)
                Else
                    'De-"illumina" le altre textbox.
                    txtElem.BackColor = Me.InactiveTextboxColor
                End If
            Next
            ' Stored before Focus, because Focus raises GotFocus and Textbox_Click then finds the
            ' box already active and does not call this setter again.
            m_txtActiveTextbox = value
            If Not m_txtActiveTextbox Is Nothing Then
                m_txtActiveTextbox.Focus()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating if the Enter button should move to the next field.
    ''' </summary>
    <Category("Behaviour"), _
    Description("Gets or sets a value indicating if the Enter button should move to the next field."), _
    DefaultValue(True), _
    EditorBrowsable(EditorBrowsableState.Always), _
    Browsable(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> Public Property EnterKeyBehaviour As Boolean
        Get
            Return Me.m_blnEnterKeyBehaviour
        End Get
        Set(ByVal value As Boolean)
            Me.m_blnEnterKeyBehaviour = value
        End Set
    End Property

#End Region

#Region "Gestione Eventi"

    ''' <summary>
    ''' Gestisce l'azione da associare ad una Textbox inserita nella collezione.
    ''' </summary>
    Private Sub m_lstEnrolledTextboxes_ItemAdded(ByVal item As TextBox) Handles m_lstEnrolledTextboxes.ItemAdded
        ' All three events share one handler, and the identity check there makes repeated firing
        ' on one tap harmless.
        AddHandler item.Click, AddressOf Textbox_Click
        AddHandler item.MouseDown, AddressOf Textbox_Click
        AddHandler item.GotFocus, AddressOf Textbox_Click
        AddHandler item.KeyPress, AddressOf Textbox_KeyPress
    End Sub

    ''' <summary>
    ''' Gestisce l'azione da annullare ad una Textbox rimossa dalla collezione.
    ''' </summary>
    Private Sub m_lstEnrolledTextboxes_ItemRemoved(ByVal item As TextBox) Handles m_lstEnrolledTextboxes.ItemRemoved
        ' Each ItemRemoved detaches one set of handlers. A box enrolled twice keeps one set after
        ' a single removal.
        RemoveHandler item.Click, AddressOf Textbox_Click
        RemoveHandler item.MouseDown, AddressOf Textbox_Click
        RemoveHandler item.GotFocus, AddressOf Textbox_Click
        RemoveHandler item.KeyPress, AddressOf Textbox_KeyPress
    End Sub

    ''' <summary>
    ''' Gestisce l'evento di click su una textbox.
    ''' </summary>
    Private Sub Textbox_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'Recupera la textbox da cui è scattato l'evento di click
        Dim txtTextboxCliccata As TextBox = DirectCast(sender, TextBox)
        ' Without this check, the Focus call in the setter would re-enter it through GotFocus.
        If Not txtTextboxCliccata Is Me.m_txtActiveTextbox Then Me.ActiveTextbox = txtTextboxCliccata 'Imposta come textbox attiva quella cliccata.
    End Sub

    ''' <summary>
    ''' Cattura l'evento di pressione di invio sulla textbox attivata.
    ''' </summary>
    Private Sub Textbox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Se è stato premuto invio e la sorgente è la textbox attiva, scatena l'evento corrispondente.
        If (DirectCast(sender, TextBox) Is m_txtActiveTextbox) AndAlso (e.KeyChar = ChrW(Keys.Enter)) Then
            If Not Me.m_kiKeyInput Is Nothing Then
                Me.m_kiKeyInput.OnInputEnter()
            Else
                Me.m_kiKeyInput_InputEnter()
            End If
            ' Stops the TextBox from processing the carriage return itself.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Gestisce la pressione di una cifra da tastierino NumPad.
    ''' </summary>
    ''' <param name="strKeyChar">Cifra premuta.</param>
    Private Sub m_kiKeyInput_Input(ByVal strKeyChar As String) Handles m_kiKeyInput.Input
        'Esce se non è abilitata l'interazione o manca la Textbox attiva.
        If Me.EnableKeyInteraction AndAlso Not Me.m_txtActiveTextbox Is Nothing AndAlso Not Me.m_txtActiveTextbox.ReadOnly Then
            'Implementato comportamento simile ai Windows Form standard.
            'La pressione di un pulsante prevede: eliminazione del testo selectionato; inserimento del nuovo testo; avanzamento del cursore di 1 posto.
            Dim intSelectionStart As Integer = Me.m_txtActiveTextbox.SelectionStart
            'Eliminazione del testo selezionato.
            m_txtActiveTextbox.Text = m_txtActiveTextbox.Text.Remove(intSelectionStart, Me.m_txtActiveTextbox.SelectionLength)
            ' Assigning Text resets the caret, so it is restored here. Example: "1234" with start
            ' 1 and length 2 becomes "14", caret 1.
            Me.m_txtActiveTextbox.SelectionStart = intSelectionStart
            Me.m_txtActiveTextbox.SelectionLength = 0
            'Inserimento del nuovo testo.
            Me.m_txtActiveTextbox.Text = Me.m_txtActiveTextbox.Text.Substring(0, intSelectionStart) & strKeyChar & Me.m_txtActiveTextbox.Text.Substring(intSelectionStart)
            ' Continuing the example, key "9" gives "194" with the caret at 2, after the inserted
            ' text.
            Me.m_txtActiveTextbox.SelectionStart = intSelectionStart + strKeyChar.Length
            ' Returns focus to the box after a tap on the keypad.
            Me.m_txtActiveTextbox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Gestisce la pressione del tasto backspace del tastierino NumPad.
    ''' </summary>
    Private Sub m_kiKeyInput_InputBackspace() Handles m_kiKeyInput.InputBackspace
        'Esce se non è abilitata l'interazione o manca la Textbox attiva.
        If Me.EnableKeyInteraction AndAlso Not Me.m_txtActiveTextbox Is Nothing AndAlso Not Me.m_txtActiveTextbox.ReadOnly Then
            ' A selection is deleted as a whole. Otherwise the character before the caret goes,
            ' for example "123" with the caret at 2 gives "13" with the caret at 1. At position 0
            ' with no selection the text is unchanged.
            Dim intPosizioneCursore As Integer = Me.m_txtActiveTextbox.SelectionStart
            If Me.m_txtActiveTextbox.SelectionLength > 0 Then
                'Eliminazione del testo selezionato.
                m_txtActiveTextbox.Text = m_txtActiveTextbox.Text.Remove(intPosizioneCursore, Me.m_txtActiveTextbox.SelectionLength)
                Me.m_txtActiveTextbox.SelectionStart = intPosizioneCursore
            ElseIf intPosizioneCursore > 0 Then
                'Implementazione "Del".
                m_txtActiveTextbox.Text = m_txtActiveTextbox.Text.Remove(intPosizioneCursore - 1, 1)
                Me.m_txtActiveTextbox.SelectionStart = intPosizioneCursore - 1
            End If
            Me.m_txtActiveTextbox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Gestisce la pressione del pulsante Clear del tastierino NumPad.
    ''' </summary>
    Private Sub m_kiKeyInput_InputClear() Handles m_kiKeyInput.InputClear
        'Esce se non è abilitata l'interazione o manca la Textbox attiva.
        If Me.EnableKeyInteraction AndAlso Not Me.m_txtActiveTextbox Is Nothing AndAlso Not Me.m_txtActiveTextbox.ReadOnly Then
            'Cancella la textbox.
            Me.m_txtActiveTextbox.Text = ""
            ' Clear empties the whole text regardless of the selection.
            Me.m_txtActiveTextbox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Gestisce la pressione del pulsante Enter (Invio) del tastierino NumPad
    ''' </summary>
    Private Sub m_kiKeyInput_InputEnter() Handles m_kiKeyInput.InputEnter
        'Esce se non è abilitata l'interazione o manca la Textbox attiva oppure se non è abilitato il comportamento dell'Invio.
        If Me.EnableKeyInteraction AndAlso Not Me.m_txtActiveTextbox Is Nothing AndAlso Me.m_blnEnterKeyBehaviour AndAlso Me.m_lstEnrolledTextboxes.Contains(Me.m_txtActiveTextbox) Then
            ' Runs only while the active box is enrolled. If Enter finds no box to move to, the
            ' active box stays as it is and only the event fires.
            Dim intActiveIndex As Integer = Me.m_lstEnrolledTextboxes.IndexOf(Me.m_txtActiveTextbox)
            If intActiveIndex < Me.m_lstEnrolledTextboxes.Count - 1 Then
                'Cerca la prima textbox abilitata e modificabile.
                While intActiveIndex < Me.m_lstEnrolledTextboxes.Count - 1
                    ' Disabled or read-only boxes are skipped. Example: with A, B (read-only) and
                    ' C, Enter on A activates C. With B and C both read-only, it raises
                    ' EnterChainEndReached instead.
                    If (Me.m_lstEnrolledTextboxes(intActiveIndex + 1).Enabled) AndAlso Not Me.m_lstEnrolledTextboxes(intActiveIndex + 1).ReadOnly Then
                        Me.ActiveTextbox = Me.m_lstEnrolledTextboxes(intActiveIndex + 1)
                        Exit Sub
                    End If
                    intActiveIndex += 1
                End While
                'Raggiunto l'ultimo elemento in elenco, non c'è più nessuna textbox attiva.
                RaiseEvent EnterChainEndReached()
            Else
                ' The active box is the last in the list.
                RaiseEvent EnterChainEndReached()
            End If
        End If
    End Sub

#End Region

End Class

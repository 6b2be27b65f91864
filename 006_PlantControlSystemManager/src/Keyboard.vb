''' <summary>
''' An on-screen keyboard control that turns button clicks into text through the KeyInputBase hooks
''' OnInput, OnInputEnter and OnInputBackspace. Each numbered button stores its key ID in Tag, and a
''' click looks that ID up in m_akkKeys to pick the string for the current Shift and Caps state.
''' Toggling either Shift checkbox or Caps relabels every numbered button in tlpLayout, so captions
''' show what a click would send. The two Shift checkboxes mirror each other, so either one sets the
''' shifted state.
''' </summary>
Public Class Keyboard
    Inherits KeyInputBase

#Region " Class KeyboardKey "
    ''' <summary>
    ''' One key's ID plus its string for each of the four Shift/Caps combinations; when
    ''' blnOutputsChar is False the strings serve only as button captions and a click sends nothing.
    ''' </summary>
    Private Structure KeyboardKey
        Dim intKeyID As Integer
        Dim blnOutputsChar As Boolean
        Dim strNormal As String
        Dim strShift As String
        Dim strCaps As String
        Dim strShiftCaps As String

        ''' <summary>
        ''' Copies strNormal into all four states, so the key reads the same under any modifier, as
        ''' "Tab" does.
        ''' </summary>
        Public Sub New(intKeyID As Integer, blnOutputsChar As Boolean, strNormal As String)
            Me.intKeyID = intKeyID
            Me.blnOutputsChar = blnOutputsChar
            Me.strNormal = strNormal
            Me.strShift = strNormal
            Me.strCaps = strNormal
            Me.strShiftCaps = strNormal
        End Sub

        ''' <summary>
        ''' Caps alone gives the normal string and Shift+Caps gives the shifted one, so Caps never
        ''' changes digits or punctuation: key 16 gives "1" under Caps and "!" under Shift+Caps.
        ''' </summary>
        Public Sub New(intKeyID As Integer, blnOutputsChar As Boolean, strNormal As String, strShift As String)
            Me.intKeyID = intKeyID
            Me.blnOutputsChar = blnOutputsChar
            Me.strNormal = strNormal
            Me.strShift = strShift
            Me.strCaps = strNormal
            Me.strShiftCaps = strShift
        End Sub

        ''' <summary>
        ''' Used for letters so Caps alone uppercases and Shift+Caps cancels back to lowercase: key
        ''' 30 gives "q", "Q", "Q", "q" in that order.
        ''' </summary>
        Public Sub New(intKeyID As Integer, blnOutputsChar As Boolean, strNormal As String, strShift As String, strCaps As String, strShiftCaps As String)
            Me.intKeyID = intKeyID
            Me.blnOutputsChar = blnOutputsChar
            Me.strNormal = strNormal
            Me.strShift = strShift
            Me.strCaps = strCaps
            Me.strShiftCaps = strShiftCaps
        End Sub

        ''' <summary>
        ''' The four branches cover every combination of the two flags, so exactly one of them
        ''' assigns the result.
        ''' </summary>
        Public Function GetChar(blnShifted As Boolean, blnCapsLock As Boolean) As String
            If blnShifted = False AndAlso blnCapsLock = False Then
                GetChar = strNormal
            ElseIf blnShifted = True AndAlso blnCapsLock = False Then
                GetChar = strShift
            ElseIf blnShifted = False AndAlso blnCapsLock = True Then
                GetChar = strCaps
            ElseIf blnShifted = True AndAlso blnCapsLock = True Then
                GetChar = strShiftCaps
            End If
        End Function
    End Structure
#End Region
    ''' <summary>
    ''' Lookup goes by intKeyID, not by array position, so order here does not matter; IDs must
    ''' match the numeric Tag values of the buttons. IDs 68 to 70 have no entry, and 71 is the space
    ''' bar.
    ''' </summary>
    Private m_akkKeys() As KeyboardKey = 
    {
        New KeyboardKey(15, True, "`", "~"),
        New KeyboardKey(16, True, "1", "!"),
        New KeyboardKey(17, True, "2", "@"),
        New KeyboardKey(18, True, "3", "#"),
        New KeyboardKey(19, True, "4", "$"),
        New KeyboardKey(20, True, "5", "%"),
        New KeyboardKey(21, True, "6", "^"),
        New KeyboardKey(22, True, "7", "&"),
        New KeyboardKey(23, True, "8", "*"),
        New KeyboardKey(24, True, "9", "("),
        New KeyboardKey(25, True, "0", ")"),
        New KeyboardKey(26, True, "-", "_"),
        New KeyboardKey(27, True, "=", "+"),
        New KeyboardKey(28, False, "Backspace"),
        New KeyboardKey(29, False, "Tab"),
        New KeyboardKey(30, True, "q", "Q", "Q", "q"),
        New KeyboardKey(31, True, "w", "W", "W", "w"),
        New KeyboardKey(32, True, "e", "E", "E", "e"),
        New KeyboardKey(33, True, "r", "R", "R", "r"),
        New KeyboardKey(34, True, "t", "T", "T", "t"),
        New KeyboardKey(35, True, "y", "Y", "Y", "y"),
        New KeyboardKey(36, True, "u", "U", "U", "u"),
        New KeyboardKey(37, True, "i", "I", "I", "i"),
        New KeyboardKey(38, True, "o", "O", "O", "o"),
        New KeyboardKey(39, True, "p", "P", "P", "p"),
        New KeyboardKey(40, True, "[", "{"),
        New KeyboardKey(41, True, "]", "}"),
        New KeyboardKey(42, True, "\", "|"),
        New KeyboardKey(43, False, "Caps"),
        New KeyboardKey(44, True, "a", "A", "A", "a"),
        New KeyboardKey(45, True, "s", "S", "S", "s"),
        New KeyboardKey(46, True, "d", "D", "D", "d"),
        New KeyboardKey(47, True, "f", "F", "F", "f"),
        New KeyboardKey(48, True, "g", "G", "G", "g"),
        New KeyboardKey(49, True, "h", "H", "H", "h"),
        New KeyboardKey(50, True, "j", "J", "J", "j"),
        New KeyboardKey(51, True, "k", "K", "K", "k"),
        New KeyboardKey(52, True, "l", "L", "L", "l"),
        New KeyboardKey(53, True, ";", ":"),
        New KeyboardKey(54, True, "'", Chr(34)),
        New KeyboardKey(55, False, "Enter"),
        New KeyboardKey(56, False, "SHIFT"),
        New KeyboardKey(57, True, "z", "Z", "Z", "z"),
        New KeyboardKey(58, True, "x", "X", "X", "x"),
        New KeyboardKey(59, True, "c", "C", "C", "c"),
        New KeyboardKey(60, True, "v", "V", "V", "v"),
        New KeyboardKey(61, True, "b", "B", "B", "b"),
        New KeyboardKey(62, True, "n", "N", "N", "n"),
        New KeyboardKey(63, True, "m", "M", "M", "m"),
        New KeyboardKey(64, True, ",", "<"),
        New KeyboardKey(65, True, ".", ">"),
        New KeyboardKey(66, True, "/", "?"),
        New KeyboardKey(67, False, "SHIFT"),
        New KeyboardKey(71, True, " ")
    }

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads and writes the Backspace button's Enabled state directly, so a disabled button also
    ''' stops its click from raising OnInputBackspace.
    ''' </summary>
    Public Overrides Property EnableBackspace() As Boolean
        Get
            Return butBackspace.Enabled
        End Get
        Set(value As Boolean)
            butBackspace.Enabled = value
        End Set
    End Property

    Public Overrides Property EnableEnter() As Boolean
        Get
            Return butEnter.Enabled
        End Get
        Set(value As Boolean)
            butEnter.Enabled = value
        End Set
    End Property
    ''' <summary>
    ''' Handles every key button; the Shift and Caps checkboxes are not listed and only change
    ''' modes. Enter and Backspace are matched by reference before any Tag lookup, so they raise
    ''' their own events rather than a string.
    ''' </summary>
    Private Sub butKeypad_Click(sender As Object, e As EventArgs) Handles but16.Click, but17.Click, but18.Click, but19.Click, butTab.Click,
                                                                          but15.Click, but30.Click, but31.Click, but32.Click, butBackspace.Click,
                                                                          but33.Click, but34.Click, but35.Click, but36.Click, but37.Click,
                                                                          but38.Click, but39.Click, but40.Click, but41.Click, but42.Click,
                                                                          butEnter.Click, but44.Click, but45.Click, but46.Click, but47.Click,
                                                                          but48.Click, but49.Click, but50.Click, but51.Click, but52.Click,
                                                                          but53.Click, but54.Click, but57.Click, but58.Click, but59.Click,
                                                                          but60.Click, but61.Click, but62.Click, but63.Click, but64.Click,
                                                                          but65.Click, but66.Click, but71.Click, but27.Click,
                                                                          but20.Click, but21.Click, but22.Click, but23.Click, but24.Click,
                                                                          but25.Click, but26.Click

        Dim butCurrent As Button
        Dim kkCurrentKey As KeyboardKey

        butCurrent = CType(sender, Button)
        If butCurrent Is butEnter Then
            'to enter, presume that the output will also be [Enter]
            OnInputEnter()
            Exit Sub
        ElseIf butCurrent Is butBackspace Then
            'backspace
            OnInputBackspace()
            Exit Sub
        End If

        'process the key-press.
        kkCurrentKey = GetKey(CInt(butCurrent.Tag))
        ' Keys such as Tab (29) reach this point but have blnOutputsChar False, so a click on them
        ' emits nothing; an unknown Tag yields the -1 entry, which is also False.
        If kkCurrentKey.blnOutputsChar = True Then
            ' Shift state is read from chkLShift only; this works because the two Shift checkboxes
            ' are always kept equal.
            OnInput(kkCurrentKey.GetChar(chkLShift.Checked, chkCaps.Checked))
        End If
    End Sub

    Private Sub chkLShift_CheckedChanged(sender As Object, e As EventArgs) Handles chkLShift.CheckedChanged
        ' Setting chkRShift raises its handler, which writes the same value back; a WinForms
        ' CheckBox raises CheckedChanged only when the value actually changes, so the loop stops
        ' after one bounce. SetShiftMode therefore runs twice per toggle.
        chkRShift.Checked = chkLShift.Checked
        SetShiftMode(chkLShift.Checked, chkCaps.Checked)
    End Sub

    Private Sub chkRShift_CheckedChanged(sender As Object, e As EventArgs) Handles chkRShift.CheckedChanged
        chkLShift.Checked = chkRShift.Checked
        SetShiftMode(chkRShift.Checked, chkCaps.Checked)
    End Sub

    Private Sub chkCaps_CheckedChanged(sender As Object, e As EventArgs) Handles chkCaps.CheckedChanged
        SetShiftMode(chkLShift.Checked, chkCaps.Checked)
    End Sub

    Private Sub SetShiftMode(blnShifted As Boolean, blnCapsLock As Boolean)
        Dim ctlCurrentControl As Object
        Dim butTemp As Button
        Dim kkCurrentKey As KeyboardKey

        ' Only controls placed directly in tlpLayout are visited; buttons nested inside other
        ' containers are not relabelled.
        For Each ctlCurrentControl In tlpLayout.Controls
            If TypeOf ctlCurrentControl Is Button Then
                'find all the buttons that are numbered (buttons without numbers don't change)
                butTemp = CType(ctlCurrentControl, Button)
                ' Buttons whose Tag is missing or not numeric keep their fixed text.
                If butTemp.Tag IsNot Nothing AndAlso IsNumeric(butTemp.Tag) Then
                    'we found a numbered button. get the corresponding value and set this key.
                    kkCurrentKey = GetKey(CInt(butTemp.Tag))
                    ' Skips the -1 entry that GetKey returns for a Tag with no table match, so
                    ' such a button keeps its current caption.
                    If kkCurrentKey.intKeyID >= 0 Then
                        ' A single "&" in Button.Text marks a mnemonic and is not drawn, so the
                        ' shifted 7 key (22) needs "&&" to show a literal ampersand.
                        If kkCurrentKey.GetChar(blnShifted, blnCapsLock) = "&" Then
                            butTemp.Text = "&&"
                        Else
                            butTemp.Text = kkCurrentKey.GetChar(blnShifted, blnCapsLock)
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Does a linear search of m_akkKeys and returns the first entry whose ID matches.
    ''' </summary>
    Private Function GetKey(intKeyID As Integer) As KeyboardKey
        Dim kkTemp As KeyboardKey

        For Each kkTemp In m_akkKeys
            If kkTemp.intKeyID = intKeyID Then
                GetKey = kkTemp
                Exit Function
            End If
        Next

        ' No match gives ID -1, empty strings and blnOutputsChar False, so callers test those
        ' fields instead of checking for Nothing.
        GetKey = New KeyboardKey(-1, False, "")
    End Function
End Class

''' <summary>
''' Builds fixed-width plain-text layout strings (rules, padded or aligned fields, word-wrapped
''' paragraphs) and formats currency, weight and date values, measuring text against a line width
''' held by the instance. The width and the weight decimal places come from the constructor, and
''' SetDocumentWidth can change the width between calls while returning an empty string, so calling
''' it adds no text to the output. The three block-text methods split text on spaces and call
''' MakeLine repeatedly; MakeLine advances a shared word index and reports through a flag whether
''' words remain, and each line is ended with a carriage return.
''' </summary>
Public Class clsXsltTextExtensions


#Region " ENUM "


#End Region

#Region " FIELDS "
    ''' <summary>
    ''' Characters per line, used by HorizontalLine, CenterAlignText, LeftRightAlignText and the
    ''' block-text methods.
    ''' </summary>
    Private m_intDocumentWidth As Integer
    ''' <summary>
    ''' Appended to the "N" format in FormatWeight, so a value of 3 gives the format string "N3".
    ''' </summary>
    Private m_intWeightDecimalPlaces As Integer
#End Region

#Region " PROPERTIES "

#End Region

#Region " CONSTRUCTORS "
    Public Sub New(ByVal intDocumentWidth As Integer, ByVal intWeightDecimalPlaces As Integer)
        m_intDocumentWidth = intDocumentWidth
        m_intWeightDecimalPlaces = intWeightDecimalPlaces
    End Sub

#End Region

#Region " PUBLIC METHODS "
    Public Function SetDocumentWidth(ByVal intWidth As Integer) As String
        m_intDocumentWidth = intWidth
        Return ""
    End Function

    Public Function HorizontalLine() As String
        ' Lines end with a carriage return only, with no line feed.
        Return New String("-", m_intDocumentWidth) & ControlChars.Cr
    End Function

    Public Function Padding(ByVal intLength As Integer) As String
        Return New String(" ", intLength)
    End Function

    Public Function CenterAlignText(ByVal strText As String) As String
        ' Pads on the left only. Width 40 with 10 characters gives 30 / 2 = 15 spaces; CInt rounds
        ' halves to even, so 31 / 2 gives 16 and 29 / 2 gives 14. Text longer than the width keeps
        ' its leftmost characters.
        Dim intTextPosition As Integer = m_intDocumentWidth - strText.Length
        If intTextPosition < 0 Then
            Return strText.Substring(0, m_intDocumentWidth)
        Else
            Return New String(" ", CInt(intTextPosition / 2)) & strText
        End If
    End Function

    Public Function FixAlignText(ByVal strText As String, ByVal intDisplayWidth As Integer, ByVal intAlign As Integer) As String
        Dim intPaddingTotal As Integer
        Dim intPaddingStart As Integer
        Dim intPaddingEnd As Integer

        ' Any alignment value not matched here falls through to a blank field of intDisplayWidth
        ' spaces.
        Select Case intAlign
            Case Enums.TextAlignment.Left
                If intDisplayWidth > 0 Then
                    If strText.Length > intDisplayWidth Then
                        Return strText.Substring(0, intDisplayWidth)
                    Else
                        Return strText & New String(" ", intDisplayWidth - strText.Length)
                    End If
                Else
                    Return String.Empty
                End If
            Case Enums.TextAlignment.Right
                If intDisplayWidth > 0 Then
                    If strText.Length > intDisplayWidth Then
                        ' Overlong text keeps its rightmost characters.
                        Return strText.Substring(strText.Length - intDisplayWidth, intDisplayWidth)
                    Else
                        Return New String(" ", intDisplayWidth - strText.Length) & strText
                    End If
                Else
                    Return String.Empty
                End If
            Case Enums.TextAlignment.Centre
                If intDisplayWidth > 0 Then
                    If strText.Length > intDisplayWidth Then
                        ' Overlong text keeps a middle slice: length 13 in width 10 starts at
                        ' CInt(1.5) = 2.
                        Return strText.Substring(CInt((strText.Length - intDisplayWidth) / 2), intDisplayWidth)
                    Else
                        ' Width 10 with "abc" gives total 5 and end Int(2) = 2, so start is 3 and
                        ' the right side gets 10 - 6 = 4 spaces; any odd space goes to the right.
                        intPaddingTotal = CInt(Int(intDisplayWidth / 2))
                        intPaddingEnd = CInt(Int(strText.Length / 2 + 0.5))
                        intPaddingStart = intPaddingTotal - intPaddingEnd
                        ' This happens when the text nearly fills the field: width 5 with 5
                        ' characters gives 2 - 3 = -1.
                        If intPaddingStart < 0 Then intPaddingStart = 0
                        Return New String(" ", intPaddingStart) & strText & New String(" ", intDisplayWidth - (intPaddingStart + strText.Length))
                    End If
                Else
                    Return String.Empty
                End If

        End Select
        Return New String(" ", intDisplayWidth)
    End Function

    Public Function FormatCurrency(ByVal decValue As Decimal) As String
        ' The currency symbol and separators come from the current culture.
        Return decValue.ToString("C2")
    End Function

    Public Function FormatWeight(ByVal decValue As Decimal) As String
        Return decValue.ToString("N" & m_intWeightDecimalPlaces)
    End Function

    Public Function FormatDate(ByVal dValue As Date) As String
        ' Uses a 12-hour clock with an AM/PM designator and two spaces before the time.
        ' FormatDateShort uses a 24-hour clock.
        Return dValue.ToString("dddd, dd/MM/yyyy  hh:mm tt")
    End Function

    Public Function FormatDateShort(ByVal dValue As Date) As String
        Return dValue.ToString("dd/MM/yyyy HH:mm")
    End Function

    Public Function LeftRightAlignText(ByVal strLeftText As String, ByVal strRightText As String) As String
        Dim intLeftWidth As Integer

        ' The right text alone fills the line, so the left text is dropped and the rightmost
        ' characters are kept.
        If strRightText.Length >= m_intDocumentWidth Then
            Return strRightText.Substring(strRightText.Length - m_intDocumentWidth)
        ElseIf strRightText.Length + 1 >= m_intDocumentWidth Then
            Return " " & strRightText.Substring(strRightText.Length - m_intDocumentWidth + 1)
        ElseIf strLeftText.Length + strRightText.Length + 1 > m_intDocumentWidth Then
            intLeftWidth = m_intDocumentWidth - (strRightText.Length + 1)
            Return strLeftText.Substring(0, intLeftWidth) & " " & strRightText
        Else
            intLeftWidth = m_intDocumentWidth - (strLeftText.Length + strRightText.Length)
            ' The gap is sized so the result is exactly the document width.
            Return strLeftText & New String(" ", intLeftWidth) & strRightText
        End If
    End Function

    Public Function DisplayBlockText(ByVal strText As String) As String
        ' Consecutive spaces give empty words. Empty input still yields one line holding only a
        ' carriage return.
        Dim strWords As String() = strText.Split(" "c)
        Dim strOutput As String = ""
        Dim blnOverflow As Boolean = True
        Dim intStart As Integer
        Do While blnOverflow
            strOutput &= MakeLine(strWords, m_intDocumentWidth, intStart, blnOverflow) & ControlChars.Cr
        Loop
        Return strOutput
    End Function

    Public Function DisplayBlockTextIndented(ByVal strText As String, ByVal intIndent As Integer) As String
        Dim intStart As Integer
        Dim strWords As String() = strText.Split(" "c)
        Dim strOutput As String = ""
        Dim blnOverflow As Boolean = True
        ' Returns nothing when the indent leaves no room on a line.
        If m_intDocumentWidth - intIndent < 1 Then Return String.Empty
        Do While blnOverflow
            strOutput &= New String(" ", intIndent) & MakeLine(strWords, m_intDocumentWidth - intIndent, intStart, blnOverflow) & ControlChars.Cr
        Loop
        Return strOutput
    End Function

    Public Function DisplayBlockTextIndentedZeroFirstLine(ByVal strText As String, ByVal intIndent As Integer) As String
        Dim strWords As String() = strText.Split(" "c)
        Dim strOutput As String = ""
        Dim strPrefix As String
        Dim blnOverflow As Boolean = True
        Dim intStart As Integer
        ' The first line is not indented, yet it is still limited to the indented line length.
        Dim intLineLen As Integer = m_intDocumentWidth - intIndent
        If intLineLen < 1 Then Return String.Empty
        strPrefix = String.Empty
        Do While blnOverflow
            strOutput &= strPrefix & MakeLine(strWords, intLineLen, intStart, blnOverflow) & ControlChars.Cr
            strPrefix = New String(" ", intIndent)
        Loop
        Return strOutput
    End Function

#End Region

#Region " PROTECTED METHODS "
#End Region

#Region " PRIVATE METHODS "
    ''' <summary>
    ''' Greedily adds words while the space-joined length stays within intWidth. On return, intStart
    ''' points at the next unused word and blnOverflow is True while words remain. Once every word
    ''' has been used, it returns an empty string and leaves blnOverflow unchanged.
    ''' </summary>
    Private Function MakeLine(ByVal astrWords As String(), ByVal intWidth As Integer, ByRef intStart As Integer, ByRef blnOverflow As Boolean) As String
        Dim strTemp As String = ""
        Dim strWords As New List(Of String)
        Dim i As Integer
        If intStart >= astrWords.Length Then Return strTemp
        blnOverflow = False
        For i = intStart To astrWords.Length - 1
            strWords.Add(astrWords(i))
            If Join(strWords.ToArray, " ").Length > intWidth Then
                blnOverflow = True
                Exit For
            Else
                intStart = i + 1
                strTemp = Join(strWords.ToArray, " ")
            End If
        Next
        ' A first word longer than the line is cut to the width and its remainder is discarded. In
        ' width 5, "abcdefgh" gives "abcde".
        If strTemp.Length = 0 AndAlso blnOverflow Then
            strTemp = astrWords(intStart).Substring(0, intWidth)
            intStart = i + 1
            If intStart >= astrWords.Length Then blnOverflow = False
        End If
        ' Trimming removes spaces left by empty words.
        Return strTemp.Trim
    End Function

#End Region

End Class

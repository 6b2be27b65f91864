''' <summary>
''' Shows the lines of a receipt as the printer puts them on paper: a white strip DisplayWidth
''' characters wide in a fixed-pitch font, scrolled when it is longer than the control. The same
''' drawing serves printing (RenderToGraphics, GetReceiptHeight) and image export
''' (GetReceiptBitmap).
''' </summary>
Public Class ReceiptPreview
    Inherits UserControl

    ' Space around the text on the paper, in pixels of the target graphics.
    Private Const PAPER_MARGIN As Single = 8.0F

    Private m_lstReceiptLines As New List(Of String)
    Private m_intDisplayWidth As Integer = 43
    Private ReadOnly m_fntReceipt As New Font(FontFamily.GenericMonospace, 9.0F)
    Private ReadOnly m_pbPaper As New PictureBox

    Public Sub New()
        Me.AutoScroll = True
        Me.BackColor = SystemColors.AppWorkspace
        Me.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
        m_pbPaper.SizeMode = PictureBoxSizeMode.AutoSize
        m_pbPaper.Location = New Point(0, 0)
        Me.Controls.Add(m_pbPaper)
    End Sub

    ''' <summary>
    ''' The lines to show, one printed line each, as clsRecieptTemplate.ProcessTemplate gives them.
    ''' DisplayReceipt shows them.
    ''' </summary>
    Public Property ReceiptLines() As List(Of String)
        Get
            Return m_lstReceiptLines
        End Get
        Set(ByVal value As List(Of String))
            If value Is Nothing Then value = New List(Of String)
            m_lstReceiptLines = value
        End Set
    End Property

    ''' <summary>
    ''' Width of the paper in characters.
    ''' </summary>
    <System.ComponentModel.DefaultValue(43)> _
    Public Property DisplayWidth() As Integer
        Get
            Return m_intDisplayWidth
        End Get
        Set(ByVal value As Integer)
            m_intDisplayWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Draws ReceiptLines afresh and shows them, centred, from the top.
    ''' </summary>
    Public Sub DisplayReceipt()
        Dim imgOld As Image = m_pbPaper.Image

        m_pbPaper.Image = GetReceiptBitmap()
        If imgOld IsNot Nothing Then imgOld.Dispose()
        Me.AutoScrollPosition = New Point(0, 0)
        PlacePaper()
    End Sub

    ''' <summary>
    ''' Height of the lines drawn by RenderToGraphics on this graphics, margins included, in its
    ''' page units.
    ''' </summary>
    Public Function GetReceiptHeight(ByVal gGraphics As Graphics, ByVal lstLines As List(Of String)) As Single
        Return PAPER_MARGIN * 2 + m_fntReceipt.GetHeight(gGraphics) * lstLines.Count
    End Function

    ''' <summary>
    ''' Draws the lines in black from ptOrigin, each line intWidth characters at most; longer
    ''' lines are cut, as on the printer.
    ''' </summary>
    Public Sub RenderToGraphics(ByVal gGraphics As Graphics, ByVal ptOrigin As PointF, ByVal lstLines As List(Of String), ByVal intWidth As Integer)
        Dim sngLineHeight As Single = m_fntReceipt.GetHeight(gGraphics)
        Dim sngY As Single = ptOrigin.Y + PAPER_MARGIN

        For Each strLine As String In lstLines
            If strLine.Length > intWidth Then strLine = strLine.Substring(0, intWidth)
            gGraphics.DrawString(strLine, m_fntReceipt, Brushes.Black, ptOrigin.X + PAPER_MARGIN, sngY, StringFormat.GenericTypographic)
            sngY += sngLineHeight
        Next
    End Sub

    ''' <summary>
    ''' The receipt as an image: the lines on white paper DisplayWidth characters wide.
    ''' </summary>
    Public Function GetReceiptBitmap() As Bitmap
        Dim intWidth, intHeight As Integer
        Dim bmpReceipt As Bitmap

        Using bmpMeasure As New Bitmap(1, 1)
            Using gMeasure As Graphics = Graphics.FromImage(bmpMeasure)
                intWidth = CInt(Math.Ceiling(PAPER_MARGIN * 2 + gMeasure.MeasureString(New String("W"c, Math.Max(m_intDisplayWidth, 1)), m_fntReceipt, PointF.Empty, StringFormat.GenericTypographic).Width))
                intHeight = CInt(Math.Ceiling(GetReceiptHeight(gMeasure, m_lstReceiptLines)))
            End Using
        End Using

        bmpReceipt = New Bitmap(intWidth, intHeight)
        Using gReceipt As Graphics = Graphics.FromImage(bmpReceipt)
            gReceipt.Clear(Color.White)
            gReceipt.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
            RenderToGraphics(gReceipt, PointF.Empty, m_lstReceiptLines, m_intDisplayWidth)
        End Using
        Return bmpReceipt
    End Function

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        PlacePaper()
    End Sub

    Private Sub PlacePaper()
        m_pbPaper.Left = Math.Max(0, (Me.ClientSize.Width - m_pbPaper.Width) \ 2) + Me.AutoScrollPosition.X
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If m_pbPaper.Image IsNot Nothing Then m_pbPaper.Image.Dispose()
            m_fntReceipt.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

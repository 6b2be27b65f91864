Imports System.Drawing.Drawing2D

Namespace Global.Valtatia.Controls

    ''' <summary>
    ''' One button of a point-of-sale product menu: an image with outlined text over it, inside a
    ''' coloured border. Buttons can be dragged onto one another to move menu entries; the dragged
    ''' button asks for the data to carry (DragStart) and the button it is dropped on hands that
    ''' data on (DataDropped).
    ''' </summary>
    <System.ComponentModel.DefaultEvent("Click")> _
    Public Class ProductMenuButton
        Inherits Control

        ' Only data dragged from a ProductMenuButton is accepted.
        Private Const DRAG_FORMAT As String = "Valtatia.Controls.ProductMenuButton"

        ''' <summary>
        ''' Raised from OnMouseMove once the pointer leaves the drag rectangle. The handler must
        ''' supply Data, or no drag takes place.
        ''' </summary>
        Public Event DragStart As EventHandler(Of DragStartEventArgs)
        ''' <summary>
        ''' Raised on the button that is dropped on, carrying the object the dragged button's
        ''' DragStart handler supplied.
        ''' </summary>
        Public Event DataDropped As EventHandler(Of DataDroppedEventArgs)

        ''' <summary>
        ''' The image is held by reference only; nothing in this class disposes it.
        ''' </summary>
        Private m_imgImage As Image
        Private m_clrBorder As Color = Color.Black
        Private m_sngBorderWidth As Single = 2
        Private m_clrForeColorOutline As Color = Color.White
        Private m_sngOutlineWidth As Single = 1.5F
        Private m_caTextAlign As ContentAlignment = ContentAlignment.MiddleCenter
        Private m_blnEnableDrag As Boolean
        ''' <summary>
        ''' The pointer position at the left press, in client coordinates; the drag rectangle is
        ''' centred on it.
        ''' </summary>
        Private m_ptMouseDown As Point
        ''' <summary>
        ''' True only between a left press and its release or the start of a drag, so a press begun
        ''' elsewhere never starts a drag.
        ''' </summary>
        Private m_blnMouseDown As Boolean

        Public Sub New()
            Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                        ControlStyles.ResizeRedraw, True)
        End Sub

        ''' <summary>
        ''' Width of the border, in pixels.
        ''' </summary>
        Public Property BorderWidth() As Single
            Get
                Return m_sngBorderWidth
            End Get
            Set(ByVal value As Single)
                m_sngBorderWidth = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Colour of the outline drawn round the text.
        ''' </summary>
        Public Property ForeColorOutline() As Color
            Get
                Return m_clrForeColorOutline
            End Get
            Set(ByVal value As Color)
                m_clrForeColorOutline = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Lets the user drag the button (DragStart).
        ''' </summary>
        Public Property EnableDrag() As Boolean
            Get
                Return m_blnEnableDrag
            End Get
            Set(ByVal value As Boolean)
                ' Changing this needs no repaint, as nothing drawn depends on it. It governs only
                ' dragging from this button; receiving drops also needs AllowDrop to be true.
                m_blnEnableDrag = value
            End Set
        End Property

        ''' <summary>
        ''' Sets everything the button shows in one call and redraws it once.
        ''' </summary>
        Public Sub UpdateProperties(ByVal imgImage As Image, ByVal blnVisible As Boolean, ByVal strText As String, ByVal szSize As Size, _
                                    ByVal clrBorder As Color, ByVal fntFont As Font, ByVal caTextAlign As ContentAlignment, _
                                    ByVal clrForeColor As Color, ByVal clrForeColorOutline As Color, ByVal sngOutlineWidth As Single)
            m_imgImage = imgImage
            m_clrBorder = clrBorder
            m_caTextAlign = caTextAlign
            m_clrForeColorOutline = clrForeColorOutline
            m_sngOutlineWidth = sngOutlineWidth
            ' The fields above are written directly, so they trigger no repaints of their own; the
            ' single Invalidate at the end covers them.
            Me.Text = strText
            Me.Size = szSize
            Me.Font = fntFont
            Me.ForeColor = clrForeColor
            Me.Visible = blnVisible
            Me.Invalidate()
        End Sub

        ''' <summary>
        ''' The drawing order is image, then outlined text, then border, so the border is painted
        ''' over any image that reaches the edges.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim rctClient As Rectangle = Me.ClientRectangle
            g.SmoothingMode = SmoothingMode.AntiAlias

            If m_imgImage IsNot Nothing Then
                ' The image keeps its proportions and is centred.
                Dim sngScale As Single = Math.Min(CSng(rctClient.Width / m_imgImage.Width), CSng(rctClient.Height / m_imgImage.Height))
                Dim sngWidth As Single = m_imgImage.Width * sngScale
                Dim sngHeight As Single = m_imgImage.Height * sngScale
                g.DrawImage(m_imgImage, (rctClient.Width - sngWidth) / 2, (rctClient.Height - sngHeight) / 2, sngWidth, sngHeight)
            End If

            If Not String.IsNullOrEmpty(Me.Text) Then
                Using sfFormat As New StringFormat()
                    ' Horizontal alignment: any left alignment is Near, any right one is Far, and
                    ' the centre alignments fall through to Center.
                    sfFormat.Alignment = GetStringAlignment(m_caTextAlign, ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft, _
                                                            ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight)
                    ' Vertical alignment: any top alignment is Near, any bottom one is Far, and
                    ' the middle alignments are Center.
                    sfFormat.LineAlignment = GetStringAlignment(m_caTextAlign, ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight, _
                                                                ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight)
                    ' The text is kept clear of the border and of its own outline. With a border
                    ' of 2 and an outline of 1.5, a 100×60 button gives a 93×53 box at (3.5, 3.5).
                    Dim sngInset As Single = m_sngBorderWidth + m_sngOutlineWidth
                    Dim rctText As New RectangleF(sngInset, sngInset, rctClient.Width - 2 * sngInset, rctClient.Height - 2 * sngInset)
                    Using gpText As New GraphicsPath()
                        ' A GraphicsPath sizes text in pixels, so the point size is converted. A
                        ' 12-point font at 96 DPI gives 96 × 12 / 72 = 16 pixels.
                        gpText.AddString(Me.Text, Me.Font.FontFamily, Me.Font.Style, g.DpiY * Me.Font.SizeInPoints / 72, rctText, sfFormat)
                        ' The pen is centred on the glyph edges, so twice the width leaves the
                        ' outline width visible outside the letters.
                        If m_sngOutlineWidth > 0 Then
                            ' Round joins keep sharp glyph corners from spiking out of the
                            ' outline.
                            Using pnOutline As New Pen(m_clrForeColorOutline, m_sngOutlineWidth * 2) With {.LineJoin = LineJoin.Round}
                                g.DrawPath(pnOutline, gpText)
                            End Using
                        End If
                        Using sbText As New SolidBrush(Me.ForeColor)
                            ' Filling after stroking covers the inner half of the outline pen,
                            ' leaving only the outer part visible.
                            g.FillPath(sbText, gpText)
                        End Using
                    End Using
                End Using
            End If

            If m_sngBorderWidth > 0 Then
                ' The border lies wholly inside the button.
                Using pnBorder As New Pen(m_clrBorder, m_sngBorderWidth)
                    Dim sngHalf As Single = m_sngBorderWidth / 2
                    ' The rectangle is offset by half the pen width because the pen is centred on
                    ' it. A width of 2 on a 100-pixel button strokes from x = 1 to x = 99.
                    g.DrawRectangle(pnBorder, sngHalf, sngHalf, rctClient.Width - m_sngBorderWidth, rctClient.Height - m_sngBorderWidth)
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Near for the first three alignments, Far for the last three, else Center.
        ''' </summary>
        Private Shared Function GetStringAlignment(ByVal caAlign As ContentAlignment, ByVal ParamArray acaNearThenFar() As ContentAlignment) As StringAlignment
            ' For example, MiddleCenter is in neither half of either list and gives Center, while
            ' BottomRight at index 5 gives Far.
            Dim intIndex As Integer = Array.IndexOf(acaNearThenFar, caAlign)
            If intIndex < 0 Then Return StringAlignment.Center
            If intIndex < 3 Then Return StringAlignment.Near
            Return StringAlignment.Far
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            ' Any other button clears the flag, so only a left press can begin a drag.
            m_blnMouseDown = (e.Button = MouseButtons.Left)
            m_ptMouseDown = e.Location
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            m_blnMouseDown = False
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            ' All three must hold: dragging enabled, a left press recorded on this button, and the
            ' left button still held.
            If Not (m_blnEnableDrag AndAlso m_blnMouseDown AndAlso e.Button = MouseButtons.Left) Then Exit Sub

            ' A drag starts once the mouse leaves the system's drag rectangle round the press.
            Dim szDrag As Size = SystemInformation.DragSize
            ' For example, with a drag size of 4×4 and a press at (10, 10), the rectangle covers x
            ' from 8 up to but not including 12. Moving to (12, 10) therefore starts the drag.
            Dim rctDrag As New Rectangle(m_ptMouseDown.X - szDrag.Width \ 2, m_ptMouseDown.Y - szDrag.Height \ 2, szDrag.Width, szDrag.Height)
            If rctDrag.Contains(e.Location) Then Exit Sub

            ' Cleared before raising DragStart, so one press gives at most one DragStart even if
            ' the handler cancels.
            m_blnMouseDown = False
            Dim dseArgs As New DragStartEventArgs()
            RaiseEvent DragStart(Me, dseArgs)
            ' A cancelled drag, or one with no Data, ends here silently.
            If Not dseArgs.Cancel AndAlso dseArgs.Data IsNot Nothing Then
                Dim doData As New DataObject()
                doData.SetData(DRAG_FORMAT, dseArgs.Data)
                ' DoDragDrop returns only after the drop or cancel ends. Only Move is offered,
                ' which matches the effect OnDragEnter grants.
                Me.DoDragDrop(doData, DragDropEffects.Move)
            End If
        End Sub

        Protected Overrides Sub OnDragEnter(ByVal drgevent As DragEventArgs)
            MyBase.OnDragEnter(drgevent)
            ' Data dragged from any other source is refused, so DataDropped sees only objects from
            ' a DragStart handler.
            If drgevent.Data.GetDataPresent(DRAG_FORMAT) Then
                drgevent.Effect = DragDropEffects.Move
            Else
                drgevent.Effect = DragDropEffects.None
            End If
        End Sub

        Protected Overrides Sub OnDragDrop(ByVal drgevent As DragEventArgs)
            MyBase.OnDragDrop(drgevent)
            If drgevent.Data.GetDataPresent(DRAG_FORMAT) Then
                ' The object from the source button's DragStart handler is passed on unchanged,
                ' with this button, the drop target, as sender.
                RaiseEvent DataDropped(Me, New DataDroppedEventArgs(drgevent.Data.GetData(DRAG_FORMAT)))
            End If
        End Sub

    End Class

End Namespace

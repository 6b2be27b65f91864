Namespace Global.Valtatia.Controls.MultiPage

    ''' <summary>
    ''' The list of a wizard's steps: one line per page of its MultiPaneControl, in page order,
    ''' with the selected page highlighted, the steps already passed in the normal colours and the
    ''' steps still to come in the disabled colours.
    ''' </summary>
    Public Class MultiPaneControlWizardStep
        Inherits Control

        ''' <summary>
        ''' Declared WithEvents so that assigning a control also hooks its SelectedPageChanged to
        ''' the handler below, and assigning another control or Nothing unhooks the old one.
        ''' </summary>
        Private WithEvents m_mpcControl As MultiPaneControl
        ''' <summary>
        ''' The four colour fields start at the system colours. Steps before the selected one use
        ''' the control's own BackColor and ForeColor instead.
        ''' </summary>
        Private m_clrSelectedBack As Color = SystemColors.Highlight
        Private m_clrSelectedFore As Color = SystemColors.HighlightText
        Private m_clrDisabledBack As Color = SystemColors.Control
        Private m_clrDisabledFore As Color = SystemColors.GrayText
        ''' <summary>
        ''' The three margins start at 0, so by default each step's line is exactly one font height
        ''' tall.
        ''' </summary>
        Private m_intMarginLeft As Integer
        Private m_intMarginTop As Integer
        Private m_intMarginBottom As Integer

        Public Sub New()
            Me.SetStyle(ControlStyles.Selectable, False)
            ' ResizeRedraw repaints the whole list when the width changes, since every line spans
            ' the client width. OptimizedDoubleBuffer stops flicker, because each selection change
            ' repaints every line.
            Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            Me.TabStop = False
        End Sub

        ''' <summary>
        ''' The control whose pages are the steps.
        ''' </summary>
        Public Property MultiPaneControl() As MultiPaneControl
            Get
                Return m_mpcControl
            End Get
            Set(ByVal value As MultiPaneControl)
                ' Repaints at once so the list shows the new control's pages without waiting for a
                ' page change.
                m_mpcControl = value
                Me.Invalidate()
            End Set
        End Property

        Public Property SelectedBackColor() As Color
            Get
                Return m_clrSelectedBack
            End Get
            Set(ByVal value As Color)
                m_clrSelectedBack = value
                Me.Invalidate()
            End Set
        End Property

        Public Property SelectedForeColor() As Color
            Get
                Return m_clrSelectedFore
            End Get
            Set(ByVal value As Color)
                m_clrSelectedFore = value
                Me.Invalidate()
            End Set
        End Property

        Public Property DisabledBackColor() As Color
            Get
                Return m_clrDisabledBack
            End Get
            Set(ByVal value As Color)
                m_clrDisabledBack = value
                Me.Invalidate()
            End Set
        End Property

        Public Property DisabledForeColor() As Color
            Get
                Return m_clrDisabledFore
            End Get
            Set(ByVal value As Color)
                m_clrDisabledFore = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Space left of each step's text.
        ''' </summary>
        Public Property MarginLeft() As Integer
            Get
                Return m_intMarginLeft
            End Get
            Set(ByVal value As Integer)
                m_intMarginLeft = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Space above each step's text.
        ''' </summary>
        Public Property MarginTop() As Integer
            Get
                Return m_intMarginTop
            End Get
            Set(ByVal value As Integer)
                m_intMarginTop = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Space below each step's text.
        ''' </summary>
        Public Property MarginBottom() As Integer
            Get
                Return m_intMarginBottom
            End Get
            Set(ByVal value As Integer)
                m_intMarginBottom = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Repaints when the selected page changes, because the highlight moves and lines switch
        ''' between the passed and still-to-come colours.
        ''' </summary>
        Private Sub m_mpcControl_SelectedPageChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_mpcControl.SelectedPageChanged
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' With no control assigned nothing is drawn beyond what the base paint does.
            If m_mpcControl Is Nothing Then Exit Sub

            ' Only MultiPanePage children count as steps, in the order of the Controls collection;
            ' any other child control is skipped.
            Dim lstPages As List(Of MultiPanePage) = m_mpcControl.Controls.OfType(Of MultiPanePage)().ToList()
            ' IndexOf gives -1 when no page is selected, and every index is then greater, so every
            ' step is drawn in the disabled colours.
            Dim intSelected As Integer = lstPages.IndexOf(m_mpcControl.SelectedPage)
            ' Every step has the same height. For example, MarginTop 4, a font 15 pixels high and
            ' MarginBottom 3 give 22-pixel lines, so the third step (index 2) starts at y = 44.
            Dim intLineHeight As Integer = m_intMarginTop + Me.Font.Height + m_intMarginBottom

            ' Lines past the bottom of the client area are still laid out but fall outside it and
            ' are not seen.
            For intPage As Integer = 0 To lstPages.Count - 1
                Dim rctLine As New Rectangle(0, intPage * intLineHeight, Me.ClientSize.Width, intLineHeight)
                ' These defaults apply only to steps before the selected one, which the
                ' comparisons below leave unchanged.
                Dim clrBack As Color = Me.BackColor
                Dim clrFore As Color = Me.ForeColor
                If intPage = intSelected Then
                    clrBack = m_clrSelectedBack
                    clrFore = m_clrSelectedFore
                ElseIf intPage > intSelected Then
                    clrBack = m_clrDisabledBack
                    clrFore = m_clrDisabledFore
                End If
                ' The whole line is filled first, so the background band spans the full width
                ' whatever the length of the text.
                Using sbBack As New SolidBrush(clrBack)
                    e.Graphics.FillRectangle(sbBack, rctLine)
                End Using
                ' The text box is one font height tall and narrowed by MarginLeft. Text too wide
                ' for it is cut with an ellipsis rather than wrapped onto the next line.
                TextRenderer.DrawText(e.Graphics, lstPages(intPage).Text, Me.Font, _
                                      New Rectangle(m_intMarginLeft, rctLine.Top + m_intMarginTop, rctLine.Width - m_intMarginLeft, Me.Font.Height), _
                                      clrFore, TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            Next
        End Sub

    End Class

End Namespace

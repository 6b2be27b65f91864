Namespace Global.Valtatia.Controls.MultiPage

    ''' <summary>
    ''' A heading that shows the Text of the page selected in its MultiPaneControl, with an
    ''' optional line along its bottom edge.
    ''' </summary>
    Public Class MultiPaneControlTitle
        Inherits Label

        Private WithEvents m_mpcControl As MultiPaneControl
        Private m_blnBorder As Boolean = True

        ''' <summary>
        ''' The control whose selected page gives the title.
        ''' </summary>
        Public Property MultiPaneControl() As MultiPaneControl
            Get
                Return m_mpcControl
            End Get
            Set(ByVal value As MultiPaneControl)
                m_mpcControl = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Draws a line under the title.
        ''' </summary>
        Public Property Border() As Boolean
            Get
                Return m_blnBorder
            End Get
            Set(ByVal value As Boolean)
                m_blnBorder = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The selected page's Text; the title's own text while no page is selected.
        ''' </summary>
        Public Overrides Property Text() As String
            Get
                If m_mpcControl IsNot Nothing AndAlso m_mpcControl.SelectedPage IsNot Nothing Then
                    Return m_mpcControl.SelectedPage.Text
                End If
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
            End Set
        End Property

        Private Sub m_mpcControl_SelectedPageChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_mpcControl.SelectedPageChanged
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If m_blnBorder Then
                e.Graphics.DrawLine(SystemPens.ControlDark, 0, Me.Height - 1, Me.Width - 1, Me.Height - 1)
            End If
        End Sub

    End Class

End Namespace

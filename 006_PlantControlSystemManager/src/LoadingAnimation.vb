Namespace Global.Valtatia.Controls

    ''' <summary>
    ''' A ring of dots in which a dark dot runs round while the control is shown, telling the user
    ''' that work goes on in the background. It animates only while it is visible.
    ''' </summary>
    Public Class LoadingAnimation
        Inherits Control

        Private Const DOT_COUNT As Integer = 12

        Private WithEvents m_tmrAnimate As New Timer() With {.Interval = 80}
        Private m_intStep As Integer

        Public Sub New()
            Me.SetStyle(ControlStyles.Selectable, False)
            Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                        ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            Me.TabStop = False
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            UpdateTimer()
        End Sub

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            ' Also raised when a parent is shown or hidden, so a hidden page stops the timer.
            MyBase.OnVisibleChanged(e)
            UpdateTimer()
        End Sub

        Private Sub UpdateTimer()
            m_tmrAnimate.Enabled = Me.IsHandleCreated AndAlso Me.Visible
        End Sub

        Private Sub m_tmrAnimate_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_tmrAnimate.Tick
            m_intStep = (m_intStep + 1) Mod DOT_COUNT
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim sngSize As Single = Math.Min(Me.ClientSize.Width, Me.ClientSize.Height)
            Dim sngRing As Single = sngSize * 0.38F
            Dim sngDot As Single = sngSize * 0.12F
            Dim sngCentreX As Single = Me.ClientSize.Width / 2.0F
            Dim sngCentreY As Single = Me.ClientSize.Height / 2.0F

            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            For intDot As Integer = 0 To DOT_COUNT - 1
                ' The leading dot is solid; each dot behind it is fainter.
                Dim intAge As Integer = (m_intStep - intDot + DOT_COUNT) Mod DOT_COUNT
                Dim dblAngle As Double = 2 * Math.PI * intDot / DOT_COUNT
                Using sbDot As New SolidBrush(Color.FromArgb(255 - intAge * 200 \ DOT_COUNT, Me.ForeColor))
                    e.Graphics.FillEllipse(sbDot, CSng(sngCentreX + sngRing * Math.Sin(dblAngle) - sngDot / 2), _
                                           CSng(sngCentreY - sngRing * Math.Cos(dblAngle) - sngDot / 2), sngDot, sngDot)
                End Using
            Next
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                m_tmrAnimate.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace

Imports System.ComponentModel

Namespace Global.Valtatia.Controls

    ''' <summary>
    ''' An etched horizontal line that separates the parts of a dialog, such as its fields from
    ''' its buttons. The line is always two pixels high; only its width can change.
    ''' </summary>
    <Designer(GetType(FixedHeightDesigner))> _
    Public Class HorizontalEtchBar
        Inherits Control

        Private Const BAR_HEIGHT As Integer = 2

        Public Sub New()
            Me.SetStyle(ControlStyles.Selectable, False)
            Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
            Me.TabStop = False
        End Sub

        Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal specified As BoundsSpecified)
            ' Scaling or docking never makes the bar taller than its two lines.
            MyBase.SetBoundsCore(x, y, width, BAR_HEIGHT, specified)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' A dark line over a light one gives the sunken (etched) look.
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, Me.Width - 1, 0)
            e.Graphics.DrawLine(SystemPens.ControlLightLight, 0, 1, Me.Width - 1, 1)
        End Sub

    End Class

End Namespace

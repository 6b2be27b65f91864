' Designer that keeps a control's width fixed at design time, allowing moving and dragging of the
' top and bottom edges only.
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.ComponentModel

Namespace Global.Valtatia.Controls

Public Class FixedWidthDesigner
    Inherits ControlDesigner

    Public Sub New()
       Me.AutoResizeHandles = True
    End Sub

    Public Overrides ReadOnly Property SelectionRules() As System.Windows.Forms.Design.SelectionRules
     Get
        ' Leaving out LeftSizeable and RightSizeable removes the horizontal handles.
        Return SelectionRules.Moveable Or SelectionRules.Visible Or _
            SelectionRules.TopSizeable Or SelectionRules.BottomSizeable
     End Get
    End Property

End Class

End Namespace

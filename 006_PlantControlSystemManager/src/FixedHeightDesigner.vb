' Designer that keeps a control's height fixed at design time, allowing moving and dragging of the
' side edges only.
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.ComponentModel


Namespace Global.Valtatia.Controls

Public Class FixedHeightDesigner
    Inherits ControlDesigner

    Public Sub New()
       Me.AutoResizeHandles = True
    End Sub

    Public Overrides ReadOnly Property SelectionRules() As System.Windows.Forms.Design.SelectionRules
     Get
        ' Leaving out TopSizeable and BottomSizeable removes the vertical handles.
        Return SelectionRules.Moveable Or SelectionRules.Visible Or _
            SelectionRules.LeftSizeable Or SelectionRules.RightSizeable
     End Get
    End Property

End Class

End Namespace

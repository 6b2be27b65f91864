' Panel used as a page of a multi-pane container, kept out of the toolbox, marked not design-time
' visible and edited through its own designer; Dock and Location keep working but stay out of the
' property grid, editor lists and generated designer code.
Namespace Global.Valtatia.Controls.MultiPage

<System.ComponentModel.DesignTimeVisible(False)> _
<System.ComponentModel.ToolboxItem(False)> _
<System.ComponentModel.Designer(GetType(MultiPanePageDesigner))> _
Public Class MultiPanePage
    Inherits Windows.Forms.Panel

#Region "Public Shadowed Properties"
    ''' <summary>
    ''' Does not serialize this property.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> Public Overrides Property Dock() As Global.System.Windows.Forms.DockStyle
        Get
            ' Pure pass-through; the attributes only hide the property, so docking behaves as in
            ' Panel.
            Return MyBase.Dock
        End Get
        Set(ByVal value As Global.System.Windows.Forms.DockStyle)
            MyBase.Dock = value
        End Set
    End Property
    ''' <summary>
    ''' Does not serialize this property.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.BrowsableAttribute(False)> Public Shadows Property Location() As Global.System.Drawing.Point
        Get
            ' Shadows is needed because Location is not overridable; code holding a Control
            ' reference reaches MyBase.Location directly.
            Return MyBase.Location
        End Get
        Set(ByVal value As Global.System.Drawing.Point)
            MyBase.Location = value
        End Set
    End Property
#End Region

End Class

End Namespace

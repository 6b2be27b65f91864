<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPodMapCurrentLocations
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ribbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Proof of Delivery")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Data")
        Dim comboBoxTool1 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("AutoUpdate")
        Dim comboBoxTool2 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("AutoUpdate")
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.wbMaps = New System.Windows.Forms.WebBrowser()
        Me.utmManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmChild_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmChild_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmChild_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmChild_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.timUpdateTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.utmManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'wbMaps
        '
        Me.wbMaps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbMaps.Location = New System.Drawing.Point(8, 162)
        Me.wbMaps.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbMaps.Name = "wbMaps"
        Me.wbMaps.Size = New System.Drawing.Size(1134, 568)
        Me.wbMaps.TabIndex = 4
        '
        'utmManager
        '
        Me.utmManager.DesignerFlags = 1
        Me.utmManager.DockWithinContainer = Me
        Me.utmManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.utmManager.Office2007UICompatibility = False
        ribbonTab1.Caption = "Proof of Delivery"
        RibbonGroup1.Caption = "Data"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {comboBoxTool1})
        ribbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.utmManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {ribbonTab1})
        Me.utmManager.Ribbon.Visible = True
        Me.utmManager.ShowFullMenusDelay = 500
        comboBoxTool2.SharedPropsInternal.Caption = "Auto Update:"
        ValueListItem1.DataValue = 0
        ValueListItem1.DisplayText = "Disabled"
        ValueListItem2.DataValue = 1
        ValueListItem2.DisplayText = "1 Minute"
        ValueListItem3.DataValue = 2
        ValueListItem3.DisplayText = "2 Minutes"
        ValueListItem4.DataValue = 5
        ValueListItem4.DisplayText = "5 Minutes"
        ValueListItem5.DataValue = 10
        ValueListItem5.DisplayText = "10 Minutes"
        ValueListItem6.DataValue = 15
        ValueListItem6.DisplayText = "15 Minutes"
        ValueListItem7.DataValue = 30
        ValueListItem7.DisplayText = "30 Minutes"
        ValueListItem8.DataValue = 60
        ValueListItem8.DisplayText = "1 Hour"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8})
        comboBoxTool2.ValueList = ValueList1
        Me.utmManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {comboBoxTool2})
        '
        '_frmChild_Toolbars_Dock_Area_Right
        '
        Me._frmChild_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmChild_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmChild_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmChild_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmChild_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._frmChild_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1142, 162)
        Me._frmChild_Toolbars_Dock_Area_Right.Name = "_frmChild_Toolbars_Dock_Area_Right"
        Me._frmChild_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(8, 568)
        Me._frmChild_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmManager
        '
        '_frmChild_Toolbars_Dock_Area_Left
        '
        Me._frmChild_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmChild_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmChild_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmChild_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmChild_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 8
        Me._frmChild_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmChild_Toolbars_Dock_Area_Left.Name = "_frmChild_Toolbars_Dock_Area_Left"
        Me._frmChild_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(8, 568)
        Me._frmChild_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmManager
        '
        '_frmChild_Toolbars_Dock_Area_Bottom
        '
        Me._frmChild_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmChild_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmChild_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmChild_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmChild_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 8
        Me._frmChild_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 730)
        Me._frmChild_Toolbars_Dock_Area_Bottom.Name = "_frmChild_Toolbars_Dock_Area_Bottom"
        Me._frmChild_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1150, 8)
        Me._frmChild_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmManager
        '
        '_frmChild_Toolbars_Dock_Area_Top
        '
        Me._frmChild_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmChild_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmChild_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmChild_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmChild_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmChild_Toolbars_Dock_Area_Top.Name = "_frmChild_Toolbars_Dock_Area_Top"
        Me._frmChild_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1150, 162)
        Me._frmChild_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmManager
        '
        'frmPodMapCurrentLocations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1150, 738)
        Me.Controls.Add(Me.wbMaps)
        Me.Controls.Add(Me._frmChild_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmChild_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmChild_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmChild_Toolbars_Dock_Area_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPodMapCurrentLocations"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Current Locations"
        CType(Me.utmManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents wbMaps As System.Windows.Forms.WebBrowser
    Friend WithEvents utmManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmChild_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmChild_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmChild_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmChild_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents timUpdateTimer As System.Windows.Forms.Timer
End Class

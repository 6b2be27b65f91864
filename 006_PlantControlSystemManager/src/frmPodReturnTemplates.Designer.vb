<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPodReturnTemplates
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
        Dim TreeTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Proof of Delivery")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Display")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RefreshDisplay")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Return Template")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddTemplate")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditTemplate")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteTemplate")
        Dim ButtonTool169 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RefreshDisplay")
        Dim Appearance427 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool146 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("EditTemplate")
        Dim Appearance1003 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool147 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddTemplate")
        Dim Appearance1004 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool148 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteTemplate")
        Dim Appearance1388 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1389 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand58 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Report", -1)
        Dim UltraGridColumn730 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReturnTemplateID")
        Dim UltraGridColumn731 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReturnTemplateText")
        Dim Appearance1390 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1391 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1392 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1393 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1394 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1395 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1396 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1397 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1398 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1399 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1400 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me._frmChild_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.utmManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmChild_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmChild_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmChild_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ugData = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.cmsDeliveryMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.utmManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsDeliveryMenu.SuspendLayout()
        Me.SuspendLayout()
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
        Me._frmChild_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(8, 509)
        Me._frmChild_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmManager
        '
        'utmManager
        '
        Me.utmManager.DesignerFlags = 1
        Me.utmManager.DockWithinContainer = Me
        Me.utmManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.utmManager.Office2007UICompatibility = False
        TreeTab2.Caption = "Proof of Delivery"
        RibbonGroup3.Caption = "Display"
        RibbonGroup3.MergeOrder = 1
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4})
        RibbonGroup4.Caption = "Return Template"
        RibbonGroup4.MergeOrder = 2
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3})
        TreeTab2.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup3, RibbonGroup4})
        Me.utmManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {TreeTab2})
        Me.utmManager.Ribbon.Visible = True
        Me.utmManager.ShowFullMenusDelay = 500
        Appearance427.Image = Global.PlantControlSystemManager.My.Resources.Resources.Refresh
        ButtonTool169.SharedPropsInternal.AppearancesSmall.Appearance = Appearance427
        ButtonTool169.SharedPropsInternal.Caption = "Refresh Display"
        ButtonTool169.SharedPropsInternal.Category = "Display"
        Appearance1003.Image = Global.PlantControlSystemManager.My.Resources.Resources.Edit16
        ButtonTool146.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1003
        ButtonTool146.SharedPropsInternal.Caption = "Edit"
        ButtonTool146.SharedPropsInternal.Category = "Employee"
        Appearance1004.Image = Global.PlantControlSystemManager.My.Resources.Resources.Add16
        ButtonTool147.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1004
        ButtonTool147.SharedPropsInternal.Caption = "Add"
        ButtonTool147.SharedPropsInternal.Category = "Employee"
        Appearance1388.Image = Global.PlantControlSystemManager.My.Resources.Resources.Delete16
        ButtonTool148.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1388
        ButtonTool148.SharedPropsInternal.Caption = "Delete"
        ButtonTool148.SharedPropsInternal.Category = "Employee"
        Me.utmManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool169, ButtonTool146, ButtonTool147, ButtonTool148})
        '
        '_frmChild_Toolbars_Dock_Area_Right
        '
        Me._frmChild_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmChild_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmChild_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmChild_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmChild_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._frmChild_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1243, 162)
        Me._frmChild_Toolbars_Dock_Area_Right.Name = "_frmChild_Toolbars_Dock_Area_Right"
        Me._frmChild_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(8, 509)
        Me._frmChild_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmManager
        '
        '_frmChild_Toolbars_Dock_Area_Top
        '
        Me._frmChild_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmChild_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmChild_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmChild_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmChild_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmChild_Toolbars_Dock_Area_Top.Name = "_frmChild_Toolbars_Dock_Area_Top"
        Me._frmChild_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1251, 162)
        Me._frmChild_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmManager
        '
        '_frmChild_Toolbars_Dock_Area_Bottom
        '
        Me._frmChild_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmChild_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmChild_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmChild_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmChild_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 8
        Me._frmChild_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 671)
        Me._frmChild_Toolbars_Dock_Area_Bottom.Name = "_frmChild_Toolbars_Dock_Area_Bottom"
        Me._frmChild_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1251, 8)
        Me._frmChild_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmManager
        '
        'ugData
        '
        Me.ugData.ContextMenuStrip = Me.cmsDeliveryMenu
        Appearance1389.BackColor = System.Drawing.SystemColors.Window
        Appearance1389.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ugData.DisplayLayout.Appearance = Appearance1389
        UltraGridColumn730.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn730.Header.Caption = "Template ID"
        UltraGridColumn730.Header.VisiblePosition = 0
        UltraGridColumn730.Hidden = True
        UltraGridColumn731.Header.Caption = "Return Template Text"
        UltraGridColumn731.Header.VisiblePosition = 1
        UltraGridColumn731.Width = 1197
        UltraGridBand58.Columns.AddRange(New Object() {UltraGridColumn730, UltraGridColumn731})
        Me.ugData.DisplayLayout.BandsSerializer.Add(UltraGridBand58)
        Me.ugData.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ugData.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1390.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1390.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1390.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1390.BorderColor = System.Drawing.SystemColors.Window
        Me.ugData.DisplayLayout.GroupByBox.Appearance = Appearance1390
        Appearance1391.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ugData.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1391
        Me.ugData.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance1392.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance1392.BackColor2 = System.Drawing.SystemColors.Control
        Appearance1392.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1392.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ugData.DisplayLayout.GroupByBox.PromptAppearance = Appearance1392
        Me.ugData.DisplayLayout.MaxColScrollRegions = 1
        Me.ugData.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1393.BackColor = System.Drawing.SystemColors.Window
        Appearance1393.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ugData.DisplayLayout.Override.ActiveCellAppearance = Appearance1393
        Appearance1394.BackColor = System.Drawing.SystemColors.Highlight
        Appearance1394.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ugData.DisplayLayout.Override.ActiveRowAppearance = Appearance1394
        Me.ugData.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.ugData.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugData.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ugData.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance1395.BackColor = System.Drawing.SystemColors.Window
        Me.ugData.DisplayLayout.Override.CardAreaAppearance = Appearance1395
        Appearance1396.BorderColor = System.Drawing.Color.Silver
        Appearance1396.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ugData.DisplayLayout.Override.CellAppearance = Appearance1396
        Me.ugData.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.ugData.DisplayLayout.Override.CellPadding = 0
        Appearance1397.BackColor = System.Drawing.SystemColors.Control
        Appearance1397.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1397.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance1397.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1397.BorderColor = System.Drawing.SystemColors.Window
        Me.ugData.DisplayLayout.Override.GroupByRowAppearance = Appearance1397
        Appearance1398.TextHAlignAsString = "Left"
        Me.ugData.DisplayLayout.Override.HeaderAppearance = Appearance1398
        Me.ugData.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ugData.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.ugData.DisplayLayout.Override.NoRowsInDataSourceMessageEnabled = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugData.DisplayLayout.Override.NoRowsInDataSourceMessageText = "No data"
        Appearance1399.BackColor = System.Drawing.SystemColors.Window
        Appearance1399.BorderColor = System.Drawing.Color.Silver
        Me.ugData.DisplayLayout.Override.RowAppearance = Appearance1399
        Me.ugData.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        Me.ugData.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugData.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugData.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Appearance1400.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ugData.DisplayLayout.Override.TemplateAddRowAppearance = Appearance1400
        Me.ugData.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.ugData.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ugData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ugData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugData.Location = New System.Drawing.Point(8, 162)
        Me.ugData.Name = "ugData"
        Me.ugData.Size = New System.Drawing.Size(1235, 509)
        Me.ugData.TabIndex = 15
        Me.ugData.Text = "UltraGrid1"
        '
        'cmsDeliveryMenu
        '
        Me.cmsDeliveryMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdit, Me.mnuAdd, Me.mnuRefresh, Me.mnuDelete})
        Me.cmsDeliveryMenu.Name = "cmsDeliveryMenu"
        Me.cmsDeliveryMenu.Size = New System.Drawing.Size(114, 92)
        '
        'mnuEdit
        '
        Me.mnuEdit.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuEdit.Image = Global.PlantControlSystemManager.My.Resources.Resources.Edit16
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(113, 22)
        Me.mnuEdit.Text = "Edit..."
        '
        'mnuAdd
        '
        Me.mnuAdd.Image = Global.PlantControlSystemManager.My.Resources.Resources.Add16
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.Size = New System.Drawing.Size(113, 22)
        Me.mnuAdd.Text = "Add..."
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Image = Global.PlantControlSystemManager.My.Resources.Resources.Refresh
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(113, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'mnuDelete
        '
        Me.mnuDelete.Image = Global.PlantControlSystemManager.My.Resources.Resources.Delete16
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(113, 22)
        Me.mnuDelete.Text = "Delete"
        '
        'frmPodReturnTemplates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1251, 679)
        Me.Controls.Add(Me.ugData)
        Me.Controls.Add(Me._frmChild_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmChild_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmChild_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmChild_Toolbars_Dock_Area_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPodReturnTemplates"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Return Templates"
        CType(Me.utmManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsDeliveryMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents utmManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmChild_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmChild_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmChild_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmChild_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents ugData As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cmsDeliveryMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
End Class

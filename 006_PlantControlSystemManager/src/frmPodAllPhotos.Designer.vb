<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPodAllPhotos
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
        Me.components = New System.ComponentModel.Container
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Proof of Delivery")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Filter")
        Dim ComboBoxTool1 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Employee")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("From Date")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("To Date")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ComboBoxTool2 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Vehicle")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Display")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RefreshDisplay")
        Dim ComboBoxTool3 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Employee")
        Dim ValueList3 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ControlContainerTool3 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("From Date")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ControlContainerTool4 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("To Date")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RefreshDisplay")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ComboBoxTool4 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Vehicle")
        Dim ValueList4 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Report", -1)
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PhotoID")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyName")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvoiceNo")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TimeStamp")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VehicleID")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CarPlate")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VehicleModel")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VehicleNote")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VehicleInactive")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VehicleCapacity")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeeID")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeeFirstName")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeeLastName")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeePhone")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeeNote")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeeInactive")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeePositionID")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeePosition")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me._frmChild_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utmManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmChild_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmChild_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmChild_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker
        Me.ugData = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.cmsPhotoMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.dtToDate = New System.Windows.Forms.DateTimePicker
        Me.scSplit = New System.Windows.Forms.SplitContainer
        Me.pbImage = New System.Windows.Forms.PictureBox
        CType(Me.utmManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsPhotoMenu.SuspendLayout()
        CType(Me.scSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scSplit.Panel1.SuspendLayout()
        Me.scSplit.Panel2.SuspendLayout()
        Me.scSplit.SuspendLayout()
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).BeginInit()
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
        RibbonTab1.Caption = "Proof of Delivery"
        RibbonGroup1.Caption = "Filter"
        ControlContainerTool1.ControlName = "dtFromDate"
        Appearance10.TextHAlignAsString = "Left"
        ControlContainerTool1.InstanceProps.AppearancesSmall.Appearance = Appearance10
        ControlContainerTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ControlContainerTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ControlContainerTool1.InstanceProps.Width = 175
        ControlContainerTool2.ControlName = "dtToDate"
        Appearance11.TextHAlignAsString = "Left"
        ControlContainerTool2.InstanceProps.AppearancesSmall.Appearance = Appearance11
        ControlContainerTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ControlContainerTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ControlContainerTool2.InstanceProps.Width = 175
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ComboBoxTool1, ControlContainerTool1, ControlContainerTool2, ComboBoxTool2})
        RibbonGroup2.Caption = "Display"
        RibbonGroup2.MergeOrder = 2
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.utmManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.utmManager.Ribbon.Visible = True
        Me.utmManager.ShowFullMenusDelay = 500
        ComboBoxTool3.SharedPropsInternal.Caption = "Employee"
        ComboBoxTool3.SharedPropsInternal.Category = "Filter"
        ComboBoxTool3.ValueList = ValueList3
        ControlContainerTool3.ControlName = "dtFromDate"
        Appearance5.TextHAlignAsString = "Left"
        ControlContainerTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        Appearance6.ImageHAlign = Infragistics.Win.HAlign.Left
        ControlContainerTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        ControlContainerTool3.SharedPropsInternal.Caption = "From Date"
        ControlContainerTool3.SharedPropsInternal.Category = "Filter"
        ControlContainerTool3.SharedPropsInternal.Width = 175
        ControlContainerTool4.ControlName = "dtToDate"
        ControlContainerTool4.SharedPropsInternal.Caption = "To Date"
        ControlContainerTool4.SharedPropsInternal.Category = "Filter"
        ControlContainerTool4.SharedPropsInternal.Width = 175
        Appearance7.Image = My.Resources.Resources.Refresh
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
        ButtonTool2.SharedPropsInternal.Caption = "Refresh Display"
        ButtonTool2.SharedPropsInternal.Category = "Display"
        ComboBoxTool4.SharedPropsInternal.Caption = "Vehicle"
        ComboBoxTool4.SharedPropsInternal.Category = "Filter"
        ComboBoxTool4.ValueList = ValueList4
        Me.utmManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ComboBoxTool3, ControlContainerTool3, ControlContainerTool4, ButtonTool2, ComboBoxTool4})
        '
        '_frmChild_Toolbars_Dock_Area_Right
        '
        Me._frmChild_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmChild_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmChild_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmChild_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmChild_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._frmChild_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1380, 162)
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
        Me._frmChild_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1388, 162)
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
        Me._frmChild_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1388, 8)
        Me._frmChild_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmManager
        '
        'dtFromDate
        '
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFromDate.Location = New System.Drawing.Point(0, 0)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(108, 20)
        Me.dtFromDate.TabIndex = 10
        '
        'ugData
        '
        Me.ugData.ContextMenuStrip = Me.cmsPhotoMenu
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ugData.DisplayLayout.Appearance = Appearance8
        UltraGridColumn38.Header.Caption = "Photo ID"
        UltraGridColumn38.Header.VisiblePosition = 0
        UltraGridColumn38.Width = 145
        UltraGridColumn39.Header.Caption = "Company Name"
        UltraGridColumn39.Header.VisiblePosition = 1
        UltraGridColumn39.Width = 169
        UltraGridColumn40.Header.Caption = "Invoice No"
        UltraGridColumn40.Header.VisiblePosition = 2
        UltraGridColumn40.Width = 140
        UltraGridColumn41.Format = "dd/MM/yyyy hh:mm:ss tt"
        UltraGridColumn41.Header.Caption = "Timestamp"
        UltraGridColumn41.Header.VisiblePosition = 3
        UltraGridColumn41.Width = 140
        UltraGridColumn42.Header.Caption = "Vehicle ID"
        UltraGridColumn42.Header.VisiblePosition = 4
        UltraGridColumn42.Hidden = True
        UltraGridColumn43.Header.Caption = "Car Plate"
        UltraGridColumn43.Header.VisiblePosition = 5
        UltraGridColumn43.Width = 140
        UltraGridColumn44.Header.Caption = "Vehicle Model"
        UltraGridColumn44.Header.VisiblePosition = 6
        UltraGridColumn44.Hidden = True
        UltraGridColumn45.Header.Caption = "Vehicle Note"
        UltraGridColumn45.Header.VisiblePosition = 7
        UltraGridColumn45.Hidden = True
        UltraGridColumn46.Header.Caption = "Vehicle Inactive"
        UltraGridColumn46.Header.VisiblePosition = 8
        UltraGridColumn46.Hidden = True
        UltraGridColumn47.Header.Caption = "Vehicle Capacity"
        UltraGridColumn47.Header.VisiblePosition = 9
        UltraGridColumn47.Hidden = True
        UltraGridColumn48.Header.Caption = "Employee ID"
        UltraGridColumn48.Header.VisiblePosition = 10
        UltraGridColumn48.Hidden = True
        UltraGridColumn49.Header.Caption = "Employee First Name"
        UltraGridColumn49.Header.VisiblePosition = 11
        UltraGridColumn49.Width = 208
        UltraGridColumn50.Header.Caption = "Employee Last Name"
        UltraGridColumn50.Header.VisiblePosition = 12
        UltraGridColumn50.Width = 206
        UltraGridColumn52.Header.Caption = "Employee Phone"
        UltraGridColumn52.Header.VisiblePosition = 13
        UltraGridColumn52.Hidden = True
        UltraGridColumn53.Header.Caption = "Employee Note"
        UltraGridColumn53.Header.VisiblePosition = 14
        UltraGridColumn53.Hidden = True
        UltraGridColumn54.Header.Caption = "Employee Inactive"
        UltraGridColumn54.Header.VisiblePosition = 15
        UltraGridColumn54.Hidden = True
        UltraGridColumn55.Header.Caption = "Employee Position ID"
        UltraGridColumn55.Header.VisiblePosition = 16
        UltraGridColumn55.Hidden = True
        UltraGridColumn56.Header.Caption = "Employee Position"
        UltraGridColumn56.Header.VisiblePosition = 17
        UltraGridColumn56.Width = 186
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56})
        Me.ugData.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.ugData.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ugData.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.ugData.DisplayLayout.GroupByBox.Appearance = Appearance9
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ugData.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.ugData.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance17.BackColor2 = System.Drawing.SystemColors.Control
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ugData.DisplayLayout.GroupByBox.PromptAppearance = Appearance17
        Me.ugData.DisplayLayout.MaxColScrollRegions = 1
        Me.ugData.DisplayLayout.MaxRowScrollRegions = 1
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ugData.DisplayLayout.Override.ActiveCellAppearance = Appearance12
        Appearance13.BackColor = System.Drawing.SystemColors.Highlight
        Appearance13.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ugData.DisplayLayout.Override.ActiveRowAppearance = Appearance13
        Me.ugData.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.ugData.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugData.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ugData.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Me.ugData.DisplayLayout.Override.CardAreaAppearance = Appearance18
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Appearance14.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ugData.DisplayLayout.Override.CellAppearance = Appearance14
        Me.ugData.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.ugData.DisplayLayout.Override.CellPadding = 0
        Appearance19.BackColor = System.Drawing.SystemColors.Control
        Appearance19.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance19.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.BorderColor = System.Drawing.SystemColors.Window
        Me.ugData.DisplayLayout.Override.GroupByRowAppearance = Appearance19
        Appearance20.TextHAlignAsString = "Left"
        Me.ugData.DisplayLayout.Override.HeaderAppearance = Appearance20
        Me.ugData.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ugData.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.ugData.DisplayLayout.Override.NoRowsInDataSourceMessageEnabled = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugData.DisplayLayout.Override.NoRowsInDataSourceMessageText = "No data"
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Me.ugData.DisplayLayout.Override.RowAppearance = Appearance16
        Me.ugData.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        Me.ugData.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugData.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugData.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ugData.DisplayLayout.Override.TemplateAddRowAppearance = Appearance32
        Me.ugData.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ugData.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ugData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ugData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugData.Location = New System.Drawing.Point(0, 0)
        Me.ugData.Name = "ugData"
        Me.ugData.Size = New System.Drawing.Size(1372, 250)
        Me.ugData.TabIndex = 15
        Me.ugData.Text = "UltraGrid1"
        '
        'cmsPhotoMenu
        '
        Me.cmsPhotoMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefresh})
        Me.cmsPhotoMenu.Name = "cmsDeliveryMenu"
        Me.cmsPhotoMenu.Size = New System.Drawing.Size(114, 26)
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Image = My.Resources.Resources.Refresh
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(113, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'dtToDate
        '
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtToDate.Location = New System.Drawing.Point(105, 0)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(123, 20)
        Me.dtToDate.TabIndex = 20
        '
        'scSplit
        '
        Me.scSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.scSplit.Location = New System.Drawing.Point(8, 162)
        Me.scSplit.Name = "scSplit"
        Me.scSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scSplit.Panel1
        '
        Me.scSplit.Panel1.Controls.Add(Me.ugData)
        '
        'scSplit.Panel2
        '
        Me.scSplit.Panel2.Controls.Add(Me.pbImage)
        Me.scSplit.Size = New System.Drawing.Size(1372, 509)
        Me.scSplit.SplitterDistance = 250
        Me.scSplit.TabIndex = 25
        '
        'pbImage
        '
        Me.pbImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbImage.Location = New System.Drawing.Point(0, 0)
        Me.pbImage.Name = "pbImage"
        Me.pbImage.Size = New System.Drawing.Size(1372, 255)
        Me.pbImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbImage.TabIndex = 0
        Me.pbImage.TabStop = False
        '
        'frmPodAllPhotos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1388, 679)
        Me.Controls.Add(Me.scSplit)
        Me.Controls.Add(Me.dtToDate)
        Me.Controls.Add(Me.dtFromDate)
        Me.Controls.Add(Me._frmChild_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmChild_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmChild_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmChild_Toolbars_Dock_Area_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPodAllPhotos"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "All Photos"
        CType(Me.utmManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsPhotoMenu.ResumeLayout(False)
        Me.scSplit.Panel1.ResumeLayout(False)
        Me.scSplit.Panel2.ResumeLayout(False)
        CType(Me.scSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scSplit.ResumeLayout(False)
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents utmManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmChild_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmChild_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmChild_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmChild_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ugData As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents dtToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents scSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents pbImage As System.Windows.Forms.PictureBox
    Friend WithEvents cmsPhotoMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
End Class

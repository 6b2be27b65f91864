<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim UltraTreeColumnSet2 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNode1 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim UltraTreeNode2 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode3 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode29 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode4 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode5 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode6 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode7 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode8 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode9 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode10 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode11 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim Override2 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeColumnSet3 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNode12 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode13 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode14 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode15 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode16 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode17 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim Override3 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeColumnSet4 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNode33 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode34 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode18 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode19 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode20 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode21 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode22 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode27 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode28 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode32 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode35 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode36 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode23 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode24 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode25 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode26 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode30 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode31 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim Override1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel4 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel5 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("File")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GroupAdmin")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Log In")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Log Out")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Database")
        Dim RibbonTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Help")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GroupLicense")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GroupInfo")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Database")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Log Out")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Log In")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Website")
        Me.ccMain = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.utMain = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.ccReports = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.utReports = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.ccMaintenance = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.utMaintenance = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.usbMain = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.uebMenu = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me._frmMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.utmManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ccMain.SuspendLayout()
        CType(Me.utMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ccReports.SuspendLayout()
        CType(Me.utReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ccMaintenance.SuspendLayout()
        CType(Me.utMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.usbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uebMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uebMenu.SuspendLayout()
        CType(Me.utmManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ccMain
        '
        Me.ccMain.Controls.Add(Me.utMain)
        Me.ccMain.Location = New System.Drawing.Point(-10000, -10000)
        Me.ccMain.Name = "ccMain"
        Me.ccMain.Size = New System.Drawing.Size(233, 405)
        Me.ccMain.TabIndex = 0
        Me.ccMain.Visible = False
        '
        'utMain
        '
        UltraTreeColumnSet2.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Appearance18.TextVAlignAsString = "Middle"
        UltraTreeColumnSet2.CellAppearance = Appearance18
        Me.utMain.ColumnSettings.RootColumnSet = UltraTreeColumnSet2
        Me.utMain.DisplayStyle = Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle.WindowsVista
        Me.utMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.utMain.HideExpansionIndicators = Infragistics.Win.UltraWinTree.HideExpansionIndicators.Never
        Me.utMain.HideSelection = False
        Me.utMain.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.utMain.Indent = 10
        Me.utMain.Location = New System.Drawing.Point(0, 0)
        Me.utMain.Name = "utMain"
        Me.utMain.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        UltraTreeNode1.LeftImages.Add(CType(resources.GetObject("UltraTreeNode1.LeftImages"), Object))
        UltraTreeNode2.Key = "POSGiftCards"
        UltraTreeNode2.LeftImages.Add(CType(resources.GetObject("UltraTreeNode2.LeftImages"), Object))
        UltraTreeNode2.Text = "Gift Cards"
        UltraTreeNode3.Key = "POSGiftCardLogs"
        UltraTreeNode3.LeftImages.Add(CType(resources.GetObject("UltraTreeNode3.LeftImages"), Object))
        UltraTreeNode3.Text = "Gift Card Transactions"
        UltraTreeNode29.Key = "POSSaleSearch"
        UltraTreeNode29.LeftImages.Add(CType(resources.GetObject("UltraTreeNode29.LeftImages"), Object))
        UltraTreeNode29.Text = "Sale Search"
        UltraTreeNode1.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode2, UltraTreeNode3, UltraTreeNode29})
        UltraTreeNode1.Text = "Point of Sale"
        UltraTreeNode4.LeftImages.Add(CType(resources.GetObject("UltraTreeNode4.LeftImages"), Object))
        UltraTreeNode5.LeftImages.Add(CType(resources.GetObject("UltraTreeNode5.LeftImages"), Object))
        UltraTreeNode6.Key = "PODAllPhotos"
        UltraTreeNode6.LeftImages.Add(CType(resources.GetObject("UltraTreeNode6.LeftImages"), Object))
        UltraTreeNode6.Text = "All"
        UltraTreeNode7.Key = "PODDeliveryPhotos"
        UltraTreeNode7.LeftImages.Add(CType(resources.GetObject("UltraTreeNode7.LeftImages"), Object))
        UltraTreeNode7.Text = "Delivery Photos"
        UltraTreeNode8.Key = "PODReturnPhotos"
        UltraTreeNode8.LeftImages.Add(CType(resources.GetObject("UltraTreeNode8.LeftImages"), Object))
        UltraTreeNode8.Text = "Return Photos"
        UltraTreeNode5.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode6, UltraTreeNode7, UltraTreeNode8})
        UltraTreeNode5.Text = "Photos"
        UltraTreeNode9.LeftImages.Add(CType(resources.GetObject("UltraTreeNode9.LeftImages"), Object))
        UltraTreeNode10.Key = "PODCurrentLocations"
        UltraTreeNode10.LeftImages.Add(CType(resources.GetObject("UltraTreeNode10.LeftImages"), Object))
        UltraTreeNode10.Text = "Current Locations"
        UltraTreeNode11.Key = "PODDeliveryPaths"
        UltraTreeNode11.LeftImages.Add(CType(resources.GetObject("UltraTreeNode11.LeftImages"), Object))
        UltraTreeNode11.Text = "Delivery Paths"
        UltraTreeNode9.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode10, UltraTreeNode11})
        UltraTreeNode9.Text = "Maps"
        UltraTreeNode4.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode5, UltraTreeNode9})
        UltraTreeNode4.Text = "Proof of Delivery"
        Me.utMain.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode1, UltraTreeNode4})
        Appearance3.BackColor = System.Drawing.Color.LightGray
        Override2.SelectedNodeAppearance = Appearance3
        Override2.SelectionType = Infragistics.Win.UltraWinTree.SelectType.Single
        Me.utMain.Override = Override2
        Me.utMain.ScrollBounds = Infragistics.Win.UltraWinTree.ScrollBounds.ScrollToFill
        Me.utMain.Size = New System.Drawing.Size(233, 405)
        Me.utMain.TabIndex = 5
        Me.utMain.ViewStyle = Infragistics.Win.UltraWinTree.ViewStyle.Grid
        '
        'ccReports
        '
        Me.ccReports.Controls.Add(Me.utReports)
        Me.ccReports.Location = New System.Drawing.Point(-10000, -10000)
        Me.ccReports.Name = "ccReports"
        Me.ccReports.Size = New System.Drawing.Size(233, 405)
        Me.ccReports.TabIndex = 1
        Me.ccReports.Visible = False
        '
        'utReports
        '
        UltraTreeColumnSet3.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Appearance4.TextVAlignAsString = "Middle"
        UltraTreeColumnSet3.CellAppearance = Appearance4
        Me.utReports.ColumnSettings.RootColumnSet = UltraTreeColumnSet3
        Me.utReports.DisplayStyle = Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle.WindowsVista
        Me.utReports.Dock = System.Windows.Forms.DockStyle.Left
        Me.utReports.HideExpansionIndicators = Infragistics.Win.UltraWinTree.HideExpansionIndicators.Never
        Me.utReports.HideSelection = False
        Me.utReports.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.utReports.Indent = 10
        Me.utReports.Location = New System.Drawing.Point(0, 0)
        Me.utReports.Name = "utReports"
        Me.utReports.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        UltraTreeNode12.LeftImages.Add(CType(resources.GetObject("UltraTreeNode12.LeftImages"), Object))
        UltraTreeNode12.Text = "Point of Sale"
        UltraTreeNode13.LeftImages.Add(CType(resources.GetObject("UltraTreeNode13.LeftImages"), Object))
        UltraTreeNode14.Key = "PodDeliveryReport"
        UltraTreeNode14.LeftImages.Add(CType(resources.GetObject("UltraTreeNode14.LeftImages"), Object))
        UltraTreeNode14.Text = "Delivery Report"
        UltraTreeNode15.Key = "PodDeliveryTimes"
        UltraTreeNode15.LeftImages.Add(CType(resources.GetObject("UltraTreeNode15.LeftImages"), Object))
        UltraTreeNode15.Text = "Delivery Times"
        UltraTreeNode16.Key = "PodReturns"
        UltraTreeNode16.LeftImages.Add(CType(resources.GetObject("UltraTreeNode16.LeftImages"), Object))
        UltraTreeNode16.Text = "Returns"
        UltraTreeNode17.Key = "PodLoanHardware"
        UltraTreeNode17.LeftImages.Add(CType(resources.GetObject("UltraTreeNode17.LeftImages"), Object))
        UltraTreeNode17.Text = "Hardware Loan Report"
        UltraTreeNode13.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode14, UltraTreeNode15, UltraTreeNode16, UltraTreeNode17})
        UltraTreeNode13.Text = "Proof of Delivery"
        Me.utReports.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode12, UltraTreeNode13})
        Appearance6.BackColor = System.Drawing.Color.LightGray
        Override3.SelectedNodeAppearance = Appearance6
        Override3.SelectionType = Infragistics.Win.UltraWinTree.SelectType.Single
        Me.utReports.Override = Override3
        Me.utReports.ScrollBounds = Infragistics.Win.UltraWinTree.ScrollBounds.ScrollToFill
        Me.utReports.Size = New System.Drawing.Size(233, 405)
        Me.utReports.TabIndex = 6
        Me.utReports.ViewStyle = Infragistics.Win.UltraWinTree.ViewStyle.Grid
        '
        'ccMaintenance
        '
        Me.ccMaintenance.Controls.Add(Me.utMaintenance)
        Me.ccMaintenance.Location = New System.Drawing.Point(1, 26)
        Me.ccMaintenance.Name = "ccMaintenance"
        Me.ccMaintenance.Size = New System.Drawing.Size(233, 405)
        Me.ccMaintenance.TabIndex = 2
        '
        'utMaintenance
        '
        UltraTreeColumnSet4.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Appearance7.TextVAlignAsString = "Middle"
        UltraTreeColumnSet4.CellAppearance = Appearance7
        Me.utMaintenance.ColumnSettings.RootColumnSet = UltraTreeColumnSet4
        Me.utMaintenance.DisplayStyle = Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle.WindowsVista
        Me.utMaintenance.Dock = System.Windows.Forms.DockStyle.Left
        Me.utMaintenance.HideExpansionIndicators = Infragistics.Win.UltraWinTree.HideExpansionIndicators.Never
        Me.utMaintenance.HideSelection = False
        Me.utMaintenance.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.utMaintenance.Indent = 10
        Me.utMaintenance.Location = New System.Drawing.Point(0, 0)
        Me.utMaintenance.Name = "utMaintenance"
        Me.utMaintenance.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        UltraTreeNode33.LeftImages.Add(CType(resources.GetObject("UltraTreeNode33.LeftImages"), Object))
        UltraTreeNode34.Key = "GeneralCalendar"
        UltraTreeNode34.LeftImages.Add(CType(resources.GetObject("UltraTreeNode34.LeftImages"), Object))
        UltraTreeNode34.Text = "Calendar"
        UltraTreeNode33.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode34})
        UltraTreeNode33.Text = "General"
        UltraTreeNode18.LeftImages.Add(CType(resources.GetObject("UltraTreeNode18.LeftImages"), Object))
        UltraTreeNode19.Key = "POSProductMenu"
        UltraTreeNode19.LeftImages.Add(CType(resources.GetObject("UltraTreeNode19.LeftImages"), Object))
        UltraTreeNode19.Text = "Product Menu"
        UltraTreeNode20.Key = "POSAdverts"
        UltraTreeNode20.LeftImages.Add(CType(resources.GetObject("UltraTreeNode20.LeftImages"), Object))
        UltraTreeNode20.Text = "Adverts"
        UltraTreeNode21.Key = "POSReceipts"
        UltraTreeNode21.LeftImages.Add(CType(resources.GetObject("UltraTreeNode21.LeftImages"), Object))
        UltraTreeNode21.Text = "Receipts"
        UltraTreeNode22.Key = "POSHotCashiers"
        UltraTreeNode22.LeftImages.Add(CType(resources.GetObject("UltraTreeNode22.LeftImages"), Object))
        UltraTreeNode22.Text = "Hot Cashiers"
        UltraTreeNode27.Key = "POSSaleNotesTemplates"
        UltraTreeNode27.LeftImages.Add(CType(resources.GetObject("UltraTreeNode27.LeftImages"), Object))
        UltraTreeNode27.Text = "Sale Notes Templates"
        UltraTreeNode28.Key = "POSLoyaltyApp"
        UltraTreeNode28.LeftImages.Add(CType(resources.GetObject("UltraTreeNode28.LeftImages"), Object))
        UltraTreeNode28.Text = "Loyalty app"
        UltraTreeNode32.Key = "POSSpecials"
        UltraTreeNode32.LeftImages.Add(CType(resources.GetObject("UltraTreeNode32.LeftImages"), Object))
        UltraTreeNode32.Text = "Specials"
        UltraTreeNode35.Key = "POSMarkdowns"
        UltraTreeNode35.LeftImages.Add(CType(resources.GetObject("UltraTreeNode35.LeftImages"), Object))
        UltraTreeNode35.Text = "Markdowns"
        UltraTreeNode36.Key = "POSPriceBreaks"
        UltraTreeNode36.LeftImages.Add(CType(resources.GetObject("UltraTreeNode36.LeftImages"), Object))
        UltraTreeNode36.Text = "Price Breaks"
        UltraTreeNode18.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode19, UltraTreeNode20, UltraTreeNode21, UltraTreeNode22, UltraTreeNode27, UltraTreeNode28, UltraTreeNode32, UltraTreeNode35, UltraTreeNode36})
        UltraTreeNode18.Text = "Point of Sale"
        UltraTreeNode23.LeftImages.Add(CType(resources.GetObject("UltraTreeNode23.LeftImages"), Object))
        UltraTreeNode24.Key = "PODEmployees"
        UltraTreeNode24.LeftImages.Add(CType(resources.GetObject("UltraTreeNode24.LeftImages"), Object))
        UltraTreeNode24.Text = "Employees"
        UltraTreeNode25.Key = "PODReturnTemplates"
        UltraTreeNode25.LeftImages.Add(CType(resources.GetObject("UltraTreeNode25.LeftImages"), Object))
        UltraTreeNode25.Text = "Return Templates"
        UltraTreeNode26.Key = "PODPaymentTypes"
        UltraTreeNode26.LeftImages.Add(CType(resources.GetObject("UltraTreeNode26.LeftImages"), Object))
        UltraTreeNode26.Text = "Payment Types"
        UltraTreeNode23.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode24, UltraTreeNode25, UltraTreeNode26})
        UltraTreeNode23.Text = "Proof of Delivery"
        UltraTreeNode30.LeftImages.Add(CType(resources.GetObject("UltraTreeNode30.LeftImages"), Object))
        UltraTreeNode31.Key = "OOCustomerSite"
        UltraTreeNode31.LeftImages.Add(CType(resources.GetObject("UltraTreeNode31.LeftImages"), Object))
        UltraTreeNode31.Text = "Order Fulfillment Site"
        UltraTreeNode30.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode31})
        UltraTreeNode30.Text = "Online Ordering"
        Me.utMaintenance.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode33, UltraTreeNode18, UltraTreeNode23, UltraTreeNode30})
        Appearance2.BackColor = System.Drawing.Color.LightGray
        Override1.SelectedNodeAppearance = Appearance2
        Override1.SelectionType = Infragistics.Win.UltraWinTree.SelectType.Single
        Me.utMaintenance.Override = Override1
        Me.utMaintenance.ScrollBounds = Infragistics.Win.UltraWinTree.ScrollBounds.ScrollToFill
        Me.utMaintenance.Size = New System.Drawing.Size(233, 405)
        Me.utMaintenance.TabIndex = 6
        Me.utMaintenance.ViewStyle = Infragistics.Win.UltraWinTree.ViewStyle.Grid
        '
        'usbMain
        '
        Appearance8.BackColor = System.Drawing.Color.LightBlue
        Appearance8.BackColor2 = System.Drawing.Color.White
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalReflected
        Me.usbMain.Appearance = Appearance8
        Me.usbMain.Location = New System.Drawing.Point(8, 710)
        Me.usbMain.Name = "usbMain"
        Appearance11.FontData.UnderlineAsString = "False"
        UltraStatusPanel1.Appearance = Appearance11
        UltraStatusPanel1.Key = "Update"
        UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Fixed
        UltraStatusPanel1.Text = "Checking for Updates..."
        UltraStatusPanel1.Visible = False
        UltraStatusPanel2.Key = "Status"
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel3.Key = "Profile"
        UltraStatusPanel3.Width = 150
        UltraStatusPanel4.Key = "User"
        UltraStatusPanel4.Text = "User: Jordan Reed"
        UltraStatusPanel4.Visible = False
        UltraStatusPanel4.Width = 150
        UltraStatusPanel5.Key = "Version"
        UltraStatusPanel5.Text = "Version 1.0.0.0"
        Me.usbMain.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2, UltraStatusPanel3, UltraStatusPanel4, UltraStatusPanel5})
        Me.usbMain.Size = New System.Drawing.Size(1000, 23)
        Me.usbMain.TabIndex = 0
        Me.usbMain.Text = "UltraStatusBar1"
        '
        'uebMenu
        '
        Me.uebMenu.Controls.Add(Me.ccMain)
        Me.uebMenu.Controls.Add(Me.ccReports)
        Me.uebMenu.Controls.Add(Me.ccMaintenance)
        Me.uebMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.uebMenu.Enabled = False
        UltraExplorerBarGroup1.Container = Me.ccMain
        UltraExplorerBarGroup1.Key = "Main"
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup1.Text = "Main"
        UltraExplorerBarGroup2.Container = Me.ccReports
        UltraExplorerBarGroup2.Key = "Reports"
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup2.Text = "Reports"
        UltraExplorerBarGroup3.Container = Me.ccMaintenance
        UltraExplorerBarGroup3.Key = "Maintenance"
        UltraExplorerBarGroup3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup3.Text = "Maintenance"
        Me.uebMenu.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3})
        Me.uebMenu.GroupSettings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ListView
        Me.uebMenu.ItemSettings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Bullet
        Me.uebMenu.Location = New System.Drawing.Point(8, 162)
        Me.uebMenu.Name = "uebMenu"
        Me.uebMenu.SettingsKey = "frmMain.uebMenu"
        Me.uebMenu.Size = New System.Drawing.Size(235, 548)
        Me.uebMenu.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.OutlookNavigator
        Me.uebMenu.TabIndex = 12
        '
        '_frmMain_Toolbars_Dock_Area_Right
        '
        Me._frmMain_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmMain_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._frmMain_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1008, 162)
        Me._frmMain_Toolbars_Dock_Area_Right.Name = "_frmMain_Toolbars_Dock_Area_Right"
        Me._frmMain_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(8, 571)
        Me._frmMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmManager
        '
        'utmManager
        '
        Me.utmManager.DesignerFlags = 1
        Me.utmManager.DockWithinContainer = Me
        Me.utmManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.utmManager.FormDisplayStyle = Infragistics.Win.UltraWinToolbars.FormDisplayStyle.RoundedCorners
        Me.utmManager.Office2007UICompatibility = False
        Me.utmManager.Ribbon.ApplicationMenuButtonImage = CType(resources.GetObject("utmManager.Ribbon.ApplicationMenuButtonImage"), System.Drawing.Image)
        RibbonTab1.Caption = "&File"
        RibbonGroup1.Caption = "Administration"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        RibbonTab2.Caption = "&Help"
        RibbonGroup2.Caption = "License"
        RibbonGroup3.Caption = "Information"
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5})
        RibbonTab2.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup2, RibbonGroup3})
        RibbonTab2.MergeOrder = 99999999
        Me.utmManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1, RibbonTab2})
        Me.utmManager.Ribbon.Visible = True
        Me.utmManager.SettingsKey = "frmMain.utmManager"
        Me.utmManager.ShowFullMenusDelay = 500
        Appearance23.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance23
        Appearance24.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        ButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        ButtonTool6.SharedPropsInternal.Caption = "Database"
        ButtonTool6.SharedPropsInternal.Category = "File"
        Appearance31.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance31
        Appearance32.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance32
        ButtonTool9.SharedPropsInternal.Caption = "Log Out"
        ButtonTool9.SharedPropsInternal.Category = "File"
        Appearance33.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance33
        Appearance34.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        ButtonTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance34
        ButtonTool10.SharedPropsInternal.Caption = "Log In"
        ButtonTool10.SharedPropsInternal.Category = "File"
        Appearance35.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        ButtonTool11.SharedPropsInternal.AppearancesLarge.Appearance = Appearance35
        Appearance36.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance36
        ButtonTool11.SharedPropsInternal.Caption = "Settings"
        ButtonTool11.SharedPropsInternal.Category = "File"
        Appearance37.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        ButtonTool12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance37
        Appearance13.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        ButtonTool12.SharedPropsInternal.Caption = "About"
        ButtonTool12.SharedPropsInternal.Category = "Help"
        ButtonTool13.SharedPropsInternal.Caption = "Website"
        ButtonTool13.SharedPropsInternal.Category = "Help"
        Me.utmManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool6, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13})
        '
        '_frmMain_Toolbars_Dock_Area_Left
        '
        Me._frmMain_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmMain_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 8
        Me._frmMain_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmMain_Toolbars_Dock_Area_Left.Name = "_frmMain_Toolbars_Dock_Area_Left"
        Me._frmMain_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(8, 571)
        Me._frmMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmManager
        '
        '_frmMain_Toolbars_Dock_Area_Bottom
        '
        Me._frmMain_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmMain_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 8
        Me._frmMain_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 733)
        Me._frmMain_Toolbars_Dock_Area_Bottom.Name = "_frmMain_Toolbars_Dock_Area_Bottom"
        Me._frmMain_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1016, 8)
        Me._frmMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmManager
        '
        '_frmMain_Toolbars_Dock_Area_Top
        '
        Me._frmMain_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmMain_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmMain_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmMain_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmMain_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmMain_Toolbars_Dock_Area_Top.Name = "_frmMain_Toolbars_Dock_Area_Top"
        Me._frmMain_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1016, 162)
        Me._frmMain_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmManager
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1016, 741)
        Me.Controls.Add(Me.uebMenu)
        Me.Controls.Add(Me.usbMain)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PCS Manager"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ccMain.ResumeLayout(False)
        CType(Me.utMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ccReports.ResumeLayout(False)
        CType(Me.utReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ccMaintenance.ResumeLayout(False)
        CType(Me.utMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.usbMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uebMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uebMenu.ResumeLayout(False)
        CType(Me.utmManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents usbMain As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Private WithEvents _frmMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents utmManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _frmMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmMain_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents uebMenu As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Private WithEvents ccMain As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Private WithEvents ccReports As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Private WithEvents ccMaintenance As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Private WithEvents utMain As Infragistics.Win.UltraWinTree.UltraTree
    Private WithEvents utReports As Infragistics.Win.UltraWinTree.UltraTree
    Private WithEvents utMaintenance As Infragistics.Win.UltraWinTree.UltraTree
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosProductMenu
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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Product Menu")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Product Menu")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reload")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Show All", "")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Buttons")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Create")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigation")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Nav. Up")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Prev Page")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Page")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPosProductMenu))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reload")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Create")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Show All", "")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next Page")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Prev Page")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Nav. Up")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.utmManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.scSplit = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.abButton30 = New Valtatia.Controls.ProductMenuButton()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.abButton29 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton1 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton28 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton2 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton27 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton3 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton26 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton4 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton25 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton5 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton24 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton6 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton23 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton7 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton22 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton8 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton21 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton9 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton20 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton10 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton19 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton11 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton18 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton12 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton17 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton13 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton16 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton14 = New Valtatia.Controls.ProductMenuButton()
        Me.abButton15 = New Valtatia.Controls.ProductMenuButton()
        Me.pgProperties = New System.Windows.Forms.PropertyGrid()
        Me._frmPosProductMenu_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmPosProductMenu_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmPosProductMenu_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmPosProductMenu_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.pnlContainer = New System.Windows.Forms.Panel()
        CType(Me.utmManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scSplit.Panel1.SuspendLayout()
        Me.scSplit.Panel2.SuspendLayout()
        Me.scSplit.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'utmManager
        '
        Me.utmManager.DesignerFlags = 1
        Me.utmManager.DockWithinContainer = Me
        Me.utmManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.utmManager.Office2007UICompatibility = False
        RibbonTab1.Caption = "Product Menu"
        RibbonGroup1.Caption = "Product Menu"
        StateButtonTool1.Checked = True
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, StateButtonTool1})
        RibbonGroup2.Caption = "Buttons"
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        RibbonGroup3.Caption = "Navigation"
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3})
        Me.utmManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.utmManager.Ribbon.Visible = True
        Me.utmManager.ShowFullMenusDelay = 500
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        ButtonTool8.SharedPropsInternal.Caption = "Save"
        ButtonTool8.SharedPropsInternal.Category = "Product Menu"
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance3
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
        ButtonTool9.SharedPropsInternal.Caption = "Reload"
        ButtonTool9.SharedPropsInternal.Category = "Product Menu"
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        ButtonTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        ButtonTool10.SharedPropsInternal.Caption = "Create"
        ButtonTool10.SharedPropsInternal.Category = "Buttons"
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        ButtonTool11.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
        ButtonTool11.SharedPropsInternal.Caption = "Delete"
        ButtonTool11.SharedPropsInternal.Category = "Buttons"
        StateButtonTool2.Checked = True
        StateButtonTool2.SharedPropsInternal.Caption = "Show All"
        StateButtonTool2.SharedPropsInternal.Category = "Product Menu"
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        ButtonTool12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        ButtonTool12.SharedPropsInternal.Caption = "Next Page"
        ButtonTool12.SharedPropsInternal.Category = "Navigation"
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        ButtonTool13.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        ButtonTool13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance12
        ButtonTool13.SharedPropsInternal.Caption = "Prev Page"
        ButtonTool13.SharedPropsInternal.Category = "Navigation"
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        ButtonTool14.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        ButtonTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
        ButtonTool14.SharedPropsInternal.Caption = "Nav. Up"
        ButtonTool14.SharedPropsInternal.Category = "Navigation"
        Me.utmManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, StateButtonTool2, ButtonTool12, ButtonTool13, ButtonTool14})
        '
        'scSplit
        '
        Me.scSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.scSplit.Location = New System.Drawing.Point(8, 162)
        Me.scSplit.Name = "scSplit"
        '
        'scSplit.Panel1
        '
        Me.scSplit.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'scSplit.Panel2
        '
        Me.scSplit.Panel2.Controls.Add(Me.pgProperties)
        Me.scSplit.Size = New System.Drawing.Size(1095, 683)
        Me.scSplit.SplitterDistance = 801
        Me.scSplit.TabIndex = 4
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 768.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblPath, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlContainer, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 640.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(801, 683)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'abButton30
        '
        Me.abButton30.AllowDrop = True
        Me.abButton30.BorderWidth = CType(3.0!, Single)
        Me.abButton30.EnableDrag = True
        Me.abButton30.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton30.ForeColorOutline = System.Drawing.Color.White
        Me.abButton30.Location = New System.Drawing.Point(640, 512)
        Me.abButton30.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton30.Name = "abButton30"
        Me.abButton30.Size = New System.Drawing.Size(128, 128)
        Me.abButton30.TabIndex = 29
        '
        'lblPath
        '
        Me.lblPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPath.Location = New System.Drawing.Point(16, 11)
        Me.lblPath.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(768, 20)
        Me.lblPath.TabIndex = 1
        Me.lblPath.Text = "Path: /"
        Me.lblPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'abButton29
        '
        Me.abButton29.AllowDrop = True
        Me.abButton29.BorderWidth = CType(3.0!, Single)
        Me.abButton29.EnableDrag = True
        Me.abButton29.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton29.ForeColorOutline = System.Drawing.Color.White
        Me.abButton29.Location = New System.Drawing.Point(512, 512)
        Me.abButton29.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton29.Name = "abButton29"
        Me.abButton29.Size = New System.Drawing.Size(128, 128)
        Me.abButton29.TabIndex = 28
        '
        'abButton1
        '
        Me.abButton1.AllowDrop = True
        Me.abButton1.BorderWidth = CType(3.0!, Single)
        Me.abButton1.EnableDrag = True
        Me.abButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton1.ForeColorOutline = System.Drawing.Color.White
        Me.abButton1.Location = New System.Drawing.Point(0, 0)
        Me.abButton1.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton1.Name = "abButton1"
        Me.abButton1.Size = New System.Drawing.Size(128, 128)
        Me.abButton1.TabIndex = 0
        '
        'abButton28
        '
        Me.abButton28.AllowDrop = True
        Me.abButton28.BorderWidth = CType(3.0!, Single)
        Me.abButton28.EnableDrag = True
        Me.abButton28.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton28.ForeColorOutline = System.Drawing.Color.White
        Me.abButton28.Location = New System.Drawing.Point(384, 512)
        Me.abButton28.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton28.Name = "abButton28"
        Me.abButton28.Size = New System.Drawing.Size(128, 128)
        Me.abButton28.TabIndex = 27
        '
        'abButton2
        '
        Me.abButton2.AllowDrop = True
        Me.abButton2.BorderWidth = CType(3.0!, Single)
        Me.abButton2.EnableDrag = True
        Me.abButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton2.ForeColorOutline = System.Drawing.Color.White
        Me.abButton2.Location = New System.Drawing.Point(128, 0)
        Me.abButton2.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton2.Name = "abButton2"
        Me.abButton2.Size = New System.Drawing.Size(128, 128)
        Me.abButton2.TabIndex = 1
        '
        'abButton27
        '
        Me.abButton27.AllowDrop = True
        Me.abButton27.BorderWidth = CType(3.0!, Single)
        Me.abButton27.EnableDrag = True
        Me.abButton27.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton27.ForeColorOutline = System.Drawing.Color.White
        Me.abButton27.Location = New System.Drawing.Point(256, 512)
        Me.abButton27.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton27.Name = "abButton27"
        Me.abButton27.Size = New System.Drawing.Size(128, 128)
        Me.abButton27.TabIndex = 26
        '
        'abButton3
        '
        Me.abButton3.AllowDrop = True
        Me.abButton3.BorderWidth = CType(3.0!, Single)
        Me.abButton3.EnableDrag = True
        Me.abButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton3.ForeColorOutline = System.Drawing.Color.White
        Me.abButton3.Location = New System.Drawing.Point(256, 0)
        Me.abButton3.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton3.Name = "abButton3"
        Me.abButton3.Size = New System.Drawing.Size(128, 128)
        Me.abButton3.TabIndex = 2
        '
        'abButton26
        '
        Me.abButton26.AllowDrop = True
        Me.abButton26.BorderWidth = CType(3.0!, Single)
        Me.abButton26.EnableDrag = True
        Me.abButton26.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton26.ForeColorOutline = System.Drawing.Color.White
        Me.abButton26.Location = New System.Drawing.Point(128, 512)
        Me.abButton26.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton26.Name = "abButton26"
        Me.abButton26.Size = New System.Drawing.Size(128, 128)
        Me.abButton26.TabIndex = 25
        '
        'abButton4
        '
        Me.abButton4.AllowDrop = True
        Me.abButton4.BorderWidth = CType(3.0!, Single)
        Me.abButton4.EnableDrag = True
        Me.abButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton4.ForeColorOutline = System.Drawing.Color.White
        Me.abButton4.Location = New System.Drawing.Point(384, 0)
        Me.abButton4.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton4.Name = "abButton4"
        Me.abButton4.Size = New System.Drawing.Size(128, 128)
        Me.abButton4.TabIndex = 3
        '
        'abButton25
        '
        Me.abButton25.AllowDrop = True
        Me.abButton25.BorderWidth = CType(3.0!, Single)
        Me.abButton25.EnableDrag = True
        Me.abButton25.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton25.ForeColorOutline = System.Drawing.Color.White
        Me.abButton25.Location = New System.Drawing.Point(0, 512)
        Me.abButton25.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton25.Name = "abButton25"
        Me.abButton25.Size = New System.Drawing.Size(128, 128)
        Me.abButton25.TabIndex = 24
        '
        'abButton5
        '
        Me.abButton5.AllowDrop = True
        Me.abButton5.BorderWidth = CType(3.0!, Single)
        Me.abButton5.EnableDrag = True
        Me.abButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton5.ForeColorOutline = System.Drawing.Color.White
        Me.abButton5.Location = New System.Drawing.Point(512, 0)
        Me.abButton5.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton5.Name = "abButton5"
        Me.abButton5.Size = New System.Drawing.Size(128, 128)
        Me.abButton5.TabIndex = 4
        '
        'abButton24
        '
        Me.abButton24.AllowDrop = True
        Me.abButton24.BorderWidth = CType(3.0!, Single)
        Me.abButton24.EnableDrag = True
        Me.abButton24.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton24.ForeColorOutline = System.Drawing.Color.White
        Me.abButton24.Location = New System.Drawing.Point(640, 384)
        Me.abButton24.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton24.Name = "abButton24"
        Me.abButton24.Size = New System.Drawing.Size(128, 128)
        Me.abButton24.TabIndex = 23
        '
        'abButton6
        '
        Me.abButton6.AllowDrop = True
        Me.abButton6.BorderWidth = CType(3.0!, Single)
        Me.abButton6.EnableDrag = True
        Me.abButton6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton6.ForeColorOutline = System.Drawing.Color.White
        Me.abButton6.Location = New System.Drawing.Point(640, 0)
        Me.abButton6.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton6.Name = "abButton6"
        Me.abButton6.Size = New System.Drawing.Size(128, 128)
        Me.abButton6.TabIndex = 5
        '
        'abButton23
        '
        Me.abButton23.AllowDrop = True
        Me.abButton23.BorderWidth = CType(3.0!, Single)
        Me.abButton23.EnableDrag = True
        Me.abButton23.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton23.ForeColorOutline = System.Drawing.Color.White
        Me.abButton23.Location = New System.Drawing.Point(512, 384)
        Me.abButton23.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton23.Name = "abButton23"
        Me.abButton23.Size = New System.Drawing.Size(128, 128)
        Me.abButton23.TabIndex = 22
        '
        'abButton7
        '
        Me.abButton7.AllowDrop = True
        Me.abButton7.BorderWidth = CType(3.0!, Single)
        Me.abButton7.EnableDrag = True
        Me.abButton7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton7.ForeColorOutline = System.Drawing.Color.White
        Me.abButton7.Location = New System.Drawing.Point(0, 128)
        Me.abButton7.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton7.Name = "abButton7"
        Me.abButton7.Size = New System.Drawing.Size(128, 128)
        Me.abButton7.TabIndex = 6
        '
        'abButton22
        '
        Me.abButton22.AllowDrop = True
        Me.abButton22.BorderWidth = CType(3.0!, Single)
        Me.abButton22.EnableDrag = True
        Me.abButton22.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton22.ForeColorOutline = System.Drawing.Color.White
        Me.abButton22.Location = New System.Drawing.Point(384, 384)
        Me.abButton22.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton22.Name = "abButton22"
        Me.abButton22.Size = New System.Drawing.Size(128, 128)
        Me.abButton22.TabIndex = 21
        '
        'abButton8
        '
        Me.abButton8.AllowDrop = True
        Me.abButton8.BorderWidth = CType(3.0!, Single)
        Me.abButton8.EnableDrag = True
        Me.abButton8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton8.ForeColorOutline = System.Drawing.Color.White
        Me.abButton8.Location = New System.Drawing.Point(128, 128)
        Me.abButton8.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton8.Name = "abButton8"
        Me.abButton8.Size = New System.Drawing.Size(128, 128)
        Me.abButton8.TabIndex = 7
        '
        'abButton21
        '
        Me.abButton21.AllowDrop = True
        Me.abButton21.BorderWidth = CType(3.0!, Single)
        Me.abButton21.EnableDrag = True
        Me.abButton21.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton21.ForeColorOutline = System.Drawing.Color.White
        Me.abButton21.Location = New System.Drawing.Point(256, 384)
        Me.abButton21.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton21.Name = "abButton21"
        Me.abButton21.Size = New System.Drawing.Size(128, 128)
        Me.abButton21.TabIndex = 20
        '
        'abButton9
        '
        Me.abButton9.AllowDrop = True
        Me.abButton9.BorderWidth = CType(3.0!, Single)
        Me.abButton9.EnableDrag = True
        Me.abButton9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton9.ForeColorOutline = System.Drawing.Color.White
        Me.abButton9.Location = New System.Drawing.Point(256, 128)
        Me.abButton9.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton9.Name = "abButton9"
        Me.abButton9.Size = New System.Drawing.Size(128, 128)
        Me.abButton9.TabIndex = 8
        '
        'abButton20
        '
        Me.abButton20.AllowDrop = True
        Me.abButton20.BorderWidth = CType(3.0!, Single)
        Me.abButton20.EnableDrag = True
        Me.abButton20.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton20.ForeColorOutline = System.Drawing.Color.White
        Me.abButton20.Location = New System.Drawing.Point(128, 384)
        Me.abButton20.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton20.Name = "abButton20"
        Me.abButton20.Size = New System.Drawing.Size(128, 128)
        Me.abButton20.TabIndex = 19
        '
        'abButton10
        '
        Me.abButton10.AllowDrop = True
        Me.abButton10.BorderWidth = CType(3.0!, Single)
        Me.abButton10.EnableDrag = True
        Me.abButton10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton10.ForeColorOutline = System.Drawing.Color.White
        Me.abButton10.Location = New System.Drawing.Point(384, 128)
        Me.abButton10.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton10.Name = "abButton10"
        Me.abButton10.Size = New System.Drawing.Size(128, 128)
        Me.abButton10.TabIndex = 9
        '
        'abButton19
        '
        Me.abButton19.AllowDrop = True
        Me.abButton19.BorderWidth = CType(3.0!, Single)
        Me.abButton19.EnableDrag = True
        Me.abButton19.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton19.ForeColorOutline = System.Drawing.Color.White
        Me.abButton19.Location = New System.Drawing.Point(0, 384)
        Me.abButton19.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton19.Name = "abButton19"
        Me.abButton19.Size = New System.Drawing.Size(128, 128)
        Me.abButton19.TabIndex = 18
        '
        'abButton11
        '
        Me.abButton11.AllowDrop = True
        Me.abButton11.BorderWidth = CType(3.0!, Single)
        Me.abButton11.EnableDrag = True
        Me.abButton11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton11.ForeColorOutline = System.Drawing.Color.White
        Me.abButton11.Location = New System.Drawing.Point(512, 128)
        Me.abButton11.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton11.Name = "abButton11"
        Me.abButton11.Size = New System.Drawing.Size(128, 128)
        Me.abButton11.TabIndex = 10
        '
        'abButton18
        '
        Me.abButton18.AllowDrop = True
        Me.abButton18.BorderWidth = CType(3.0!, Single)
        Me.abButton18.EnableDrag = True
        Me.abButton18.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton18.ForeColorOutline = System.Drawing.Color.White
        Me.abButton18.Location = New System.Drawing.Point(640, 256)
        Me.abButton18.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton18.Name = "abButton18"
        Me.abButton18.Size = New System.Drawing.Size(128, 128)
        Me.abButton18.TabIndex = 17
        '
        'abButton12
        '
        Me.abButton12.AllowDrop = True
        Me.abButton12.BorderWidth = CType(3.0!, Single)
        Me.abButton12.EnableDrag = True
        Me.abButton12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton12.ForeColorOutline = System.Drawing.Color.White
        Me.abButton12.Location = New System.Drawing.Point(640, 128)
        Me.abButton12.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton12.Name = "abButton12"
        Me.abButton12.Size = New System.Drawing.Size(128, 128)
        Me.abButton12.TabIndex = 11
        '
        'abButton17
        '
        Me.abButton17.AllowDrop = True
        Me.abButton17.BorderWidth = CType(3.0!, Single)
        Me.abButton17.EnableDrag = True
        Me.abButton17.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton17.ForeColorOutline = System.Drawing.Color.White
        Me.abButton17.Location = New System.Drawing.Point(512, 256)
        Me.abButton17.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton17.Name = "abButton17"
        Me.abButton17.Size = New System.Drawing.Size(128, 128)
        Me.abButton17.TabIndex = 16
        '
        'abButton13
        '
        Me.abButton13.AllowDrop = True
        Me.abButton13.BorderWidth = CType(3.0!, Single)
        Me.abButton13.EnableDrag = True
        Me.abButton13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton13.ForeColorOutline = System.Drawing.Color.White
        Me.abButton13.Location = New System.Drawing.Point(0, 256)
        Me.abButton13.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton13.Name = "abButton13"
        Me.abButton13.Size = New System.Drawing.Size(128, 128)
        Me.abButton13.TabIndex = 12
        '
        'abButton16
        '
        Me.abButton16.AllowDrop = True
        Me.abButton16.BorderWidth = CType(3.0!, Single)
        Me.abButton16.EnableDrag = True
        Me.abButton16.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton16.ForeColorOutline = System.Drawing.Color.White
        Me.abButton16.Location = New System.Drawing.Point(384, 256)
        Me.abButton16.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton16.Name = "abButton16"
        Me.abButton16.Size = New System.Drawing.Size(128, 128)
        Me.abButton16.TabIndex = 15
        '
        'abButton14
        '
        Me.abButton14.AllowDrop = True
        Me.abButton14.BorderWidth = CType(3.0!, Single)
        Me.abButton14.EnableDrag = True
        Me.abButton14.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton14.ForeColorOutline = System.Drawing.Color.White
        Me.abButton14.Location = New System.Drawing.Point(128, 256)
        Me.abButton14.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton14.Name = "abButton14"
        Me.abButton14.Size = New System.Drawing.Size(128, 128)
        Me.abButton14.TabIndex = 13
        '
        'abButton15
        '
        Me.abButton15.AllowDrop = True
        Me.abButton15.BorderWidth = CType(3.0!, Single)
        Me.abButton15.EnableDrag = True
        Me.abButton15.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.abButton15.ForeColorOutline = System.Drawing.Color.White
        Me.abButton15.Location = New System.Drawing.Point(256, 256)
        Me.abButton15.Margin = New System.Windows.Forms.Padding(0)
        Me.abButton15.Name = "abButton15"
        Me.abButton15.Size = New System.Drawing.Size(128, 128)
        Me.abButton15.TabIndex = 14
        '
        'pgProperties
        '
        Me.pgProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgProperties.LineColor = System.Drawing.SystemColors.ControlDark
        Me.pgProperties.Location = New System.Drawing.Point(0, 0)
        Me.pgProperties.Name = "pgProperties"
        Me.pgProperties.Size = New System.Drawing.Size(290, 683)
        Me.pgProperties.TabIndex = 15
        '
        '_frmPosProductMenu_Toolbars_Dock_Area_Left
        '
        Me._frmPosProductMenu_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmPosProductMenu_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmPosProductMenu_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmPosProductMenu_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmPosProductMenu_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 8
        Me._frmPosProductMenu_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmPosProductMenu_Toolbars_Dock_Area_Left.Name = "_frmPosProductMenu_Toolbars_Dock_Area_Left"
        Me._frmPosProductMenu_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(8, 683)
        Me._frmPosProductMenu_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utmManager
        '
        '_frmPosProductMenu_Toolbars_Dock_Area_Right
        '
        Me._frmPosProductMenu_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmPosProductMenu_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmPosProductMenu_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmPosProductMenu_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmPosProductMenu_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._frmPosProductMenu_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1103, 162)
        Me._frmPosProductMenu_Toolbars_Dock_Area_Right.Name = "_frmPosProductMenu_Toolbars_Dock_Area_Right"
        Me._frmPosProductMenu_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(8, 683)
        Me._frmPosProductMenu_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utmManager
        '
        '_frmPosProductMenu_Toolbars_Dock_Area_Top
        '
        Me._frmPosProductMenu_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmPosProductMenu_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmPosProductMenu_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmPosProductMenu_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmPosProductMenu_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmPosProductMenu_Toolbars_Dock_Area_Top.Name = "_frmPosProductMenu_Toolbars_Dock_Area_Top"
        Me._frmPosProductMenu_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1111, 162)
        Me._frmPosProductMenu_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utmManager
        '
        '_frmPosProductMenu_Toolbars_Dock_Area_Bottom
        '
        Me._frmPosProductMenu_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmPosProductMenu_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmPosProductMenu_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmPosProductMenu_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmPosProductMenu_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 8
        Me._frmPosProductMenu_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 845)
        Me._frmPosProductMenu_Toolbars_Dock_Area_Bottom.Name = "_frmPosProductMenu_Toolbars_Dock_Area_Bottom"
        Me._frmPosProductMenu_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1111, 8)
        Me._frmPosProductMenu_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utmManager
        '
        'pnlContainer
        '
        Me.pnlContainer.Controls.Add(Me.abButton30)
        Me.pnlContainer.Controls.Add(Me.abButton1)
        Me.pnlContainer.Controls.Add(Me.abButton2)
        Me.pnlContainer.Controls.Add(Me.abButton29)
        Me.pnlContainer.Controls.Add(Me.abButton3)
        Me.pnlContainer.Controls.Add(Me.abButton28)
        Me.pnlContainer.Controls.Add(Me.abButton7)
        Me.pnlContainer.Controls.Add(Me.abButton24)
        Me.pnlContainer.Controls.Add(Me.abButton5)
        Me.pnlContainer.Controls.Add(Me.abButton23)
        Me.pnlContainer.Controls.Add(Me.abButton6)
        Me.pnlContainer.Controls.Add(Me.abButton22)
        Me.pnlContainer.Controls.Add(Me.abButton4)
        Me.pnlContainer.Controls.Add(Me.abButton18)
        Me.pnlContainer.Controls.Add(Me.abButton11)
        Me.pnlContainer.Controls.Add(Me.abButton17)
        Me.pnlContainer.Controls.Add(Me.abButton12)
        Me.pnlContainer.Controls.Add(Me.abButton16)
        Me.pnlContainer.Controls.Add(Me.abButton10)
        Me.pnlContainer.Controls.Add(Me.abButton27)
        Me.pnlContainer.Controls.Add(Me.abButton8)
        Me.pnlContainer.Controls.Add(Me.abButton26)
        Me.pnlContainer.Controls.Add(Me.abButton9)
        Me.pnlContainer.Controls.Add(Me.abButton13)
        Me.pnlContainer.Controls.Add(Me.abButton25)
        Me.pnlContainer.Controls.Add(Me.abButton14)
        Me.pnlContainer.Controls.Add(Me.abButton15)
        Me.pnlContainer.Controls.Add(Me.abButton19)
        Me.pnlContainer.Controls.Add(Me.abButton20)
        Me.pnlContainer.Controls.Add(Me.abButton21)
        Me.pnlContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContainer.Location = New System.Drawing.Point(16, 31)
        Me.pnlContainer.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(768, 640)
        Me.pnlContainer.TabIndex = 30
        '
        'frmPosProductMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1111, 853)
        Me.Controls.Add(Me.scSplit)
        Me.Controls.Add(Me._frmPosProductMenu_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmPosProductMenu_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmPosProductMenu_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmPosProductMenu_Toolbars_Dock_Area_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPosProductMenu"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Point of Sale - Product Menu Editor"
        CType(Me.utmManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scSplit.Panel1.ResumeLayout(False)
        Me.scSplit.Panel2.ResumeLayout(False)
        CType(Me.scSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scSplit.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents utmManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents scSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents pgProperties As System.Windows.Forms.PropertyGrid
    Friend WithEvents abButton30 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton29 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton28 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton27 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton26 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton25 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton24 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton23 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton22 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton21 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton20 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton19 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton18 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton17 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton16 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton15 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton14 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton13 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton12 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton11 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton10 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton9 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton8 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton7 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton6 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton5 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton4 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton3 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton2 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents abButton1 As Valtatia.Controls.ProductMenuButton
    Friend WithEvents _frmPosProductMenu_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmPosProductMenu_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmPosProductMenu_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmPosProductMenu_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPodDeliveryPhotos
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
        Dim RibbonTab3 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Proof of Delivery")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Filter")
        Dim ComboBoxTool1 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Employee")
        Dim ControlContainerTool3 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("From Date")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool4 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("To Date")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ComboBoxTool6 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Vehicle")
        Dim ComboBoxTool8 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Customer")
        Dim RibbonGroup5 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Display")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RefreshDisplay")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Reporting")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GenerateReport")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GenerateReport")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ComboBoxTool9 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Employee")
        Dim ValueList4 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ControlContainerTool5 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("From Date")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool6 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("To Date")
        Dim RefreshDelivery As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RefreshDisplay")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ComboBoxTool11 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Customer")
        Dim ValueList5 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ComboBoxTool7 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Vehicle")
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Deliveries", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveryEventID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveryAcceptPerson")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveryAcceptSignature")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentType")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentAmount")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveryAcceptTimestamp")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliverEmployeeID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveredCartonCount")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveredHookCount")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveryPriority")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveryInstructions")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveryID")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveryDate")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveryInactive")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VehicleID")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CarPlate")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VehicleModel")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VehicleNote")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VehicleInactive")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VehicleCapacity")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderID")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderedDate")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderInstructions")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderPackaged")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderPickup")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderCheckoutDate")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderInactive")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderNo")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderHalfPackaged")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderNote")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderDelivery")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderExported")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderReady")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderHookCount")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderCartonCount")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderAccountID")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrderSlip")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyID")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyName")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyAddress")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyPricingLevel")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyInactive")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyWebsite")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyTruckRunNo")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyCode")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyPostalAddress")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyStatus")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyEditDate")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyRebate")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GroupID")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyCreditDays")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyRequiresOrderNo")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyEmailAddress")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyFax")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyTel")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyCustomText1")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyCustomText2")
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyCustomText3")
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyCustomText4")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyCustomText5")
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyStandingOrderNoDate")
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyStandingOrderNo")
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyNote")
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SuburbID")
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SuburbName")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SuburbPostcode")
        Dim UltraGridColumn67 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StateID")
        Dim UltraGridColumn68 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StateName")
        Dim UltraGridColumn69 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyTypeID")
        Dim UltraGridColumn70 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyTypeDesc")
        Dim UltraGridColumn71 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyTypeInactive")
        Dim UltraGridColumn72 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeeID")
        Dim UltraGridColumn73 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeeFirstName")
        Dim UltraGridColumn74 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeeLastName")
        Dim UltraGridColumn75 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeePhone")
        Dim UltraGridColumn76 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeeNote")
        Dim UltraGridColumn77 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeeInactive")
        Dim UltraGridColumn78 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EmployeePosition")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me._frmChild_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.utmManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmChild_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmChild_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmChild_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker()
        Me.ugData = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.cmsPhotoMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuGenerateReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.dtToDate = New System.Windows.Forms.DateTimePicker()
        Me.scSplit = New System.Windows.Forms.SplitContainer()
        Me.igGallery = New PlantControlSystemManager.ImageGallery()
        CType(Me.utmManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsPhotoMenu.SuspendLayout()
        CType(Me.scSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scSplit.Panel1.SuspendLayout()
        Me.scSplit.Panel2.SuspendLayout()
        Me.scSplit.SuspendLayout()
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
        RibbonTab3.Caption = "Proof of Delivery"
        RibbonGroup4.Caption = "Filter"
        ControlContainerTool3.ControlName = "dtFromDate"
        Appearance19.TextHAlignAsString = "Left"
        ControlContainerTool3.InstanceProps.AppearancesSmall.Appearance = Appearance19
        ControlContainerTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ControlContainerTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ControlContainerTool3.InstanceProps.Width = 175
        ControlContainerTool4.ControlName = "dtToDate"
        Appearance18.TextHAlignAsString = "Left"
        ControlContainerTool4.InstanceProps.AppearancesSmall.Appearance = Appearance18
        ControlContainerTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ControlContainerTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ControlContainerTool4.InstanceProps.Width = 175
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ComboBoxTool1, ControlContainerTool3, ControlContainerTool4, ComboBoxTool6, ComboBoxTool8})
        RibbonGroup5.Caption = "Display"
        RibbonGroup5.MergeOrder = 2
        RibbonGroup5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1})
        RibbonGroup3.Caption = "Reporting"
        RibbonGroup3.MergeOrder = 1
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool12})
        RibbonTab3.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup4, RibbonGroup5, RibbonGroup3})
        Me.utmManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab3})
        Me.utmManager.Ribbon.Visible = True
        Me.utmManager.ShowFullMenusDelay = 500
        Appearance1.Image = Global.PlantControlSystemManager.My.Resources.Resources.PDF16
        ButtonTool13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1
        ButtonTool13.SharedPropsInternal.Caption = "Generate Report"
        ButtonTool13.SharedPropsInternal.Category = "Reporting"
        ButtonTool13.SharedPropsInternal.Enabled = False
        ComboBoxTool9.SharedPropsInternal.Caption = "Employee"
        ComboBoxTool9.SharedPropsInternal.Category = "Filter"
        ComboBoxTool9.ValueList = ValueList4
        ControlContainerTool5.ControlName = "dtFromDate"
        Appearance2.TextHAlignAsString = "Left"
        ControlContainerTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance2
        Appearance31.ImageHAlign = Infragistics.Win.HAlign.Left
        ControlContainerTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance31
        ControlContainerTool5.SharedPropsInternal.Caption = "From Date"
        ControlContainerTool5.SharedPropsInternal.Category = "Filter"
        ControlContainerTool5.SharedPropsInternal.Width = 175
        ControlContainerTool6.ControlName = "dtToDate"
        ControlContainerTool6.SharedPropsInternal.Caption = "To Date"
        ControlContainerTool6.SharedPropsInternal.Category = "Filter"
        ControlContainerTool6.SharedPropsInternal.Width = 175
        Appearance28.Image = Global.PlantControlSystemManager.My.Resources.Resources.Refresh
        RefreshDelivery.SharedPropsInternal.AppearancesSmall.Appearance = Appearance28
        RefreshDelivery.SharedPropsInternal.Caption = "Refresh Display"
        RefreshDelivery.SharedPropsInternal.Category = "Display"
        ComboBoxTool11.SharedPropsInternal.Caption = "Customer"
        ComboBoxTool11.SharedPropsInternal.Category = "Filter"
        ComboBoxTool11.ValueList = ValueList5
        ComboBoxTool7.SharedPropsInternal.Caption = "Vehicle"
        ComboBoxTool7.SharedPropsInternal.Category = "Filter"
        ComboBoxTool7.ValueList = ValueList1
        Me.utmManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool13, ComboBoxTool9, ControlContainerTool5, ControlContainerTool6, RefreshDelivery, ComboBoxTool11, ComboBoxTool7})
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
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ugData.DisplayLayout.Appearance = Appearance3
        UltraGridColumn1.Header.Caption = "Delivery Event ID"
        UltraGridColumn1.Header.VisiblePosition = 61
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.Caption = "Accept Person"
        UltraGridColumn2.Header.VisiblePosition = 20
        UltraGridColumn2.Width = 126
        UltraGridColumn3.Header.Caption = "Accept Signature"
        UltraGridColumn3.Header.VisiblePosition = 21
        UltraGridColumn3.Width = 140
        UltraGridColumn4.Header.Caption = "Payment Type"
        UltraGridColumn4.Header.VisiblePosition = 12
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Format = "C"
        UltraGridColumn5.Header.Caption = "Payment Amount"
        UltraGridColumn5.Header.VisiblePosition = 14
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Format = "dd/MM/yyyy hh:mm:ss tt"
        UltraGridColumn6.Header.Caption = "Delivery Time"
        UltraGridColumn6.Header.VisiblePosition = 17
        UltraGridColumn6.Width = 120
        UltraGridColumn7.Header.Caption = "Deliver Employee ID"
        UltraGridColumn7.Header.VisiblePosition = 68
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.Caption = "Deliv. Carton Count"
        UltraGridColumn8.Header.VisiblePosition = 70
        UltraGridColumn8.Width = 155
        UltraGridColumn9.Header.Caption = "Deliv. Hook Count"
        UltraGridColumn9.Header.VisiblePosition = 71
        UltraGridColumn9.Width = 145
        UltraGridColumn10.Header.Caption = "Delivery Priority"
        UltraGridColumn10.Header.VisiblePosition = 6
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.Header.Caption = "Delivery Instructions"
        UltraGridColumn11.Header.VisiblePosition = 8
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.Caption = "Delivery ID"
        UltraGridColumn12.Header.VisiblePosition = 0
        UltraGridColumn12.Width = 116
        UltraGridColumn13.Format = "dd/MM/yyyy"
        UltraGridColumn13.Header.Caption = "Delivery Date"
        UltraGridColumn13.Header.VisiblePosition = 4
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.Caption = "Delivery Inactive"
        UltraGridColumn14.Header.VisiblePosition = 5
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.Caption = "Vehicle ID"
        UltraGridColumn15.Header.VisiblePosition = 3
        UltraGridColumn15.Hidden = True
        UltraGridColumn16.Header.Caption = "Car Plate"
        UltraGridColumn16.Header.VisiblePosition = 7
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.Caption = "Vehicle Model"
        UltraGridColumn17.Header.VisiblePosition = 9
        UltraGridColumn17.Hidden = True
        UltraGridColumn18.Header.Caption = "Vehicle Note"
        UltraGridColumn18.Header.VisiblePosition = 10
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.Caption = "Vehicle Inactive"
        UltraGridColumn19.Header.VisiblePosition = 11
        UltraGridColumn19.Hidden = True
        UltraGridColumn20.Header.Caption = "Vehicle Capacity"
        UltraGridColumn20.Header.VisiblePosition = 13
        UltraGridColumn20.Hidden = True
        UltraGridColumn21.Header.Caption = "Order ID"
        UltraGridColumn21.Header.VisiblePosition = 1
        UltraGridColumn21.Width = 112
        UltraGridColumn22.Format = "dd/MM/yyyy hh:mm:ss tt"
        UltraGridColumn22.Header.Caption = "Date Ordered"
        UltraGridColumn22.Header.VisiblePosition = 50
        UltraGridColumn22.Hidden = True
        UltraGridColumn23.Header.Caption = "Order Instructions"
        UltraGridColumn23.Header.VisiblePosition = 51
        UltraGridColumn23.Hidden = True
        UltraGridColumn24.Header.Caption = "Packaged"
        UltraGridColumn24.Header.VisiblePosition = 52
        UltraGridColumn24.Hidden = True
        UltraGridColumn25.Header.Caption = "Pickup"
        UltraGridColumn25.Header.VisiblePosition = 53
        UltraGridColumn25.Hidden = True
        UltraGridColumn26.Format = "dd/MM/yyyy"
        UltraGridColumn26.Header.Caption = "Checkout Date"
        UltraGridColumn26.Header.VisiblePosition = 54
        UltraGridColumn26.Hidden = True
        UltraGridColumn27.Header.Caption = "Inactive"
        UltraGridColumn27.Header.VisiblePosition = 55
        UltraGridColumn27.Hidden = True
        UltraGridColumn28.Header.Caption = "Order No"
        UltraGridColumn28.Header.VisiblePosition = 56
        UltraGridColumn28.Hidden = True
        UltraGridColumn29.Header.Caption = "Half Packaged"
        UltraGridColumn29.Header.VisiblePosition = 58
        UltraGridColumn29.Hidden = True
        UltraGridColumn30.Header.Caption = "Note"
        UltraGridColumn30.Header.VisiblePosition = 60
        UltraGridColumn30.Hidden = True
        UltraGridColumn31.Header.Caption = "For Delivery"
        UltraGridColumn31.Header.VisiblePosition = 62
        UltraGridColumn31.Hidden = True
        UltraGridColumn32.Header.Caption = "Exported"
        UltraGridColumn32.Header.VisiblePosition = 63
        UltraGridColumn32.Hidden = True
        UltraGridColumn33.Header.Caption = "Order Ready"
        UltraGridColumn33.Header.VisiblePosition = 64
        UltraGridColumn33.Hidden = True
        UltraGridColumn34.Header.Caption = "Hook Count"
        UltraGridColumn34.Header.VisiblePosition = 65
        UltraGridColumn34.Hidden = True
        UltraGridColumn35.Header.Caption = "Carton Count"
        UltraGridColumn35.Header.VisiblePosition = 66
        UltraGridColumn35.Hidden = True
        UltraGridColumn36.Header.Caption = "Invoice #"
        UltraGridColumn36.Header.VisiblePosition = 67
        UltraGridColumn36.Hidden = True
        UltraGridColumn37.Header.Caption = "Slip"
        UltraGridColumn37.Header.VisiblePosition = 69
        UltraGridColumn37.Hidden = True
        UltraGridColumn38.Header.Caption = "Company ID"
        UltraGridColumn38.Header.VisiblePosition = 15
        UltraGridColumn38.Hidden = True
        UltraGridColumn39.Header.Caption = "Company Name"
        UltraGridColumn39.Header.VisiblePosition = 18
        UltraGridColumn39.Width = 135
        UltraGridColumn40.Header.Caption = "Company Address"
        UltraGridColumn40.Header.VisiblePosition = 19
        UltraGridColumn40.Width = 148
        UltraGridColumn41.Header.Caption = "Company Pricing Level"
        UltraGridColumn41.Header.VisiblePosition = 23
        UltraGridColumn41.Hidden = True
        UltraGridColumn42.Header.Caption = "Company Inactive"
        UltraGridColumn42.Header.VisiblePosition = 24
        UltraGridColumn42.Hidden = True
        UltraGridColumn43.Header.Caption = "Company Website"
        UltraGridColumn43.Header.VisiblePosition = 25
        UltraGridColumn43.Hidden = True
        UltraGridColumn44.Header.Caption = "Company Truck Run No"
        UltraGridColumn44.Header.VisiblePosition = 26
        UltraGridColumn44.Hidden = True
        UltraGridColumn45.Header.Caption = "Company Code"
        UltraGridColumn45.Header.VisiblePosition = 28
        UltraGridColumn45.Hidden = True
        UltraGridColumn46.Header.Caption = "Company Postal Address"
        UltraGridColumn46.Header.VisiblePosition = 29
        UltraGridColumn46.Hidden = True
        UltraGridColumn47.Header.Caption = "Company Status"
        UltraGridColumn47.Header.VisiblePosition = 30
        UltraGridColumn47.Hidden = True
        UltraGridColumn48.Format = "dd/MM/yyyy hh:mm:ss tt"
        UltraGridColumn48.Header.Caption = "Company Edit Date"
        UltraGridColumn48.Header.VisiblePosition = 31
        UltraGridColumn48.Hidden = True
        UltraGridColumn49.Header.Caption = "Company Rebate"
        UltraGridColumn49.Header.VisiblePosition = 32
        UltraGridColumn49.Hidden = True
        UltraGridColumn50.Header.Caption = "Group ID"
        UltraGridColumn50.Header.VisiblePosition = 33
        UltraGridColumn50.Hidden = True
        UltraGridColumn51.Header.Caption = "Company Credit Days"
        UltraGridColumn51.Header.VisiblePosition = 34
        UltraGridColumn51.Hidden = True
        UltraGridColumn52.Header.Caption = "Company Requires Order No"
        UltraGridColumn52.Header.VisiblePosition = 35
        UltraGridColumn52.Hidden = True
        UltraGridColumn53.Header.Caption = "Company Email Address"
        UltraGridColumn53.Header.VisiblePosition = 36
        UltraGridColumn53.Hidden = True
        UltraGridColumn54.Header.Caption = "Company Fax"
        UltraGridColumn54.Header.VisiblePosition = 37
        UltraGridColumn54.Hidden = True
        UltraGridColumn55.Header.Caption = "Company Tel"
        UltraGridColumn55.Header.VisiblePosition = 38
        UltraGridColumn55.Hidden = True
        UltraGridColumn56.Header.Caption = "Company Custom Text 1"
        UltraGridColumn56.Header.VisiblePosition = 39
        UltraGridColumn56.Hidden = True
        UltraGridColumn57.Header.Caption = "Company Custom Text 2"
        UltraGridColumn57.Header.VisiblePosition = 40
        UltraGridColumn57.Hidden = True
        UltraGridColumn58.Header.Caption = "Company Custom Text 3"
        UltraGridColumn58.Header.VisiblePosition = 41
        UltraGridColumn58.Hidden = True
        UltraGridColumn59.Header.Caption = "Company Custom Text 4"
        UltraGridColumn59.Header.VisiblePosition = 42
        UltraGridColumn59.Hidden = True
        UltraGridColumn60.Header.Caption = "Company Custom Text 5"
        UltraGridColumn60.Header.VisiblePosition = 43
        UltraGridColumn60.Hidden = True
        UltraGridColumn61.Format = "dd/MM/yyyy"
        UltraGridColumn61.Header.Caption = "Company Standing Order No Date"
        UltraGridColumn61.Header.VisiblePosition = 44
        UltraGridColumn61.Hidden = True
        UltraGridColumn62.Header.Caption = "Company Standing Order No"
        UltraGridColumn62.Header.VisiblePosition = 45
        UltraGridColumn62.Hidden = True
        UltraGridColumn63.Header.Caption = "Company Note"
        UltraGridColumn63.Header.VisiblePosition = 46
        UltraGridColumn63.Hidden = True
        UltraGridColumn64.Header.Caption = "Suburb ID"
        UltraGridColumn64.Header.VisiblePosition = 16
        UltraGridColumn64.Hidden = True
        UltraGridColumn65.Header.Caption = "Suburb Name"
        UltraGridColumn65.Header.VisiblePosition = 47
        UltraGridColumn65.Hidden = True
        UltraGridColumn66.Header.Caption = "Suburb Postcode"
        UltraGridColumn66.Header.VisiblePosition = 48
        UltraGridColumn66.Hidden = True
        UltraGridColumn67.Header.Caption = "State ID"
        UltraGridColumn67.Header.VisiblePosition = 22
        UltraGridColumn67.Hidden = True
        UltraGridColumn68.Header.Caption = "State Name"
        UltraGridColumn68.Header.VisiblePosition = 49
        UltraGridColumn68.Hidden = True
        UltraGridColumn69.Header.Caption = "Company Type ID"
        UltraGridColumn69.Header.VisiblePosition = 27
        UltraGridColumn69.Hidden = True
        UltraGridColumn70.Header.Caption = "Company Type"
        UltraGridColumn70.Header.VisiblePosition = 57
        UltraGridColumn70.Hidden = True
        UltraGridColumn71.Header.Caption = "Company Type Inactive"
        UltraGridColumn71.Header.VisiblePosition = 59
        UltraGridColumn71.Hidden = True
        UltraGridColumn72.Header.Caption = "Employee ID"
        UltraGridColumn72.Header.VisiblePosition = 2
        UltraGridColumn72.Hidden = True
        UltraGridColumn73.Header.Caption = "Employee First Name"
        UltraGridColumn73.Header.VisiblePosition = 72
        UltraGridColumn73.Hidden = True
        UltraGridColumn74.Header.Caption = "Employee Last Name"
        UltraGridColumn74.Header.VisiblePosition = 73
        UltraGridColumn74.Hidden = True
        UltraGridColumn75.Header.Caption = "Employee Phone"
        UltraGridColumn75.Header.VisiblePosition = 74
        UltraGridColumn75.Hidden = True
        UltraGridColumn76.Header.Caption = "Employee Note"
        UltraGridColumn76.Header.VisiblePosition = 76
        UltraGridColumn76.Hidden = True
        UltraGridColumn77.Header.Caption = "Employee Inactive"
        UltraGridColumn77.Header.VisiblePosition = 77
        UltraGridColumn77.Hidden = True
        UltraGridColumn78.Header.Caption = "Employee Position"
        UltraGridColumn78.Header.VisiblePosition = 75
        UltraGridColumn78.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn62, UltraGridColumn63, UltraGridColumn64, UltraGridColumn65, UltraGridColumn66, UltraGridColumn67, UltraGridColumn68, UltraGridColumn69, UltraGridColumn70, UltraGridColumn71, UltraGridColumn72, UltraGridColumn73, UltraGridColumn74, UltraGridColumn75, UltraGridColumn76, UltraGridColumn77, UltraGridColumn78})
        Me.ugData.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.ugData.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ugData.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.ugData.DisplayLayout.GroupByBox.Appearance = Appearance22
        Appearance23.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ugData.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance23
        Me.ugData.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance24.BackColor2 = System.Drawing.SystemColors.Control
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ugData.DisplayLayout.GroupByBox.PromptAppearance = Appearance24
        Me.ugData.DisplayLayout.MaxColScrollRegions = 1
        Me.ugData.DisplayLayout.MaxRowScrollRegions = 1
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ugData.DisplayLayout.Override.ActiveCellAppearance = Appearance8
        Appearance9.BackColor = System.Drawing.SystemColors.Highlight
        Appearance9.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ugData.DisplayLayout.Override.ActiveRowAppearance = Appearance9
        Me.ugData.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.ugData.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugData.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ugData.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Me.ugData.DisplayLayout.Override.CardAreaAppearance = Appearance25
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ugData.DisplayLayout.Override.CellAppearance = Appearance10
        Me.ugData.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.ugData.DisplayLayout.Override.CellPadding = 0
        Me.ugData.DisplayLayout.Override.DefaultRowHeight = 50
        Appearance26.BackColor = System.Drawing.SystemColors.Control
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.ugData.DisplayLayout.Override.GroupByRowAppearance = Appearance26
        Appearance4.TextHAlignAsString = "Left"
        Me.ugData.DisplayLayout.Override.HeaderAppearance = Appearance4
        Me.ugData.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ugData.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.ugData.DisplayLayout.Override.NoRowsInDataSourceMessageEnabled = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugData.DisplayLayout.Override.NoRowsInDataSourceMessageText = "No data"
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Me.ugData.DisplayLayout.Override.RowAppearance = Appearance6
        Me.ugData.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        Me.ugData.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugData.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugData.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ugData.DisplayLayout.Override.TemplateAddRowAppearance = Appearance7
        Me.ugData.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.ugData.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ugData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ugData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugData.Location = New System.Drawing.Point(0, 0)
        Me.ugData.Name = "ugData"
        Me.ugData.Size = New System.Drawing.Size(1235, 250)
        Me.ugData.TabIndex = 15
        Me.ugData.Text = "UltraGrid1"
        '
        'cmsPhotoMenu
        '
        Me.cmsPhotoMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGenerateReport, Me.mnuRefresh})
        Me.cmsPhotoMenu.Name = "cmsDeliveryMenu"
        Me.cmsPhotoMenu.Size = New System.Drawing.Size(170, 48)
        '
        'mnuGenerateReport
        '
        Me.mnuGenerateReport.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuGenerateReport.Image = Global.PlantControlSystemManager.My.Resources.Resources.PDF16
        Me.mnuGenerateReport.Name = "mnuGenerateReport"
        Me.mnuGenerateReport.Size = New System.Drawing.Size(169, 22)
        Me.mnuGenerateReport.Text = "Generate Report"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Image = Global.PlantControlSystemManager.My.Resources.Resources.Refresh
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(169, 22)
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
        Me.scSplit.Panel2.Controls.Add(Me.igGallery)
        Me.scSplit.Size = New System.Drawing.Size(1235, 509)
        Me.scSplit.SplitterDistance = 250
        Me.scSplit.TabIndex = 25
        '
        'igGallery
        '
        Me.igGallery.BackColor = System.Drawing.SystemColors.Window
        Me.igGallery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.igGallery.ItemPadding = New System.Windows.Forms.Padding(5)
        Me.igGallery.Location = New System.Drawing.Point(0, 0)
        Me.igGallery.Name = "igGallery"
        Me.igGallery.SelectedItem = Nothing
        Me.igGallery.Size = New System.Drawing.Size(1235, 255)
        Me.igGallery.TabIndex = 1
        '
        'frmPodDeliveryPhotos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1251, 679)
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
        Me.Name = "frmPodDeliveryPhotos"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Delivery Photos"
        CType(Me.utmManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsPhotoMenu.ResumeLayout(False)
        Me.scSplit.Panel1.ResumeLayout(False)
        Me.scSplit.Panel2.ResumeLayout(False)
        CType(Me.scSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scSplit.ResumeLayout(False)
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
    Friend WithEvents igGallery As PlantControlSystemManager.ImageGallery
    Friend WithEvents cmsPhotoMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuGenerateReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
End Class

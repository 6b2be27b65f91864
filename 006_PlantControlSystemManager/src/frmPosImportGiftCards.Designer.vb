<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosImportGiftCards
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPosImportGiftCards))
        Me.butBack = New System.Windows.Forms.Button()
        Me.butNext = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.pnlWizaard = New System.Windows.Forms.Panel()
        Me.mpcWizard = New Valtatia.Controls.MultiPage.MultiPaneControl()
        Me.mppWelcome = New Valtatia.Controls.MultiPage.MultiPanePage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.mppOpen = New Valtatia.Controls.MultiPage.MultiPanePage()
        Me.chkFirstLineHeaders = New System.Windows.Forms.CheckBox()
        Me.txtOpenFilename = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.butOpenBrowse = New System.Windows.Forms.Button()
        Me.mppLoadData = New Valtatia.Controls.MultiPage.MultiPanePage()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mppMapData = New Valtatia.Controls.MultiPage.MultiPanePage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbMapActive = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbMapValue = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbMapActivated = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbMapCreated = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbMapCode = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.mppParse = New Valtatia.Controls.MultiPage.MultiPanePage()
        Me.pbParse = New System.Windows.Forms.ProgressBar()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.mppReviewData = New Valtatia.Controls.MultiPage.MultiPanePage()
        Me.dgvReview = New System.Windows.Forms.DataGridView()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.mppImportData = New Valtatia.Controls.MultiPage.MultiPanePage()
        Me.pbImport = New System.Windows.Forms.ProgressBar()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.mppResults = New Valtatia.Controls.MultiPage.MultiPanePage()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.MultiPaneControlWizardStep1 = New Valtatia.Controls.MultiPage.MultiPaneControlWizardStep()
        Me.MultiPaneControlTitle1 = New Valtatia.Controls.MultiPage.MultiPaneControlTitle()
        Me.pnlNavigation = New System.Windows.Forms.Panel()
        Me.pnlWizaard.SuspendLayout()
        Me.mpcWizard.SuspendLayout()
        Me.mppWelcome.SuspendLayout()
        Me.mppOpen.SuspendLayout()
        Me.mppLoadData.SuspendLayout()
        Me.mppMapData.SuspendLayout()
        Me.mppParse.SuspendLayout()
        Me.mppReviewData.SuspendLayout()
        CType(Me.dgvReview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mppImportData.SuspendLayout()
        Me.mppResults.SuspendLayout()
        Me.pnlNavigation.SuspendLayout()
        Me.SuspendLayout()
        '
        'butBack
        '
        Me.butBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butBack.Enabled = False
        Me.butBack.Location = New System.Drawing.Point(651, 9)
        Me.butBack.Name = "butBack"
        Me.butBack.Size = New System.Drawing.Size(75, 23)
        Me.butBack.TabIndex = 0
        Me.butBack.Text = "< &Back"
        Me.butBack.UseVisualStyleBackColor = True
        '
        'butNext
        '
        Me.butNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butNext.Location = New System.Drawing.Point(732, 9)
        Me.butNext.Name = "butNext"
        Me.butNext.Size = New System.Drawing.Size(75, 23)
        Me.butNext.TabIndex = 1
        Me.butNext.Text = "&Next >"
        Me.butNext.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.Location = New System.Drawing.Point(813, 9)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'pnlWizaard
        '
        Me.pnlWizaard.BackColor = System.Drawing.SystemColors.Window
        Me.pnlWizaard.Controls.Add(Me.mpcWizard)
        Me.pnlWizaard.Controls.Add(Me.MultiPaneControlWizardStep1)
        Me.pnlWizaard.Controls.Add(Me.MultiPaneControlTitle1)
        Me.pnlWizaard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWizaard.Location = New System.Drawing.Point(0, 0)
        Me.pnlWizaard.Name = "pnlWizaard"
        Me.pnlWizaard.Padding = New System.Windows.Forms.Padding(12, 24, 12, 12)
        Me.pnlWizaard.Size = New System.Drawing.Size(897, 591)
        Me.pnlWizaard.TabIndex = 16
        '
        'mpcWizard
        '
        Me.mpcWizard.BackColor = System.Drawing.Color.Transparent
        Me.mpcWizard.Controls.Add(Me.mppWelcome)
        Me.mpcWizard.Controls.Add(Me.mppOpen)
        Me.mpcWizard.Controls.Add(Me.mppLoadData)
        Me.mpcWizard.Controls.Add(Me.mppMapData)
        Me.mpcWizard.Controls.Add(Me.mppParse)
        Me.mpcWizard.Controls.Add(Me.mppReviewData)
        Me.mpcWizard.Controls.Add(Me.mppImportData)
        Me.mpcWizard.Controls.Add(Me.mppResults)
        Me.mpcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mpcWizard.Location = New System.Drawing.Point(242, 68)
        Me.mpcWizard.Margin = New System.Windows.Forms.Padding(0)
        Me.mpcWizard.Name = "mpcWizard"
        Me.mpcWizard.SelectedPage = Me.mppWelcome
        Me.mpcWizard.Size = New System.Drawing.Size(643, 511)
        Me.mpcWizard.TabIndex = 13
        Me.mpcWizard.Text = "MultiPaneControl1"
        '
        'mppWelcome
        '
        Me.mppWelcome.Controls.Add(Me.Label2)
        Me.mppWelcome.Name = "mppWelcome"
        Me.mppWelcome.Padding = New System.Windows.Forms.Padding(16, 0, 0, 0)
        Me.mppWelcome.Size = New System.Drawing.Size(643, 511)
        Me.mppWelcome.TabIndex = 0
        Me.mppWelcome.Text = "Before You Begin"
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(16, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(627, 511)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'mppOpen
        '
        Me.mppOpen.Controls.Add(Me.chkFirstLineHeaders)
        Me.mppOpen.Controls.Add(Me.txtOpenFilename)
        Me.mppOpen.Controls.Add(Me.Label3)
        Me.mppOpen.Controls.Add(Me.butOpenBrowse)
        Me.mppOpen.Name = "mppOpen"
        Me.mppOpen.Padding = New System.Windows.Forms.Padding(16, 0, 0, 0)
        Me.mppOpen.Size = New System.Drawing.Size(643, 511)
        Me.mppOpen.TabIndex = 2
        Me.mppOpen.Text = "Select File"
        '
        'chkFirstLineHeaders
        '
        Me.chkFirstLineHeaders.AutoSize = True
        Me.chkFirstLineHeaders.Checked = True
        Me.chkFirstLineHeaders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFirstLineHeaders.Location = New System.Drawing.Point(20, 106)
        Me.chkFirstLineHeaders.Name = "chkFirstLineHeaders"
        Me.chkFirstLineHeaders.Size = New System.Drawing.Size(148, 17)
        Me.chkFirstLineHeaders.TabIndex = 15
        Me.chkFirstLineHeaders.Text = "First line contains headers"
        Me.chkFirstLineHeaders.UseVisualStyleBackColor = True
        '
        'txtOpenFilename
        '
        Me.txtOpenFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOpenFilename.Location = New System.Drawing.Point(19, 79)
        Me.txtOpenFilename.Name = "txtOpenFilename"
        Me.txtOpenFilename.Size = New System.Drawing.Size(540, 20)
        Me.txtOpenFilename.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(16, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(627, 76)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "To import gift cards, a CSV file containing the gift card data must be selected." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter the path to you" & _
            "r gift card CSV file, or click Browse to select the file." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click Next when done."
        '
        'butOpenBrowse
        '
        Me.butOpenBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOpenBrowse.Location = New System.Drawing.Point(565, 79)
        Me.butOpenBrowse.Name = "butOpenBrowse"
        Me.butOpenBrowse.Size = New System.Drawing.Size(75, 23)
        Me.butOpenBrowse.TabIndex = 12
        Me.butOpenBrowse.Text = "Browse..."
        Me.butOpenBrowse.UseVisualStyleBackColor = True
        '
        'mppLoadData
        '
        Me.mppLoadData.Controls.Add(Me.ProgressBar1)
        Me.mppLoadData.Controls.Add(Me.Label1)
        Me.mppLoadData.Name = "mppLoadData"
        Me.mppLoadData.Padding = New System.Windows.Forms.Padding(16, 0, 0, 0)
        Me.mppLoadData.Size = New System.Drawing.Size(643, 511)
        Me.mppLoadData.TabIndex = 3
        Me.mppLoadData.Text = "Load Data"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(22, 29)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(618, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(19, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(621, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Please wait while the gift card data is loaded..."
        '
        'mppMapData
        '
        Me.mppMapData.Controls.Add(Me.Label6)
        Me.mppMapData.Controls.Add(Me.Label16)
        Me.mppMapData.Controls.Add(Me.Label12)
        Me.mppMapData.Controls.Add(Me.cmbMapActive)
        Me.mppMapData.Controls.Add(Me.Label13)
        Me.mppMapData.Controls.Add(Me.Label10)
        Me.mppMapData.Controls.Add(Me.cmbMapValue)
        Me.mppMapData.Controls.Add(Me.Label11)
        Me.mppMapData.Controls.Add(Me.cmbMapActivated)
        Me.mppMapData.Controls.Add(Me.Label9)
        Me.mppMapData.Controls.Add(Me.cmbMapCreated)
        Me.mppMapData.Controls.Add(Me.Label7)
        Me.mppMapData.Controls.Add(Me.Label5)
        Me.mppMapData.Controls.Add(Me.cmbMapCode)
        Me.mppMapData.Controls.Add(Me.Label4)
        Me.mppMapData.Name = "mppMapData"
        Me.mppMapData.Padding = New System.Windows.Forms.Padding(16, 0, 0, 0)
        Me.mppMapData.Size = New System.Drawing.Size(643, 511)
        Me.mppMapData.TabIndex = 4
        Me.mppMapData.Text = "Map Data Columns"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(297, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "(Required)"
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label16.Location = New System.Drawing.Point(16, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(627, 66)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "In order to import these gift cards, the wizard must know how to interpret the im" & _
            "port data." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please select how each imported data column should be handled."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(297, 126)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 13)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "(Required)"
        '
        'cmbMapActive
        '
        Me.cmbMapActive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMapActive.FormattingEnabled = True
        Me.cmbMapActive.Location = New System.Drawing.Point(106, 123)
        Me.cmbMapActive.Name = "cmbMapActive"
        Me.cmbMapActive.Size = New System.Drawing.Size(185, 21)
        Me.cmbMapActive.TabIndex = 7
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(19, 126)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Active:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(297, 99)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "(Required)"
        '
        'cmbMapValue
        '
        Me.cmbMapValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMapValue.FormattingEnabled = True
        Me.cmbMapValue.Location = New System.Drawing.Point(106, 96)
        Me.cmbMapValue.Name = "cmbMapValue"
        Me.cmbMapValue.Size = New System.Drawing.Size(185, 21)
        Me.cmbMapValue.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(19, 99)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 13)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Value:"
        '
        'cmbMapActivated
        '
        Me.cmbMapActivated.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMapActivated.FormattingEnabled = True
        Me.cmbMapActivated.Location = New System.Drawing.Point(106, 177)
        Me.cmbMapActivated.Name = "cmbMapActivated"
        Me.cmbMapActivated.Size = New System.Drawing.Size(185, 21)
        Me.cmbMapActivated.TabIndex = 13
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(19, 180)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Activated Date:"
        '
        'cmbMapCreated
        '
        Me.cmbMapCreated.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMapCreated.FormattingEnabled = True
        Me.cmbMapCreated.Location = New System.Drawing.Point(106, 150)
        Me.cmbMapCreated.Name = "cmbMapCreated"
        Me.cmbMapCreated.Size = New System.Drawing.Size(185, 21)
        Me.cmbMapCreated.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 153)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Created Date:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(297, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "(Required)"
        '
        'cmbMapCode
        '
        Me.cmbMapCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMapCode.FormattingEnabled = True
        Me.cmbMapCode.Location = New System.Drawing.Point(106, 69)
        Me.cmbMapCode.Name = "cmbMapCode"
        Me.cmbMapCode.Size = New System.Drawing.Size(185, 21)
        Me.cmbMapCode.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Code:"
        '
        'mppParse
        '
        Me.mppParse.Controls.Add(Me.pbParse)
        Me.mppParse.Controls.Add(Me.Label8)
        Me.mppParse.Name = "mppParse"
        Me.mppParse.Padding = New System.Windows.Forms.Padding(16, 0, 0, 0)
        Me.mppParse.Size = New System.Drawing.Size(643, 511)
        Me.mppParse.TabIndex = 8
        Me.mppParse.Text = "Parse Data"
        '
        'pbParse
        '
        Me.pbParse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbParse.Location = New System.Drawing.Point(22, 19)
        Me.pbParse.Name = "pbParse"
        Me.pbParse.Size = New System.Drawing.Size(618, 23)
        Me.pbParse.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(19, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(217, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Please wait while the import data is verified..."
        '
        'mppReviewData
        '
        Me.mppReviewData.Controls.Add(Me.dgvReview)
        Me.mppReviewData.Controls.Add(Me.Label14)
        Me.mppReviewData.Name = "mppReviewData"
        Me.mppReviewData.Padding = New System.Windows.Forms.Padding(16, 0, 0, 0)
        Me.mppReviewData.Size = New System.Drawing.Size(643, 511)
        Me.mppReviewData.TabIndex = 5
        Me.mppReviewData.Text = "Review Data"
        '
        'dgvReview
        '
        Me.dgvReview.AllowUserToAddRows = False
        Me.dgvReview.AllowUserToDeleteRows = False
        Me.dgvReview.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvReview.CausesValidation = False
        Me.dgvReview.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvReview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvReview.Location = New System.Drawing.Point(16, 22)
        Me.dgvReview.MultiSelect = False
        Me.dgvReview.Name = "dgvReview"
        Me.dgvReview.ReadOnly = True
        Me.dgvReview.RowHeadersVisible = False
        Me.dgvReview.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvReview.Size = New System.Drawing.Size(627, 489)
        Me.dgvReview.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label14.Location = New System.Drawing.Point(16, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(627, 22)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Data has been verified. Please review the import data below, then click Next."
        '
        'mppImportData
        '
        Me.mppImportData.Controls.Add(Me.pbImport)
        Me.mppImportData.Controls.Add(Me.Label15)
        Me.mppImportData.Name = "mppImportData"
        Me.mppImportData.Padding = New System.Windows.Forms.Padding(16, 0, 0, 0)
        Me.mppImportData.Size = New System.Drawing.Size(643, 511)
        Me.mppImportData.TabIndex = 6
        Me.mppImportData.Text = "Import Data"
        '
        'pbImport
        '
        Me.pbImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbImport.Location = New System.Drawing.Point(19, 26)
        Me.pbImport.Name = "pbImport"
        Me.pbImport.Size = New System.Drawing.Size(621, 23)
        Me.pbImport.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label15.Location = New System.Drawing.Point(16, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(627, 23)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Please wait while the data is imported."
        '
        'mppResults
        '
        Me.mppResults.Controls.Add(Me.lblResult)
        Me.mppResults.Controls.Add(Me.Label17)
        Me.mppResults.Name = "mppResults"
        Me.mppResults.Padding = New System.Windows.Forms.Padding(16, 0, 0, 0)
        Me.mppResults.Size = New System.Drawing.Size(643, 511)
        Me.mppResults.TabIndex = 7
        Me.mppResults.Text = "Results"
        '
        'lblResult
        '
        Me.lblResult.AutoSize = True
        Me.lblResult.Location = New System.Drawing.Point(19, 23)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(37, 13)
        Me.lblResult.TabIndex = 1
        Me.lblResult.Text = "Result"
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label17.Location = New System.Drawing.Point(16, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(627, 23)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Import completed successfully. Click Finish to exit."
        '
        'MultiPaneControlWizardStep1
        '
        Me.MultiPaneControlWizardStep1.BackColor = System.Drawing.Color.White
        Me.MultiPaneControlWizardStep1.DisabledBackColor = System.Drawing.Color.White
        Me.MultiPaneControlWizardStep1.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.MultiPaneControlWizardStep1.Dock = System.Windows.Forms.DockStyle.Left
        Me.MultiPaneControlWizardStep1.ForeColor = System.Drawing.Color.Black
        Me.MultiPaneControlWizardStep1.Location = New System.Drawing.Point(12, 68)
        Me.MultiPaneControlWizardStep1.Margin = New System.Windows.Forms.Padding(0)
        Me.MultiPaneControlWizardStep1.MarginBottom = 6
        Me.MultiPaneControlWizardStep1.MarginLeft = 16
        Me.MultiPaneControlWizardStep1.MarginTop = 6
        Me.MultiPaneControlWizardStep1.MultiPaneControl = Me.mpcWizard
        Me.MultiPaneControlWizardStep1.Name = "MultiPaneControlWizardStep1"
        Me.MultiPaneControlWizardStep1.SelectedBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.MultiPaneControlWizardStep1.SelectedForeColor = System.Drawing.Color.White
        Me.MultiPaneControlWizardStep1.Size = New System.Drawing.Size(230, 511)
        Me.MultiPaneControlWizardStep1.TabIndex = 15
        '
        'MultiPaneControlTitle1
        '
        Me.MultiPaneControlTitle1.BackColor = System.Drawing.Color.White
        Me.MultiPaneControlTitle1.Border = False
        Me.MultiPaneControlTitle1.Dock = System.Windows.Forms.DockStyle.Top
        Me.MultiPaneControlTitle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MultiPaneControlTitle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(147, Byte), Integer))
        Me.MultiPaneControlTitle1.Location = New System.Drawing.Point(12, 24)
        Me.MultiPaneControlTitle1.MultiPaneControl = Me.mpcWizard
        Me.MultiPaneControlTitle1.Name = "MultiPaneControlTitle1"
        Me.MultiPaneControlTitle1.Size = New System.Drawing.Size(873, 44)
        Me.MultiPaneControlTitle1.TabIndex = 16
        Me.MultiPaneControlTitle1.Text = "MultiPaneControlTitle1"
        Me.MultiPaneControlTitle1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'pnlNavigation
        '
        Me.pnlNavigation.Controls.Add(Me.butCancel)
        Me.pnlNavigation.Controls.Add(Me.butBack)
        Me.pnlNavigation.Controls.Add(Me.butNext)
        Me.pnlNavigation.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlNavigation.Location = New System.Drawing.Point(0, 591)
        Me.pnlNavigation.Name = "pnlNavigation"
        Me.pnlNavigation.Padding = New System.Windows.Forms.Padding(6)
        Me.pnlNavigation.Size = New System.Drawing.Size(897, 41)
        Me.pnlNavigation.TabIndex = 17
        '
        'frmPosImportGiftCards
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(897, 632)
        Me.Controls.Add(Me.pnlWizaard)
        Me.Controls.Add(Me.pnlNavigation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPosImportGiftCards"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Gift Cards"
        Me.pnlWizaard.ResumeLayout(False)
        Me.mpcWizard.ResumeLayout(False)
        Me.mppWelcome.ResumeLayout(False)
        Me.mppOpen.ResumeLayout(False)
        Me.mppOpen.PerformLayout()
        Me.mppLoadData.ResumeLayout(False)
        Me.mppMapData.ResumeLayout(False)
        Me.mppMapData.PerformLayout()
        Me.mppParse.ResumeLayout(False)
        Me.mppParse.PerformLayout()
        Me.mppReviewData.ResumeLayout(False)
        CType(Me.dgvReview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mppImportData.ResumeLayout(False)
        Me.mppResults.ResumeLayout(False)
        Me.mppResults.PerformLayout()
        Me.pnlNavigation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtOpenFilename As System.Windows.Forms.TextBox
    Friend WithEvents butOpenBrowse As System.Windows.Forms.Button
    Friend WithEvents mpcWizard As Valtatia.Controls.MultiPage.MultiPaneControl
    Friend WithEvents mppWelcome As Valtatia.Controls.MultiPage.MultiPanePage
    Friend WithEvents butBack As System.Windows.Forms.Button
    Friend WithEvents butNext As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents mppOpen As Valtatia.Controls.MultiPage.MultiPanePage
    Friend WithEvents MultiPaneControlWizardStep1 As Valtatia.Controls.MultiPage.MultiPaneControlWizardStep
    Friend WithEvents pnlWizaard As System.Windows.Forms.Panel
    Friend WithEvents pnlNavigation As System.Windows.Forms.Panel
    Friend WithEvents MultiPaneControlTitle1 As Valtatia.Controls.MultiPage.MultiPaneControlTitle
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents mppLoadData As Valtatia.Controls.MultiPage.MultiPanePage
    Friend WithEvents mppMapData As Valtatia.Controls.MultiPage.MultiPanePage
    Friend WithEvents mppReviewData As Valtatia.Controls.MultiPage.MultiPanePage
    Friend WithEvents mppImportData As Valtatia.Controls.MultiPage.MultiPanePage
    Friend WithEvents mppResults As Valtatia.Controls.MultiPage.MultiPanePage
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkFirstLineHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbMapActive As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbMapValue As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbMapActivated As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbMapCreated As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbMapCode As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mppParse As Valtatia.Controls.MultiPage.MultiPanePage
    Friend WithEvents pbParse As System.Windows.Forms.ProgressBar
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents dgvReview As System.Windows.Forms.DataGridView
    Friend WithEvents pbImport As System.Windows.Forms.ProgressBar
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblResult As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalendarAutoSet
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
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Report_Layout As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Report", -1)
        Dim HolidayDate As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HolidayDate")
        Dim HolidayName As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HolidayName")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.butNext = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.mpcPager = New Existco.Controls.MultiPage.MultiPaneControl()
        Me.mppLoading = New Existco.Controls.MultiPage.MultiPanePage()
        Me.LoadingAnimation1 = New Existco.Controls.LoadingAnimation()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mppDisplay = New Existco.Controls.MultiPage.MultiPanePage()
        Me.ugData = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.mppState = New Existco.Controls.MultiPage.MultiPanePage()
        Me.cbRegion = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.butBack = New System.Windows.Forms.Button()
        Me.mpcPager.SuspendLayout()
        Me.mppLoading.SuspendLayout()
        Me.mppDisplay.SuspendLayout()
        CType(Me.ugData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mppState.SuspendLayout()
        Me.SuspendLayout()
        '
        'butNext
        '
        Me.butNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butNext.Enabled = False
        Me.butNext.Location = New System.Drawing.Point(481, 364)
        Me.butNext.Name = "butNext"
        Me.butNext.Size = New System.Drawing.Size(75, 23)
        Me.butNext.TabIndex = 5
        Me.butNext.Text = "&Next >>"
        Me.butNext.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(562, 364)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 6
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'mpcPager
        '
        Me.mpcPager.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mpcPager.BackColor = System.Drawing.Color.Transparent
        Me.mpcPager.Controls.Add(Me.mppLoading)
        Me.mpcPager.Controls.Add(Me.mppDisplay)
        Me.mpcPager.Controls.Add(Me.mppState)
        Me.mpcPager.Location = New System.Drawing.Point(12, 12)
        Me.mpcPager.Name = "mpcPager"
        Me.mpcPager.SelectedPage = Me.mppState
        Me.mpcPager.Size = New System.Drawing.Size(625, 346)
        Me.mpcPager.TabIndex = 7
        Me.mpcPager.Text = "MultiPaneControl1"
        '
        'mppLoading
        '
        Me.mppLoading.Controls.Add(Me.LoadingAnimation1)
        Me.mppLoading.Controls.Add(Me.Label1)
        Me.mppLoading.Name = "mppLoading"
        Me.mppLoading.Size = New System.Drawing.Size(625, 346)
        Me.mppLoading.TabIndex = 0
        '
        'LoadingAnimation1
        '
        Me.LoadingAnimation1.Location = New System.Drawing.Point(179, 50)
        Me.LoadingAnimation1.Name = "LoadingAnimation1"
        Me.LoadingAnimation1.Size = New System.Drawing.Size(256, 256)
        Me.LoadingAnimation1.TabIndex = 1
        Me.LoadingAnimation1.Text = "LoadingAnimation1"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(619, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please wait while we query the internet for public holidays..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mppDisplay
        '
        Me.mppDisplay.Controls.Add(Me.ugData)
        Me.mppDisplay.Controls.Add(Me.Label2)
        Me.mppDisplay.Name = "mppDisplay"
        Me.mppDisplay.Size = New System.Drawing.Size(625, 346)
        Me.mppDisplay.TabIndex = 1
        '
        'ugData
        '
        Me.ugData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ugData.DisplayLayout.Appearance = Appearance21
        HolidayDate.Format = "D"
        HolidayDate.Header.Caption = "Date"
        HolidayDate.Header.VisiblePosition = 0
        HolidayDate.Width = 150
        HolidayName.Header.Caption = "Name"
        HolidayName.Header.VisiblePosition = 1
        HolidayName.Width = 200
        Report_Layout.Columns.AddRange(New Object() {HolidayDate, HolidayName})
        Me.ugData.DisplayLayout.BandsSerializer.Add(Report_Layout)
        Me.ugData.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ugData.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.ugData.DisplayLayout.GroupByBox.Appearance = Appearance1
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ugData.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.ugData.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ugData.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.ugData.DisplayLayout.MaxColScrollRegions = 1
        Me.ugData.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ugData.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.SystemColors.Highlight
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ugData.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.ugData.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.ugData.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ugData.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.ugData.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ugData.DisplayLayout.Override.CellAppearance = Appearance7
        Me.ugData.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ugData.DisplayLayout.Override.CellPadding = 0
        Appearance8.BackColor = System.Drawing.SystemColors.Control
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.ugData.DisplayLayout.Override.GroupByRowAppearance = Appearance8
        Appearance11.TextHAlignAsString = "Left"
        Me.ugData.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.ugData.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.ugData.DisplayLayout.Override.NoRowsInDataSourceMessageEnabled = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugData.DisplayLayout.Override.NoRowsInDataSourceMessageText = "No data"
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.ugData.DisplayLayout.Override.RowAppearance = Appearance12
        Me.ugData.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugData.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugData.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ugData.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.ugData.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ugData.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ugData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ugData.Location = New System.Drawing.Point(0, 16)
        Me.ugData.Name = "ugData"
        Me.ugData.Size = New System.Drawing.Size(625, 330)
        Me.ugData.TabIndex = 17
        Me.ugData.Text = "UltraGrid1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(329, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "The following Public Holidays were found. Click Finish to apply them."
        '
        'mppState
        '
        Me.mppState.Controls.Add(Me.cbRegion)
        Me.mppState.Controls.Add(Me.Label5)
        Me.mppState.Controls.Add(Me.Label4)
        Me.mppState.Controls.Add(Me.Label3)
        Me.mppState.Name = "mppState"
        Me.mppState.Size = New System.Drawing.Size(625, 346)
        Me.mppState.TabIndex = 2
        '
        'cbRegion
        '
        Me.cbRegion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRegion.FormattingEnabled = True
        Me.cbRegion.Location = New System.Drawing.Point(53, 149)
        Me.cbRegion.Name = "cbRegion"
        Me.cbRegion.Size = New System.Drawing.Size(569, 21)
        Me.cbRegion.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Region:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(593, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "In order to query for public holidays, we need to know what state or territory yo" & _
            "u're in. Select your area below, and click Next."
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(619, 23)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Select your region"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'butBack
        '
        Me.butBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butBack.Enabled = False
        Me.butBack.Location = New System.Drawing.Point(400, 364)
        Me.butBack.Name = "butBack"
        Me.butBack.Size = New System.Drawing.Size(75, 23)
        Me.butBack.TabIndex = 8
        Me.butBack.Text = "<< &Back"
        Me.butBack.UseVisualStyleBackColor = True
        '
        'frmCalendarAutoSet
        '
        Me.AcceptButton = Me.butNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(649, 399)
        Me.Controls.Add(Me.butBack)
        Me.Controls.Add(Me.mpcPager)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butNext)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalendarAutoSet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Auto-Add Public Holidays"
        Me.mpcPager.ResumeLayout(False)
        Me.mppLoading.ResumeLayout(False)
        Me.mppDisplay.ResumeLayout(False)
        Me.mppDisplay.PerformLayout()
        CType(Me.ugData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mppState.ResumeLayout(False)
        Me.mppState.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents butNext As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents mpcPager As Existco.Controls.MultiPage.MultiPaneControl
    Friend WithEvents mppLoading As Existco.Controls.MultiPage.MultiPanePage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LoadingAnimation1 As Existco.Controls.LoadingAnimation
    Friend WithEvents mppDisplay As Existco.Controls.MultiPage.MultiPanePage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ugData As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents mppState As Existco.Controls.MultiPage.MultiPanePage
    Friend WithEvents cbRegion As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents butBack As System.Windows.Forms.Button
End Class

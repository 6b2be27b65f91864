<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosGenerateGiftCard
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
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.lblVoucherValueLabel = New System.Windows.Forms.Label()
        Me.nudValue = New System.Windows.Forms.NumericUpDown()
        Me.nudNumVouchers = New System.Windows.Forms.NumericUpDown()
        Me.lblNumVouchersLabel = New System.Windows.Forms.Label()
        Me.chkExport = New System.Windows.Forms.CheckBox()
        Me.pbProgress = New System.Windows.Forms.ProgressBar()
        Me.chkVariablePrice = New System.Windows.Forms.CheckBox()
        Me.UcHorizontalEtchBar1 = New Existco.Controls.HorizontalEtchBar()
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNumVouchers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.Location = New System.Drawing.Point(254, 147)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 23)
        Me.butOK.TabIndex = 8
        Me.butOK.Text = "&OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(335, 147)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 9
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'lblVoucherValueLabel
        '
        Me.lblVoucherValueLabel.AutoSize = True
        Me.lblVoucherValueLabel.Location = New System.Drawing.Point(39, 40)
        Me.lblVoucherValueLabel.Name = "lblVoucherValueLabel"
        Me.lblVoucherValueLabel.Size = New System.Drawing.Size(62, 13)
        Me.lblVoucherValueLabel.TabIndex = 2
        Me.lblVoucherValueLabel.Text = "Card Value:"
        '
        'nudValue
        '
        Me.nudValue.DecimalPlaces = 2
        Me.nudValue.Location = New System.Drawing.Point(107, 38)
        Me.nudValue.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudValue.Name = "nudValue"
        Me.nudValue.Size = New System.Drawing.Size(96, 20)
        Me.nudValue.TabIndex = 3
        Me.nudValue.ThousandsSeparator = True
        '
        'nudNumVouchers
        '
        Me.nudNumVouchers.Location = New System.Drawing.Point(107, 12)
        Me.nudNumVouchers.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudNumVouchers.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumVouchers.Name = "nudNumVouchers"
        Me.nudNumVouchers.Size = New System.Drawing.Size(96, 20)
        Me.nudNumVouchers.TabIndex = 1
        Me.nudNumVouchers.ThousandsSeparator = True
        Me.nudNumVouchers.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblNumVouchersLabel
        '
        Me.lblNumVouchersLabel.AutoSize = True
        Me.lblNumVouchersLabel.Location = New System.Drawing.Point(12, 14)
        Me.lblNumVouchersLabel.Name = "lblNumVouchersLabel"
        Me.lblNumVouchersLabel.Size = New System.Drawing.Size(89, 13)
        Me.lblNumVouchersLabel.TabIndex = 0
        Me.lblNumVouchersLabel.Text = "Number of Cards:"
        '
        'chkExport
        '
        Me.chkExport.AutoSize = True
        Me.chkExport.Location = New System.Drawing.Point(107, 87)
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Size = New System.Drawing.Size(112, 17)
        Me.chkExport.TabIndex = 6
        Me.chkExport.Text = "Export when done"
        Me.chkExport.UseVisualStyleBackColor = True
        '
        'pbProgress
        '
        Me.pbProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbProgress.Location = New System.Drawing.Point(12, 110)
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(398, 23)
        Me.pbProgress.TabIndex = 10
        '
        'chkVariablePrice
        '
        Me.chkVariablePrice.AutoSize = True
        Me.chkVariablePrice.Location = New System.Drawing.Point(107, 64)
        Me.chkVariablePrice.Name = "chkVariablePrice"
        Me.chkVariablePrice.Size = New System.Drawing.Size(160, 17)
        Me.chkVariablePrice.TabIndex = 11
        Me.chkVariablePrice.Text = "No value (set at time of sale)"
        Me.chkVariablePrice.UseVisualStyleBackColor = True
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 139)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(398, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 7
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'frmPosGenerateGiftCard
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(422, 182)
        Me.Controls.Add(Me.chkVariablePrice)
        Me.Controls.Add(Me.pbProgress)
        Me.Controls.Add(Me.chkExport)
        Me.Controls.Add(Me.nudNumVouchers)
        Me.Controls.Add(Me.lblNumVouchersLabel)
        Me.Controls.Add(Me.nudValue)
        Me.Controls.Add(Me.lblVoucherValueLabel)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPosGenerateGiftCard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Generate Gift Cards"
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNumVouchers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents UcHorizontalEtchBar1 As Existco.Controls.HorizontalEtchBar
    Private WithEvents butOK As System.Windows.Forms.Button
    Private WithEvents butCancel As System.Windows.Forms.Button
    Private WithEvents lblVoucherValueLabel As System.Windows.Forms.Label
    Private WithEvents nudValue As System.Windows.Forms.NumericUpDown
    Private WithEvents nudNumVouchers As System.Windows.Forms.NumericUpDown
    Private WithEvents lblNumVouchersLabel As System.Windows.Forms.Label
    Private WithEvents chkExport As System.Windows.Forms.CheckBox
    Friend WithEvents pbProgress As System.Windows.Forms.ProgressBar
    Private WithEvents chkVariablePrice As System.Windows.Forms.CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosGenerateVouchers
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
        Me.lblNotesLabel = New System.Windows.Forms.Label()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.UcHorizontalEtchBar1 = New Valtatia.Controls.HorizontalEtchBar()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.lblVoucherValueLabel = New System.Windows.Forms.Label()
        Me.nudValue = New System.Windows.Forms.NumericUpDown()
        Me.nudNumVouchers = New System.Windows.Forms.NumericUpDown()
        Me.lblNumVouchersLabel = New System.Windows.Forms.Label()
        Me.chkExport = New System.Windows.Forms.CheckBox()
        Me.dtpExpires = New System.Windows.Forms.DateTimePicker()
        Me.lblExpiryLabel = New System.Windows.Forms.Label()
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNumVouchers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblNotesLabel
        '
        Me.lblNotesLabel.AutoSize = True
        Me.lblNotesLabel.Location = New System.Drawing.Point(81, 94)
        Me.lblNotesLabel.Name = "lblNotesLabel"
        Me.lblNotesLabel.Size = New System.Drawing.Size(38, 13)
        Me.lblNotesLabel.TabIndex = 4
        Me.lblNotesLabel.Text = "Notes:"
        '
        'txtNotes
        '
        Me.txtNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Location = New System.Drawing.Point(125, 91)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(330, 100)
        Me.txtNotes.TabIndex = 5
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 220)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(443, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 7
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Location = New System.Drawing.Point(299, 228)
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
        Me.butCancel.Location = New System.Drawing.Point(380, 228)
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
        Me.lblVoucherValueLabel.Size = New System.Drawing.Size(80, 13)
        Me.lblVoucherValueLabel.TabIndex = 2
        Me.lblVoucherValueLabel.Text = "Voucher Value:"
        '
        'nudValue
        '
        Me.nudValue.DecimalPlaces = 2
        Me.nudValue.Location = New System.Drawing.Point(125, 38)
        Me.nudValue.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudValue.Name = "nudValue"
        Me.nudValue.Size = New System.Drawing.Size(96, 20)
        Me.nudValue.TabIndex = 3
        Me.nudValue.ThousandsSeparator = True
        '
        'nudNumVouchers
        '
        Me.nudNumVouchers.Location = New System.Drawing.Point(125, 12)
        Me.nudNumVouchers.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudNumVouchers.Name = "nudNumVouchers"
        Me.nudNumVouchers.Size = New System.Drawing.Size(96, 20)
        Me.nudNumVouchers.TabIndex = 1
        Me.nudNumVouchers.ThousandsSeparator = True
        '
        'lblNumVouchersLabel
        '
        Me.lblNumVouchersLabel.AutoSize = True
        Me.lblNumVouchersLabel.Location = New System.Drawing.Point(12, 14)
        Me.lblNumVouchersLabel.Name = "lblNumVouchersLabel"
        Me.lblNumVouchersLabel.Size = New System.Drawing.Size(107, 13)
        Me.lblNumVouchersLabel.TabIndex = 0
        Me.lblNumVouchersLabel.Text = "Number of Vouchers:"
        '
        'chkExport
        '
        Me.chkExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkExport.AutoSize = True
        Me.chkExport.Location = New System.Drawing.Point(125, 197)
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Size = New System.Drawing.Size(112, 17)
        Me.chkExport.TabIndex = 6
        Me.chkExport.Text = "Export when done"
        Me.chkExport.UseVisualStyleBackColor = True
        '
        'dtpExpires
        '
        Me.dtpExpires.Checked = False
        Me.dtpExpires.Location = New System.Drawing.Point(125, 65)
        Me.dtpExpires.Name = "dtpExpires"
        Me.dtpExpires.Size = New System.Drawing.Size(200, 20)
        Me.dtpExpires.TabIndex = 10
        '
        'lblExpiryLabel
        '
        Me.lblExpiryLabel.AutoSize = True
        Me.lblExpiryLabel.Location = New System.Drawing.Point(75, 71)
        Me.lblExpiryLabel.Name = "lblExpiryLabel"
        Me.lblExpiryLabel.Size = New System.Drawing.Size(44, 13)
        Me.lblExpiryLabel.TabIndex = 11
        Me.lblExpiryLabel.Text = "Expires:"
        '
        'frmPosGenerateVouchers
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(467, 263)
        Me.Controls.Add(Me.lblExpiryLabel)
        Me.Controls.Add(Me.dtpExpires)
        Me.Controls.Add(Me.chkExport)
        Me.Controls.Add(Me.nudNumVouchers)
        Me.Controls.Add(Me.lblNumVouchersLabel)
        Me.Controls.Add(Me.nudValue)
        Me.Controls.Add(Me.lblVoucherValueLabel)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.lblNotesLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPosGenerateVouchers"
        Me.Text = "Generate Vouchers"
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNumVouchers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNotesLabel As System.Windows.Forms.Label
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents UcHorizontalEtchBar1 As Valtatia.Controls.HorizontalEtchBar
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents lblVoucherValueLabel As System.Windows.Forms.Label
    Friend WithEvents nudValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudNumVouchers As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblNumVouchersLabel As System.Windows.Forms.Label
    Friend WithEvents chkExport As CheckBox
    Friend WithEvents dtpExpires As DateTimePicker
    Friend WithEvents lblExpiryLabel As Label
End Class

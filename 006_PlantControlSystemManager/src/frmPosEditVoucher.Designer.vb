<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosEditVoucher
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
        Me.dtpExpires = New System.Windows.Forms.DateTimePicker()
        Me.lblExpiryLabel = New System.Windows.Forms.Label()
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblNotesLabel
        '
        Me.lblNotesLabel.AutoSize = True
        Me.lblNotesLabel.Location = New System.Drawing.Point(54, 68)
        Me.lblNotesLabel.Name = "lblNotesLabel"
        Me.lblNotesLabel.Size = New System.Drawing.Size(38, 13)
        Me.lblNotesLabel.TabIndex = 4
        Me.lblNotesLabel.Text = "Notes:"
        '
        'txtNotes
        '
        Me.txtNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Location = New System.Drawing.Point(98, 65)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(332, 114)
        Me.txtNotes.TabIndex = 5
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 185)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(418, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 7
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Location = New System.Drawing.Point(274, 193)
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
        Me.butCancel.Location = New System.Drawing.Point(355, 193)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 9
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'lblVoucherValueLabel
        '
        Me.lblVoucherValueLabel.AutoSize = True
        Me.lblVoucherValueLabel.Location = New System.Drawing.Point(12, 14)
        Me.lblVoucherValueLabel.Name = "lblVoucherValueLabel"
        Me.lblVoucherValueLabel.Size = New System.Drawing.Size(80, 13)
        Me.lblVoucherValueLabel.TabIndex = 2
        Me.lblVoucherValueLabel.Text = "Voucher Value:"
        '
        'nudValue
        '
        Me.nudValue.DecimalPlaces = 2
        Me.nudValue.Location = New System.Drawing.Point(98, 12)
        Me.nudValue.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudValue.Name = "nudValue"
        Me.nudValue.Size = New System.Drawing.Size(96, 20)
        Me.nudValue.TabIndex = 3
        Me.nudValue.ThousandsSeparator = True
        '
        'dtpExpires
        '
        Me.dtpExpires.Checked = False
        Me.dtpExpires.Location = New System.Drawing.Point(98, 39)
        Me.dtpExpires.Name = "dtpExpires"
        Me.dtpExpires.Size = New System.Drawing.Size(200, 20)
        Me.dtpExpires.TabIndex = 10
        '
        'lblExpiryLabel
        '
        Me.lblExpiryLabel.AutoSize = True
        Me.lblExpiryLabel.Location = New System.Drawing.Point(48, 45)
        Me.lblExpiryLabel.Name = "lblExpiryLabel"
        Me.lblExpiryLabel.Size = New System.Drawing.Size(44, 13)
        Me.lblExpiryLabel.TabIndex = 11
        Me.lblExpiryLabel.Text = "Expires:"
        '
        'frmPosEditVoucher
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(442, 228)
        Me.Controls.Add(Me.lblExpiryLabel)
        Me.Controls.Add(Me.dtpExpires)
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
        Me.Name = "frmPosEditVoucher"
        Me.Text = "Edit Voucher"
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents dtpExpires As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblExpiryLabel As System.Windows.Forms.Label
End Class

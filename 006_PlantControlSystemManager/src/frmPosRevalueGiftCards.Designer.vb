<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosRevalueGiftCards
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
        Me.lblValueLabel = New System.Windows.Forms.Label()
        Me.nudValue = New System.Windows.Forms.NumericUpDown()
        Me.lblCardIDLabel = New System.Windows.Forms.Label()
        Me.UcHorizontalEtchBar1 = New Valtatia.Controls.HorizontalEtchBar()
        Me.lblCardID = New System.Windows.Forms.Label()
        Me.lblCardNumber = New System.Windows.Forms.Label()
        Me.lblCardNumberLabel = New System.Windows.Forms.Label()
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.Location = New System.Drawing.Point(254, 86)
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
        Me.butCancel.Location = New System.Drawing.Point(335, 86)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 9
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'lblValueLabel
        '
        Me.lblValueLabel.AutoSize = True
        Me.lblValueLabel.Location = New System.Drawing.Point(12, 54)
        Me.lblValueLabel.Name = "lblValueLabel"
        Me.lblValueLabel.Size = New System.Drawing.Size(87, 13)
        Me.lblValueLabel.TabIndex = 2
        Me.lblValueLabel.Text = "New Card Value:"
        '
        'nudValue
        '
        Me.nudValue.DecimalPlaces = 2
        Me.nudValue.Location = New System.Drawing.Point(105, 52)
        Me.nudValue.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudValue.Name = "nudValue"
        Me.nudValue.Size = New System.Drawing.Size(96, 20)
        Me.nudValue.TabIndex = 3
        Me.nudValue.ThousandsSeparator = True
        '
        'lblCardIDLabel
        '
        Me.lblCardIDLabel.AutoSize = True
        Me.lblCardIDLabel.Location = New System.Drawing.Point(12, 14)
        Me.lblCardIDLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.lblCardIDLabel.Name = "lblCardIDLabel"
        Me.lblCardIDLabel.Size = New System.Drawing.Size(46, 13)
        Me.lblCardIDLabel.TabIndex = 0
        Me.lblCardIDLabel.Text = "Card ID:"
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 78)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(398, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 7
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'lblCardID
        '
        Me.lblCardID.AutoSize = True
        Me.lblCardID.Location = New System.Drawing.Point(102, 14)
        Me.lblCardID.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.lblCardID.Name = "lblCardID"
        Me.lblCardID.Size = New System.Drawing.Size(13, 13)
        Me.lblCardID.TabIndex = 11
        Me.lblCardID.Text = "0"
        '
        'lblCardNumber
        '
        Me.lblCardNumber.AutoSize = True
        Me.lblCardNumber.Location = New System.Drawing.Point(102, 33)
        Me.lblCardNumber.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCardNumber.Name = "lblCardNumber"
        Me.lblCardNumber.Size = New System.Drawing.Size(13, 13)
        Me.lblCardNumber.TabIndex = 13
        Me.lblCardNumber.Text = "0"
        '
        'lblCardNumberLabel
        '
        Me.lblCardNumberLabel.AutoSize = True
        Me.lblCardNumberLabel.Location = New System.Drawing.Point(12, 33)
        Me.lblCardNumberLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCardNumberLabel.Name = "lblCardNumberLabel"
        Me.lblCardNumberLabel.Size = New System.Drawing.Size(72, 13)
        Me.lblCardNumberLabel.TabIndex = 12
        Me.lblCardNumberLabel.Text = "Card Number:"
        '
        'frmPosRevalueGiftCards
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(422, 121)
        Me.Controls.Add(Me.lblCardNumber)
        Me.Controls.Add(Me.lblCardNumberLabel)
        Me.Controls.Add(Me.lblCardID)
        Me.Controls.Add(Me.lblCardIDLabel)
        Me.Controls.Add(Me.nudValue)
        Me.Controls.Add(Me.lblValueLabel)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPosRevalueGiftCards"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Revalue Gift Card"
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents UcHorizontalEtchBar1 As Valtatia.Controls.HorizontalEtchBar
    Private WithEvents butOK As System.Windows.Forms.Button
    Private WithEvents butCancel As System.Windows.Forms.Button
    Private WithEvents lblValueLabel As System.Windows.Forms.Label
    Private WithEvents nudValue As System.Windows.Forms.NumericUpDown
    Private WithEvents lblCardIDLabel As System.Windows.Forms.Label
    Private WithEvents lblCardID As System.Windows.Forms.Label
    Private WithEvents lblCardNumber As System.Windows.Forms.Label
    Private WithEvents lblCardNumberLabel As System.Windows.Forms.Label
End Class

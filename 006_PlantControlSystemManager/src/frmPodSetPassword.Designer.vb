<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPodSetPassword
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
        Me.lblEmployeeLabel = New System.Windows.Forms.Label
        Me.txtEmployee = New System.Windows.Forms.TextBox
        Me.lblPasswordLabel = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.UcHorizontalEtchBar1 = New Existco.Controls.HorizontalEtchBar
        Me.butOK = New System.Windows.Forms.Button
        Me.butCancel = New System.Windows.Forms.Button
        Me.txtPasswordAgain = New System.Windows.Forms.TextBox
        Me.lblPasswordAgainLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblEmployeeLabel
        '
        Me.lblEmployeeLabel.AutoSize = True
        Me.lblEmployeeLabel.Location = New System.Drawing.Point(12, 15)
        Me.lblEmployeeLabel.Name = "lblEmployeeLabel"
        Me.lblEmployeeLabel.Size = New System.Drawing.Size(56, 13)
        Me.lblEmployeeLabel.TabIndex = 7
        Me.lblEmployeeLabel.Text = "Employee:"
        '
        'txtEmployee
        '
        Me.txtEmployee.Location = New System.Drawing.Point(109, 12)
        Me.txtEmployee.Name = "txtEmployee"
        Me.txtEmployee.ReadOnly = True
        Me.txtEmployee.Size = New System.Drawing.Size(205, 20)
        Me.txtEmployee.TabIndex = 8
        '
        'lblPasswordLabel
        '
        Me.lblPasswordLabel.AutoSize = True
        Me.lblPasswordLabel.Location = New System.Drawing.Point(12, 41)
        Me.lblPasswordLabel.Name = "lblPasswordLabel"
        Me.lblPasswordLabel.Size = New System.Drawing.Size(56, 13)
        Me.lblPasswordLabel.TabIndex = 0
        Me.lblPasswordLabel.Text = "Password:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(109, 38)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(205, 20)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 90)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(302, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 4
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Enabled = False
        Me.butOK.Location = New System.Drawing.Point(158, 98)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 23)
        Me.butOK.TabIndex = 5
        Me.butOK.Text = "&OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(239, 98)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 6
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'txtPasswordAgain
        '
        Me.txtPasswordAgain.Location = New System.Drawing.Point(109, 64)
        Me.txtPasswordAgain.Name = "txtPasswordAgain"
        Me.txtPasswordAgain.Size = New System.Drawing.Size(205, 20)
        Me.txtPasswordAgain.TabIndex = 3
        Me.txtPasswordAgain.UseSystemPasswordChar = True
        '
        'lblPasswordAgainLabel
        '
        Me.lblPasswordAgainLabel.AutoSize = True
        Me.lblPasswordAgainLabel.Location = New System.Drawing.Point(12, 67)
        Me.lblPasswordAgainLabel.Name = "lblPasswordAgainLabel"
        Me.lblPasswordAgainLabel.Size = New System.Drawing.Size(91, 13)
        Me.lblPasswordAgainLabel.TabIndex = 2
        Me.lblPasswordAgainLabel.Text = "Password (again):"
        '
        'frmPodSetPassword
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(326, 133)
        Me.Controls.Add(Me.txtPasswordAgain)
        Me.Controls.Add(Me.lblPasswordAgainLabel)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblPasswordLabel)
        Me.Controls.Add(Me.txtEmployee)
        Me.Controls.Add(Me.lblEmployeeLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPodSetPassword"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Password"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblEmployeeLabel As System.Windows.Forms.Label
    Friend WithEvents txtEmployee As System.Windows.Forms.TextBox
    Friend WithEvents lblPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents UcHorizontalEtchBar1 As Existco.Controls.HorizontalEtchBar
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents txtPasswordAgain As System.Windows.Forms.TextBox
    Friend WithEvents lblPasswordAgainLabel As System.Windows.Forms.Label
End Class

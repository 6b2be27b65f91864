<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPodAddEditReturnTemplate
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
        Me.UcHorizontalEtchBar1 = New Valtatia.Controls.HorizontalEtchBar
        Me.butOK = New System.Windows.Forms.Button
        Me.butCancel = New System.Windows.Forms.Button
        Me.txtTemplate = New System.Windows.Forms.TextBox
        Me.lblTextLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 105)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(366, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 14
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Location = New System.Drawing.Point(222, 113)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 23)
        Me.butOK.TabIndex = 15
        Me.butOK.Text = "&OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(303, 113)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 16
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'txtTemplate
        '
        Me.txtTemplate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTemplate.Location = New System.Drawing.Point(89, 12)
        Me.txtTemplate.MaxLength = 250
        Me.txtTemplate.Multiline = True
        Me.txtTemplate.Name = "txtTemplate"
        Me.txtTemplate.Size = New System.Drawing.Size(289, 87)
        Me.txtTemplate.TabIndex = 13
        '
        'lblTextLabel
        '
        Me.lblTextLabel.AutoSize = True
        Me.lblTextLabel.Location = New System.Drawing.Point(12, 15)
        Me.lblTextLabel.Name = "lblTextLabel"
        Me.lblTextLabel.Size = New System.Drawing.Size(31, 13)
        Me.lblTextLabel.TabIndex = 12
        Me.lblTextLabel.Text = "Text:"
        '
        'frmPodAddEditReturnTemplate
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(390, 148)
        Me.Controls.Add(Me.txtTemplate)
        Me.Controls.Add(Me.lblTextLabel)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPodAddEditReturnTemplate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add/Edit Return Template"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UcHorizontalEtchBar1 As Valtatia.Controls.HorizontalEtchBar
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents txtTemplate As System.Windows.Forms.TextBox
    Friend WithEvents lblTextLabel As System.Windows.Forms.Label
End Class

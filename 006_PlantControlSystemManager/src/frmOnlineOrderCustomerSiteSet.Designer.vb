<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOnlineOrderCustomerSiteSet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblSiteLabel = New System.Windows.Forms.Label()
        Me.UcHorizontalEtchBar1 = New Valtatia.Controls.HorizontalEtchBar()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.cbSite = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'lblSiteLabel
        '
        Me.lblSiteLabel.AutoSize = True
        Me.lblSiteLabel.Location = New System.Drawing.Point(12, 15)
        Me.lblSiteLabel.Name = "lblSiteLabel"
        Me.lblSiteLabel.Size = New System.Drawing.Size(28, 13)
        Me.lblSiteLabel.TabIndex = 7
        Me.lblSiteLabel.Text = "Site:"
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 41)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(302, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 4
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Location = New System.Drawing.Point(158, 49)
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
        Me.butCancel.Location = New System.Drawing.Point(239, 49)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 6
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'cbSite
        '
        Me.cbSite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSite.FormattingEnabled = True
        Me.cbSite.Location = New System.Drawing.Point(46, 11)
        Me.cbSite.Name = "cbSite"
        Me.cbSite.Size = New System.Drawing.Size(268, 21)
        Me.cbSite.TabIndex = 8
        '
        'frmOnlineOrderCustomerSiteSet
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(326, 84)
        Me.Controls.Add(Me.cbSite)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.Controls.Add(Me.lblSiteLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOnlineOrderCustomerSiteSet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Site"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSiteLabel As System.Windows.Forms.Label
    Friend WithEvents UcHorizontalEtchBar1 As Valtatia.Controls.HorizontalEtchBar
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents cbSite As System.Windows.Forms.ComboBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosAddEditSaleNotesTemplate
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
    Me.txtSaleNotesTemplateText = New System.Windows.Forms.TextBox()
    Me.UcHorizontalEtchBar1 = New Existco.Controls.HorizontalEtchBar()
    Me.butOK = New System.Windows.Forms.Button()
    Me.butCancel = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'txtSaleNotesTemplateText
    '
    Me.txtSaleNotesTemplateText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtSaleNotesTemplateText.Location = New System.Drawing.Point(12, 12)
    Me.txtSaleNotesTemplateText.Name = "txtSaleNotesTemplateText"
    Me.txtSaleNotesTemplateText.Size = New System.Drawing.Size(467, 20)
    Me.txtSaleNotesTemplateText.TabIndex = 1
    '
    'UcHorizontalEtchBar1
    '
    Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 40)
    Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
    Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(467, 2)
    Me.UcHorizontalEtchBar1.TabIndex = 6
    Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
    '
    'butOK
    '
    Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.butOK.Location = New System.Drawing.Point(323, 48)
    Me.butOK.Name = "butOK"
    Me.butOK.Size = New System.Drawing.Size(75, 23)
    Me.butOK.TabIndex = 7
    Me.butOK.Text = "&OK"
    Me.butOK.UseVisualStyleBackColor = True
    '
    'butCancel
    '
    Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.butCancel.Location = New System.Drawing.Point(404, 48)
    Me.butCancel.Name = "butCancel"
    Me.butCancel.Size = New System.Drawing.Size(75, 23)
    Me.butCancel.TabIndex = 8
    Me.butCancel.Text = "&Cancel"
    Me.butCancel.UseVisualStyleBackColor = True
    '
    'frmPosAddEditSaleNotesTemplate
    '
    Me.AcceptButton = Me.butOK
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.butCancel
    Me.ClientSize = New System.Drawing.Size(491, 83)
    Me.Controls.Add(Me.butCancel)
    Me.Controls.Add(Me.butOK)
    Me.Controls.Add(Me.UcHorizontalEtchBar1)
    Me.Controls.Add(Me.txtSaleNotesTemplateText)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmPosAddEditSaleNotesTemplate"
    Me.Text = "Add/Edit Sale Notes Template"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents txtSaleNotesTemplateText As System.Windows.Forms.TextBox
  Friend WithEvents UcHorizontalEtchBar1 As Existco.Controls.HorizontalEtchBar
  Friend WithEvents butOK As System.Windows.Forms.Button
  Friend WithEvents butCancel As System.Windows.Forms.Button
End Class

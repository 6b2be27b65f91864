<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosConfigureReceipt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPosConfigureReceipt))
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.clbOptions = New System.Windows.Forms.CheckedListBox()
        Me.butExportImage = New System.Windows.Forms.Button()
        Me.rpReceipt = New PlantControlSystemManager.ReceiptPreview()
        Me.UcHorizontalEtchBar1 = New Valtatia.Controls.HorizontalEtchBar()
        Me.SuspendLayout()
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Location = New System.Drawing.Point(503, 450)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 23)
        Me.butOK.TabIndex = 4
        Me.butOK.Text = "&OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(584, 450)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 5
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'clbOptions
        '
        Me.clbOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbOptions.CheckOnClick = True
        Me.clbOptions.FormattingEnabled = True
        Me.clbOptions.IntegralHeight = False
        Me.clbOptions.Location = New System.Drawing.Point(12, 12)
        Me.clbOptions.Name = "clbOptions"
        Me.clbOptions.Size = New System.Drawing.Size(241, 424)
        Me.clbOptions.TabIndex = 0
        '
        'butExportImage
        '
        Me.butExportImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butExportImage.Location = New System.Drawing.Point(12, 450)
        Me.butExportImage.Name = "butExportImage"
        Me.butExportImage.Size = New System.Drawing.Size(106, 23)
        Me.butExportImage.TabIndex = 3
        Me.butExportImage.Text = "&Export Image..."
        Me.butExportImage.UseVisualStyleBackColor = True
        '
        'rpReceipt
        '
        Me.rpReceipt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rpReceipt.DisplayWidth = 43
        Me.rpReceipt.Location = New System.Drawing.Point(259, 12)
        Me.rpReceipt.Name = "rpReceipt"
        Me.rpReceipt.ReceiptLines = CType(resources.GetObject("rpReceipt.ReceiptLines"), System.Collections.Generic.List(Of String))
        Me.rpReceipt.Size = New System.Drawing.Size(400, 424)
        Me.rpReceipt.TabIndex = 1
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 442)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(647, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 2
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'frmPosConfigureReceipt
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(671, 485)
        Me.Controls.Add(Me.butExportImage)
        Me.Controls.Add(Me.rpReceipt)
        Me.Controls.Add(Me.clbOptions)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPosConfigureReceipt"
        Me.Text = "Configure Receipt"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcHorizontalEtchBar1 As Valtatia.Controls.HorizontalEtchBar
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents clbOptions As System.Windows.Forms.CheckedListBox
    Friend WithEvents rpReceipt As PlantControlSystemManager.ReceiptPreview
    Friend WithEvents butExportImage As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosViewReceipt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPosViewReceipt))
        Me.butClose = New System.Windows.Forms.Button()
        Me.butPrint = New System.Windows.Forms.Button()
        Me.rpReceipt = New PlantControlSystemManager.ReceiptPreview()
        Me.UcHorizontalEtchBar1 = New Valtatia.Controls.HorizontalEtchBar()
        Me.butExport = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'butClose
        '
        Me.butClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butClose.Location = New System.Drawing.Point(338, 471)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(75, 23)
        Me.butClose.TabIndex = 5
        Me.butClose.Text = "&Close"
        Me.butClose.UseVisualStyleBackColor = True
        '
        'butPrint
        '
        Me.butPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butPrint.Location = New System.Drawing.Point(13, 471)
        Me.butPrint.Name = "butPrint"
        Me.butPrint.Size = New System.Drawing.Size(75, 23)
        Me.butPrint.TabIndex = 6
        Me.butPrint.Text = "&Print..."
        Me.butPrint.UseVisualStyleBackColor = True
        '
        'rpReceipt
        '
        Me.rpReceipt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rpReceipt.DisplayWidth = 43
        Me.rpReceipt.Location = New System.Drawing.Point(13, 12)
        Me.rpReceipt.Name = "rpReceipt"
        Me.rpReceipt.ReceiptLines = CType(resources.GetObject("rpReceipt.ReceiptLines"), System.Collections.Generic.List(Of String))
        Me.rpReceipt.Size = New System.Drawing.Size(400, 445)
        Me.rpReceipt.TabIndex = 2
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 463)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(401, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 3
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'butExport
        '
        Me.butExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butExport.Location = New System.Drawing.Point(94, 471)
        Me.butExport.Name = "butExport"
        Me.butExport.Size = New System.Drawing.Size(75, 23)
        Me.butExport.TabIndex = 7
        Me.butExport.Text = "&Export..."
        Me.butExport.UseVisualStyleBackColor = True
        '
        'frmPosViewReceipt
        '
        Me.AcceptButton = Me.butClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butClose
        Me.ClientSize = New System.Drawing.Size(425, 506)
        Me.Controls.Add(Me.butExport)
        Me.Controls.Add(Me.butPrint)
        Me.Controls.Add(Me.rpReceipt)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPosViewReceipt"
        Me.Text = "Receipt"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcHorizontalEtchBar1 As Valtatia.Controls.HorizontalEtchBar
    Friend WithEvents butClose As System.Windows.Forms.Button
    Friend WithEvents rpReceipt As PlantControlSystemManager.ReceiptPreview
    Friend WithEvents butPrint As System.Windows.Forms.Button
    Friend WithEvents butExport As System.Windows.Forms.Button
End Class

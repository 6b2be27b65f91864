<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPodDeliveryEdit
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
        Me.butCancel = New System.Windows.Forms.Button
        Me.butOK = New System.Windows.Forms.Button
        Me.lblAcceptedByLabel = New System.Windows.Forms.Label
        Me.lblSignatureLabel = New System.Windows.Forms.Label
        Me.lblPaymentTypeLabel = New System.Windows.Forms.Label
        Me.lblPaymentAmountLabel = New System.Windows.Forms.Label
        Me.txtAcceptedBy = New System.Windows.Forms.TextBox
        Me.pbSignature = New System.Windows.Forms.PictureBox
        Me.cmbPaymentType = New System.Windows.Forms.ComboBox
        Me.txtPaymentAmount = New System.Windows.Forms.TextBox
        Me.UcHorizontalEtchBar1 = New Existco.Controls.HorizontalEtchBar
        CType(Me.pbSignature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(260, 201)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 9
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.Location = New System.Drawing.Point(179, 201)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 23)
        Me.butOK.TabIndex = 8
        Me.butOK.Text = "&OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'lblAcceptedByLabel
        '
        Me.lblAcceptedByLabel.AutoSize = True
        Me.lblAcceptedByLabel.Location = New System.Drawing.Point(12, 15)
        Me.lblAcceptedByLabel.Name = "lblAcceptedByLabel"
        Me.lblAcceptedByLabel.Size = New System.Drawing.Size(68, 13)
        Me.lblAcceptedByLabel.TabIndex = 0
        Me.lblAcceptedByLabel.Text = "Accepted By"
        '
        'lblSignatureLabel
        '
        Me.lblSignatureLabel.AutoSize = True
        Me.lblSignatureLabel.Location = New System.Drawing.Point(12, 38)
        Me.lblSignatureLabel.Name = "lblSignatureLabel"
        Me.lblSignatureLabel.Size = New System.Drawing.Size(52, 13)
        Me.lblSignatureLabel.TabIndex = 2
        Me.lblSignatureLabel.Text = "Signature"
        '
        'lblPaymentTypeLabel
        '
        Me.lblPaymentTypeLabel.AutoSize = True
        Me.lblPaymentTypeLabel.Location = New System.Drawing.Point(12, 143)
        Me.lblPaymentTypeLabel.Name = "lblPaymentTypeLabel"
        Me.lblPaymentTypeLabel.Size = New System.Drawing.Size(75, 13)
        Me.lblPaymentTypeLabel.TabIndex = 3
        Me.lblPaymentTypeLabel.Text = "Payment Type"
        '
        'lblPaymentAmountLabel
        '
        Me.lblPaymentAmountLabel.AutoSize = True
        Me.lblPaymentAmountLabel.Location = New System.Drawing.Point(12, 170)
        Me.lblPaymentAmountLabel.Name = "lblPaymentAmountLabel"
        Me.lblPaymentAmountLabel.Size = New System.Drawing.Size(87, 13)
        Me.lblPaymentAmountLabel.TabIndex = 5
        Me.lblPaymentAmountLabel.Text = "Payment Amount"
        '
        'txtAcceptedBy
        '
        Me.txtAcceptedBy.Location = New System.Drawing.Point(105, 12)
        Me.txtAcceptedBy.MaxLength = 50
        Me.txtAcceptedBy.Name = "txtAcceptedBy"
        Me.txtAcceptedBy.Size = New System.Drawing.Size(230, 20)
        Me.txtAcceptedBy.TabIndex = 1
        '
        'pbSignature
        '
        Me.pbSignature.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbSignature.Location = New System.Drawing.Point(105, 38)
        Me.pbSignature.Name = "pbSignature"
        Me.pbSignature.Size = New System.Drawing.Size(230, 96)
        Me.pbSignature.TabIndex = 17
        Me.pbSignature.TabStop = False
        '
        'cmbPaymentType
        '
        Me.cmbPaymentType.FormattingEnabled = True
        Me.cmbPaymentType.Location = New System.Drawing.Point(105, 140)
        Me.cmbPaymentType.MaxLength = 20
        Me.cmbPaymentType.Name = "cmbPaymentType"
        Me.cmbPaymentType.Size = New System.Drawing.Size(230, 21)
        Me.cmbPaymentType.TabIndex = 4
        '
        'txtPaymentAmount
        '
        Me.txtPaymentAmount.Location = New System.Drawing.Point(105, 167)
        Me.txtPaymentAmount.Name = "txtPaymentAmount"
        Me.txtPaymentAmount.Size = New System.Drawing.Size(230, 20)
        Me.txtPaymentAmount.TabIndex = 6
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 193)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(323, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 7
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'frmPodDeliveryEdit
        '
        Me.AcceptButton = Me.butOK
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(347, 236)
        Me.Controls.Add(Me.txtPaymentAmount)
        Me.Controls.Add(Me.cmbPaymentType)
        Me.Controls.Add(Me.pbSignature)
        Me.Controls.Add(Me.txtAcceptedBy)
        Me.Controls.Add(Me.lblPaymentAmountLabel)
        Me.Controls.Add(Me.lblPaymentTypeLabel)
        Me.Controls.Add(Me.lblSignatureLabel)
        Me.Controls.Add(Me.lblAcceptedByLabel)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPodDeliveryEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delivery Edit"
        CType(Me.pbSignature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents UcHorizontalEtchBar1 As Existco.Controls.HorizontalEtchBar
    Friend WithEvents lblAcceptedByLabel As System.Windows.Forms.Label
    Friend WithEvents lblSignatureLabel As System.Windows.Forms.Label
    Friend WithEvents lblPaymentTypeLabel As System.Windows.Forms.Label
    Friend WithEvents lblPaymentAmountLabel As System.Windows.Forms.Label
    Friend WithEvents txtAcceptedBy As System.Windows.Forms.TextBox
    Friend WithEvents pbSignature As System.Windows.Forms.PictureBox
    Friend WithEvents cmbPaymentType As System.Windows.Forms.ComboBox
    Friend WithEvents txtPaymentAmount As System.Windows.Forms.TextBox
End Class

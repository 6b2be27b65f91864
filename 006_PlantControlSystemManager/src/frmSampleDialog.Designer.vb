<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSampleDialog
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
        Me.lblField1Label = New System.Windows.Forms.Label()
        Me.txtField1 = New System.Windows.Forms.TextBox()
        Me.lblField2Label = New System.Windows.Forms.Label()
        Me.txtField2 = New System.Windows.Forms.TextBox()
        Me.lblField3Label = New System.Windows.Forms.Label()
        Me.cmbField3 = New System.Windows.Forms.ComboBox()
        Me.UcHorizontalEtchBar1 = New Existco.Controls.HorizontalEtchBar()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblField1Label
        '
        Me.lblField1Label.AutoSize = True
        Me.lblField1Label.Location = New System.Drawing.Point(12, 15)
        Me.lblField1Label.Name = "lblField1Label"
        Me.lblField1Label.Size = New System.Drawing.Size(38, 13)
        Me.lblField1Label.TabIndex = 0
        Me.lblField1Label.Text = "Field1:"
        '
        'txtField1
        '
        Me.txtField1.Location = New System.Drawing.Point(56, 12)
        Me.txtField1.Name = "txtField1"
        Me.txtField1.Size = New System.Drawing.Size(258, 20)
        Me.txtField1.TabIndex = 1
        '
        'lblField2Label
        '
        Me.lblField2Label.AutoSize = True
        Me.lblField2Label.Location = New System.Drawing.Point(12, 41)
        Me.lblField2Label.Name = "lblField2Label"
        Me.lblField2Label.Size = New System.Drawing.Size(38, 13)
        Me.lblField2Label.TabIndex = 2
        Me.lblField2Label.Text = "Field2:"
        '
        'txtField2
        '
        Me.txtField2.Location = New System.Drawing.Point(56, 38)
        Me.txtField2.Name = "txtField2"
        Me.txtField2.Size = New System.Drawing.Size(258, 20)
        Me.txtField2.TabIndex = 3
        '
        'lblField3Label
        '
        Me.lblField3Label.AutoSize = True
        Me.lblField3Label.Location = New System.Drawing.Point(12, 67)
        Me.lblField3Label.Name = "lblField3Label"
        Me.lblField3Label.Size = New System.Drawing.Size(38, 13)
        Me.lblField3Label.TabIndex = 4
        Me.lblField3Label.Text = "Field3:"
        '
        'cmbField3
        '
        Me.cmbField3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbField3.FormattingEnabled = True
        Me.cmbField3.Items.AddRange(New Object() {"Value1", "Value2", "Value3"})
        Me.cmbField3.Location = New System.Drawing.Point(56, 64)
        Me.cmbField3.Name = "cmbField3"
        Me.cmbField3.Size = New System.Drawing.Size(258, 21)
        Me.cmbField3.TabIndex = 5
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 91)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(302, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 6
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Location = New System.Drawing.Point(158, 99)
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
        Me.butCancel.Location = New System.Drawing.Point(239, 99)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 8
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'frmSampleDialog
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(326, 134)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.Controls.Add(Me.cmbField3)
        Me.Controls.Add(Me.lblField3Label)
        Me.Controls.Add(Me.txtField2)
        Me.Controls.Add(Me.lblField2Label)
        Me.Controls.Add(Me.txtField1)
        Me.Controls.Add(Me.lblField1Label)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSampleDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sample Dialog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblField1Label As System.Windows.Forms.Label
    Friend WithEvents txtField1 As System.Windows.Forms.TextBox
    Friend WithEvents lblField2Label As System.Windows.Forms.Label
    Friend WithEvents txtField2 As System.Windows.Forms.TextBox
    Friend WithEvents lblField3Label As System.Windows.Forms.Label
    Friend WithEvents cmbField3 As System.Windows.Forms.ComboBox
    Friend WithEvents UcHorizontalEtchBar1 As Existco.Controls.HorizontalEtchBar
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
End Class

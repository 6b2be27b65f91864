<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosAddEditAdvert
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
        Me.lblFileNameLabel = New System.Windows.Forms.Label
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.lblFrequencyLabel = New System.Windows.Forms.Label
        Me.lblLengthLabel = New System.Windows.Forms.Label
        Me.UcHorizontalEtchBar1 = New Existco.Controls.HorizontalEtchBar
        Me.butOK = New System.Windows.Forms.Button
        Me.butCancel = New System.Windows.Forms.Button
        Me.chkEnabled = New System.Windows.Forms.CheckBox
        Me.dtpLength = New System.Windows.Forms.DateTimePicker
        Me.nudFrequency = New System.Windows.Forms.NumericUpDown
        CType(Me.nudFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFileNameLabel
        '
        Me.lblFileNameLabel.AutoSize = True
        Me.lblFileNameLabel.Location = New System.Drawing.Point(12, 15)
        Me.lblFileNameLabel.Name = "lblFileNameLabel"
        Me.lblFileNameLabel.Size = New System.Drawing.Size(57, 13)
        Me.lblFileNameLabel.TabIndex = 0
        Me.lblFileNameLabel.Text = "File Name:"
        '
        'txtFileName
        '
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.Location = New System.Drawing.Point(78, 12)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(236, 20)
        Me.txtFileName.TabIndex = 1
        '
        'lblFrequencyLabel
        '
        Me.lblFrequencyLabel.AutoSize = True
        Me.lblFrequencyLabel.Location = New System.Drawing.Point(12, 41)
        Me.lblFrequencyLabel.Name = "lblFrequencyLabel"
        Me.lblFrequencyLabel.Size = New System.Drawing.Size(60, 13)
        Me.lblFrequencyLabel.TabIndex = 2
        Me.lblFrequencyLabel.Text = "Frequency:"
        '
        'lblLengthLabel
        '
        Me.lblLengthLabel.AutoSize = True
        Me.lblLengthLabel.Location = New System.Drawing.Point(12, 67)
        Me.lblLengthLabel.Name = "lblLengthLabel"
        Me.lblLengthLabel.Size = New System.Drawing.Size(43, 13)
        Me.lblLengthLabel.TabIndex = 4
        Me.lblLengthLabel.Text = "Length:"
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 113)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(302, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 6
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Location = New System.Drawing.Point(158, 121)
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
        Me.butCancel.Location = New System.Drawing.Point(239, 121)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 8
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'chkEnabled
        '
        Me.chkEnabled.AutoSize = True
        Me.chkEnabled.Location = New System.Drawing.Point(78, 90)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Size = New System.Drawing.Size(65, 17)
        Me.chkEnabled.TabIndex = 9
        Me.chkEnabled.Text = "Enabled"
        Me.chkEnabled.UseVisualStyleBackColor = True
        '
        'dtpLength
        '
        Me.dtpLength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpLength.CustomFormat = "HH:mm:ss"
        Me.dtpLength.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpLength.Location = New System.Drawing.Point(78, 64)
        Me.dtpLength.Name = "dtpLength"
        Me.dtpLength.ShowUpDown = True
        Me.dtpLength.Size = New System.Drawing.Size(236, 20)
        Me.dtpLength.TabIndex = 10
        '
        'nudFrequency
        '
        Me.nudFrequency.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudFrequency.DecimalPlaces = 2
        Me.nudFrequency.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudFrequency.Location = New System.Drawing.Point(78, 38)
        Me.nudFrequency.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFrequency.Name = "nudFrequency"
        Me.nudFrequency.Size = New System.Drawing.Size(236, 20)
        Me.nudFrequency.TabIndex = 11
        '
        'frmPosAddEditAdvert
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(326, 156)
        Me.Controls.Add(Me.nudFrequency)
        Me.Controls.Add(Me.dtpLength)
        Me.Controls.Add(Me.chkEnabled)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.Controls.Add(Me.lblLengthLabel)
        Me.Controls.Add(Me.lblFrequencyLabel)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.lblFileNameLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPosAddEditAdvert"
        Me.Text = "Add/Edit Advert"
        CType(Me.nudFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFileNameLabel As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents lblFrequencyLabel As System.Windows.Forms.Label
    Friend WithEvents lblLengthLabel As System.Windows.Forms.Label
    Friend WithEvents UcHorizontalEtchBar1 As Existco.Controls.HorizontalEtchBar
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents chkEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents dtpLength As System.Windows.Forms.DateTimePicker
    Friend WithEvents nudFrequency As System.Windows.Forms.NumericUpDown
End Class

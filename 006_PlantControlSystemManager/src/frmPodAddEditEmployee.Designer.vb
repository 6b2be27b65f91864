<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPodAddEditEmployee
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
        Me.lblFirstNameLabel = New System.Windows.Forms.Label
        Me.txtFirstName = New System.Windows.Forms.TextBox
        Me.lblPositionLabel = New System.Windows.Forms.Label
        Me.cmbPosition = New System.Windows.Forms.ComboBox
        Me.UcHorizontalEtchBar1 = New Valtatia.Controls.HorizontalEtchBar
        Me.butOK = New System.Windows.Forms.Button
        Me.butCancel = New System.Windows.Forms.Button
        Me.txtLastName = New System.Windows.Forms.TextBox
        Me.lblLastNameLabel = New System.Windows.Forms.Label
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.lblPhoneLabel = New System.Windows.Forms.Label
        Me.txtDomainUser = New System.Windows.Forms.TextBox
        Me.lblDomainUserLabel = New System.Windows.Forms.Label
        Me.lblMasterLabel = New System.Windows.Forms.Label
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.lblNotesLabel = New System.Windows.Forms.Label
        Me.chkMaster = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'lblFirstNameLabel
        '
        Me.lblFirstNameLabel.AutoSize = True
        Me.lblFirstNameLabel.Location = New System.Drawing.Point(12, 15)
        Me.lblFirstNameLabel.Name = "lblFirstNameLabel"
        Me.lblFirstNameLabel.Size = New System.Drawing.Size(60, 13)
        Me.lblFirstNameLabel.TabIndex = 0
        Me.lblFirstNameLabel.Text = "First Name:"
        '
        'txtFirstName
        '
        Me.txtFirstName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFirstName.Location = New System.Drawing.Point(89, 12)
        Me.txtFirstName.MaxLength = 50
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(289, 20)
        Me.txtFirstName.TabIndex = 1
        '
        'lblPositionLabel
        '
        Me.lblPositionLabel.AutoSize = True
        Me.lblPositionLabel.Location = New System.Drawing.Point(12, 93)
        Me.lblPositionLabel.Name = "lblPositionLabel"
        Me.lblPositionLabel.Size = New System.Drawing.Size(47, 13)
        Me.lblPositionLabel.TabIndex = 6
        Me.lblPositionLabel.Text = "Position:"
        '
        'cmbPosition
        '
        Me.cmbPosition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPosition.FormattingEnabled = True
        Me.cmbPosition.Items.AddRange(New Object() {"Value1", "Value2", "Value3"})
        Me.cmbPosition.Location = New System.Drawing.Point(89, 90)
        Me.cmbPosition.Name = "cmbPosition"
        Me.cmbPosition.Size = New System.Drawing.Size(289, 21)
        Me.cmbPosition.TabIndex = 7
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 293)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(366, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 14
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Location = New System.Drawing.Point(222, 301)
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
        Me.butCancel.Location = New System.Drawing.Point(303, 301)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 16
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'txtLastName
        '
        Me.txtLastName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLastName.Location = New System.Drawing.Point(89, 38)
        Me.txtLastName.MaxLength = 50
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(289, 20)
        Me.txtLastName.TabIndex = 3
        '
        'lblLastNameLabel
        '
        Me.lblLastNameLabel.AutoSize = True
        Me.lblLastNameLabel.Location = New System.Drawing.Point(12, 41)
        Me.lblLastNameLabel.Name = "lblLastNameLabel"
        Me.lblLastNameLabel.Size = New System.Drawing.Size(61, 13)
        Me.lblLastNameLabel.TabIndex = 2
        Me.lblLastNameLabel.Text = "Last Name:"
        '
        'txtPhone
        '
        Me.txtPhone.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPhone.Location = New System.Drawing.Point(89, 64)
        Me.txtPhone.MaxLength = 15
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(289, 20)
        Me.txtPhone.TabIndex = 5
        '
        'lblPhoneLabel
        '
        Me.lblPhoneLabel.AutoSize = True
        Me.lblPhoneLabel.Location = New System.Drawing.Point(12, 67)
        Me.lblPhoneLabel.Name = "lblPhoneLabel"
        Me.lblPhoneLabel.Size = New System.Drawing.Size(41, 13)
        Me.lblPhoneLabel.TabIndex = 4
        Me.lblPhoneLabel.Text = "Phone:"
        '
        'txtDomainUser
        '
        Me.txtDomainUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDomainUser.Location = New System.Drawing.Point(89, 117)
        Me.txtDomainUser.MaxLength = 850
        Me.txtDomainUser.Name = "txtDomainUser"
        Me.txtDomainUser.Size = New System.Drawing.Size(289, 20)
        Me.txtDomainUser.TabIndex = 9
        '
        'lblDomainUserLabel
        '
        Me.lblDomainUserLabel.AutoSize = True
        Me.lblDomainUserLabel.Location = New System.Drawing.Point(12, 120)
        Me.lblDomainUserLabel.Name = "lblDomainUserLabel"
        Me.lblDomainUserLabel.Size = New System.Drawing.Size(71, 13)
        Me.lblDomainUserLabel.TabIndex = 8
        Me.lblDomainUserLabel.Text = "Domain User:"
        '
        'lblMasterLabel
        '
        Me.lblMasterLabel.AutoSize = True
        Me.lblMasterLabel.Location = New System.Drawing.Point(12, 146)
        Me.lblMasterLabel.Name = "lblMasterLabel"
        Me.lblMasterLabel.Size = New System.Drawing.Size(42, 13)
        Me.lblMasterLabel.TabIndex = 10
        Me.lblMasterLabel.Text = "Master:"
        '
        'txtNotes
        '
        Me.txtNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Location = New System.Drawing.Point(89, 169)
        Me.txtNotes.MaxLength = 250
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(289, 118)
        Me.txtNotes.TabIndex = 13
        '
        'lblNotesLabel
        '
        Me.lblNotesLabel.AutoSize = True
        Me.lblNotesLabel.Location = New System.Drawing.Point(12, 172)
        Me.lblNotesLabel.Name = "lblNotesLabel"
        Me.lblNotesLabel.Size = New System.Drawing.Size(38, 13)
        Me.lblNotesLabel.TabIndex = 12
        Me.lblNotesLabel.Text = "Notes:"
        '
        'chkMaster
        '
        Me.chkMaster.AutoSize = True
        Me.chkMaster.Location = New System.Drawing.Point(89, 146)
        Me.chkMaster.Name = "chkMaster"
        Me.chkMaster.Size = New System.Drawing.Size(15, 14)
        Me.chkMaster.TabIndex = 11
        Me.chkMaster.UseVisualStyleBackColor = True
        '
        'frmPodAddEditEmployee
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(390, 336)
        Me.Controls.Add(Me.chkMaster)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.lblNotesLabel)
        Me.Controls.Add(Me.lblMasterLabel)
        Me.Controls.Add(Me.txtDomainUser)
        Me.Controls.Add(Me.lblDomainUserLabel)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.lblPhoneLabel)
        Me.Controls.Add(Me.txtLastName)
        Me.Controls.Add(Me.lblLastNameLabel)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.Controls.Add(Me.cmbPosition)
        Me.Controls.Add(Me.lblPositionLabel)
        Me.Controls.Add(Me.txtFirstName)
        Me.Controls.Add(Me.lblFirstNameLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPodAddEditEmployee"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add/Edit Employee"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFirstNameLabel As System.Windows.Forms.Label
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents lblPositionLabel As System.Windows.Forms.Label
    Friend WithEvents cmbPosition As System.Windows.Forms.ComboBox
    Friend WithEvents UcHorizontalEtchBar1 As Valtatia.Controls.HorizontalEtchBar
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents lblLastNameLabel As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblPhoneLabel As System.Windows.Forms.Label
    Friend WithEvents txtDomainUser As System.Windows.Forms.TextBox
    Friend WithEvents lblDomainUserLabel As System.Windows.Forms.Label
    Friend WithEvents lblMasterLabel As System.Windows.Forms.Label
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblNotesLabel As System.Windows.Forms.Label
    Friend WithEvents chkMaster As System.Windows.Forms.CheckBox
End Class

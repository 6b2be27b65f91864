<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigDatabase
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
		Me.cmbPcsServer = New System.Windows.Forms.ComboBox
		Me.lblPcsServerLabel = New System.Windows.Forms.Label
		Me.lblPcsPasswordLabel = New System.Windows.Forms.Label
		Me.lblPcsUsernameLabel = New System.Windows.Forms.Label
		Me.cmbPcsDatastore = New System.Windows.Forms.ComboBox
		Me.butPcsTest = New System.Windows.Forms.Button
		Me.lblPcsDatastoreLabel = New System.Windows.Forms.Label
		Me.txtPcsUsername = New System.Windows.Forms.TextBox
		Me.txtPcsPassword = New System.Windows.Forms.TextBox
		Me.butOk = New System.Windows.Forms.Button
		Me.butCancel = New System.Windows.Forms.Button
		Me.tcDatabase = New System.Windows.Forms.TabControl
		Me.tpPCS = New System.Windows.Forms.TabPage
		Me.lblPcsAuthenticationLabel = New System.Windows.Forms.Label
		Me.cmbPcsAuthentication = New System.Windows.Forms.ComboBox
		Me.tpRALBETO = New System.Windows.Forms.TabPage
		Me.lblRalbetoAuthenticationLabel = New System.Windows.Forms.Label
		Me.cmbRalbetoAuthentication = New System.Windows.Forms.ComboBox
		Me.cmbRalbetoServer = New System.Windows.Forms.ComboBox
		Me.txtRalbetoPassword = New System.Windows.Forms.TextBox
		Me.txtRalbetoUsername = New System.Windows.Forms.TextBox
		Me.lblRalbetoDatastoreLabel = New System.Windows.Forms.Label
		Me.cmbRalbetoDatastore = New System.Windows.Forms.ComboBox
		Me.lblRalbetoServerLabel = New System.Windows.Forms.Label
		Me.lblRalbetoUsernameLabel = New System.Windows.Forms.Label
		Me.lblRalbetoPasswordLabel = New System.Windows.Forms.Label
		Me.butRalbetoTest = New System.Windows.Forms.Button
		Me.lbProfiles = New System.Windows.Forms.ListBox
		Me.scContainer = New System.Windows.Forms.SplitContainer
		Me.butDuplicate = New System.Windows.Forms.Button
		Me.butProfileDelete = New System.Windows.Forms.Button
		Me.butProfileAdd = New System.Windows.Forms.Button
		Me.txtProfile = New System.Windows.Forms.TextBox
		Me.lblProfileLabel = New System.Windows.Forms.Label
		Me.UcHorizontalEtchBar1 = New Existco.Controls.HorizontalEtchBar
		Me.tcDatabase.SuspendLayout()
		Me.tpPCS.SuspendLayout()
		Me.tpRALBETO.SuspendLayout()
		CType(Me.scContainer, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.scContainer.Panel1.SuspendLayout()
		Me.scContainer.Panel2.SuspendLayout()
		Me.scContainer.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmbPcsServer
		'
		Me.cmbPcsServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbPcsServer.FormattingEnabled = True
		Me.cmbPcsServer.Location = New System.Drawing.Point(90, 6)
		Me.cmbPcsServer.Name = "cmbPcsServer"
		Me.cmbPcsServer.Size = New System.Drawing.Size(429, 21)
		Me.cmbPcsServer.TabIndex = 1
		'
		'lblPcsServerLabel
		'
		Me.lblPcsServerLabel.AutoSize = True
		Me.lblPcsServerLabel.Location = New System.Drawing.Point(6, 9)
		Me.lblPcsServerLabel.Name = "lblPcsServerLabel"
		Me.lblPcsServerLabel.Size = New System.Drawing.Size(70, 13)
		Me.lblPcsServerLabel.TabIndex = 0
		Me.lblPcsServerLabel.Text = "Server name:"
		'
		'lblPcsPasswordLabel
		'
		Me.lblPcsPasswordLabel.AutoSize = True
		Me.lblPcsPasswordLabel.Location = New System.Drawing.Point(21, 89)
		Me.lblPcsPasswordLabel.Name = "lblPcsPasswordLabel"
		Me.lblPcsPasswordLabel.Size = New System.Drawing.Size(56, 13)
		Me.lblPcsPasswordLabel.TabIndex = 6
		Me.lblPcsPasswordLabel.Text = "Password:"
		'
		'lblPcsUsernameLabel
		'
		Me.lblPcsUsernameLabel.AutoSize = True
		Me.lblPcsUsernameLabel.Location = New System.Drawing.Point(21, 63)
		Me.lblPcsUsernameLabel.Name = "lblPcsUsernameLabel"
		Me.lblPcsUsernameLabel.Size = New System.Drawing.Size(36, 13)
		Me.lblPcsUsernameLabel.TabIndex = 4
		Me.lblPcsUsernameLabel.Text = "Login:"
		'
		'cmbPcsDatastore
		'
		Me.cmbPcsDatastore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbPcsDatastore.FormattingEnabled = True
		Me.cmbPcsDatastore.Location = New System.Drawing.Point(90, 112)
		Me.cmbPcsDatastore.Name = "cmbPcsDatastore"
		Me.cmbPcsDatastore.Size = New System.Drawing.Size(429, 21)
		Me.cmbPcsDatastore.TabIndex = 9
		'
		'butPcsTest
		'
		Me.butPcsTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.butPcsTest.Location = New System.Drawing.Point(406, 139)
		Me.butPcsTest.Name = "butPcsTest"
		Me.butPcsTest.Size = New System.Drawing.Size(113, 23)
		Me.butPcsTest.TabIndex = 10
		Me.butPcsTest.Text = "&Test Connection"
		Me.butPcsTest.UseVisualStyleBackColor = True
		'
		'lblPcsDatastoreLabel
		'
		Me.lblPcsDatastoreLabel.AutoSize = True
		Me.lblPcsDatastoreLabel.Location = New System.Drawing.Point(6, 115)
		Me.lblPcsDatastoreLabel.Name = "lblPcsDatastoreLabel"
		Me.lblPcsDatastoreLabel.Size = New System.Drawing.Size(56, 13)
		Me.lblPcsDatastoreLabel.TabIndex = 8
		Me.lblPcsDatastoreLabel.Text = "Datastore:"
		'
		'txtPcsUsername
		'
		Me.txtPcsUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtPcsUsername.Location = New System.Drawing.Point(105, 60)
		Me.txtPcsUsername.Name = "txtPcsUsername"
		Me.txtPcsUsername.Size = New System.Drawing.Size(414, 20)
		Me.txtPcsUsername.TabIndex = 5
		'
		'txtPcsPassword
		'
		Me.txtPcsPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtPcsPassword.Location = New System.Drawing.Point(105, 86)
		Me.txtPcsPassword.Name = "txtPcsPassword"
		Me.txtPcsPassword.Size = New System.Drawing.Size(414, 20)
		Me.txtPcsPassword.TabIndex = 7
		Me.txtPcsPassword.UseSystemPasswordChar = True
		'
		'butOk
		'
		Me.butOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.butOk.Location = New System.Drawing.Point(572, 249)
		Me.butOk.Name = "butOk"
		Me.butOk.Size = New System.Drawing.Size(75, 23)
		Me.butOk.TabIndex = 2
		Me.butOk.Text = "&OK"
		Me.butOk.UseVisualStyleBackColor = True
		'
		'butCancel
		'
		Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.butCancel.Location = New System.Drawing.Point(653, 249)
		Me.butCancel.Name = "butCancel"
		Me.butCancel.Size = New System.Drawing.Size(75, 23)
		Me.butCancel.TabIndex = 3
		Me.butCancel.Text = "&Cancel"
		Me.butCancel.UseVisualStyleBackColor = True
		'
		'tcDatabase
		'
		Me.tcDatabase.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.tcDatabase.Controls.Add(Me.tpPCS)
		Me.tcDatabase.Controls.Add(Me.tpRALBETO)
		Me.tcDatabase.Enabled = False
		Me.tcDatabase.Location = New System.Drawing.Point(0, 29)
		Me.tcDatabase.Name = "tcDatabase"
		Me.tcDatabase.SelectedIndex = 0
		Me.tcDatabase.Size = New System.Drawing.Size(533, 194)
		Me.tcDatabase.TabIndex = 0
		'
		'tpPCS
		'
		Me.tpPCS.Controls.Add(Me.lblPcsAuthenticationLabel)
		Me.tpPCS.Controls.Add(Me.cmbPcsAuthentication)
		Me.tpPCS.Controls.Add(Me.cmbPcsServer)
		Me.tpPCS.Controls.Add(Me.txtPcsPassword)
		Me.tpPCS.Controls.Add(Me.txtPcsUsername)
		Me.tpPCS.Controls.Add(Me.lblPcsDatastoreLabel)
		Me.tpPCS.Controls.Add(Me.butPcsTest)
		Me.tpPCS.Controls.Add(Me.cmbPcsDatastore)
		Me.tpPCS.Controls.Add(Me.lblPcsServerLabel)
		Me.tpPCS.Controls.Add(Me.lblPcsUsernameLabel)
		Me.tpPCS.Controls.Add(Me.lblPcsPasswordLabel)
		Me.tpPCS.Location = New System.Drawing.Point(4, 22)
		Me.tpPCS.Name = "tpPCS"
		Me.tpPCS.Padding = New System.Windows.Forms.Padding(3)
		Me.tpPCS.Size = New System.Drawing.Size(525, 168)
		Me.tpPCS.TabIndex = 0
		Me.tpPCS.Text = "Plant Control System"
		Me.tpPCS.UseVisualStyleBackColor = True
		'
		'lblPcsAuthenticationLabel
		'
		Me.lblPcsAuthenticationLabel.AutoSize = True
		Me.lblPcsAuthenticationLabel.Location = New System.Drawing.Point(6, 36)
		Me.lblPcsAuthenticationLabel.Name = "lblPcsAuthenticationLabel"
		Me.lblPcsAuthenticationLabel.Size = New System.Drawing.Size(78, 13)
		Me.lblPcsAuthenticationLabel.TabIndex = 2
		Me.lblPcsAuthenticationLabel.Text = "Authentication:"
		'
		'cmbPcsAuthentication
		'
		Me.cmbPcsAuthentication.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbPcsAuthentication.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPcsAuthentication.FormattingEnabled = True
		Me.cmbPcsAuthentication.Items.AddRange(New Object() {"Windows Authentication", "SQL Server Authentication"})
		Me.cmbPcsAuthentication.Location = New System.Drawing.Point(90, 33)
		Me.cmbPcsAuthentication.Name = "cmbPcsAuthentication"
		Me.cmbPcsAuthentication.Size = New System.Drawing.Size(429, 21)
		Me.cmbPcsAuthentication.TabIndex = 3
		'
		'tpRALBETO
		'
		Me.tpRALBETO.Controls.Add(Me.lblRalbetoAuthenticationLabel)
		Me.tpRALBETO.Controls.Add(Me.cmbRalbetoAuthentication)
		Me.tpRALBETO.Controls.Add(Me.cmbRalbetoServer)
		Me.tpRALBETO.Controls.Add(Me.txtRalbetoPassword)
		Me.tpRALBETO.Controls.Add(Me.txtRalbetoUsername)
		Me.tpRALBETO.Controls.Add(Me.lblRalbetoDatastoreLabel)
		Me.tpRALBETO.Controls.Add(Me.cmbRalbetoDatastore)
		Me.tpRALBETO.Controls.Add(Me.lblRalbetoServerLabel)
		Me.tpRALBETO.Controls.Add(Me.lblRalbetoUsernameLabel)
		Me.tpRALBETO.Controls.Add(Me.lblRalbetoPasswordLabel)
		Me.tpRALBETO.Controls.Add(Me.butRalbetoTest)
		Me.tpRALBETO.Location = New System.Drawing.Point(4, 22)
		Me.tpRALBETO.Name = "tpRALBETO"
		Me.tpRALBETO.Padding = New System.Windows.Forms.Padding(3)
		Me.tpRALBETO.Size = New System.Drawing.Size(525, 168)
		Me.tpRALBETO.TabIndex = 1
		Me.tpRALBETO.Text = "Sales Management System"
		Me.tpRALBETO.UseVisualStyleBackColor = True
		'
		'lblRalbetoAuthenticationLabel
		'
		Me.lblRalbetoAuthenticationLabel.AutoSize = True
		Me.lblRalbetoAuthenticationLabel.Location = New System.Drawing.Point(6, 36)
		Me.lblRalbetoAuthenticationLabel.Name = "lblRalbetoAuthenticationLabel"
		Me.lblRalbetoAuthenticationLabel.Size = New System.Drawing.Size(78, 13)
		Me.lblRalbetoAuthenticationLabel.TabIndex = 2
		Me.lblRalbetoAuthenticationLabel.Text = "Authentication:"
		'
		'cmbRalbetoAuthentication
		'
		Me.cmbRalbetoAuthentication.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbRalbetoAuthentication.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbRalbetoAuthentication.FormattingEnabled = True
		Me.cmbRalbetoAuthentication.Items.AddRange(New Object() {"Windows Authentication", "SQL Server Authentication"})
		Me.cmbRalbetoAuthentication.Location = New System.Drawing.Point(90, 33)
		Me.cmbRalbetoAuthentication.Name = "cmbRalbetoAuthentication"
		Me.cmbRalbetoAuthentication.Size = New System.Drawing.Size(429, 21)
		Me.cmbRalbetoAuthentication.TabIndex = 3
		'
		'cmbRalbetoServer
		'
		Me.cmbRalbetoServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbRalbetoServer.FormattingEnabled = True
		Me.cmbRalbetoServer.Location = New System.Drawing.Point(90, 6)
		Me.cmbRalbetoServer.Name = "cmbRalbetoServer"
		Me.cmbRalbetoServer.Size = New System.Drawing.Size(429, 21)
		Me.cmbRalbetoServer.TabIndex = 1
		'
		'txtRalbetoPassword
		'
		Me.txtRalbetoPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtRalbetoPassword.Location = New System.Drawing.Point(105, 86)
		Me.txtRalbetoPassword.Name = "txtRalbetoPassword"
		Me.txtRalbetoPassword.Size = New System.Drawing.Size(414, 20)
		Me.txtRalbetoPassword.TabIndex = 7
		Me.txtRalbetoPassword.UseSystemPasswordChar = True
		'
		'txtRalbetoUsername
		'
		Me.txtRalbetoUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtRalbetoUsername.Location = New System.Drawing.Point(105, 60)
		Me.txtRalbetoUsername.Name = "txtRalbetoUsername"
		Me.txtRalbetoUsername.Size = New System.Drawing.Size(414, 20)
		Me.txtRalbetoUsername.TabIndex = 5
		'
		'lblRalbetoDatastoreLabel
		'
		Me.lblRalbetoDatastoreLabel.AutoSize = True
		Me.lblRalbetoDatastoreLabel.Location = New System.Drawing.Point(6, 115)
		Me.lblRalbetoDatastoreLabel.Name = "lblRalbetoDatastoreLabel"
		Me.lblRalbetoDatastoreLabel.Size = New System.Drawing.Size(56, 13)
		Me.lblRalbetoDatastoreLabel.TabIndex = 8
		Me.lblRalbetoDatastoreLabel.Text = "Datastore:"
		'
		'cmbRalbetoDatastore
		'
		Me.cmbRalbetoDatastore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbRalbetoDatastore.FormattingEnabled = True
		Me.cmbRalbetoDatastore.Location = New System.Drawing.Point(90, 112)
		Me.cmbRalbetoDatastore.Name = "cmbRalbetoDatastore"
		Me.cmbRalbetoDatastore.Size = New System.Drawing.Size(429, 21)
		Me.cmbRalbetoDatastore.TabIndex = 9
		'
		'lblRalbetoServerLabel
		'
		Me.lblRalbetoServerLabel.AutoSize = True
		Me.lblRalbetoServerLabel.Location = New System.Drawing.Point(6, 9)
		Me.lblRalbetoServerLabel.Name = "lblRalbetoServerLabel"
		Me.lblRalbetoServerLabel.Size = New System.Drawing.Size(70, 13)
		Me.lblRalbetoServerLabel.TabIndex = 0
		Me.lblRalbetoServerLabel.Text = "Server name:"
		'
		'lblRalbetoUsernameLabel
		'
		Me.lblRalbetoUsernameLabel.AutoSize = True
		Me.lblRalbetoUsernameLabel.Location = New System.Drawing.Point(21, 63)
		Me.lblRalbetoUsernameLabel.Name = "lblRalbetoUsernameLabel"
		Me.lblRalbetoUsernameLabel.Size = New System.Drawing.Size(36, 13)
		Me.lblRalbetoUsernameLabel.TabIndex = 4
		Me.lblRalbetoUsernameLabel.Text = "Login:"
		'
		'lblRalbetoPasswordLabel
		'
		Me.lblRalbetoPasswordLabel.AutoSize = True
		Me.lblRalbetoPasswordLabel.Location = New System.Drawing.Point(21, 89)
		Me.lblRalbetoPasswordLabel.Name = "lblRalbetoPasswordLabel"
		Me.lblRalbetoPasswordLabel.Size = New System.Drawing.Size(56, 13)
		Me.lblRalbetoPasswordLabel.TabIndex = 6
		Me.lblRalbetoPasswordLabel.Text = "Password:"
		'
		'butRalbetoTest
		'
		Me.butRalbetoTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.butRalbetoTest.Location = New System.Drawing.Point(406, 139)
		Me.butRalbetoTest.Name = "butRalbetoTest"
		Me.butRalbetoTest.Size = New System.Drawing.Size(113, 23)
		Me.butRalbetoTest.TabIndex = 10
		Me.butRalbetoTest.Text = "&Test Connection"
		Me.butRalbetoTest.UseVisualStyleBackColor = True
		'
		'lbProfiles
		'
		Me.lbProfiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lbProfiles.FormattingEnabled = True
		Me.lbProfiles.IntegralHeight = False
		Me.lbProfiles.Location = New System.Drawing.Point(0, 0)
		Me.lbProfiles.Name = "lbProfiles"
		Me.lbProfiles.ScrollAlwaysVisible = True
		Me.lbProfiles.Size = New System.Drawing.Size(179, 193)
		Me.lbProfiles.TabIndex = 4
		'
		'scContainer
		'
		Me.scContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.scContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
		Me.scContainer.Location = New System.Drawing.Point(12, 12)
		Me.scContainer.Name = "scContainer"
		'
		'scContainer.Panel1
		'
		Me.scContainer.Panel1.Controls.Add(Me.butDuplicate)
		Me.scContainer.Panel1.Controls.Add(Me.butProfileDelete)
		Me.scContainer.Panel1.Controls.Add(Me.butProfileAdd)
		Me.scContainer.Panel1.Controls.Add(Me.lbProfiles)
		'
		'scContainer.Panel2
		'
		Me.scContainer.Panel2.Controls.Add(Me.txtProfile)
		Me.scContainer.Panel2.Controls.Add(Me.lblProfileLabel)
		Me.scContainer.Panel2.Controls.Add(Me.tcDatabase)
		Me.scContainer.Size = New System.Drawing.Size(716, 223)
		Me.scContainer.SplitterDistance = 179
		Me.scContainer.TabIndex = 5
		'
		'butDuplicate
		'
		Me.butDuplicate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.butDuplicate.Enabled = False
		Me.butDuplicate.Image = Global.PlantControlSystemManager.My.Resources.Resources.Copy16
		Me.butDuplicate.Location = New System.Drawing.Point(60, 199)
		Me.butDuplicate.Name = "butDuplicate"
		Me.butDuplicate.Size = New System.Drawing.Size(24, 24)
		Me.butDuplicate.TabIndex = 8
		Me.butDuplicate.UseVisualStyleBackColor = True
		'
		'butProfileDelete
		'
		Me.butProfileDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.butProfileDelete.Enabled = False
		Me.butProfileDelete.Image = Global.PlantControlSystemManager.My.Resources.Resources.Delete16
		Me.butProfileDelete.Location = New System.Drawing.Point(30, 199)
		Me.butProfileDelete.Name = "butProfileDelete"
		Me.butProfileDelete.Size = New System.Drawing.Size(24, 24)
		Me.butProfileDelete.TabIndex = 7
		Me.butProfileDelete.UseVisualStyleBackColor = True
		'
		'butProfileAdd
		'
		Me.butProfileAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.butProfileAdd.Image = Global.PlantControlSystemManager.My.Resources.Resources.Add16
		Me.butProfileAdd.Location = New System.Drawing.Point(0, 199)
		Me.butProfileAdd.Name = "butProfileAdd"
		Me.butProfileAdd.Size = New System.Drawing.Size(24, 24)
		Me.butProfileAdd.TabIndex = 6
		Me.butProfileAdd.UseVisualStyleBackColor = True
		'
		'txtProfile
		'
		Me.txtProfile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtProfile.Enabled = False
		Me.txtProfile.Location = New System.Drawing.Point(48, 3)
		Me.txtProfile.Name = "txtProfile"
		Me.txtProfile.Size = New System.Drawing.Size(482, 20)
		Me.txtProfile.TabIndex = 2
		'
		'lblProfileLabel
		'
		Me.lblProfileLabel.AutoSize = True
		Me.lblProfileLabel.Location = New System.Drawing.Point(3, 6)
		Me.lblProfileLabel.Name = "lblProfileLabel"
		Me.lblProfileLabel.Size = New System.Drawing.Size(39, 13)
		Me.lblProfileLabel.TabIndex = 1
		Me.lblProfileLabel.Text = "Profile:"
		'
		'UcHorizontalEtchBar1
		'
		Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 241)
		Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
		Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(716, 2)
		Me.UcHorizontalEtchBar1.TabIndex = 1
		Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
		'
		'frmConfigDatabase
		'
		Me.AcceptButton = Me.butOk
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.butCancel
		Me.ClientSize = New System.Drawing.Size(740, 284)
		Me.Controls.Add(Me.scContainer)
		Me.Controls.Add(Me.UcHorizontalEtchBar1)
		Me.Controls.Add(Me.butOk)
		Me.Controls.Add(Me.butCancel)
		Me.Name = "frmConfigDatabase"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Config Database"
		Me.tcDatabase.ResumeLayout(False)
		Me.tpPCS.ResumeLayout(False)
		Me.tpPCS.PerformLayout()
		Me.tpRALBETO.ResumeLayout(False)
		Me.tpRALBETO.PerformLayout()
		Me.scContainer.Panel1.ResumeLayout(False)
		Me.scContainer.Panel2.ResumeLayout(False)
		Me.scContainer.Panel2.PerformLayout()
		CType(Me.scContainer, System.ComponentModel.ISupportInitialize).EndInit()
		Me.scContainer.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents cmbPcsServer As System.Windows.Forms.ComboBox
	Friend WithEvents lblPcsServerLabel As System.Windows.Forms.Label
	Friend WithEvents lblPcsPasswordLabel As System.Windows.Forms.Label
	Friend WithEvents lblPcsUsernameLabel As System.Windows.Forms.Label
	Friend WithEvents cmbPcsDatastore As System.Windows.Forms.ComboBox
	Friend WithEvents butPcsTest As System.Windows.Forms.Button
	Friend WithEvents lblPcsDatastoreLabel As System.Windows.Forms.Label
	Friend WithEvents txtPcsUsername As System.Windows.Forms.TextBox
	Friend WithEvents txtPcsPassword As System.Windows.Forms.TextBox
	Friend WithEvents butOk As System.Windows.Forms.Button
	Friend WithEvents butCancel As System.Windows.Forms.Button
	Friend WithEvents UcHorizontalEtchBar1 As Existco.Controls.HorizontalEtchBar
	Friend WithEvents tcDatabase As System.Windows.Forms.TabControl
	Friend WithEvents tpPCS As System.Windows.Forms.TabPage
	Friend WithEvents tpRALBETO As System.Windows.Forms.TabPage
	Friend WithEvents butRalbetoTest As System.Windows.Forms.Button
	Friend WithEvents lblPcsAuthenticationLabel As System.Windows.Forms.Label
	Friend WithEvents cmbPcsAuthentication As System.Windows.Forms.ComboBox
	Friend WithEvents lblRalbetoAuthenticationLabel As System.Windows.Forms.Label
	Friend WithEvents cmbRalbetoAuthentication As System.Windows.Forms.ComboBox
	Friend WithEvents cmbRalbetoServer As System.Windows.Forms.ComboBox
	Friend WithEvents txtRalbetoPassword As System.Windows.Forms.TextBox
	Friend WithEvents txtRalbetoUsername As System.Windows.Forms.TextBox
	Friend WithEvents lblRalbetoDatastoreLabel As System.Windows.Forms.Label
	Friend WithEvents cmbRalbetoDatastore As System.Windows.Forms.ComboBox
	Friend WithEvents lblRalbetoServerLabel As System.Windows.Forms.Label
	Friend WithEvents lblRalbetoUsernameLabel As System.Windows.Forms.Label
	Friend WithEvents lblRalbetoPasswordLabel As System.Windows.Forms.Label
	Friend WithEvents lbProfiles As System.Windows.Forms.ListBox
	Friend WithEvents scContainer As System.Windows.Forms.SplitContainer
	Friend WithEvents butProfileAdd As System.Windows.Forms.Button
	Friend WithEvents butProfileDelete As System.Windows.Forms.Button
	Friend WithEvents txtProfile As System.Windows.Forms.TextBox
	Friend WithEvents lblProfileLabel As System.Windows.Forms.Label
	Friend WithEvents butDuplicate As System.Windows.Forms.Button

End Class

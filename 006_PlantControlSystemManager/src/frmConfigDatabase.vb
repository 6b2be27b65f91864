' Lets the user maintain a list of named connection profiles, each holding a PCS and a RALBETO SQL
' Server connection, and saves them to Settings when OK is pressed. On load the stored profiles
' are copied into a BindingList that drives the profile list box and, through data bindings, every
' server, authentication, credential and data store field. The two connection tabs share helper
' routines that enumerate network SQL Servers, list a server's databases and test a connection.
' Per-tab flags record whether those lists were already fetched, so the slow lookups run only when
' needed.
Imports System.ComponentModel
Imports System.Data.SqlClient

Public Class frmConfigDatabase
	''' <summary>
	''' Set once the server enumeration for the PCS tab succeeds, so it is not repeated on later
	''' drop-downs.
	''' </summary>
	Private m_blnPcsServersPopulated As Boolean = False
	''' <summary>
	''' Cleared whenever the PCS server text changes, forcing the database list to be fetched again
	''' on the next drop-down.
	''' </summary>
	Private m_blnPcsDatastoresValid As Boolean = False
	Private m_blnRalbetoServersPopulated As Boolean = False
	Private m_blnRalbetoDatastoresValid As Boolean = False

	Private m_cpLoadedProfile As clsConnectionProfile
	''' <summary>
	''' Holds new profile objects, not the ones in Settings, so until OK is pressed all edits touch
	''' only these objects.
	''' </summary>
	Private m_blBinding As BindingList(Of clsConnectionProfile)

#Region " Load "
	Private Sub frmConfigDatabase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			'// Setup binding
			m_blBinding = New BindingList(Of clsConnectionProfile)
			' Each stored profile is rebuilt from its name and two connection strings. An
			' exception stops the copy and the form carries on with the profiles added so far.
			For Each cp As clsConnectionProfile In Settings.ConnectionProfiles
				m_blBinding.Add(New clsConnectionProfile(cp.ProfileName, cp.PcsConnectionString, cp.RalbetoConnectionString))
			Next
		Catch ex As Exception
			Debugger.Break()
		End Try

		'// Set up databindings
		lbProfiles.DisplayMember = "ProfileName"
		' Binding the list box to the BindingList makes its selection drive the current item that
		' all other bound controls show and edit.
		lbProfiles.DataSource = m_blBinding

		txtProfile.DataBindings.Add("Text", m_blBinding, "ProfileName")

		' Mono cannot bind the nested Pcs./Ralbeto. members while the list is empty, so on a first run
		' they are bound when the first profile is added.
		If m_blBinding.Count > 0 Then BindConnectionFields()
	End Sub

	''' <summary>
	''' Binds each connection field to a nested property of the current profile. It must run only
	''' once, because adding a second binding for the same control property throws.
	''' </summary>
	Private Sub BindConnectionFields()
		cmbPcsServer.DataBindings.Add("Text", m_blBinding, "Pcs.Server")
		cmbPcsAuthentication.DataBindings.Add("SelectedIndex", m_blBinding, "Pcs.IntegratedSecurityInteger")
		txtPcsUsername.DataBindings.Add("Text", m_blBinding, "Pcs.Username")
		txtPcsPassword.DataBindings.Add("Text", m_blBinding, "Pcs.Password")
		cmbPcsDatastore.DataBindings.Add("Text", m_blBinding, "Pcs.DataStore")

		cmbRalbetoServer.DataBindings.Add("Text", m_blBinding, "Ralbeto.Server")
		cmbRalbetoAuthentication.DataBindings.Add("SelectedIndex", m_blBinding, "Ralbeto.IntegratedSecurityInteger")
		txtRalbetoUsername.DataBindings.Add("Text", m_blBinding, "Ralbeto.Username")
		txtRalbetoPassword.DataBindings.Add("Text", m_blBinding, "Ralbeto.Password")
		cmbRalbetoDatastore.DataBindings.Add("Text", m_blBinding, "Ralbeto.DataStore")
	End Sub
#End Region

#Region " Profile combobox and buttons "
	Private Sub lbProfiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbProfiles.SelectedIndexChanged
		' With no selection there is no current profile to edit, so the tabs, name box and
		' per-profile buttons are disabled.
		If lbProfiles.SelectedIndex >= 0 Then
			tcDatabase.Enabled = True
			txtProfile.Enabled = True
			butProfileDelete.Enabled = lbProfiles.SelectedIndex >= 0
			butDuplicate.Enabled = lbProfiles.SelectedIndex >= 0
		Else
			tcDatabase.Enabled = False
			txtProfile.Enabled = False
			butProfileDelete.Enabled = False
			butDuplicate.Enabled = False
		End If
	End Sub

	Private Sub butProfileAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butProfileAdd.Click
		Dim strProfile As String

		strProfile = InputBox("New profile name", "New Profile")
		If Not String.IsNullOrEmpty(strProfile) Then
			' A new profile starts with empty PCS and RALBETO connection strings. An empty or
			' cancelled input box adds nothing.
			m_blBinding.Add(New clsConnectionProfile(strProfile, "", ""))

			' Selecting the new last entry moves the binding position to it, so the fields show
			' the new profile.
			lbProfiles.SelectedIndex = m_blBinding.Count - 1
			' On a first run the list was empty at load, so the connection bindings were never
			' made. An existing binding on the server combo shows they are already in place.
			If cmbPcsServer.DataBindings.Count = 0 Then BindConnectionFields()

			tcDatabase.Enabled = True
			txtProfile.Enabled = True
			butProfileDelete.Enabled = True
			butDuplicate.Enabled = True
		End If
	End Sub

	Private Sub butProfileDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butProfileDelete.Click
		' The button is enabled only while something is selected, so the index here is not
		' negative.
		m_blBinding.RemoveAt(lbProfiles.SelectedIndex)
	End Sub

	Private Sub butDuplicate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butDuplicate.Click
		Dim strProfile As String

		strProfile = InputBox("New profile name", "Duplicate Profile")
		If Not String.IsNullOrEmpty(strProfile) Then
			' The copy gets the selected profile's PCS and RALBETO connection strings under the
			' new name.
			m_blBinding.Add(New clsConnectionProfile(strProfile, m_blBinding(lbProfiles.SelectedIndex).Pcs.ConnectionString, m_blBinding(lbProfiles.SelectedIndex).Ralbeto.ConnectionString))

			lbProfiles.SelectedIndex = m_blBinding.Count - 1

			tcDatabase.Enabled = True
			txtProfile.Enabled = True
			butProfileDelete.Enabled = True
			butDuplicate.Enabled = True
		End If
	End Sub

#End Region

#Region " OK & Cancel buttons "
	''' <summary>
	''' Replaces the stored profiles with the edited list's objects before saving.
	''' </summary>
	Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
		'// Transfer profiles from data biding list to settings
		Settings.ConnectionProfiles.Clear()
		For Each cp As clsConnectionProfile In m_blBinding
			Settings.ConnectionProfiles.Add(cp)
		Next

		'// Save settings
		Settings.SaveSettings()

		' Setting DialogResult on a modally shown form also closes it.
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub

#End Region

#Region " PCS connection related routines  "
	Private Sub cmbPcsServer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPcsServer.TextChanged
		' The database list belongs to the old server, so it is dropped and marked stale.
		m_blnPcsDatastoresValid = False
		cmbPcsDatastore.Items.Clear()
	End Sub

	Private Sub cmbPcsAuthentication_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPcsAuthentication.SelectedIndexChanged
		' Index 1 is the login/password mode, which needs the credential boxes. Index 0 is passed
		' on as integrated security elsewhere.
		txtPcsUsername.Enabled = cmbPcsAuthentication.SelectedIndex = 1
		txtPcsPassword.Enabled = cmbPcsAuthentication.SelectedIndex = 1
	End Sub

	Private Sub cmbPcsServer_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPcsServer.DropDown
		' Errors are swallowed and leave the flag False, so a failed enumeration is retried on the
		' next drop-down.
		If Not m_blnPcsServersPopulated Then
			Try
				Cursor = Cursors.WaitCursor
				PopulateNetworkServers(cmbPcsServer)
				m_blnPcsServersPopulated = True
			Catch ex As Exception
			Finally
				Cursor = Cursors.Default
			End Try
		End If
	End Sub

	Private Sub cmbPcsDatastore_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPcsDatastore.DropDown
		' The database list is fetched only when a server is filled in, plus a login and password
		' unless Windows Authentication is selected, and at most once until the server text changes.
		If (cmbPcsServer.Text.Length > 0) AndAlso ((cmbPcsAuthentication.SelectedIndex = 0) OrElse ((txtPcsUsername.Text.Length > 0) AndAlso (txtPcsPassword.Text.Length > 0))) AndAlso (Not m_blnPcsDatastoresValid) Then
			Cursor = Cursors.WaitCursor
			Try
				Cursor = Cursors.WaitCursor
				PopulateDataStores(cmbPcsServer.Text, cmbPcsAuthentication.SelectedIndex = 0, txtPcsUsername.Text, txtPcsPassword.Text, cmbPcsDatastore)
				m_blnPcsDatastoresValid = True
			Catch ex As Exception
			Finally
				Cursor = Cursors.Default
			End Try
		End If
	End Sub

	Private Sub butPcsTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butPcsTest.Click
		' The credential boxes are passed even under integrated security. TestConnection then
		' skips their checks.
		TestConnection(cmbPcsServer, cmbPcsAuthentication.SelectedIndex = 0, txtPcsUsername, txtPcsPassword, cmbPcsDatastore)
	End Sub
#End Region

#Region " RALBETO connection related routines "
	Private Sub cmbRalbetoServer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRalbetoServer.TextChanged
		' Same as the PCS tab: a new server invalidates the fetched database list.
		m_blnRalbetoDatastoresValid = False
		cmbRalbetoDatastore.Items.Clear()
	End Sub

	Private Sub cmbRalbetoAuthentication_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRalbetoAuthentication.SelectedIndexChanged
		' Index 1 enables the RALBETO login and password boxes. Index 0 means integrated security.
		txtRalbetoUsername.Enabled = cmbRalbetoAuthentication.SelectedIndex = 1
		txtRalbetoPassword.Enabled = cmbRalbetoAuthentication.SelectedIndex = 1
	End Sub

	Private Sub cmbRalbetoServer_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRalbetoServer.DropDown
		' Enumerated once per session of the form. An exception keeps the flag False so the next
		' drop-down tries again.
		If Not m_blnRalbetoServersPopulated Then
			Try
				Cursor = Cursors.WaitCursor
				PopulateNetworkServers(cmbRalbetoServer)
				m_blnRalbetoServersPopulated = True
			Catch ex As Exception
			Finally
				Cursor = Cursors.Default
			End Try
		End If
	End Sub

	Private Sub cmbRalbetoDatastore_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRalbetoDatastore.DropDown
		' Same guard as the PCS tab: a server, then either integrated security or both
		' credentials, and no list fetched yet.
		If (cmbRalbetoServer.Text.Length > 0) AndAlso ((cmbRalbetoAuthentication.SelectedIndex = 0) OrElse ((txtRalbetoUsername.Text.Length > 0) AndAlso (txtRalbetoPassword.Text.Length > 0))) AndAlso (Not m_blnRalbetoDatastoresValid) Then
			Cursor = Cursors.WaitCursor
			Try
				Cursor = Cursors.WaitCursor
				PopulateDataStores(cmbRalbetoServer.Text, cmbRalbetoAuthentication.SelectedIndex = 0, txtRalbetoUsername.Text, txtRalbetoPassword.Text, cmbRalbetoDatastore)
				m_blnRalbetoDatastoresValid = True
			Catch ex As Exception
			Finally
				Cursor = Cursors.Default
			End Try
		End If
	End Sub

	Private Sub butRalbetoTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butRalbetoTest.Click
		TestConnection(cmbRalbetoServer, cmbRalbetoAuthentication.SelectedIndex = 0, txtRalbetoUsername, txtRalbetoPassword, cmbRalbetoDatastore)
	End Sub
#End Region

#Region " Routines to populate servers, datastores and test connection "
	''' <summary>
	''' Fills the combo with the SQL Server instances visible on the network. Any exception from the
	''' enumerator goes to the caller.
	''' </summary>
	Private Sub PopulateNetworkServers(ByVal cmbServer As ComboBox)
		'// Clear list first
		cmbServer.Items.Clear()

		'// Get list of servers
		Using dtbServers As DataTable = Sql.SqlDataSourceEnumerator.Instance.GetDataSources()
			For Each objDR As DataRow In dtbServers.Rows
				' A default instance has an empty InstanceName and is shown by server name alone.
				' A named one is shown as server\instance, for example HOST plus INST giving
				' HOST\INST.
				If objDR.Item("InstanceName").ToString = "" Then
					cmbServer.Items.Add(objDR.Item("ServerName"))
				Else
					cmbServer.Items.Add(objDR.Item("ServerName").ToString & "\" & objDR.Item("InstanceName").ToString)
				End If
			Next
		End Using
	End Sub

	''' <summary>
	''' Appends the server's database names to the combo without clearing it. The caller relies on
	''' the server TextChanged handler having cleared the list beforehand. Connection or query
	''' errors go to the caller.
	''' </summary>
	Private Sub PopulateDataStores(ByVal strServer As String, ByVal blnIntegratedSecurity As Boolean, ByVal strUsername As String, ByVal strPassword As String, ByVal cmbDatastore As ComboBox)
		Dim conBuilder As New SqlConnectionStringBuilder

		conBuilder.DataSource = strServer
		conBuilder.UserID = strUsername
		conBuilder.Password = strPassword
		' With integrated security on, SqlClient logs in with the Windows account instead of the
		' user ID and password set above.
		conBuilder.IntegratedSecurity = blnIntegratedSecurity
		' The login may wait up to 15 seconds, while the query below gets only 1 second.
		conBuilder.ConnectTimeout = 15

		Using sqlConnSql As New SqlConnection(conBuilder.ConnectionString)
			sqlConnSql.Open()
			' Lists every database name on the server from the master catalog.
			Using sqlCmd As New SqlClient.SqlCommand("SELECT name FROM master..sysdatabases", sqlConnSql)
				sqlCmd.CommandTimeout = 1
				Dim sqlDtr As SqlClient.SqlDataReader

				sqlDtr = sqlCmd.ExecuteReader()
				While sqlDtr.Read
					cmbDatastore.Items.Add(sqlDtr.Item("name"))
				End While
				sqlDtr.Close()
			End Using
		End Using
	End Sub

	''' <summary>
	''' Checks the fields in order and focuses the first missing one. It then opens a connection to
	''' the chosen database and reports success or the exception message.
	''' </summary>
	Private Sub TestConnection(ByVal cmbServer As ComboBox, ByVal blnIntegratedSecurity As Boolean, ByVal txtUsername As TextBox, ByVal txtPassword As TextBox, ByVal cmbDatastore As ComboBox)
		'// Validation
		If cmbServer.Text.Length = 0 Then
			MsgBox("Please select a server.", MsgBoxStyle.Critical, "Test Connection")
			cmbServer.Focus()
			Exit Sub
		End If

		' Username and password are required only when integrated security is off.
		If txtUsername.Text.Length = 0 And (Not blnIntegratedSecurity) Then
			MsgBox("Please enter a username.", MsgBoxStyle.Critical, "Test Connection")
			txtUsername.Focus()
			Exit Sub
		End If

		If txtPassword.Text.Length = 0 And (Not blnIntegratedSecurity) Then
			MsgBox("Please enter a password.", MsgBoxStyle.Critical, "Test Connection")
			txtPassword.Focus()
			Exit Sub
		End If

		If cmbDatastore.Text.Length = 0 Then
			MsgBox("Please select a data store.", MsgBoxStyle.Critical, "Test Connection")
			cmbDatastore.Focus()
			Exit Sub
		End If

		Cursor = Cursors.WaitCursor
		Try
			'// Create test connection string 
			Dim conBuilder As New SqlConnectionStringBuilder

			conBuilder.DataSource = cmbServer.Text
			conBuilder.UserID = txtUsername.Text
			conBuilder.Password = txtPassword.Text
			' Unlike PopulateDataStores, the chosen database is set as the initial catalog, so the
			' test also fails if that database cannot be opened.
			conBuilder.InitialCatalog = cmbDatastore.Text
			conBuilder.IntegratedSecurity = blnIntegratedSecurity
			conBuilder.ConnectTimeout = 15

			'// Attempt to open connection
			Using sqlConnSql As New SqlConnection(conBuilder.ConnectionString)
				' Opening is the whole test. The Using block closes the connection again at once.
				sqlConnSql.Open()
			End Using

			MsgBox("Connection successful!", MsgBoxStyle.OkOnly, "Test Connection")
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Test Connection")
		End Try
		' Every exception is caught above, so this line always runs and restores the cursor.
		Cursor = Cursors.Default
	End Sub
#End Region

End Class

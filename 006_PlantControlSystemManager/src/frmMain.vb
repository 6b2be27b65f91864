' Main MDI window of the manager. It puts the menu behind a login and turns clicks in an
' explorer-bar menu of three trees into a single displayed child form. It also polls for program
' updates. Tree selections and group clicks go through ItemClicked, which maps a group key and a
' node key to a new form, hands it to SetDisplayedForm and then picks a ribbon tab. Login and
' logout switch the menu, the trees and the status bar together, and UpdateStatusBar reads the
' shared current-user object. A thread timer checks for updates off the UI thread and passes every
' status bar change back with BeginInvoke.
Imports Infragistics.Win.UltraWinExplorerBar


Public Class frmMain
    Private m_objDisplayedForm As Form  'Stores currently displayed form.
    Private m_uebgCurrentGroup As UltraExplorerBarGroup 'Stores the current Group
    Private m_blnUpdateAvailable As Boolean 'If a new update for the program is available
    ''' <summary>
    ''' Held in a field so the timer stays referenced for the life of the form; a
    ''' System.Threading.Timer with no live reference can be garbage collected and stop firing.
    ''' </summary>
    Private m_tUpdateTimer As Threading.Timer   'Timer to manage when and how often to check for updates

    Private Delegate Sub UpdateAvailableDelegate() 'Delegate as this code runs in another thread



    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Begin timer to check for updates
        m_tUpdateTimer = New Threading.Timer(AddressOf CheckForUpdateTimerExpire, Nothing, TimeSpan.Zero, TimeSpan.FromHours(4))

        'Update the status bar
        UpdateStatusBar()

        ' The login dialog opens only after the timer and status bar are set up, so the window
        ' already shows its version and logged-out tools behind the dialog.
        DoLogin()
    End Sub


    'Toolbar clicked
    Private Sub utmManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        ToolClicked(e.Tool.Key)
    End Sub

    Private Sub Tree_AfterSelect(sender As Object, e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles utMaintenance.AfterSelect, utReports.AfterSelect, utMain.AfterSelect
        ' Exactly one node opens its own key. For zero or several selected nodes an empty key is
        ' passed, and ItemClicked falls back to the first selected node of the current group's
        ' tree.
        If e.NewSelections.Count = 1 Then
            If Not String.IsNullOrEmpty(e.NewSelections(0).Key) Then
                ' The group comes from the explorer bar's selected group, not from which of the
                ' three trees raised the event, so each tree must sit in the group whose key
                ' matches its case in ItemClicked.
                ItemClicked(uebMenu.SelectedGroup.Key, e.NewSelections(0).Key)
            Else
                'This item can't be an option so get the next item down with the same parent
                Dim utnNext As Infragistics.Win.UltraWinTree.UltraTreeNode = Me.GetNextNodeWithValidKey(e.NewSelections(0))
                ' When the keyless node has no keyed descendant, nothing is selected or opened and
                ' the current form stays.
                If utnNext IsNot Nothing Then
                    ' Parents are expanded before selecting, so the chosen node is visible in the
                    ' tree.
                    Me.ExpandAllParents(utnNext)
                    utnNext.Selected = True
                End If
            End If
        Else
            ItemClicked(uebMenu.SelectedGroup.Key, "")
        End If

    End Sub

    ''' <summary>
    ''' Clicking a group passes an empty item key, so the node already selected in that group's tree
    ''' is reopened.
    ''' </summary>
    Private Sub uebMenu_GroupClick(sender As Object, e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles uebMenu.GroupClick
        ItemClicked(uebMenu.SelectedGroup.Key, "")
    End Sub


    ''' <summary>
    ''' Walks up from the node's parent to the root, so the node itself is left as it was.
    ''' </summary>
    Private Sub ExpandAllParents(utnNode As Infragistics.Win.UltraWinTree.UltraTreeNode)
        Dim utnTemp As Infragistics.Win.UltraWinTree.UltraTreeNode = utnNode.Parent

        While utnTemp IsNot Nothing
            utnTemp.Expanded = True
            utnTemp = utnTemp.Parent
        End While
    End Sub

    ''' <summary>
    ''' Searches only descendants, never siblings. Direct children are checked first, then each
    ''' child's subtree in order. Example: a keyless node with children B (no key) and C (key "X")
    ''' returns C from the first loop. If neither has a key, all of B's subtree is searched before
    ''' C's.
    ''' </summary>
    Private Function GetNextNodeWithValidKey(utnNode As Infragistics.Win.UltraWinTree.UltraTreeNode) As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim utnTemp As Infragistics.Win.UltraWinTree.UltraTreeNode

        'Look for the next node to work down this list before working up
        For Each utnTemp In utnNode.Nodes
            If Not String.IsNullOrEmpty(utnTemp.Key) Then
                Return utnTemp
            End If
        Next

        'None of these nodes has a key, so search their children
        For Each utnTemp In utnNode.Nodes
            'Run the check on all the child nodes
            Dim utnLower As Infragistics.Win.UltraWinTree.UltraTreeNode = GetNextNodeWithValidKey(utnTemp)

            If utnLower IsNot Nothing Then
                'A valid key has been found
                Return utnLower
            End If
        Next

        'No valid child nodes found
        Return Nothing
    End Function

    ''' <summary>
    ''' Keeps at most one child form. The previous one is closed and disposed here, so a form passed
    ''' in belongs to this method from then on, and passing Nothing just clears the area.
    ''' </summary>
    Private Sub SetDisplayedForm(ByVal objChild As Form)

        If m_objDisplayedForm IsNot Nothing Then
            ' Hidden first: Mono re-creates the window of a visible child whose MdiParent is cleared, and fails.
            m_objDisplayedForm.Hide()
            ' Both Parent and MdiParent are cleared before Close and Dispose, detaching the child
            ' from this window first.
            m_objDisplayedForm.Parent = Nothing
            m_objDisplayedForm.MdiParent = Nothing
            m_objDisplayedForm.Close()
            m_objDisplayedForm.Dispose()
            m_objDisplayedForm = Nothing
        End If

        If objChild IsNot Nothing Then
            m_objDisplayedForm = objChild
            ' MdiParent must be set before Show so the form opens inside this window rather than
            ' as a top-level window.
            m_objDisplayedForm.MdiParent = Me
            m_objDisplayedForm.BringToFront()
            m_objDisplayedForm.Show()
            m_objDisplayedForm.WindowState = FormWindowState.Maximized
            m_objDisplayedForm.WindowState = FormWindowState.Normal  'Bug in Infragistics Control?  Without these extra calls to the form window state, sometimes the form size changes
            m_objDisplayedForm.WindowState = FormWindowState.Maximized

        End If
    End Sub


    'Updates the toolbar with the appropriate information
    Private Sub UpdateStatusBar()
        ' Refreshed on every call even though the version does not change.
        usbMain.Panels("Version").Text = String.Format("Version {0}", My.Application.Info.Version.ToString)

        ' The two branches keep exactly one of the Log In and Log Out tools visible, matching the
        ' user's state.
        If g_objCurrentUser.LoggedIn Then
            usbMain.Panels("User").Visible = True
            usbMain.Panels("User").Text = "User: " & g_objCurrentUser.OperatorName

            usbMain.Panels("User").ToolTipText = "Security Level: " & g_objCurrentUser.CompilePermissionListString
            usbMain.Panels("Profile").Visible = True
            usbMain.Panels("Profile").Text = "Profile: " & Connection.ProfileName

            Me.utmManager.Tools("Log In").SharedProps.Visible = False
            Me.utmManager.Tools("Log Out").SharedProps.Visible = True
        Else
            usbMain.Panels("User").Visible = False
            usbMain.Panels("Profile").Visible = False

            Me.utmManager.Tools("Log In").SharedProps.Visible = True
            Me.utmManager.Tools("Log Out").SharedProps.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Runs on a timer thread, so every status bar change is wrapped in BeginInvoke. The version
    ''' lookup itself runs on this thread, keeping any slow check off the UI.
    ''' </summary>
    Private Sub CheckForUpdateTimerExpire(state As Object)
        'Do check and if an update is available
        Me.BeginInvoke(Sub()
                           usbMain.Panels("Update").Text = "Checking for updates..."

                           'Reset underline
                           usbMain.Panels("Update").Tag = False
                           usbMain.Panels("Update").Appearance.ForeColor = Nothing
                           usbMain.Panels("Update").Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.Default
                           usbMain.Panels("Update").Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Text

                       End Sub)

        If AdvancedInstallerUpdate.GetLatestUpdateVersion > My.Application.Info.Version Then

            Me.BeginInvoke(
                Sub()
                    usbMain.Panels("Update").Visible = True
                    usbMain.Panels("Update").Text = "Update available"

                    'Set to blue and underline
                    usbMain.Panels("Update").Appearance.ForeColor = Color.Blue
                    usbMain.Panels("Update").Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True
                    ' The panel becomes a clickable button only when a newer version is found,
                    ' which is when usbMain_ButtonClick can offer the install.
                    usbMain.Panels("Update").Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Button
                End Sub)
        Else
            Me.BeginInvoke(
                Sub()
                    ' With no newer version the panel is hidden and its button style and colours
                    ' are reset.
                    usbMain.Panels("Update").Visible = False
                    usbMain.Panels("Update").Tag = False

                    'Reset underline
                    usbMain.Panels("Update").Appearance.ForeColor = Nothing
                    usbMain.Panels("Update").Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.Default
                    usbMain.Panels("Update").Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Text
                End Sub)
        End If
    End Sub


    Private Sub usbMain_ButtonClick(sender As Object, e As Infragistics.Win.UltraWinStatusBar.PanelEventArgs) Handles usbMain.ButtonClick
        ' Only the update panel acts as a button; clicks on other panels are ignored.
        If e.Panel.Key = "Update" Then
            If MsgBox("Install update?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.SystemModal, "Install Update") = MsgBoxResult.Yes Then
                AdvancedInstallerUpdate.PerformUpdate()
                ' The window closes after the update starts; the update call runs first, before
                ' the close.
                Me.Close()
            End If
        End If

    End Sub

    Private Sub ToolClicked(strToolKey As String)
        ' Keys are the toolbar tool keys; any key not listed is ignored.
        Select Case strToolKey
            Case "Log In" : DoLogin()
            Case "Log Out" : DoLogOut()
            Case "About" : DoAbout()
            Case "Database" : DoDatabaseConfig()
            Case "Settings"
                ' Options are shown modally and disposed when closed.
                Using frm As New frmOptions
                    frm.ShowDialog(Me)
                End Using
            Case "Website"
                Process.Start("http://www.valtatia.com.au/")
        End Select


    End Sub


    Private Sub DoLogin()
        Using frm As New frmLogin
            ' Only an OK result counts as a successful login and loads configuration; any other
            ' result hides and disables the menu.
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                'Log in was successful, load configuration
                Using cCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                    cCon.Open()
                    Config.LoadConfig(cCon)
                    cCon.Close()
                End Using

                Me.UpdateStatusBar()
                uebMenu.Enabled = True

                utMain.Visible = True
                utReports.Visible = True
                utMaintenance.Visible = True

            Else
                'Log in failed

                Me.SetDisplayedForm(Nothing)
                ' The menu and all three trees are disabled together, so no form can be opened
                ' while logged out.
                uebMenu.Enabled = False

                utMain.Visible = False
                utReports.Visible = False
                utMaintenance.Visible = False

            End If
        End Using

        ' Runs after either branch so the status bar matches the final login state.
        UpdateStatusBar()
    End Sub

    Private Sub DoLogOut()
        g_objCurrentUser.Logout()

        ' The remembered login details are cleared and saved, so they are not kept after logging
        ' out.
        Settings.LoginRememberUser = False
        Settings.LoginOperatorCode = ""
        Settings.LoginOperatorPassword = ""

        Settings.SaveSettings()

        uebMenu.Enabled = False

        utMain.Visible = False
        utReports.Visible = False
        utMaintenance.Visible = False

        ' Closes and disposes whatever form was open, so no logged-in view stays on screen.
        Me.SetDisplayedForm(Nothing)

        UpdateStatusBar()
    End Sub

    Private Sub DoAbout()
        Using frm As New frmAbout
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub DoDatabaseConfig()
        Using frm As New frmConfigDatabase
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Tries the main ribbon first. If it has no tab with this key, it looks for a tab on the
    ''' active child form's ribbon and selects the parent tab that tab is attached to. Any exception
    ''' from either lookup is ignored, so an unknown key leaves the selected tab unchanged.
    ''' </summary>
    Private Sub SetActiveRibbonTab(strKey As String)
        'Set the ribbon tab
        Try
            If utmManager.Ribbon.Tabs(strKey) IsNot Nothing Then
                utmManager.Ribbon.SelectedTab = utmManager.Ribbon.Tabs(strKey)
                ' Returns early so a matching main-ribbon tab wins over a child tab with the same
                ' key.
                Return
            End If
        Catch
        End Try

        Try
            ' Relies on SetDisplayedForm having just shown the new child, so the active child
            ' manager is the new form's.
            If utmManager.ActiveMdiChildManager IsNot Nothing AndAlso utmManager.ActiveMdiChildManager.Ribbon.Tabs(strKey) IsNot Nothing Then
                utmManager.Ribbon.SelectedTab = utmManager.ActiveMdiChildManager.Ribbon.Tabs(strKey).AttachedParentTab
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Maps a group key and a node key to a form. An empty node key falls back to the group tree's
    ''' first selected node. Example: clicking the Reports group while "PodReturns" is selected
    ''' gives strItemKey "PodReturns" and opens frmPodReturns. An unknown key leaves the current
    ''' form displayed.
    ''' </summary>
    Private Sub ItemClicked(strGroupKey As String, strItemKey As String)
        Select Case strGroupKey
            Case "Main"
                If String.IsNullOrEmpty(strItemKey) AndAlso utMain.SelectedNodes.Count > 0 Then strItemKey = utMain.SelectedNodes(0).Key

                Select Case strItemKey

                    Case "POSGiftCards"
                        Me.SetDisplayedForm(New frmPosGiftCards)
                        Me.SetActiveRibbonTab("Gift Cards")

                    Case "POSGiftCardLogs"
                        Me.SetDisplayedForm(New frmPosGiftCardLogs)
                        Me.SetActiveRibbonTab("Gift Card Transactions")

                    Case "POSSaleSearch"
                        ' No ribbon tab is chosen for this form, so the current tab stays
                        ' selected.
                        Me.SetDisplayedForm(New frmPosSaleSearch)

                    Case "PODAllPhotos"
                        Me.SetDisplayedForm(New frmPodAllPhotos)
                        Me.SetActiveRibbonTab("Proof of Delivery")

                    Case "PODDeliveryPhotos"
                        Me.SetDisplayedForm(New frmPodDeliveryPhotos)
                        Me.SetActiveRibbonTab("Proof of Delivery")

                    Case "PODReturnPhotos"
                        Me.SetDisplayedForm(New frmPodReturnPhotos)
                        Me.SetActiveRibbonTab("Proof of Delivery")

                    Case "PODCurrentLocations"
                        Me.SetDisplayedForm(New frmPodMapCurrentLocations)
                        Me.SetActiveRibbonTab("Proof of Delivery")

                    Case "PODDeliveryPaths"
                        Me.SetDisplayedForm(New frmPodMapPath)
                        Me.SetActiveRibbonTab("Proof of Delivery")

                End Select

                ' Selections in the other two trees are cleared, so only the active group's tree
                ' holds a selection.
                utReports.SelectedNodes.Clear()
                utMaintenance.SelectedNodes.Clear()

            Case "Reports"
                If String.IsNullOrEmpty(strItemKey) AndAlso utReports.SelectedNodes.Count > 0 Then strItemKey = utReports.SelectedNodes(0).Key

                Select Case strItemKey
                    Case "PodDeliveryReport"
                        Me.SetDisplayedForm(New frmPodDeliveryReport)
                        Me.SetActiveRibbonTab("Proof of Delivery")

                    Case "PodDeliveryTimes"
                        Me.SetDisplayedForm(New frmPodDeliveryTimingReport)
                        Me.SetActiveRibbonTab("Proof of Delivery")

                    Case "PodReturns"
                        Me.SetDisplayedForm(New frmPodReturns)
                        Me.SetActiveRibbonTab("Proof of Delivery")

                    Case "PodLoanHardware"
                        Me.SetDisplayedForm(New frmPodHardwareReport)
                        Me.SetActiveRibbonTab("Proof of Delivery")

                End Select

                ' Clears the other two trees' selections, as in the Main branch.
                utMain.SelectedNodes.Clear()
                utMaintenance.SelectedNodes.Clear()

            Case "Maintenance"
                If String.IsNullOrEmpty(strItemKey) AndAlso utMaintenance.SelectedNodes.Count > 0 Then strItemKey = utMaintenance.SelectedNodes(0).Key

                Select Case strItemKey
                    Case "GeneralCalendar"
                        Me.SetDisplayedForm(New frmCalendar)
                        Me.SetActiveRibbonTab("Calendar")

                    Case "POSProductMenu"
                        Me.SetDisplayedForm(New frmPosProductMenu)
                        Me.SetActiveRibbonTab("Product Menu")

                    Case "POSAdverts"
                        Me.SetDisplayedForm(New frmPosAdverts)
                        Me.SetActiveRibbonTab("Adverts")

                    Case "POSReceipts"
                        Me.SetDisplayedForm(New frmPosReceipts)
                        Me.SetActiveRibbonTab("Receipts")

                    Case "POSHotCashiers"
                        Me.SetDisplayedForm(New frmPosHotCashier)
                        Me.SetActiveRibbonTab("Hot Cashier")

                    Case "POSSaleNotesTemplates"
                        Me.SetDisplayedForm(New frmPosSaleNotesTemplates)
                        Me.SetActiveRibbonTab("Sale Notes")

                    Case "POSLoyaltyApp"
                        ' No ribbon tab is chosen here either.
                        Me.SetDisplayedForm(New frmPosLoyaltyApp)

                    Case "POSSpecials"
                        Me.SetDisplayedForm(New frmPosSpecials)
                        Me.SetActiveRibbonTab("Specials")

                    Case "POSMarkdowns"
                        Me.SetDisplayedForm(New frmPosMarkdowns)
                        Me.SetActiveRibbonTab("Markdowns")

                    Case "POSPriceBreaks"
                        Me.SetDisplayedForm(New frmPosPriceBreak)
                        Me.SetActiveRibbonTab("PriceBreaks")

                    Case "PODEmployees"
                        Me.SetDisplayedForm(New frmPodEmployees)
                        Me.SetActiveRibbonTab("Proof of Delivery")

                    Case "PODReturnTemplates"
                        Me.SetDisplayedForm(New frmPodReturnTemplates)
                        Me.SetActiveRibbonTab("Proof of Delivery")

                    Case "PODPaymentTypes"
                        Me.SetDisplayedForm(New frmPodPaymentTypes)
                        Me.SetActiveRibbonTab("Proof of Delivery")

                    Case "OOCustomerSite"
                        Me.SetDisplayedForm(New frmOnlineOrderCustomerSite)
                        Me.SetActiveRibbonTab("Customer")

                End Select


                ' Clears the other trees' selections, as in the other branches.
                utMain.SelectedNodes.Clear()
                utReports.SelectedNodes.Clear()

            ' Unknown group keys do nothing, and the trees' selections stay as they were.
            Case Else
                'Do nothing

        End Select

    End Sub


End Class

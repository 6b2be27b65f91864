Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' Lists active companies and lets staff choose each one's fulfillment site. A company with no site
''' (DBNull) is shown as "Local Site".
''' </summary>
Public Class frmOnlineOrderCustomerSite

    'A date table containing all of the data to be displayed in the grid
    Private m_dtData As DataTable

    'Dictionary to hold the sites
    Private m_dicSites As New Dictionary(Of Object, String)

#Region "Load & Closing"

    'The form has just been loaded
    Private Sub frmOnlineOrderCustomerSite_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'Setup the database connection
        Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
            ' Sites must be loaded before the grid is bound, because binding raises
            ' InitializeLayout, which builds the "Sites" value list from m_dicSites.
            scConnection.Open()
            'Populate the list of sites
            PopulateSites(scConnection)
            'Populate the grid
            PopulateGrid(scConnection)
            'Close the connection
            scConnection.Close()
        End Using
    End Sub

    'The view details form is about to close
    Private Sub frmOnlineOrderCustomerSite_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        'Save the column order and widths
        Settings.OnlineOrderCustomerSiteColumns.ReadOrder(ugData)
        ' ReadOrder copies the current column layout into the settings first, so that SaveSettings
        ' writes the layout as the user left it.
        Settings.SaveSettings()
    End Sub

#End Region

#Region "ugData Events"

    'A user wants to view a the details for a row
    Private Sub ugData_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ugData.DoubleClick
        'Set the site
        If ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow Then SetSite()
    End Sub

    'The mouse has moved down on the grid
    Private Sub ugData_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ugData.MouseDown
        'Ignore if not right-clicking
        If (e.Button And MouseButtons.Right) = MouseButtons.Right Then
            'Get the item at the specified location.
            Dim ebcClicked = ugData.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))

            If ebcClicked IsNot Nothing Then
                ' GetContext returns Nothing when the point is not inside a row, for example over
                ' a header.
                Dim rowClicked = DirectCast(ebcClicked.GetContext(GetType(UltraGridRow)), UltraGridRow)

                ' IsDataRow rules out rows that carry no company, such as the "No data" message
                ' row.
                If rowClicked IsNot Nothing AndAlso rowClicked.IsDataRow Then
                    'Select the data row
                    rowClicked.Selected = True
                    ' Activating the row lets the context menu and the Set Site tool act on the
                    ' row under the cursor, not the previously active one.
                    rowClicked.Activated = True
                Else
                    'Clear the selected rows unless clicking on a data row
                    ugData.Selected.Rows.Clear()
                    ' With no active row, the menu's Opening handler disables Set Site.
                    ugData.ActiveRow = Nothing
                End If
            End If
        End If
    End Sub

    'Setup the UltraGrid
    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        Dim vlList As Infragistics.Win.ValueList

        'Add value list for Nullable Boolean
        If e.Layout.ValueLists.Exists("NullableBoolean") = False Then
            ' The layout keeps its value lists, so they are only created the first time
            ' InitializeLayout runs.
            vlList = e.Layout.ValueLists.Add("NullableBoolean")
            vlList.ValueListItems.Add(True, "Yes")
            vlList.ValueListItems.Add(False, "No")
            vlList.ValueListItems.Add(DBNull.Value, "(null)")
        End If

        'Cycle through the boolean columns and assign the value list
        Dim clmCurrent As UltraGridColumn
        ' The grid has a single band, so only Bands(0) is checked.
        Dim cleColumns = e.Layout.Bands(0).Columns.GetEnumerator

        'For every column set the properties
        Do While cleColumns.MoveNext
            'Get the current column
            clmCurrent = cleColumns.Current

            'Check data type
            If clmCurrent.DataType Is GetType(Boolean) Then
                'Assign the value list
                clmCurrent.ValueList = e.Layout.ValueLists("NullableBoolean")
            End If
        Loop

        'Add the list of sites
        If e.Layout.ValueLists.Exists("Sites") = False Then
            'Add the list
            vlList = e.Layout.ValueLists.Add("Sites")

            'Populate the list
            For Each kvpSite In m_dicSites
                ' The DBNull key added in PopulateSites lets a null SiteID cell display as "Local
                ' Site".
                vlList.ValueListItems.Add(kvpSite.Key, kvpSite.Value)
            Next kvpSite
        End If
        'Assign the value list for the site
        e.Layout.Bands(0).Columns("SiteID").ValueList = e.Layout.ValueLists("Sites")

        'Apply the column order and widths
        Settings.OnlineOrderCustomerSiteColumns.ApplyOrder(ugData)
    End Sub

    'The active row has been changed
    Private Sub ugData_AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs) Handles ugData.AfterRowActivate
        'Enable or disable the edit command based on if a row is selected
        utmManager.Tools("SetSite").SharedProps.Enabled = ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow
    End Sub

    'Disable the commands while changing rows
    Private Sub ugData_BeforeRowDeactivate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ugData.BeforeRowDeactivate
        'Disable the edit command while changing rows
        utmManager.Tools("SetSite").SharedProps.Enabled = False
    End Sub

#End Region

#Region "utmManager Tool Events"

    'The user clicked a tool
    Private Sub utmManager_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles utmManager.ToolClick
        'Action the command
        Select Case e.Tool.Key
            Case "SetSite"
                SetSite()
            Case Else
        End Select
    End Sub

    'A tool's value has changed
    Private Sub utmManager_ToolValueChanged(ByVal sender As Object, ByVal e As ToolEventArgs) Handles utmManager.ToolValueChanged
        'Perform the appropriate action for the control
        Select Case e.Tool.Key
            Case "CustomerName"
                FilterGrid()
            Case Else
        End Select
    End Sub

#End Region

#Region "cmsCompanyMenu Events"

    'The company menu is opening
    Private Sub cmsCompanyMenu_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cmsCompanyMenu.Opening
        Dim blnEnabled As Boolean

        'Check if a row is selected
        blnEnabled = ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow

        'Enable/disable the menu items
        mnuSetSite.Enabled = blnEnabled
    End Sub

    'The user wants to set the company's fulfillment site
    Private Sub mnuSetSite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSetSite.Click
        SetSite()
    End Sub

#End Region

#Region "PopulateSites"

    'Populate the sites dictionary
    Private Sub PopulateSites(ByVal scConnection As SqlConnection)
        'Assign default
        m_dicSites.Add(DBNull.Value, "Local Site")
        'SQL query
        Dim strSQL As String = "SELECT [SiteID], [Name] FROM [Site] WHERE [Enabled] = 1"

        ' This must run once per form. A second call would add the DBNull key again, and
        ' Dictionary.Add throws on a duplicate key.
        Using cmdGetSites As New SqlCommand(strSQL, scConnection)
            'Get the details
            Using drdReader As SqlDataReader = cmdGetSites.ExecuteReader()
                Try
                    While drdReader.Read
                        'Add the site
                        m_dicSites.Add(drdReader.Item(0), CStr(drdReader.Item(1)))
                    End While
                Finally
                    drdReader.Close()
                End Try
            End Using
        End Using
    End Sub

#End Region

#Region "PopulateGrid"

    'Populate the grid
    Private Sub PopulateGrid(ByVal scConnection As SqlConnection)
        'Initialise the table if it does not exist
        If m_dtData Is Nothing Then
            m_dtData = New DataTable("Companies")
        Else
            ' Clear keeps the existing columns, so a refill reuses the same schema and binding.
            m_dtData.Clear()
        End If

        ' Only active companies are loaded, sorted by name. SiteID must be selected because
        ' InitializeLayout looks up Columns("SiteID") by name.
        Dim strSQL As String = "SELECT c.[CompanyID], c.[CompanyName], c.[CompanyAddress], c.[CompanyPricingLevel], c.[CompanyInactive], c.[CompanyWebsite], c.[CompanyTruckRunNo], c.[CompanyCode], c.[CompanyPostalAddress], c.[CompanyStatus], c.[CompanyEditDate], c.[CompanyRebate], c.[GroupID], c.[CompanyCreditDays], c.[CompanyRequiresOrderNo], c.[CompanyEmailAddress], c.[CompanyFax], c.[CompanyTel], c.[CompanyCustomText1], c.[CompanyCustomText2], c.[CompanyCustomText3], c.[CompanyCustomText4], c.[CompanyCustomText5], c.[CompanyStandingOrderNoDate], c.[CompanyStandingOrderNo], c.[CompanyNote], c.[SiteID] FROM [Company] c WHERE c.[CompanyInactive] = 0 ORDER BY c.[CompanyName] ASC"

        'Create the SQL Command
        Using cmdCommand As New SqlCommand(strSQL, scConnection)
            ' 30 seconds is the same as the SqlCommand default.
            cmdCommand.CommandTimeout = 30
            'Create the SQL Data Adapater
            Using adpAdapter As New SqlDataAdapter(cmdCommand)
                'Fill the table and column schema
                adpAdapter.Fill(m_dtData)
            End Using
        End Using

        'Disable the edit command
        utmManager.Tools("SetSite").SharedProps.Enabled = False

        'Display the grid
        ugData.SetDataBinding(m_dtData, Nothing, True)

        'Perform the initial filter
        FilterGrid()
    End Sub

#End Region

#Region "FilterGrid"

    ''' <summary>
    ''' Rows are hidden instead of removed, so clearing the filter brings them back without a
    ''' reload. The match is case-insensitive and matches anywhere in the name. An empty filter
    ''' shows every row, because Contains("") is True.
    ''' </summary>
    Private Sub FilterGrid()
        Dim strFilter As String = CType(utmManager.Tools("CustomerName"), TextBoxTool).Text

        'Cycle through all of the rows in the grid
        For Each ugrRow As UltraGridRow In ugData.Rows
            'Check if the Customer Name matches the filter
            ugrRow.Hidden = Not DirectCast(ugrRow.Cells("CompanyName").Value, String).ToUpper.Contains(strFilter.ToUpper)
        Next ugrRow
    End Sub

#End Region

#Region "Set Site"

    ''' <summary>
    ''' The grid cell is updated before the database call. If Update throws, the grid shows the
    ''' chosen site even though it was not saved.
    ''' </summary>
    Private Sub SetSite()
        'Check the active row is a data row
        If ugData.ActiveRow Is Nothing OrElse TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow Then Exit Sub

        'Get the company ID
        Dim intCompanyID = DirectCast(ugData.ActiveRow.Cells("CompanyID").Value, Integer)

        'Set up the set site dialog
        Using frmSet As New frmOnlineOrderCustomerSiteSet(ugData.DisplayLayout.ValueLists("Sites"))
            'Assign the existing site
            If TypeOf ugData.ActiveRow.Cells("SiteID").Value Is DBNull Then
                ' A SiteID with no value means Local Site in the dialog.
                frmSet.SiteID = Nothing
            Else
                frmSet.SiteID = CInt(ugData.ActiveRow.Cells("SiteID").Value)
            End If

            'Show the dialog
            If frmSet.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                'Update the site
                If frmSet.SiteID.HasValue Then
                    ugData.ActiveRow.Cells("SiteID").Value = frmSet.SiteID.Value
                Else
                    ' DBNull matches the "Local Site" key in the Sites value list, and it is what
                    ' ParamSiteID receives as an empty SiteID.
                    ugData.ActiveRow.Cells("SiteID").Value = DBNull.Value
                End If

                'Update the database
                clsRalbetoDbCompany.Update(intCompanyID, New SqlParameter() {clsRalbetoDbCompany.ParamSiteID(frmSet.SiteID)})
            End If
        End Using

    End Sub

#End Region
End Class

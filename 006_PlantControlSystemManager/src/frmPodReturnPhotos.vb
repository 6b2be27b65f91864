Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Public Class frmPodReturnPhotos

#Region " Private Members "

    Private m_dtData As DataTable
    Private m_vlEmployees As ValueList
    Private m_vlVehicles As ValueList
    Private m_blnIgnoreEvents As Boolean

#End Region

#Region " Form Events "

    Private Sub frmPodReturnPhotos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Setting the dates and filter lists raises ValueChanged and ToolValueChanged. Suppressing
        ' those here keeps the grid from being queried for every change, so it is filled once at
        ' the end of Load.
        m_blnIgnoreEvents = True

        ' Set the date filters to the current date.
        dtToDate.Value = Now.Date
        dtFromDate.Value = Now.Date

        ' Populate the employee and vehicle filters.
        PopulateEmployees()
        PopulateVehicles()

        m_blnIgnoreEvents = False

        ' Populate the data grid.
        PopulateGrid()

    End Sub
    ''' <summary>
    ''' The column order is read from the grid before the settings are saved, so the layout is
    ''' restored next time.
    ''' </summary>
    Private Sub frmPodReturnPhotos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Store the columns in the data grid.
        Settings.PodReturnPhotosColumns.ReadOrder(ugData)

        ' Save the application settings
        Settings.SaveSettings()

    End Sub

#End Region

#Region " Grid Events "

    Private Sub ugData_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugData.InitializeLayout

        ' Setup value list for boolean values.
        Dim vlBool As New ValueList
        vlBool.ValueListItems.Add(True, "Yes")
        vlBool.ValueListItems.Add(False, "No")
        ' Adding DBNull lets null boolean cells show "(null)" instead of a blank.
        vlBool.ValueListItems.Add(DBNull.Value, "(null)")
        Dim it As ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator()
        Do While it.MoveNext()
            Dim col As UltraGridColumn = it.Current
            ' We look for boolean column.
            If col.DataType Is GetType(Boolean) Then
                ' We assign the list to ValueList property.
                col.ValueList = vlBool
            End If
        Loop

        ' Read the view settings for the data grid.
        Settings.PodReturnPhotosColumns.ApplyOrder(ugData)

    End Sub
    Private Sub ugData_AfterRowActivate(sender As Object, e As EventArgs) Handles ugData.AfterRowActivate
        ' With no rows, the grid shows its "No data" message row, which has no ReturnID cell to
        ' read.
        If ugData.ActiveRow Is Nothing OrElse TypeOf ugData.ActiveRow Is Infragistics.Win.UltraWinGrid.UltraGridEmptyMessageRow Then Exit Sub
        ShowPhotos(CInt(ugData.ActiveRow.Cells("ReturnID").Value))
    End Sub
    ''' <summary>
    ''' Photos are cleared before the active row changes. AfterRowActivate then loads the photos for
    ''' the new row, if there is one.
    ''' </summary>
    Private Sub ugData_BeforeRowDeactivate(sender As Object, e As CancelEventArgs) Handles ugData.BeforeRowDeactivate
        ClearPhotos()
    End Sub

#End Region

#Region " Toolbar Events "

    Private Sub utmManager_ToolValueChanged(sender As Object, e As ToolEventArgs) Handles utmManager.ToolValueChanged

        Select Case e.Tool.Key
            Case "Employee", "Vehicle"
                If m_blnIgnoreEvents Then Exit Sub
                PopulateGrid()
            Case "Customer"
                If Not m_blnIgnoreEvents Then PopulateGrid()
        End Select

    End Sub
    Private Sub dtFromDate_ValueChanged(sender As Object, e As EventArgs) Handles dtFromDate.ValueChanged
        If Not m_blnIgnoreEvents Then PopulateGrid()
    End Sub
    Private Sub dtToDate_ValueChanged(sender As Object, e As EventArgs) Handles dtToDate.ValueChanged
        If Not m_blnIgnoreEvents Then PopulateGrid()
    End Sub
    Private Sub utmManager_ToolClick(sender As Object, e As ToolClickEventArgs) Handles utmManager.ToolClick

        ' Handle click event
        Select Case e.Tool.Key
            Case "RefreshDisplay"
                PopulateGrid()
        End Select

    End Sub

#End Region


    Private Sub cmsPhotoMenu_Opening(sender As Object, e As CancelEventArgs) Handles cmsPhotoMenu.Opening
        mnuRefresh.Enabled = True
    End Sub
    Private Sub mnuRefresh_Click(sender As Object, e As EventArgs) Handles mnuRefresh.Click
        PopulateGrid()
    End Sub
    Private Sub igGallery_ItemDoubleClicked(sender As Object, e As ImageGallery.ImageGalleryItemDoubleClickEventArgs) Handles igGallery.ItemDoubleClicked
        ' The viewer is disposed once its modal dialog closes.
        Using frm As New frmPodImageViewer
            frm.Image = e.Item.Image
            frm.ShowDialog()
        End Using
    End Sub

#Region " Functions "

    Private Sub PopulateEmployees()

        ' Setup the list of all the employees working in the employee position
        ' that is configured in the application settings.
        m_vlEmployees = New ValueList
        ' The value 0 stands for "(all)". PopulateGrid adds the employee filter only for values
        ' above 0.
        m_vlEmployees.ValueListItems.Add(0, "(all)")
        Dim drEmployeePosition As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition = clsRalbetoDbEmployeePosition.GetDataRow(New SqlParameter() {New SqlParameter("@EmployeePosition", Settings.DelvieryEmployeePosition)})
        ' If the configured position is not found, the list holds only "(all)".
        If drEmployeePosition IsNot Nothing Then
            For Each drEmployee As clsRalbetoDbEmployee.clsRalbetoDrEmployee In clsRalbetoDbEmployee.GetDataTable(New SqlParameter() {New SqlParameter("@EmployeePositionID", CType(drEmployeePosition("EmployeePositionID"), Integer))})
                m_vlEmployees.ValueListItems.Add(CInt(drEmployee("EmployeeID")), CStr(drEmployee("EmployeeFirstName")) + " " + CStr(drEmployee("EmployeeLastName")))
            Next
        End If

        ' Display the available employees in the filter.
        CType(utmManager.Tools("Employee"), ComboBoxTool).ValueList = m_vlEmployees
        ' Starting each list at "(all)" gives a defined value before PopulateGrid reads the list.
        CType(utmManager.Tools("Employee"), ComboBoxTool).SelectedIndex = 0

    End Sub
    Private Sub PopulateVehicles()


        ' Setup the list of all the vehicles.
        m_vlVehicles = New ValueList
        m_vlVehicles.ValueListItems.Add(0, "(all)")
        For Each drVehicle As clsRalbetoDbVehicle.clsRalbetoDrVehicle In clsRalbetoDbVehicle.GetDataTable()
            m_vlVehicles.ValueListItems.Add(CInt(drVehicle("VehicleID")), CStr(drVehicle("CarPlate")))
        Next

        ' Display the available vehicle in the filter.
        CType(utmManager.Tools("Vehicle"), ComboBoxTool).ValueList = m_vlVehicles
        CType(utmManager.Tools("Vehicle"), ComboBoxTool).SelectedIndex = 0

    End Sub
    Private Sub PopulateGrid()

        ' Declare variables
        Dim intEmployeeID As Integer
        Dim intVehicleID As Integer
        Dim lstFilter As List(Of String)
        Dim strSQL As String

        ' Get the current employee.
        intEmployeeID = CInt(CType(utmManager.Tools("Employee"), ComboBoxTool).Value)

        ' Get the current vehicle.
        intVehicleID = CInt(CType(utmManager.Tools("Vehicle"), ComboBoxTool).Value)

        ' Setup the data filter.
        lstFilter = New List(Of String)

        ' Setup the return table.
        If m_dtData Is Nothing Then
            m_dtData = New DataTable("Return")
        Else
            ' The same table is reused and only its rows are cleared, so the grid is rebound to
            ' the same instance on every refresh.
            m_dtData.Clear()
        End If

        ' Setup the date filter.
        lstFilter.Add("r.[Timestamp] >= DATEADD(D, 0, DATEDIFF(D, 0, @FromDate))")
        ' The range runs from midnight of the from date up to, but not including, midnight after
        ' the to date. A to date of 5 March admits everything before 6 March 00:00. A from date
        ' after the to date gives no rows.
        lstFilter.Add("r.[Timestamp] < DATEADD(D, 1, DATEDIFF(D, 0, @ToDate))")

        ' Is a specific employee selected?
        If intEmployeeID > 0 Then lstFilter.Add("r.[EmployeeID] = @EmployeeID")

        ' Is a specific vehicle selected?
        If intVehicleID > 0 Then lstFilter.Add("r.[VehicleID] = @VehicleID")

        ' Only returns with at least one photo are listed. For a return with no photos the
        ' subquery yields no row, so it compares as NULL and the return drops out.
        lstFilter.Add("(SELECT COUNT(p.[PhotoID]) FROM [Photos] p WHERE p.[ReturnID] = r.[ReturnID] GROUP BY p.[ReturnID]) > 0")

        ' Build SQL query
        strSQL = ("SELECT r.[ReturnID], r.[CompanyName], r.[InvoiceNo], r.[Timestamp], r.[CartonCount], " +
                  "r.[HookCount], r.[Notes], " +
                  "v.[VehicleID], v.[CarPlate], v.[VehicleModel], v.[VehicleNote], v.[VehicleInactive], " +
                  "v.[VehicleCapacity], " +
                  "e.[EmployeeID], e.[EmployeeFirstName], e.[EmployeeLastName], e.[EmployeePhone], " +
                  "e.[EmployeeNote], e.[EmployeeInactive], " +
                  "ep.[EmployeePosition] " +
                  "FROM [Returns] r " +
                  "INNER JOIN [Vehicle] v ON v.[VehicleID] = r.[VehicleID] " +
                  "INNER JOIN [Employee] e ON e.[EmployeeID] = r.[EmployeeID] " +
                  "INNER JOIN [EmployeePosition] ep ON ep.[EmployeePositionID] = e.[EmployeePositionID] " +
                  "WHERE " + String.Join(" AND ", lstFilter.ToArray) +
                  " ORDER BY r.[Timestamp] ASC")

        ' Query the database to get the returns and fill the grid.
        Using sqlCnn As New SqlConnection(Connection.RalbetoConnectionString)

            ' Open connection
            sqlCnn.Open()

            ' Create a command to get the data.
            Using sqlCmd As New SqlCommand(strSQL, sqlCnn)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddWithValue("@FromDate", dtFromDate.Value)
                sqlCmd.Parameters.AddWithValue("@ToDate", dtToDate.Value)
                ' Both IDs are always passed. The query only refers to them when a specific
                ' employee or vehicle is chosen, and 0 is the "(all)" choice.
                sqlCmd.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                sqlCmd.Parameters.AddWithValue("@VehicleID", intVehicleID)

                ' Fill data tables.
                Using sqlDta As New SqlDataAdapter(sqlCmd)
                    sqlDta.Fill(m_dtData)
                End Using
            End Using

            ' Close connection
            sqlCnn.Close()

        End Using

        ' Bind data grids.
        ugData.SetDataBinding(m_dtData, Nothing, True)

    End Sub
    Private Sub ClearPhotos()
        ' The photos are disposed once they are off the gallery and no longer selected, so
        ' moving through rows does not pile up bitmaps.
        Dim aigiOld As ImageGalleryItem() = igGallery.Items.ToArray()
        igGallery.SelectedItem = Nothing
        igGallery.Items.Clear()
        For Each igiOld As ImageGalleryItem In aigiOld
            If igiOld.Image IsNot Nothing Then igiOld.Image.Dispose()
        Next
    End Sub
    ''' <summary>
    ''' The gallery is cleared first so photos from the previous return do not remain.
    ''' </summary>
    Private Sub ShowPhotos(ByVal intReturnID As Integer)

        ' Clear the photos
        ClearPhotos()

        ' Get the photos for the this return
        Using dt As clsRalbetoDbPhotos.clsRalbetoDtPhotos = clsRalbetoDbPhotos.GetDataTable(New SqlClient.SqlParameter() {CreateSqlParameter("@ReturnID", SqlDbType.Int, intReturnID)})
            For Each dr As clsRalbetoDbPhotos.clsRalbetoDrPhotos In dt.Rows
                ' Each item is keyed by its PhotoID and captioned with the invoice number.
                igGallery.Items.Add(New ImageGalleryItem(CStr(dr.PhotoID), dr.InvoiceNo, GetBitmapFromByteArray(dr.Image)))
            Next
        End Using

    End Sub

#End Region

End Class

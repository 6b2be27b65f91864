' Shows delivery photos in a grid, filtered by date range, delivery employee and vehicle, with a
' preview of the selected photo. On load the date pickers and both drop-downs are filled while
' m_blnIgnoreEvents is set, and then the grid is loaded once. After that, changing any filter, the
' refresh tool or the context menu reruns PopulateGrid. PopulateGrid builds a parameterised query
' from the current filters and refills one shared DataTable that is bound to the grid. Activating
' a row fetches only that photo's image, and leaving the row disposes it. Column order is applied
' when the grid lays out and is saved when the form closes.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.Data.SqlClient

Public Class frmPodAllPhotos
    'Data
    Private m_dtData As DataTable

    'Drop-down menus
    Private m_vlEmployees As ValueList
    Private m_vlVehicles As ValueList

    'Flag to stop filters firing when being populated
    Private m_blnIgnoreEvents As Boolean

#Region " - Form Events - "
    Private Sub frmPodAllPhotos_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        m_blnIgnoreEvents = True
        ' Both ends of the range start at today, so the first load shows only today's photos.
        dtToDate.Value = Now.Date
        dtFromDate.Value = Now.Date
        PopulateEmployees()
        PopulateVehicles()
        m_blnIgnoreEvents = False

        'Load the data
        PopulateGrid()
    End Sub

    Private Sub frmPodAllPhotos_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Save the order of the columns
        Settings.PodAllPhotosColumns.ReadOrder(ugData)
        ' ReadOrder must run before SaveSettings, or the current column order would not be stored.
        Settings.SaveSettings()
    End Sub
#End Region

#Region " - Grid Events - "
    Private Sub ugData_InitializeLayout(sender As System.Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        'Create a value list for Yes/No/Null
        Dim vlBoolean As New ValueList
        vlBoolean.ValueListItems.Add(True, "Yes")
        vlBoolean.ValueListItems.Add(False, "No")
        ' The DBNull entry makes null boolean cells show "(null)" instead of a blank.
        vlBoolean.ValueListItems.Add(DBNull.Value, "(null)")

        Dim enmColumns As ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator
        Do While enmColumns.MoveNext
            Dim col As UltraGridColumn = enmColumns.Current
            ' Only Boolean columns in the top band get the Yes/No list, such as VehicleInactive
            ' and EmployeeInactive.
            If col.DataType Is GetType(Boolean) Then col.ValueList = vlBoolean
        Loop

        'Load column order
        Settings.PodAllPhotosColumns.ApplyOrder(ugData)
    End Sub

    Private Sub ugData_AfterRowActivate(sender As Object, e As System.EventArgs) Handles ugData.AfterRowActivate
        'Load just the image for performance
        If ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf (ugData.ActiveRow) Is UltraGridEmptyMessageRow Then
            ' The empty-message row has no PhotoID cell, so it is skipped. The image is fetched by
            ' ID here instead of being carried in the grid query.
            ShowPhoto(CInt(ugData.ActiveRow.Cells("PhotoID").Value))
        End If
    End Sub

    Private Sub ugData_BeforeRowDeactivate(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ugData.BeforeRowDeactivate
        ' Disposing the shown image before another row activates stops bitmaps from building up
        ' while the user moves through rows.
        ClearPhoto()
    End Sub
#End Region

#Region " - Display Events - "
    Private Sub utmManager_ToolValueChanged(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles utmManager.ToolValueChanged
        Select Case e.Tool.Key
            Case "Employee"
                ' The ignore flag matters here because PopulateEmployees and PopulateVehicles set
                ' SelectedIndex during load.
                If m_blnIgnoreEvents Then Return
                PopulateGrid()
            Case "Vehicle"
                If m_blnIgnoreEvents Then Return
                PopulateGrid()
        End Select
    End Sub

    Private Sub dtFromDate_ValueChanged(sender As Object, e As System.EventArgs) Handles dtFromDate.ValueChanged
        If m_blnIgnoreEvents Then Return
        PopulateGrid()
    End Sub

    Private Sub dtToDate_ValueChanged(sender As Object, e As System.EventArgs) Handles dtToDate.ValueChanged
        If m_blnIgnoreEvents Then Return
        PopulateGrid()
    End Sub
#End Region

#Region " - Toolbar Events - "
    Private Sub utmManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        Select Case e.Tool.Key
            Case "RefreshDisplay"
                PopulateGrid()
        End Select
    End Sub
#End Region

#Region " - Menu Events - "
    Private Sub cmsPhotoMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsPhotoMenu.Opening
        mnuRefresh.Enabled = True
    End Sub

    Private Sub mnuRefresh_Click(sender As System.Object, e As System.EventArgs) Handles mnuRefresh.Click
        PopulateGrid()
    End Sub
#End Region

#Region " - Methods - "
    Private Sub PopulateEmployees()
        'Initialise the value list
        m_vlEmployees = New ValueList
        ' Item value 0 means "(all)". PopulateGrid adds an employee condition only when the
        ' selected ID is greater than zero.
        m_vlEmployees.ValueListItems.Add(0, "(all)")
        'Get all of the employees and put them in the value list
        Dim drEmployeePosition As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition = clsRalbetoDbEmployeePosition.GetDataRow(New SqlParameter("@EmployeePosition", Settings.DelvieryEmployeePosition))
        ' Only employees whose position matches the configured delivery position are listed. If
        ' that position is not found, the list holds just "(all)".
        If drEmployeePosition IsNot Nothing Then
            For Each drEmp As clsRalbetoDbEmployee.clsRalbetoDrEmployee In clsRalbetoDbEmployee.GetDataTable(New SqlParameter("@EmployeePositionID", CInt(drEmployeePosition("EmployeePositionID"))))
                m_vlEmployees.ValueListItems.Add(CInt(drEmp("EmployeeID")), CStr(drEmp("EmployeeFirstName")) & " " & CStr(drEmp("EmployeeLastName")))
            Next
        End If


        'Add the value list to the toolbar tool
        CType(utmManager.Tools("Employee"), ComboBoxTool).ValueList = m_vlEmployees
        ' Resetting to index 0 selects "(all)". During load the flag stops this from firing a
        ' query.
        CType(utmManager.Tools("Employee"), ComboBoxTool).SelectedIndex = 0
    End Sub

    Private Sub PopulateVehicles()
        'Initialise the value list
        m_vlVehicles = New ValueList
        m_vlVehicles.ValueListItems.Add(0, "(all)")

        'Get all of the vehicles and put them in the value list
        For Each drVehicle As clsRalbetoDbVehicle.clsRalbetoDrVehicle In clsRalbetoDbVehicle.GetDataTable()
            ' Every vehicle returned is listed, shown by its plate.
            m_vlVehicles.ValueListItems.Add(CInt(drVehicle("VehicleID")), CStr(drVehicle("CarPlate")))
        Next

        'Add the value list to the toolbar tool
        CType(utmManager.Tools("Vehicle"), ComboBoxTool).ValueList = m_vlVehicles
        CType(utmManager.Tools("Vehicle"), ComboBoxTool).SelectedIndex = 0
    End Sub

    Private Sub PopulateGrid()
        ' Value is the data value of the chosen list item, so "(all)" gives 0 and no filter.
        Dim intEmployeeID As Integer = CInt(CType(utmManager.Tools("Employee"), ComboBoxTool).Value)
        Dim intVehicleID As Integer = CInt(CType(utmManager.Tools("Vehicle"), ComboBoxTool).Value)
        Dim lstWhere As New List(Of String)

        'Clear the table
        If m_dtData Is Nothing Then
            m_dtData = New DataTable("Report")
        Else
            ' Clear removes the rows but keeps the columns, so the bound grid layout is not
            ' rebuilt from scratch.
            m_dtData.Clear()
        End If

        'Date range (inclusive)
        lstWhere.Add("p.[TimeStamp] >= DATEADD(D, 0, DATEDIFF(D, 0, @FromDate))")
        ' The upper bound is midnight after ToDate and is exclusive, so the whole ToDate day is
        ' included. For example, a ToDate of 09:00 gives 00:00 of the next day.
        lstWhere.Add("p.[TimeStamp] < DATEADD(D, 1, DATEDIFF(D, 0, @ToDate))")

        'Specified employee (if given)
        If intEmployeeID > 0 Then lstWhere.Add("e.EmployeeID = @EmployeeID")

        'Specified vehicle (if given)
        If intVehicleID > 0 Then lstWhere.Add("v.VehicleID = @VehicleID")

        'Build the query
        Dim sSql As String = "SELECT p.[PhotoID], p.[CompanyName], p.[InvoiceNo], p.[TimeStamp], v.[VehicleID], v.[CarPlate], v.[VehicleModel], v.[VehicleNote], v.[VehicleInactive], v.[VehicleCapacity], e.[EmployeeID], e.[EmployeeFirstName], e.[EmployeeLastName], e.[EmployeePhone], e.[EmployeeNote], e.[EmployeeInactive], ep.[EmployeePositionID], ep.[EmployeePosition] " & _
            "FROM [Photos] p " & _
            "INNER JOIN [Vehicle] v ON v.[VehicleID] = p.[VehicleID] " & _
            "INNER JOIN [Employee] e ON e.[EmployeeID] = p.[EmployeeID] " & _
            "INNER JOIN [EmployeePosition] ep ON ep.[EmployeePositionID] = e.[EmployeePositionID] " & _
            "WHERE " & String.Join(" AND ", lstWhere.ToArray()) & " " & _
            "ORDER BY p.[TimeStamp] ASC"

        'Connect
        Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
            cnn.Open()
            'Setup the command
            Using cmd As New SqlCommand(sSql, cnn)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddWithValue("@FromDate", dtFromDate.Value)
                cmd.Parameters.AddWithValue("@ToDate", dtToDate.Value)
                ' Both ID parameters are always added. When an ID is 0, its condition is left out
                ' of the WHERE list and the parameter is never referenced.
                cmd.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                cmd.Parameters.AddWithValue("@VehicleID", intVehicleID)

                Using da As New SqlDataAdapter(cmd)
                    ' Fill adds rows to the cleared table. On the first call it also creates the
                    ' columns from the result set.
                    da.Fill(m_dtData)
                End Using
            End Using
            cnn.Close()
        End Using

        'Set the datasource
        ugData.SetDataBinding(m_dtData, Nothing, True)
    End Sub

    Private Sub ShowPhoto(intPhotoID As Integer)
        ' Each activation reads the photo row again to get its image bytes.
        Dim drPhoto As clsRalbetoDbPhotos.clsRalbetoDrPhotos = clsRalbetoDbPhotos.GetDataRow(intPhotoID)

        'Show the image
        Dim imgOld As System.Drawing.Image = pbImage.Image
        ' The new image is assigned before the old one is disposed, so the picture box never holds
        ' a disposed image.
        pbImage.Image = GetBitmapFromByteArray(drPhoto.Image)
        If imgOld IsNot Nothing Then imgOld.Dispose()
    End Sub

    Private Sub ClearPhoto()
        Dim imgOld As System.Drawing.Image = pbImage.Image
        pbImage.Image = Nothing
        ' The picture box is cleared first and then the old bitmap is released.
        If imgOld IsNot Nothing Then imgOld.Dispose()
    End Sub
#End Region

End Class

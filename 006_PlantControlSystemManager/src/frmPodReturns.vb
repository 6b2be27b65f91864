' Shows delivery return records from the Returns table in a grid, filtered by a date range and by
' the employee and vehicle chosen in toolbar combo boxes, and prints a report for the selected
' return. Load fills both combo lists while change events are suppressed, then fills the grid
' once. After that, any filter change, toolbar refresh or menu refresh rebuilds the query in
' PopulateGrid and refills the one shared DataTable. GenerateReport copies the active grid row,
' adds licensee details from configuration and adds one report row per photo before opening the
' report viewer. Column order is restored when the grid layout is initialised and saved when the
' form closes.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinToolbars
Imports System.Data.SqlClient
Public Class frmPodReturns

#Region "Member Variables"
    ''' <summary>
    ''' Created on the first PopulateGrid call and reused afterwards, so every refill goes into the
    ''' same table instance that the grid is bound to.
    ''' </summary>
    Private m_dtData As DataTable
    Private m_vlEmployees As ValueList
    Private m_vlVehicles As ValueList
    ''' <summary>
    ''' True while Load sets the dates and combo selections, so their change handlers skip
    ''' PopulateGrid and the grid is queried only once, after both filters are ready.
    ''' </summary>
    Private m_blnIgnoreEvents As Boolean
#End Region

#Region "Form Functionality"

    Private Sub frmPodReturns_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        m_blnIgnoreEvents = True

        dtToDate.Value = Now.Date
        dtFromDate.Value = Now.Date

        PopulateEmployees()
        PopulateVehicles()

        m_blnIgnoreEvents = False

        ' Both combos are at index 0 here, so the first fill uses value 0 for both filters, which
        ' means no employee or vehicle restriction.
        PopulateGrid()
    End Sub

    Private Sub frmPodReturns_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Save the grid layout on close
        Settings.ReturnReportColumns.ReadOrder(ugData)
        Settings.SaveSettings()
    End Sub

    Private Sub ugData_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ugData.MouseDown
        ' The flags are tested bitwise, so a right click is caught even when another button is
        ' held down.
        If (e.Button And MouseButtons.Right) <> 0 Then
            ' Hit-tests the point under the cursor and walks up to its row. Right-clicking a data
            ' row activates it so the context menu acts on it; right-clicking a header or empty
            ' area clears the active row, which disables the report menu item.
            Dim selectedElement As UIElement = ugData.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))
            If selectedElement IsNot Nothing Then
                Dim selectedRow As UltraGridRow = selectedElement.GetContext(GetType(UltraGridRow))
                If selectedRow IsNot Nothing AndAlso selectedRow.IsDataRow Then
                    selectedRow.Selected = True
                    selectedRow.Activated = True
                Else
                    ugData.Selected.Rows.Clear()
                    ugData.ActiveRow = Nothing
                End If
            End If
        End If
    End Sub

    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        ' Rebuilt on each layout initialisation; the DBNull entry lets nullable bit columns show
        ' "(null)" instead of a blank.
        Dim yesNoValueList As New ValueList
        yesNoValueList.ValueListItems.Add(True, "Yes")
        yesNoValueList.ValueListItems.Add(False, "No")
        yesNoValueList.ValueListItems.Add(DBNull.Value, "(null)")

        For Each column In e.Layout.Bands(0).Columns
            If column.DataType Is GetType(Boolean) Then
                column.ValueList = yesNoValueList
            End If
        Next

        ' Restore grid layout on load
        Settings.ReturnReportColumns.ApplyOrder(ugData)
    End Sub

    Private Sub ugData_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugData.AfterRowActivate
        ' The placeholder row shown for an empty result is excluded, so the report is only enabled
        ' for a real data row.
        utmManager.Tools("GenerateReport").SharedProps.Enabled = ugData.ActiveRow IsNot Nothing AndAlso TypeOf ugData.ActiveRow IsNot UltraGridEmptyMessageRow
    End Sub

    Private Sub ugData_BeforeRowDeactivate(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ugData.BeforeRowDeactivate
        ' Disabled first; AfterRowActivate turns it back on only if another data row becomes
        ' active.
        utmManager.Tools("GenerateReport").SharedProps.Enabled = False
    End Sub

    Private Sub utmManager_ToolValueChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles utmManager.ToolValueChanged
        Select Case e.Tool.Key
            Case "Employee"
                If Not m_blnIgnoreEvents Then
                    PopulateGrid()
                End If

            Case "Vehicle"
                If Not m_blnIgnoreEvents Then
                    PopulateGrid()
                End If
        End Select
    End Sub

    Private Sub dtFromDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtFromDate.ValueChanged
        If m_blnIgnoreEvents = False Then
            ' Fixes double population of grid when dt changed
            PopulateGrid()
        End If
    End Sub


    Private Sub dtToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtToDate.ValueChanged
        If m_blnIgnoreEvents = False Then
            ' Fixes double population of grid when dt changed
            PopulateGrid()
        End If
    End Sub


    Private Sub utmManager_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        Select Case e.Tool.Key
            Case "RefreshDisplay"
                PopulateGrid()

            Case "GenerateReport"
                GenerateReport()
        End Select
    End Sub

#End Region

#Region "Subs/Functions"

    Private Sub cmsDeliveryMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsDeliveryMenu.Opening
        ' Uses the same rule as the toolbar button, so the menu and the toolbar agree on when a
        ' report can be generated.
        mnuGenerateReport.Enabled = (ugData.ActiveRow IsNot Nothing AndAlso TypeOf ugData.ActiveRow IsNot UltraGridEmptyMessageRow)
        mnuRefresh.Enabled = True
    End Sub

    Private Sub mnuGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGenerateReport.Click
        If ugData.ActiveRow IsNot Nothing AndAlso TypeOf ugData.ActiveRow IsNot UltraGridEmptyMessageRow Then
            GenerateReport()
        End If
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        PopulateGrid()
    End Sub

#Region "Population"

    Private Sub PopulateEmployees()
        m_vlEmployees = New ValueList
        ' Value 0 stands for "(all)"; PopulateGrid adds an employee clause only for IDs above 0.
        m_vlEmployees.ValueListItems.Add(0, "(all)")

        Dim dr As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition

        ' Looks up the position named in settings. If no such row exists, the list holds only
        ' "(all)"; otherwise only employees in that position are offered.
        dr = clsRalbetoDbEmployeePosition.GetDataRow(New SqlParameter() {
            New SqlParameter("@EmployeePosition", Settings.DelvieryEmployeePosition)
        })

        If dr IsNot Nothing Then
            For Each employee In clsRalbetoDbEmployee.GetDataTable(New SqlParameter() {
                                                               New SqlParameter("@EmployeePositionID", CInt(dr("EmployeePositionID")))
                                                               })

                m_vlEmployees.ValueListItems.Add(CInt(employee("EmployeeID")), CStr(employee("EmployeeFirstName")) & " " & CStr(employee("EmployeeLastName")))
            Next
        End If

        DirectCast(utmManager.Tools("Employee"), ComboBoxTool).ValueList = m_vlEmployees
        ' Index 0 selects "(all)" and raises ToolValueChanged, which is why Load sets the ignore
        ' flag first.
        DirectCast(utmManager.Tools("Employee"), ComboBoxTool).SelectedIndex = 0
    End Sub

    Private Sub PopulateVehicles()
        m_vlVehicles = New ValueList
        m_vlVehicles.ValueListItems.Add(0, "(all)")

        For Each vehicle In clsRalbetoDbVehicle.GetDataTable()
            m_vlVehicles.ValueListItems.Add(CInt(vehicle("VehicleID")), CStr(vehicle("CarPlate")))
        Next

        DirectCast(utmManager.Tools("Vehicle"), ComboBoxTool).ValueList = m_vlVehicles
        DirectCast(utmManager.Tools("Vehicle"), ComboBoxTool).SelectedIndex = 0
    End Sub

    Private Sub PopulateGrid()
        ' Value holds the data value of the selected list item, i.e. the EmployeeID or 0 for
        ' "(all)".
        Dim intEmployeeID As Integer = CInt(DirectCast(utmManager.Tools("Employee"), ComboBoxTool).Value)
        Dim intVehicleID As Integer = CInt(DirectCast(utmManager.Tools("Vehicle"), ComboBoxTool).Value)

        Dim lstWhere As New List(Of String)

        If m_dtData Is Nothing Then
            m_dtData = New DataTable("Report")
        Else
            ' Clear removes the rows but keeps the columns, so Fill appends into the existing
            ' schema and the grid keeps its binding.
            m_dtData.Clear()
        End If

        ' DATEDIFF(D, 0, x) followed by DATEADD truncates a date to midnight. The From bound is
        ' inclusive at midnight, and the To bound is exclusive at the following midnight. With
        ' From and To on the same day, exactly that one whole day is returned.
        lstWhere.Add("r.[Timestamp] >= DATEADD(D, 0, DATEDIFF(D, 0, @FromDate))")
        lstWhere.Add("r.[Timestamp] < DATEADD(D, 1, DATEDIFF(D, 0, @ToDate))")

        If intEmployeeID > 0 Then
            lstWhere.Add("r.[EmployeeID] = @EmployeeID")
        End If

        If intVehicleID > 0 Then
            lstWhere.Add("r.[VehicleID] = @VehicleID")
        End If

        Dim strWhere As String

        If lstWhere.Count > 0 Then
            strWhere = "WHERE " & String.Join(" AND ", lstWhere.ToArray) & " "
        Else
            strWhere = ""
        End If

        ' LEFT JOINs keep returns whose vehicle or employee row is missing; those columns come
        ' back as null.
        Dim strQuery As String = "SELECT " &
            "r.[ReturnID], " &
            "r.[VehicleID], " &
            "r.[EmployeeID], " &
            "r.[CompanyName], " &
            "r.[InvoiceNo], " &
            "r.[Timestamp], " &
            "r.[CartonCount], " &
            "r.[HookCount], " &
            "r.[Notes], " &
            "r.[Emailed], " &
            "r.[FailureReason], " &
            "v.[CarPlate], " &
            "v.[VehicleModel], " &
            "v.[VehicleNote], " &
            "v.[VehicleCapacity], " &
            "e.[EmployeeFirstName], " &
            "e.[EmployeeLastName], " &
            "e.[EmployeePhone], " &
            "e.[EmployeePositionID], " &
            "e.[EmployeeNote], " &
            "e.[EmployeeMaster], " &
            "ep.[EmployeePosition] " &
            "FROM [Returns] r " &
            "LEFT JOIN [Vehicle] v ON v.[VehicleID] = r.[VehicleID] " &
            "LEFT JOIN [Employee] e ON e.[EmployeeID] = r.[EmployeeID] " &
            "LEFT JOIN [EmployeePosition] ep ON ep.[EmployeePositionID] = e.[EmployeePositionID] " & strWhere & "ORDER BY r.[Timestamp] ASC"

        Using scSql As New SqlConnection(Connection.RalbetoConnectionString)
            scSql.Open()

            Using sqlCmd As New SqlCommand(strQuery, scSql)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddWithValue("@FromDate", dtFromDate.Value)
                sqlCmd.Parameters.AddWithValue("@ToDate", dtToDate.Value)
                ' Both ID parameters are always supplied. When a filter is 0 its clause is left
                ' out and the parameter is simply unreferenced.
                sqlCmd.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                sqlCmd.Parameters.AddWithValue("@VehicleID", intVehicleID)

                Using sqlDa As New SqlDataAdapter(sqlCmd)
                    sqlDa.Fill(m_dtData)
                End Using
            End Using

            scSql.Close()
        End Using

        ' Rebinding raises InitializeLayout, which reapplies the Yes/No lists and the saved column
        ' order.
        ugData.SetDataBinding(m_dtData, Nothing, True)

        ' The report button is enabled only when the query returned rows and a data row is active.
        utmManager.Tools("GenerateReport").SharedProps.Enabled = m_dtData.Rows.Count > 0 AndAlso ugData.ActiveRow IsNot Nothing AndAlso TypeOf ugData.ActiveRow IsNot UltraGridEmptyMessageRow
    End Sub

#End Region

#End Region

#Region "Reporting"

    Private Sub GenerateReport()
        ' Indexing this dictionary with a key that is missing from configuration throws, and that
        ' stops the report before anything is shown.
        Dim dicConfig As Dictionary(Of String, String) = clsRalbetoDbConfig.GetConfigDictionary

        Dim args As Object()
        Dim returnID As Integer

        Using dtActiveReturn As New dsPodReturns.ReportDataTable
            ' Copy everything to report
            dtActiveReturn.ImportRow(DirectCast(ugData.ActiveRow.ListObject, System.Data.DataRowView).Row)

            ' The table was empty before the import, so the last row is the imported one.
            Dim drNewRow As dsPodReturns.ReportRow = dtActiveReturn.Rows(dtActiveReturn.Rows.Count - 1)

            With drNewRow
                .LicensedAddressCountry = dicConfig("LicensedAddressCountry")
                .LicensedAddressPostcode = dicConfig("LicensedAddressPostcode")
                .LicensedAddressState = dicConfig("LicensedAddressState")
                .LicensedAddressStreet = dicConfig("LicensedAddressStreet")
                .LicensedAddressSuburb = dicConfig("LicensedAddressSuburb")
                .LicensedCompany = dicConfig("LicensedCompany")
                .LicensedCompanyABN = dicConfig("LicensedCompanyABN")
                .LicensedEmail = dicConfig("LicensedEmail")
                .LicensedTel = dicConfig("LicensedTel")
                ' The values are captured inside the Using so they outlive the temporary table and
                ' can seed every report row below.
                args = .ItemArray
                returnID = .ReturnID
            End With
        End Using

        Using dtReport As New dsPodReturns.ReportDataTable

            Using dtPhotos As clsRalbetoDbPhotos.clsRalbetoDtPhotos = clsRalbetoDbPhotos.GetDataTable(New SqlParameter() {
                CreateSqlParameter("@ReturnID", SqlDbType.Int, returnID)
                })
                If dtPhotos.Rows.Count > 0 Then
                    For Each drPhoto As clsRalbetoDbPhotos.clsRalbetoDrPhotos In dtPhotos.Rows
                        Dim drReport As dsPodReturns.ReportRow

                        ' Each photo gets its own copy of the same field values, differing only in
                        ' Image; a return with 3 photos yields 3 report rows.
                        drReport = dtReport.Rows.Add(args)
                        ' Each stored photo is decoded and passed to ResizeBitmapFixAspectRatio
                        ' with a 1128×480 target, 24-bit RGB and a white background, then
                        ' re-encoded as JPEG.
                        drReport.Image = GetByteArrayFromBitmap(ResizeBitmapFixAspectRatio(GetBitmapFromByteArray(drPhoto.Image),
                                                              New Size(1128, 480), Drawing.Imaging.PixelFormat.Format24bppRgb, Color.White), Drawing.Imaging.ImageFormat.Jpeg)
                    Next
                Else
                    Dim drReport As dsPodReturns.ReportRow

                    ' With no photos, one row with a null image is still added, so the report
                    ' prints the return details alone.
                    drReport = dtReport.Rows.Add(args)
                    drReport.SetImageNull()
                End If
            End Using

            ' ShowDialog blocks until the viewer closes. The viewer is disposed first, then
            ' dtReport when the outer Using ends.
            Using frmReport As New frmReportViewer(GetReportFile("ReturnReport.rpt"), dtReport)
                ' Show the report
                frmReport.ShowDialog()
            End Using
        End Using
    End Sub

#End Region

End Class

' Lists delivery events that have at least one photo, filtered by a date range, an employee, a
' vehicle and a customer, shows the photos of the selected event in a gallery, and builds a photo
' report for it. Load fills the three filter combo boxes while m_blnIgnoreEvents is set, then
' queries once. PopulateGrid rebuilds the WHERE clause from the current filters, refills the
' shared m_dtData and rebinds the grid. Activating a row enables the report tool and loads its
' photos, and leaving a row disables the tool and disposes the photos. GenerateReport copies the
' active row once per photo into a report table and opens the report viewer.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

Public Class frmPodDeliveryPhotos

#Region "Variables"

    ''' <summary>
    ''' One DataTable is reused for every refresh. It is created on the first PopulateGrid and
    ''' cleared on later ones. GenerateReport copies its column schema, so it has to have been
    ''' filled first, which Load guarantees by calling PopulateGrid.
    ''' </summary>
    Private m_dtData As DataTable
    ''' <summary>
    ''' The ValueLists are kept on the form because they are bound to the Employee, Vehicle and
    ''' Customer combo tools whose Value PopulateGrid reads.
    ''' </summary>
    Private m_vlEmployees As ValueList
    Private m_vlVehicles As ValueList
    Private m_vlCustomers As ValueList
    ''' <summary>
    ''' While this is True, the date and combo change handlers return without querying. This keeps
    ''' the initial dates and SelectedIndex assignments during Load from each firing PopulateGrid.
    ''' </summary>
    Private m_blnIgnoreEvents As Boolean

#End Region

#Region "Form Events"

    Private Sub frmPodDeliveryPhotos_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        ' The flag is raised before the dates and combos are set, so their change events exit
        ' early. PopulateGrid runs only after all three combos hold a value, because it reads all
        ' of them with CInt.
        m_blnIgnoreEvents = True
        ' Both dates default to today, so the first view covers from midnight today up to midnight
        ' tomorrow.
        dtToDate.Value = Now().Date
        dtFromDate.Value = Now().Date
        PopulateEmployees()
        PopulateVehicles()
        PopulateCustomers()
        m_blnIgnoreEvents = False

        ' Repopulate
        PopulateGrid()

    End Sub

    ''' <summary>
    ''' Captures the user's current column order from the grid and persists it. InitializeLayout
    ''' restores it through ApplyOrder the next time data is bound.
    ''' </summary>
    Private Sub frmPodDeliveryPhotos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Settings.DeliveryPhotosColumns.ReadOrder(ugData)
        Settings.SaveSettings()

    End Sub

#End Region

#Region "Grid Events"

    Private Sub ugData_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ugData.DoubleClick

        ' The empty-message row is the grid's placeholder when there are no rows and has no
        ' ListObject. GenerateReport reads ActiveRow.ListObject as a DataRowView, so only a real
        ' data row may reach it.
        If ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow Then
            GenerateReport()
        End If

    End Sub

    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout

        ' Setup ValueList for boolean columns
        Const strYes As String = "Yes"
        Const strNo As String = "No"
        Const strNull As String = "(null)"
        ' One shared ValueList shows Boolean cells as Yes/No and nulls as "(null)" instead of the
        ' default checkbox.
        Dim vlBoolean As ValueList = New ValueList()
        vlBoolean.ValueListItems.Add(True, strYes)
        vlBoolean.ValueListItems.Add(False, strNo)
        vlBoolean.ValueListItems.Add(DBNull.Value, strNull)

        ' Only columns of the top band whose data type is Boolean get the list; other columns are
        ' left unchanged.
        Dim colIterator = e.Layout.Bands(0).Columns.GetEnumerator()
        While colIterator.MoveNext()
            Dim current = colIterator.Current
            If current.DataType Is GetType(Boolean) Then
                current.ValueList = vlBoolean
            End If
        End While

        ' Set SignatureImage Editor
        e.Layout.Bands(0).Columns("DeliveryAcceptSignature").Editor = New EmbeddableImageRenderer()

        ' Apply custom column ordering
        Settings.DeliveryPhotosColumns.ApplyOrder(ugData)

    End Sub

    Private Sub ugData_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugData.InitializeRow

        ' A PaymentType holding an empty string is shown as "Account" with no amount. A DBNull
        ' PaymentType fails the TypeOf String test and is left as is.
        If TypeOf e.Row.Cells("PaymentType").Value Is String AndAlso CStr(e.Row.Cells("PaymentType").Value) = "" Then
            e.Row.Cells("PaymentType").Value = "Account"
            e.Row.Cells("PaymentAmount").Value = DBNull.Value
        End If

    End Sub

    Private Sub ugData_AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs) Handles ugData.AfterRowActivate

        ' Runs for each newly activated real row. The DeliveryEventID cell drives which photos are
        ' loaded into the gallery.
        If ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow Then
            utmManager.Tools("GenerateReport").SharedProps.Enabled = True
            ShowPhotos(CInt(ugData.ActiveRow.Cells("DeliveryEventID").Value))
        End If

    End Sub

    Private Sub ugData_BeforeRowDeactivate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ugData.BeforeRowDeactivate

        ' The tool is switched off and the old row's bitmaps are disposed before the next row
        ' activates. AfterRowActivate turns the tool back on only for a real row.
        utmManager.Tools("GenerateReport").SharedProps.Enabled = False
        ClearPhotos()

    End Sub

#End Region

#Region "Toolbar Events"

    Private Sub utmManager_ToolValueChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles utmManager.ToolValueChanged

        ' ComboBoxTool selection changes arrive here. Only the three filter combos requery, and
        ' not while Load is populating them.
        Select Case e.Tool.Key
            Case "Employee", "Vehicle", "Customer"
                If m_blnIgnoreEvents Then Exit Select
                PopulateGrid()
        End Select

    End Sub

    ''' <summary>
    ''' Each date change requeries at once. If From is later than To, the two date conditions cannot
    ''' both hold and the grid comes back empty.
    ''' </summary>
    Private Sub dtFromDate_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtFromDate.ValueChanged

        If m_blnIgnoreEvents Then Exit Sub
        PopulateGrid()

    End Sub

    Private Sub dtToDate_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtToDate.ValueChanged

        If m_blnIgnoreEvents Then Exit Sub
        PopulateGrid()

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

#Region "Context Menu Events"

    Private Sub cmsPhotoMenu_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cmsPhotoMenu.Opening

        ' Evaluated each time the menu opens, so the report item follows whichever row is active
        ' at that moment.
        mnuGenerateReport.Enabled = (ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow)
        mnuRefresh.Enabled = True

    End Sub

    Private Sub mnuGenerateReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGenerateReport.Click

        GenerateReport()

    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRefresh.Click

        PopulateGrid()

    End Sub

#End Region

#Region "Gallery Events"

    Private Sub igGallery_ItemDoubleClicked(ByVal sender As Object, ByVal e As ImageGallery.ImageGalleryItemDoubleClickEventArgs) Handles igGallery.ItemDoubleClicked

        ' The dialog is shown modally and disposed afterwards. The bitmap it receives still
        ' belongs to the gallery item and is disposed later by ClearPhotos.
        Using dialog As New frmPodImageViewer
            dialog.Image = e.Item.Image
            dialog.ShowDialog()
        End Using

    End Sub

#End Region

#Region "Data"

    Private Sub PopulateEmployees()

        ' Define value list
        m_vlEmployees = New ValueList()
        ' ID 0 stands for "(all)". PopulateGrid adds the employee filter only for IDs greater than
        ' 0.
        m_vlEmployees.ValueListItems.Add(0, "(all)")

        ' Get from database
        Dim drDeliveryPosition As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition
        ' Only employees whose position matches the configured delivery position are listed. If
        ' that position row is not found, the list holds just "(all)".
        drDeliveryPosition = clsRalbetoDbEmployeePosition.GetDataRow(New SqlParameter() {New SqlParameter("@EmployeePosition", Settings.DelvieryEmployeePosition)})
        If drDeliveryPosition IsNot Nothing Then
            For Each drEmployee As clsRalbetoDbEmployee.clsRalbetoDrEmployee In clsRalbetoDbEmployee.GetDataTable(New SqlParameter() {New SqlParameter("@EmployeePositionID", CInt(drDeliveryPosition("EmployeePositionID")))})
                ' The item value is the EmployeeID and the display text is the first and last name
                ' separated by a space.
                m_vlEmployees.ValueListItems.Add(CInt(drEmployee("EmployeeID")), CStr(drEmployee("EmployeeFirstName")) & " " & CStr(drEmployee("EmployeeLastName")))
            Next
        End If

        ' Bind ValueList to tool
        CType(utmManager.Tools("Employee"), ComboBoxTool).ValueList = m_vlEmployees
        ' Select the first element
        CType(utmManager.Tools("Employee"), ComboBoxTool).SelectedIndex = 0

    End Sub

    Private Sub PopulateVehicles()

        ' Define value list
        m_vlVehicles = New ValueList()
        ' As with employees, 0 means no vehicle filter. Each vehicle is shown by its CarPlate.
        m_vlVehicles.ValueListItems.Add(0, "(all)")

        ' Get from database
        For Each drVehicle As clsRalbetoDbVehicle.clsRalbetoDrVehicle In clsRalbetoDbVehicle.GetDataTable()
            m_vlVehicles.ValueListItems.Add(CInt(drVehicle("VehicleID")), CStr(drVehicle("CarPlate")))
        Next

        ' Bind ValueList to tool
        CType(utmManager.Tools("Vehicle"), ComboBoxTool).ValueList = m_vlVehicles
        ' Select the first element
        CType(utmManager.Tools("Vehicle"), ComboBoxTool).SelectedIndex = 0

    End Sub

    Private Sub PopulateCustomers()

        ' Define value list
        m_vlCustomers = New ValueList()
        ' Customers use -1 for "(all)" because 0 is taken by "(none)". PopulateGrid filters
        ' whenever the ID is greater than -1, so "(none)" yields the condition o.CompanyID = 0.
        m_vlCustomers.ValueListItems.Add(-1, "(all)")
        m_vlCustomers.ValueListItems.Add(0, "(none)")

        ' Get from database
        For Each drCustomer As clsRalbetoDbCompany.clsRalbetoDrCompany In clsRalbetoDbCompany.GetDataTable()
            m_vlCustomers.ValueListItems.Add(CInt(drCustomer("CompanyID")), CStr(drCustomer("CompanyName")))
        Next

        ' Bind ValueList to tool
        CType(utmManager.Tools("Customer"), ComboBoxTool).ValueList = m_vlCustomers
        ' Select the first element
        CType(utmManager.Tools("Customer"), ComboBoxTool).SelectedIndex = 0

    End Sub

    Private Sub PopulateGrid()

        ' Get the selected employee
        Dim intEmployeeID As Integer
        ' The combo Value is the data value of the selected ValueListItem, so these are the IDs
        ' added in the Populate methods rather than display text.
        intEmployeeID = CInt(CType(utmManager.Tools("Employee"), ComboBoxTool).Value)

        ' Get the selected vehicle
        Dim intVehicleID As Integer
        intVehicleID = CInt(CType(utmManager.Tools("Vehicle"), ComboBoxTool).Value)

        ' Get the selected customer
        Dim intCustomerID As Integer
        intCustomerID = CInt(CType(utmManager.Tools("Customer"), ComboBoxTool).Value)

        ' Setup SQL statement
        Dim lstWhere As New List(Of String)
        ' Add date filter
        If m_dtData Is Nothing Then m_dtData = New DataTable("Delivery") Else m_dtData.Clear()
        ' DATEDIFF(D, 0, x) counts whole days from the base date and DATEADD turns that back into
        ' midnight. For From = To = the 5th at 14:30, rows from 5th 00:00 inclusive up to 6th
        ' 00:00 exclusive are returned, regardless of the time parts the pickers hold.
        lstWhere.Add("de.[DeliveryAcceptTimestamp] >= DATEADD(D, 0, DATEDIFF(D, 0, @FromDate))")
        lstWhere.Add("de.[DeliveryAcceptTimestamp] < DATEADD(D, 1, DATEDIFF(D, 0, @ToDate))")
        ' Add the OrderDelivery = 1 filter
        lstWhere.Add("o.[OrderDelivery] = 1")
        ' Apply employee condition
        If intEmployeeID > 0 Then
            ' Each optional condition is appended only when a specific item is selected. The
            ' clauses are joined with AND, so the filters narrow each other.
            lstWhere.Add("d.[EmployeeID] = @EmployeeID")
        End If
        ' Apply vehicle condition
        If intVehicleID > 0 Then
            lstWhere.Add("d.[VehicleID] = @VehicleID")
        End If
        ' Apply customer condition
        If intCustomerID > -1 Then
            lstWhere.Add("o.[CompanyID] = @CompanyID")
        End If

        ' Ensure there at least is one picture associated with each DeliveryAccept
        lstWhere.Add("(SELECT COUNT(p.[PhotoID]) FROM [Photos] p WHERE p.[DeliveryEventID] = de.[DeliveryEventID] GROUP BY p.[DeliveryEventID]) > 0")

        ' All joins are INNER. A delivery event lacking any joined row, such as a matching
        ' DeliveryDetails row, a suburb, a state, a company type or an employee position, is left
        ' out even if it has photos. Rows come back oldest acceptance first.
        Dim strSql As String = "" & _
            "SELECT " & _
            "de.[DeliveryEventID], " & _
            "de.[DeliveryAcceptPerson], " & _
            "de.[DeliveryAcceptSignature], " & _
            "de.[PaymentType], " & _
            "de.[PaymentAmount], " & _
            "de.[DeliveryAcceptTimestamp], " & _
            "de.[DeliverEmployeeID], " & _
            "de.[DeliveredCartonCount], " & _
            "de.[DeliveredHookCount], " & _
            "dd.[DeliveryPriority], " & _
            "dd.[DeliveryInstructions], " & _
            "d.[DeliveryID], " & _
            "d.[DeliveryDate], " & _
            "d.[DeliveryInactive], " & _
            "v.[VehicleID], " & _
            "v.[CarPlate], " & _
            "v.[VehicleModel], " & _
            "v.[VehicleNote], " & _
            "v.[VehicleInactive], " & _
            "v.[VehicleCapacity], " & _
            "o.[OrderID], " & _
            "o.[OrderedDate], " & _
            "o.[OrderInstructions], " & _
            "o.[OrderPackaged], " & _
            "o.[OrderPickup], " & _
            "o.[OrderCheckoutDate], " & _
            "o.[OrderInactive], " & _
            "o.[OrderNo], " & _
            "o.[OrderHalfPackaged], " & _
            "o.[OrderNote], " & _
            "o.[OrderDelivery], " & _
            "o.[OrderExported], " & _
            "o.[OrderReady], " & _
            "o.[OrderHookCount], " & _
            "o.[OrderCartonCount], " & _
            "o.[OrderAccountID], " & _
            "o.[OrderSlip], " & _
            "c.[CompanyID], " & _
            "c.[CompanyName], " & _
            "c.[CompanyAddress], " & _
            "c.[CompanyPricingLevel], " & _
            "c.[CompanyInactive], " & _
            "c.[CompanyWebsite], " & _
            "c.[CompanyTruckRunNo], " & _
            "c.[CompanyCode], " & _
            "c.[CompanyPostalAddress], " & _
            "c.[CompanyStatus], " & _
            "c.[CompanyEditDate], " & _
            "c.[CompanyRebate], " & _
            "c.[GroupID], " & _
            "c.[CompanyCreditDays], " & _
            "c.[CompanyRequiresOrderNo], " & _
            "c.[CompanyEmailAddress], " & _
            "c.[CompanyFax], " & _
            "c.[CompanyTel], " & _
            "c.[CompanyCustomText1], " & _
            "c.[CompanyCustomText2], " & _
            "c.[CompanyCustomText3], " & _
            "c.[CompanyCustomText4], " & _
            "c.[CompanyCustomText5], " & _
            "c.[CompanyStandingOrderNoDate], " & _
            "c.[CompanyStandingOrderNo], " & _
            "c.[CompanyNote], " & _
            "su.[SuburbID], " & _
            "su.[SuburbName], " & _
            "su.[SuburbPostcode], " & _
            "st.[StateID], " & _
            "st.[StateName], " & _
            "ct.[CompanyTypeID], " & _
            "ct.[CompanyTypeDesc], " & _
            "ct.[CompanyTypeInactive], " & _
            "e.[EmployeeID], " & _
            "e.[EmployeeFirstName], " & _
            "e.[EmployeeLastName], " & _
            "e.[EmployeePhone], " & _
            "e.[EmployeeNote], " & _
            "e.[EmployeeInactive], " & _
            "ep.[EmployeePosition] " & _
            "FROM [DeliveryEvent] de " & _
            "INNER JOIN [Orders] o ON o.[OrderID] = de.[OrderID] " & _
            "INNER JOIN [Delivery] d ON d.[DeliveryID] = de.[DeliveryID] " & _
            "INNER JOIN [DeliveryDetails] dd ON dd.[OrderID] = de.[OrderID] AND dd.[DeliveryID] = de.[DeliveryID] " & _
            "INNER JOIN [Vehicle] v ON v.[VehicleID] = d.[VehicleID] " & _
            "INNER JOIN [Company] c ON c.[CompanyID] = o.[CompanyID] " & _
            "INNER JOIN [Suburb] su ON su.[SuburbID] = c.[SuburbID] " & _
            "INNER JOIN [State] st ON st.[StateID] = c.[StateID] " & _
            "INNER JOIN [CompanyType] ct ON ct.[CompanyTypeID] = c.[CompanyTypeID] " & _
            "INNER JOIN [Employee] e ON e.[EmployeeID] = de.[DeliverEmployeeID] " & _
            "INNER JOIN [EmployeePosition] ep ON ep.[EmployeePositionID] = e.[EmployeePositionID] " & _
            "WHERE " & String.Join(" AND ", lstWhere.ToArray) & " " & _
            "ORDER BY de.[DeliveryAcceptTimestamp] ASC" & _
            ""

        ' Create connection
        Using sqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
            ' Open connection
            sqlConnection.Open()
            ' Create command
            Using sqlCommand = New SqlCommand(strSql, sqlConnection)
                ' Set command timeout
                sqlCommand.CommandTimeout = 30
                ' Add parameters
                sqlCommand.Parameters.AddWithValue("@FromDate", dtFromDate.Value)
                ' All five parameters are always added, even when their condition was not put in
                ' the WHERE clause. SQL Server accepts declared parameters that the statement does
                ' not reference.
                sqlCommand.Parameters.AddWithValue("@ToDate", dtToDate.Value)
                sqlCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                sqlCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
                sqlCommand.Parameters.AddWithValue("@CompanyID", intCustomerID)
                ' Create DataAdapter
                Using sqlDataAdapter = New SqlDataAdapter(sqlCommand)
                    ' Fill dataset
                    sqlDataAdapter.Fill(m_dtData)
                End Using
            End Using
            ' Close connection
            sqlConnection.Close()
        End Using

        ' Disable GenerateReport tool
        utmManager.Tools("GenerateReport").SharedProps.Enabled = False

        ' Set DataSource
        ugData.SetDataBinding(m_dtData, Nothing, True)

    End Sub

    Private Sub ClearPhotos()

        ' The photos are disposed once they are off the gallery and no longer selected, so
        ' moving through rows does not pile up bitmaps.
        Dim aigiOld As ImageGalleryItem() = igGallery.Items.ToArray()
        ' The selection is cleared before the items are removed, so the gallery holds no reference
        ' to an item whose image is about to be disposed.
        igGallery.SelectedItem = Nothing
        igGallery.Items.Clear()
        ' Images are disposed from the snapshot taken before Clear, because the gallery collection
        ' is already empty at this point.
        For Each igiOld As ImageGalleryItem In aigiOld
            If igiOld.Image IsNot Nothing Then igiOld.Image.Dispose()
        Next

    End Sub

    ''' <summary>
    ''' ClearPhotos runs first, so the previous bitmaps are disposed even when BeforeRowDeactivate
    ''' did not fire. When it did fire, clearing the empty gallery again does nothing.
    ''' </summary>
    Private Sub ShowPhotos(ByVal intDeliveryEventID As Integer)

        ' Clear Gallery
        ClearPhotos()

        ' Fill GalleryItems
        Using dt As clsRalbetoDbPhotos.clsRalbetoDtPhotos = clsRalbetoDbPhotos.GetDataTable(New SqlParameter() {CreateSqlParameter("@DeliveryEventID", SqlDbType.Int, intDeliveryEventID)})
            For Each dr As clsRalbetoDbPhotos.clsRalbetoDrPhotos In dt.Rows
                ' Each gallery item is keyed by the PhotoID as text and captioned with the photo's
                ' InvoiceNo, and its bitmap is decoded from the stored bytes.
                igGallery.Items.Add(New ImageGalleryItem(CStr(dr.PhotoID), dr.InvoiceNo, GetBitmapFromByteArray(dr.Image)))
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Builds a report table with one row per photo of the active delivery event, each row carrying
    ''' the whole grid row, the photo, the signature and the licensed-company details. It then shows
    ''' the table in the report viewer.
    ''' </summary>
    Private Sub GenerateReport()

        ' Connection config
        Dim dicConfig As Dictionary(Of String, String) = clsRalbetoDbConfig.GetConfigDictionary()

        ' Create report dataset
        Using dtReport As New DataTable("Report")

            ' Create columns
            For Each dcData As DataColumn In m_dtData.Columns
                ' The report columns copy the names and types of m_dtData so that ImportRow below
                ' can match the grid row's values column by column.
                dtReport.Columns.Add(dcData.ColumnName, dcData.DataType)
            Next
            ' Holds one processed photo per report row, stored as encoded bytes rather than as a
            ' Bitmap.
            dtReport.Columns.Add("Image", GetType(Byte()))

            ' Add licensed address etc.
            dtReport.Columns.Add("LicensedAddressCountry", GetType(String))
            dtReport.Columns.Add("LicensedAddressPostcode", GetType(String))
            dtReport.Columns.Add("LicensedAddressState", GetType(String))
            dtReport.Columns.Add("LicensedAddressStreet", GetType(String))
            dtReport.Columns.Add("LicensedAddressSuburb", GetType(String))
            dtReport.Columns.Add("LicensedCompany", GetType(String))
            dtReport.Columns.Add("LicensedCompanyABN", GetType(String))
            dtReport.Columns.Add("LicensedEmail", GetType(String))
            dtReport.Columns.Add("LicensedTel", GetType(String))

            ' Fill rows
            Using dt As clsRalbetoDbPhotos.clsRalbetoDtPhotos = clsRalbetoDbPhotos.GetDataTable(New SqlParameter() {CreateSqlParameter("@DeliveryEventID", SqlDbType.VarChar, CStr(CType(ugData.ActiveRow.ListObject, DataRowView).Row("DeliveryEventID")))})
                ' The loop adds one report row per photo. The same active grid row is imported on
                ' every pass, so a delivery with three photos gives three rows that differ only in
                ' Image.
                For Each drPhotos As clsRalbetoDbPhotos.clsRalbetoDrPhotos In dt.Rows
                    ' ImportRow appends the copied row at the end of the table, so the new row is
                    ' always at index Count - 1.
                    dtReport.ImportRow(CType(ugData.ActiveRow.ListObject, DataRowView).Row)
                    Dim drReport As DataRow = dtReport.Rows(dtReport.Rows.Count - 1)
                    ' The decoded photo goes through ResizeBitmapFixAspectRatio with a 1128 x 480
                    ' target, 24-bit RGB and a white colour, and is then encoded as JPEG bytes for
                    ' the report.
                    drReport("Image") = GetByteArrayFromBitmap(ResizeBitmapFixAspectRatio(GetBitmapFromByteArray(drPhotos.Image), New Size(1128, 480), Imaging.PixelFormat.Format24bppRgb, Color.White), Drawing.Imaging.ImageFormat.Jpeg)
                    ' The raw signature bytes are replaced with the bitmap form made for Crystal
                    ' Reports. A delivery without a signature keeps the null.
                    If Not IsDBNull(drReport("DeliveryAcceptSignature")) Then
                        drReport("DeliveryAcceptSignature") = CreateCrystalReportsSignatureBitmap(CType(drReport("DeliveryAcceptSignature"), Byte()))
                    End If
                    ' The same configuration values are repeated on every row so the report can
                    ' print them from any row. A missing key makes the Dictionary indexer throw a
                    ' KeyNotFoundException, and no report is shown.
                    drReport("LicensedAddressCountry") = dicConfig("LicensedAddressCountry")
                    drReport("LicensedAddressPostcode") = dicConfig("LicensedAddressPostcode")
                    drReport("LicensedAddressState") = dicConfig("LicensedAddressState")
                    drReport("LicensedAddressStreet") = dicConfig("LicensedAddressStreet")
                    drReport("LicensedAddressSuburb") = dicConfig("LicensedAddressSuburb")
                    drReport("LicensedCompany") = dicConfig("LicensedCompany")
                    drReport("LicensedCompanyABN") = dicConfig("LicensedCompanyABN")
                    drReport("LicensedEmail") = dicConfig("LicensedEmail")
                    drReport("LicensedTel") = dicConfig("LicensedTel")
                Next
            End Using

            ' Open report
            Using dialog As New frmReportViewer(GetReportFile("DeliveryImagesReport.rpt"), dtReport)
                ' The viewer is modal, so dtReport stays alive while the report is open and is
                ' disposed by the outer Using only after the dialog closes.
                dialog.ShowDialog()
            End Using

        End Using

    End Sub

#End Region

End Class

' Shows delivered order lines for a date range in a grid. The range can be narrowed by employee,
' vehicle and customer combo tools, and the user can edit a row, reset its delivery, or print a
' delivery report for the active row. Load fills the three filter lists while events are
' suppressed, then queries once; after that, any filter or date change queries again. m_dtData is
' reused across queries and stays bound to ugData. Column order is applied when the grid layout
' initializes and saved when the form closes. GetReportTable and GetReportItemsTable read from
' ugData.ActiveRow, so they need an active data row.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid

Public Class frmPodDeliveryReport
#Region "Members"
    ''' <summary>
    ''' Created on the first PopulateGrid and cleared and refilled after that, so the grid keeps the
    ''' same table instance. Reset writes straight into its rows.
    ''' </summary>
    Private m_dtData As DataTable

    ''' <summary>
    ''' Each list maps an ID to a display text, with 0 as "(all)". PopulateGrid treats an ID above 0
    ''' as a filter.
    ''' </summary>
    Private m_vlEmployees As ValueList
    Private m_vlVehicles As ValueList
    Private m_vlCustomers As ValueList

    ''' <summary>
    ''' True during Load so that setting the dates and each combo's SelectedIndex does not start a
    ''' query before all three combos hold values.
    ''' </summary>
    Private m_blnIgnoreEvents As Boolean
#End Region

    Private Sub frmPodDeliveryReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_blnIgnoreEvents = True

        ' Both dates start at today, so the first query covers only today's deliveries.
        dtToDate.Value = Now.Date
        dtFromDate.Value = Now.Date

        PopulateEmployees()
        PopulateVehicles()
        PopulateCustomers()

        m_blnIgnoreEvents = False

        ' Runs after the flag is cleared, so this is the single query made on load.
        PopulateGrid()
    End Sub

    Private Sub frmPodDeliveryReport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Captures the user's current column order from the grid before the settings are written.
        Settings.DeliveryReportColumns.ReadOrder(ugData)
        Settings.SaveSettings()
    End Sub

    Private Sub ugData_DoubleClick(sender As Object, e As EventArgs) Handles ugData.DoubleClick
        ' A row qualifies only if it is a real data row with a DeliveryEventID. Lines with no
        ' delivery event come from the LEFT JOIN with DBNull there. The same test is repeated in
        ' AfterRowActivate and cmsDeliveryMenu_Opening.
        If ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow AndAlso Not TypeOf ugData.ActiveRow.Cells("DeliveryEventID").Value Is DBNull Then
            GenerateReport()
        End If
    End Sub
    Private Sub ugData_MouseDown(sender As Object, e As MouseEventArgs) Handles ugData.MouseDown
        ' Tests the right-button bit, so a right press combined with other buttons also counts.
        If (e.Button And System.Windows.Forms.MouseButtons.Right) <> 0 Then
            ' Hit-tests the click point. A right-click on a data row selects and activates it so
            ' the context menu acts on that row. Anywhere else, the selection and active row are
            ' cleared, which makes cmsDeliveryMenu_Opening disable the row actions.
            Dim clicked As Infragistics.Win.UIElement = ugData.DisplayLayout.UIElement.ElementFromPoint(New System.Drawing.Point(e.X, e.Y))
            If clicked IsNot Nothing Then
                Dim row As UltraGridRow = DirectCast(clicked.GetContext(GetType(UltraGridRow)), UltraGridRow)
                If row IsNot Nothing AndAlso row.IsDataRow Then
                    row.Selected = True
                    row.Activated = True
                Else
                    ugData.Selected.Rows.Clear()
                    ugData.ActiveRow = Nothing
                End If
            End If
        End If
    End Sub

    Private Sub ugData_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        ' One list is shared by every Boolean column in band 0. DBNull gets its own text because
        ' columns from the LEFT JOINed tables can be null.
        Dim vlBool As New ValueList
        vlBool.ValueListItems.Add(True, "Yes")
        vlBool.ValueListItems.Add(False, "No")
        vlBool.ValueListItems.Add(DBNull.Value, "(null)")

        For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
            If col.DataType Is GetType(Boolean) Then
                col.ValueList = vlBool
            End If
        Next

        ' Shows the stored signature bytes as an image instead of raw data.
        e.Layout.Bands(0).Columns("DeliveryAcceptSignature").Editor = New Infragistics.Win.EmbeddableImageRenderer()
        ' 12-hour clock with an AM/PM marker.
        e.Layout.Bands(0).Columns("DeliveryAcceptTimestamp").Format = "yyyy/MM/dd hh:mm:ss tt"

        ' Applied after the column setup. It runs whenever the layout initializes, which includes
        ' each rebinding in PopulateGrid.
        Settings.DeliveryReportColumns.ApplyOrder(ugData)
    End Sub

    Private Sub ugData_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugData.InitializeRow
        ' A PaymentType of "" is rewritten to "Account" and its amount cleared. A null PaymentType
        ' is not a String, so it is left as is. The new values go into the row's cells, not just
        ' its display.
        If TypeOf e.Row.Cells("PaymentType").Value Is String AndAlso DirectCast(e.Row.Cells("PaymentType").Value, String) = "" Then
            e.Row.Cells("PaymentType").Value = "Account"
            e.Row.Cells("PaymentAmount").Value = DBNull.Value
        End If
    End Sub

    Private Sub ugData_AfterRowActivate(sender As Object, e As EventArgs) Handles ugData.AfterRowActivate
        ' Recomputed on each activation. BeforeRowDeactivate switches the tool off first, so it is
        ' never left enabled for an unsuitable row.
        utmManager.Tools("GenerateReport").SharedProps.Enabled = ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow AndAlso Not TypeOf ugData.ActiveRow.Cells("DeliveryEventID").Value Is DBNull
    End Sub
    Private Sub ugData_BeforeRowDeactivate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ugData.BeforeRowDeactivate
        utmManager.Tools("GenerateReport").SharedProps.Enabled = False
    End Sub

    ''' <summary>
    ''' Only the three filter combos cause a query. The flag stops the SelectedIndex assignments
    ''' made during Load from querying.
    ''' </summary>
    Private Sub utmManager_ToolValueChanged(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles utmManager.ToolValueChanged
        Select Case e.Tool.Key
            Case "Employee", "Vehicle", "Customer"
                If Not m_blnIgnoreEvents Then
                    PopulateGrid()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' There is no check that From precedes To. If From is later, the two date criteria cannot both
    ''' hold and the grid comes back empty.
    ''' </summary>
    Private Sub dtFromDate_ValueChanged(sender As Object, e As EventArgs) Handles dtFromDate.ValueChanged
        If Not m_blnIgnoreEvents Then
            PopulateGrid()
        End If
    End Sub

    Private Sub dtToDate_ValueChanged(sender As Object, e As EventArgs) Handles dtToDate.ValueChanged
        If Not m_blnIgnoreEvents Then
            PopulateGrid()
        End If
    End Sub

    Private Sub utmManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        Select Case e.Tool.Key
            Case "RefreshDisplay"
                PopulateGrid()
            Case "GenerateReport"
                GenerateReport()
        End Select
    End Sub


    Private Sub cmsDeliveryMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsDeliveryMenu.Opening
        ' Refresh is always available. Generate, edit and reset need a row that already has a
        ' delivery event.
        Dim blnIsDeliveryEvent As Boolean = ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow AndAlso Not TypeOf ugData.ActiveRow.Cells("DeliveryEventID").Value Is DBNull

        mnuGenerateReport.Enabled = blnIsDeliveryEvent
        mnuEdit.Enabled = blnIsDeliveryEvent
        mnuRefresh.Enabled = True
        mnuResetDelivery.Enabled = blnIsDeliveryEvent
    End Sub
    Private Sub mnuGenerateReport_Click(sender As Object, e As EventArgs) Handles mnuGenerateReport.Click
        ' Only checks for an active row, because Opening has already disabled this item for rows
        ' without an event.
        If ugData.ActiveRow IsNot Nothing Then
            GenerateReport()
        End If
    End Sub
    Private Sub mnuEdit_Click(sender As Object, e As EventArgs) Handles mnuEdit.Click
        If ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow Then
            Dim dr As DataRow = DirectCast(ugData.ActiveRow.ListObject, DataRowView).Row
            ' The edit form is keyed by DeliveryEventID. The grid is queried again only when the
            ' dialog returns OK.
            Using frm As New frmPodDeliveryEdit(CInt(dr("DeliveryEventID")))
                If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    PopulateGrid()
                End If
            End Using
        End If
    End Sub
    Private Sub mnuRefresh_Click(sender As Object, e As EventArgs) Handles mnuRefresh.Click
        PopulateGrid()
    End Sub
    Private Sub mnuResetDelivery_Click(sender As Object, e As EventArgs) Handles mnuResetDelivery.Click
        If ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow Then
            ' After confirmation, the event row is deleted in the database, then the local row's
            ' event columns are set to DBNull. The grid shows the reset without querying again.
            If MsgBox("Are you sure you want to reset this delivery? This operation cannot be undone.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Reset Delivery") = MsgBoxResult.Yes Then
                Dim dr As DataRow = DirectCast(ugData.ActiveRow.ListObject, DataRowView).Row
                clsRalbetoDbDeliveryEvent.Delete(CInt(dr("DeliveryEventID")))
                dr("DeliveryEventID") = DBNull.Value
                ' The row no longer has an event, so the report tool must not stay enabled for it.
                utmManager.Tools("GenerateReport").SharedProps.Enabled = False
                dr("DeliveryAcceptPerson") = DBNull.Value
                dr("DeliveryAcceptSignature") = DBNull.Value
                dr("PaymentType") = DBNull.Value
                dr("PaymentAmount") = DBNull.Value
                dr("DeliveryAcceptTimestamp") = DBNull.Value
                dr("DeliverEmployeeID") = DBNull.Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only employees holding the position named in Settings.DelvieryEmployeePosition are listed.
    ''' If that position is not found, the list holds just "(all)".
    ''' </summary>
    Private Sub PopulateEmployees()
        m_vlEmployees = New ValueList
        m_vlEmployees.ValueListItems.Add(0, "(all)")

        Dim drEmpPos As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition = clsRalbetoDbEmployeePosition.GetDataRow( _
            New System.Data.SqlClient.SqlParameter("@EmployeePosition", Settings.DelvieryEmployeePosition))
        If drEmpPos IsNot Nothing Then
            For Each dr As clsRalbetoDbEmployee.clsRalbetoDrEmployee In clsRalbetoDbEmployee.GetDataTable( _
                    New SqlClient.SqlParameter("@EmployeePositionID", CInt(drEmpPos("EmployeePositionID"))) _
                )

                ' Display text is first name, a space, then last name.
                m_vlEmployees.ValueListItems.Add(CInt(dr("EmployeeID")), CStr(dr("EmployeeFirstName")) & " " & CStr(dr("EmployeeLastName")))
            Next
        End If

        DirectCast(utmManager.Tools("Employee"), ComboBoxTool).ValueList = m_vlEmployees
        ' Index 0 is "(all)". This is only called during Load, so the resulting ToolValueChanged
        ' is ignored.
        DirectCast(utmManager.Tools("Employee"), ComboBoxTool).SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Lists every vehicle by its plate, after "(all)".
    ''' </summary>
    Private Sub PopulateVehicles()
        m_vlVehicles = New ValueList
        m_vlVehicles.ValueListItems.Add(0, "(all)")

        For Each dr As clsRalbetoDbVehicle.clsRalbetoDrVehicle In clsRalbetoDbVehicle.GetDataTable()
            m_vlVehicles.ValueListItems.Add(CInt(dr("VehicleID")), CStr(dr("CarPlate")))
        Next

        DirectCast(utmManager.Tools("Vehicle"), ComboBoxTool).ValueList = m_vlVehicles
        DirectCast(utmManager.Tools("Vehicle"), ComboBoxTool).SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Lists every company by name, after "(all)".
    ''' </summary>
    Private Sub PopulateCustomers()
        m_vlCustomers = New ValueList
        m_vlCustomers.ValueListItems.Add(0, "(all)")

        For Each dr As clsRalbetoDbCompany.clsRalbetoDrCompany In clsRalbetoDbCompany.GetDataTable()
            m_vlCustomers.ValueListItems.Add(CInt(dr("CompanyID")), CStr(dr("CompanyName")))
        Next

        DirectCast(utmManager.Tools("Customer"), ComboBoxTool).ValueList = m_vlCustomers
        DirectCast(utmManager.Tools("Customer"), ComboBoxTool).SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Reads the three combo IDs, builds the WHERE clause as criteria joined with AND, and refills
    ''' m_dtData. It then disables the report tool and rebinds the grid.
    ''' </summary>
    Private Sub PopulateGrid()
        ' CInt of each combo's Value relies on an item being selected. "(all)" gives 0.
        Dim intEmployeeID As Integer = CInt(DirectCast(utmManager.Tools("Employee"), ComboBoxTool).Value)
        Dim intVehicleID As Integer = CInt(DirectCast(utmManager.Tools("Vehicle"), ComboBoxTool).Value)
        Dim intCustomerID As Integer = CInt(DirectCast(utmManager.Tools("Customer"), ComboBoxTool).Value)

        Dim lstCriteria As New List(Of String)

        If m_dtData Is Nothing Then
            m_dtData = New DataTable("Delivery")
        Else
            m_dtData.Clear()
        End If

        ' DATEADD(D, 0, DATEDIFF(D, 0, x)) cuts x to midnight. The upper bound is midnight of the
        ' day after To, compared with <. With From and To on the same day, deliveries from that
        ' midnight up to, but not including, the next midnight match.
        lstCriteria.Add("d.DeliveryDate >= DATEADD(D, 0, DATEDIFF(D, 0, @FromDate))")
        lstCriteria.Add("d.DeliveryDate < DATEADD(D, 1, DATEDIFF(D, 0, @ToDate))")
        ' Only orders flagged for delivery are included.
        lstCriteria.Add("o.OrderDelivery = 1")
        ' A filter is added only for an ID above 0. All five parameters are still added to the
        ' command, and unused ones are simply not referenced.
        If intEmployeeID > 0 Then lstCriteria.Add("d.EmployeeID = @EmployeeID")
        If intVehicleID > 0 Then lstCriteria.Add("d.VehicleID = @VehicleID")
        If intCustomerID > 0 Then lstCriteria.Add("o.CompanyID = @CompanyID")

        ' The inner joins keep only lines with a vehicle, company, suburb, state and company type.
        ' DeliveryEvent is matched on both OrderID and DeliveryID, so undelivered lines still
        ' appear with null event columns. The Employee filter tests d.EmployeeID, while the
        ' employee columns shown come from de.DeliverEmployeeID. Rows are ordered by date, then
        ' vehicle, then priority.
        Dim strSql As String = _
            "SELECT dd.DeliveryPriority, dd.DeliveryInstructions, d.DeliveryID, d.DeliveryDate, d.DeliveryInactive," & _
            " v.VehicleID, v.CarPlate, v.VehicleModel, v.VehicleNote, v.VehicleInactive, v.VehicleCapacity," & _
            " o.OrderID, o.OrderedDate, o.OrderInstructions, o.OrderPackaged, o.OrderPickup, o.OrderCheckoutDate," & _
            " o.OrderInactive, o.OrderNo, o.OrderHalfPackaged, o.OrderNote, o.OrderDelivery, o.OrderExported," & _
            " o.OrderReady, o.OrderHookCount, o.OrderCartonCount, o.OrderAccountID, o.OrderSlip," & _
            " c.CompanyID, c.CompanyName, c.CompanyAddress, c.CompanyPricingLevel, c.CompanyInactive," & _
            " c.CompanyWebsite, c.CompanyTruckRunNo, c.CompanyCode, c.CompanyPostalAddress, c.CompanyStatus," & _
            " c.CompanyEditDate, c.CompanyRebate, c.GroupID, c.CompanyCreditDays, c.CompanyRequiresOrderNo," & _
            " c.CompanyEmailAddress, c.CompanyFax, c.CompanyTel, c.CompanyCustomText1, c.CompanyCustomText2," & _
            " c.CompanyCustomText3, c.CompanyCustomText4, c.CompanyCustomText5, c.CompanyStandingOrderNoDate," & _
            " c.CompanyStandingOrderNo, c.CompanyNote," & _
            " su.SuburbID, su.SuburbName, su.SuburbPostcode," & _
            " st.StateID, st.StateName," & _
            " ct.CompanyTypeID, ct.CompanyTypeDesc, ct.CompanyTypeInactive," & _
            " de.DeliveryEventID, de.DeliveryAcceptPerson, de.DeliveryAcceptSignature, de.PaymentType," & _
            " de.PaymentAmount, de.DeliveryAcceptTimestamp, de.DeliverEmployeeID," & _
            " de.DeliveredCartonCount, de.DeliveredHookCount," & _
            " e.EmployeeID, e.EmployeeFirstName, e.EmployeeLastName, e.EmployeePhone, e.EmployeeNote," & _
            " e.EmployeeInactive, ep.EmployeePosition" & _
            " FROM DeliveryDetails dd" & _
            " INNER JOIN Delivery d ON dd.DeliveryID = d.DeliveryID" & _
            " INNER JOIN Vehicle v ON v.VehicleID = d.VehicleID" & _
            " INNER JOIN Orders o ON o.OrderID = dd.OrderID" & _
            " INNER JOIN Company c ON c.CompanyID = o.CompanyID" & _
            " INNER JOIN Suburb su ON su.SuburbID = c.SuburbID" & _
            " INNER JOIN State st ON st.StateID = c.StateID" & _
            " INNER JOIN CompanyType ct ON ct.CompanyTypeID = c.CompanyTypeID" & _
            " LEFT JOIN DeliveryEvent de ON de.OrderID = dd.OrderID AND de.DeliveryID = dd.DeliveryID" & _
            " LEFT JOIN Employee e ON e.EmployeeID = de.DeliverEmployeeID" & _
            " LEFT JOIN EmployeePosition ep ON ep.EmployeePositionID = e.EmployeePositionID" & _
            " WHERE " & String.Join(" AND ", lstCriteria.ToArray()) & _
            " ORDER BY d.DeliveryDate ASC, v.VehicleID, dd.DeliveryPriority ASC"

        Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
            cn.Open()
            Using cm As New SqlClient.SqlCommand(strSql, cn)
                ' 30-second limit on the query.
                cm.CommandTimeout = 30
                cm.Parameters.AddWithValue("@FromDate", dtFromDate.Value)
                cm.Parameters.AddWithValue("@ToDate", dtToDate.Value)
                cm.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                cm.Parameters.AddWithValue("@VehicleID", intVehicleID)
                cm.Parameters.AddWithValue("@CompanyID", intCustomerID)
                Using da As New SqlClient.SqlDataAdapter(cm)
                    da.Fill(m_dtData)
                End Using
            End Using
            cn.Close()
        End Using

        ' Rebinding drops the previous active row, so the tool is switched off until a row is
        ' activated again.
        utmManager.Tools("GenerateReport").SharedProps.Enabled = False

        ugData.SetDataBinding(m_dtData, Nothing, True)
    End Sub

    ''' <summary>
    ''' Builds a single-row table from the active grid row, adds the licensed-company details from
    ''' the config dictionary, and sets DummyLinkID to 1. The items table uses the same value, so
    ''' the report has a common key between the two tables.
    ''' </summary>
    Private Function GetReportTable() As DataTable
        Dim dt As New DataTable("Report")
        Dim drHeader As DataRow
        Dim dict As Dictionary(Of String, String) = clsRalbetoDbConfig.GetConfigDictionary()

        ' Columns are copied from m_dtData before ImportRow, which copies values by column name.
        ' DummyLinkID starts null and is set below.
        dt.Columns.Add("DummyLinkID", GetType(Integer))
        For Each dc As DataColumn In m_dtData.Columns
            dt.Columns.Add(dc.ColumnName, dc.DataType)
        Next
        dt.ImportRow(DirectCast(ugData.ActiveRow.ListObject, DataRowView).Row)

        ' These columns are added after the row exists, so they start null until filled from the
        ' config.
        dt.Columns.Add("LicensedAddressCountry", GetType(String))
        dt.Columns.Add("LicensedAddressPostcode", GetType(String))
        dt.Columns.Add("LicensedAddressState", GetType(String))
        dt.Columns.Add("LicensedAddressStreet", GetType(String))
        dt.Columns.Add("LicensedAddressSuburb", GetType(String))
        dt.Columns.Add("LicensedCompany", GetType(String))
        dt.Columns.Add("LicensedCompanyABN", GetType(String))
        dt.Columns.Add("LicensedEmail", GetType(String))
        dt.Columns.Add("LicensedTel", GetType(String))

        ' Only one row was imported, so this is that row.
        drHeader = dt.Rows(dt.Rows.Count - 1)

        ' A non-null signature is replaced by the bitmap form from
        ' CreateCrystalReportsSignatureBitmap before the table reaches the viewer.
        If Not drHeader.IsNull("DeliveryAcceptSignature") Then
            drHeader("DeliveryAcceptSignature") = CreateCrystalReportsSignatureBitmap(DirectCast(drHeader("DeliveryAcceptSignature"), Byte()))
        End If

        drHeader("DummyLinkID") = 1
        ' Each key must exist in the config dictionary; a missing key throws KeyNotFoundException.
        drHeader("LicensedAddressCountry") = dict("LicensedAddressCountry")
        drHeader("LicensedAddressPostcode") = dict("LicensedAddressPostcode")
        drHeader("LicensedAddressState") = dict("LicensedAddressState")
        drHeader("LicensedAddressStreet") = dict("LicensedAddressStreet")
        drHeader("LicensedAddressSuburb") = dict("LicensedAddressSuburb")
        drHeader("LicensedCompany") = dict("LicensedCompany")
        drHeader("LicensedCompanyABN") = dict("LicensedCompanyABN")
        drHeader("LicensedEmail") = dict("LicensedEmail")
        drHeader("LicensedTel") = dict("LicensedTel")

        Return dt
    End Function
    ''' <summary>
    ''' Builds one row per order line of the active row's OrderID, each with DummyLinkID 1 so it
    ''' matches the header table.
    ''' </summary>
    Private Function GetReportItemsTable() As DataTable
        Dim dt As New DataTable("ReportItems")
        Dim strSql As String
        Dim dr As DataRow
        Dim intOrderID As Integer = CInt(DirectCast(ugData.ActiveRow.ListObject, DataRowView).Row("OrderID"))

        dt.Columns.Add("DummyLinkID", GetType(Integer))
        dt.Columns.Add("OrderID", GetType(Integer))
        dt.Columns.Add("ProductID", GetType(Integer))
        dt.Columns.Add("Product", GetType(String))
        dt.Columns.Add("WeightBased", GetType(Boolean))
        dt.Columns.Add("Weight", GetType(Decimal))
        dt.Columns.Add("Quantity", GetType(Decimal))

        Using cn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
            cn.Open()

            strSql = "SELECT od.[ProductID], p.[ProductDescription], p.[ProductWeightBased],"
            strSql &= " od.[OrderItemWeight], od.[OrderItemQuantity]"
            strSql &= " FROM [OrdersDetails] od"
            strSql &= " INNER JOIN [Product] p ON p.[ProductID] = od.[ProductID]"
            strSql &= " WHERE od.[OrderID] = @OrderID"

            Using cm As New SqlClient.SqlCommand(strSql, cn)
                ' Typed Int parameter, taken from the active row's OrderID.
                cm.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                Using dtr As SqlClient.SqlDataReader = cm.ExecuteReader()
                    Try
                        While dtr.Read()
                            dr = dt.NewRow()
                            dr("DummyLinkID") = 1
                            dr("OrderID") = intOrderID
                            ' Ordinals 0 to 4 follow the SELECT order: ProductID, description,
                            ' weight-based flag, weight and quantity.
                            dr("ProductID") = dtr(0)
                            dr("Product") = dtr(1)
                            dr("WeightBased") = dtr(2)
                            dr("Weight") = dtr(3)
                            dr("Quantity") = dtr(4)
                            dt.Rows.Add(dr)
                        End While
                    Finally
                        ' Closes the reader even if copying a value throws partway through.
                        dtr.Close()
                    End Try
                End Using
            End Using

            cn.Close()
        End Using
        Return dt
    End Function
    ''' <summary>
    ''' Both tables are built from the active row and handed to the viewer's DataSource for
    ''' DeliveryReport.rpt. The Using blocks dispose them only after the modal viewer closes.
    ''' </summary>
    Private Sub GenerateReport()
        Using dtReport As DataTable = GetReportTable()
            Using dtReportItems As DataTable = GetReportItemsTable()
                Using frm As New frmReportViewer(GetReportFile("DeliveryReport.rpt"))
                    frm.DataSource.Tables.Add(dtReport)
                    frm.DataSource.Tables.Add(dtReportItems)
                    frm.ShowDialog()
                End Using
            End Using
        End Using
    End Sub
End Class

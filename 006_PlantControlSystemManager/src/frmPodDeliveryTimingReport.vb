' Builds a filterable grid of delivery events and prints them as a Crystal report. On load the
' form fills three toolbar combo lists: delivery employees, vehicles and customers. It then runs
' PopulateGrid once, which rebuilds a SQL query from the date pickers and combo values and refills
' the shared table m_dtData. Changing a filter or date reruns PopulateGrid, but only after
' m_blnIgnoreEvents has been cleared. GenerateReport copies m_dtData into a report table, adds the
' licensee details and signature images, and shows it in frmReportViewer.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' m_dtData lives as long as the form: PopulateGrid fills it, the grid binds to it, and
''' GenerateReport reads all of its rows.
''' </summary>
Public Class frmPodDeliveryTimingReport

#Region "Variables"

    ' Data
    Private m_dtData As DataTable

    ' ValueLists
    Private m_vlEmployees, m_vlVehicles, m_vlCustomers As ValueList

    ' Private
    Private m_blnIgnoreEvents As Boolean

#End Region

#Region "Form Routines"

    Private Sub frmPodDeliveryTimingReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting the dates and each combo's SelectedIndex below raises ValueChanged and
        ' ToolValueChanged events. The flag stops each of them from querying the database, so the
        ' grid is filled only once, at the end.
        m_blnIgnoreEvents = True

        ' Dates
        dtToDate.Value = Now.Date
        dtFromDate.Value = Now.Date

        ' Data
        PopulateEmployees()
        ' The call order among the three Populate methods is free, but all three must run before
        ' PopulateGrid. PopulateGrid casts each combo's Value to Integer.
        PopulateCustomers()
        PopulateVehicles()

        ' The flag is cleared before the first PopulateGrid call, so later user changes to the
        ' filters requery.
        m_blnIgnoreEvents = False

        ' Grid
        PopulateGrid()
    End Sub

    ''' <summary>
    ''' Reads the user's column layout back out of the grid before saving. ugData_InitializeLayout
    ''' applies the same stored layout when the grid is bound.
    ''' </summary>
    Private Sub frmPodDeliveryTimingReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Column widths and positions
        Settings.DeliveryTimingReportColumns.ReadOrder(ugData)

        ' Save settings
        Settings.SaveSettings()
    End Sub

    ''' <summary>
    ''' The report covers every row currently in m_dtData, not only the row that was double-clicked.
    ''' </summary>
    Private Sub ugData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugData.DoubleClick
        ' On double click, generate report
        GenerateReport()
    End Sub

    ''' <summary>
    ''' Runs when the grid is bound. PopulateGrid rebinds on every refresh, so this can run more
    ''' than once.
    ''' </summary>
    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        ' Boolean value list
        Dim vlBoolean As ValueList = New ValueList
        vlBoolean.ValueListItems.Add(True, "Yes")
        vlBoolean.ValueListItems.Add(False, "No")
        ' Nullable bit columns can hold DBNull, so they get their own display text instead of
        ' showing blank.
        vlBoolean.ValueListItems.Add(DBNull.Value, "(null)")

        ' Set boolean value list for all boolean columns
        Dim enColumn As ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator
        While enColumn.MoveNext
            Dim column As UltraGridColumn = enColumn.Current

            ' Only band 0 is scanned, since the grid is bound to a flat DataTable with no child
            ' bands.
            If column.DataType Is GetType(Boolean) Then
                column.ValueList = vlBoolean
            End If
        End While

        ' Picture
        e.Layout.Bands(0).Columns("DeliveryAcceptSignature").Editor = New Infragistics.Win.EmbeddableImageRenderer

        ' Column widths and positions
        Settings.DeliveryTimingReportColumns.ApplyOrder(ugData)
    End Sub

    ''' <summary>
    ''' A blank PaymentType is rewritten only when the cell holds an empty string. A DBNull value is
    ''' not a String, so it is left as it is.
    ''' </summary>
    Private Sub ugData_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugData.InitializeRow

        ' If payment type is blank, set as Account
        If TypeOf e.Row.Cells("PaymentType").Value Is String AndAlso CType(e.Row.Cells("PaymentType").Value, String) = "" Then
            e.Row.Cells("PaymentType").Value = "Account" ' Only Account can be blank
            ' The rewrite changes the grid cell and so the bound m_dtData row. Reports generated
            ' afterwards therefore see "Account" and a null amount.
            e.Row.Cells("PaymentAmount").Value = DBNull.Value ' An account cannot have $0 amount
        End If
    End Sub

    ''' <summary>
    ''' Runs each time the user opens the column chooser, so these settings apply to every new
    ''' dialog.
    ''' </summary>
    Private Sub ugData_BeforeColumnChooserDisplayed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) Handles ugData.BeforeColumnChooserDisplayed
        ' Dipose of column chooser
        e.Dialog.DisposeOnClose = DefaultableBoolean.[True]

        ' Sets how to handle fields in multiple band
        e.Dialog.ColumnChooserControl.MultipleBandSupport = MultipleBandSupport.DisplayColumnsFromAllBands

        ' Sets which columns the Column Chooser lists
        e.Dialog.ColumnChooserControl.Style = ColumnChooserStyle.AllColumnsWithCheckBoxes

        ' Gets or sets whether 'look' is synchonised with the source grid
        e.Dialog.ColumnChooserControl.SyncLookWithSourceGrid = True
    End Sub

    ''' <summary>
    ''' Every combo tool raises this event when PopulateEmployees, PopulateVehicles or
    ''' PopulateCustomers sets SelectedIndex. The flag check keeps those load-time changes from
    ''' requerying.
    ''' </summary>
    Private Sub utmManager_ToolValueChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles utmManager.ToolValueChanged
        ' If changing filters, see if the list needs updating
        Select Case e.Tool.Key
            Case "Employee", "Vehicle"
                If Not m_blnIgnoreEvents Then
                    PopulateGrid()
                End If

            Case "Customer"
                If Not m_blnIgnoreEvents Then
                    PopulateGrid()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Both date pickers requery on every change. The query bounds are computed from whole days, so
    ''' the picker's time part has no effect.
    ''' </summary>
    Private Sub dtFromDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtFromDate.ValueChanged
        ' If changing dates, see if the list needs updating
        If Not m_blnIgnoreEvents Then
            PopulateGrid()
        End If
    End Sub

    Private Sub dtToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtToDate.ValueChanged
        ' If changing dates, see if the list needs updating
        If Not m_blnIgnoreEvents Then
            PopulateGrid()
        End If
    End Sub

    Private Sub utmManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        ' Handle toolbar button clicks
        Select Case e.Tool.Key
            Case "RefreshDisplay"
                PopulateGrid()

            Case "GenerateReport"
                GenerateReport()
        End Select
    End Sub

    ''' <summary>
    ''' The empty-message row the grid shows when there is no data is not a real row. It is excluded
    ''' so the report item is disabled on an empty grid.
    ''' </summary>
    Private Sub cmsDeliveryMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsDeliveryMenu.Opening
        ' If the active row is data, allow for row specific menu actions
        Dim blnActiveIsData As Boolean = ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow
        mnuGenerateReport.Enabled = blnActiveIsData

        ' Always let them refresh the grid
        mnuRefresh.Enabled = True
    End Sub

    ''' <summary>
    ''' This repeats the check from the menu's Opening handler, because the active row can change
    ''' between opening the menu and clicking.
    ''' </summary>
    Private Sub mnuGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGenerateReport.Click
        ' Report
        If ugData.ActiveRow IsNot Nothing AndAlso Not TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow Then
            GenerateReport()
        End If
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        PopulateGrid()
    End Sub

#End Region

#Region "Population"

    ''' <summary>
    ''' If the configured delivery position is not found, the list holds only "(all)", so no
    ''' employee filter can be chosen.
    ''' </summary>
    Private Sub PopulateEmployees()
        ' Create new list
        m_vlEmployees = New ValueList
        ' The value 0 stands for "no filter". PopulateGrid adds the employee condition only when
        ' the selected ID is greater than 0, and database IDs here are positive.
        m_vlEmployees.ValueListItems.Add(0, "(all)")

        ' Get the delivery employee position
        Dim drPosition As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition = clsRalbetoDbEmployeePosition.GetDataRow(New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@EmployeePosition", Settings.DelvieryEmployeePosition)})

        ' Loop through each employee ID for the position ID
        If drPosition IsNot Nothing Then
            ' Each employee is keyed by EmployeeID and shown as first and last name joined with a
            ' space. Duplicate names stay separate entries because their IDs differ.
            For Each drEmployee As clsRalbetoDbEmployee.clsRalbetoDrEmployee In clsRalbetoDbEmployee.GetDataTable(New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@EmployeePositionID", CType(drPosition("EmployeePositionID"), Integer))})
                ' Add employee to the list
                m_vlEmployees.ValueListItems.Add(CType(drEmployee("EmployeeID"), Integer), CType(drEmployee("EmployeeFirstName"), String) & " " & CType(drEmployee("EmployeeLastName"), String))
            Next ' drEmployee
        End If

        ' Add val list to the combobox
        CType(utmManager.Tools("Employee"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).ValueList = m_vlEmployees
        ' Selecting index 0 picks "(all)". While m_blnIgnoreEvents is set during load, the
        ' resulting ToolValueChanged does not refresh the grid.
        CType(utmManager.Tools("Employee"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).SelectedIndex = 0
    End Sub

    Private Sub PopulateVehicles()
        ' Create new list
        m_vlVehicles = New ValueList
        ' As with employees, 0 means every vehicle. Real vehicles follow, sorted by plate.
        m_vlVehicles.ValueListItems.Add(0, "(all)")

        ' Loop through each vehicle by car plate alphabetical order
        For Each drVehicle As clsRalbetoDbVehicle.clsRalbetoDrVehicle In clsRalbetoDbVehicle.GetDataTableSort("CarPlate")
            ' Add vehicle to the list
            m_vlVehicles.ValueListItems.Add(CType(drVehicle("VehicleID"), Integer), CType(drVehicle("CarPlate"), String))
        Next ' drVehicle

        ' Add val list to the combobox
        CType(utmManager.Tools("Vehicle"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).ValueList = m_vlVehicles
        CType(utmManager.Tools("Vehicle"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same pattern as PopulateVehicles: "(all)" = 0 first, then companies sorted by name, keyed by
    ''' CompanyID.
    ''' </summary>
    Private Sub PopulateCustomers()
        ' Create new list
        m_vlCustomers = New ValueList
        m_vlCustomers.ValueListItems.Add(0, "(all)")

        ' Loop through each customer by company name
        For Each drCustomer As clsRalbetoDbCompany.clsRalbetoDrCompany In clsRalbetoDbCompany.GetDataTableSort("CompanyName")
            ' Add customer to the list
            m_vlCustomers.ValueListItems.Add(CType(drCustomer("CompanyID"), Integer), CType(drCustomer("CompanyName"), String))
        Next ' drCustomer

        ' Add val list to the combobox
        CType(utmManager.Tools("Customer"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).ValueList = m_vlCustomers
        CType(utmManager.Tools("Customer"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause from the current filter values, runs the query, and rebinds the
    ''' grid. It also enables the GenerateReport tool only when at least one row comes back.
    ''' </summary>
    Private Sub PopulateGrid()
        ' Get values
        Dim intEmployeeID As Integer = CType(CType(utmManager.Tools("Employee"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).Value, Integer)
        ' A combo's Value is the ValueListItem's data value, so a missing selection would fail
        ' this cast. This is why the Populate methods always select index 0.
        Dim intVehicleID As Integer = CType(CType(utmManager.Tools("Vehicle"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).Value, Integer)
        Dim intCustomerID As Integer = CType(CType(utmManager.Tools("Customer"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).Value, Integer)

        ' Prepare arguments for query
        Dim lstWhere As List(Of String) = New List(Of String)

        ' The table is created once and then reused. Clear removes the rows but keeps the columns,
        ' so Fill refills the existing schema.
        If m_dtData Is Nothing Then
            m_dtData = New DataTable("Delivery")
        Else
            m_dtData.Clear()
        End If

        ' DATEDIFF(D, 0, x) counts whole days from day 0, and DATEADD turns that count back into a
        ' date at midnight, dropping the time part. For example, a FromDate of 5 March 14:30
        ' becomes 5 March 00:00.
        lstWhere.Add("d.DeliveryDate >= DATEADD(D, 0, DATEDIFF(D, 0, @FromDate))")
        ' Adding 1 day gives midnight after ToDate, and the test uses "<". For example, From = To
        ' = 5 March matches DeliveryDate from 5 March 00:00 up to, but not including, 6 March
        ' 00:00.
        lstWhere.Add("d.DeliveryDate < DATEADD(D, 1, DATEDIFF(D, 0, @ToDate))")
        ' After the optional filters, a last condition requires at least one DeliveryEvent for the
        ' order and delivery. When there are none, the subquery returns no row, its NULL fails ">
        ' 0", and the row is excluded.
        lstWhere.Add("o.OrderDelivery = 1")

        ' All five parameters are always added to the command, but each of these three is
        ' referenced only when its clause is added here.
        If intEmployeeID > 0 Then
            lstWhere.Add("d.EmployeeID = @EmployeeID")
        End If

        If intVehicleID > 0 Then
            lstWhere.Add("d.VehicleID = @VehicleID")
        End If

        If intCustomerID > 0 Then
            lstWhere.Add("o.CompanyID = @CompanyID")
        End If

        ' Must have at least 1 event bound to it
        lstWhere.Add("(SELECT COUNT(DeliveryEventID) FROM DeliveryEvent WHERE OrderID = dd.OrderID AND DeliveryID = dd.DeliveryID GROUP BY OrderID, DeliveryID) > 0")

        ' Query
        Dim strQuery As String = "SELECT " & _
                                 "dd.DeliveryPriority, dd.DeliveryInstructions, " & _
                                 "d.DeliveryID, d.DeliveryDate, d.DeliveryInactive, " & _
                                 "v.VehicleID, v.CarPlate, v.VehicleModel, v.VehicleNote, v.VehicleInactive, v.VehicleCapacity, " & _
                                 "o.OrderID, o.OrderedDate, o.OrderInstructions, o.OrderPackaged, o.OrderPickup, o.OrderCheckoutDate, o.OrderInactive, o.OrderNo, o.OrderHalfPackaged, o.OrderNote, o.OrderDelivery, o.OrderExported, o.OrderReady, o.OrderHookCount, o.OrderCartonCount, o.OrderAccountID, o.OrderSlip, " & _
                                 "c.CompanyID, c.CompanyName, c.CompanyAddress, c.CompanyPricingLevel, c.CompanyInactive, c.CompanyWebsite, c.CompanyTruckRunNo, c.CompanyCode, c.CompanyPostalAddress, c.CompanyStatus, c.CompanyEditDate, c.CompanyRebate, c.GroupID, c.CompanyCreditDays, c.CompanyRequiresOrderNo, c.CompanyEmailAddress, c.CompanyFax, c.CompanyTel, c.CompanyCustomText1, c.CompanyCustomText2, c.CompanyCustomText3, c.CompanyCustomText4, c.CompanyCustomText5, c.CompanyStandingOrderNoDate, c.CompanyStandingOrderNo, c.CompanyNote, " & _
                                 "su.SuburbID, su.SuburbName, su.SuburbPostcode, " & _
                                 "st.StateID, st.StateName, " & _
                                 "ct.CompanyTypeID, ct.CompanyTypeDesc, ct.CompanyTypeInactive, " & _
                                 "de.DeliveryEventID, de.DeliveryAcceptPerson, de.DeliveryAcceptSignature, de.PaymentType, de.PaymentAmount, de.DeliveryAcceptTimestamp, de.DeliverEmployeeID, de.DeliveredCartonCount, de.DeliveredHookCount, " & _
                                 "e.EmployeeID, e.EmployeeFirstName, e.EmployeeLastName, e.EmployeePhone, e.EmployeeNote, e.EmployeeInactive, " & _
                                 "ep.EmployeePosition " & _
                                 "FROM DeliveryDetails dd " & _
                                 "INNER JOIN Delivery d ON dd.DeliveryID = d.DeliveryID " & _
                                 "INNER JOIN Vehicle v ON v.VehicleID = d.VehicleID " & _
                                 "INNER JOIN Orders o ON o.OrderID = dd.OrderID " & _
                                 "INNER JOIN Company c ON c.CompanyID = o.CompanyID " & _
                                 "INNER JOIN Suburb su ON su.SuburbID = c.SuburbID " & _
                                 "INNER JOIN State st ON st.StateID = c.StateID " & _
                                 "INNER JOIN CompanyType ct ON ct.CompanyTypeID = c.CompanyTypeID " & _
                                 "INNER JOIN DeliveryEvent de ON de.OrderID = dd.OrderID AND de.DeliveryID = dd.DeliveryID " & _
                                 "LEFT JOIN Employee e ON e.EmployeeID = de.DeliverEmployeeID " & _
                                 "LEFT JOIN EmployeePosition ep ON ep.EmployeePositionID = e.EmployeePositionID " & _
                                 "WHERE " & Join(lstWhere.ToArray, " AND ") & " " & _
                                 "ORDER BY d.DeliveryDate ASC"

        ' Connection
        Using conRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
            ' The DeliveryEvent join yields one result row per event. An order with several events
            ' for the same delivery therefore appears several times. Employee and position are
            ' LEFT JOINed, so an event without a matching employee still appears, with null
            ' employee columns.
            conRalbeto.Open()

            ' Command
            Using cmdData As SqlCommand = New SqlCommand(strQuery, conRalbeto)
                ' The value is in seconds.
                cmdData.CommandTimeout = 30

                ' Add parameters
                cmdData.Parameters.AddWithValue("@FromDate", dtFromDate.Value)
                cmdData.Parameters.AddWithValue("@ToDate", dtToDate.Value)
                cmdData.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                cmdData.Parameters.AddWithValue("@VehicleID", intVehicleID)
                cmdData.Parameters.AddWithValue("@CompanyID", intCustomerID)

                ' Data
                Using daData As SqlDataAdapter = New SqlDataAdapter(cmdData)
                    ' Fill appends to m_dtData. It starts empty here because of the Clear above.
                    daData.Fill(m_dtData)
                End Using
            End Using

            conRalbeto.Close()
        End Using

        ' Update if export button is enabled
        utmManager.Tools("GenerateReport").SharedProps.Enabled = m_dtData.Rows.Count > 0

        ' Populate grid
        ugData.SetDataBinding(m_dtData, Nothing, True)
    End Sub

#End Region

#Region "Reporting"

    ''' <summary>
    ''' Uses every loaded row, whatever row is active. It reads licensee details from the config
    ''' table, and each key used below must be present, since a missing key makes the dictionary
    ''' indexer throw.
    ''' </summary>
    Private Sub GenerateReport()
        Dim dicConfig As Dictionary(Of String, String) = clsRalbetoDbConfig.GetConfigDictionary()

        ' A separate table is built so the licensee columns and signature bitmaps do not change
        ' m_dtData or the grid.
        Using dtData As DataTable = New DataTable("Report")

            ' Only names and types are copied. ImportRow then matches values by column name.
            For Each dcColumn As DataColumn In m_dtData.Columns
                dtData.Columns.Add(dcColumn.ColumnName, dcColumn.DataType)
            Next

            ' These nine columns are not in m_dtData. Imported rows leave them DBNull until the
            ' loop below fills them.
            dtData.Columns.Add("LicensedAddressCountry", GetType(String))
            dtData.Columns.Add("LicensedAddressPostcode", GetType(String))
            dtData.Columns.Add("LicensedAddressState", GetType(String))
            dtData.Columns.Add("LicensedAddressStreet", GetType(String))
            dtData.Columns.Add("LicensedAddressSuburb", GetType(String))
            dtData.Columns.Add("LicensedCompany", GetType(String))
            dtData.Columns.Add("LicensedCompanyABN", GetType(String))
            dtData.Columns.Add("LicensedEmail", GetType(String))
            dtData.Columns.Add("LicensedTel", GetType(String))

            ' Rows are imported in order of acceptance time rather than the grid's DeliveryDate
            ' order. The report's row order follows this.
            For Each drImport As DataRow In (From row In m_dtData.Rows Select row Order By row("DeliveryAcceptTimestamp") Ascending)
                dtData.ImportRow(drImport)
            Next

            ' Each row gets the same licensee values, so the report can show them from any row.
            For Each drReport As DataRow In dtData.Rows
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

            For Each row As DataRow In dtData.Rows
                ' Rows without a signature keep DBNull. Only stored byte arrays are converted.
                If Not row.IsNull("DeliveryAcceptSignature") Then
                    ' The converted bitmap replaces the raw bytes in the same column, so the
                    ' column's type must be able to hold whatever
                    ' CreateCrystalReportsSignatureBitmap returns.
                    row("DeliveryAcceptSignature") = modHelpers.CreateCrystalReportsSignatureBitmap(CType(row("DeliveryAcceptSignature"), Byte()))
                End If
            Next

            ' Process crystal report
            Using frmReport As New frmReportViewer(GetReportFile("DeliveryTimingReport.rpt"), dtData)
                ' Shown modally and disposed when closed. The report table is disposed right after
                ' by the outer Using.
                frmReport.ShowDialog()
            End Using

        End Using
    End Sub

#End Region

End Class

' Shows each company's count of hooks on loan in a grid, filtered by a customer drop-down and a
' Show All toggle on the toolbar, and lets the user change one company's count. On load the
' customer list is filled first, with events suppressed, and then the database is queried. Every
' refresh path funnels into PopulateGrid: the toolbar, the context menu, a customer change and a
' saved edit. PopulateGrid rebuilds the SQL and refills one shared DataTable. Column order is
' restored from settings when the grid lays out and written back when the form closes.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

Public Class frmPodHardwareReport

    Private m_dtData As DataTable
    Private m_vlCustomers As ValueList
    ''' <summary>
    ''' Set while the customer list is rebuilt, so that selecting the (all) item does not fire a
    ''' grid query before the form has finished loading.
    ''' </summary>
    Private m_blnIgnoreEvents As Boolean

    Private Sub frmPodHardwareReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        m_blnIgnoreEvents = True
        PopulateCustomers()
        m_blnIgnoreEvents = False

        ' Called explicitly here because the ToolValueChanged raised by PopulateCustomers was
        ' ignored.
        PopulateGrid()
    End Sub

    Private Sub frmPodHardwareReport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Settings.HardwareLoanReportColumns.ReadOrder(ugData)
        Settings.SaveSettings()
    End Sub

    Private Sub ugData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugData.DoubleClick
        EditLoan()
    End Sub

    Private Sub ugData_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ugData.MouseDown
        ' A right-click activates the row under the pointer so the context menu acts on it.
        ' Clicking outside a data row clears the selection, which leaves Adjust Loan disabled.
        If (e.Button And MouseButtons.Right) <> 0 Then
            Dim ui = ugData.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))

            If ui IsNot Nothing Then
                Dim oRow = DirectCast(ui.GetContext(GetType(UltraGridRow)), UltraGridRow)

                If oRow IsNot Nothing AndAlso oRow.IsDataRow Then
                    oRow.Selected = True
                    oRow.Activated = True
                Else
                    ugData.Selected.Rows.Clear()
                    ugData.ActiveRow = Nothing
                End If

            End If

        End If
    End Sub

    Private Sub ugData_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        Dim vlBoolean As New ValueList()
        vlBoolean.ValueListItems.Add(True, "Yes")
        vlBoolean.ValueListItems.Add(False, "No")
        ' Boolean columns that hold DBNull then show "(null)" text instead of a blank cell.
        vlBoolean.ValueListItems.Add(DBNull.Value, "(null)")

        For Each oColumn As UltraGridColumn In e.Layout.Bands(0).Columns

            If oColumn.DataType Is GetType(Boolean) Then
                oColumn.ValueList = vlBoolean
            End If
        Next

        ' Runs after the band's columns exist. ReadOrder in FormClosing saves the same order back
        ' to settings.
        Settings.HardwareLoanReportColumns.ApplyOrder(ugData)
    End Sub

    Private Sub utmManager_ToolValueChanged(sender As Object, e As ToolEventArgs) Handles utmManager.ToolValueChanged
        Select Case e.Tool.Key
            Case "Customer"
                If m_blnIgnoreEvents = False Then PopulateGrid()
        End Select
    End Sub

    Private Sub utmManager_ToolClick(sender As Object, e As ToolClickEventArgs) Handles utmManager.ToolClick
        Select Case e.Tool.Key
            Case "RefreshDisplay"
                PopulateGrid()
            ' ShowAll is a state button whose Checked state PopulateGrid reads, so a click only
            ' needs a fresh query.
            Case "ShowAll"
                PopulateGrid()
        End Select
    End Sub

    Private Sub cmsDeliveryMenu_Opening(sender As Object, e As CancelEventArgs) Handles cmsDeliveryMenu.Opening
        mnuRefresh.Enabled = True                                                       ' Always enabled.
        mnuAdjustLoan.Enabled = (ugData.ActiveRow IsNot Nothing AndAlso                 ' There is a row... 
                                 (Not TypeOf (ugData.ActiveRow) Is UltraGridEmptyMessageRow))    ' ... that is not a "no rows in data source message."
    End Sub

    Private Sub mnuRefresh_Click(sender As Object, e As EventArgs) Handles mnuRefresh.Click
        PopulateGrid()
    End Sub

    Private Sub mnuAdjustLoan_Click(sender As Object, e As EventArgs) Handles mnuAdjustLoan.Click
        EditLoan()
    End Sub

    Private Sub EditLoan()
        If ugData.ActiveRow IsNot Nothing AndAlso    ' There is a row... 
           (Not TypeOf (ugData.ActiveRow) Is UltraGridEmptyMessageRow) Then ' ... that is not a "no rows in data source message."
            ' ListObject is a DataRowView because the grid is bound to m_dtData.
            Dim drData = DirectCast(ugData.ActiveRow.ListObject, DataRowView).Row

            Using frmEdit As New frmPodEditHookLoan
                ' The query coalesces HooksOnLoan to 0, so this conversion does not meet DBNull.
                frmEdit.HooksOnLoan = CInt(drData("HooksOnLoan"))

                If frmEdit.ShowDialog() = DialogResult.OK Then
                    ' The new count is written to the Company row and the grid re-queried only on
                    ' OK. Cancelling leaves the database untouched.
                    clsRalbetoDbCompany.Update(CInt(drData("CompanyID")), CreateSqlParameter("@HooksOnLoan", SqlDbType.Int, frmEdit.HooksOnLoan))
                    PopulateGrid()
                End If
            End Using
        End If
    End Sub

    Private Sub PopulateCustomers()
        ' Clear the value list for the customer drop-down.
        m_vlCustomers = New ValueList()
        ' Value 0 means every customer. PopulateGrid adds the CompanyID filter only for values
        ' above 0.
        m_vlCustomers.ValueListItems.Add(0, "(all)")

        ' Populate the value list for the customer drop-down.
        For Each drCompany In clsRalbetoDbCompany.GetDataTable
            m_vlCustomers.ValueListItems.Add(CInt(drCompany("CompanyID")), CStr(drCompany("CompanyName")))
        Next

        ' Set the list of customers in that drop-down and ensure that the (all) option is selected.
        DirectCast(utmManager.Tools("Customer"), ComboBoxTool).ValueList = m_vlCustomers     ' Set the combobox value list.
        DirectCast(utmManager.Tools("Customer"), ComboBoxTool).SelectedIndex = 0            ' Select the (all) option.
    End Sub

    Private Sub PopulateGrid()
        ' With (all) selected this is 0, so the query is not limited to one company.
        Dim iCustomerId = CInt(DirectCast(utmManager.Tools("Customer"), ComboBoxTool).Value)
        Dim blnShowAll = DirectCast(utmManager.Tools("ShowAll"), StateButtonTool).Checked
        Dim lstWhere As New List(Of String)

        ' Create the DataTable only if it is currently not created.
        If m_dtData Is Nothing Then
            m_dtData = New DataTable("Company")
        Else
            ' Clear drops the rows but keeps the columns, so Fill loads into the same schema the
            ' grid is already bound to.
            m_dtData.Clear()
        End If

        ' Build our SQL statement.
        Dim strSQL = "SELECT [CompanyID], [CompanyName], [CompanyAddress], [CompanyInactive], COALESCE([HooksOnLoan], 0) AS HooksOnLoan FROM [Company]"

        ' Add where statements depending on criteria.
        If blnShowAll = False Then lstWhere.Add("COALESCE([HooksOnLoan], 0) > 0")
        ' For example, customer 12 with Show All unchecked gives "WHERE COALESCE([HooksOnLoan], 0)
        ' > 0 AND [CompanyID] = @CompanyID". With (all) and Show All checked, no WHERE clause is
        ' added.
        If iCustomerId > 0 Then lstWhere.Add("[CompanyID] = @CompanyID")

        ' Finalize SQL statement
        If lstWhere.Count > 0 Then strSQL += " WHERE " + String.Join(" AND ", lstWhere.ToArray())

        ' Create the connection and command.
        Using cnn As New SqlConnection(Connection.RalbetoConnectionString) : cnn.Open()
            Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                cmd.CommandTimeout = 30
                ' The parameter is added in every case. When the WHERE clause has no @CompanyID,
                ' it goes unused.
                cmd.Parameters.AddWithValue("@CompanyID", iCustomerId)

                ' Create the data adapter.
                Using oDataAdapter As New SqlDataAdapter(cmd)

                    ' Populate the current DataTable with this query, then refresh the grid.
                    oDataAdapter.Fill(m_dtData)
                End Using
            End Using : cnn.Close()
        End Using

        ' Refresh the grid.
        ugData.SetDataBinding(m_dtData, Nothing, True)
    End Sub


End Class

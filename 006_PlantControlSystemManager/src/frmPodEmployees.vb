' Lists the active employees in a grid and lets the user add, edit, set passwords for, or
' deactivate them through toolbar tools, a context menu or a double-click. Each row action reads
' the EmployeeID of the active grid row and opens a modal dialog, and the grid is reloaded through
' PopulateGrid only when that dialog returns OK. The form keeps one DataTable, creates it on the
' first load and refills it on each reload, and adds a computed password flag column to it. The
' saved column order is applied when the grid layout initializes, then read back from the grid and
' saved when the form closes.
Imports System.Data.SqlClient
Imports Infragistics.Win


Public Class frmPodEmployees
    ''' <summary>
    ''' The first PopulateGrid call creates this table and later calls reuse it. It is the grid's
    ''' data source, so deleting a row from it also removes that row from the display.
    ''' </summary>
    Private m_dtData As DataTable


    Private Sub frmPodEmployees_Load(sender As Object, e As EventArgs) Handles Me.Load
        PopulateGrid()
    End Sub

    Private Sub frmPodEmployees_FormClosing(sender As System.Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Reads the user's current column order from the grid before the settings are saved;
        ' ApplyOrder in ugData_InitializeLayout puts that order back on the next load.
        Settings.EmployeesColumns.ReadOrder(Me.ugData)
        Call Settings.SaveSettings()
    End Sub

    Private Sub ugData_DoubleClick(sender As Object, e As EventArgs) Handles ugData.DoubleClick
        ' The empty-message row that the grid shows when it has no data has no DataRowView behind
        ' it, so it is ruled out before the cast.
        If Not Me.ugData.ActiveRow Is Nothing AndAlso Not TypeOf Me.ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow Then
            EditEmployee(CInt(DirectCast(Me.ugData.ActiveRow.ListObject, DataRowView).Row.Item("EmployeeID")))
        End If
    End Sub

    Private Sub ugData_MouseDown(sender As Object, e As MouseEventArgs) Handles ugData.MouseDown
        ' A right-click selects and activates the row under the cursor, so the context menu acts
        ' on that row. A click outside a data row clears the selection and the active row, and
        ' cmsDeliveryMenu_Opening then disables the row-specific items.
        If (e.Button And MouseButtons.Right) <> 0 Then
            Dim elem As Infragistics.Win.UIElement = Me.ugData.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))

            If Not elem Is Nothing Then
                ' Returns Nothing when the element under the cursor does not belong to a row, for
                ' example a header or an empty area.
                Dim row As UltraWinGrid.UltraGridRow = elem.GetContext(GetType(UltraWinGrid.UltraGridRow))

                If Not row Is Nothing AndAlso row.IsDataRow Then
                    row.Selected = True
                    row.Activated = True
                Else
                    Me.ugData.Selected.Rows.Clear()
                    Me.ugData.ActiveRow = Nothing
                End If
            End If
        End If
    End Sub

	Private Sub ugData_InitializeLayout(sender As Object, e As UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout
		Dim ValueListPosition As New Infragistics.Win.ValueList
		Dim ValueListBoolean As New Infragistics.Win.ValueList

		' Builds a lookup so that the EmployeePositionID column shows position names while it
		' still stores the IDs.
		For Each drRow As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition In clsRalbetoDbEmployeePosition.GetDataTable()
			Call ValueListPosition.ValueListItems.Add(drRow.EmployeePositionID, drRow.EmployeePosition)
		Next
		e.Layout.Bands(0).Columns("EmployeePositionID").ValueList = ValueListPosition

		ValueListBoolean.ValueListItems.Add(True, "Yes")
		ValueListBoolean.ValueListItems.Add(False, "No")
		' This entry gives null values in Boolean columns a displayed text.
		ValueListBoolean.ValueListItems.Add(DBNull.Value, "(null)")

		For Each Dcol As UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
			' Every Boolean column gets the Yes/No list, including EmployeePasswordSet, which
			' PopulateGrid adds.
			If Dcol.DataType Is GetType(Boolean) Then
				Dcol.ValueList = ValueListBoolean
			End If
		Next

		' Runs after the value lists are assigned, so the saved order is applied to the fully
		' configured band.
		Call Settings.EmployeesColumns.ApplyOrder(Me.ugData)
	End Sub

    Private Sub ugData_AfterRowActivate(sender As Object, e As EventArgs) Handles ugData.AfterRowActivate
        ' Enables SetPassword only for a real data row. ugData_BeforeRowDeactivate disables the
        ' tool first, so it stays off when the active row becomes nothing.
        Me.utmManager.Tools("SetPassword").SharedProps.Enabled = (Not Me.ugData.ActiveRow Is Nothing AndAlso Not TypeOf Me.ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow)
    End Sub

    Private Sub ugData_BeforeRowDeactivate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ugData.BeforeRowDeactivate
        Me.utmManager.Tools("SetPassword").SharedProps.Enabled = False
    End Sub

    Private Sub utmManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        ' A key that matches none of the cases does nothing.
        Select Case e.Tool.Key
            Case "RefreshDisplay"
                PopulateGrid()
            Case "SetPassword"
                If Not Me.ugData.ActiveRow Is Nothing AndAlso Not TypeOf Me.ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow Then
                    Call SetPassword(CInt(DirectCast(Me.ugData.ActiveRow.ListObject, DataRowView).Row.Item("EmployeeID")))
                End If
            Case "AddEmployee"
                Call AddEmployee()
            Case "EditEmployee"
                If Not Me.ugData.ActiveRow Is Nothing AndAlso Not TypeOf Me.ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow Then
                    Call EditEmployee(CInt(DirectCast(Me.ugData.ActiveRow.ListObject, DataRowView).Row.Item("EmployeeID")))
                End If
            Case "DeleteEmployee"
                DeleteEmployee()
        End Select
    End Sub

    Private Sub cmsDeliveryMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsDeliveryMenu.Opening
        ' Add and Refresh are always available. Edit, Set Password and Delete need an active data
        ' row.
        Dim blnSelected As Boolean = (Not Me.ugData.ActiveRow Is Nothing AndAlso Not TypeOf Me.ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow)

        Me.mnuEdit.Enabled = blnSelected
        Me.mnuAdd.Enabled = True
        Me.mnuSetPassword.Enabled = blnSelected
        Me.mnuRefresh.Enabled = True
        Me.mnuDelete.Enabled = blnSelected
    End Sub

    Private Sub mnuEdit_Click(sender As Object, e As EventArgs) Handles mnuEdit.Click
        If Not Me.ugData.ActiveRow Is Nothing AndAlso Not TypeOf Me.ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow Then
            Call EditEmployee(CInt(DirectCast(Me.ugData.ActiveRow.ListObject, DataRowView).Row.Item("EmployeeID")))
        End If
    End Sub

    Private Sub mnuAdd_Click(sender As Object, e As EventArgs) Handles mnuAdd.Click
        AddEmployee()
    End Sub

    Private Sub mnuSetPassword_Click(sender As Object, e As EventArgs) Handles mnuSetPassword.Click
        If Not Me.ugData.ActiveRow Is Nothing AndAlso Not TypeOf Me.ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow Then
            Call SetPassword(CInt(DirectCast(Me.ugData.ActiveRow.ListObject, DataRowView).Row.Item("EmployeeID")))
        End If
    End Sub

    Private Sub mnuRefresh_Click(sender As Object, e As EventArgs) Handles mnuRefresh.Click
        PopulateGrid()
    End Sub

    Private Sub mnuDelete_Click(sender As Object, e As EventArgs) Handles mnuDelete.Click
        DeleteEmployee()
    End Sub

    Private Sub PopulateGrid()
        ' table adapter
        If m_dtData Is Nothing Then
            ' Later reloads clear only the rows and keep the columns, including the computed one.
            ' That is why the column is checked with Contains below.
            m_dtData = New DataTable("Employee")
        Else
            m_dtData.Clear()
        End If

        ' Only active employees are loaded, so an employee deactivated by DeleteEmployee is gone
        ' after the next reload.
        Dim sSql As String = "SELECT e.* FROM Employee e WHERE e.EmployeeInactive = 0"

        Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
            cnn.Open()

            Using cmd As New SqlCommand(sSql, cnn)
                cmd.CommandTimeout = 30

                Using adp As New SqlDataAdapter(cmd)
                    adp.Fill(Me.m_dtData)
                End Using
            End Using

            cnn.Close()
        End Using

        ' set employee password set
        If Not m_dtData.Columns.Contains("EmployeePasswordSet") Then
            ' Added after Fill on the first load. Because Clear keeps columns, the column already
            ' exists on every later reload.
            m_dtData.Columns.Add("EmployeePasswordSet", GetType(Boolean))
        End If

        ' The flag is True only when both the hash and the salt are non-null. For example, a row
        ' with a hash but a null salt shows No.
        For Each dr As DataRow In Me.m_dtData.Rows
            dr("EmployeePasswordSet") = Not dr.IsNull("EmployeePasswordHash") AndAlso Not dr.IsNull("EmployeePasswordSalt")
        Next

        ' set up bindings
        Me.ugData.SetDataBinding(Me.m_dtData, Nothing, True)
    End Sub

    Private Sub SetPassword(intEmployeeID As Integer)
        Using frm As New frmPodSetPassword(intEmployeeID)
            ' The grid is reloaded only on OK, so a cancelled dialog leaves it unchanged.
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PopulateGrid()
            End If
        End Using
    End Sub

    Private Sub EditEmployee(intEmployeeID As Integer)
        ' Passing an ID opens the shared dialog for that employee; AddEmployee uses the
        ' constructor without an ID.
        Using frm As New frmPodAddEditEmployee(intEmployeeID)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PopulateGrid()
            End If
        End Using
    End Sub

    Private Sub AddEmployee()
        ' Uses the same dialog as EditEmployee but with no employee ID.
        Using frm As New frmPodAddEditEmployee()
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PopulateGrid()
            End If
        End Using
    End Sub

    Private Sub DeleteEmployee()
        ' deleting an employee is cheating because we can't actually delete them because of the links that exist (tech routes, etc.)
        ' so this method actually just sets the employee to inactive
        If Not Me.ugData.ActiveRow Is Nothing AndAlso Not TypeOf Me.ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow Then
            ' The row is taken before the prompt. On Yes, only the EmployeeInactive bit is written
            ' to the database, and dr.Delete marks the bound row as deleted so it leaves the grid
            ' without a reload. Because the query filters on EmployeeInactive = 0, the row also
            ' stays out after the next reload.
            Dim dr As DataRow = DirectCast(Me.ugData.ActiveRow.ListObject, DataRowView).Row

            ' check if they want to continue or not
            If MsgBox("Are you sure you want to delete this employee?" & vbNewLine & vbNewLine &
                      "This operation cannot be undone.",
                      vbQuestion + vbYesNo,
                      "Delete Employee") = vbYes Then

                ' set employee inactive
                clsRalbetoDbEmployee.Update(CInt(dr("EmployeeID")),
                                        CreateSqlParameter("@EmployeeInactive", SqlDbType.Bit, True))

                ' delete employee from datatable
                dr.Delete()
            End If
        End If
    End Sub
End Class

' Lists every return template from the ReturnTemplates table in a grid, and lets the user add,
' edit, delete and refresh templates from either the toolbar or the right-click menu. Both entry
' points route to the same PopulateGrid, AddTemplate, EditTemplate and DeleteTemplate methods. Add
' and edit open frmPodAddEditReturnTemplate modally and reload the grid only when it returns OK.
' The grid's column order is applied from Settings when the layout initializes and read back into
' Settings when the form closes.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

Public Class frmPodReturnTemplates

    Private m_dtData As DataTable

    Private Sub frmPodReturnTemplates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateGrid()
    End Sub

    Private Sub frmPodReturnTemplates_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Captures the user's current column arrangement so that ApplyOrder in
        ' ugData_InitializeLayout can restore it next time.
        Settings.ReturnTemplateColumns.ReadOrder(ugData)
        Settings.SaveSettings()
    End Sub

    Private Sub ugData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugData.DoubleClick
        ' The empty-message placeholder is not backed by a data row, so the DataRowView cast below
        ' would fail on it.
        If ugData.ActiveRow Is Nothing OrElse TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow Then Exit Sub

        EditTemplate(CInt(CType(ugData.ActiveRow.ListObject, DataRowView).Row.Item("ReturnTemplateID")))
    End Sub

    Private Sub ugData_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ugData.MouseDown
        ' Tests the Right flag bitwise, so any other button ends the handler.
        If (e.Button And MouseButtons.Right) = 0 Then Exit Sub

        Dim objElement As UIElement = ugData.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))
        If objElement Is Nothing Then Exit Sub

        ' Resolves the clicked element to the grid row that contains it, which is Nothing over
        ' headers or blank space.
        Dim objRow As UltraGridRow = DirectCast(objElement.GetContext(GetType(UltraGridRow)), UltraGridRow)

        ' Activating the row under the cursor makes the context menu act on that row rather than
        ' the previously active one.
        If objRow IsNot Nothing AndAlso objRow.IsDataRow Then
            objRow.Selected = True
            objRow.Activated = True
        Else
            ' Clearing the active row lets cmsDeliveryMenu_Opening disable Edit and Delete when
            ' the click lands off a data row.
            ugData.Selected.Rows.Clear()
            ugData.ActiveRow = Nothing
        End If
    End Sub

    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        ' format combo boxes for boolean fields
        Dim ValueList As New Infragistics.Win.ValueList()
        ValueList.ValueListItems.Add(True, "Yes")
        ValueList.ValueListItems.Add(False, "No")
        ' The DBNull entry gives boolean columns holding database nulls a visible "(null)" text
        ' instead of a blank cell.
        ValueList.ValueListItems.Add(DBNull.Value, "(null)")

        ' Only the top band is formatted, since the grid is bound to a single flat table.
        For Each c As UltraGridColumn In e.Layout.Bands(0).Columns
            If c.DataType Is GetType(Boolean) Then c.ValueList = ValueList
        Next

        ' Runs after the value lists are set, so the saved column order is applied to the fully
        ' built layout.
        Settings.ReturnTemplateColumns.ApplyOrder(ugData)
    End Sub

    Private Sub utmManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        Select Case e.Tool.Key

                ' display group
            Case "RefreshDisplay"
                PopulateGrid()

                ' template group
            Case "AddTemplate"
                AddTemplate()
            Case "EditTemplate"
                If ugData.ActiveRow Is Nothing OrElse TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow Then Exit Sub
                EditTemplate(CInt(CType(ugData.ActiveRow.ListObject, DataRowView).Row.Item("ReturnTemplateID")))
            Case "DeleteTemplate"
                DeleteTemplate()
        End Select
    End Sub

    Private Sub cmsDeliveryMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsDeliveryMenu.Opening
        Dim blnRowSelected As Boolean = ugData.ActiveRow IsNot Nothing AndAlso Not (TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow)

        mnuEdit.Enabled = blnRowSelected
        mnuAdd.Enabled = True
        mnuRefresh.Enabled = True
        mnuDelete.Enabled = blnRowSelected
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        If ugData.ActiveRow Is Nothing OrElse TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow Then Exit Sub
        EditTemplate(CInt(CType(ugData.ActiveRow.ListObject, DataRowView).Row.Item("ReturnTemplateID")))
    End Sub

    Private Sub mnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdd.Click
        AddTemplate()
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        PopulateGrid()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        DeleteTemplate()
    End Sub

    Private Sub PopulateGrid()
        ' The same DataTable is reused across refreshes. Clear empties its rows before Fill
        ' reloads them, so repeated refreshes do not append duplicates.
        If m_dtData Is Nothing Then
            m_dtData = New DataTable("ReturnTemplates")
        Else
            m_dtData.Clear()
        End If

        Dim strSql As String = "SELECT rt.* FROM ReturnTemplates rt"

        Using conn As New SqlConnection(Connection.RalbetoConnectionString)
            conn.Open()
            Using command As New SqlCommand(strSql, conn)
                ' Allows the query 30 seconds before it times out.
                command.CommandTimeout = 30
                Using da As New SqlDataAdapter(command)
                    da.Fill(m_dtData)
                End Using
            End Using
            conn.Close()
        End Using

        ugData.SetDataBinding(m_dtData, Nothing, True)
    End Sub

    Private Sub EditTemplate(ByVal intTemplateID As Integer)
        Using frm As New frmPodAddEditReturnTemplate(intTemplateID)
            ' A cancelled dialog leaves the grid unchanged, avoiding a needless round trip to the
            ' database.
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then PopulateGrid()
        End Using
    End Sub

    Private Sub AddTemplate()
        Using frm As New frmPodAddEditReturnTemplate
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then PopulateGrid()
        End Using
    End Sub

    Private Sub DeleteTemplate()
        If ugData.ActiveRow Is Nothing OrElse TypeOf ugData.ActiveRow Is UltraGridEmptyMessageRow Then Exit Sub

        Dim dr As DataRow = CType(ugData.ActiveRow.ListObject, DataRowView).Row

        If MsgBox("Are you sure you want to delete this template?" & vbNewLine & vbNewLine & _
        "This operation cannot be undone.", vbYesNo Or vbQuestion, "Delete Template") = vbYes Then

            ' The database row is removed first. If this call throws, the grid row is kept, so the
            ' display does not drift from the table.
            clsRalbetoDbReturnTemplates.Delete(CInt(dr.Item("ReturnTemplateID")))
            ' Marks the local row as deleted so the grid drops it without re-querying the table.
            dr.Delete()
        End If
    End Sub
End Class

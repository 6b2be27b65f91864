' Lists sale notes templates in a grid and lets the user create, edit, delete and refresh them
' from toolbar tools. The grid is filled from the data class when the form loads and after every
' successful change. Create and edit open the add/edit dialog and reload only when it returns OK.
' Delete gathers the IDs of all selected rows, asks for confirmation, then deletes them one by
' one. Column order is applied from settings when the grid layout initializes, and read back and
' saved when the form closes.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid

Public Class frmPosSaleNotesTemplates

    Private m_dtData As DataTable

#Region " Events "

    Private Sub frmPosSaleNotesTemplates_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopulateGrid()

    End Sub

    Private Sub frmPosSaleNotesTemplates_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Read the layout into the settings object
        Settings.PosSaleNotesColumns.ReadOrder(ugData)

        ' Save the settings before leaving
        Settings.SaveSettings()

    End Sub

    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout

        ' Setup boolean handling
        Dim vlOptions As New Infragistics.Win.ValueList()
        vlOptions.ValueListItems.Add(True, "Yes")
        vlOptions.ValueListItems.Add(False, "No")
        vlOptions.ValueListItems.Add(DBNull.Value, "(null)")
        ' Boolean columns show Yes or No, and DBNull shows as (null), so columns that allow nulls
        ' still display readable text.
        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            If column.DataType Is GetType(Boolean) Then
                column.ValueList = vlOptions
            End If
        Next

        ' Runs after the value lists are attached, so the saved column order is applied each time
        ' the layout is initialized.
        Settings.PosSaleNotesColumns.ApplyOrder(ugData)

    End Sub

    Private Sub utmManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick

        ' Keys must match the toolbar tool keys exactly; any other key does nothing.
        Select Case e.Tool.Key

            Case "Create Note"
                CreateSaleNotesTemplate()

            Case "Edit Note"
                EditSaleNotesTemplate()

            Case "Delete Note"
                DeleteSaleNotesTemplate()

            Case "Refresh"
                PopulateGrid()

        End Select

    End Sub

#End Region

#Region " Methods "

    Private Sub PopulateGrid()

        ' Populate the data table
        m_dtData = clsDbPosSaleNotesTemplates.GetDataTable()

        ' Apply to the grid
        ugData.SetDataBinding(m_dtData, Nothing, True)
        ' Selection is reset and the first row selected, so Delete acts on it by default; an empty
        ' table leaves nothing selected.
        ugData.Selected.Rows.Clear()
        If ugData.Rows.Count > 0 Then ugData.Selected.Rows.Add(ugData.Rows(0))

    End Sub

    ' Create the Sale Notes Template
    Private Sub CreateSaleNotesTemplate()

        Using dialog As New frmPosAddEditSaleNotesTemplate
            If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PopulateGrid()
            End If
        End Using
    End Sub

    ' Edit the Sale Notes Template
    Private Sub EditSaleNotesTemplate()

        ' Edit works on the active row only, while Delete uses every selected row.
        If ugData.ActiveRow Is Nothing Then Exit Sub

        ' The grid is bound to a DataTable, so each row's ListObject is a DataRowView.
        Dim row As DataRow = CType(ugData.ActiveRow.ListObject, DataRowView).Row
        If row Is Nothing Then Exit Sub

        Using dialog As New frmPosAddEditSaleNotesTemplate
            ' The ID is set before ShowDialog so the dialog can load that template.
            dialog.SaleNotesTemplateID = CInt(row("SaleNotesTemplateID"))
            If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PopulateGrid()
            End If
        End Using

    End Sub

    ' Delete Sale Notes Template
    Private Sub DeleteSaleNotesTemplate()

        Dim listSaleNotesTemplateIDs As New List(Of Integer)
        Dim saleNotesTemplateID As Integer

        For Each row As UltraGridRow In ugData.Selected.Rows
            saleNotesTemplateID = CInt(CType(row.ListObject, DataRowView).Row("SaleNotesTemplateID"))
            listSaleNotesTemplateIDs.Add(saleNotesTemplateID)
        Next

        ' With no rows selected, the user is not prompted at all.
        If listSaleNotesTemplateIDs.Count = 0 Then Exit Sub

        If MsgBox("Are you sure you want to delete?" & vbNewLine & vbNewLine & "This operation cannot be undone.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Delete Sale Note") = MsgBoxResult.Yes Then

            ' Open connection
            Using dbConnection As New SqlConnection(Connection.RalbetoConnectionString)
                dbConnection.Open()

                ' IDs are deleted in selection order; the grid is reloaded only after the last
                ' one.
                For Each saleNotesTemplateID In listSaleNotesTemplateIDs
                    clsDbPosSaleNotesTemplates.Delete(saleNotesTemplateID)
                Next

                ' Close connection
                dbConnection.Close()
            End Using

            PopulateGrid()
        End If
    End Sub

#End Region

End Class

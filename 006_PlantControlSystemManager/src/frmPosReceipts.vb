' Shows the receipt rows sorted by ReceiptSortOrder in a grid and routes toolbar clicks to upload,
' download, configure or refresh actions that each act on the grid's active row. Upload reads a
' chosen file's text and stores it as that receipt's XSLT through an update keyed by ReceiptName,
' then reloads. Download writes the row's XSLT to a chosen file. The grid's column order is
' restored from settings when the layout initializes, then read back and saved when the form
' closes. m_dtData holds the bound table and is replaced on every reload.
Imports Infragistics.Win.UltraWinToolbars
Imports System.IO

''' <summary>
''' Form to show POS Receipts and let the user upload/download the XSLT receipt format.
''' </summary>
Public Class frmPosReceipts
    ' ------------------------------------------------------------------------------
    Private m_dtData As clsDbPosReceipts.clsDtPosReceipts

    ' ------------------------------------------------------------------------------
    Private Sub frmPosReceipts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateGrid()
    End Sub

    ' ------------------------------------------------------------------------------
    Private Sub frmPosReceipts_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Captures the user's current column order so that ApplyOrder can restore it the next time
        ' the grid layout initializes.
        With Settings.PosReceiptsColumns
            .ReadOrder(ugData)
        End With
        Settings.SaveSettings()
    End Sub

    ' ------------------------------------------------------------------------------
    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        ' Create a general purpose ValueList
        Dim vlOptions As New Infragistics.Win.ValueList

        ' Boolean columns show Yes or No, and a DBNull value shows as "(null)" instead of a blank
        ' cell.
        vlOptions.ValueListItems.Add(True, "Yes")
        vlOptions.ValueListItems.Add(False, "No")
        vlOptions.ValueListItems.Add(DBNull.Value, "(null)")

        ' Apply this ValueList to all appropriate columns in the grid
        Dim ugcColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn

        ' Only top-band columns typed Boolean get the shared list, and other columns keep their
        ' default editors.
        For Each ugcColumn In e.Layout.Bands(0).Columns
            If ugcColumn.DataType Is GetType(Boolean) Then ugcColumn.ValueList = vlOptions
        Next

        With Settings.PosReceiptsColumns
            ' Runs here because InitializeLayout fires once the grid is bound and its columns
            ' exist.
            .ApplyOrder(ugData)
        End With
    End Sub

    ' ------------------------------------------------------------------------------
    Private Sub utmManager_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        ' Keys must match the toolbar tool keys exactly, and any other tool click is ignored.
        Select Case e.Tool.Key
            Case "Upload Receipt"
                UploadReceipt()
            Case "Download Receipt"
                DownloadReceipt()
            Case "Configure Receipt"
                ConfigureReceipt()
            Case "Refresh"
                PopulateGrid()
        End Select
    End Sub

    ' ------------------------------------------------------------------------------
    Private Sub PopulateGrid()
        ' Each reload builds a new table, so row references taken before a reload belong to the
        ' old table.
        m_dtData = clsDbPosReceipts.GetDataTableSort("ReceiptSortOrder ASC")
        ugData.SetDataBinding(m_dtData, Nothing, True)

        ' Reselect the first row
        ugData.Selected.Rows.Clear()
        ' Selection resets to the first row, and with zero rows nothing stays selected.
        If ugData.Rows.Count > 0 Then ugData.Selected.Rows.Add(ugData.Rows(0))
    End Sub

    ' ------------------------------------------------------------------------------
    Private Sub UploadReceipt()
        ' Exits quietly when no row is active or the active row has no bound object.
        If ugData.ActiveRow Is Nothing OrElse ugData.ActiveRow.ListObject Is Nothing Then Exit Sub
        ' The cast expects the bound rows to be clsDrPosReceipts, and any other row type throws
        ' InvalidCastException.
        Dim drCurrent As clsDbPosReceipts.clsDrPosReceipts = CType(CType(ugData.ActiveRow.ListObject, DataRowView).Row, clsDbPosReceipts.clsDrPosReceipts)
        If drCurrent Is Nothing Then Exit Sub

        Using docFileDialog As New OpenFileDialog()
            docFileDialog.Title = "Upload Receipt"
            docFileDialog.Filter = "XSLT Receipt Files|*.xslt|All Files (*.*)|*.*"
            docFileDialog.DefaultExt = ".xslt"
            docFileDialog.Multiselect = False

            If docFileDialog.ShowDialog() = DialogResult.OK Then
                Dim strXslt As String = System.IO.File.ReadAllText(docFileDialog.FileName)
                ' Only the XSLT column is sent, as a Text parameter, and the row to change is
                ' found by its ReceiptName.
                clsDbPosReceipts.Update(drCurrent.ReceiptName, CreateSqlParameter("@ReceiptXslt", SqlDbType.Text, strXslt))
                MsgBox("Receipt upload successful.", MsgBoxStyle.Information, "Receipt Upload")
                ' Reloads so the grid shows the stored XSLT instead of the stale row.
                PopulateGrid()
            End If
        End Using
    End Sub

    ' ------------------------------------------------------------------------------
    Private Sub DownloadReceipt()
        If ugData.ActiveRow Is Nothing OrElse ugData.ActiveRow.ListObject Is Nothing Then Exit Sub
        Dim drCurrent As clsDbPosReceipts.clsDrPosReceipts = CType(CType(ugData.ActiveRow.ListObject, DataRowView).Row, clsDbPosReceipts.clsDrPosReceipts)
        If drCurrent Is Nothing Then Exit Sub

        Using docSaveFileDialog As New SaveFileDialog()
            docSaveFileDialog.Title = "Download Receipt"
            docSaveFileDialog.Filter = "XSLT Receipt Files|*.xslt|All Files (*.*)|*.*"
            docSaveFileDialog.DefaultExt = ".xslt"

            ' The suggested file name is the receipt name plus .xslt, e.g. "Kitchen" gives
            ' "Kitchen.xslt".
            docSaveFileDialog.FileName = drCurrent.ReceiptName & ".xslt"

            If docSaveFileDialog.ShowDialog() = DialogResult.OK Then
                ' Writes the XSLT held in the grid's copy of the row, so changes made in the
                ' database since the last reload are not included.
                IO.File.WriteAllText(docSaveFileDialog.FileName, drCurrent.ReceiptXslt)
                MsgBox("Receipt download successful.", MsgBoxStyle.Information, "Receipt Download")
            End If
        End Using
    End Sub

    ' ------------------------------------------------------------------------------
    Private Sub ConfigureReceipt()
        If ugData.ActiveRow Is Nothing OrElse ugData.ActiveRow.ListObject Is Nothing Then Exit Sub
        Dim drCurrent As clsDbPosReceipts.clsDrPosReceipts = CType(CType(ugData.ActiveRow.ListObject, DataRowView).Row, clsDbPosReceipts.clsDrPosReceipts)
        If drCurrent Is Nothing Then Exit Sub

        Using frmConfigure As New frmPosConfigureReceipt()
            frmConfigure.ReceiptName = drCurrent.ReceiptName
            ' The grid reloads only when the configure dialog returns OK, and a cancel leaves it
            ' unchanged.
            If frmConfigure.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PopulateGrid()
            End If
        End Using
    End Sub
End Class

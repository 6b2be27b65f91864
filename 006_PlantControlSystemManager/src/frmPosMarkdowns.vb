Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The markdown templates, edited in the grid: rows added, changed or deleted there are written
''' through clsDbPosMarkdowns when the user saves; Refresh drops unsaved changes.
''' </summary>
Public Class frmPosMarkdowns

    ''' <summary>
    ''' The bound table. PopulateGrid replaces it each time, so its row states record only the edits
    ''' made since the last load.
    ''' </summary>
    Private m_dtData As clsDbPosMarkdowns.clsDtPosMarkdowns

#Region " Events "

    Private Sub frmPosMarkdowns_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopulateGrid()

    End Sub

    Private Sub frmPosMarkdowns_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Read the layout into the settings object
        Settings.PosMarkdownTemplateColumns.ReadOrder(ugData)

        ' Save the settings before leaving
        Settings.SaveSettings()

    End Sub

    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout

        Settings.PosMarkdownTemplateColumns.ApplyOrder(ugData)

    End Sub

    Private Sub utmManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick

        Select Case e.Tool.Key

            Case "Add Markdown"
                AddMarkdown()

            Case "Save"
                SaveGrid()

            Case "Delete Markdown"
                DeleteMarkdowns()

            Case "Refresh"
                PopulateGrid()

        End Select

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Every column of the table refuses nulls, so a row added starts from these
    ''' defaults; its ID counts down from -1 until the save gives it the database's own.
    ''' </summary>
    Private Sub PopulateGrid()

        ' Reloads from the database sorted by name, which discards any unsaved edits in the old
        ' table.
        m_dtData = clsDbPosMarkdowns.GetDataTableSort("POSMarkdownName ASC")

        ' New rows count down from -1 (the first three added get -1, -2 and -3). Insert is never
        ' passed the ID, so these numbers never reach the database.
        With m_dtData.Columns(clsDbPosMarkdowns.FieldNamePOSMarkdownID)
            .AutoIncrement = True
            .AutoIncrementSeed = -1
            .AutoIncrementStep = -1
        End With
        m_dtData.Columns(clsDbPosMarkdowns.FieldNamePOSMarkdownName).DefaultValue = ""
        m_dtData.Columns(clsDbPosMarkdowns.FieldNamePOSMarkdownType).DefaultValue = 0
        m_dtData.Columns(clsDbPosMarkdowns.FieldNamePOSMarkdownAmount).DefaultValue = 0D
        m_dtData.Columns(clsDbPosMarkdowns.FieldNamePOSMarkdownEnabled).DefaultValue = True

        ' Passing True hides the table columns that are not in the grid's designer layout.
        ugData.SetDataBinding(m_dtData, Nothing, True)

    End Sub

    Private Sub AddMarkdown()

        ' NewRow fills the column defaults set in PopulateGrid, and Rows.Add marks the row Added
        ' so that SaveGrid inserts it.
        m_dtData.Rows.Add(m_dtData.NewRow())
        ugData.ActiveRow = ugData.Rows(ugData.Rows.Count - 1)

    End Sub

    Private Sub DeleteMarkdowns()

        ' The rows are collected first and deleted afterwards, because deleting while looping over
        ' Selected.Rows could change the selection being looped over.
        Dim lstRows As New List(Of DataRow)
        For Each row As UltraGridRow In ugData.Selected.Rows
            ' Only grid rows bound to a DataRowView have a DataRow behind them to delete.
            If TypeOf row.ListObject Is DataRowView Then lstRows.Add(CType(row.ListObject, DataRowView).Row)
        Next

        For Each drRow As DataRow In lstRows
            ' Deleting an Added row removes it outright; a loaded row is only marked Deleted until
            ' SaveGrid deletes it in the database.
            drRow.Delete()
        Next

    End Sub

    Private Sub SaveGrid()

        ' Commits the cell that is still being edited, so its value is validated and saved.
        ugData.UpdateData()

        ' Every row is checked before anything is written, so a blank name leaves the database
        ' untouched. Deleted rows are skipped because their current values cannot be read.
        For Each drRow As DataRow In m_dtData.Rows
            If drRow.RowState = DataRowState.Deleted Then Continue For
            ' Trim makes a name of spaces count as blank.
            If CStr(drRow(clsDbPosMarkdowns.FieldNamePOSMarkdownName)).Trim().Length = 0 Then
                MsgBox("Each markdown needs a name.", MsgBoxStyle.Exclamation, "Validation Error")
                Exit Sub
            End If
        Next

        For Each drRow As DataRow In m_dtData.Rows
            Select Case drRow.RowState
                Case DataRowState.Deleted
                    ' A deleted row keeps its values only in the Original version, so the ID is
                    ' read from there.
                    clsDbPosMarkdowns.Delete(CInt(drRow(clsDbPosMarkdowns.FieldNamePOSMarkdownID, DataRowVersion.Original)))

                Case DataRowState.Added
                    ' The ID that Insert returns is not used; the reload at the end brings in the
                    ' database's IDs.
                    clsDbPosMarkdowns.Insert(CStr(drRow(clsDbPosMarkdowns.FieldNamePOSMarkdownName)), _
                                             CInt(drRow(clsDbPosMarkdowns.FieldNamePOSMarkdownType)), _
                                             CDec(drRow(clsDbPosMarkdowns.FieldNamePOSMarkdownAmount)), _
                                             CBool(drRow(clsDbPosMarkdowns.FieldNamePOSMarkdownEnabled)))

                Case DataRowState.Modified
                    clsDbPosMarkdowns.Update(CInt(drRow(clsDbPosMarkdowns.FieldNamePOSMarkdownID)), _
                                             CStr(drRow(clsDbPosMarkdowns.FieldNamePOSMarkdownName)), _
                                             CInt(drRow(clsDbPosMarkdowns.FieldNamePOSMarkdownType)), _
                                             CDec(drRow(clsDbPosMarkdowns.FieldNamePOSMarkdownAmount)), _
                                             CBool(drRow(clsDbPosMarkdowns.FieldNamePOSMarkdownEnabled)))
            End Select
        Next

        ' Reloads to pick up the new IDs and clear the row states. If a write throws part way
        ' through, the earlier writes stay in the database and this reload does not run.
        PopulateGrid()

    End Sub

#End Region

End Class

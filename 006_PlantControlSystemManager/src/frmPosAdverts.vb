' Lists POS adverts in a grid sorted by file name and lets the user create, edit, delete or
' refresh them from a toolbar. Every change made through the form ends in PopulateGrid, which
' binds the grid to a freshly loaded table and selects the first row. Column order is applied from
' Settings when the grid lays out and read back and saved when the form closes. Edit and delete
' identify adverts by the AdvertGuid value of the bound data rows.
Imports System.Data.SqlClient

Public Class frmPosAdverts
    ''' <summary>
    ''' Replaced with a new table on every PopulateGrid call; the grid stays bound to the latest
    ''' one.
    ''' </summary>
    Dim m_dtData As DataTable

    Private Sub frmPosAdverts_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call PopulateGrid()
    End Sub

    Private Sub frmPosAdverts_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Captures any column rearrangement the user made, so that ApplyOrder in InitializeLayout
        ' restores it next time.
        Settings.PosAdvertsColumns.ReadOrder(Me.ugData)
        Settings.SaveSettings()
    End Sub
   
    Private Sub ugData_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        ' yes no value lists
        Dim ultraValueList As New Infragistics.Win.ValueList

        ultraValueList.ValueListItems.Add(True, "Yes")
        ultraValueList.ValueListItems.Add(False, "No")
        ' Lets database nulls in Boolean columns show as "(null)" instead of matching neither Yes
        ' nor No.
        ultraValueList.ValueListItems.Add(DBNull.Value, "(null)")

        ' step through and assign to bool columns
        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            ' One value list instance is shared by every Boolean column of the first band.
            If col.DataType Is GetType(Boolean) Then
                col.ValueList = ultraValueList
            End If
        Next

        Settings.PosAdvertsColumns.ApplyOrder(Me.ugData)
    End Sub

#Region " Toolbar Handling " 

    Private Sub utmManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        ' Keys must match the toolbar tool keys exactly; any other key does nothing.
        Select Case e.Tool.Key
            Case "Create Advert"
                Call CreateAdvert()
            Case "Edit Advert"
                Call EditAdvert()
            Case "Delete Advert"
                Call DeleteAdvert()
            Case "Refresh"
                Call PopulateGrid()
        End Select
    End Sub

    Private Sub PopulateGrid()
        m_dtData = clsDbPosAdvert.GetDataTableSort("AdvertFileName ASC")
        ugData.SetDataBinding(m_dtData, Nothing, True)
        ' Resetting the selection to the first row gives Delete a defined target; an empty table
        ' leaves nothing selected.
        Me.ugData.Selected.Rows.Clear()
        If Me.ugData.Rows.Count > 0 Then
            Me.ugData.Selected.Rows.Add(Me.ugData.Rows(0))
        End If
    End Sub

    Private Sub CreateAdvert()
        Using frmAddEditPosAdvert As New frmPosAddEditAdvert()
            ' Only an OK result reloads the grid; a cancelled dialog leaves it as it was.
            If (frmAddEditPosAdvert.ShowDialog() = DialogResult.OK) Then
                PopulateGrid()
            End If
        End Using
    End Sub

    Private Sub EditAdvert()
        ' Uses the active row rather than the selection, so only one advert is edited even when
        ' several rows are selected.
        If ugData.ActiveRow Is Nothing Then Exit Sub

        Dim drCurrent As DataRow = CType(ugData.ActiveRow.ListObject, DataRowView).Row

        If (Not drCurrent Is Nothing) Then
            Using frmAddEditPosAdvert As New frmPosAddEditAdvert()
                frmAddEditPosAdvert.AdvertID = drCurrent("AdvertGuid")
                If (frmAddEditPosAdvert.ShowDialog() = DialogResult.OK) Then
                    PopulateGrid()
                End If
            End Using
        End If
    End Sub

    Private Sub DeleteAdvert()
        Dim guidAdvertId As Guid
        Dim slistDeleteAdverts As New List(Of Guid)

        ' get values that are to be deleted
        For Each urRow As Infragistics.Win.UltraWinGrid.UltraGridRow In ugData.Selected.Rows
            ' Ids are gathered before the prompt, so every selected row is deleted, not just the
            ' active one.
            guidAdvertId = CType(urRow.ListObject, DataRowView).Row("AdvertGuid")
            slistDeleteAdverts.Add(guidAdvertId)
        Next

        ' With no rows selected the user is not asked and nothing is deleted.
        If Not slistDeleteAdverts.Count <= 0 Then
            If MsgBox("Are you sure you want to delete?" & vbCrLf & vbCrLf & _
                      "This operation cannot be undone.", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete Advert") = MsgBoxResult.Yes Then
                Using sqlConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                    sqlConn.Open()
                    For Each guidDeleteId As Guid In slistDeleteAdverts
                        clsDbPosAdvert.Delete(guidDeleteId)
                    Next
                    sqlConn.Close()
                End Using

                PopulateGrid()
            End If
        End If
    End Sub

#End Region

End Class

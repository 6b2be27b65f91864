' Shows every payment type from the database in a grid and lets the user add, edit and delete
' them. PopulateGrid fills one DataTable that is reused on every refresh and binds it to the grid.
' Add and edit open a modal dialog and reload the grid only when it returns OK. Delete removes the
' record from the database and then drops the bound row locally. The toolbar, context menu and
' double-click all route to the same helpers, and the saved column order is applied when the grid
' lays out and stored again when the form closes.
Imports System.Data
Imports System.Data.SqlClient
Imports Infragistics.Win

Public Class frmPodPaymentTypes

    ''' <summary>
    ''' Created on the first PopulateGrid call and cleared on later ones, so the grid stays bound to
    ''' the same table object.
    ''' </summary>
    Private m_dtData As DataTable

    Private Sub frmPodPaymentTypes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateGrid()
    End Sub

    Private Sub frmPodPaymentTypes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Save column order
        Settings.PaymentTypesColumns.ReadOrder(ugData)
        Settings.SaveSettings()
    End Sub

    Private Sub ugData_DoubleClick(sender As Object, e As EventArgs) Handles ugData.DoubleClick
        ' The empty-message row shown when the grid has no data does not stand for a payment type,
        ' so it is excluded before reading PaymentTypeID.
        If (ugData.ActiveRow IsNot Nothing) AndAlso (Not TypeOf ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow) Then
            'Show the edit form to edit the payment type
            EditPaymentType(CInt(DirectCast(ugData.ActiveRow.ListObject, DataRowView).Row("PaymentTypeID")))
        End If
    End Sub

    Private Sub ugData_MouseDown(sender As Object, e As MouseEventArgs) Handles ugData.MouseDown
        ' Button is a flags value, so And tests the right-button bit.
        If (e.Button And MouseButtons.Right) <> 0 Then
            'Select the row upon right-clicking
            Dim oUiElement As UIElement = ugData.DisplayLayout.UIElement.ElementFromPoint(New System.Drawing.Point(e.X, e.Y))
            If oUiElement IsNot Nothing Then
                ' GetContext finds the row under the point, which is Nothing over headers or blank
                ' space.
                Dim oRow As UltraWinGrid.UltraGridRow = DirectCast(oUiElement.GetContext(GetType(UltraWinGrid.UltraGridRow)), UltraWinGrid.UltraGridRow)
                If (oRow IsNot Nothing) AndAlso oRow.IsDataRow Then
                    oRow.Selected = True
                    oRow.Activated = True
                Else
                    ' Right-clicking outside a data row clears the selection, so the menu's
                    ' Opening handler disables Edit and Delete.
                    ugData.Selected.Rows.Clear()
                    ugData.ActiveRow = Nothing
                End If
            End If
        End If
    End Sub

    Private Sub ugData_InitializeLayout(sender As Object, e As UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        'Create a value list for boolean values
        Dim vlYesNo As New Infragistics.Win.ValueList()
        ' Boolean cells show Yes, No or (null) instead of raw values, with DBNull covering
        ' nullable bit columns.
        vlYesNo.ValueListItems.Add(True, "Yes")
        vlYesNo.ValueListItems.Add(False, "No")
        vlYesNo.ValueListItems.Add(DBNull.Value, "(null)")

        'Apply the value list to boolean columns
        Dim oCol As UltraWinGrid.UltraGridColumn
        ' Only the top band's columns are scanned.
        Dim oColEnum As UltraWinGrid.ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator()
        Do While oColEnum.MoveNext()
            oCol = oColEnum.Current
            If oCol.DataType Is GetType(Boolean) Then
                oCol.ValueList = vlYesNo
            End If
        Loop

        ' Applied after the value lists are set so the user's saved column order replaces the
        ' default order.
        Settings.PaymentTypesColumns.ApplyOrder(ugData)
    End Sub

    Private Sub utmManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        Select Case e.Tool.Key
            Case "RefreshDisplay"
                'Refresh grid
                PopulateGrid()

            Case "AddPaymentType"
                AddPaymentType()

            Case "EditPaymentType"
                If (ugData.ActiveRow IsNot Nothing) AndAlso (Not TypeOf ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow) Then
                    EditPaymentType(CInt(DirectCast(ugData.ActiveRow.ListObject, DataRowView).Row("PaymentTypeID")))
                End If

            Case "DeletePaymentType"
                DeletePaymentType()
        End Select
    End Sub

    Private Sub cmsPaymentTypeMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsPaymentTypeMenu.Opening
        ' Uses the same active-row test as the edit and delete paths, so menu items are enabled
        ' only when those actions would act.
        Dim bIsSelected As Boolean = (ugData.ActiveRow IsNot Nothing) AndAlso (Not TypeOf ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow)
        mnuEdit.Enabled = bIsSelected
        mnuAdd.Enabled = True
        mnuRefresh.Enabled = True
        mnuDelete.Enabled = bIsSelected
    End Sub

    Private Sub mnuEdit_Click(sender As Object, e As EventArgs) Handles mnuEdit.Click
        'Show the edit form to edit the payment type
        If (ugData.ActiveRow IsNot Nothing) AndAlso (Not TypeOf ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow) Then
            EditPaymentType(CInt(DirectCast(ugData.ActiveRow.ListObject, DataRowView).Row("PaymentTypeID")))
        End If
    End Sub

    Private Sub mnuAdd_Click(sender As Object, e As EventArgs) Handles mnuAdd.Click
        AddPaymentType()
    End Sub

    Private Sub mnuRefresh_Click(sender As Object, e As EventArgs) Handles mnuRefresh.Click
        PopulateGrid()
    End Sub

    Private Sub mnuDelete_Click(sender As Object, e As EventArgs) Handles mnuDelete.Click
        DeletePaymentType()
    End Sub

    Private Sub PopulateGrid()

        ' Clearing instead of replacing the table keeps the existing binding and avoids duplicate
        ' rows on refresh.
        If m_dtData Is Nothing Then
            m_dtData = New DataTable("PaymentType")
        Else
            m_dtData.Clear()
        End If

        Dim sql As String = "SELECT pt.* FROM PaymentType pt"

        Using sqlCnn As New SqlConnection(Connection.RalbetoConnectionString)
            sqlCnn.Open()
            Using sqlCmd As New SqlCommand(sql, sqlCnn)
                sqlCmd.CommandTimeout = 30
                Using sqlDa As New SqlDataAdapter(sqlCmd)
                    ' Fill takes the column schema from pt.*, so new database columns show up
                    ' without code changes.
                    sqlDa.Fill(m_dtData)
                End Using
            End Using
            sqlCnn.Close()
        End Using

        ' Rebinding after each fill makes the grid pick up the reloaded rows.
        ugData.SetDataBinding(m_dtData, Nothing, True)

    End Sub


    Private Sub EditPaymentType(intPaymentTypeID As Integer)

        Using frmEditPayment As New frmPodAddEditPaymentType(intPaymentTypeID)
            ' Cancelling the dialog leaves the grid as it is; only OK triggers a reload from the
            ' database.
            If frmEditPayment.ShowDialog() = Windows.Forms.DialogResult.OK Then

                'Repopulate the grid 
                PopulateGrid()

            End If
        End Using

    End Sub

    Private Sub AddPaymentType()

        ' Uses the parameterless constructor, unlike EditPaymentType, which passes the selected
        ' ID.
        Using frmAddPayment As New frmPodAddEditPaymentType()
            If frmAddPayment.ShowDialog() = Windows.Forms.DialogResult.OK Then

                'Repopulate the grid 
                PopulateGrid()

            End If
        End Using

    End Sub

    Private Sub DeletePaymentType()
        If (ugData.ActiveRow IsNot Nothing) AndAlso (Not TypeOf ugData.ActiveRow Is UltraWinGrid.UltraGridEmptyMessageRow) Then
            Dim oDataRow As DataRow = DirectCast(ugData.ActiveRow.ListObject, DataRowView).Row

            If MsgBox("Are you sure you want to delete this payment type?" & vbCrLf & vbCrLf & "This operation cannot be undone.", _
                      MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete Payment Type") = MsgBoxResult.Yes Then

                ' The database delete runs first, so if it throws, the grid row is left in place.
                clsRalbetoDbPaymentType.Delete(CInt(oDataRow("PaymentTypeID")))

                ' Marks the row deleted in m_dtData, which removes it from the grid without
                ' another query.
                oDataRow.Delete()


            End If
        End If
    End Sub

End Class

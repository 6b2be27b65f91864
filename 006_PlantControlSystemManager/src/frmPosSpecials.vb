Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid

Public Class frmPosSpecials

    Private m_dtData As DataTable

#Region " Events "

    Private Sub frmPosSpecials_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopulateGrid()

    End Sub

    ''' <summary>
    ''' The saved column order is read back by ApplyOrder in ugData_InitializeLayout, so the order
    ''' the user leaves at closing is the one the grid shows next time.
    ''' </summary>
    Private Sub frmPosSpecials_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Read the layout into the settings object
        Settings.PosSpecialsSiteColumns.ReadOrder(ugData)

        ' Save the settings before leaving
        Settings.SaveSettings()

    End Sub

    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout

        ' Setup boolean handling
        Dim vlOptions As New Infragistics.Win.ValueList()
        ' One value list serves every Boolean column of the first band, so True, False and a
        ' database null each show as a word. Columns of any other type keep their plain display.
        vlOptions.ValueListItems.Add(True, "Yes")
        vlOptions.ValueListItems.Add(False, "No")
        vlOptions.ValueListItems.Add(DBNull.Value, "(null)")
        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            If column.DataType Is GetType(Boolean) Then
                column.ValueList = vlOptions
            End If
        Next

        ' This runs after the value lists are set, each time the grid lays out a new binding. Each
        ' PopulateGrid therefore puts the saved column order back.
        Settings.PosSpecialsSiteColumns.ApplyOrder(ugData)

    End Sub

    Private Sub utmManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick

        ' The keys must match the tool keys set on the toolbar manager. A tool with any other key
        ' does nothing here.
        Select Case e.Tool.Key

            Case "Add Special"
                AddSpecial()

            Case "Edit Special"
                EditSpecial()

            Case "Refresh"
                PopulateGrid()

        End Select

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' The specials not deleted, each with its product's description. A special whose product is
    ''' gone still shows, with no description.
    ''' </summary>
    Private Sub PopulateGrid()

        ' A new table is built on every call, so a refresh shows only the current rows rather than
        ' adding them to the old ones.
        m_dtData = New DataTable("Report")

        Using dbConnection As New SqlConnection(Connection.PcsConnectionString)
            dbConnection.Open()

            Using dbCommand As New SqlCommand("SELECT s.[ID], s.[ProductCode], p.[fldProductDescription], s.[PriceIncTax], s.[DateStart], s.[DateEnd], s.[Enabled] " & _
                                              "FROM [PosOnSpecial] s LEFT JOIN [Product] p ON p.[fldProductCode] = s.[ProductCode] " & _
                                              "WHERE s.[IsDeleted] = @IsDeleted ORDER BY s.[ProductCode]", dbConnection)
                ' The parameter comes from clsDbPosOnSpecial with False, so rows marked deleted
                ' are left out of the list.
                dbCommand.Parameters.Add(clsDbPosOnSpecial.ParamIsDeleted(False))
                Using daAdapter As New SqlDataAdapter(dbCommand)
                    daAdapter.Fill(m_dtData)
                End Using
            End Using

            dbConnection.Close()
        End Using

        ' The grid is bound again to the new table, which is what makes Refresh, Add and Edit show
        ' changes.
        ugData.SetDataBinding(m_dtData, Nothing, True)

    End Sub

    Private Sub AddSpecial()

        ' The dialog is disposed when it closes. Any result but OK, such as Cancel, leaves the
        ' grid as it was without a reload.
        Using dialog As New frmPosAddEditSpecial
            If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PopulateGrid()
            End If
        End Using

    End Sub

    ''' <summary>
    ''' The dialog returns Abort when the user deleted the special there, so the list reloads on
    ''' OK and on Abort.
    ''' </summary>
    Private Sub EditSpecial()

        ' With no row selected there is nothing to edit, and no dialog opens.
        If ugData.ActiveRow Is Nothing Then Exit Sub

        ' The grid is bound to a DataTable, so each grid row's list object is a DataRowView over
        ' the DataRow that PopulateGrid filled.
        Dim row As DataRow = CType(ugData.ActiveRow.ListObject, DataRowView).Row

        Using dialog As New frmPosAddEditSpecial
            ' ID is the PosOnSpecial key read by the query. It tells the dialog which special it
            ' works on, and so sets it to edit rather than add.
            dialog.SpecialID = CInt(row("ID"))
            Select Case dialog.ShowDialog()
                Case System.Windows.Forms.DialogResult.OK, System.Windows.Forms.DialogResult.Abort
                    PopulateGrid()
            End Select
        End Using

    End Sub

#End Region

End Class

' Shows gift cards in a grid, filtered by card number and sold or unsold state, and lets the user
' create, revalue, delete, return to stock, import and export them. Toolbar clicks go through one
' handler to private routines, which either reload the grid through PopulateGrid or change the
' form's cached table in place. Changes to a card go through clsDbGiftCard, and RecordLog writes a
' GiftCardLog row inside the same transaction as the card change. Grid activation and selection
' events switch the matching toolbar tools on and off. Column order is applied from settings when
' the grid lays out and saved back when the form closes.
Imports System.IO
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient

Public Class frmPosGiftCards
    ''' <summary>
    ''' Table bound to the grid. PopulateGrid replaces it, while create and delete edit it in place,
    ''' so it must be loaded before those run; the Load handler does this.
    ''' </summary>
    Private m_dtGiftCards As clsDbGiftCard.clsDtGiftCard

#Region " Event Stubs "

    Private Sub frmPosGiftCards_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Gives the Active filter a value before the first load, because PopulateGrid assigns the
        ' table only when that value matches one of its three cases.
        CType(utmManager.Tools("Active"), ComboBoxTool).SelectedIndex = 0
        PopulateGrid()
    End Sub

    Private Sub frmPosGiftCards_FormClosing(ByVal sender As System.Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Reads the grid's current column order into the settings before saving. This pairs with
        ' ApplyOrder in InitializeLayout.
        Settings.PosGiftCardColumns.ReadOrder(ugData)
        Settings.SaveSettings()
    End Sub

    Private Sub utmManager_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        ' An exception from any action appears as a message box instead of ending the form. Export
        ' catches its own errors first.
        Try
            Select Case e.Tool.Key
                Case "Create" : CreateGiftCards()
                Case "Revalue" : RevalueGiftCard()
                Case "Delete" : DeleteGiftCards()
                Case "Refresh" : PopulateGrid()
                Case "ReturnToStock" : DeactivateGiftCards()
                Case "Import" : ImportGiftCards()
                Case "Export" : ExportGiftCards()
            End Select
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        Settings.PosGiftCardColumns.ApplyOrder(ugData)
    End Sub

    Private Sub ugData_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugData.AfterRowActivate
        ' Revalue works on the active row only. It is enabled here and disabled again in
        ' BeforeRowDeactivate.
        utmManager.Tools("Revalue").SharedProps.Enabled = (ugData.ActiveRow IsNot Nothing)
    End Sub

    Private Sub ugData_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles ugData.AfterSelectChange
        ' Delete, return to stock and export act on the selected rows, so they are enabled only
        ' while at least one row is selected.
        utmManager.Tools("Delete").SharedProps.Enabled = ugData.Selected.Rows.Count > 0
        utmManager.Tools("ReturnToStock").SharedProps.Enabled = ugData.Selected.Rows.Count > 0
        utmManager.Tools("Export").SharedProps.Enabled = ugData.Selected.Rows.Count > 0
    End Sub

    Private Sub ugData_BeforeRowDeactivate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ugData.BeforeRowDeactivate
        utmManager.Tools("Revalue").SharedProps.Enabled = False
    End Sub

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Builds the query from the card-number text and the filter. A non-empty code adds a code
    ''' parameter; "Sold" adds ParamActive(True), "Unsold" adds ParamActive(False), and "(any)" adds
    ''' no active filter. For example, code "123" with "Unsold" passes ParamCode("123") and
    ''' ParamActive(False). Any other filter value keeps the previous table, and that table is
    ''' rebound.
    ''' </summary>
    Private Sub PopulateGrid()
        Dim strCode As String = CType(utmManager.Tools("CardNumber"), TextBoxTool).Text
        Dim strActive As String = CStr(CType(utmManager.Tools("Active"), ComboBoxTool).Value)
        If Not String.IsNullOrEmpty(strCode) Then
            Select Case strActive
                Case "(any)" : m_dtGiftCards = clsDbGiftCard.GetDataTable(clsDbGiftCard.ParamCode(strCode))
                Case "Sold" : m_dtGiftCards = clsDbGiftCard.GetDataTable(clsDbGiftCard.ParamCode(strCode), clsDbGiftCard.ParamActive(True))
                Case "Unsold" : m_dtGiftCards = clsDbGiftCard.GetDataTable(clsDbGiftCard.ParamCode(strCode), clsDbGiftCard.ParamActive(False))
            End Select
        Else
            Select Case strActive
                Case "(any)" : m_dtGiftCards = clsDbGiftCard.GetDataTable()
                Case "Sold" : m_dtGiftCards = clsDbGiftCard.GetDataTable(clsDbGiftCard.ParamActive(True))
                Case "Unsold" : m_dtGiftCards = clsDbGiftCard.GetDataTable(clsDbGiftCard.ParamActive(False))
            End Select
        End If
        ugData.SetDataBinding(m_dtGiftCards, Nothing, True)
        ' Clears the old selection and selects the first row if one exists, so an empty result
        ' leaves nothing selected.
        ugData.Selected.Rows.Clear()
        If ugData.Rows.Count > 0 Then ugData.Selected.Rows.Add(ugData.Rows(0))
    End Sub

    ''' <summary>
    ''' Copies the generated rows into the bound table with ImportRow, which adds copies. The
    ''' dialog's table can then be disposed without touching the grid rows. This routine makes no
    ''' database call itself.
    ''' </summary>
    Private Sub CreateGiftCards()
        Using dlg As New frmPosGenerateGiftCard
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Using NewCards As clsDbGiftCard.clsDtGiftCard = dlg.NewCards
                    For Each NewCard As clsDbGiftCard.clsDrGiftCard In NewCards.Rows
                        m_dtGiftCards.ImportRow(NewCard)
                    Next
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Lets the user edit the active card's value in a dialog, saves the row and logs the
    ''' difference. For example, an old value of 50 and a new one of 30 logs a deduction of 20 with
    ''' a balance of 30. A rise from 30 to 50 logs 20 added. An unchanged value is saved but not
    ''' logged.
    ''' </summary>
    Private Sub RevalueGiftCard()
        If ugData.ActiveRow IsNot Nothing Then
            Dim drGiftCard As clsDbGiftCard.clsDrGiftCard = CType(CType(ugData.ActiveRow.ListObject, DataRowView).Row, clsDbGiftCard.clsDrGiftCard)
            If Not drGiftCard.IsCurrentValueNull Then
                Dim decOldValue As Decimal
                Using dlg As New frmPosRevalueGiftCards
                    dlg.GiftCard = drGiftCard
                    If Not dlg.GiftCard.IsCurrentValueNull Then
                        ' Captured before the dialog is shown, so the change made in it can be
                        ' measured afterwards.
                        decOldValue = dlg.GiftCard.CurrentValue
                        If dlg.ShowDialog(Me) = DialogResult.OK Then
                            Using cnTemp As New SqlConnection(Connection.PcsConnectionString)
                                cnTemp.Open()
                                ' The update and the log insert share one transaction. If either
                                ' throws before Commit, disposing the uncommitted transaction
                                ' rolls both back.
                                Using tnTemp As SqlTransaction = cnTemp.BeginTransaction
                                    clsDbGiftCard.Update(cnTemp, tnTemp, dlg.GiftCard)
                                    If dlg.GiftCard.CurrentValue > decOldValue Then
                                        RecordLog(cnTemp, tnTemp, dlg.GiftCard.GiftCardID, "Revalue", dlg.GiftCard.CurrentValue - decOldValue, Nothing, dlg.GiftCard.CurrentValue)
                                    ElseIf dlg.GiftCard.CurrentValue < decOldValue Then
                                        RecordLog(cnTemp, tnTemp, dlg.GiftCard.GiftCardID, "Revalue", Nothing, decOldValue - dlg.GiftCard.CurrentValue, dlg.GiftCard.CurrentValue)
                                    End If
                                    tnTemp.Commit()
                                End Using
                                cnTemp.Close()
                            End Using
                        End If
                    End If
                End Using
            Else
                MsgBox("Cannot revalue a card that has no value.", MsgBoxStyle.Critical, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a confirmation that shows the selection count, each selected card is deleted in its
    ''' own transaction. A log row records the card's last balance, or 0 when it has no value. If
    ''' one card fails, cards committed before it stay deleted and the exception reaches the toolbar
    ''' handler.
    ''' </summary>
    Private Sub DeleteGiftCards()
        Dim drGiftCard As clsDbGiftCard.clsDrGiftCard
        Dim lstDeleted As New List(Of clsDbGiftCard.clsDrGiftCard)
        If ugData.Selected.Rows.Count > 0 AndAlso _
           MsgBox("Are you sure you want to delete " & ugData.Selected.Rows.Count & " gift cards?" & vbNewLine & vbNewLine & _
                    "This operation cannot be undone.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Delete Gift Cards") = MsgBoxResult.Yes Then
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                For Each gdrTemp As UltraGridRow In ugData.Selected.Rows
                    drGiftCard = CType(CType(gdrTemp.ListObject, DataRowView).Row, clsDbGiftCard.clsDrGiftCard)
                    Using tn As SqlTransaction = cn.BeginTransaction
                        clsDbGiftCard.Delete(cn, tn, drGiftCard.GiftCardID)
                        If drGiftCard.IsCurrentValueNull Then
                            RecordLog(cn, tn, drGiftCard.GiftCardID, "Delete", Nothing, Nothing, 0)
                        Else
                            RecordLog(cn, tn, drGiftCard.GiftCardID, "Delete", Nothing, Nothing, drGiftCard.CurrentValue)
                        End If
                        tn.Commit()
                    End Using
                    ' Rows are collected here and removed from the table only after the loop, so
                    ' the selected-rows collection does not change while it is being enumerated.
                    lstDeleted.Add(drGiftCard)
                Next
                cn.Close()
            End Using
            For Each drGiftCard In lstDeleted
                m_dtGiftCards.RemoveGiftCardRow(drGiftCard)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only active cards among the selection are returned to stock; inactive ones are skipped. If
    ''' none are active, an informational message is shown instead.
    ''' </summary>
    Private Sub DeactivateGiftCards()
        Dim drGiftCard As clsDbGiftCard.clsDrGiftCard
        Dim lstDeactivate As New List(Of clsDbGiftCard.clsDrGiftCard)
        If ugData.Selected.Rows.Count > 0 Then
            For Each gdrTemp As UltraGridRow In ugData.Selected.Rows
                drGiftCard = CType(CType(gdrTemp.ListObject, DataRowView).Row, clsDbGiftCard.clsDrGiftCard)
                If drGiftCard.Active Then lstDeactivate.Add(drGiftCard)
            Next
            If lstDeactivate.Count > 0 Then
                If MsgBox("Are you sure you want to return " & ugData.Selected.Rows.Count & " gift cards to stock?" & vbNewLine & vbNewLine & _
                        "This operation cannot be undone.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Deactivate Gift Cards") = MsgBoxResult.Yes Then
                    Using cn As New SqlConnection(Connection.PcsConnectionString)
                        cn.Open()
                        For Each drGiftCard In lstDeactivate
                            ' Resets the card to its unsold state: the activation date is cleared,
                            ' the balance goes back to the initial value and the card is marked
                            ' inactive. For example, a card issued at 25 with 10 left is saved
                            ' with 25, and 25 is logged as the new balance.
                            drGiftCard.SetActivatedNull()
                            drGiftCard.CurrentValue = drGiftCard.InitialValue
                            drGiftCard.Active = False
                            ' These row edits are made in memory before the transaction starts, so
                            ' a failed update does not undo them in the table.
                            Using tn As SqlTransaction = cn.BeginTransaction
                                clsDbGiftCard.Update(cn, tn, drGiftCard)
                                RecordLog(cn, tn, drGiftCard.GiftCardID, "Deactivate", Nothing, Nothing, drGiftCard.CurrentValue)
                                tn.Commit()
                            End Using
                        Next
                        cn.Close()
                    End Using
                End If
            Else
                MsgBox("None of the selected gift cards are currently active. Only active gift cards can be returned to stock.", MsgBoxStyle.Information, "Deactivate Gift Cards")
            End If
        End If
    End Sub

    Private Sub ExportGiftCards()
        If ugData.Selected.Rows.Count > 0 Then
            Try
                ' Copies only the selected rows into a new table, so the CSV writer sees just
                ' those cards.
                Using dtSelected As New clsDbGiftCard.clsDtGiftCard
                    For Each gdrTemp As UltraGridRow In ugData.Selected.Rows
                        dtSelected.ImportRow(CType(CType(gdrTemp.ListObject, DataRowView).Row, clsDbGiftCard.clsDrGiftCard))
                    Next
                    Using sfdlgTemp As New SaveFileDialog
                        sfdlgTemp.Title = "Export gift cards for printing"
                        sfdlgTemp.Filter = "CSV Files|*.csv|All Files (*.*)|*.*"
                        sfdlgTemp.DefaultExt = ".csv"
                        sfdlgTemp.AddExtension = True
                        If sfdlgTemp.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                            Using fs As New FileStream(sfdlgTemp.FileName, FileMode.Create, FileAccess.Write)
                                WriteDataTableToCsv(fs, dtSelected, True)
                            End Using
                        End If
                    End Using
                    MsgBox("Export successful.", MsgBoxStyle.Information, "Export for printing")
                End Using
            Catch ex As Exception
                MsgBox("Error exporting gift cards for printing." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The import dialog does the importing; this form only reloads from the database after the
    ''' dialog closes.
    ''' </summary>
    Private Sub ImportGiftCards()
        Using dlg As New frmPosImportGiftCards
            If dlg.ShowDialog(Me) Then PopulateGrid()
        End Using
    End Sub

    ''' <summary>
    ''' Inserts one GiftCardLog row on the caller's connection and transaction, so it commits or
    ''' rolls back together with the card change. Each call creates a new GUID as the log ID.
    ''' Revalue fills exactly one amount column, while delete and deactivate fill neither.
    ''' NewBalance is always given.
    ''' </summary>
    Private Sub RecordLog(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGiftCardID As Integer, ByVal strOperation As String, ByVal decAmountAdded As System.Nullable(Of Decimal), ByVal decAmountDeducted As System.Nullable(Of Decimal), ByVal decNewBalance As Decimal)
        Dim strSql As String
        Dim guidLogID As Guid = Guid.NewGuid
        strSql = "INSERT INTO [GiftCardLog] ([GiftCardLogID], [GiftCardID], [Operation], [AmountAdded], [AmountDeducted], [NewBalance]) VALUES (@GiftCardLogID, @GiftCardID, @Operation, @AmountAdded, @AmountDeducted, @NewBalance)"
        Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
            scCommand.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = guidLogID
            scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
            scCommand.Parameters.Add("@Operation", SqlDbType.VarChar).Value = strOperation
            ' A nullable with no value is sent as DBNull.Value, which stores NULL in the unused
            ' amount column.
            If decAmountAdded.HasValue Then
                scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = decAmountAdded.Value
            Else
                scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = DBNull.Value
            End If
            If decAmountDeducted.HasValue Then
                scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = decAmountDeducted.Value
            Else
                scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = DBNull.Value
            End If
            scCommand.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = decNewBalance
            scCommand.ExecuteNonQuery()
        End Using
    End Sub

#End Region

End Class

' Maintains an ordered list of hot-cashier operators, stored as config rows keyed
' DefaultCounterServiceOperator1, 2, 3 and so on, each holding one operator code. On load,
' operator names are fetched into a value list so the grid shows names for codes, then the config
' rows are read into an in-memory table in key order. Every add, edit, delete or move changes that
' table first and then calls SaveGrid, which renumbers the keys from 1 in the table's row order
' inside one transaction. The table's row positions, not the grid's display order, define the
' saved sequence.
Option Explicit On

Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Public Class frmPosHotCashier

    ''' <summary>
    ''' Single-column table (OperatorCode) whose row order is the hot-cashier order written back by
    ''' SaveGrid.
    ''' </summary>
    Private m_dtData As DataTable
    ''' <summary>
    ''' Maps operator codes to names for the OperatorCode grid column, and is rebuilt only on load.
    ''' </summary>
    Private m_vlOperators As ValueList

    Private Sub frmPosHotCashier_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Operators are loaded first so m_vlOperators exists when binding in PopulateGrid triggers
        ' the grid's layout setup.
        PopulateOperators()
        PopulateGrid()
    End Sub

    Private Sub frmPosHotCashier_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Column order is recorded here and restored by ApplyOrder in InitializeLayout.
        Settings.PosHotCashierColumns.ReadOrder(ugData)
        Settings.SaveSettings()
    End Sub

    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        ' Boolean columns show Yes, No or (null) through this shared list instead of raw values.
        Dim vlDefault As New ValueList

        vlDefault.ValueListItems.Add(True, "Yes")
        vlDefault.ValueListItems.Add(False, "No")
        vlDefault.ValueListItems.Add(DBNull.Value, "(null)")

        For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
            If col.DataType Is GetType(Boolean) Then
                col.ValueList = vlDefault
            End If
        Next

        e.Layout.Bands(0).Columns("OperatorCode").ValueList = m_vlOperators
        Settings.PosHotCashierColumns.ApplyOrder(ugData)
    End Sub

    Private Sub utmManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        Select Case e.Tool.Key
            Case "Add Hot Cashier" : AddHotCashier()
            Case "Edit Hot Cashier" : EditHotCashier()
            Case "Delete Hot Cashier" : DeleteHotCashier()
            Case "Refresh" : PopulateGrid()
            Case "MoveUp" : MoveUp()
            Case "MoveDown" : MoveDown()
        End Select
    End Sub

    ''' <summary>
    ''' Codes go in as Integer so they match the Int32 OperatorCode column and the grid can display
    ''' the name.
    ''' </summary>
    Private Sub PopulateOperators()
        Dim dtAll As clsDbOperator.clsDtOperator
        dtAll = clsDbOperator.GetDataTable()
        m_vlOperators = New ValueList
        m_vlOperators.ValueListItems.Clear()

        For Each dr As clsDbOperator.clsDrOperator In dtAll.Rows
            m_vlOperators.ValueListItems.Add(CInt(dr.fldOperatorCode), dr.fldOperatorName)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the table from the database, discarding any unsaved state, then rebinds and selects
    ''' the first row when one exists.
    ''' </summary>
    Private Sub PopulateGrid()
        m_dtData = New DataTable("Report")
        m_dtData.Columns.Add("OperatorCode", GetType(Int32))
        Dim dt As clsDbConfig.clsDtConfig = clsDbConfig.GetDataTableLikeSort("fldConfigKey", _
            CreateSqlParameter("@fldConfigKey", SqlDbType.VarChar, "DefaultCounterServiceOperator%"))

        ' Shorter keys first, so DefaultCounterServiceOperator10 comes after 9, not before 2.
        For Each dr As clsDbConfig.clsDrConfig In dt.Rows.Cast(Of clsDbConfig.clsDrConfig).OrderBy(Function(r) r.fldConfigKey.Length).ThenBy(Function(r) r.fldConfigKey)
            Dim row As DataRow = m_dtData.NewRow()
            ' Each config value becomes one row, so a key's position after sorting becomes its row
            ' position.
            row("OperatorCode") = dr.fldConfigValue
            m_dtData.Rows.Add(row)
        Next dr

        ugData.SetDataBinding(m_dtData, Nothing, True)
        ugData.Selected.Rows.Clear()
        If ugData.Rows.Count > 0 Then
            ugData.Selected.Rows.Add(ugData.Rows(0))
        End If
    End Sub

    ''' <summary>
    ''' Writes row N of m_dtData to key DefaultCounterServiceOperatorN. For example, with keys 1 to
    ''' 4 stored and three rows in the table, keys 1 to 3 are updated, and key 4 stays in keyList
    ''' and is deleted. With five rows and three keys, keys 4 and 5 are inserted instead.
    ''' </summary>
    Private Sub SaveGrid()
        Dim keyList As New List(Of String)

        Dim i As Integer = 1
        Using SqlConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            SqlConn.Open()
            Using SqlTrans As SqlClient.SqlTransaction = SqlConn.BeginTransaction()
                ' Existing keys are read inside the same transaction so the update-or-insert
                ' choice matches what is committed.
                Dim dt As clsDbConfig.clsDtConfig = clsDbConfig.GetDataTableLike(SqlConn, SqlTrans, _
                    CreateSqlParameter("@fldConfigKey", SqlDbType.VarChar, "DefaultCounterServiceOperator%"))
                For Each dr As clsDbConfig.clsDrConfig In dt.Rows
                    keyList.Add(dr.fldConfigKey)
                Next dr

                For Each gridRow As DataRow In m_dtData.Rows
                    Dim key As String = "DefaultCounterServiceOperator" & i
                    Dim val As Integer = CInt(gridRow("OperatorCode"))

                    If keyList.Contains(key) Then
                        clsDbConfig.Update(SqlConn, SqlTrans, key, clsDbConfig.ParamfldConfigValue(CStr(val)))
                        ' Removing the key marks it as used, so keyList ends holding only surplus
                        ' keys.
                        keyList.Remove(key)
                    Else
                        clsDbConfig.Insert(SqlConn, SqlTrans, key, CStr(val), String.Empty)
                    End If

                    i += 1
                Next gridRow

                For Each key As String In keyList
                    clsDbConfig.Delete(SqlConn, SqlTrans, key)
                Next
                ' Nothing is committed unless every update, insert and delete succeeded, so the
                ' stored list never ends up half renumbered.
                SqlTrans.Commit()
            End Using
            SqlConn.Close()
        End Using
    End Sub

    Private Sub AddHotCashier()
        Using f As New frmPosAddEditHotCashier
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The same operator can't appear twice, and a duplicate aborts before anything is
                ' added or saved.
                For Each row As DataRow In m_dtData.Rows
                    If CInt(row("OperatorCode")) = f.OperatorCode Then
                        MsgBox("Operator is already a hot cashier.", MsgBoxStyle.Critical, "Add Hot Cashier")
                        Return
                    End If
                Next row
                m_dtData.Rows.Add(New Object() {f.OperatorCode})
                SaveGrid()
            End If
        End Using
    End Sub

    Private Sub EditHotCashier()
        If Not ugData.ActiveRow Is Nothing Then
            ' The underlying DataRow is edited directly so its position, and therefore its key,
            ' stays the same.
            Dim row As DataRow = CType(ugData.ActiveRow.ListObject, DataRowView).Row

            Using dlg As New frmPosAddEditHotCashier
                dlg.OperatorCode = CInt(row("OperatorCode"))
                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    For Each otherRow As DataRow In m_dtData.Rows
                        ' The edited row itself is skipped, so keeping the same operator isn't
                        ' reported as a duplicate.
                        If row IsNot otherRow Then
                            If CInt(otherRow("OperatorCode")) = dlg.OperatorCode Then
                                MsgBox("Operator is already a hot cashier.", MsgBoxStyle.Critical, "Add Hot Cashier")
                                Return
                            End If
                        End If
                    Next otherRow
                    row("OperatorCode") = dlg.OperatorCode
                    SaveGrid()
                End If
            End Using
        End If
    End Sub

    Private Sub DeleteHotCashier()
        Dim codeList As New List(Of Integer)
        ' Codes are collected first because removing rows while iterating the grid's selection
        ' would change that selection.
        For Each row As UltraGridRow In ugData.Selected.Rows
            codeList.Add(CInt(CType(row.ListObject, DataRowView).Row("OperatorCode")))
        Next

        For Each intOperatorCode As Integer In codeList
            For Each row As DataRow In m_dtData.Rows
                If CInt(row("OperatorCode")) = intOperatorCode Then
                    m_dtData.Rows.Remove(row)
                    ' Leaving right after Remove avoids continuing to enumerate a collection that
                    ' has just changed, and removes only one row per code, which is enough since
                    ' codes are unique.
                    Exit For
                End If
            Next row
        Next intOperatorCode

        SaveGrid()
        ' Reloading renumbers the display from the saved keys and resets the selection to the
        ' first row.
        PopulateGrid()
    End Sub

    Private Sub MoveUp()
        If Not ugData.ActiveRow Is Nothing Then
            Dim index As Integer = m_dtData.Rows.IndexOf(CType(ugData.ActiveRow.ListObject, DataRowView).Row)
            ' Row 0 is already first, so nothing happens.
            If index > 0 Then
                Dim intNewIndex As Integer = index - 1
                ' Read the value before RemoveAt, because the row is gone afterwards. The table
                ' position is the active row's own, since a sorted grid shows rows in another order.
                Dim val As Integer = CInt(m_dtData.Rows(index)("OperatorCode"))

                m_dtData.Rows.RemoveAt(index)
                ' A fresh row carrying the old value is inserted one position earlier, which
                ' shifts the neighbour down.
                Dim row As DataRow = m_dtData.NewRow()
                row("OperatorCode") = val
                m_dtData.Rows.InsertAt(row, intNewIndex)
                ' The grid row bound to the new DataRow is found by reference, so the moved entry
                ' stays active.
                ugData.ActiveRow = ugData.Rows.Cast(Of UltraGridRow).First(Function(r) CType(r.ListObject, DataRowView).Row Is row)

                ' The selection is reduced to just the moved row, so a later delete acts on what
                ' the user sees highlighted.
                ugData.Selected.Cells.Clear()
                ugData.Selected.Columns.Clear()
                ugData.Selected.Rows.Clear()
                ugData.Selected.Rows.Add(ugData.ActiveRow)
                SaveGrid()
            End If
        End If
    End Sub

    Private Sub MoveDown()
        If Not ugData.ActiveRow Is Nothing Then
            Dim index As Integer = m_dtData.Rows.IndexOf(CType(ugData.ActiveRow.ListObject, DataRowView).Row)
            ' For example, with 3 rows the last index is 2, so index 2 can't move down.
            If index < m_dtData.Rows.Count - 1 Then
                Dim intNewIndex As Integer = index + 1
                Dim val As Integer = CInt(m_dtData.Rows(index)("OperatorCode"))

                m_dtData.Rows.RemoveAt(index)
                Dim row As DataRow = m_dtData.NewRow()
                row("OperatorCode") = val
                m_dtData.Rows.InsertAt(row, intNewIndex)
                ' This locates the rebound grid row for the new DataRow, as in MoveUp.
                ugData.ActiveRow = ugData.Rows.Cast(Of UltraGridRow).First(Function(r) CType(r.ListObject, DataRowView).Row Is row)

                ugData.Selected.Cells.Clear()
                ugData.Selected.Columns.Clear()
                ugData.Selected.Rows.Clear()
                ugData.Selected.Rows.Add(ugData.ActiveRow)
                SaveGrid()
            End If
        End If
    End Sub
End Class

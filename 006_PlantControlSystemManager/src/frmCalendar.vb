' A form that shows the public holidays read through clsDbCalendar and lets the user auto-add,
' add, edit or delete them. Toolbar clicks, keyboard keys and double-clicks are all routed to
' ProcessToolClick by tool key. When a dialog returns OK, the holiday list is rebuilt from the
' data table. A confirmed delete removes the row and then removes only that holiday from the
' control. Each holiday's Tag holds its CalendarID, which links a selected holiday back to its
' row.
Imports Infragistics.Win.UltraWinSchedule


Public Class frmCalendar

#Region "Event Handlers"

    ''' <summary>
    ''' No holiday is selected right after loading, so the tool states match the Else branch of the
    ''' selection handler.
    ''' </summary>
    Private Sub frmCalendar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateData()
        Me.utmManager.Tools("AddHoliday").SharedProps.Enabled = True
        Me.utmManager.Tools("EditHoliday").SharedProps.Enabled = False
        Me.utmManager.Tools("DeleteHoliday").SharedProps.Enabled = False
    End Sub

    Private Sub utmManager_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        ProcessToolClick(e.Tool.Key)
    End Sub

    ''' <summary>
    ''' Keys reuse the tool keys, so they behave like clicks; for example, Delete with nothing
    ''' selected does nothing because the delete branch needs a selected holiday.
    ''' </summary>
    Private Sub umvsCalendar_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles umvsCalendar.KeyDown
        Select Case e.KeyCode
            Case Keys.Add, Keys.Insert : ProcessToolClick("AddHoliday")
            Case Keys.Enter, Keys.Return : ProcessToolClick("EditHoliday")
            Case Keys.Subtract, Keys.Delete : ProcessToolClick("DeleteHoliday")
        End Select
    End Sub

    Private Sub umvsCalendar_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles umvsCalendar.DoubleClick
        ProcessToolClick("EditHoliday")
    End Sub

    ''' <summary>
    ''' With a holiday selected, only edit and delete are enabled; otherwise only add is enabled.
    ''' </summary>
    Private Sub uciCalendar_AfterSelectedHolidaysChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uciCalendar.AfterSelectedHolidaysChange
        If GetSelectedHoliday() IsNot Nothing Then
            Me.utmManager.Tools("AddHoliday").SharedProps.Enabled = False
            Me.utmManager.Tools("EditHoliday").SharedProps.Enabled = True
            Me.utmManager.Tools("DeleteHoliday").SharedProps.Enabled = True
        Else
            Me.utmManager.Tools("AddHoliday").SharedProps.Enabled = True
            Me.utmManager.Tools("EditHoliday").SharedProps.Enabled = False
            Me.utmManager.Tools("DeleteHoliday").SharedProps.Enabled = False
        End If
    End Sub

#End Region

#Region "Miscellaneous"

    Private Sub ProcessToolClick(ByVal strKey As String)
        Select Case strKey
            Case "AutoAddHolidays"
                Using frmTmp As New frmCalendarAutoSet()
                    If frmTmp.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        PopulateData()
                    End If
                End Using
            Case "AddHoliday"
                Using frmTmp As New frmCalendarAddEdit()
                    frmTmp.CalendarDate = GetSelectedDate()
                    If frmTmp.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        PopulateData()
                    End If
                End Using
            Case "EditHoliday"
                Dim objHoliday As Holiday = GetSelectedHoliday()
                If objHoliday IsNot Nothing Then
                    Using frmTmp As New frmCalendarAddEdit()
                        ' Tag holds the CalendarID set in PopulateData, so the dialog receives the
                        ' id of the row being edited.
                        frmTmp.CalendarID = objHoliday.Tag
                        frmTmp.CalendarName = objHoliday.Name
                        frmTmp.CalendarDate = objHoliday.StartDate
                        If frmTmp.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            PopulateData()
                        End If
                    End Using
                End If
            Case "DeleteHoliday"
                Dim objHoliday As Holiday = GetSelectedHoliday()
                If objHoliday IsNot Nothing Then
                    If MsgBox("Are you sure you want to delete this holiday? This action cannot be undone.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Delete Holiday") = MsgBoxResult.Yes Then
                        ' The row is deleted before the holiday leaves the control, and the list
                        ' is not reloaded because only this one entry changes.
                        clsDbCalendar.Delete(CInt(objHoliday.Tag))
                        Me.uciCalendar.Holidays.Remove(objHoliday)
                    End If
                End If
            Case Else
                ' Ignore.
        End Select
    End Sub

    ''' <summary>
    ''' Clears the control and rebuilds it from every row, skipping rows whose IsPublicHoliday is
    ''' false. The Using block disposes the table once the holidays are copied.
    ''' </summary>
    Private Sub PopulateData()
        Me.uciCalendar.Holidays.Clear()
        Using dtCalendar As clsDbCalendar.clsDtCalendar = clsDbCalendar.GetDataTable()
            For Each drCalendar As clsDbCalendar.clsDrCalendar In dtCalendar.Rows
                If drCalendar.IsPublicHoliday Then
                    Dim objHoliday As Holiday = Me.uciCalendar.Holidays.Add(drCalendar.CalendarDate, drCalendar.Name())
                    objHoliday.Tag = drCalendar.CalendarID
                End If
            Next drCalendar
        End Using
    End Sub

    ''' <summary>
    ''' Only the first selected holiday is returned, so with several selected, edit and delete act
    ''' on index 0 alone.
    ''' </summary>
    Private Function GetSelectedHoliday() As Infragistics.Win.UltraWinSchedule.Holiday
        If Me.uciCalendar.SelectedHolidays.Count > 0 Then
            Return Me.uciCalendar.SelectedHolidays(0)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Gives the add dialog the start of the first selected range, or today's date with the time
    ''' removed when no range is selected.
    ''' </summary>
    Private Function GetSelectedDate() As Date
        If Me.uciCalendar.SelectedDateRanges.Count > 0 Then
            Return Me.uciCalendar.SelectedDateRanges(0).StartDate
        End If
        ' Nothing has been selected? Just return today.
        Return Date.Now.Date
    End Function

#End Region

End Class

Imports System.Data.SqlClient
Imports System.Reflection
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The Calendar screen's jobs (show, add, edit, delete and auto-add public holidays) through frmCalendar, its
''' dialogs and the [Calendar] table in the SQL Server stand-in; the auto-add asks the holiday service stand-in.
''' The test plays the user: it selects in the month view, clicks the ribbon and answers the dialogs.
''' </summary>
Public Class CalendarTests
    Implements IClassFixture(Of SqlServerFixture)

    Public Sub New(ByVal server As SqlServerFixture)
        modGlobals.Connection = New clsConnectionProfile("Test", server.ConnectionString("PCS"), server.ConnectionString("RALBETO"))
        SchemaTables.CreateTables(modGlobals.Connection.PcsConnectionString, "PCS", "Calendar")
        Execute("DELETE FROM [Calendar]")
    End Sub

    ''' <summary>
    ''' Each call opens its own connection and returns the first column of the first row, or Nothing
    ''' when the statement returns no rows.
    ''' </summary>
    Private Shared Function Execute(ByVal strSql As String) As Object
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Using cmd As New SqlCommand(strSql, cn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Runs the answer on each visible form, every 200 ms, until it says it has answered once.</summary>
    Private Shared Function Operate(ByVal fAnswer As Func(Of Form, Boolean)) As Timer
        ' ClickTool and ShowDialog do not return until the dialog they open is closed. So each
        ' answer must run from this timer's ticks while the dialog's message loop is running, and
        ' the tests rely on that.
        Dim tTimer As New Timer With {.Interval = 200}
        AddHandler tTimer.Tick, Sub()
                                    ' Takes a snapshot, because an answer that closes a form
                                    ' changes Application.OpenForms while the loop is still going
                                    ' through it.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        ' The timer stops after the first form the answer accepts,
                                        ' so a dialog is never answered twice. A caller's Using
                                        ' disposes the timer even when no form was ever answered.
                                        If f.Visible AndAlso fAnswer(f) Then tTimer.Stop() : Exit For
                                    Next
                                End Sub
        tTimer.Start()
        Return tTimer
    End Function

    Private Shared Sub ClickTool(ByVal frm As frmCalendar, ByVal strCaption As String)
        ' Looks through the toolbar dock areas for the button with exactly this caption. First
        ' throws when none has it, which fails the test.
        frm.Controls.OfType(Of UltraToolbarsDockArea).SelectMany(Function(d) d.Controls.OfType(Of ToolStrip)) _
           .SelectMany(Function(ts) ts.Items.OfType(Of ToolStripButton)).First(Function(b) b.Text = strCaption).PerformClick()
    End Sub

    ''' <summary>What a click on a day of the month view does: selects the day and the holiday clicked, if any.</summary>
    Private Shared Sub SelectDay(ByVal frm As frmCalendar, ByVal dtDay As Date, ByVal objHoliday As Holiday)
        ' The method is not public, so it is reached by reflection. If it is renamed, GetMethod
        ' gives Nothing and Invoke throws, failing the test at this point.
        GetType(UltraCalendarInfo).GetMethod("SelectDay", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.uciCalendar, New Object() {dtDay, objHoliday})
    End Sub

    <Fact>
    Public Sub ShowsOnlyPublicHolidaysTaggedWithTheirID()
        ' The second row is not a public holiday, so Single proves only public ones are shown. The
        ' Tag must carry the row's ID.
        Dim intID As Integer = clsDbCalendar.Insert(#12/25/2026#, "Christmas Day", True)
        clsDbCalendar.Insert(#12/18/2026#, "Stocktake", False)
        Using frm As New frmCalendar
            frm.Show()
            Dim objHoliday As Holiday = frm.uciCalendar.Holidays.Single()
            Assert.Equal("Christmas Day", objHoliday.Name)
            Assert.Equal(#12/25/2026#, objHoliday.StartDate)
            Assert.Equal(intID, objHoliday.Tag)
        End Using
    End Sub

    <Fact>
    Public Sub AddHolidaySavesTheSelectedDayWithTheNameEntered()
        Using frm As New frmCalendar
            frm.Show()
            ' Nothing is passed as the holiday, so Add takes just the selected day.
            SelectDay(frm, #12/22/2026#, Nothing)
            ' AndAlso evaluates the inner function, which fills in the name and clicks OK, only on
            ' an Add dialog whose name box is still empty. Its result then decides whether the
            ' timer stops.
            Using Operate(Function(f) TypeOf f Is frmCalendarAddEdit AndAlso CType(f, frmCalendarAddEdit).txtCalendarName.Text = "" AndAlso
                              Function()
                                  CType(f, frmCalendarAddEdit).txtCalendarName.Text = "Plant shutdown"
                                  Return ClickButton(f, "OK")
                              End Function())
                ' Blocks until the answer closes the dialog, so the database checks below see the
                ' saved row.
                ClickTool(frm, "Add Holiday")
            End Using
            Dim drRow As clsDbCalendar.clsDrCalendar = clsDbCalendar.GetDataTable().Cast(Of clsDbCalendar.clsDrCalendar).Single()
            Assert.Equal(#12/22/2026#, drRow.CalendarDate)
            Assert.Equal("Plant shutdown", drRow.Name)
            Assert.True(drRow.IsPublicHoliday)
            Assert.Equal("Plant shutdown", frm.uciCalendar.Holidays.Single().Name)
        End Using
    End Sub

    <Fact>
    Public Sub EditHolidayRenamesAndMovesTheSelectedHoliday()
        Dim intID As Integer = clsDbCalendar.Insert(#12/25/2026#, "Xmas", True)
        Using frm As New frmCalendar
            frm.Show()
            ' Passing the shown holiday makes Edit open the dialog filled with its name. The
            ' answer waits for that name before changing anything.
            SelectDay(frm, #12/25/2026#, frm.uciCalendar.Holidays(0))
            Using Operate(Function(f) TypeOf f Is frmCalendarAddEdit AndAlso CType(f, frmCalendarAddEdit).txtCalendarName.Text = "Xmas" AndAlso
                              Function()
                                  CType(f, frmCalendarAddEdit).txtCalendarName.Text = "Boxing Day"
                                  CType(f, frmCalendarAddEdit).dtpCalendarDate.Value = #12/26/2026#
                                  Return ClickButton(f, "OK")
                              End Function())
                ClickTool(frm, "Edit Holiday")
            End Using
            Dim drRow As clsDbCalendar.clsDrCalendar = clsDbCalendar.GetDataTable().Cast(Of clsDbCalendar.clsDrCalendar).Single()
            ' The same ID proves the row was updated in place, not deleted and inserted again.
            Assert.Equal(intID, drRow.CalendarID)
            Assert.Equal("Boxing Day", drRow.Name)
            Assert.Equal(#12/26/2026#, drRow.CalendarDate)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteHolidayRemovesTheSelectedHolidayOnceConfirmed()
        clsDbCalendar.Insert(#12/25/2026#, "Christmas Day", True)
        Using frm As New frmCalendar
            frm.Show()
            SelectDay(frm, #12/25/2026#, frm.uciCalendar.Holidays(0))
            ' The confirmation box is matched by its caption and answered Yes.
            Using Operate(Function(f) f.Text = "Delete Holiday" AndAlso ClickButton(f, "Yes"))
                ClickTool(frm, "Delete Holiday")
            End Using
            ' Both the view and the table are checked, so removing from only one of them fails.
            Assert.Empty(frm.uciCalendar.Holidays)
            Assert.Equal(0, clsDbCalendar.GetDataTable().Rows.Count)
        End Using
    End Sub

    ''' <summary>
    ''' The wizard asks the service for the licensed state's holidays; Finish inserts the new ones, renames a public
    ''' holiday of the same date, and leaves a day that is no public holiday beside the new one.
    ''' </summary>
    <Fact>
    Public Sub AutoAddInsertsTheStatesHolidaysAndRenamesOnesOfTheSameDate()
        Dim intPort As Integer = FreeLoopbackPort()
        Dim pService As Process = StandInProcess.Start("HolidayService", "--port " & intPort)
        Try
            Environment.SetEnvironmentVariable("HOLIDAY_API_URI", "http://127.0.0.1:" & intPort & "/")
            Config.LicensedAddressState = "WA"
            Dim intNewYearID As Integer = clsDbCalendar.Insert(#1/1/2027#, "New Year", True)
            clsDbCalendar.Insert(#3/1/2027#, "Stocktake", False)
            Using frmWizard As New frmCalendarAutoSet
                ' Both timers run at once, and each waits for its own page. The inner one clicks
                ' Next once the region box shows the licensed state. The outer one clicks Finish
                ' once the button has turned into an enabled Finish. ShowDialog returns OK only
                ' after Finish closes the wizard.
                Using Operate(Function(f) f Is frmWizard AndAlso frmWizard.butNext.Enabled AndAlso frmWizard.butNext.Text = "&Finish" AndAlso ClickButton(f, "Finish"))
                    Using Operate(Function(f) f Is frmWizard AndAlso frmWizard.cbRegion.Text = "Western Australia" AndAlso ClickButton(f, "Next >>"))
                        Assert.Equal(DialogResult.OK, frmWizard.ShowDialog())
                    End Using
                End Using
            End Using
            Dim lstRows = clsDbCalendar.GetDataTable().Cast(Of clsDbCalendar.clsDrCalendar).ToList()
            ' The renamed row counts among these public holidays, since a rename adds no row.
            Assert.Equal(10, lstRows.Where(Function(r) r.IsPublicHoliday).Count())
            Assert.Equal("New Year's Day", lstRows.Single(Function(r) r.CalendarID = intNewYearID).Name)
            ' The array is compared in the order GetDataTable returns the rows: the existing
            ' non-public row first, then the new holiday of that day.
            Assert.Equal({"Stocktake", "Labour Day"}, lstRows.Where(Function(r) r.CalendarDate = #3/1/2027#).Select(Function(r) r.Name).ToArray())
        Finally
            If Not pService.HasExited Then pService.Kill()
            pService.WaitForExit(10000)
        End Try
    End Sub

    <Fact>
    Public Sub AutoAddReportsAnUnreachableServiceAndReturnsToTheRegionPage()
        ' The port is free, so nothing listens there and the request to the service fails.
        Environment.SetEnvironmentVariable("HOLIDAY_API_URI", "http://127.0.0.1:" & FreeLoopbackPort() & "/")
        Dim strMessageCaption As String = Nothing
        Using frmWizard As New frmCalendarAutoSet
            ' Every form other than the wizard is taken to be the error message. Its caption is
            ' recorded before OK is clicked, so the Cancel answer below can tell that the message
            ' has appeared.
            Using Operate(Function(f)
                              If f Is frmWizard Then Return False
                              strMessageCaption = f.Text
                              Return ClickButton(f, "OK")
                          End Function)
                ' Cancel is clicked only after the message was answered and Next is enabled again.
                ' That is how the wizard shows it is back on the region page.
                Using Operate(Function(f) f Is frmWizard AndAlso strMessageCaption IsNot Nothing AndAlso frmWizard.butNext.Enabled AndAlso ClickButton(f, "Cancel"))
                    Using Operate(Function(f) f Is frmWizard AndAlso frmWizard.butNext.Enabled AndAlso ClickButton(f, "Next >>"))
                        ' Cancel closes the wizard, so ShowDialog returns Cancel.
                        Assert.Equal(DialogResult.Cancel, frmWizard.ShowDialog())
                    End Using
                End Using
            End Using
        End Using
        Assert.Equal("Error", strMessageCaption)
        ' A failed request must leave the table empty.
        Assert.Equal(0, clsDbCalendar.GetDataTable().Rows.Count)
    End Sub

End Class

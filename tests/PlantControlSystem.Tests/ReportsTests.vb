Imports System.IO
Imports System.Reflection
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The delivery, delivery times, returns and hooks-on-loan screens on a seeded second database,
''' each report reaching the report window (frmReportViewer on the report engine stand-in) with the screen's rows.
''' </summary>
Public Class ReportsTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>
    ''' Shared across instances, because xUnit makes a new instance per test. Seeding therefore
    ''' happens once per RALBETO connection string, and tests that change seeded rows put them back.
    ''' </summary>
    Private Shared s_strSeeded As String

    Public Sub New(ByVal server As SqlServerFixture)
        ' The screens read modGlobals, so each test sets a fresh connection profile and settings
        ' before any screen is made.
        modGlobals.Connection = New clsConnectionProfile("Test", server.ConnectionString("PCS"), server.ConnectionString("RALBETO"))
        modGlobals.Settings = New clsSettings()
        ' On the first test s_strSeeded is Nothing, which VB compares as "", so it differs from
        ' any real connection string and the database is made and seeded.
        If s_strSeeded <> modGlobals.Connection.RalbetoConnectionString Then
            ReportsTestData.CreateRalbetoDatabase(modGlobals.Connection.RalbetoConnectionString)
            ReportsTestData.SeedReportRows(modGlobals.Connection.RalbetoConnectionString)
            s_strSeeded = modGlobals.Connection.RalbetoConnectionString
        End If
    End Sub

    <Fact>
    Public Sub DeliveryReportShowsTheDeliveryAndItsOrderLines()
        Dim lstTables As List(Of DataTable)
        Using frm As New frmPodDeliveryReport
            lstTables = ReportShownBy(frm, "DeliveryReport.rpt")
        End Using

        ' The viewer's grids are named after the report's tables, in this order: the delivery
        ' header first and then its order lines.
        Assert.Equal({"Report", "ReportItems"}, lstTables.Select(Function(dt) dt.TableName))
        Assert.Equal("Sam Shop", lstTables(0).Rows(0)("DeliveryAcceptPerson"))
        ' This value comes from the Licensed* Config rows seeded by ReportsTestData.
        Assert.Equal("Licensed Company", lstTables(0).Rows(0)("LicensedCompany"))
        Assert.Equal("Lamb leg", lstTables(1).Rows(0)("Product"))
    End Sub

    <Fact>
    Public Sub DeliveryPhotosReportOpensForADeliveryWithoutSignature()
        ' This clears the signature of every delivery event. The Finally puts back the same PNG
        ' the seed stored, even when the assertion fails.
        ExecuteRalbeto("UPDATE [DeliveryEvent] SET [DeliveryAcceptSignature] = NULL")
        Try
            Using frm As New frmPodDeliveryPhotos
                Assert.Equal("Sam Shop", ReportShownBy(frm, "DeliveryImagesReport.rpt")(0).Rows(0)("DeliveryAcceptPerson"))
            End Using
        Finally
            Using cn As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand("UPDATE [DeliveryEvent] SET [DeliveryAcceptSignature] = @Signature", cn)
                    cm.Parameters.AddWithValue("@Signature", ReportsTestData.ImageBytes(Color.Navy))
                    cm.ExecuteNonQuery()
                End Using
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub DeliveryTimesReportShowsTheDeliveredLinesWithTheSignature()
        Dim lstTables As List(Of DataTable)
        Using frm As New frmPodDeliveryTimingReport
            lstTables = ReportShownBy(frm, "DeliveryTimingReport.rpt")
        End Using

        Assert.Equal("ABC123", lstTables(0).Rows(0)("CarPlate"))
        ' The cell holds an Image object, not the stored PNG bytes.
        Assert.IsAssignableFrom(Of Image)(lstTables(0).Rows(0)("DeliveryAcceptSignature"))
    End Sub

    <Fact>
    Public Sub ReturnsReportHasOneRowPerPhotoOrOneWithoutImage()
        Using frm As New frmPodReturns
            Dim lstWithPhoto As List(Of DataTable) = ReportShownBy(frm, "ReturnReport.rpt")
            ' With the return's single photo there is one row, and the row carries the photo as an
            ' Image.
            Assert.Equal(1, lstWithPhoto(0).Rows.Count)
            Assert.IsAssignableFrom(Of Image)(lstWithPhoto(0).Rows(0)("Image"))

            ' The return keeps its row but loses its photo for the rest of the class's tests,
            ' since nothing re-inserts it.
            ExecuteRalbeto("DELETE FROM [Photos] WHERE [ReturnID] = 1")
            Dim lstWithout As List(Of DataTable) = ReportShownBy(frm, "ReturnReport.rpt")
            Assert.Equal("INV-7", lstWithout(0).Rows(0)("InvoiceNo"))
            ' GridTable turns the empty cell into DBNull.Value, which is what this compares
            ' against.
            Assert.Equal(DBNull.Value, lstWithout(0).Rows(0)("Image"))
        End Using
    End Sub

    <Fact>
    Public Sub ReturnsFromALaterDateLeaveNothingToReport()
        Using frm As New frmPodReturns
            frm.Show()
            ' DoEvents lets the screen finish loading its grid before the row count is read.
            Application.DoEvents()
            Assert.Equal(1, frm.ugData.Rows.Count)

            ' To is moved first, so From is never set past the new To; a range starting tomorrow
            ' excludes the return stamped now.
            frm.dtToDate.Value = Date.Today.AddDays(2)
            frm.dtFromDate.Value = Date.Today.AddDays(1)
            Assert.Equal(0, frm.ugData.Rows.Count)
            ' With no rows left, the screen disables its Generate Report tool.
            Assert.False(frm.utmManager.Tools("GenerateReport").SharedProps.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub MissingReportFileIsTheEnginesError()
        ' Only constructing the viewer on a path that does not exist is needed for the report
        ' engine to throw.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub()
                                                                  Using frm As New frmReportViewer(Path.Combine(Path.GetTempPath(), "NoSuchReport.rpt"), New DataTable)
                                                                  End Using
                                                              End Sub)
        ' The check is on the type name, so the test needs no reference to the engine's exception
        ' type.
        Assert.Equal("LoadSaveReportException", ex.GetType().Name)
    End Sub

    <Fact>
    Public Sub StartUpCheckFindsTheReportEngine()
        Assert.True(CrystalVersion.CheckAndInstallUpdate(True))
    End Sub

    <Fact>
    Public Sub AdjustLoanSavesHooksAndShowAllListsCompaniesWithoutHooks()
        ' The count is reset to 4 first, because this test sets it to 0 on the shared seed.
        ExecuteRalbeto("UPDATE [Company] SET [HooksOnLoan] = 4 WHERE [CompanyID] = 1")
        Using frm As New frmPodHardwareReport
            frm.Show()
            Application.DoEvents()
            ' The answer is registered first, so it is in place when EditLoan opens the dialog; it
            ' sets 0 hooks and presses OK.
            WhenShown(Of frmPodEditHookLoan)(Sub(dlg)
                                                 dlg.txtHooksOnLoan.Text = "0"
                                                 dlg.butOK.PerformClick()
                                             End Sub)
            Invoke(frm, "EditLoan")
            Assert.Equal(0, CInt(ScalarRalbeto("SELECT [HooksOnLoan] FROM [Company] WHERE [CompanyID] = 1")))
            ' With no hooks left, the company drops out of the default list; checking ShowAll and
            ' repopulating brings it back.
            Assert.Equal(0, frm.ugData.Rows.Count)

            DirectCast(frm.utmManager.Tools("ShowAll"), StateButtonTool).Checked = True
            Invoke(frm, "PopulateGrid")
            Assert.Equal(1, frm.ugData.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub EditDeliverySavesTheAcceptingPerson()
        Using frm As New frmPodDeliveryReport
            frm.Show()
            Application.DoEvents()
            WhenShown(Of frmPodDeliveryEdit)(Sub(dlg)
                                                 dlg.txtAcceptedBy.Text = "Kim Counter"
                                                 dlg.butOK.PerformClick()
                                             End Sub)
            ' The menu handler is called by reflection with a Nothing sender and empty event
            ' arguments.
            Invoke(frm, "mnuEdit_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Equal("Kim Counter", ScalarRalbeto("SELECT [DeliveryAcceptPerson] FROM [DeliveryEvent]"))
        ' The accepting person goes back to the seeded name for the other tests.
        ExecuteRalbeto("UPDATE [DeliveryEvent] SET [DeliveryAcceptPerson] = 'Sam Shop'")
    End Sub

    <Fact>
    Public Sub ResetDeliveryDeletesTheEventOnceConfirmed()
        ' The whole event row is copied before the reset deletes it, so the Finally can put it
        ' back column for column.
        Dim dtEvent As DataTable = TableRalbeto("SELECT * FROM [DeliveryEvent]")
        Try
            Using frm As New frmPodDeliveryReport
                frm.Show()
                Application.DoEvents()
                ' The predicate picks the message box by its form type name and answers it with
                ' its Yes button.
                WhenShown(Of Form)(Sub(dlg) ClickButton(dlg, "Yes"), Function(dlg) dlg.GetType().Name = "MessageBoxForm")
                Invoke(frm, "mnuResetDelivery_Click", Nothing, EventArgs.Empty)
            End Using
            Assert.Equal(0, CInt(ScalarRalbeto("SELECT COUNT(*) FROM [DeliveryEvent]")))
        Finally
            ' The event goes back as it was, for the other tests.
            Using cn As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cn.Open()
                Dim astrColumns As String() = dtEvent.Columns.Cast(Of DataColumn)().Select(Function(dc) dc.ColumnName).ToArray()
                ' Any row left is removed and the snapshot row is inserted again, with one
                ' parameter per column named @ plus the column name.
                Using cm As New SqlCommand("DELETE FROM [DeliveryEvent]; INSERT INTO [DeliveryEvent] ([" & String.Join("], [", astrColumns) & "]) VALUES (@" & String.Join(", @", astrColumns) & ")", cn)
                    For Each strColumn As String In astrColumns
                        cm.Parameters.AddWithValue("@" & strColumn, dtEvent.Rows(0)(strColumn))
                    Next
                    cm.ExecuteNonQuery()
                End Using
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Shows the screen, runs its Generate Report on the active row and returns what the report window shows:
    ''' each table as the viewer's grid has it.
    ''' </summary>
    Private Shared Function ReportShownBy(ByVal frm As Form, ByVal strReport As String) As List(Of DataTable)
        Dim lstTables As New List(Of DataTable)
        ' The report file is beside the exe only inside this Using, which is where GenerateReport
        ' reads it.
        Using New ReportFileBesideExe(strReport)
            frm.Show()
            Application.DoEvents()
            ' The handler copies every grid of the viewer control's first child into a DataTable,
            ' then closes the viewer so GenerateReport can return.
            WhenShown(Of frmReportViewer)(Sub(viewer)
                                              For Each dgv As DataGridView In viewer.crvViewer.Controls(0).Controls.OfType(Of DataGridView)()
                                                  lstTables.Add(GridTable(dgv))
                                              Next
                                              viewer.Close()
                                          End Sub)
            Invoke(frm, "GenerateReport")
        End Using
        ' The list is empty if no report window opened.
        Return lstTables
    End Function

    Private Shared Function GridTable(ByVal dgv As DataGridView) As DataTable
        ' The table takes the grid's name, which is how the Report and ReportItems names reach the
        ' assertions.
        Dim dt As New DataTable(dgv.Name)
        For Each col As DataGridViewColumn In dgv.Columns
            ' Columns are typed Object, so cells keep their values as they are, for example an
            ' Image.
            dt.Columns.Add(col.Name, GetType(Object))
        Next
        For Each row As DataGridViewRow In dgv.Rows
            ' Empty cells (Nothing) become DBNull.Value.
            dt.Rows.Add(row.Cells.Cast(Of DataGridViewCell)().Select(Function(c) If(c.Value, DBNull.Value)).ToArray())
        Next
        Return dt
    End Function

    Private Shared Sub Invoke(ByVal frm As Form, ByVal strMethod As String, ByVal ParamArray aobjArgs As Object())
        ' NonPublic allows private handlers and methods to be called. A missing name makes
        ' GetMethod return Nothing and the call fails; a method with overloads makes GetMethod
        ' throw an AmbiguousMatchException. Exceptions thrown inside the method come back wrapped
        ' in a TargetInvocationException.
        frm.GetType().GetMethod(strMethod, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(frm, aobjArgs)
    End Sub

    Private Shared Function ScalarRalbeto(ByVal strSql As String) As Object
        Using cn As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
            cn.Open()
            Using cm As New SqlCommand(strSql, cn)
                Return cm.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Function TableRalbeto(ByVal strSql As String) As DataTable
        Dim dt As New DataTable
        Using da As New SqlDataAdapter(strSql, modGlobals.Connection.RalbetoConnectionString)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Private Shared Sub ExecuteRalbeto(ByVal strSql As String)
        ' The scalar result is thrown away; only the statement's effect matters.
        ScalarRalbeto(strSql)
    End Sub

    ''' <summary>
    ''' The screens read their report files from Reports\ beside the running exe (here the test runner); the file
    ''' the build puts beside the tests is copied there for the test and removed after it.
    ''' </summary>
    Private NotInheritable Class ReportFileBesideExe
        Implements IDisposable
        ''' <summary>
        ''' This stays Nothing when the report file was already there, so Dispose removes only a
        ''' file this instance copied.
        ''' </summary>
        Private ReadOnly m_strCopied As String

        Public Sub New(ByVal strReport As String)
            Dim strTarget As String = GetReportFile(strReport)
            ' An existing report file is used as it is and left in place afterwards.
            If File.Exists(strTarget) Then Return
            Directory.CreateDirectory(Path.GetDirectoryName(strTarget))
            ' The source is the Reports folder beside the test assembly.
            File.Copy(Path.Combine(Path.GetDirectoryName(GetType(ReportsTests).Assembly.Location), "Reports", strReport), strTarget)
            m_strCopied = strTarget
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If m_strCopied Is Nothing Then Return
            File.Delete(m_strCopied)
            ' The folder is removed only when nothing else is left in it.
            If Not Directory.EnumerateFileSystemEntries(Path.GetDirectoryName(m_strCopied)).Any() Then Directory.Delete(Path.GetDirectoryName(m_strCopied))
        End Sub
    End Class

End Class

Imports System.IO
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The maintenance screens Adverts, Hot Cashiers, Sale Notes, POD Employees, Return Templates, Payment Types,
''' Customer Site and Loyalty App, driven as a user would: ribbon buttons clicked, each dialog filled in and
''' answered, against the SQL Server stand-in with the tables of "PCS Database.xml" and "RALBETO Database.xml".
''' </summary>
Public Class SimpleScreensTests
    Implements IClassFixture(Of SqlServerFixture), IClassFixture(Of LoyaltyServiceFixture)

    Public Sub New(ByVal server As SqlServerFixture, ByVal loyalty As LoyaltyServiceFixture)
        modGlobals.Settings = New clsSettings()
        ' The screens read modGlobals, so each test sets a fresh profile before any screen is
        ' made.
        modGlobals.Connection = New clsConnectionProfile("Test", server.ConnectionString("PCS"), server.ConnectionString("RALBETO"))
        ' Each test starts on empty tables, but DELETE keeps identity counters, so generated IDs
        ' keep growing across tests.
        MakeTables("PCS", {"Operator", "Config", "PosAdvert", "PosSaleNotesTemplates"})
        MakeTables("RALBETO", {"Employee", "EmployeePosition", "ReturnTemplates", "PaymentType", "Company", "Site"})
    End Sub

#Region " Helpers "

    ''' <summary>Makes each named table of the program's schema file that the database lacks, and empties it.</summary>
    Private Shared Sub MakeTables(ByVal strDatabase As String, ByVal astrTables() As String)
        ' Any name other than "PCS" goes to the RALBETO database.
        Dim strConnection As String = If(strDatabase = "PCS", Connection.PcsConnectionString, Connection.RalbetoConnectionString)
        SchemaTables.CreateTables(strConnection, strDatabase, astrTables)
        For Each strTable As String In astrTables
            Execute(strConnection, "DELETE FROM [" & strTable & "]")
        Next
    End Sub

    Private Shared Function Execute(ByVal strConnection As String, ByVal strSql As String) As Object
        Using cn As New SqlConnection(strConnection), cmd As New SqlCommand(strSql, cn)
            cn.Open()
            ' For INSERT, UPDATE or DELETE there is no result set and ExecuteScalar returns
            ' Nothing; for a query it returns the first column of the first row.
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Function Pcs(ByVal strSql As String) As Object
        Return Execute(Connection.PcsConnectionString, strSql)
    End Function

    Private Shared Function Ralbeto(ByVal strSql As String) As Object
        Return Execute(Connection.RalbetoConnectionString, strSql)
    End Function

    ''' <summary>Clicks the ribbon button of that caption while a timer answers, in turn, each modal dialog it opens.</summary>
    Private Shared Sub Click(ByVal frm As Form, ByVal strCaption As String, ParamArray aDialogs() As Action(Of Form))
        ' Answers are used in the order given, one per modal dialog.
        Dim qDialogs As New Queue(Of Action(Of Form))(aDialogs)
        ' A dialog already answered may stay visible and modal for a moment while it closes; it is
        ' remembered so it is not answered a second time.
        Dim hsDone As New HashSet(Of Form)
        ' This Windows Forms timer ticks through the message loop, so it still runs while
        ' PerformClick is blocked in a modal dialog's loop.
        Using tTimer As New Timer With {.Interval = 100}
            AddHandler tTimer.Tick, Sub()
                                        Dim frmDialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not hsDone.Contains(f))
                                        ' Once the answers run out, later dialogs are left alone.
                                        If frmDialog Is Nothing OrElse qDialogs.Count = 0 Then Return
                                        hsDone.Add(frmDialog)
                                        qDialogs.Dequeue()(frmDialog)
                                    End Sub
            tTimer.Start()
            ' The button is found by caption among ToolStrip buttons in the toolbar dock areas;
            ' First throws if no caption matches.
            frm.Controls.OfType(Of UltraToolbarsDockArea).SelectMany(Function(da) da.Controls.OfType(Of ToolStrip)()) _
               .SelectMany(Function(ts) ts.Items.OfType(Of ToolStripButton)()).First(Function(b) b.Text = strCaption).PerformClick()
        End Using
        ' An answer left over means the click opened fewer dialogs than expected.
        Assert.Empty(qDialogs)
    End Sub

    ''' <summary>A dialog answer: sets each named control (text, check box, number, date, combo value), then presses the button if named.</summary>
    Private Shared Function Fill(ByVal strButton As String, ParamArray aValues() As Object) As Action(Of Form)
        Return Sub(frmDialog)
                   For i As Integer = 0 To aValues.Length - 1 Step 2
                       ' The search covers all nested controls, and Single requires exactly one
                       ' control with that name.
                       Dim c As Control = frmDialog.Controls.Find(CStr(aValues(i)), True).Single()
                       If TypeOf c Is CheckBox Then
                           CType(c, CheckBox).Checked = CBool(aValues(i + 1))
                       ElseIf TypeOf c Is NumericUpDown Then
                           CType(c, NumericUpDown).Value = CDec(aValues(i + 1))
                       ElseIf TypeOf c Is DateTimePicker Then
                           CType(c, DateTimePicker).Value = CDate(aValues(i + 1))
                       ElseIf TypeOf c Is ComboBox Then
                           ' A combo is set through SelectedValue, so the value must have the type
                           ' its values hold, such as CShort(2) for an operator code.
                           CType(c, ComboBox).SelectedValue = aValues(i + 1)
                       Else
                           c.Text = CStr(aValues(i + 1))
                       End If
                   Next
                   If strButton Is Nothing Then Return
                   ' A button is found by Name anywhere in the dialog, or else among its direct
                   ' children by caption with the & removed, so "Yes" matches "&Yes".
                   Dim btn As Button = If(frmDialog.Controls.Find(strButton, True).OfType(Of Button).FirstOrDefault(),
                                          frmDialog.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = strButton))
                   btn.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' This sets no controls and only presses the Yes button of a confirmation.
    ''' </summary>
    Private Shared ReadOnly Yes As Action(Of Form) = Fill("Yes")

    ''' <summary>
    ''' The same form comes back, so "Using frm = Shown(New ...)" both shows and disposes it.
    ''' </summary>
    Private Shared Function Shown(Of T As Form)(ByVal frm As T) As T
        frm.Show()
        Return frm
    End Function

    ''' <summary>The column's cells as shown: through the column's value list where it has one.</summary>
    Private Shared Function Texts(ByVal ugGrid As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal strColumn As String) As String()
        Dim vlList As Infragistics.Win.ValueList = ugGrid.DisplayLayout.Bands(0).Columns(strColumn).ValueList
        Return ugGrid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(
            Function(r) If(vlList Is Nothing, r.Cells(strColumn).Text, vlList.ValueListItems.Cast(Of Infragistics.Win.ValueListItem) _
                           .Single(Function(i) Object.Equals(i.DataValue, r.Cells(strColumn).Value)).DisplayText)).ToArray()
    End Function

    Private Shared Sub Activate(ByVal ugGrid As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal intRow As Integer)
        ' The row is both selected and made active, so a command that works on either sees this
        ' row.
        ugGrid.Selected.Rows.Clear()
        ugGrid.Selected.Rows.Add(ugGrid.Rows(intRow))
        ugGrid.Rows(intRow).Activated = True
    End Sub

#End Region

#Region " Adverts "

    <Fact>
    Public Sub CreateAdvertSavesFileFrequencyEnabledAndLengthAsTimeOfToday()
        Using frm = Shown(New frmPosAdverts)
            ' The length is today plus 90 seconds; the stored AdvertLength must equal that date
            ' and time.
            Click(frm, "Create Advert", Fill("butOK", "txtFileName", "promo.mp4", "nudFrequency", 0.25D, "dtpLength", Date.Today.AddSeconds(90), "chkEnabled", True))
            Assert.Equal({"promo.mp4"}, Texts(frm.ugData, "AdvertFileName"))
        End Using
        Dim dr As clsDbPosAdvert.clsDrPosAdvert = clsDbPosAdvert.GetDataTableSort("AdvertFileName ASC").Rows(0)
        Assert.Equal(Date.Today.AddSeconds(90), dr.AdvertLength)
        Assert.Equal(0.25, dr.AdvertFrequency)
        Assert.True(dr.AdvertEnabled)
    End Sub

    <Fact>
    Public Sub EditAdvertShowsTheStoredLengthAndSavesTheChange()
        clsDbPosAdvert.Insert(Guid.NewGuid, Date.Today.AddMinutes(2), 0.5, 0, "old.mp4", True)
        Using frm = Shown(New frmPosAdverts)
            Activate(frm.ugData, 0)
            Click(frm, "Edit Advert", Sub(f)
                                          ' The dialog shows the stored two-minute length as its
                                          ' picker's time of day.
                                          Assert.Equal(TimeSpan.FromMinutes(2), CType(f.Controls.Find("dtpLength", True)(0), DateTimePicker).Value.TimeOfDay)
                                          Fill("butOK", "txtFileName", "new.mp4", "chkEnabled", False)(f)
                                      End Sub)
            Assert.Equal({"new.mp4"}, Texts(frm.ugData, "AdvertFileName"))
        End Using
        ' Clearing Enabled leaves no enabled advert.
        Assert.Equal(0, CInt(Pcs("SELECT COUNT(*) FROM PosAdvert WHERE AdvertEnabled = 1")))
        Assert.Equal(Date.Today.AddMinutes(2), CDate(Pcs("SELECT AdvertLength FROM PosAdvert")))
    End Sub

    <Fact>
    Public Sub ClickingTheLastLineOfTheAdvertsListEditsThatAdvert()
        clsDbPosAdvert.Insert(Guid.NewGuid, Date.Today, 0.1, 0, "a.mp4", True)
        Using frm = Shown(New frmPosAdverts)
            Dim dgvGrid As DataGridView = frm.ugData.Controls.OfType(Of DataGridView).Single()
            ' The current cell of the inner DataGridView is moved to its last row, and Edit must
            ' pick that advert.
            dgvGrid.CurrentCell = dgvGrid.Rows(dgvGrid.Rows.Count - 1).Cells(0)
            Click(frm, "Edit Advert", Sub(f)
                                          Assert.Equal("a.mp4", f.Controls.Find("txtFileName", True)(0).Text)
                                          Fill("butCancel")(f)
                                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteAdvertRemovesTheSelectedRowsAfterYesAndRefreshShowsNewRows()
        clsDbPosAdvert.Insert(Guid.NewGuid, Date.Today, 0.1, 0, "a.mp4", True)
        clsDbPosAdvert.Insert(Guid.NewGuid, Date.Today, 0.1, 0, "b.mp4", True)
        Using frm = Shown(New frmPosAdverts)
            ' No row is activated here; the row deleted is the first one, a.mp4, as the assertion
            ' expects.
            Click(frm, "Delete Advert", Yes)
            Assert.Equal({"b.mp4"}, Texts(frm.ugData, "AdvertFileName"))
            clsDbPosAdvert.Insert(Guid.NewGuid, Date.Today, 0.1, 0, "c.mp4", True)
            ' Refresh reads the table again and shows c.mp4, which was inserted behind the
            ' screen's back.
            Click(frm, "Refresh")
            Assert.Equal({"b.mp4", "c.mp4"}, Texts(frm.ugData, "AdvertFileName"))
        End Using
    End Sub

    <Fact>
    Public Sub AdvertsReadWithNoSortColumnComeBackUnsorted()
        clsDbPosAdvert.Insert(Guid.NewGuid, Date.Today, 0.1, 0, "a.mp4", True)
        ' An empty sort still returns the rows.
        Assert.Equal(1, clsDbPosAdvert.GetDataTableSort("").Rows.Count)
    End Sub

#End Region

#Region " Hot Cashiers "

    Private Shared Sub AddOperators()
        ' Each row supplies code, name and active flag, and fldOperatorMaster is 0; "Old" is the
        ' only inactive operator.
        For Each strRow In {"1, 'Ann', 1", "2, 'Bob', 1", "3, 'Cy', 1", "4, 'Old', 0"}
            Pcs("INSERT INTO [Operator] (fldOperatorCode, fldOperatorName, fldOperatorActive, fldOperatorMaster) VALUES (" & strRow & ", 0)")
        Next
    End Sub

    Private Shared Function HotCashierKeys() As String
        Dim dt = clsDbConfig.GetDataTableLikeSort("fldConfigKey", CreateSqlParameter("@fldConfigKey", SqlDbType.VarChar, "DefaultCounterServiceOperator%"))
        ' The 29-character "DefaultCounterServiceOperator" prefix is cut off, leaving the
        ' position. For example, key ...2 with value "3" reads "2=3". Keys sort as text, so ...10
        ' comes before ...2.
        Return String.Join(" ", dt.Rows.Cast(Of clsDbConfig.clsDrConfig).Select(Function(r) r.fldConfigKey.Substring(29) & "=" & r.fldConfigValue))
    End Function

    <Fact>
    Public Sub AddHotCashierOffersActiveOperatorsSavesTheKeyAndShowsTheName()
        AddOperators()
        Using frm = Shown(New frmPosHotCashier)
            Click(frm, "Add Hot Cashier", Sub(f)
                                              ' Three entries: only the active operators are
                                              ' offered.
                                              Assert.Equal(3, CType(f.Controls.Find("cmbOperator", True)(0), ComboBox).Items.Count)
                                              Fill("butOK", "cmbOperator", CShort(2))(f)
                                          End Sub)
            Assert.Equal({"Bob"}, Texts(frm.ugData, "OperatorCode"))
        End Using
        ' Position 1 holds operator 2.
        Assert.Equal("1=2", HotCashierKeys())
    End Sub

    <Fact>
    Public Sub AddingAnOperatorAlreadyListedIsRefusedWithTheCodesMessage()
        AddOperators()
        clsDbConfig.Insert("DefaultCounterServiceOperator1", "2", "")
        Using frm = Shown(New frmPosHotCashier)
            Dim strCaption As String = Nothing
            ' The second answer handles the refusal's message box, whose caption is recorded.
            Click(frm, "Add Hot Cashier", Fill("butOK", "cmbOperator", CShort(2)), Sub(f)
                                                                                     strCaption = f.Text
                                                                                     Fill("OK")(f)
                                                                                 End Sub)
            Assert.Equal("Add Hot Cashier", strCaption)
        End Using
        ' No second key was written.
        Assert.Equal("1=2", HotCashierKeys())
    End Sub

    <Fact>
    Public Sub EditHotCashierReplacesTheOperatorInItsKey()
        AddOperators()
        clsDbConfig.Insert("DefaultCounterServiceOperator1", "1", "")
        clsDbConfig.Insert("DefaultCounterServiceOperator2", "2", "")
        Using frm = Shown(New frmPosHotCashier)
            ' Row 1 is position 2, which holds operator 2.
            Activate(frm.ugData, 1)
            Click(frm, "Edit Hot Cashier", Sub(f)
                                               Assert.Equal(CShort(2), CType(f.Controls.Find("cmbOperator", True)(0), ComboBox).SelectedValue)
                                               Fill("butOK", "cmbOperator", CShort(3))(f)
                                           End Sub)
        End Using
        Assert.Equal("1=1 2=3", HotCashierKeys())
    End Sub

    <Fact>
    Public Sub DeleteHotCashierRenumbersTheRemainingKeys()
        AddOperators()
        For i As Integer = 1 To 3
            clsDbConfig.Insert("DefaultCounterServiceOperator" & i, CStr(i), "")
        Next
        Using frm = Shown(New frmPosHotCashier)
            Activate(frm.ugData, 0)
            ' No answers are given, so this delete must not open any dialog; nothing would close
            ' it.
            Click(frm, "Delete Hot Cashier")
            Assert.Equal({"Bob", "Cy"}, Texts(frm.ugData, "OperatorCode"))
        End Using
        ' The remaining keys are renumbered from 1 and keep their order.
        Assert.Equal("1=2 2=3", HotCashierKeys())
    End Sub

    <Fact>
    Public Sub MoveUpAndDownSaveTheOrderThatRefreshShows()
        AddOperators()
        For i As Integer = 1 To 3
            clsDbConfig.Insert("DefaultCounterServiceOperator" & i, CStr(i), "")
        Next
        Using frm = Shown(New frmPosHotCashier)
            Activate(frm.ugData, 2)
            ' Cy at position 3 swaps with Bob, giving 1=1 2=3 3=2. Ann, now in the first row, then
            ' swaps with Cy, giving 1=3 2=1 3=2.
            Click(frm, "Move Up")
            Assert.Equal("1=1 2=3 3=2", HotCashierKeys())
            Activate(frm.ugData, 0)
            Click(frm, "Move Down")
            Assert.Equal("1=3 2=1 3=2", HotCashierKeys())
            Click(frm, "Refresh")
            Assert.Equal({"Cy", "Ann", "Bob"}, Texts(frm.ugData, "OperatorCode"))
        End Using
    End Sub

    <Fact>
    Public Sub MoveUpWithTheGridSortedByOperatorMovesTheSelectedCashier()
        AddOperators()
        Dim i As Integer = 1
        For Each strCode As String In {"3", "1", "4", "2"}
            clsDbConfig.Insert("DefaultCounterServiceOperator" & i, strCode, "")
            i += 1
        Next
        Using frm = Shown(New frmPosHotCashier)
            Dim dgvGrid As DataGridView = frm.ugData.Controls.OfType(Of DataGridView).Single()
            ' After the sort the grid shows operators 1, 2, 3, 4, while the key order is 3, 1, 4,
            ' 2. Row 3 is operator 4 at position 3.
            dgvGrid.Sort(dgvGrid.Columns("OperatorCode"), System.ComponentModel.ListSortDirection.Ascending)
            Activate(frm.ugData, 3)
            Click(frm, "Move Up")
            ' Move Up works on key positions, not the sorted rows: operator 4 swaps with operator
            ' 1 at position 2.
            Assert.Equal("1=3 2=4 3=1 4=2", HotCashierKeys())
            Assert.Equal({4}, frm.ugData.Selected.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(r) CInt(r.Cells("OperatorCode").Value)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub TenOrMoreHotCashiersReorderedKeepTheirOrderWhenReopened()
        AddOperators()
        For i As Integer = 1 To 11
            ' Operators 5 to 11 are added as active Op5 to Op11. Old (4) is inactive but listed,
            ' because it has a key.
            If i > 4 Then Pcs("INSERT INTO [Operator] (fldOperatorCode, fldOperatorName, fldOperatorActive, fldOperatorMaster) VALUES (" & i & ", 'Op" & i & "', 1, 0)")
            clsDbConfig.Insert("DefaultCounterServiceOperator" & i, CStr(i), "")
        Next
        Using frm = Shown(New frmPosHotCashier)
            ' Row 10 is Op11 at position 11, moved above Op10.
            Activate(frm.ugData, 10)
            Click(frm, "Move Up")
        End Using
        Using frm = Shown(New frmPosHotCashier)
            ' The reopened list must follow numeric positions; a text order of the keys would put
            ' 10 and 11 right after 1.
            Assert.Equal({"Ann", "Bob", "Cy", "Old", "Op5", "Op6", "Op7", "Op8", "Op9", "Op11", "Op10"}, Texts(frm.ugData, "OperatorCode"))
        End Using
    End Sub

#End Region

#Region " Sale Notes "

    <Fact>
    Public Sub SaleNotesCreateEditDeleteAndRefresh()
        Using frm = Shown(New frmPosSaleNotesTemplates)
            Click(frm, "Create Note", Fill("butOK", "txtSaleNotesTemplateText", "Gift wrap"))
            Click(frm, "Create Note", Fill("butOK", "txtSaleNotesTemplateText", "Back door"))
            Activate(frm.ugData, 0)
            Click(frm, "Edit Note", Fill("butOK", "txtSaleNotesTemplateText", "Gift wrap, red"))
            Assert.Equal({"Gift wrap, red", "Back door"}, Texts(frm.ugData, "SaleNotesTemplateText"))
            ' Row 0 is still active from the edit, so "Gift wrap, red" is deleted.
            Click(frm, "Delete Note", Yes)
            Assert.Equal({"Back door"}, Texts(frm.ugData, "SaleNotesTemplateText"))
            clsDbPosSaleNotesTemplates.Insert("Fragile")
            Click(frm, "Refresh")
            Assert.Equal(2, frm.ugData.Rows.Count)
        End Using
        ' Back door and Fragile remain, and MIN picks Back door.
        Assert.Equal("Back door", Pcs("SELECT MIN(SaleNotesTemplateText) FROM PosSaleNotesTemplates"))
    End Sub

#End Region

#Region " Proof of Delivery "

    <Fact>
    Public Sub EmployeeAddEditAndDeleteMarksInactive()
        Ralbeto("INSERT INTO EmployeePosition (EmployeePosition) VALUES ('Driver')")
        Ralbeto("INSERT INTO EmployeePosition (EmployeePosition) VALUES ('Manager')")
        Using frm = Shown(New frmPodEmployees)
            Click(frm, "Add", Fill("butOK", "txtFirstName", "Dana", "txtLastName", "Wheeler", "txtPhone", "0411"))
            Activate(frm.ugData, 0)
            ' Position 2 is Manager, the second position inserted above.
            Click(frm, "Edit", Fill("butOK", "txtLastName", "Walker", "cmbPosition", 2))
            Assert.Equal({"Walker"}, Texts(frm.ugData, "EmployeeLastName"))
            Assert.Equal({"Manager"}, Texts(frm.ugData, "EmployeePositionID"))
            ' Delete marks the employee inactive rather than removing the row, and the grid then
            ' stops listing them.
            Click(frm, "Delete", Yes)
            Assert.Equal(0, frm.ugData.Rows.Count)
        End Using
        ' MAX(EmployeeID) finds the new row, because IDs keep growing after each test's DELETE.
        Dim dr = clsRalbetoDbEmployee.GetDataRow(CInt(Ralbeto("SELECT MAX(EmployeeID) FROM Employee")))
        Assert.Equal({"Dana", "Walker", "True"}, {dr.EmployeeFirstName, dr.EmployeeLastName, CStr(dr.EmployeeInactive)})
    End Sub

    <Fact>
    Public Sub SetPasswordStoresASaltedHashThatVerifies()
        Ralbeto("INSERT INTO Employee (EmployeeFirstName, EmployeeLastName, EmployeePhone, EmployeePositionID, EmployeeNote, EmployeeInactive) VALUES ('Dana', 'Walker', '', 1, '', 0)")
        Using frm = Shown(New frmPodEmployees)
            Activate(frm.ugData, 0)
            Click(frm, "Set Password", Sub(f)
                                           ' Passing Nothing fills the fields without pressing
                                           ' anything; OK stays disabled while the two passwords
                                           ' differ.
                                           Fill(Nothing, "txtPassword", "s3cret", "txtPasswordAgain", "other")(f)
                                           Assert.False(f.Controls.Find("butOK", True)(0).Enabled)
                                           Fill("butOK", "txtPasswordAgain", "s3cret")(f)
                                       End Sub)
            Assert.Equal({"Yes"}, Texts(frm.ugData, "EmployeePasswordSet"))
        End Using
        Dim dr = clsRalbetoDbEmployee.GetDataRow(CInt(Ralbeto("SELECT MAX(EmployeeID) FROM Employee")))
        ' The hash is computed again from the stored salt and must equal the stored hash.
        Assert.Equal(clsSecurity.GeneratePasswordHash("s3cret", dr.EmployeePasswordSalt), dr.EmployeePasswordHash)
    End Sub

    <Fact>
    Public Sub ReturnTemplatesAddEditDeleteAndRefresh()
        Using frm = Shown(New frmPodReturnTemplates)
            Click(frm, "Add", Fill("butOK", "txtTemplate", "Damaged"))
            Click(frm, "Add", Fill("butOK", "txtTemplate", "Wrong product"))
            Activate(frm.ugData, 1)
            Click(frm, "Edit", Fill("butOK", "txtTemplate", "Wrong product sent"))
            Activate(frm.ugData, 0)
            Click(frm, "Delete", Yes)
            Ralbeto("INSERT INTO ReturnTemplates (ReturnTemplateText) VALUES ('Short')")
            Click(frm, "Refresh Display")
            ' No blank add-row: AllowAddNew.Yes shows none, and Edit on one would end the program.
            Assert.Equal({"Wrong product sent", "Short"}, Texts(frm.ugData, "ReturnTemplateText"))
        End Using
    End Sub

    <Fact>
    Public Sub PaymentTypesAddEditDeleteAndRefresh()
        Using frm = Shown(New frmPodPaymentTypes)
            Click(frm, "Add", Fill("butOK", "txtPaymentType", "Cash"))
            Click(frm, "Add", Fill("butOK", "txtPaymentType", "Cheque"))
            Activate(frm.ugData, 1)
            Click(frm, "Edit", Fill("butOK", "txtPaymentType", "EFTPOS"))
            Activate(frm.ugData, 0)
            Click(frm, "Delete", Yes)
            ' This row is added behind the screen's back, and Refresh Display must show it.
            Ralbeto("INSERT INTO PaymentType (PaymentName) VALUES ('Account')")
            Click(frm, "Refresh Display")
            Assert.Equal({"EFTPOS", "Account"}, Texts(frm.ugData, "PaymentName"))
        End Using
    End Sub

#End Region

#Region " Customer Site and Loyalty App "

    <Fact>
    Public Sub CustomerSiteFiltersByNameAndSetSiteSavesTheSiteOrLocal()
        Ralbeto("INSERT INTO [Site] ([Name], [Enabled]) VALUES ('North', 1)")
        Ralbeto("INSERT INTO [Site] ([Name], [Enabled]) VALUES ('Closed', 0)")
        ' Each row supplies name, inactive flag and SiteID; Gone is inactive and Acme has no site.
        For Each strRow In {"'Acme', 0, NULL", "'Best Meats', 0, 1", "'Gone', 1, NULL"}
            Ralbeto("INSERT INTO Company (CompanyName, CompanyInactive, SiteID) VALUES (" & strRow & ")")
        Next
        Using frm = Shown(New frmOnlineOrderCustomerSite)
            ' Gone is not listed. Acme's NULL site shows as "Local Site" and Best Meats' site
            ' shows as "North".
            Assert.Equal({"Local Site", "North"}, Texts(frm.ugData, "SiteID"))
            ' Typing in the toolbar box hides rows that do not match, without removing them;
            ' "meat" matches "Best Meats" despite the case.
            CType(frm.utmManager.Tools("CustomerName"), TextBoxTool).Text = "meat"
            Assert.Equal({"Best Meats"}, frm.ugData.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Where(Function(r) Not r.Hidden).Select(Function(r) CStr(r.Cells("CompanyName").Value)))
            ' Clearing the filter shows both rows again before the first one is activated by
            ' index.
            CType(frm.utmManager.Tools("CustomerName"), TextBoxTool).Text = ""
            Activate(frm.ugData, 0)
            Click(frm, "Set Site", Sub(f)
                                       Assert.Equal(2, CType(f.Controls.Find("cbSite", True)(0), ComboBox).Items.Count)
                                       ' The combo offers two entries: site 1 and the -1 used
                                       ' below.
                                       Fill("butOK", "cbSite", 1)(f)
                                   End Sub)
            Activate(frm.ugData, 1)
            ' Choosing -1 saves the company with a NULL site.
            Click(frm, "Set Site", Fill("butOK", "cbSite", -1))
        End Using
        Assert.Equal(1, CInt(Ralbeto("SELECT SiteID FROM Company WHERE CompanyName = 'Acme'")))
        Assert.Equal(DBNull.Value, Ralbeto("SELECT SiteID FROM Company WHERE CompanyName = 'Best Meats'"))
    End Sub

    <Fact>
    Public Sub LoyaltyAppSaveKeepsTheAccountAndCheckCredentialsShowsTheServicesAnswer()
        Using frm = Shown(New frmPosLoyaltyApp)
            frm.txtEmail.Text = LoyaltyServiceFixture.Email
            frm.txtPassword.Text = LoyaltyServiceFixture.Password
            ' 9999 is not the fixture's PIN, so it is checked below as a wrong PIN.
            frm.txtPin.Text = "9999"
            frm.butSave.PerformClick()
            For Each strPin In {"9999", LoyaltyServiceFixture.Pin}
                frm.txtPin.Text = strPin
                ' The status is cleared so that CredentialsStatus waits for the new answer instead
                ' of reading the last one.
                frm.lblStatus.Text = ""
                frm.butTest.PerformClick()
                Assert.Equal(If(strPin = "9999", "Invalid PIN code.", "Credentials OK"), CredentialsStatus(frm))
            Next
        End Using
        ' The in-memory PIN is cleared and the config is reloaded from the database, so the check
        ' reads what Save stored.
        Config.LoyaltyAppPin = ""
        Config.LoadConfig(Connection.PcsConnectionString)
        Assert.Equal(LoyaltyServiceFixture.Email & " 9999", Config.LoyaltyAppUser & " " & Config.LoyaltyAppPin)
    End Sub

    <Fact>
    Public Sub LoyaltyAppTestPressedAgainWhileCheckingChecksTheNewText()
        Using frm = Shown(New frmPosLoyaltyApp)
            frm.txtEmail.Text = LoyaltyServiceFixture.Email
            frm.txtPassword.Text = LoyaltyServiceFixture.Password
            frm.txtPin.Text = "9999"
            ' The second press comes while the first check may still be running; the status must
            ' reflect the new PIN.
            frm.butTest.PerformClick()
            frm.txtPin.Text = LoyaltyServiceFixture.Pin
            frm.butTest.PerformClick()
            Assert.Equal("Credentials OK", CredentialsStatus(frm))
        End Using
    End Sub

    ''' <summary>Waits up to 20 s for the credentials check to answer and returns the status it shows.</summary>
    Private Shared Function CredentialsStatus(ByVal frm As frmPosLoyaltyApp) As String
        Dim dtEnd = Date.Now.AddSeconds(20)
        ' AndAlso binds tighter than OrElse. The loop waits while the label is empty, or while it
        ' shows text that is neither red nor "Credentials OK", until 20 seconds pass. DoEvents
        ' lets the check's answer reach the label.
        Do While (frm.lblStatus.Text = "" OrElse frm.lblStatus.ForeColor <> Color.Red AndAlso frm.lblStatus.Text <> "Credentials OK") AndAlso Date.Now < dtEnd
            Application.DoEvents()
        Loop
        ' After the timeout, whatever the label shows is returned.
        Return frm.lblStatus.Text
    End Function

#End Region

End Class

Imports System.IO
Imports System.Data.SqlClient
Imports System.Reflection
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The Gift Cards, Gift Card Transactions, Sale Search and View Sale screens, each job through the
''' screen's own code against the SQL Server stand-in with the program's PCS schema.
''' </summary>
Public Class GiftCardAndSaleScreensTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>
    ''' xUnit builds a new instance for each test, and the fixture is shared across the class, so
    ''' every test runs this. It points the global connection at the fixture's PCS and RALBETO
    ''' databases and seeds them only once. All tests therefore share one database, which is why
    ''' each test uses its own card codes or sale rows instead of expecting empty tables.
    ''' </summary>
    Public Sub New(ByVal server As SqlServerFixture)
        modGlobals.Connection = New clsConnectionProfile("Test", server.ConnectionString("PCS"), server.ConnectionString("RALBETO"))
        ' Settings are created only when none exist yet, so settings left by an earlier test
        ' instance stay in place.
        If modGlobals.Settings Is Nothing Then modGlobals.Settings = New clsSettings
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            ' The GiftCard table is the marker of an already built database: once it exists, the
            ' constructor returns before CreateTables and the seed inserts, so the seed rows are
            ' written exactly once.
            If Scalar(cn, "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'GiftCard'") > 0 Then Return
            ' Tables must exist before the seed batch below, which is sent as a single
            ' multi-statement command through Execute.
            SchemaTables.CreateTables(modGlobals.Connection.PcsConnectionString, "PCS")
            ' Sales come from the point-of-sale program: sale 1 is paid in cash and by card and has a line with a child line.
            Execute(cn, "INSERT INTO [Payments] ([fldPaymentDescription], [fldPaymentActive]) VALUES ('Cash', 1); " &
                        "INSERT INTO [Payments] ([fldPaymentDescription], [fldPaymentActive]) VALUES ('Card', 1); " &
                        "INSERT INTO [Customer] ([fldCustomerCode], [fldCustomerName], [fldCustomerActive]) VALUES ('C1', 'Jane Walker', 1); " &
                        "INSERT INTO [Sales] ([fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSaleGrandTotalEx], [fldSaleComplete]) VALUES ('2026-12-10 09:15:00', 1, 1, 50, 0, 'INV-1', 0, 'TILL1', 45.5, 1); " &
                        "INSERT INTO [Sales] ([fldSaleDateTime], [fldCustomerID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleGrandTotalEx]) VALUES ('2026-12-12 14:40:00', 1, 0, 'INV-2', 0, 18); " &
                        "INSERT INTO [PosPaymentsTransaction] ([TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount]) VALUES (NEWID(), 1, 1, 20); " &
                        "INSERT INTO [PosPaymentsTransaction] ([TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount]) VALUES (NEWID(), 1, 2, 25.5); " &
                        "INSERT INTO [SalesProducts] ([fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductWeightBased]) VALUES (1, 1, '2000001', 1.2, 30, 1, 'Rump steak', 0, 1); " &
                        "INSERT INTO [SalesProducts] ([fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductWeightBased], [ParentSaleProductID]) VALUES (1, 2, '2000002', 0, 15.5, 2, 'Lamb chops', 1.41, 0, 1)")
        End Using
    End Sub

    ''' <summary>
    ''' Runs the card generator without its background worker. It loads the form, builds the private
    ''' nested WorkParams type by reflection, and calls the DoWork handler directly. The work
    ''' therefore finishes on the test thread, and e.Result is ready as soon as the call returns.
    ''' </summary>
    <Fact>
    Public Sub CreateCardsInsertsCardsWithACreateLogRowEach()
        Using frm As New frmPosGenerateGiftCard
            ' The Load handler is invoked by name because the form is never shown in this test.
            CallPrivate(frm, "frmPosGenerateGiftCards_Load", Nothing, EventArgs.Empty)
            Dim tWorkParams As Type = GetType(frmPosGenerateGiftCard).GetNestedType("WorkParams", BindingFlags.NonPublic)
            ' Activator matches the arguments 2, False, 25 and Nothing by position to a WorkParams
            ' constructor. The count of 2 and the value of 25 are the numbers the assertions below
            ' check.
            Dim e As New System.ComponentModel.DoWorkEventArgs(Activator.CreateInstance(tWorkParams, 2, False, 25D, Nothing))
            CallPrivate(frm, "m_bwGenerate_DoWork", Nothing, e)

            Dim dtNew As DataTable = CType(e.Result, DataTable)
            Assert.Equal(2, dtNew.Rows.Count)
            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                For Each drCard As DataRow In dtNew.Rows
                    ' Each generated code must be exactly sixteen digits. The next query then
                    ' finds the card by that code.
                    Assert.Matches("^[0-9]{16}$", CStr(drCard("Code")))
                    Assert.Equal(25D, CDec(Scalar(cn, "SELECT [CurrentValue] FROM [GiftCard] WHERE [Code] = '" & CStr(drCard("Code")) & "'")))
                    ' Exactly one Create log row per card, holding the starting balance of 25,
                    ' shows that each insert logs once.
                    Assert.Equal(1, Scalar(cn, "SELECT COUNT(*) FROM [GiftCardLog] WHERE [Operation] = 'Create' AND [NewBalance] = 25 AND [GiftCardID] = " & CInt(drCard("GiftCardID"))))
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Two cards differ only in Active, and the number filter names the inactive one. With Sold
    ''' selected, nothing comes back, so the state filter and the number filter apply together. With
    ''' Unsold selected, exactly that card is returned, which shows the unsold list is the one
    ''' holding Active = 0.
    ''' </summary>
    <Fact>
    Public Sub GiftCardListFiltersBySoldStateAndCardNumber()
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            ' The first card is active, the second inactive, and both share a value of 10. Only
            ' the second card's code is used as the number filter.
            Execute(cn, "INSERT INTO [GiftCard] ([Code], [Created], [InitialValue], [CurrentValue], [Active]) VALUES ('9000000000000001', GETDATE(), 10, 10, 1)")
            Execute(cn, "INSERT INTO [GiftCard] ([Code], [Created], [InitialValue], [CurrentValue], [Active]) VALUES ('9000000000000002', GETDATE(), 10, 10, 0)")
        End Using
        Using frm As New frmPosGiftCards
            ' The filter values are set straight on the toolbar tools, and PopulateGrid is then
            ' called directly to reload m_dtGiftCards.
            CType(frm.utmManager.Tools("Active"), ComboBoxTool).Value = "Sold"
            CType(frm.utmManager.Tools("CardNumber"), TextBoxTool).Text = "9000000000000002"
            CallPrivate(frm, "PopulateGrid")
            Assert.Equal(0, CType(GetPrivate(frm, "m_dtGiftCards"), DataTable).Rows.Count)

            CType(frm.utmManager.Tools("Active"), ComboBoxTool).Value = "Unsold"
            CallPrivate(frm, "PopulateGrid")
            Dim dtCards As DataTable = CType(GetPrivate(frm, "m_dtGiftCards"), DataTable)
            ' Assert.Single also fails if the number filter lets any other card from the shared
            ' database through.
            Assert.Equal("9000000000000002", CStr(Assert.Single(dtCards.Rows.Cast(Of DataRow)())("Code")))
        End Using
    End Sub

    ''' <summary>
    ''' Revalues a card from 20 to 12.5. Because the value falls, the log row must record the drop
    ''' as AmountDeducted 7.5 (20 minus 12.5), with AmountAdded left NULL, and NewBalance 12.5.
    ''' </summary>
    <Fact>
    Public Sub RevalueSavesTheNewValueAndLogsADeductionOnly()
        Dim intID As Integer = AddCard("8000000000000001", 20, True)
        Using frm As New frmPosGiftCards
            ' The form is shown so that its grid holds rows for the next line to pick the new card
            ' from by GiftCardID.
            frm.Show()
            frm.ugData.ActiveRow = frm.ugData.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().First(Function(r) CInt(r.Cells("GiftCardID").Value) = intID)
            ' While RevalueGiftCard runs, every modal form is offered to this function. Only the
            ' revalue dialog is answered: it gets 12.5 and OK is pressed. Any other dialog makes
            ' the function return False, so it is closed and the test fails.
            CallAnswering(Function(f)
                              Dim dlg = TryCast(f, frmPosRevalueGiftCards)
                              If dlg Is Nothing Then Return False
                              CType(dlg.Controls.Find("nudValue", True)(0), NumericUpDown).Value = 12.5D
                              CType(dlg.Controls.Find("butOK", True)(0), Button).PerformClick()
                              Return True
                          End Function, frm, "RevalueGiftCard")
        End Using
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Assert.Equal(12.5D, CDec(Scalar(cn, "SELECT [CurrentValue] FROM [GiftCard] WHERE [GiftCardID] = " & intID)))
            ' One Revalue row with the exact numbers traced above. Finding a second row, or an
            ' AmountAdded value, would break the count of 1.
            Assert.Equal(1, Scalar(cn, "SELECT COUNT(*) FROM [GiftCardLog] WHERE [Operation] = 'Revalue' AND [AmountAdded] IS NULL AND [AmountDeducted] = 7.5 AND [NewBalance] = 12.5 AND [GiftCardID] = " & intID))
        End Using
    End Sub

    ''' <summary>
    ''' A sold card worth 30 is spent down to 5 and given an Activated time, and an unsold card
    ''' worth 30 is left untouched. Both are selected and the confirmation is answered Yes. Only the
    ''' sold card should change: it goes back to its initial 30, becomes inactive, loses Activated,
    ''' and gets one Deactivate log row.
    ''' </summary>
    <Fact>
    Public Sub ReturnToStockResetsOnlyTheSoldCardsOfTheSelection()
        Dim intSold As Integer = AddCard("8100000000000001", 30, True)
        Dim intUnsold As Integer = AddCard("8100000000000002", 30, False)
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Execute(cn, "UPDATE [GiftCard] SET [CurrentValue] = 5, [Activated] = GETDATE() WHERE [GiftCardID] = " & intSold)
        End Using
        Using frm As New frmPosGiftCards
            frm.Show()
            ' The selection is cleared first, so only the rows added below are acted on. The code
            ' prefix 81 limits the selection to this test's two cards among the shared rows.
            frm.ugData.Selected.Rows.Clear()
            For Each ugrRow In frm.ugData.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().Where(Function(r) CStr(r.Cells("Code").Value).StartsWith("81"))
                frm.ugData.Selected.Rows.Add(ugrRow)
            Next
            ' The confirmation the screen raises is answered with Yes, and any other modal form
            ' fails the test.
            CallAnswering(Function(f) ClickButton(f, "Yes"), frm, "DeactivateGiftCards")
        End Using
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            ' 30 is the initial value passed to AddCard, restored from the 5 set above. The WHERE
            ' clause also requires Active = 0 and a NULL Activated.
            Assert.Equal(30D, CDec(Scalar(cn, "SELECT [CurrentValue] FROM [GiftCard] WHERE [Active] = 0 AND [Activated] IS NULL AND [GiftCardID] = " & intSold)))
            Assert.Equal(1, Scalar(cn, "SELECT COUNT(*) FROM [GiftCardLog] WHERE [Operation] = 'Deactivate' AND [NewBalance] = 30 AND [GiftCardID] = " & intSold))
            ' No log row of any kind for the unsold card shows it was skipped even though it was
            ' selected.
            Assert.Equal(0, Scalar(cn, "SELECT COUNT(*) FROM [GiftCardLog] WHERE [GiftCardID] = " & intUnsold))
        End Using
    End Sub

    ''' <summary>
    ''' Deletes one unsold card worth 15. The card must leave both the form's own table and the
    ''' database, while a Delete log row keeps its last balance.
    ''' </summary>
    <Fact>
    Public Sub DeleteRemovesTheSelectedCardsAndLogsEach()
        Dim intID As Integer = AddCard("8200000000000001", 15, False)
        Using frm As New frmPosGiftCards
            frm.Show()
            frm.ugData.Selected.Rows.Clear()
            frm.ugData.Selected.Rows.Add(frm.ugData.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().First(Function(r) CInt(r.Cells("GiftCardID").Value) = intID))
            CallAnswering(Function(f) ClickButton(f, "Yes"), frm, "DeleteGiftCards")
            ' The form's in-memory table is checked as well as the database, so a deletion that
            ' skipped reloading would still be caught here.
            Assert.DoesNotContain(CType(GetPrivate(frm, "m_dtGiftCards"), DataTable).Rows.Cast(Of DataRow)(), Function(r) CInt(r("GiftCardID")) = intID)
        End Using
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Assert.Equal(0, Scalar(cn, "SELECT COUNT(*) FROM [GiftCard] WHERE [GiftCardID] = " & intID))
            ' The log row outlives the deleted card row and still carries the card's ID and its
            ' balance of 15.
            Assert.Equal(1, Scalar(cn, "SELECT COUNT(*) FROM [GiftCardLog] WHERE [Operation] = 'Delete' AND [NewBalance] = 15 AND [GiftCardID] = " & intID))
        End Using
    End Sub

    ''' <summary>
    ''' Moves CurrentValue to visible position 1 and hides Created, then closes and reopens the
    ''' screen. The reopened grid must show the same column order and hidden flags.
    ''' </summary>
    <Fact>
    Public Sub GiftCardsOpenWithTheColumnLayoutTheyWereClosedWith()
        ' A layout snapshot is the list of column keys in visible-position order, each suffixed "
        ' hidden" when hidden. For example, the hidden Created column reads "Created hidden", so
        ' order and visibility are compared in one array.
        Dim fnLayout = Function(frm As frmPosGiftCards) frm.ugData.DisplayLayout.Bands(0).Columns.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridColumn)().
                           OrderBy(Function(c) c.Header.VisiblePosition).Select(Function(c) c.Key & If(c.Hidden, " hidden", "")).ToArray()
        Dim astrClosed() As String
        Using frm As New frmPosGiftCards
            frm.Show()
            frm.ugData.DisplayLayout.Bands(0).Columns("CurrentValue").Header.VisiblePosition = 1
            frm.ugData.DisplayLayout.Bands(0).Columns("Created").Hidden = True
            astrClosed = fnLayout(frm)
            ' Close is called before the Using block disposes the form, so the form's closing path
            ' runs while the layout changes are still in place.
            frm.Close()
        End Using
        Using frm As New frmPosGiftCards
            frm.Show()
            Assert.Equal(astrClosed, fnLayout(frm))
        End Using
    End Sub

    ''' <summary>
    ''' Walks the import wizard page by page on a two-row CSV. It then checks that the 45 card was
    ''' stored inactive with value 45, and that both rows got an Import log row.
    ''' </summary>
    <Fact>
    Public Sub ImportWizardInsertsTheMappedCardsWithAnImportLogRowEach()
        ' A new GUID in the file name keeps repeated runs from reading an old file.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "giftcards-" & Guid.NewGuid().ToString("N") & ".csv")
        File.WriteAllText(strFile, "Code,Value" & vbCrLf & "5500000000000001,30" & vbCrLf & "5500000000000002,45" & vbCrLf)
        Using frm As New frmPosImportGiftCards
            frm.Show()
            ' No answer function is given, so any modal form shown during the wizard closes and
            ' fails the test.
            RunAnswering(Nothing, Sub()
                                      frm.butNext.PerformClick()
                                      frm.txtOpenFilename.Text = strFile
                                      frm.butNext.PerformClick()
                                      ' The page change happens after the screen's background work
                                      ' completes. WaitFor pumps messages until the mapping page
                                      ' appears.
                                      WaitFor(Function() frm.mpcWizard.SelectedPage Is frm.mppMapData)
                                      frm.cmbMapCode.SelectedIndex = 0
                                      ' The mapping combos are set by index. The import's outcome
                                      ' is checked only through the rows asserted below.
                                      frm.cmbMapValue.SelectedIndex = 2
                                      frm.cmbMapActive.SelectedIndex = 1
                                      frm.cmbMapCreated.SelectedIndex = 0
                                      frm.cmbMapActivated.SelectedIndex = 0
                                      frm.butNext.PerformClick()
                                      WaitFor(Function() frm.mpcWizard.SelectedPage Is frm.mppReviewData)
                                      frm.butNext.PerformClick()
                                      WaitFor(Function() frm.mpcWizard.SelectedPage Is frm.mppResults)
                                  End Sub)
        End Using
        ' The temporary file is removed once the wizard has been disposed and before the database
        ' checks.
        File.Delete(strFile)
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            ' Active = 0 in the WHERE clause makes the inactive state part of the assertion, not
            ' just the value 45.
            Assert.Equal(45D, CDec(Scalar(cn, "SELECT [CurrentValue] FROM [GiftCard] WHERE [Active] = 0 AND [Code] = '5500000000000002'")))
            ' The join by code prefix 55 counts only this test's cards. Two rows means one Import
            ' log per CSV line.
            Assert.Equal(2, Scalar(cn, "SELECT COUNT(*) FROM [GiftCardLog] l INNER JOIN [GiftCard] c ON c.[GiftCardID] = l.[GiftCardID] WHERE l.[Operation] = 'Import' AND c.[Code] LIKE '55%'"))
        End Using
    End Sub

    ''' <summary>
    ''' Adds three log rows to one card, aged 2 minutes, 1 minute and 40 days. Filtering from
    ''' yesterday to today must drop the 40-day row and list the other two newest first: Revalue (1
    ''' minute old) before Create (2 minutes old).
    ''' </summary>
    <Fact>
    Public Sub TransactionsListNewestFirstForTheCardNumberWithinTheDates()
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Execute(cn, "INSERT INTO [GiftCard] ([Code], [Created], [InitialValue], [CurrentValue], [Active]) VALUES ('7000000000000001', GETDATE(), 20, 35, 0)")
            Dim intID As Integer = Scalar(cn, "SELECT [GiftCardID] FROM [GiftCard] WHERE [Code] = '7000000000000001'")
            Dim dtNow As DateTime = DateTime.UtcNow
            ' Age is in minutes, so 60 * 24 * 40 = 57,600 minutes is 40 days back, well outside
            ' the one-day filter range.
            For Each objLog In {New With {.Op = "Create", .Age = 2}, New With {.Op = "Revalue", .Age = 1}, New With {.Op = "Import", .Age = 60 * 24 * 40}}
                ' GiftCardLogID takes a NEWID() value, so the log key is a GUID, not an identity
                ' column.
                Using cmd As New SqlCommand("INSERT INTO [GiftCardLog] ([GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [NewBalance]) VALUES (NEWID(), @ID, @Time, @Op, 0)", cn)
                    cmd.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                    ' Each timestamp is UtcNow minus the age, which fits the TimestampUTC column.
                    ' The DateTime2 parameter keeps the minute-level difference between the two
                    ' recent rows.
                    cmd.Parameters.Add("@Time", SqlDbType.DateTime2).Value = dtNow.AddMinutes(-objLog.Age)
                    cmd.Parameters.Add("@Op", SqlDbType.VarChar).Value = objLog.Op
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Using frm As New frmPosGiftCardLogs
            frm.dtFromDate.Value = Now.Date.AddDays(-1)
            frm.dtToDate.Value = Now.Date
            CType(frm.utmManager.Tools("CardNumber"), TextBoxTool).Text = "7000000000000001"
            CallPrivate(frm, "PopulateGrid")
            Dim dtLogs As DataTable = CType(GetPrivate(frm, "m_dtData"), DataTable)
            ' Order matters: the array comparison fails if Create comes before Revalue or if the
            ' Import row appears.
            Assert.Equal({"Revalue", "Create"}, dtLogs.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Operation"))).ToArray())
            ' Each log row carries the card's Code as well.
            Assert.Equal("7000000000000001", CStr(dtLogs.Rows(0)("Code")))
        End Using
    End Sub

    ''' <summary>
    ''' Searches for sale 1, which is paid 20 in cash and 25.5 by card. One row comes back, with one
    ''' amount column named after each payment description. Then an invalid ID is entered and the
    ''' search must stop filtering by ID.
    ''' </summary>
    <Fact>
    Public Sub SaleSearchBySaleIDShowsAnAmountColumnPerPaymentType()
        Using frm As New frmPosSaleSearch
            frm.cbSaleID.Checked = True
            frm.txtSaleID.Text = "1"
            ' The Validating handler is what takes the typed ID, so it is called before the
            ' search, just as leaving the box would trigger it.
            CallPrivate(frm, "txtSaleID_Validating", frm.txtSaleID, EventArgs.Empty)
            CallPrivate(frm, "butSearch_Click", Nothing, EventArgs.Empty)
            Dim drSale As DataRow = Assert.Single(CType(frm.dgvResults.DataSource, DataTable).Rows.Cast(Of DataRow)())
            ' The sale ID column is read as a Long, so 1L is compared.
            Assert.Equal(1L, CLng(drSale("Sale ID")))
            ' SQL Server sums a decimal column as decimal: the grid shows it as money.
            Assert.Equal(20D, Assert.IsType(Of Decimal)(drSale("Cash")))
            Assert.Equal(25.5D, CDec(drSale("Card")))
            ' Text that fails validation drops the sale ID taken before, so the search no longer filters on it.
            frm.txtSaleID.Text = "abc"
            CallPrivate(frm, "txtSaleID_Validating", frm.txtSaleID, EventArgs.Empty)
            CallPrivate(frm, "butSearch_Click", Nothing, EventArgs.Empty)
            ' The seed alone holds two sales, so more than one row proves the earlier ID filter
            ' was dropped.
            Assert.True(CType(frm.dgvResults.DataSource, DataTable).Rows.Count > 1)
        End Using
    End Sub

    ''' <summary>
    ''' A product code that matches no product must give an empty result, not fall back to every
    ''' sale.
    ''' </summary>
    <Fact>
    Public Sub SaleSearchByAProductCodeThatMatchesNoProductShowsNoSales()
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            ' Guards the premise: sales exist, so an empty grid can come only from the code
            ' filter.
            Assert.True(Scalar(cn, "SELECT COUNT(*) FROM [Sales]") > 0)
        End Using
        Using frm As New frmPosSaleSearch
            frm.cbProductCodes.Checked = True
            frm.txtProductCodes.Text = "NOSUCHCODE"
            CallPrivate(frm, "butSearch_Click", Nothing, EventArgs.Empty)
            Assert.Empty(CType(frm.dgvResults.DataSource, DataTable).Rows)
        End Using
    End Sub

    ''' <summary>
    ''' The product P41 has barcode 2000041, and both sale lines carry 2000041 as their code. The
    ''' search by P41 must reach the sale through the Product row, yet list the sale once despite
    ''' its two matching lines.
    ''' </summary>
    <Fact>
    Public Sub SaleSearchByAProductCodeShowsASaleOnceWhenItHasTwoLinesOfThatProduct()
        Dim lngSaleID As Long
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Execute(cn, "INSERT INTO [Sales] ([fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSaleGrandTotalEx], [fldSaleComplete]) VALUES ('2026-12-15 11:20:00', 1, 1, 40, 0, 'INV-4', 0, 'TILL1', 36, 1)")
            ' The new sale's ID is read back as the largest fldSaleID, and the lines inserted next
            ' use it.
            lngSaleID = CLng(Scalar(cn, "SELECT MAX([fldSaleID]) FROM [Sales]"))
            Execute(cn, "INSERT INTO [Product] ([fldProductCode], [fldProductEANBarcode], [fldProductTax]) VALUES ('P41', 2000041, 1); " &
                        "INSERT INTO [SalesProducts] ([fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductWeightBased]) VALUES (" & lngSaleID & ", 1, '2000041', 0.9, 18, 1, 'T-bone', 0, 1); " &
                        "INSERT INTO [SalesProducts] ([fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductWeightBased]) VALUES (" & lngSaleID & ", 2, '2000041', 0.9, 18, 1, 'T-bone', 0, 1)")
        End Using
        Using frm As New frmPosSaleSearch
            frm.cbProductCodes.Checked = True
            frm.txtProductCodes.Text = "P41"
            CallPrivate(frm, "butSearch_Click", Nothing, EventArgs.Empty)
            ' Assert.Single fails if the two lines of the same product produce two result rows.
            Dim drSale As DataRow = Assert.Single(CType(frm.dgvResults.DataSource, DataTable).Rows.Cast(Of DataRow)())
            Assert.Equal(lngSaleID, CLng(drSale("Sale ID")))
        End Using
    End Sub

    <Fact>
    Public Sub ViewSaleShowsTheCustomerAndChildLinesUnderTheirParent()
        Using frm As New frmPosViewSale
            frm.SaleID = 1
            CallPrivate(frm, "PopulateSale")
            Assert.Equal("Jane Walker", frm.lblCustomer.Text)
            ' SubItems(1) holds each line's description. The child's text starts with two spaces,
            ' which is how it is placed under its parent.
            Assert.Equal({"Rump steak", "  Lamb chops"}, frm.lvSaleLines.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Two products, P31 and P32, share barcode 2000031, and the sale has one line with that code.
    ''' The view must still list that line once, even though the line matches two product rows.
    ''' </summary>
    <Fact>
    Public Sub ViewSaleShowsALineOnceWhenTwoProductsShareItsBarcode()
        Dim lngSaleID As Long
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Execute(cn, "INSERT INTO [Sales] ([fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSaleGrandTotalEx], [fldSaleComplete]) VALUES ('2026-12-14 10:05:00', 1, 1, 20, 0, 'INV-3', 0, 'TILL1', 16.36, 1)")
            lngSaleID = CLng(Scalar(cn, "SELECT MAX([fldSaleID]) FROM [Sales]"))
            Execute(cn, "INSERT INTO [Product] ([fldProductCode], [fldProductEANBarcode], [fldProductTax]) VALUES ('P31', 2000031, 1); " &
                        "INSERT INTO [Product] ([fldProductCode], [fldProductEANBarcode], [fldProductTax]) VALUES ('P32', 2000031, 1); " &
                        "INSERT INTO [SalesProducts] ([fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductWeightBased]) VALUES (" & lngSaleID & ", 1, '2000031', 0, 18, 1, 'Sausages', 1.64, 0)")
        End Using
        Using frm As New frmPosViewSale
            frm.SaleID = lngSaleID
            CallPrivate(frm, "PopulateSale")
            Assert.Equal({"Sausages"}, frm.lvSaleLines.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Calls a member with no answer function, so any modal form it opens closes and fails the
    ''' test.
    ''' </summary>
    Private Shared Sub CallPrivate(ByVal obj As Object, ByVal strName As String, ByVal ParamArray aobjArgs() As Object)
        CallAnswering(Nothing, obj, strName, aobjArgs)
    End Sub

    ''' <summary>
    ''' Calls a screen's handler; each dialog it opens goes to fnAnswer, which returns False for one it does not expect.
    ''' An unexpected dialog or message box (the screens report errors so) is closed and fails the test.
    ''' </summary>
    Private Shared Sub CallAnswering(ByVal fnAnswer As Func(Of Form, Boolean), ByVal obj As Object, ByVal strName As String, ByVal ParamArray aobjArgs() As Object)
        ' The handler runs inside RunAnswering, so any dialogs it opens are answered or closed by
        ' the timer.
        RunAnswering(fnAnswer, Sub()
                                   Try
                                       ' Public is included in the binding flags, so public and
                                       ' non-public instance methods are both found by name.
                                       obj.GetType().GetMethod(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(obj, aobjArgs)
                                   Catch ex As TargetInvocationException
                                       ' Reflection wraps a handler's exception in
                                       ' TargetInvocationException. Rethrowing the inner exception
                                       ' makes the test report the screen's own error.
                                       Throw ex.InnerException
                                   End Try
                               End Sub)
    End Sub

    ''' <summary>
    ''' Runs actSteps while a Windows Forms timer checks the open modal forms every 500 ms. Each
    ''' modal form goes to fnAnswer first. Any form it does not handle has its title recorded and is
    ''' closed, and the test fails after actSteps returns.
    ''' </summary>
    Private Shared Sub RunAnswering(ByVal fnAnswer As Func(Of Form, Boolean), ByVal actSteps As Action)
        Dim strShown As String = Nothing
        ' This timer ticks on the thread that created it, through its message queue. Ticks can
        ' therefore run only while a modal dialog's message loop or a DoEvents call is pumping,
        ' which is exactly when a dialog blocks actSteps.
        Using tmrClose As New Windows.Forms.Timer With {.Interval = 500}
            AddHandler tmrClose.Tick, Sub()
                                          ' ToList takes a snapshot, because closing a form
                                          ' changes Application.OpenForms during the loop.
                                          For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                              ' A form that fnAnswer handles is left open for the
                                              ' code it drove. If it is still open at the next
                                              ' tick, it is offered again.
                                              If fnAnswer IsNot Nothing AndAlso fnAnswer(frmOpen) Then Continue For
                                              strShown = frmOpen.Text
                                              frmOpen.Close()
                                          Next
                                      End Sub
            tmrClose.Start()
            actSteps()
        End Using
        ' Only the title of the last form closed is reported. The check runs after the timer is
        ' disposed, so no further tick can change strShown.
        If strShown IsNot Nothing Then Throw New Xunit.Sdk.XunitException("The screen showed a message: " & strShown)
    End Sub

    ''' <summary>Lets the screen's background work finish (its completion runs on this thread).</summary>
    Private Shared Sub WaitFor(ByVal fnDone As Func(Of Boolean))
        ' The deadline is 30 seconds. After that the test fails instead of waiting forever on a
        ' page that never appears.
        Dim dtUntil As DateTime = Now.AddSeconds(30)
        Do Until fnDone()
            If Now > dtUntil Then Throw New Xunit.Sdk.XunitException("The screen did not reach the expected page.")
            ' DoEvents pumps messages, so the background work's completion and the close timer can
            ' both run. The 20 ms sleep keeps the loop from spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function AddCard(ByVal strCode As String, ByVal decValue As Decimal, ByVal blnActive As Boolean) As Integer
        ' The card is created now, with both initial and current value set to decValue and
        ' blnActive as its active flag. The returned GiftCardID is what the tests use to find the
        ' card's grid row and log rows.
        Return clsDbGiftCard.Insert(strCode, Now, Nothing, decValue, decValue, blnActive)
    End Function

    Private Shared Function GetPrivate(ByVal obj As Object, ByVal strName As String) As Object
        ' Only instance non-public fields are searched, so the name must match a private field
        ' such as m_dtGiftCards exactly.
        Return obj.GetType().GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(obj)
    End Function

    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row as Object. COUNT(*) comes back as an
    ''' Integer, which the tests compare directly with numbers.
    ''' </summary>
    Private Shared Function Scalar(ByVal cn As SqlConnection, ByVal strSql As String) As Object
        Using cmd As New SqlCommand(strSql, cn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' The command text can hold several statements separated by semicolons, which run as one
    ''' batch, as the constructor's seed does.
    ''' </summary>
    Private Shared Sub Execute(ByVal cn As SqlConnection, ByVal strSql As String)
        Using cmd As New SqlCommand(strSql, cn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class

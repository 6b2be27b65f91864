Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinToolbars

''' <summary>Maintenance > Point of Sale > Receipts (frmPosReceipts, frmPosConfigureReceipt) and the receipt templates.</summary>
Public Class ReceiptsTests
    Implements IClassFixture(Of SqlServerFixture)

    ' Prints the header centred, each item's description and, with the option ticked, its barcode.
    Private Const TEMPLATE As String = "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform"" xmlns:ext=""urn:XsltTextExtensions"">" &
        "<xsl:output method=""text""/><xsl:template match=""/docket"">" &
        "<xsl:value-of select=""ext:CenterAlignText(config/value[@name='POSReceiptHeader'])""/><xsl:text>&#13;</xsl:text>" &
        "<xsl:for-each select=""saleitems/item""><xsl:value-of select=""description""/><xsl:text>&#13;</xsl:text>" &
        "<xsl:if test=""/docket/options/value[@name='Show Barcodes'] = '1'""><xsl:value-of select=""barcode""/><xsl:text>&#13;</xsl:text></xsl:if>" &
        "</xsl:for-each></xsl:template></xsl:stylesheet>"

    Public Sub New(ByVal server As SqlServerFixture)
        modGlobals.Connection = New clsConnectionProfile("Test", server.ConnectionString("PCS"), server.ConnectionString("RALBETO"))
        ' Settings is shared state and is only created when no earlier test has set it.
        If Settings Is Nothing Then Settings = New clsSettings()
        SchemaTables.CreateTables(Connection.PcsConnectionString, "PCS", "PosReceipts", "PosReceiptOptions", "Config")
        Using cn As New SqlConnection(Connection.PcsConnectionString)
            cn.Open()
            SchemaTables.Execute(cn, "DELETE FROM [PosReceipts]")
            SchemaTables.Execute(cn, "DELETE FROM [PosReceiptOptions]")
            SchemaTables.Execute(cn, "DELETE FROM [Config]")
            ' The sort orders are the reverse of the insert order, so a list in sort order (Sale
            ' Receipt, then Safe Drop) differs from one in insert order.
            For Each objReceipt In {({"Safe Drop", 2}), ({"Sale Receipt", 1})}
                SchemaTables.Execute(cn, "INSERT INTO [PosReceipts] ([ReceiptName], [ReceiptSortOrder], [ReceiptXslt]) VALUES (@n, @s, @x)",
                                      New SqlParameter("@n", objReceipt(0)), New SqlParameter("@s", objReceipt(1)), New SqlParameter("@x", TEMPLATE))
            Next
            ' Show Barcodes sorts first and is ticked; Show Tax sorts second and is off. Both
            ' belong to Sale Receipt.
            For Each objOption In {({"Show Tax", 2, False}), ({"Show Barcodes", 1, True})}
                SchemaTables.Execute(cn, "INSERT INTO [PosReceiptOptions] ([ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue]) VALUES ('Sale Receipt', @n, @s, @v)",
                                      New SqlParameter("@n", objOption(0)), New SqlParameter("@s", objOption(1)), New SqlParameter("@v", objOption(2)))
            Next
            ' Gives the template's CenterAlignText call a header to print.
            SchemaTables.Execute(cn, "INSERT INTO [Config] ([fldConfigKey], [fldConfigValue]) VALUES ('POSReceiptHeader', 'Smith & Sons')")
        End Using
    End Sub

    Private Shared Function ListedNames(ByVal frmReceipts As frmPosReceipts) As String()
        ' Reads the name from each grid row's bound DataRowView, in the order the grid shows the
        ' rows, rather than from cell text.
        Return Enumerable.Range(0, frmReceipts.ugData.Rows.Count).Select(Function(i) CStr(CType(frmReceipts.ugData.Rows(i).ListObject, DataRowView)("ReceiptName"))).ToArray()
    End Function

    <Fact>
    Public Sub ReceiptsAreListedInSortOrderAndRefreshShowsNewOnes()
        Using frmReceipts As New frmPosReceipts()
            frmReceipts.Show()
            Assert.Equal({"Sale Receipt", "Safe Drop"}, ListedNames(frmReceipts))

            ' Written straight to the database behind the open form, so only the Refresh click can
            ' bring it into the list.
            clsDbPosReceipts.Insert("Shift Receipt", 3, TEMPLATE)
            CType(frmReceipts.utmManager.Tools("Refresh"), ButtonTool).PerformClick()
            Assert.Equal({"Sale Receipt", "Safe Drop", "Shift Receipt"}, ListedNames(frmReceipts))
        End Using
    End Sub

    ''' <summary>
    ''' Clicks and answers the dialogs it opens as a user would: a file dialog gets the path and its Open or
    ''' Save button, a message box its OK button.
    ''' </summary>
    Private Shared Sub ClickAnsweringDialogs(ByVal frmScreen As Form, ByVal actClick As Action, ByVal strPath As String)
        ' The Windows Forms timer ticks on the UI thread, so its ticks are still handled while
        ' actClick waits inside a modal dialog; ticking every 200 ms also answers a second dialog
        ' that opens after the first.
        Using tmrAnswer As New Timer() With {.Interval = 200}
            AddHandler tmrAnswer.Tick,
                Sub()
                    For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList()
                        ' The screen that was clicked is never answered, only forms opened on top
                        ' of it.
                        If frmOpen Is frmScreen Then Continue For
                        Dim lstControls = AllControls(frmOpen)
                        ' The "&" is stripped so that a mnemonic such as "&Open" still matches.
                        Dim btnAnswer = lstControls.OfType(Of Button).FirstOrDefault(Function(b) {"Open", "Save", "OK"}.Contains(b.Text.Replace("&", "")))
                        If btnAnswer Is Nothing Then Continue For
                        ' A drop-down-style combo box is taken to be the file name box; a message
                        ' box has none, so only its button is clicked.
                        Dim cbFileName = lstControls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                        If cbFileName IsNot Nothing Then cbFileName.Text = strPath
                        btnAnswer.PerformClick()
                    Next
                End Sub
            tmrAnswer.Start()
            ' Leaving the Using disposes the timer once the click returns, so no later tick can
            ' answer another test's dialogs.
            actClick()
        End Using
    End Sub

    Private Shared Function AllControls(ByVal ctlParent As Control) As List(Of Control)
        Dim lstControls As New List(Of Control)
        ' Depth-first, with each parent listed before its children, so controls inside nested
        ' containers are found.
        For Each ctlChild As Control In ctlParent.Controls
            lstControls.Add(ctlChild)
            lstControls.AddRange(AllControls(ctlChild))
        Next
        Return lstControls
    End Function

    <Fact>
    Public Sub UploadedFileBecomesTheTemplateAndDownloadWritesItBack()
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "receipt-" & Guid.NewGuid().ToString("N") & ".xslt")
        ' Swapping "description" for "code" makes the uploaded text differ from the seeded
        ' template, so the assertions can tell which one was stored.
        IO.File.WriteAllText(strFile, TEMPLATE.Replace("description", "code"))
        Try
            Using frmReceipts As New frmPosReceipts()
                frmReceipts.Show()
                ClickAnsweringDialogs(frmReceipts, Sub() CType(frmReceipts.utmManager.Tools("Upload Receipt"), ButtonTool).PerformClick(), strFile)
                ' The upload is expected to land on Sale Receipt, the first receipt in the list.
                Assert.Equal(TEMPLATE.Replace("description", "code"), clsDbPosReceipts.GetDataRow(New SqlParameter("@ReceiptName", "Sale Receipt")).ReceiptXslt)

                ' The file is removed before the download so the next assertion can only read what
                ' the download wrote.
                IO.File.Delete(strFile)
                ClickAnsweringDialogs(frmReceipts, Sub() CType(frmReceipts.utmManager.Tools("Download Receipt"), ButtonTool).PerformClick(), strFile)
                Assert.Equal(TEMPLATE.Replace("description", "code"), IO.File.ReadAllText(strFile))
            End Using
        Finally
            ' File.Delete does not throw when the file is already gone, so this cleanup also works
            ' when the download never ran.
            IO.File.Delete(strFile)
        End Try
    End Sub

    <Fact>
    Public Sub PreviewFollowsTheTickedOptionsAndOkSavesThem()
        Using frmConfigure As New frmPosConfigureReceipt() With {.ReceiptName = "Sale Receipt"}
            frmConfigure.Show()
            ' Options are listed in their sort order, so Show Barcodes is item 0.
            Assert.Equal({"Show Barcodes", "Show Tax"}, frmConfigure.clbOptions.Items.Cast(Of String)())
            ' The header is padded with 16 spaces to centre "Smith & Sons" on the preview line,
            ' and each item's barcode follows its description because Show Barcodes is ticked.
            Assert.Equal({New String(" "c, 16) & "Smith & Sons", "HEART ATTACK MEAT PACK", "9310075001842", "MEAT TUB 5KG", "9310075001828", ""}, frmConfigure.rpReceipt.ReceiptLines)

            frmConfigure.clbOptions.SetItemChecked(0, False)
            ' Unticking Show Barcodes redraws the preview at once without the barcode lines;
            ' Skip(1) leaves out the header line.
            Assert.Equal({"HEART ATTACK MEAT PACK", "MEAT TUB 5KG", ""}, frmConfigure.rpReceipt.ReceiptLines.Skip(1))
            frmConfigure.butOK.PerformClick()
        End Using

        Dim dtOptions = clsDbPosReceiptOptions.GetDataTable(New SqlParameter("@ReceiptName", "Sale Receipt"))
        ' OK stores the unticked state, so the option now reads False in the database.
        Assert.False(dtOptions.Cast(Of clsDbPosReceiptOptions.clsDrPosReceiptOptions).Single(Function(r) r.ReceiptOptionName = "Show Barcodes").ReceiptOptionValue)
    End Sub

    <Fact>
    Public Sub ReceiptOptionsOnACallersConnectionWithNothingForTheFilterReadEveryRow()
        Using cn As New SqlConnection(Connection.PcsConnectionString)
            cn.Open()
            ' A null parameter array applies no filter, so both seeded options come back, for the
            ' exact lookup and the LIKE lookup alike.
            Assert.Equal(2, clsDbPosReceiptOptions.GetRecord(cn, CType(Nothing, SqlParameter())).PosReceiptOptions.Rows.Count)
            Assert.Equal(2, clsDbPosReceiptOptions.GetRecordLike(cn, CType(Nothing, SqlParameter())).PosReceiptOptions.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ExportImageSavesThePreviewAsPng()
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "receipt-" & Guid.NewGuid().ToString("N") & ".png")
        Try
            Using frmConfigure As New frmPosConfigureReceipt() With {.ReceiptName = "Sale Receipt"}
                frmConfigure.Show()
                ClickAnsweringDialogs(frmConfigure, Sub() frmConfigure.butExportImage.PerformClick(), strFile)
            End Using
            Using imgReceipt As Image = Image.FromFile(strFile)
                ' The file's format is checked by the decoder's format GUID, not by its extension.
                Assert.Equal(Imaging.ImageFormat.Png.Guid, imgReceipt.RawFormat.Guid)
                ' Integer division: the preview image must be taller than a quarter of its width.
                Assert.True(imgReceipt.Height > imgReceipt.Width \ 4)
            End Using
        Finally
            IO.File.Delete(strFile)
        End Try
    End Sub

    <Fact>
    Public Sub UpgradeAcross2910CopiesTheSaleReceiptTemplateWithItsOptionsOnce()
        ' The upgrade routine is private and shared, so it is reached by reflection and called
        ' with no instance.
        Dim miUpgrade = GetType(PlantControlSystemManager.DatabaseUpgrade).GetMethod("PerformDataUpgradePCS", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        Using cn As New SqlConnection(Connection.PcsConnectionString)
            cn.Open()
            For Each astrVersions In {({"2.9.1.0", "3.0.0.0"}), ({"2.9.0.0", "2.9.1.0"}), ({"2.8.0.0", "3.0.0.0"})}
                Using stTransaction As SqlTransaction = cn.BeginTransaction()
                    miUpgrade.Invoke(Nothing, {cn, stTransaction, New List(Of String), New Version(astrVersions(0)), New Version(astrVersions(1))})
                    stTransaction.Commit()
                End Using
            Next
        End Using

        Dim dtReceipts = clsDbPosReceipts.GetDataTableSort("ReceiptSortOrder ASC")
        ' Sorted by sort order, the two seeded receipts keep their places and the two copies
        ' follow them.
        Assert.Equal({"Sale Receipt", "Safe Drop", "Sale Receipt 2", "Serial Receipt"}, dtReceipts.Select(Function(r) r.ReceiptName))
        ' Both copies carry the Sale Receipt template.
        Assert.Equal({TEMPLATE, TEMPLATE}, dtReceipts.Skip(2).Select(Function(r) r.ReceiptXslt))
        ' Serial Receipt gets copies of both options seeded for Sale Receipt.
        Assert.Equal(2, clsDbPosReceiptOptions.GetDataTable(New SqlParameter("@ReceiptName", "Serial Receipt")).Rows.Count)
    End Sub

    <Fact>
    Public Sub TemplateTextIsAlignedAndCutToItsWidth()
        Dim xteText As New clsXsltTextExtensions(20, 3)
        ' Left alignment pads on the right to the given width.
        Assert.Equal("ab  ", xteText.FixAlignText("ab", 4, Enums.TextAlignment.Left))
        ' Text longer than the width keeps its last four characters when right-aligned.
        Assert.Equal("cdef", xteText.FixAlignText("abcdef", 4, Enums.TextAlignment.Right))
        ' Centring "abc" in 10 puts three spaces before it and four after it.
        Assert.Equal("   abc    ", xteText.FixAlignText("abc", 10, Enums.TextAlignment.Centre))
        ' An alignment value of 9 gives nothing but spaces, still four of them.
        Assert.Equal("    ", xteText.FixAlignText("abc", 4, 9))
        ' At width 20 the right-hand "$12.50" (6 characters) and one space leave 13 characters, so
        ' the label is cut to "Total includi".
        Assert.Equal("Total includi $12.50", xteText.LeftRightAlignText("Total including GST", "$12.50"))
    End Sub

    <Fact>
    Public Sub BlockTextWrapsByWordsAndCutsAWordTooLong()
        ' At width 10 "the quick" (9 characters) fits, but adding " brown" would reach 15, so
        ' "brown" starts a new line; every line ends with vbCr.
        Assert.Equal("the quick" & vbCr & "brown fox" & vbCr, New clsXsltTextExtensions(10, 3).DisplayBlockText("the quick brown fox"))
        ' A word wider than the line is cut to the width ("ABCDE") and its remaining "FGH" is
        ' dropped rather than wrapped.
        Assert.Equal("ABCDE" & vbCr & "xy" & vbCr, New clsXsltTextExtensions(5, 3).DisplayBlockText("ABCDEFGH xy"))
    End Sub

    <Fact>
    Public Sub IndentedBlockTextWrapsWithinTheWidth()
        ' With width 6 and indent 2, "  ab cd" would take 7 characters, so each word gets its own
        ' indented line.
        Assert.Equal("  ab" & vbCr & "  cd" & vbCr & "  ef" & vbCr, New clsXsltTextExtensions(6, 3).DisplayBlockTextIndented("ab cd ef", 2))
    End Sub

End Class

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms.Design
Imports Infragistics.Win.UltraWinToolbars

''' <summary>Maintenance > Point of Sale > Product Menu (frmPosProductMenu) on the SQL Server stand-in.</summary>
Public Class ProductMenuTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>
    ''' Each test class instance repoints the shared connection profile at the fixture's PCS and
    ''' RALBETO databases, creates the four tables the menu screen touches and empties the menu
    ''' table, so every test starts with no stored entries and the single-row and empty assertions
    ''' below hold.
    ''' </summary>
    Public Sub New(ByVal server As SqlServerFixture)
        modGlobals.Connection = New clsConnectionProfile("Test", server.ConnectionString("PCS"), server.ConnectionString("RALBETO"))
        SchemaTables.CreateTables(Connection.PcsConnectionString, "PCS", "PosProductMenu", "Product", "ProductSuppliers", "Supplier")
        Using cn As New SqlConnection(Connection.PcsConnectionString)
            cn.Open()
            SchemaTables.Execute(cn, "DELETE FROM [PosProductMenu]")
        End Using
    End Sub

    ''' <summary>
    ''' Maps a zero-based cell index to the control named "abButton" plus index+1 (index 7 finds
    ''' "abButton8"), searching all nested containers and taking the first match; an index with no
    ''' such control throws.
    ''' </summary>
    Private Shared Function Cell(ByVal frmMenu As frmPosProductMenu, ByVal intIndex As Integer) As Control
        Return frmMenu.Controls.Find("abButton" & (intIndex + 1), True)(0)
    End Function

    ''' <summary>Clicks (OnClick) or double-clicks (OnDoubleClick) a cell.</summary>
    Private Shared Sub Raise(ByVal frmMenu As frmPosProductMenu, ByVal intIndex As Integer, ByVal strOn As String)
        ' Calls Control's protected OnClick or OnDoubleClick through reflection on the cell, so
        ' the form's handlers run as for a real click without any mouse input; strOn must name one
        ' of those protected methods.
        GetType(Control).GetMethod(strOn, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Cell(frmMenu, intIndex), {EventArgs.Empty})
    End Sub

    Private Shared Sub ClickTool(ByVal frmMenu As frmPosProductMenu, ByVal strKey As String)
        ' Fires the toolbar tool's click handler by key; the key must exist in the toolbar manager
        ' and be a ButtonTool, or the cast fails.
        CType(frmMenu.utmManager.Tools(strKey), ButtonTool).PerformClick()
    End Sub

    ''' <summary>Sets a property of the selected entry as the property grid does.</summary>
    Private Shared Sub SetProperty(ByVal frmMenu As frmPosProductMenu, ByVal strName As String, ByVal objValue As Object)
        ' Works on whatever the grid currently shows, so a cell must have been selected first.
        Dim objEntry As Object = frmMenu.pgProperties.SelectedObject
        ' Goes through the entry's PropertyDescriptor rather than the entry's type, so any custom
        ' descriptors the grid would honour also apply; an unknown property name yields Nothing
        ' here and the call throws.
        TypeDescriptor.GetProperties(objEntry)(strName).SetValue(objEntry, objValue)
    End Sub

    Private Shared Function NewEntry(ByVal frmMenu As frmPosProductMenu, ByVal intIndex As Integer, ByVal strText As String) As Object
        ' The double-click must come first: it is what puts the new entry into the grid, and
        ' SetProperty and the returned object both read the grid's selection.
        Raise(frmMenu, intIndex, "OnDoubleClick")
        SetProperty(frmMenu, "Text", strText)
        Return frmMenu.pgProperties.SelectedObject
    End Function

    Private Shared Function StoredRows() As clsDbPosProductMenu.clsDtPosProductMenu
        ' Reads the table from the database on every call, so assertions see only what Save
        ' actually wrote.
        Return clsDbPosProductMenu.GetDataTable()
    End Function

    <Fact>
    Public Sub DoubleClickedEmptyCellBecomesEntryThatSaveStoresAndTheScreenShowsAgain()
        Using frmMenu As New frmPosProductMenu()
            frmMenu.Show()
            NewEntry(frmMenu, 7, "Lamb")
            SetProperty(frmMenu, "ProductBarcode", "0184")
            ' The form is disposed after Save, so the second form below can only show the entry by
            ' reading it back from the database.
            ClickTool(frmMenu, "Save")
        End Using

        Dim drRow As clsDbPosProductMenu.clsDrPosProductMenu = StoredRows().Single()
        ' Cell index 7 is stored as X position 1, Y position 1 on page 0.
        Assert.Equal({1, 1, 0}, {drRow.ProductMenuXPos, drRow.ProductMenuYPos, drRow.ProductMenuPage})
        Assert.Equal("0184", drRow.ProductMenuProductCode)
        Using frmMenu As New frmPosProductMenu()
            frmMenu.Show()
            Assert.Equal("Lamb", Cell(frmMenu, 7).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ReloadDropsWhatWasNotSaved()
        Using frmMenu As New frmPosProductMenu()
            frmMenu.Show()
            NewEntry(frmMenu, 0, "Beef")
            ' Reload runs before the form closes; the empty table checked after disposal also
            ' shows that closing the form does not save the discarded entry.
            ClickTool(frmMenu, "Reload")
            Assert.Equal("", Cell(frmMenu, 0).Text)
        End Using
        Assert.Empty(StoredRows().Rows)
    End Sub

    <Fact>
    Public Sub DoubleClickedEntryOpensItsSubMenuAndNavUpComesBack()
        Using frmMenu As New frmPosProductMenu()
            frmMenu.Show()
            Dim objMeat As Object = NewEntry(frmMenu, 0, "Meat")
            ' A double-click on a cell that already holds an entry opens its sub-menu instead of
            ' creating a new entry, which is why cell 0 reads empty on the next assertion.
            Raise(frmMenu, 0, "OnDoubleClick")
            Assert.Equal("Path: \ Meat", frmMenu.lblPath.Text)
            Assert.Equal("", Cell(frmMenu, 0).Text)
            NewEntry(frmMenu, 0, "Cutlets")
            ClickTool(frmMenu, "Nav. Up")
            Assert.Equal("Path: \ ", frmMenu.lblPath.Text)
            Assert.Equal("Meat", Cell(frmMenu, 0).Text)
            ClickTool(frmMenu, "Save")

            Dim drChild = StoredRows().Cast(Of clsDbPosProductMenu.clsDrPosProductMenu).Single(Function(r) r.ProductMenuText = "Cutlets")
            ' The entry type is only reached as Object here, so its Identifier is read through
            ' TypeDescriptor; the stored child row must point to it as its parent.
            Assert.Equal(TypeDescriptor.GetProperties(objMeat)("Identifier").GetValue(objMeat), drChild.ProductMenuParentGuid)
        End Using
    End Sub

    <Fact>
    Public Sub EntryDraggedOntoAnotherSwapsPlacesWithIt()
        Using frmMenu As New frmPosProductMenu()
            frmMenu.Show()
            NewEntry(frmMenu, 0, "Lamb")
            NewEntry(frmMenu, 1, "Pork")
            Dim dseStart As New Valtatia.Controls.DragStartEventArgs()
            ' Calls the form's private drag handlers directly: DragStart on cell 0 fills
            ' dseStart.Data, and that same data is handed to DataDropped on cell 1, so the two
            ' cells trade entries.
            GetType(frmPosProductMenu).GetMethod("abButton_DragStart", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frmMenu, {Cell(frmMenu, 0), dseStart})
            GetType(frmPosProductMenu).GetMethod("abButton_DataDropped", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frmMenu, {Cell(frmMenu, 1), New Valtatia.Controls.DataDroppedEventArgs(dseStart.Data)})
            Assert.Equal({"Pork", "Lamb"}, {Cell(frmMenu, 0).Text, Cell(frmMenu, 1).Text})
        End Using
    End Sub

    <Fact>
    Public Sub DeletedEntryGoesWithItsSubMenuOnSave()
        Using frmMenu As New frmPosProductMenu()
            frmMenu.Show()
            NewEntry(frmMenu, 0, "Meat")
            Raise(frmMenu, 0, "OnDoubleClick")
            NewEntry(frmMenu, 3, "Cutlets")
            ClickTool(frmMenu, "Nav. Up")
            ClickTool(frmMenu, "Save")
            ' One row for the parent and one for its child confirms both were stored before the
            ' delete.
            Assert.Equal(2, StoredRows().Rows.Count)

            ' A single click selects the entry without opening its sub-menu, which is what Delete
            ' acts on.
            Raise(frmMenu, 0, "OnClick")
            ClickTool(frmMenu, "Delete")
            Assert.Equal("", Cell(frmMenu, 0).Text)
            ClickTool(frmMenu, "Save")
        End Using
        ' Both rows are gone after Save, so deleting the parent also removed the child entry
        ' stored under it.
        Assert.Empty(StoredRows().Rows)
    End Sub

    <Fact>
    Public Sub PagesHoldTheirOwnEntriesAndShowAllOffHidesEmptyCells()
        Using frmMenu As New frmPosProductMenu()
            frmMenu.Show()
            NewEntry(frmMenu, 0, "Lamb")
            ClickTool(frmMenu, "Next Page")
            Assert.Equal("", Cell(frmMenu, 0).Text)
            ClickTool(frmMenu, "Prev Page")
            ' The second Prev Page click still leaves Lamb's page in view, as the next assertion
            ' shows.
            ClickTool(frmMenu, "Prev Page")
            Assert.Equal("Lamb", Cell(frmMenu, 0).Text)

            ' Show All is a StateButtonTool, so this click flips its state; afterwards the filled
            ' cell stays visible and the empty one is hidden.
            CType(frmMenu.utmManager.Tools("Show All"), StateButtonTool).PerformClick()
            Assert.True(Cell(frmMenu, 0).Visible)
            Assert.False(Cell(frmMenu, 1).Visible)
        End Using
    End Sub

    <Fact>
    Public Sub WidthOutsideOneToSixIsRefused()
        Using frmMenu As New frmPosProductMenu()
            frmMenu.Show()
            NewEntry(frmMenu, 0, "Lamb")
            Dim pdWidth As PropertyDescriptor = TypeDescriptor.GetProperties(frmMenu.pgProperties.SelectedObject)("Width")
            ' The converter returns the parsed Integer, so 6 is accepted as the largest width.
            Assert.Equal(6, pdWidth.Converter.ConvertFromString("6"))
            ' One over the limit fails in the converter itself, before any value reaches the
            ' entry.
            Dim exTooWide = Assert.Throws(Of FormatException)(Sub() pdWidth.Converter.ConvertFromString("7"))
            Assert.Equal("Value must be a positive integer value no larger than 6.", exTooWide.Message)
        End Using
    End Sub

    ''' <summary>Shows the selector as the property grid would, then picks a row (or cancels).</summary>
    Private Class SelectorService
        Implements IServiceProvider, IWindowsFormsEditorService

        ''' <summary>
        ''' Row of the selector grid to pick; any negative value makes ShowDialog report Cancel.
        ''' </summary>
        Public intPickRow As Integer = -1
        ''' <summary>
        ''' Records the code the editor handed to the selector before it was shown.
        ''' </summary>
        Public strPreselected As String

        Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
            ' Only requests for the editor service are answered, with this object; every other
            ' service type gets Nothing.
            Return If(serviceType Is GetType(IWindowsFormsEditorService), Me, Nothing)
        End Function

        Public Function ShowDialog(ByVal dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
            Dim frmSelector As frmProductSelector = CType(dialog, frmProductSelector)
            ' Shows the selector non-modally, so the test can read it and pick a row without
            ' blocking on a dialog loop.
            frmSelector.Show()
            strPreselected = frmSelector.ProductPlu
            If intPickRow < 0 Then Return DialogResult.Cancel
            ' The product list is found by its control name and the pick is made by moving the
            ' current cell onto the wanted row.
            Dim dgvProducts As DataGridView = CType(frmSelector.Controls.Find("dgvSale", True)(0), DataGridView)
            dgvProducts.CurrentCell = dgvProducts.Rows(intPickRow).Cells(0)
            Return DialogResult.OK
        End Function

        Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
        End Sub

        Public Sub DropDownControl(ByVal control As Control) Implements IWindowsFormsEditorService.DropDownControl
        End Sub
    End Class

    <Fact>
    Public Sub ProductCodeEditorOpensSelectorOnTheCodeAndTakesThePickedOne()
        Using cn As New SqlConnection(Connection.PcsConnectionString)
            cn.Open()
            SchemaTables.Execute(cn, "DELETE FROM [Product]")
        End Using
        ' The EAN barcode is built from the code, so "0184" gets 9310075000000 + 184 =
        ' 9310075000184.
        For Each strCode As String In {"0184", "0182"}
            SchemaTables.InsertRow(Connection.PcsConnectionString, New clsDsProduct().Product, "fldProductCode", strCode, "fldProductEANBarcode", 9310075000000L + CLng(strCode), "fldProductDescription", "Product " & strCode, "fldProductWeightBase", False, "fldProductPrice", 9.5D, "fldProductTax", True)
        Next
        ' Clears the product cache so the selector reads the two rows just inserted.
        ProductCache.ClearCache()

        Dim sspPick As New SelectorService() With {.intPickRow = 0}
        ' Row 0 of the selector holds "0184", so picking it replaces the passed-in "0182"; the
        ' selector was also opened with "0182" already set as its code.
        Assert.Equal("0184", New ProductCodePropertyEditor().EditValue(Nothing, sspPick, "0182"))
        Assert.Equal("0182", sspPick.strPreselected)
        ' A fresh service keeps intPickRow at -1, so the dialog is cancelled and the editor hands
        ' back the value it was given unchanged.
        Assert.Equal("0182", New ProductCodePropertyEditor().EditValue(Nothing, New SelectorService(), "0182"))
    End Sub

End Class

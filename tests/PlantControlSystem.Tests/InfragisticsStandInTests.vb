Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree

''' <summary>
''' The controls stand-in (stubs/Infragistics) as the screens use it: a form built the way 006's designers
''' build theirs, with handlers like the screens'. frmMain does not compile yet, so the form is made here.
''' </summary>
Public Class InfragisticsStandInTests

    Private Class ScreenForm
        Inherits Form
        Friend WithEvents ugData As New UltraGrid
        Friend WithEvents utmManager As New UltraToolbarsManager
        Friend WithEvents utMenu As New UltraTree
        Friend ReadOnly Events As New List(Of String)

        Public Sub New()
            Dim band As New UltraGridBand("Band 0", -1)
            Dim colID As New UltraGridColumn("ID")
            colID.Hidden = True
            Dim colName As New UltraGridColumn("Name")
            colName.Header.Caption = "Customer"
            band.Columns.AddRange(New Object() {colID, colName})
            ugData.DisplayLayout.BandsSerializer.Add(band)
            ugData.Dock = DockStyle.Fill

            Dim tab As New RibbonTab("Data")
            Dim grp As New RibbonGroup("Edit")
            grp.Tools.AddRange(New ToolBase() {New ButtonTool("Refresh"), New ButtonTool("Delete")})
            tab.Groups.AddRange(New RibbonGroup() {grp})
            utmManager.Ribbon.NonInheritedRibbonTabs.AddRange(New RibbonTab() {tab})
            Dim btnRefresh As New ButtonTool("Refresh")
            btnRefresh.SharedPropsInternal.Caption = "Refresh"
            Dim btnDelete As New ButtonTool("Delete")
            btnDelete.SharedPropsInternal.Caption = "Delete"
            utmManager.Tools.AddRange(New ToolBase() {btnRefresh, btnDelete})
            utmManager.DockWithinContainer = Me
            Dim dockTop As New UltraToolbarsDockArea With {.DockedPosition = DockedPosition.Top, .ToolbarsManager = utmManager}

            Dim category As New UltraTreeNode With {.Text = "Point of Sale"}
            category.Nodes.AddRange(New UltraTreeNode() {New UltraTreeNode With {.Key = "POSGiftCards", .Text = "Gift Cards"}})
            utMenu.Nodes.AddRange(New UltraTreeNode() {category})
            utMenu.Dock = DockStyle.Left

            Controls.Add(ugData)
            Controls.Add(utMenu)
            Controls.Add(dockTop)
        End Sub

        Private Sub ugData_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugData.InitializeLayout
            Events.Add("InitializeLayout")
            Call New clsGridDisplaySettings(New String() {"Name", "Extra"}).ApplyOrder(ugData)
        End Sub

        Private Sub ugData_AfterRowActivate(sender As Object, e As EventArgs) Handles ugData.AfterRowActivate
            Events.Add("AfterRowActivate " & CStr(ugData.ActiveRow.Cells("Name").Value))
        End Sub

        Private Sub ugData_AfterSelectChange(sender As Object, e As AfterSelectChangeEventArgs) Handles ugData.AfterSelectChange
            Events.Add("AfterSelectChange " & ugData.Selected.Rows.Count)
        End Sub

        Private Sub utmManager_ToolClick(sender As Object, e As ToolClickEventArgs) Handles utmManager.ToolClick
            Events.Add("ToolClick " & e.Tool.Key)
        End Sub

        ' As frmMain: a node without a key hands the selection to its first keyed child.
        Private Sub utMenu_AfterSelect(sender As Object, e As SelectEventArgs) Handles utMenu.AfterSelect
            Events.Add("AfterSelect " & e.NewSelections(0).Key)
            If String.IsNullOrEmpty(e.NewSelections(0).Key) Then DirectCast(e.NewSelections(0).Nodes(0), UltraTreeNode).Selected = True
        End Sub
    End Class

    Private Shared Function Customers() As DataTable
        Dim dt As New DataTable("Customer")
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        dt.Columns.Add("Extra", GetType(String))
        dt.Rows.Add(1, "Ann", "a")
        dt.Rows.Add(2, "Bob", "b")
        dt.Rows.Add(3, "Cy", "c")
        Return dt
    End Function

    Private Shared Function FindButton(frm As Form, caption As String) As ToolStripButton
        Return frm.Controls.OfType(Of UltraToolbarsDockArea).Single().Controls.OfType(Of ToolStrip)() _
                  .SelectMany(Function(ts) ts.Items.OfType(Of ToolStripButton)()).Single(Function(b) b.Text = caption)
    End Function

    <Fact>
    Public Sub GridShowsBoundRowsAndReportsSelectionAndActiveRow()
        Using frm As New ScreenForm
            frm.Show()
            Dim dt = Customers()
            frm.ugData.SetDataBinding(dt, Nothing, True)

            Dim cols = frm.ugData.DisplayLayout.Bands(0).Columns
            Assert.Equal(3, frm.ugData.Rows.Count)
            Assert.Equal("Customer", cols("Name").Header.Caption)
            Assert.True(cols("ID").Hidden)
            ' A data column the designer lacks is hidden by SetDataBinding, then shown by the saved order.
            Assert.False(cols("Extra").Hidden)
            Assert.True(cols("Extra").Header.VisiblePosition > cols("Name").Header.VisiblePosition)
            Assert.Equal("InitializeLayout", frm.Events(0))

            frm.Events.Clear()
            frm.ugData.Selected.Rows.Clear()
            frm.ugData.Selected.Rows.Add(frm.ugData.Rows(2))
            frm.ugData.Rows(2).Activated = True
            Assert.Equal(1, frm.ugData.Selected.Rows.Count)
            Assert.Contains("AfterRowActivate Cy", frm.Events)
            Assert.Contains("AfterSelectChange 1", frm.Events)
            Assert.Same(dt.Rows(2), DirectCast(frm.ugData.ActiveRow.ListObject, DataRowView).Row)

            frm.ugData.ActiveRow.Cells("Name").Value = "Cyd"
            Assert.Equal("Cyd", dt.Rows(2)("Name"))
        End Using
    End Sub

    <Fact>
    Public Sub RibbonButtonClickRaisesToolClickUnlessDisabled()
        Using frm As New ScreenForm
            frm.Show()
            frm.utmManager.Tools("Delete").SharedProps.Enabled = False
            FindButton(frm, "Refresh").PerformClick()
            FindButton(frm, "Delete").PerformClick()
            Assert.Equal({"ToolClick Refresh"}, frm.Events.Where(Function(s) s.StartsWith("ToolClick")).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub TreeSelectionRaisesAfterSelectWithTheNewNode()
        Using frm As New ScreenForm
            frm.Show()
            DirectCast(frm.utMenu.Nodes(0), UltraTreeNode).Selected = True
            Assert.Equal({"AfterSelect ", "AfterSelect POSGiftCards"}, frm.Events.Where(Function(s) s.StartsWith("AfterSelect ")).ToArray())
            Assert.Equal("POSGiftCards", frm.utMenu.SelectedNodes(0).Key)
        End Using
    End Sub

End Class

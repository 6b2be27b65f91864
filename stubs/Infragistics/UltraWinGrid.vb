' Stand-in for the vendor's data grid (namespace Infragistics.Win.UltraWinGrid): UltraGrid built on a
' DataGridView inside a plain Control (so it shares the form's BindingContext). It binds to a DataTable, DataView, DataSet or list, shows the band's
' columns as the designer and the screens set them, lets the user select, activate and edit rows, and raises
' the grid events that 006's screens handle.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win

Namespace Global.Infragistics.Win.UltraWinGrid

    Public Enum AllowAddNew
        [Default] = 0
        Yes
        No
    End Enum

    Public Enum SelectType
        [Default] = 0
        None
        [Single]
        Extended
    End Enum

    Public Enum ScrollStyle
        [Default] = 0
        Immediate
    End Enum

    Public Enum ScrollBounds
        [Default] = 0
        ScrollToLastItem
        ScrollToFill
    End Enum

    Public Enum CellClickAction
        [Default] = 0
        RowSelect
        EditAndSelectText
        Edit
    End Enum

    Public Enum HeaderClickAction
        [Default] = 0
        SortMulti
        SortSingle
    End Enum

    Public Enum RowSelectorHeaderStyle
        [Default] = 0
        ColumnChooserButton
        ColumnChooserButtonFixedSize
    End Enum

    Public Enum AutoFitStyle
        None = 0
        ExtendLastColumn
    End Enum

    Public Enum Nullable
        Automatic = 0
        Disallow
    End Enum

    Public Enum Activation
        AllowEdit = 0
        ActivateOnly
        NoEdit
        Disabled
    End Enum

    Public Enum ExcludeFromColumnChooser
        [Default] = 0
        [True]
        [False]
    End Enum

    Public Enum MultipleBandSupport
        [Default] = 0
        DisplayColumnsFromAllBands
    End Enum

    Public Enum ColumnChooserStyle
        [Default] = 0
        AllColumnsWithCheckBoxes
    End Enum

#Region " Layout "

    ''' <summary>Defaults for the band's rows and cells: what the user may do, and the look.</summary>
    Public Class UltraGridOverride
        ''' <summary>
        ''' Only AllowUpdate, CellClickAction, SelectTypeRow, AllowDelete, RowSelectors,
        ''' DefaultRowHeight and RowSelectorHeaderStyle are ever read, by ApplyOverride,
        ''' BuildColumns and Grid_MouseClick. The other settings here, every appearance among them,
        ''' are stored and ignored. So no group-by, row filtering, no-rows message, header click
        ''' setting or styled look takes effect, unlike in the vendor's grid.
        ''' </summary>
        Public Property AllowAddNew As AllowAddNew
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowUpdate As DefaultableBoolean
        Public Property AllowGroupBy As DefaultableBoolean
        Public Property AllowRowFiltering As DefaultableBoolean
        Public Property CellClickAction As CellClickAction
        Public Property SelectTypeRow As SelectType
        Public Property SelectTypeCell As SelectType
        Public Property RowSelectors As DefaultableBoolean
        Public Property RowSelectorHeaderStyle As RowSelectorHeaderStyle
        Public Property HeaderClickAction As HeaderClickAction
        Public Property DefaultRowHeight As Integer
        Public Property NoRowsInDataSourceMessageEnabled As DefaultableBoolean
        Public Property NoRowsInDataSourceMessageText As String
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CellPadding As Integer
        Public Property HeaderStyle As HeaderStyle
        Public Property ActiveCellAppearance As Appearance
        Public Property ActiveRowAppearance As Appearance
        Public Property CardAreaAppearance As Appearance
        Public Property CellAppearance As Appearance
        Public Property GroupByRowAppearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property RowAppearance As Appearance
        Public Property TemplateAddRowAppearance As Appearance
    End Class

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property BandLabelAppearance As Appearance
        Public Property PromptAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
    End Class

    ''' <summary>The grid's layout: its bands, value lists, overrides and look.</summary>
    Public Class UltraGridLayout
        Private ReadOnly m_Grid As UltraGrid
        Private ReadOnly m_Bands As New BandsCollection
        Private ReadOnly m_ValueLists As New ValueListsCollection
        Private ReadOnly m_Override As New UltraGridOverride
        Private ReadOnly m_GroupByBox As New GroupByBox
        Private ReadOnly m_UIElement As GridUIElement

        Friend Sub New(grid As UltraGrid)
            m_Grid = grid
            m_UIElement = New GridUIElement(grid)
        End Sub

        Public ReadOnly Property Grid As UltraGrid
            Get
                Return m_Grid
            End Get
        End Property

        Public ReadOnly Property Bands As BandsCollection
            Get
                Return m_Bands
            End Get
        End Property

        ''' <summary>The designer adds its bands through this.</summary>
        Public ReadOnly Property BandsSerializer As BandsCollection
            Get
                Return m_Bands
            End Get
        End Property

        Public ReadOnly Property ValueLists As ValueListsCollection
            Get
                Return m_ValueLists
            End Get
        End Property

        Public ReadOnly Property Override As UltraGridOverride
            Get
                Return m_Override
            End Get
        End Property

        Public ReadOnly Property GroupByBox As GroupByBox
            Get
                Return m_GroupByBox
            End Get
        End Property

        Public ReadOnly Property UIElement As ControlUIElementBase
            Get
                Return m_UIElement
            End Get
        End Property

        ''' <summary>
        ''' Of these, only AutoFitStyle is read, once, when BuildColumns makes the columns, and only
        ''' ExtendLastColumn acts on it; the rest are stored and ignored where the vendor's layout
        ''' applies them.
        ''' </summary>
        Public Property Appearance As Appearance
        Public Property AutoFitStyle As AutoFitStyle
        Public Property BorderStyle As UIElementBorderStyle
        Public Property CaptionVisible As DefaultableBoolean
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
    End Class

    ''' <summary>Hit test over the grid: the element under a point carries the row there.</summary>
    Friend Class GridUIElement
        Inherits ControlUIElementBase
        Private ReadOnly m_Grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            m_Grid = grid
        End Sub

        Public Overrides Function ElementFromPoint(point As Point) As UIElement
            Return New UIElement(m_Grid.RowFromPoint(point))
        End Function
    End Class

    Public Class BandsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraGridBand)

        Default Public Overloads ReadOnly Property Item(key As String) As UltraGridBand
            Get
                For Each band In Me
                    If String.Equals(band.Key, key, StringComparison.OrdinalIgnoreCase) Then Return band
                Next
                Throw New ArgumentException("Key not found: " & key)
            End Get
        End Property
    End Class

    ''' <summary>One level of rows and its columns.</summary>
    Public Class UltraGridBand
        Private ReadOnly m_Columns As New ColumnsCollection

        ''' <summary>
        ''' parentIndex is ignored, and only Bands(0) is ever bound and shown, so a band given a
        ''' parent index never shows child rows as it would in the vendor's grid.
        ''' </summary>
        Public Sub New(key As String, parentIndex As Integer)
            Me.Key = key
        End Sub

        Public Property Key As String

        Public ReadOnly Property Columns As ColumnsCollection
            Get
                Return m_Columns
            End Get
        End Property
    End Class

    Public Class ColumnsCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, UltraGridColumn)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Protected Overrides Function GetKeyForItem(item As UltraGridColumn) As String
            Return item.Key
        End Function

        Public Sub AddRange(columns As Object())
            For Each col As UltraGridColumn In columns
                Add(col)
            Next
        End Sub

        Public Function Exists(key As String) As Boolean
            Return Contains(key)
        End Function

        Public Shadows Function GetEnumerator() As ColumnEnumerator
            Return New ColumnEnumerator(Me)
        End Function
    End Class

    Public Class ColumnEnumerator
        Implements IEnumerator
        Private ReadOnly m_Columns As ColumnsCollection
        Private m_Index As Integer = -1

        Friend Sub New(columns As ColumnsCollection)
            m_Columns = columns
        End Sub

        Public ReadOnly Property Current As UltraGridColumn
            Get
                Return m_Columns(m_Index)
            End Get
        End Property

        Private ReadOnly Property CurrentObject As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            m_Index += 1
            Return m_Index < m_Columns.Count
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            m_Index = -1
        End Sub
    End Class

    ''' <summary>A column's header: caption and place among the columns.</summary>
    Public Class ColumnHeader
        Private ReadOnly m_Column As UltraGridColumn
        Private m_Caption As String
        Private m_VisiblePosition As Integer

        Friend Sub New(column As UltraGridColumn)
            m_Column = column
        End Sub

        Public Property Caption As String
            Get
                Return If(m_Caption, m_Column.Key)
            End Get
            Set(value As String)
                m_Caption = value
                If m_Column.GridColumn IsNot Nothing Then m_Column.GridColumn.HeaderText = Caption
            End Set
        End Property

        Public Property VisiblePosition As Integer
            Get
                If m_Column.GridColumn IsNot Nothing AndAlso m_Column.GridColumn.DataGridView IsNot Nothing Then Return m_Column.GridColumn.DisplayIndex
                Return m_VisiblePosition
            End Get
            Set(value As Integer)
                m_VisiblePosition = value
                Dim dgc = m_Column.GridColumn
                If dgc IsNot Nothing AndAlso dgc.DataGridView IsNot Nothing Then dgc.DisplayIndex = Math.Max(0, Math.Min(value, dgc.DataGridView.Columns.Count - 1))
            End Set
        End Property

        Public Sub SetVisiblePosition(position As Integer, fixedHeader As Boolean)
            VisiblePosition = position
        End Sub
    End Class

    ''' <summary>A column of the band; once the grid shows it, its settings go to the shown column.</summary>
    Public Class UltraGridColumn
        Private ReadOnly m_Header As ColumnHeader
        Private m_Hidden As Boolean
        Private m_Width As Integer
        Private m_Format As String
        Friend GridColumn As DataGridViewColumn
        Friend IsBound As Boolean

        Public Sub New(key As String)
            Me.Key = key
            m_Header = New ColumnHeader(Me)
        End Sub

        Public ReadOnly Property Key As String

        Public ReadOnly Property Header As ColumnHeader
            Get
                Return m_Header
            End Get
        End Property

        Public Property DataType As Type = GetType(String)

        Public Property Hidden As Boolean
            Get
                If GridColumn IsNot Nothing Then Return Not GridColumn.Visible
                Return m_Hidden
            End Get
            Set(value As Boolean)
                m_Hidden = value
                If GridColumn IsNot Nothing Then GridColumn.Visible = Not value
            End Set
        End Property

        Public Property Width As Integer
            Get
                If GridColumn IsNot Nothing Then Return GridColumn.Width
                Return m_Width
            End Get
            Set(value As Integer)
                m_Width = value
                If GridColumn IsNot Nothing AndAlso value > 0 Then GridColumn.Width = value
            End Set
        End Property

        Public Property Format As String
            Get
                Return m_Format
            End Get
            Set(value As String)
                m_Format = value
                If GridColumn IsNot Nothing Then GridColumn.DefaultCellStyle.Format = value
            End Set
        End Property

        ''' <summary>
        ''' Editor, CellActivation and MinWidth are read only when BuildColumns makes the shown
        ''' column, so set after binding they change nothing until the next SetDataBinding, whereas
        ''' the vendor's grid applies them at once; CellAppearance is never read, so cells keep the
        ''' plain look.
        ''' </summary>
        Public Property ValueList As ValueList
        Public Property Editor As Object
        Public Property CellActivation As Activation
        Public Property NullText As String
        Public Property Nullable As Nullable
        Public Property MinLength As Integer
        Public Property MinWidth As Integer
        Public Property ExcludeFromColumnChooser As ExcludeFromColumnChooser
        Public Property CellAppearance As Appearance
    End Class

#End Region

#Region " Rows and cells "

    ''' <summary>A row of the grid over one item of the data source.</summary>
    Public Class UltraGridRow
        Friend ReadOnly Grid As UltraGrid
        Friend ReadOnly GridRow As DataGridViewRow
        Private ReadOnly m_Cells As CellsCollection

        Friend Sub New(grid As UltraGrid, gridRow As DataGridViewRow)
            Me.Grid = grid
            Me.GridRow = gridRow
            m_Cells = New CellsCollection(Me)
        End Sub

        Public ReadOnly Property Cells As CellsCollection
            Get
                Return m_Cells
            End Get
        End Property

        Public ReadOnly Property ListObject As Object
            Get
                Return GridRow.DataBoundItem
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return GridRow.Index
            End Get
        End Property

        Public Overridable ReadOnly Property IsDataRow As Boolean
            Get
                Return Not GridRow.IsNewRow
            End Get
        End Property

        Public Property Selected As Boolean
            Get
                Return GridRow.Selected
            End Get
            Set(value As Boolean)
                If value AndAlso Not GridRow.DataGridView.MultiSelect Then GridRow.DataGridView.ClearSelection()
                GridRow.Selected = value
            End Set
        End Property

        Public Property Activated As Boolean
            Get
                Return GridRow.DataGridView.CurrentRow Is GridRow
            End Get
            Set(value As Boolean)
                If value Then
                    Grid.ActiveRow = Me
                ElseIf Activated Then
                    Grid.ActiveRow = Nothing
                End If
            End Set
        End Property

        Public Property Hidden As Boolean
            Get
                Return Not GridRow.Visible
            End Get
            Set(value As Boolean)
                Grid.SetRowHidden(GridRow, value)
            End Set
        End Property
    End Class

    ''' <summary>The row that shows the no-data message; the stand-in shows none, so no row is of this type.</summary>
    Public Class UltraGridEmptyMessageRow
        Inherits UltraGridRow

        Private Sub New()
            MyBase.New(Nothing, Nothing)
        End Sub
    End Class

    ''' <summary>One value of a row, read from and written to the bound item.</summary>
    Public Class UltraGridCell
        Private ReadOnly m_Row As UltraGridRow
        Private ReadOnly m_Key As String

        Friend Sub New(row As UltraGridRow, key As String)
            m_Row = row
            m_Key = key
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return m_Row
            End Get
        End Property

        Public Property Value As Object
            Get
                Dim item = m_Row.ListObject
                If item Is Nothing Then Return Nothing
                Dim drv = TryCast(item, DataRowView)
                If drv IsNot Nothing Then Return drv(m_Key)
                Return Descriptor(item).GetValue(item)
            End Get
            Set(value As Object)
                Dim item = m_Row.ListObject
                Dim drv = TryCast(item, DataRowView)
                If drv IsNot Nothing Then
                    drv.Row(m_Key) = If(value, DBNull.Value)
                ElseIf item IsNot Nothing Then
                    Descriptor(item).SetValue(item, value)
                End If
                m_Row.GridRow.DataGridView.InvalidateRow(m_Row.Index)
            End Set
        End Property

        Public ReadOnly Property Text As String
            Get
                Dim v = Value
                If v Is Nothing OrElse v Is DBNull.Value Then Return ""
                Return v.ToString()
            End Get
        End Property

        Private Function Descriptor(item As Object) As PropertyDescriptor
            Dim pd = TypeDescriptor.GetProperties(item).Find(m_Key, True)
            If pd Is Nothing Then Throw New ArgumentException("Key not found: " & m_Key)
            Return pd
        End Function
    End Class

    Public Class CellsCollection
        Private ReadOnly m_Row As UltraGridRow

        Friend Sub New(row As UltraGridRow)
            m_Row = row
        End Sub

        Default Public ReadOnly Property Item(key As String) As UltraGridCell
            Get
                Return New UltraGridCell(m_Row, key)
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraGridCell
            Get
                Return New UltraGridCell(m_Row, m_Row.Grid.DisplayLayout.Bands(0).Columns(index).Key)
            End Get
        End Property
    End Class

    ''' <summary>The grid's rows, in display order.</summary>
    Public Class RowsCollection
        Implements IEnumerable(Of UltraGridRow)
        Private ReadOnly m_Grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            m_Grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_Grid.InnerGrid.Rows.Count - If(m_Grid.InnerGrid.AllowUserToAddRows, 1, 0)
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraGridRow
            Get
                Return m_Grid.WrapRow(m_Grid.InnerGrid.Rows(index))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of UltraGridRow) Implements IEnumerable(Of UltraGridRow).GetEnumerator
            Dim lst As New List(Of UltraGridRow)
            For i = 0 To Count - 1
                lst.Add(Item(i))
            Next
            Return lst.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>The selected rows, in row order; adding or clearing selects in the grid.</summary>
    Public Class SelectedRowsCollection
        Implements IEnumerable(Of UltraGridRow)
        Private ReadOnly m_Grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            m_Grid = grid
        End Sub

        Private Function List() As List(Of UltraGridRow)
            Dim lst As New List(Of UltraGridRow)
            For Each dgr As DataGridViewRow In m_Grid.InnerGrid.SelectedRows
                If Not dgr.IsNewRow Then lst.Add(m_Grid.WrapRow(dgr))
            Next
            lst.Sort(Function(a, b) a.Index.CompareTo(b.Index))
            Return lst
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return List().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraGridRow
            Get
                Return List()(index)
            End Get
        End Property

        Public Sub Add(row As UltraGridRow)
            row.Selected = True
        End Sub

        Public Sub Clear()
            m_Grid.InnerGrid.ClearSelection()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of UltraGridRow) Implements IEnumerable(Of UltraGridRow).GetEnumerator
            Return List().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>Selected cells or columns: the grid selects whole rows, so these only clear.</summary>
    Public Class SelectedItemsCollection
        Public ReadOnly Property Count As Integer
            Get
                Return 0
            End Get
        End Property

        Public Sub Clear()
        End Sub
    End Class

    Public Class Selected
        Private ReadOnly m_Rows As SelectedRowsCollection
        Private ReadOnly m_Cells As New SelectedItemsCollection
        Private ReadOnly m_Columns As New SelectedItemsCollection

        Friend Sub New(grid As UltraGrid)
            m_Rows = New SelectedRowsCollection(grid)
        End Sub

        Public ReadOnly Property Rows As SelectedRowsCollection
            Get
                Return m_Rows
            End Get
        End Property

        Public ReadOnly Property Cells As SelectedItemsCollection
            Get
                Return m_Cells
            End Get
        End Property

        Public ReadOnly Property Columns As SelectedItemsCollection
            Get
                Return m_Columns
            End Get
        End Property
    End Class

#End Region

#Region " Event arguments "

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs

        Public Sub New(layout As UltraGridLayout)
            Me.Layout = layout
        End Sub

        Public ReadOnly Property Layout As UltraGridLayout
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs

        Public Sub New(row As UltraGridRow, reInitialize As Boolean)
            Me.Row = row
            Me.ReInitialize = reInitialize
        End Sub

        Public ReadOnly Property Row As UltraGridRow
        Public ReadOnly Property ReInitialize As Boolean
    End Class

    Public Class AfterSelectChangeEventArgs
        Inherits EventArgs

        Public Sub New(type As Type)
            Me.Type = type
        End Sub

        Public ReadOnly Property Type As Type
    End Class

    Public Class ColumnChooserControl
        Public Property MultipleBandSupport As MultipleBandSupport
        Public Property Style As ColumnChooserStyle
        Public Property SyncLookWithSourceGrid As Boolean
    End Class

    ''' <summary>The column chooser: one check box per column; unchecking hides the column.</summary>
    Public Class ColumnChooserDialog
        Inherits Form
        Private ReadOnly m_Chooser As New ColumnChooserControl
        Private ReadOnly m_List As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}

        Friend Sub New(band As UltraGridBand)
            Text = "Column Chooser"
            Size = New Size(220, 300)
            FormBorderStyle = FormBorderStyle.SizableToolWindow
            Controls.Add(m_List)
            For Each col In band.Columns
                If col.IsBound AndAlso col.ExcludeFromColumnChooser <> ExcludeFromColumnChooser.True Then
                    m_List.Items.Add(New ChooserItem(col), Not col.Hidden)
                End If
            Next
            AddHandler m_List.ItemCheck, Sub(s, e) DirectCast(m_List.Items(e.Index), ChooserItem).Column.Hidden = (e.NewValue <> CheckState.Checked)
        End Sub

        Public ReadOnly Property ColumnChooserControl As ColumnChooserControl
            Get
                Return m_Chooser
            End Get
        End Property

        ''' <summary>
        ''' Never read: the grid disposes the dialog whenever it closes, whatever this is set to,
        ''' while the vendor's dialog keeps itself alive when it is False.
        ''' </summary>
        Public Property DisposeOnClose As DefaultableBoolean

        Private Class ChooserItem
            Public ReadOnly Column As UltraGridColumn

            Public Sub New(col As UltraGridColumn)
                Column = col
            End Sub

            Public Overrides Function ToString() As String
                Return Column.Header.Caption
            End Function
        End Class
    End Class

    Public Class BeforeColumnChooserDisplayedEventArgs
        Inherits CancelEventArgs

        Public Sub New(dialog As ColumnChooserDialog)
            Me.Dialog = dialog
        End Sub

        Public ReadOnly Property Dialog As ColumnChooserDialog
    End Class

    Public Delegate Sub InitializeLayoutEventHandler(sender As Object, e As InitializeLayoutEventArgs)
    Public Delegate Sub InitializeRowEventHandler(sender As Object, e As InitializeRowEventArgs)
    Public Delegate Sub AfterSelectChangeEventHandler(sender As Object, e As AfterSelectChangeEventArgs)
    Public Delegate Sub BeforeColumnChooserDisplayedEventHandler(sender As Object, e As BeforeColumnChooserDisplayedEventArgs)

#End Region

    ''' <summary>The grid control.</summary>
    Public Class UltraGrid
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_Grid As New DataGridView
        Private ReadOnly m_Layout As UltraGridLayout
        Private ReadOnly m_Rows As RowsCollection
        Private ReadOnly m_Selected As Selected
        Private m_DataSource As Object
        Private m_DataMember As String
        Private m_Binding As Boolean
        Private m_ActiveRow As DataGridViewRow

        Public Event InitializeLayout As InitializeLayoutEventHandler
        Public Event InitializeRow As InitializeRowEventHandler
        Public Event AfterRowActivate As EventHandler
        Public Event BeforeRowDeactivate As CancelEventHandler
        Public Event AfterSelectChange As AfterSelectChangeEventHandler
        Public Event BeforeColumnChooserDisplayed As BeforeColumnChooserDisplayedEventHandler

        Public Sub New()
            m_Layout = New UltraGridLayout(Me)
            m_Rows = New RowsCollection(Me)
            m_Selected = New Selected(Me)
            With m_Grid
                .Dock = DockStyle.Fill
                .AutoGenerateColumns = False
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .ReadOnly = True
                .RowHeadersWidth = 24
                .BackgroundColor = SystemColors.Window
            End With
            Controls.Add(m_Grid)
            AddHandler m_Grid.CurrentCellChanged, AddressOf Grid_CurrentCellChanged
            AddHandler m_Grid.SelectionChanged, AddressOf Grid_SelectionChanged
            AddHandler m_Grid.RowsAdded, AddressOf Grid_RowsAdded
            AddHandler m_Grid.CellFormatting, AddressOf Grid_CellFormatting
            AddHandler m_Grid.MouseClick, AddressOf Grid_MouseClick
            AddHandler m_Grid.MouseDown, Sub(s, e) OnMouseDown(e)
            AddHandler m_Grid.MouseUp, Sub(s, e) OnMouseUp(e)
            AddHandler m_Grid.Click, Sub(s, e) OnClick(e)
            AddHandler m_Grid.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler m_Grid.KeyDown, Sub(s, e) OnKeyDown(e)
        End Sub

        Friend ReadOnly Property InnerGrid As DataGridView
            Get
                Return m_Grid
            End Get
        End Property

        Public ReadOnly Property DisplayLayout As UltraGridLayout
            Get
                Return m_Layout
            End Get
        End Property

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return m_Rows
            End Get
        End Property

        Public ReadOnly Property Selected As Selected
            Get
                Return m_Selected
            End Get
        End Property

        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                SetDataBinding(value, m_DataMember, False)
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return m_DataMember
            End Get
            Set(value As String)
                SetDataBinding(m_DataSource, value, False)
            End Set
        End Property

        Public Sub SetDataBinding(dataSource As Object, dataMember As String)
            SetDataBinding(dataSource, dataMember, False)
        End Sub

        ''' <summary>
        ''' Binds the grid. The band keeps the designer's columns; columns of the data source that the band
        ''' lacks are added, hidden when hideNewColumns is set. InitializeLayout runs before the columns show.
        ''' </summary>
        Public Sub SetDataBinding(dataSource As Object, dataMember As String, hideNewColumns As Boolean)
            m_Binding = True
            Try
                m_DataSource = dataSource
                m_DataMember = dataMember
                Dim member = If(dataMember, "")
                Dim ds = TryCast(dataSource, DataSet)
                If ds IsNot Nothing AndAlso member = "" AndAlso ds.Tables.Count > 0 Then member = ds.Tables(0).TableName

                If m_Layout.Bands.Count = 0 Then m_Layout.Bands.Add(New UltraGridBand(member, -1))
                Dim band = m_Layout.Bands(0)
                ' Columns keep what the user made of them (order, width, shown) across a new binding.
                For Each col In band.Columns
                    If col.GridColumn IsNot Nothing Then
                        Dim pos = col.Header.VisiblePosition, width = col.Width, hidden = col.Hidden
                        col.GridColumn = Nothing
                        col.Header.VisiblePosition = pos
                        col.Width = width
                        col.Hidden = hidden
                    End If
                    col.IsBound = False
                Next
                m_Grid.DataSource = Nothing
                m_Grid.Columns.Clear()
                m_ActiveRow = Nothing
                If dataSource IsNot Nothing Then
                    For Each pd As PropertyDescriptor In ItemProperties(dataSource, member)
                        ' List-valued properties get no column and no child band, where the
                        ' vendor's grid shows them as child rows under each row.
                        If GetType(IList).IsAssignableFrom(pd.PropertyType) OrElse Not pd.IsBrowsable Then Continue For
                        If Not band.Columns.Exists(pd.Name) Then
                            Dim col As New UltraGridColumn(pd.Name) With {.Hidden = hideNewColumns}
                            col.Header.VisiblePosition = band.Columns.Count
                            band.Columns.Add(col)
                        End If
                        With band.Columns(pd.Name)
                            .DataType = If(System.Nullable.GetUnderlyingType(pd.PropertyType), pd.PropertyType)
                            .IsBound = True
                        End With
                    Next
                End If

                RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(m_Layout))

                BuildColumns(band)
                ApplyOverride()
                m_Grid.DataMember = member
                m_Grid.DataSource = dataSource
            Finally
                m_Binding = False
            End Try
            For Each row In m_Rows
                ' InitializeRow is raised here for each row, and in Grid_RowsAdded for added rows,
                ' always with ReInitialize False. It is never raised again when a row's values
                ' change, as the vendor's grid does with ReInitialize True.
                RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(row, False))
            Next
            Grid_CurrentCellChanged(m_Grid, EventArgs.Empty)
            Grid_SelectionChanged(m_Grid, EventArgs.Empty)
        End Sub

        ''' <summary>The properties of the items of the bound list (a table's columns, or an object's properties).</summary>
        Private Shared Function ItemProperties(dataSource As Object, member As String) As PropertyDescriptorCollection
            Dim list = dataSource
            Dim ds = TryCast(list, DataSet)
            If ds IsNot Nothing Then list = ds.Tables(member)
            Dim src = TryCast(list, IListSource)
            If src IsNot Nothing Then list = src.GetList()
            Dim typed = TryCast(list, ITypedList)
            If typed IsNot Nothing Then Return typed.GetItemProperties(Nothing)
            Dim items = TryCast(list, IList)
            If items Is Nothing Then Return New PropertyDescriptorCollection(Nothing)
            Dim itemType = list.GetType().GetInterfaces().Where(Function(t) t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(IList(Of))).Select(Function(t) t.GetGenericArguments()(0)).FirstOrDefault()
            If itemType IsNot Nothing Then Return TypeDescriptor.GetProperties(itemType)
            If items.Count > 0 Then Return TypeDescriptor.GetProperties(items(0))
            Return New PropertyDescriptorCollection(Nothing)
        End Function

        Private Sub BuildColumns(band As UltraGridBand)
            Dim lst = band.Columns.Where(Function(c) c.IsBound).Select(Function(c, i) New With {c, i}) _
                          .OrderBy(Function(x) x.c.Header.VisiblePosition).ThenBy(Function(x) x.i).Select(Function(x) x.c).ToList()
            Dim editable = m_Layout.Override.AllowUpdate <> DefaultableBoolean.False AndAlso m_Layout.Override.CellClickAction <> CellClickAction.RowSelect
            For Each col In lst
                Dim dgc As DataGridViewColumn
                If TypeOf col.Editor Is EmbeddableImageRenderer Then
                    dgc = New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom}
                ElseIf col.ValueList IsNot Nothing AndAlso editable AndAlso col.CellActivation = Activation.AllowEdit Then
                    dgc = New DataGridViewComboBoxColumn With {.DataSource = col.ValueList.ValueListItems.ToList(), .ValueMember = "DataValue", .DisplayMember = "DisplayText", .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing}
                ElseIf col.DataType Is GetType(Boolean) AndAlso col.ValueList Is Nothing Then
                    dgc = New DataGridViewCheckBoxColumn
                Else
                    dgc = New DataGridViewTextBoxColumn
                End If
                dgc.Name = col.Key
                dgc.DataPropertyName = col.Key
                dgc.HeaderText = col.Header.Caption
                dgc.Visible = Not col.Hidden
                If col.Width > 0 Then dgc.Width = col.Width
                If col.MinWidth > 0 Then dgc.MinimumWidth = col.MinWidth
                dgc.DefaultCellStyle.Format = col.Format
                If col.NullText IsNot Nothing Then dgc.DefaultCellStyle.NullValue = col.NullText
                ' Every CellActivation other than AllowEdit just makes the column read-only;
                ' Disabled cells are not greyed or skipped as in the vendor's grid.
                dgc.ReadOnly = col.CellActivation <> Activation.AllowEdit
                If TypeOf dgc Is DataGridViewImageColumn OrElse col.DataType Is GetType(Byte()) Then
                    dgc.SortMode = DataGridViewColumnSortMode.NotSortable
                Else
                    dgc.SortMode = DataGridViewColumnSortMode.Automatic
                End If
                m_Grid.Columns.Add(dgc)
                col.GridColumn = dgc
            Next
            If m_Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn AndAlso m_Grid.Columns.Count > 0 Then
                Dim last = VisibleColumns().LastOrDefault()
                If last IsNot Nothing Then last.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End If
        End Sub

        Private Sub ApplyOverride()
            Dim ov = m_Layout.Override
            m_Grid.ReadOnly = ov.AllowUpdate = DefaultableBoolean.False OrElse ov.CellClickAction = CellClickAction.RowSelect
            ' SelectType None still lets the user select rows here, several at once, where the
            ' vendor's grid then allows no row selection.
            m_Grid.MultiSelect = ov.SelectTypeRow <> SelectType.Single
            ' The vendor's AllowAddNew.Yes shows no add-row (only its template settings do, which no screen
            ' uses): rows come from the screens' dialogs.
            m_Grid.AllowUserToAddRows = False
            ' With AllowDelete True, the Delete key removes the selected rows straight from the
            ' data source with no prompt and no grid event, unlike the vendor's grid, which asks
            ' first and raises BeforeRowsDeleted.
            m_Grid.AllowUserToDeleteRows = ov.AllowDelete = DefaultableBoolean.True
            m_Grid.RowHeadersVisible = ov.RowSelectors <> DefaultableBoolean.False
            If ov.DefaultRowHeight > 0 Then m_Grid.RowTemplate.Height = ov.DefaultRowHeight
            m_Grid.EditMode = If(ov.CellClickAction = CellClickAction.EditAndSelectText, DataGridViewEditMode.EditOnEnter, DataGridViewEditMode.EditOnKeystrokeOrF2)
        End Sub

        ''' <summary>Commits the cell being edited and the current row to the data source; an untouched add-row stays out.</summary>
        Public Sub UpdateData()
            m_Grid.EndEdit()
            If m_Grid.DataSource Is Nothing OrElse (m_Grid.CurrentRow IsNot Nothing AndAlso m_Grid.CurrentRow.IsNewRow) Then Return
            m_Grid.BindingContext(m_Grid.DataSource, m_Grid.DataMember).EndCurrentEdit()
        End Sub

        Public Property ActiveRow As UltraGridRow
            Get
                If m_Grid.CurrentRow Is Nothing Then Return Nothing
                Return WrapRow(m_Grid.CurrentRow)
            End Get
            Set(value As UltraGridRow)
                If value Is Nothing Then
                    m_Grid.CurrentCell = Nothing
                Else
                    Dim first = VisibleColumns().FirstOrDefault()
                    If first IsNot Nothing Then m_Grid.CurrentCell = value.GridRow.Cells(first.Index)
                End If
            End Set
        End Property

        Private Function VisibleColumns() As IEnumerable(Of DataGridViewColumn)
            Return m_Grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex)
        End Function

        ''' <summary>The wrapper of a grid row; one per row, kept in the row's Tag.</summary>
        Friend Function WrapRow(dgr As DataGridViewRow) As UltraGridRow
            Dim row = TryCast(dgr.Tag, UltraGridRow)
            If row Is Nothing Then
                row = New UltraGridRow(Me, dgr)
                dgr.Tag = row
            End If
            Return row
        End Function

        Friend Function RowFromPoint(pt As Point) As UltraGridRow
            Dim hit = m_Grid.HitTest(pt.X, pt.Y)
            If hit.RowIndex < 0 Then Return Nothing
            Return WrapRow(m_Grid.Rows(hit.RowIndex))
        End Function

        ''' <summary>Hides or shows a row; the current row is first moved to another visible row.</summary>
        Friend Sub SetRowHidden(dgr As DataGridViewRow, hidden As Boolean)
            If hidden AndAlso dgr Is m_Grid.CurrentRow Then
                Dim other = m_Grid.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) r IsNot dgr AndAlso r.Visible AndAlso Not r.IsNewRow)
                ' When no other visible data row can become current, the method returns and the
                ' row stays shown, so Hidden still reads False; the vendor's grid hides the row in
                ' any case.
                If other Is Nothing Then Return
                ActiveRow = WrapRow(other)
            End If
            dgr.Visible = Not hidden
        End Sub

        Private Sub Grid_CurrentCellChanged(sender As Object, e As EventArgs)
            If m_Binding Then Return
            Dim current = m_Grid.CurrentRow
            If current Is m_ActiveRow Then Return
            ' This is raised only after the inner grid has already moved its current row, and the
            ' CancelEventArgs is dropped afterwards, so setting Cancel does not keep the row
            ' active as the vendor's BeforeRowDeactivate does.
            If m_ActiveRow IsNot Nothing Then RaiseEvent BeforeRowDeactivate(Me, New CancelEventArgs)
            m_ActiveRow = current
            If current IsNot Nothing Then RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
        End Sub

        Private Sub Grid_SelectionChanged(sender As Object, e As EventArgs)
            If m_Binding Then Return
            RaiseEvent AfterSelectChange(Me, New AfterSelectChangeEventArgs(GetType(UltraGridRow)))
        End Sub

        Private Sub Grid_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs)
            If m_Binding Then Return
            For i = e.RowIndex To e.RowIndex + e.RowCount - 1
                If i < m_Grid.Rows.Count AndAlso Not m_Grid.Rows(i).IsNewRow Then RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(WrapRow(m_Grid.Rows(i)), False))
            Next
        End Sub

        ''' <summary>Shows a value list's display text in place of the stored value.</summary>
        Private Sub Grid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If e.ColumnIndex < 0 OrElse TypeOf m_Grid.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then Return
            Dim band = If(m_Layout.Bands.Count > 0, m_Layout.Bands(0), Nothing)
            Dim key = m_Grid.Columns(e.ColumnIndex).Name
            If band Is Nothing OrElse Not band.Columns.Exists(key) Then Return
            ' Mono's grid draws an empty cell for DBNull, not the style's NullValue; the column's NullText is shown here.
            If (e.Value Is Nothing OrElse TypeOf e.Value Is DBNull) AndAlso band.Columns(key).NullText IsNot Nothing Then
                e.Value = band.Columns(key).NullText
                e.FormattingApplied = True
                Return
            End If
            Dim vl = band.Columns(key).ValueList
            If vl Is Nothing Then Return
            Dim text = vl.FindText(If(e.Value, DBNull.Value))
            If text IsNot Nothing Then
                e.Value = text
                e.FormattingApplied = True
            End If
        End Sub

        ''' <summary>A click on the row selector header opens the column chooser (hit-tested: Mono raises
        ''' no CellMouseClick for that header).</summary>
        Private Sub Grid_MouseClick(sender As Object, e As MouseEventArgs)
            If m_Grid.HitTest(e.X, e.Y).Type <> DataGridViewHitTestType.TopLeftHeader OrElse e.Button <> MouseButtons.Left Then Return
            If m_Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default OrElse m_Layout.Bands.Count = 0 Then Return
            Dim dlg As New ColumnChooserDialog(m_Layout.Bands(0))
            Dim args As New BeforeColumnChooserDisplayedEventArgs(dlg)
            RaiseEvent BeforeColumnChooserDisplayed(Me, args)
            If args.Cancel Then
                dlg.Dispose()
                Return
            End If
            dlg.StartPosition = FormStartPosition.Manual
            dlg.Location = m_Grid.PointToScreen(e.Location)
            AddHandler dlg.FormClosed, Sub() dlg.Dispose()
            dlg.Show(FindForm())
        End Sub

        Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
            MyBase.OnContextMenuStripChanged(e)
            m_Grid.ContextMenuStrip = ContextMenuStrip
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            m_Grid.Font = Font
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

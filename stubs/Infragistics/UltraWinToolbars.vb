' Stand-in for the vendor's toolbars manager and ribbon (namespace Infragistics.Win.UltraWinToolbars).
' The manager keeps the tools by key; the top dock area shows the ribbon's tabs as a row of tab buttons and
' the selected tab's groups as a ToolStrip of buttons, combos, text boxes and hosted controls. A click on a
' tool raises ToolClick, a changed combo or text raises ToolValueChanged. The ribbon of an MDI child's
' manager is merged into its MDI parent's ribbon while the child is active.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win

Namespace Global.Infragistics.Win.UltraWinToolbars

    ''' <summary>
    ''' Tools added to the manager's Tools get their Manager set and hold all state, while the tools
    ''' in ribbon groups serve only as keys. FindTool resolves those keys in this manager first,
    ''' then in the active MDI child's. Each SharedProps setter calls UpdateItem, which does nothing
    ''' until a tool's Item is first read; that read creates the item. Render is skipped between
    ''' BeginInit and EndInit and is passed on to the parent while the manager is merged; the
    ''' parent's top dock area then rebuilds the tab buttons and moves each tool's single item onto
    ''' its strip. Every manager registers in a shared list, so on MdiChildActivate the parent finds
    ''' the manager whose DockWithinContainer is the child, hides that manager's dock areas and
    ''' renders again.
    ''' </summary>
    Public Enum DockedPosition
        Top = 0
        Bottom
        Left
        Right
    End Enum

    Public Enum RibbonToolSize
        [Default] = 0
        Normal
        Large
        ImageOnly
    End Enum

    Public Enum FormDisplayStyle
        [Default] = 0
        Standard
        RoundedCorners
    End Enum

#Region " Tool properties "

    Public Class AppearancesHolder
        Friend Event Changed As EventHandler
        Private m_Appearance As Appearance

        Public Property Appearance As Appearance
            Get
                Return m_Appearance
            End Get
            Set(value As Appearance)
                m_Appearance = value
                If value IsNot Nothing Then AddHandler value.Changed, Sub(s, e) RaiseEvent Changed(Me, EventArgs.Empty)
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    ''' <summary>The properties shared by every instance of a tool: caption, state and images.</summary>
    Public Class SharedProps
        Private ReadOnly m_Tool As ToolBase
        Private m_Caption As String
        Private m_Enabled As Boolean = True
        Private m_Visible As Boolean = True
        Private m_Width As Integer
        Private m_ToolTipText As String
        Private ReadOnly m_Small As New AppearancesHolder
        Private ReadOnly m_Large As New AppearancesHolder

        Friend Sub New(tool As ToolBase)
            m_Tool = tool
            AddHandler m_Small.Changed, Sub(s, e) m_Tool.UpdateItem()
            AddHandler m_Large.Changed, Sub(s, e) m_Tool.UpdateItem()
        End Sub

        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(value As String)
                m_Caption = value
                m_Tool.UpdateItem()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(value As Boolean)
                m_Enabled = value
                m_Tool.UpdateItem()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                m_Tool.UpdateItem()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_Width
            End Get
            Set(value As Integer)
                m_Width = value
                m_Tool.UpdateItem()
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return m_ToolTipText
            End Get
            Set(value As String)
                m_ToolTipText = value
                m_Tool.UpdateItem()
            End Set
        End Property

        Public Property Category As String

        Public ReadOnly Property AppearancesSmall As AppearancesHolder
            Get
                Return m_Small
            End Get
        End Property

        Public ReadOnly Property AppearancesLarge As AppearancesHolder
            Get
                Return m_Large
            End Get
        End Property
    End Class

    ''' <summary>Properties of one placement of a tool.</summary>
    Public Class InstanceProps
        Private ReadOnly m_Small As New AppearancesHolder

        Public Property Width As Integer
        ''' <summary>
        ''' Neither this nor InstanceProps.Width is read in this stub: every button keeps its image
        ''' above its text, and hosted controls take SharedProps.Width. In the library these
        ''' settings size each placement of a tool on the ribbon.
        ''' </summary>
        Public Property MinimumSizeOnRibbon As RibbonToolSize
        Public Property PreferredSizeOnRibbon As RibbonToolSize

        Public ReadOnly Property AppearancesSmall As AppearancesHolder
            Get
                Return m_Small
            End Get
        End Property
    End Class

#End Region

#Region " Tools "

    ''' <summary>
    ''' A tool. The instance in the manager's Tools holds the state; instances placed in ribbon groups only
    ''' name it by key. Each shown tool has one ToolStrip item, moved to wherever its tab is shown.
    ''' </summary>
    Public MustInherit Class ToolBase
        Private ReadOnly m_SharedProps As SharedProps
        Private ReadOnly m_InstanceProps As New InstanceProps
        Private m_Item As ToolStripItem
        Friend Manager As UltraToolbarsManager

        Protected Sub New(key As String)
            Me.Key = key
            m_SharedProps = New SharedProps(Me)
        End Sub

        Public ReadOnly Property Key As String

        Public ReadOnly Property SharedProps As SharedProps
            Get
                Return m_SharedProps
            End Get
        End Property

        Public ReadOnly Property SharedPropsInternal As SharedProps
            Get
                Return m_SharedProps
            End Get
        End Property

        Public ReadOnly Property InstanceProps As InstanceProps
            Get
                Return m_InstanceProps
            End Get
        End Property

        Friend ReadOnly Property Item As ToolStripItem
            Get
                If m_Item Is Nothing Then
                    m_Item = CreateItem()
                    UpdateItem()
                End If
                Return m_Item
            End Get
        End Property

        Protected Friend MustOverride Function CreateItem() As ToolStripItem

        ''' <summary>Brings the shown item in line with the tool's properties.</summary>
        Protected Friend Overridable Sub UpdateItem()
            If m_Item Is Nothing Then Return
            m_Item.Visible = SharedProps.Visible
            m_Item.Enabled = SharedProps.Enabled
            m_Item.ToolTipText = If(SharedProps.ToolTipText, SharedProps.Caption)
        End Sub

        Friend Function ItemCreated() As Boolean
            Return m_Item IsNot Nothing
        End Function

        Friend Function Image() As Image
            Dim app = If(SharedProps.AppearancesLarge.Appearance, SharedProps.AppearancesSmall.Appearance)
            Return If(app Is Nothing, Nothing, app.GetImage())
        End Function

        Protected Sub RaiseToolClick()
            If Manager IsNot Nothing Then Manager.OnToolClick(Me)
        End Sub

        Protected Sub RaiseToolValueChanged()
            If Manager IsNot Nothing Then Manager.OnToolValueChanged(Me)
        End Sub

        ''' <summary>A labelled host for a control shown in the ribbon: the caption over the control.</summary>
        Friend Shared Function CaptionHost(control As Control) As ToolStripControlHost
            Dim pnl As New Panel With {.BackColor = SystemColors.Control}
            pnl.Controls.Add(New Label With {.AutoSize = True, .Location = New Point(0, 0)})
            control.Location = New Point(0, 18)
            pnl.Controls.Add(control)
            Dim host As New ToolStripControlHost(pnl) With {.AutoSize = False}
            ' Mono's host disposes its control when it is finalized, on the finalizer thread, where X11 fails and ends the program.
            GC.SuppressFinalize(host)
            Return host
        End Function

        Friend Shared Sub SetHostCaption(host As ToolStripControlHost, caption As String, width As Integer)
            Dim pnl = host.Control
            Dim lbl = pnl.Controls(0)
            lbl.Text = If(caption, "").Replace("&", "")
            If pnl.Controls.Count < 2 Then Return
            Dim ctl = pnl.Controls(1)
            If width > 0 Then ctl.Width = width
            ctl.Location = New Point(0, 18)
            host.Size = New Size(Math.Max(lbl.PreferredSize.Width, ctl.Width) + 4, 18 + ctl.Height)
        End Sub
    End Class

    Public Class ButtonTool
        Inherits ToolBase

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub

        Protected Friend Overrides Function CreateItem() As ToolStripItem
            Dim btn As New ToolStripButton With {.TextImageRelation = TextImageRelation.ImageAboveText, .ImageScaling = ToolStripItemImageScaling.None}
            AddHandler btn.Click, Sub(s, e) If SharedProps.Enabled AndAlso SharedProps.Visible Then OnClick()
            Return btn
        End Function

        Protected Overridable Sub OnClick()
            RaiseToolClick()
        End Sub

        Protected Friend Overrides Sub UpdateItem()
            MyBase.UpdateItem()
            If Not ItemCreated() Then Return
            Item.Text = SharedProps.Caption
            Item.Image = Image()
        End Sub

        ''' <summary>Clicks the tool as the user would.</summary>
        Public Sub PerformClick()
            If SharedProps.Enabled Then OnClick()
        End Sub
    End Class

    Public Class StateButtonTool
        Inherits ButtonTool
        Private m_Checked As Boolean

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub

        ''' <summary>
        ''' The option set key is ignored here, so each state button toggles on its own. In the
        ''' library, checking a tool in an option set unchecks the other tools in that set.
        ''' </summary>
        Public Sub New(key As String, optionSetKey As String)
            MyBase.New(key)
        End Sub

        Public Property Checked As Boolean
            Get
                Return m_Checked
            End Get
            Set(value As Boolean)
                m_Checked = value
                UpdateItem()
            End Set
        End Property

        Protected Overrides Sub OnClick()
            Checked = Not Checked
            RaiseToolClick()
        End Sub

        Protected Friend Overrides Sub UpdateItem()
            MyBase.UpdateItem()
            If ItemCreated() Then DirectCast(Item, ToolStripButton).Checked = m_Checked
        End Sub
    End Class

    ''' <summary>A drop-down list over a value list; Value is the selected item's data value.</summary>
    Public Class ComboBoxTool
        Inherits ToolBase
        Private m_ValueList As New ValueList
        Private m_SelectedIndex As Integer = -1
        Private m_Combo As ComboBox
        Private m_Syncing As Boolean

        Public Sub New(key As String)
            MyBase.New(key)
            AddHandler m_ValueList.ValueListItems.Changed, AddressOf Items_Changed
        End Sub

        Public Property ValueList As ValueList
            Get
                Return m_ValueList
            End Get
            Set(value As ValueList)
                RemoveHandler m_ValueList.ValueListItems.Changed, AddressOf Items_Changed
                m_ValueList = If(value, New ValueList)
                AddHandler m_ValueList.ValueListItems.Changed, AddressOf Items_Changed
                Items_Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return m_SelectedIndex
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= m_ValueList.ValueListItems.Count Then Throw New ArgumentOutOfRangeException(NameOf(value))
                If value = m_SelectedIndex Then Return
                m_SelectedIndex = value
                UpdateItem()
                RaiseToolValueChanged()
            End Set
        End Property

        Public Property SelectedItem As ValueListItem
            Get
                If m_SelectedIndex < 0 Then Return Nothing
                Return m_ValueList.ValueListItems(m_SelectedIndex)
            End Get
            Set(value As ValueListItem)
                SelectedIndex = m_ValueList.ValueListItems.IndexOf(value)
            End Set
        End Property

        Public Property Value As Object
            Get
                Dim vli = SelectedItem
                Return If(vli Is Nothing, Nothing, vli.DataValue)
            End Get
            Set(value As Object)
                Dim idx = -1
                For i = 0 To m_ValueList.ValueListItems.Count - 1
                    If Object.Equals(m_ValueList.ValueListItems(i).DataValue, value) Then idx = i : Exit For
                Next
                SelectedIndex = idx
            End Set
        End Property

        Public ReadOnly Property Text As String
            Get
                Dim vli = SelectedItem
                Return If(vli Is Nothing, "", vli.DisplayText)
            End Get
        End Property

        Private Sub Items_Changed(sender As Object, e As EventArgs)
            If m_SelectedIndex >= m_ValueList.ValueListItems.Count Then
                m_SelectedIndex = -1
                RaiseToolValueChanged()
            End If
            UpdateItem()
        End Sub

        Protected Friend Overrides Function CreateItem() As ToolStripItem
            m_Combo = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 120}
            AddHandler m_Combo.SelectedIndexChanged, Sub(s, e) If Not m_Syncing Then SelectedIndex = m_Combo.SelectedIndex
            Return CaptionHost(m_Combo)
        End Function

        Protected Friend Overrides Sub UpdateItem()
            MyBase.UpdateItem()
            If Not ItemCreated() Then Return
            SetHostCaption(DirectCast(Item, ToolStripControlHost), SharedProps.Caption, SharedProps.Width)
            m_Syncing = True
            Try
                Dim items = m_ValueList.ValueListItems.Select(Function(v) v.DisplayText).ToArray()
                If Not items.SequenceEqual(m_Combo.Items.Cast(Of Object).Select(Function(o) CStr(o))) Then
                    m_Combo.Items.Clear()
                    m_Combo.Items.AddRange(items)
                End If
                m_Combo.SelectedIndex = m_SelectedIndex
            Finally
                m_Syncing = False
            End Try
        End Sub
    End Class

    Public Class TextBoxTool
        Inherits ToolBase
        Private m_Text As String = ""
        Private m_TextBox As TextBox

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub

        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                value = If(value, "")
                If value = m_Text Then Return
                m_Text = value
                UpdateItem()
                RaiseToolValueChanged()
            End Set
        End Property

        Protected Friend Overrides Function CreateItem() As ToolStripItem
            m_TextBox = New TextBox With {.Width = 120}
            AddHandler m_TextBox.TextChanged, Sub(s, e) Text = m_TextBox.Text
            Return CaptionHost(m_TextBox)
        End Function

        Protected Friend Overrides Sub UpdateItem()
            MyBase.UpdateItem()
            If Not ItemCreated() Then Return
            SetHostCaption(DirectCast(Item, ToolStripControlHost), SharedProps.Caption, SharedProps.Width)
            If m_TextBox.Text <> m_Text Then m_TextBox.Text = m_Text
        End Sub
    End Class

    ''' <summary>Shows a control of the form (named by ControlName) in the ribbon.</summary>
    Public Class ControlContainerTool
        Inherits ToolBase
        Private m_Control As Control

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub

        Public Property ControlName As String

        Public Property Control As Control
            Get
                If m_Control Is Nothing AndAlso Not String.IsNullOrEmpty(ControlName) AndAlso Manager IsNot Nothing AndAlso Manager.DockWithinContainer IsNot Nothing Then
                    m_Control = Manager.DockWithinContainer.Controls.Find(ControlName, True).FirstOrDefault()
                End If
                Return m_Control
            End Get
            Set(value As Control)
                m_Control = value
            End Set
        End Property

        Protected Friend Overrides Function CreateItem() As ToolStripItem
            Return CaptionHost(If(Control, New Control))
        End Function

        Protected Friend Overrides Sub UpdateItem()
            MyBase.UpdateItem()
            If Not ItemCreated() Then Return
            SetHostCaption(DirectCast(Item, ToolStripControlHost), SharedProps.Caption, SharedProps.Width)
            If m_Control IsNot Nothing Then m_Control.Visible = True
        End Sub
    End Class

    Public Class ToolsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ToolBase)

        Public Sub AddRange(tools As ToolBase())
            For Each t In tools
                Add(t)
            Next
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As ToolBase
            Get
                For Each t In Me
                    If String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase) Then Return t
                Next
                Throw New KeyNotFoundException("Key not found: " & key)
            End Get
        End Property

        Public Function Exists(key As String) As Boolean
            Return Me.Any(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    ''' <summary>The manager's own tools: they hold the state and raise the manager's events.</summary>
    Public Class RootToolsCollection
        Inherits ToolsCollection
        Private ReadOnly m_Manager As UltraToolbarsManager

        Friend Sub New(manager As UltraToolbarsManager)
            m_Manager = manager
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ToolBase)
            item.Manager = m_Manager
            MyBase.InsertItem(index, item)
        End Sub
    End Class

#End Region

#Region " Ribbon "

    Public Class RibbonGroup
        Private ReadOnly m_Tools As New ToolsCollection

        Public Sub New(key As String)
            Me.Key = key
        End Sub

        Public ReadOnly Property Key As String
        Public Property Caption As String
        Public Property MergeOrder As Integer

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return m_Tools
            End Get
        End Property
    End Class

    Public Class RibbonGroupCollection
        Inherits System.Collections.ObjectModel.Collection(Of RibbonGroup)

        Public Sub AddRange(groups As RibbonGroup())
            For Each g In groups
                Add(g)
            Next
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As RibbonGroup
            Get
                Return Me.FirstOrDefault(Function(g) String.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class RibbonTab
        Private ReadOnly m_Groups As New RibbonGroupCollection
        Friend Ribbon As Ribbon

        Public Sub New(key As String)
            Me.Key = key
        End Sub

        Public ReadOnly Property Key As String
        Public Property Caption As String
        Public Property MergeOrder As Integer

        Public ReadOnly Property Groups As RibbonGroupCollection
            Get
                Return m_Groups
            End Get
        End Property

        ''' <summary>While this tab's manager is merged into an MDI parent, the tab shown there (this tab).</summary>
        Public ReadOnly Property AttachedParentTab As RibbonTab
            Get
                ' In this stub the result is the tab itself, because child tabs are listed beside
                ' the parent's and never combined. In the library it is the parent tab that the
                ' child tab was merged into.
                If Ribbon IsNot Nothing AndAlso Ribbon.Manager.MergedInto IsNot Nothing Then Return Me
                Return Nothing
            End Get
        End Property
    End Class

    Public Class RibbonTabCollection
        Inherits System.Collections.ObjectModel.Collection(Of RibbonTab)
        Private ReadOnly m_Ribbon As Ribbon

        Friend Sub New(ribbon As Ribbon)
            m_Ribbon = ribbon
        End Sub

        Public Sub AddRange(tabs As RibbonTab())
            For Each t In tabs
                Add(t)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As RibbonTab)
            item.Ribbon = m_Ribbon
            ' Adding or changing tabs, groups or their tools does not re-render here. Only
            ' SelectedTab, EndInit, setting a dock area's manager, MDI activation and disposal
            ' call Render, whereas the library shows such changes at once.
            MyBase.InsertItem(index, item)
        End Sub

        ''' <summary>The tab with the key, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(key As String) As RibbonTab
            Get
                Return Me.FirstOrDefault(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class Ribbon
        Private ReadOnly m_Tabs As RibbonTabCollection
        Private m_SelectedTab As RibbonTab
        Friend ReadOnly Manager As UltraToolbarsManager

        Friend Sub New(manager As UltraToolbarsManager)
            Me.Manager = manager
            m_Tabs = New RibbonTabCollection(Me)
        End Sub

        Public ReadOnly Property Tabs As RibbonTabCollection
            Get
                Return m_Tabs
            End Get
        End Property

        ''' <summary>
        ''' Here this returns the same collection as Tabs, whereas in the library it leaves out tabs
        ''' inherited from a base form's manager.
        ''' </summary>
        Public ReadOnly Property NonInheritedRibbonTabs As RibbonTabCollection
            Get
                Return m_Tabs
            End Get
        End Property

        ''' <summary>The tab shown; a merged child's tab may be selected in the parent's ribbon.</summary>
        Public Property SelectedTab As RibbonTab
            Get
                Dim shown = Manager.ShownTabs()
                If m_SelectedTab Is Nothing OrElse Not shown.Contains(m_SelectedTab) Then Return shown.FirstOrDefault()
                Return m_SelectedTab
            End Get
            Set(value As RibbonTab)
                m_SelectedTab = value
                Manager.Render()
            End Set
        End Property

        Public Property Visible As Boolean = True
        Public Property ApplicationMenuButtonImage As Image
    End Class

#End Region

    Public Class ToolEventArgs
        Inherits EventArgs

        Public Sub New(tool As ToolBase)
            Me.Tool = tool
        End Sub

        Public ReadOnly Property Tool As ToolBase
    End Class

    Public Class ToolClickEventArgs
        Inherits ToolEventArgs

        ''' <summary>
        ''' listToolItem is dropped in this stub, so handlers cannot see which list item was
        ''' clicked, as they can through the library's event arguments.
        ''' </summary>
        Public Sub New(tool As ToolBase, listToolItem As Object)
            MyBase.New(tool)
        End Sub
    End Class

    Public Delegate Sub ToolClickEventHandler(sender As Object, e As ToolClickEventArgs)
    Public Delegate Sub ToolEventHandler(sender As Object, e As ToolEventArgs)

    ''' <summary>The toolbars manager of a form.</summary>
    Public Class UltraToolbarsManager
        Inherits Component
        Implements ISupportInitialize

        Private Shared ReadOnly s_Managers As New List(Of UltraToolbarsManager)
        Private ReadOnly m_Tools As RootToolsCollection
        Private ReadOnly m_Ribbon As Ribbon
        Private m_Container As Control
        Private m_ActiveChild As UltraToolbarsManager
        Private m_Initializing As Boolean
        Friend ReadOnly DockAreas As New List(Of UltraToolbarsDockArea)
        Friend MergedInto As UltraToolbarsManager

        Public Event ToolClick As ToolClickEventHandler
        Public Event ToolValueChanged As ToolEventHandler

        Public Sub New()
            m_Tools = New RootToolsCollection(Me)
            m_Ribbon = New Ribbon(Me)
            SyncLock s_Managers
                s_Managers.Add(Me)
            End SyncLock
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property Tools As RootToolsCollection
            Get
                Return m_Tools
            End Get
        End Property

        Public ReadOnly Property Ribbon As Ribbon
            Get
                Return m_Ribbon
            End Get
        End Property

        Public ReadOnly Property ActiveMdiChildManager As UltraToolbarsManager
            Get
                Return m_ActiveChild
            End Get
        End Property

        Public Property DockWithinContainer As Control
            Get
                Return m_Container
            End Get
            Set(value As Control)
                Dim oldForm = TryCast(m_Container, Form)
                If oldForm IsNot Nothing Then RemoveHandler oldForm.MdiChildActivate, AddressOf Form_MdiChildActivate
                m_Container = value
                Dim frm = TryCast(value, Form)
                If frm IsNot Nothing Then AddHandler frm.MdiChildActivate, AddressOf Form_MdiChildActivate
            End Set
        End Property

        ''' <summary>
        ''' These settings are only stored, and nothing in this stub reads them, so unlike the
        ''' library they neither change the form's look nor save or restore toolbar settings.
        ''' </summary>
        Public Property DockWithinContainerBaseType As Type
        Public Property DesignerFlags As Integer
        Public Property FormDisplayStyle As FormDisplayStyle
        Public Property Office2007UICompatibility As Boolean
        Public Property SettingsKey As String
        Public Property ShowFullMenusDelay As Integer

        Friend Sub OnToolClick(tool As ToolBase)
            RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool, Nothing))
        End Sub

        Friend Sub OnToolValueChanged(tool As ToolBase)
            RaiseEvent ToolValueChanged(Me, New ToolEventArgs(tool))
        End Sub

        ''' <summary>The tabs shown: this ribbon's, with the active MDI child's merged in by MergeOrder.</summary>
        Friend Function ShownTabs() As List(Of RibbonTab)
            Dim lst As New List(Of RibbonTab)(m_Ribbon.Tabs)
            If m_ActiveChild IsNot Nothing Then lst.AddRange(m_ActiveChild.Ribbon.Tabs)
            ' A parent tab and a child tab with the same key show as two separate buttons, placed
            ' by MergeOrder and then by list position. In the library a child tab is merged into
            ' the parent tab with its key.
            Return lst.Select(Function(t, i) New With {t, i}).OrderBy(Function(x) x.t.MergeOrder).ThenBy(Function(x) x.i).Select(Function(x) x.t).ToList()
        End Function

        ''' <summary>The root tool with the key, in this manager or a merged child's.</summary>
        Friend Function FindTool(key As String) As ToolBase
            If m_Tools.Exists(key) Then Return m_Tools(key)
            If m_ActiveChild IsNot Nothing Then Return m_ActiveChild.FindTool(key)
            Return Nothing
        End Function

        ''' <summary>Shows the ribbon in the top dock area, or in the MDI parent's while merged.</summary>
        Friend Sub Render()
            If m_Initializing Then Return
            If MergedInto IsNot Nothing Then
                MergedInto.Render()
                Return
            End If
            Dim top = DockAreas.FirstOrDefault(Function(d) d.DockedPosition = DockedPosition.Top)
            If top IsNot Nothing Then top.ShowRibbon(Me)
        End Sub

        Private Sub Form_MdiChildActivate(sender As Object, e As EventArgs)
            Dim child = DirectCast(sender, Form).ActiveMdiChild
            Dim mgr As UltraToolbarsManager = Nothing
            If child IsNot Nothing AndAlso Not child.IsDisposed Then
                SyncLock s_Managers
                    mgr = s_Managers.FirstOrDefault(Function(m) m.DockWithinContainer Is child)
                End SyncLock
            End If
            If mgr Is m_ActiveChild Then Return
            If m_ActiveChild IsNot Nothing Then
                m_ActiveChild.MergedInto = Nothing
                For Each d In m_ActiveChild.DockAreas
                    d.Visible = True
                Next
            End If
            m_ActiveChild = mgr
            If mgr IsNot Nothing Then
                mgr.MergedInto = Me
                For Each d In mgr.DockAreas
                    d.Visible = False
                Next
            End If
            Render()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initializing = False
            Render()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                SyncLock s_Managers
                    s_Managers.Remove(Me)
                End SyncLock
                If MergedInto IsNot Nothing AndAlso MergedInto.m_ActiveChild Is Me Then
                    MergedInto.m_ActiveChild = Nothing
                    MergedInto.Render()
                End If
                MergedInto = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' A dock area of the manager on the form. The top one shows the ribbon: a row of tab buttons over a
    ''' ToolStrip with the selected tab's groups; the others take no room.
    ''' </summary>
    Public Class UltraToolbarsDockArea
        Inherits Control
        Private m_Manager As UltraToolbarsManager
        Private m_Position As DockedPosition
        Private ReadOnly m_TabStrip As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden, .RenderMode = ToolStripRenderMode.System}
        Private ReadOnly m_ToolStrip As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden, .AutoSize = False, .Height = 64}

        Public Sub New()
            Controls.Add(m_ToolStrip)
            Controls.Add(m_TabStrip)
            DockedPosition = DockedPosition.Top
        End Sub

        Public Property ToolbarsManager As UltraToolbarsManager
            Get
                Return m_Manager
            End Get
            Set(value As UltraToolbarsManager)
                If m_Manager IsNot Nothing Then m_Manager.DockAreas.Remove(Me)
                m_Manager = value
                If value IsNot Nothing Then
                    value.DockAreas.Add(Me)
                    value.Render()
                End If
            End Set
        End Property

        Public Property DockedPosition As DockedPosition
            Get
                Return m_Position
            End Get
            Set(value As DockedPosition)
                m_Position = value
                Select Case value
                    Case DockedPosition.Top : Dock = DockStyle.Top
                    Case DockedPosition.Bottom : Dock = DockStyle.Bottom
                    Case DockedPosition.Left : Dock = DockStyle.Left
                    Case DockedPosition.Right : Dock = DockStyle.Right
                End Select
                m_TabStrip.Visible = (value = DockedPosition.Top)
                m_ToolStrip.Visible = (value = DockedPosition.Top)
                FitSize()
            End Set
        End Property

        Public Property InitialResizeAreaExtent As Integer

        ''' <summary>
        ''' Only the top area takes room, as the ribbon's height. A bottom area is forced to zero
        ''' height and side areas to zero width, so nothing docked there shows, unlike the library's
        ''' dock areas, which size to their toolbars.
        ''' </summary>
        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            If m_Position = DockedPosition.Top Then
                height = ContentHeight()
            ElseIf m_Position = DockedPosition.Bottom Then
                height = 0
            Else
                width = 0
            End If
            MyBase.SetBoundsCore(x, y, width, height, specified)
        End Sub

        Private Function ContentHeight() As Integer
            If m_Manager Is Nothing OrElse Not m_Manager.Ribbon.Visible OrElse m_Manager.ShownTabs().Count = 0 Then Return 0
            Return m_TabStrip.Height + m_ToolStrip.Height
        End Function

        Private Sub FitSize()
            SetBounds(Left, Top, Width, Height)
        End Sub

        ''' <summary>Shows the manager's tabs and the selected tab's tools.</summary>
        Friend Sub ShowRibbon(manager As UltraToolbarsManager)
            Dim tabs = manager.ShownTabs()
            Dim selected = manager.Ribbon.SelectedTab
            m_TabStrip.SuspendLayout()
            m_ToolStrip.SuspendLayout()
            For Each old In m_TabStrip.Items.Cast(Of ToolStripItem).ToList()
                old.Dispose()
            Next
            m_TabStrip.Items.Clear()
            m_ToolStrip.Items.Clear()
            For Each rt In tabs
                Dim t = rt
                Dim btn As New ToolStripButton(If(rt.Caption, rt.Key)) With {.Checked = rt Is selected, .Tag = rt}
                AddHandler btn.Click, Sub(s, e) manager.Ribbon.SelectedTab = t
                m_TabStrip.Items.Add(btn)
            Next
            If selected IsNot Nothing Then
                For Each grp In selected.Groups
                    If m_ToolStrip.Items.Count > 0 Then m_ToolStrip.Items.Add(New ToolStripSeparator)
                    m_ToolStrip.Items.Add(New ToolStripLabel(grp.Caption) With {.ForeColor = SystemColors.GrayText})
                    For Each inst In grp.Tools
                        Dim tool = manager.FindTool(inst.Key)
                        If tool Is Nothing Then Continue For
                        Dim item = tool.Item
                        If item.Owner IsNot Nothing AndAlso item.Owner IsNot m_ToolStrip Then item.Owner.Items.Remove(item)
                        m_ToolStrip.Items.Add(item)
                        tool.UpdateItem()
                    Next
                Next
            End If
            m_ToolStrip.ResumeLayout()
            m_TabStrip.ResumeLayout()
            FitSize()
        End Sub
    End Class

End Namespace

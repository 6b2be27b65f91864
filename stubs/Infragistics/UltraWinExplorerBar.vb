' Stand-in for the vendor's explorer bar (namespace Infragistics.Win.UltraWinExplorerBar) in its
' navigator style: the selected group's container fills the bar, the group buttons sit below it, and a
' click on a group button selects that group and raises GroupClick.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.Infragistics.Win.UltraWinExplorerBar

    Public Enum GroupStyle
        [Default] = 0
        ListView
        ControlContainer
    End Enum

    Public Enum ItemStyle
        [Default] = 0
        Bullet
    End Enum

    Public Enum UltraExplorerBarStyle
        [Default] = 0
        OutlookNavigator
    End Enum

    Public Class GroupSettings
        ''' <summary>
        ''' Style is stored but never read, so LayoutGroups gives every group the same button and
        ''' container; the vendor's bar draws a ListView group as a list of items and a
        ''' ControlContainer group as its container.
        ''' </summary>
        Public Property Style As GroupStyle
    End Class

    Public Class ItemSettings
        Public Property Style As ItemStyle
    End Class

    ''' <summary>The control that a group shows.</summary>
    Public Class UltraExplorerBarContainerControl
        Inherits Panel
    End Class

    Public Class UltraExplorerBarGroup
        Private ReadOnly m_Settings As New GroupSettings
        Friend Button As Button

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Property Key As String
        Public Property Text As String
        Public Property Container As UltraExplorerBarContainerControl

        Public ReadOnly Property Settings As GroupSettings
            Get
                Return m_Settings
            End Get
        End Property
    End Class

    Public Class GroupsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraExplorerBarGroup)
        Private ReadOnly m_Bar As UltraExplorerBar

        Friend Sub New(bar As UltraExplorerBar)
            m_Bar = bar
        End Sub

        Public Sub AddRange(groups As UltraExplorerBarGroup())
            For Each g In groups
                Add(g)
            Next
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As UltraExplorerBarGroup
            Get
                Dim grp = Me.FirstOrDefault(Function(g) String.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase))
                If grp Is Nothing Then Throw New KeyNotFoundException("Key not found: " & key)
                Return grp
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As UltraExplorerBarGroup)
            MyBase.InsertItem(index, item)
            m_Bar.LayoutGroups()
        End Sub
    End Class

    Public Class GroupEventArgs
        Inherits EventArgs

        Public Sub New(group As UltraExplorerBarGroup)
            Me.Group = group
        End Sub

        Public ReadOnly Property Group As UltraExplorerBarGroup
    End Class

    Public Delegate Sub GroupClickEventHandler(sender As Object, e As GroupEventArgs)

    Public Class UltraExplorerBar
        Inherits Control
        Implements ISupportInitialize
        Private ReadOnly m_Groups As GroupsCollection
        Private ReadOnly m_GroupSettings As New GroupSettings
        Private ReadOnly m_ItemSettings As New ItemSettings
        Private m_SelectedGroup As UltraExplorerBarGroup

        Public Event GroupClick As GroupClickEventHandler

        Public Sub New()
            m_Groups = New GroupsCollection(Me)
        End Sub

        Public ReadOnly Property Groups As GroupsCollection
            Get
                Return m_Groups
            End Get
        End Property

        Public ReadOnly Property GroupSettings As GroupSettings
            Get
                Return m_GroupSettings
            End Get
        End Property

        Public ReadOnly Property ItemSettings As ItemSettings
            Get
                Return m_ItemSettings
            End Get
        End Property

        Public Property SettingsKey As String
        ''' <summary>
        ''' Never read: the bar is always laid out in navigator form, whereas the vendor's bar lays
        ''' out its Default style as stacked expandable groups.
        ''' </summary>
        Public Property Style As UltraExplorerBarStyle

        ''' <summary>The group shown; the first group until another is chosen.</summary>
        Public Property SelectedGroup As UltraExplorerBarGroup
            Get
                If m_SelectedGroup Is Nothing AndAlso m_Groups.Count > 0 Then Return m_Groups(0)
                Return m_SelectedGroup
            End Get
            Set(value As UltraExplorerBarGroup)
                m_SelectedGroup = value
                LayoutGroups()
            End Set
        End Property

        ''' <summary>Shows the selected group's container over the stacked group buttons.</summary>
        Friend Sub LayoutGroups()
            SuspendLayout()
            Dim selected = SelectedGroup
            For i = m_Groups.Count - 1 To 0 Step -1
                Dim grp = m_Groups(i)
                If grp.Button Is Nothing Then
                    grp.Button = New Button With {.Dock = DockStyle.Bottom, .Height = 30, .FlatStyle = FlatStyle.Flat, .TextAlign = ContentAlignment.MiddleLeft}
                    AddHandler grp.Button.Click, Sub(s, e) OnGroupButtonClick(grp)
                    Controls.Add(grp.Button)
                End If
                grp.Button.Text = grp.Text
                grp.Button.Font = New Font(Font, If(grp Is selected, FontStyle.Bold, FontStyle.Regular))
                If grp.Container IsNot Nothing Then
                    If grp.Container.Parent IsNot Me Then Controls.Add(grp.Container)
                    grp.Container.Dock = DockStyle.Fill
                    grp.Container.Visible = grp Is selected
                    If grp Is selected Then grp.Container.BringToFront()
                End If
            Next
            ResumeLayout()
        End Sub

        Private Sub OnGroupButtonClick(grp As UltraExplorerBarGroup)
            SelectedGroup = grp
            RaiseEvent GroupClick(Me, New GroupEventArgs(grp))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            LayoutGroups()
        End Sub
    End Class

End Namespace

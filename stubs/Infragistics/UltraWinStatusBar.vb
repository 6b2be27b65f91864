' Stand-in for the vendor's status bar (namespace Infragistics.Win.UltraWinStatusBar), built on a
' StatusStrip: panels by key with text, visibility, width, tool tip and appearance; a panel in button
' style raises ButtonClick when clicked.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win

Namespace Global.Infragistics.Win.UltraWinStatusBar

    ''' <summary>
    ''' Each UltraStatusPanel owns one ToolStripStatusLabel, which PanelsCollection inserts into the
    ''' bar's Items at the panel's own index; it routes the label's Click to the bar, and the bar
    ''' raises ButtonClick only when that panel's Style is Button. Panel properties write through to
    ''' the label: SizingMode Spring makes it spring, otherwise a Width above zero fixes its width
    ''' and zero or less lets it size itself, and every Changed of the current Appearance reapplies
    ''' its colors.
    ''' </summary>
    Public Enum PanelStyle
        Text = 0
        Button
    End Enum

    Public Enum PanelSizingMode
        [Default] = 0
        Fixed
        Spring
        Automatic
    End Enum

    Public Class UltraStatusPanel
        Friend ReadOnly Label As New ToolStripStatusLabel With {.TextAlign = ContentAlignment.MiddleLeft, .AutoSize = True}
        Private m_Appearance As New Appearance
        Private m_Style As PanelStyle
        Private m_SizingMode As PanelSizingMode
        Private m_Width As Integer

        Public Sub New()
            AddHandler m_Appearance.Changed, AddressOf ApplyAppearance
        End Sub

        Public Property Key As String
        Public Property Tag As Object

        Public Property Text As String
            Get
                Return Label.Text
            End Get
            Set(value As String)
                Label.Text = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Label.Available
            End Get
            Set(value As Boolean)
                Label.Available = value
                ' Mono lays a strip out again only when asked: an item shown later would stay hidden.
                If Label.Owner IsNot Nothing Then Label.Owner.PerformLayout()
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return Label.ToolTipText
            End Get
            Set(value As String)
                Label.ToolTipText = value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_Width
            End Get
            Set(value As Integer)
                m_Width = value
                ApplySize()
            End Set
        End Property

        Public Property SizingMode As PanelSizingMode
            Get
                Return m_SizingMode
            End Get
            Set(value As PanelSizingMode)
                m_SizingMode = value
                ApplySize()
            End Set
        End Property

        Public Property Style As PanelStyle
            Get
                Return m_Style
            End Get
            Set(value As PanelStyle)
                m_Style = value
                Label.IsLink = (value = PanelStyle.Button)
                ApplyAppearance(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Appearance As Appearance
            Get
                Return m_Appearance
            End Get
            Set(value As Appearance)
                RemoveHandler m_Appearance.Changed, AddressOf ApplyAppearance
                m_Appearance = If(value, New Appearance)
                AddHandler m_Appearance.Changed, AddressOf ApplyAppearance
                ApplyAppearance(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub ApplySize()
            Label.Spring = (m_SizingMode = PanelSizingMode.Spring)
            Label.AutoSize = Not Label.Spring AndAlso m_Width <= 0
            If Not Label.AutoSize AndAlso Not Label.Spring Then Label.Width = m_Width
        End Sub

        ''' <summary>
        ''' In this stub only ForeColor and the underline flag reach the label, and the appearance's
        ''' back color, font face and image are ignored, unlike the library's panels.
        ''' </summary>
        Private Sub ApplyAppearance(sender As Object, e As EventArgs)
            Dim color = m_Appearance.ForeColor
            Label.ForeColor = If(color.IsEmpty, SystemColors.ControlText, color)
            Label.LinkColor = Label.ForeColor
            Label.LinkBehavior = If(m_Appearance.FontData.Underline = DefaultableBoolean.True, LinkBehavior.AlwaysUnderline, LinkBehavior.NeverUnderline)
        End Sub
    End Class

    Public Class PanelsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraStatusPanel)
        Private ReadOnly m_Bar As UltraStatusBar

        Friend Sub New(bar As UltraStatusBar)
            m_Bar = bar
        End Sub

        Public Sub AddRange(panels As UltraStatusPanel())
            For Each p In panels
                Add(p)
            Next
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As UltraStatusPanel
            Get
                Dim pnl = Me.FirstOrDefault(Function(p) String.Equals(p.Key, key, StringComparison.OrdinalIgnoreCase))
                If pnl Is Nothing Then Throw New KeyNotFoundException("Key not found: " & key)
                Return pnl
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As UltraStatusPanel)
            MyBase.InsertItem(index, item)
            m_Bar.Items.Insert(index, item.Label)
            AddHandler item.Label.Click, Sub(s, e) m_Bar.OnPanelClick(item)
        End Sub
    End Class

    Public Class PanelEventArgs
        Inherits EventArgs

        Public Sub New(panel As UltraStatusPanel)
            Me.Panel = panel
        End Sub

        Public ReadOnly Property Panel As UltraStatusPanel
    End Class

    Public Delegate Sub PanelEventHandler(sender As Object, e As PanelEventArgs)

    Public Class UltraStatusBar
        Inherits StatusStrip
        Implements ISupportInitialize
        Private ReadOnly m_Panels As PanelsCollection

        Public Event ButtonClick As PanelEventHandler

        Public Sub New()
            m_Panels = New PanelsCollection(Me)
            SizingGrip = False
        End Sub

        Public ReadOnly Property Panels As PanelsCollection
            Get
                Return m_Panels
            End Get
        End Property

        Public Property Appearance As Appearance

        Friend Sub OnPanelClick(panel As UltraStatusPanel)
            If panel.Style = PanelStyle.Button Then RaiseEvent ButtonClick(Me, New PanelEventArgs(panel))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

' Stand-in for the vendor's tree control (namespace Infragistics.Win.UltraWinTree), built on a TreeView:
' nodes with keys, selection and expansion, and AfterSelect with the newly selected nodes.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win

Namespace Global.Infragistics.Win.UltraWinTree

    ''' <summary>
    ''' Imitates the vendor's tree on a WinForms TreeView. Nodes keep their key in the TreeView's
    ''' Name, and the selection holds at most one node. The tree raises its own AfterSelect for user
    ''' selections and for code that sets a node's Selected, and the Friend SelectingInCode flag
    ''' tells the select overrides which case they are handling.
    ''' </summary>
    Public Enum UltraTreeDisplayStyle
        [Default] = 0
        Standard
        WindowsVista
    End Enum

    Public Enum HideExpansionIndicators
        [Default] = 0
        Never
        Always
    End Enum

    Public Enum ScrollBounds
        [Default] = 0
        ScrollToLastItem
        ScrollToFill
    End Enum

    Public Enum ViewStyle
        [Default] = 0
        Standard
        Grid
    End Enum

    Public Enum SelectType
        [Default] = 0
        None
        [Single]
        Extended
    End Enum

    Public Class UltraTreeColumnSet
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property CellAppearance As Appearance
    End Class

    Public Class ColumnSettings
        Public Property RootColumnSet As UltraTreeColumnSet
    End Class

    Public Class Override
        Public Property SelectedNodeAppearance As Appearance
        ''' <summary>
        ''' This value is only stored: the tree always selects a single node, whereas the vendor's
        ''' Extended lets the user select several nodes at once.
        ''' </summary>
        Public Property SelectionType As SelectType
    End Class

    ''' <summary>A node: Key is the node's name in the TreeView.</summary>
    Public Class UltraTreeNode
        Inherits TreeNode
        Private ReadOnly m_LeftImages As New List(Of Object)

        Public Sub New()
        End Sub

        Public Sub New(key As String, text As String)
            MyBase.New(text)
            Name = key
        End Sub

        Public Property Key As String
            Get
                Return Name
            End Get
            Set(value As String)
                Name = value
            End Set
        End Property

        Public Shadows ReadOnly Property Parent As UltraTreeNode
            Get
                Return TryCast(MyBase.Parent, UltraTreeNode)
            End Get
        End Property

        Public Property Expanded As Boolean
            Get
                Return IsExpanded
            End Get
            Set(value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return TreeView IsNot Nothing AndAlso TreeView.SelectedNode Is Me
            End Get
            Set(value As Boolean)
                If TreeView Is Nothing Then Return
                If value Then
                    Dim tree = TryCast(TreeView, UltraTree)
                    If tree IsNot Nothing Then tree.SelectingInCode = True
                    Try
                        TreeView.SelectedNode = Me
                    Finally
                        If tree IsNot Nothing Then tree.SelectingInCode = False
                    End Try
                ElseIf Selected Then
                    TreeView.SelectedNode = Nothing
                End If
            End Set
        End Property

        ''' <summary>
        ''' Images added here are only kept in this list and are never drawn, whereas the vendor's
        ''' node shows them to the left of its text.
        ''' </summary>
        Public ReadOnly Property LeftImages As List(Of Object)
            Get
                Return m_LeftImages
            End Get
        End Property
    End Class

    ''' <summary>Selected nodes (the tree selects one at a time).</summary>
    Public Class SelectedNodesCollection
        Implements IEnumerable(Of UltraTreeNode)
        Private ReadOnly m_Tree As UltraTree
        Private ReadOnly m_Fixed As List(Of UltraTreeNode)

        Friend Sub New(tree As UltraTree)
            m_Tree = tree
        End Sub

        Friend Sub New(nodes As List(Of UltraTreeNode))
            m_Fixed = nodes
        End Sub

        Private Function List() As List(Of UltraTreeNode)
            If m_Fixed IsNot Nothing Then Return m_Fixed
            Dim node = TryCast(m_Tree.SelectedNode, UltraTreeNode)
            Return If(node Is Nothing, New List(Of UltraTreeNode), New List(Of UltraTreeNode) From {node})
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return List().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraTreeNode
            Get
                Return List()(index)
            End Get
        End Property

        Public Sub Clear()
            If m_Tree IsNot Nothing Then m_Tree.SelectedNode = Nothing
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of UltraTreeNode) Implements IEnumerable(Of UltraTreeNode).GetEnumerator
            Return List().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class SelectEventArgs
        Inherits EventArgs

        Public Sub New(newSelections As SelectedNodesCollection)
            Me.NewSelections = newSelections
        End Sub

        Public ReadOnly Property NewSelections As SelectedNodesCollection
    End Class

    Public Delegate Sub AfterNodeSelectEventHandler(sender As Object, e As SelectEventArgs)

    ''' <summary>The tree control.</summary>
    Public Class UltraTree
        Inherits TreeView
        Implements ISupportInitialize
        Private ReadOnly m_SelectedNodes As SelectedNodesCollection
        Private ReadOnly m_ColumnSettings As New ColumnSettings

        ''' <summary>Raised after the user or the code selects a node, with the selection.</summary>
        Public Shadows Event AfterSelect As AfterNodeSelectEventHandler

        Public Sub New()
            m_SelectedNodes = New SelectedNodesCollection(Me)
            HideSelection = False
        End Sub

        Public ReadOnly Property SelectedNodes As SelectedNodesCollection
            Get
                Return m_SelectedNodes
            End Get
        End Property

        Public ReadOnly Property ColumnSettings As ColumnSettings
            Get
                Return m_ColumnSettings
            End Get
        End Property

        Public Property Override As New Override
        ''' <summary>
        ''' These display settings are only stored and do not change how this TreeView looks,
        ''' whereas the vendor's tree draws itself according to them.
        ''' </summary>
        Public Property DisplayStyle As UltraTreeDisplayStyle
        Public Property HideExpansionIndicators As HideExpansionIndicators
        Public Property ImageTransparentColor As Color
        Public Property NodeConnectorColor As Color
        Public Property ScrollBounds As ScrollBounds
        Public Property ViewStyle As ViewStyle

        Friend SelectingInCode As Boolean

        ''' <summary>
        ''' The vendor's tree selects nothing when it gets the focus; a TreeView picks a node then, and a click on
        ''' that node would change nothing and raise no AfterSelect.
        ''' </summary>
        Protected Overrides Sub OnBeforeSelect(e As TreeViewCancelEventArgs)
            If e.Action = TreeViewAction.Unknown AndAlso Not SelectingInCode AndAlso SelectedNode Is Nothing Then e.Cancel = True
            MyBase.OnBeforeSelect(e)
        End Sub

        ''' <summary>
        ''' Raises AfterSelect for a node that the user selects or that the code selects through the node's
        ''' Selected; not when a selection is cleared, nor for the TreeView's own pick of a node on focus.
        ''' </summary>
        Protected Overrides Sub OnAfterSelect(e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            Dim node = TryCast(e.Node, UltraTreeNode)
            If node Is Nothing OrElse SelectedNode IsNot node Then Return
            If e.Action = TreeViewAction.Unknown AndAlso Not SelectingInCode Then Return
            RaiseEvent AfterSelect(Me, New SelectEventArgs(New SelectedNodesCollection(New List(Of UltraTreeNode) From {node})))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

' Stand-in for Infragistics.Win.UltraWinTree: UltraTree is a Windows Forms TreeView whose nodes are
' UltraTreeNodes (keys, DataKey, Override appearances shown as node colours, font and image).
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinTree

    ' The designers cast 3 for the style that another form names Grid.
    Public Enum ViewStyle
        Grid = 3
    End Enum

    Public Enum ShowExpansionIndicator
        CheckOnExpand = 1
        WhenChildrenExist = 2
    End Enum

    Public Enum NodeDoubleClickAction
        ToggleExpansion = 1
        ExpandCollapseNode = 2
    End Enum

    Public Delegate Sub TreeScrollEventHandler(sender As Object, e As TreeScrollEventArgs)

    Public Class TreeScrollEventArgs
        Inherits EventArgs
    End Class

    Public Class UltraTree
        Inherits TreeView
        Implements ISupportInitialize

        Private Const WM_VSCROLL As Integer = &H115
        Private ReadOnly _nodes As TreeNodesCollection

        Public Event Scroll As TreeScrollEventHandler

        Public Sub New()
            _nodes = New TreeNodesCollection(MyBase.Nodes)
            SelectedNodes = New SelectedNodesCollection(Me)
            DrawMode = TreeViewDrawMode.OwnerDrawText
        End Sub

        ' The node texts are drawn here with the node's colours and font, and a struck-out node gets
        ' its line drawn (not every text renderer draws the Strikeout style).
        Protected Overrides Sub OnDrawNode(e As DrawTreeNodeEventArgs)
            MyBase.OnDrawNode(e)
            If e.Bounds.IsEmpty Then Return
            Dim nodeFont As Font = If(e.Node.NodeFont, Font)
            Dim selected As Boolean = (e.State And TreeNodeStates.Selected) <> 0
            ' A selected node always gets the system highlight colours here and the colours of
            ' SelectedNodeAppearance are ignored, unlike Infragistics, which draws a selected node
            ' with that appearance.
            Dim back As Color = If(selected, SystemColors.Highlight, If(e.Node.BackColor.IsEmpty, BackColor, e.Node.BackColor))
            Dim fore As Color = If(selected, SystemColors.HighlightText, If(e.Node.ForeColor.IsEmpty, ForeColor, e.Node.ForeColor))
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.NoPrefix Or TextFormatFlags.NoPadding
            Using b As New SolidBrush(back)
                e.Graphics.FillRectangle(b, e.Bounds)
            End Using
            TextRenderer.DrawText(e.Graphics, e.Node.Text, nodeFont, e.Bounds, fore, flags)
            If nodeFont.Strikeout Then
                Dim y As Integer = e.Bounds.Top + e.Bounds.Height \ 2
                Dim w As Integer = Math.Min(e.Bounds.Width, TextRenderer.MeasureText(e.Graphics, e.Node.Text, nodeFont, e.Bounds.Size, flags).Width)
                Using p As New Pen(fore)
                    e.Graphics.DrawLine(p, e.Bounds.Left, y, e.Bounds.Left + w, y)
                End Using
            End If
        End Sub

        Public Shadows ReadOnly Property Nodes As TreeNodesCollection
            Get
                Return _nodes
            End Get
        End Property

        ''' <summary>
        ''' ViewStyle and ColumnSettings are only stored, so this stub always draws a plain tree; in
        ''' Infragistics the Grid style lays the nodes out with columns.
        ''' </summary>
        Public Property ViewStyle As ViewStyle
        ''' <summary>
        ''' The tree-level Override is applied to no node here, so its appearances,
        ''' NodeDoubleClickAction and ShowExpansionIndicator have no effect, whereas in Infragistics
        ''' they serve as defaults for every node.
        ''' </summary>
        Public ReadOnly Property Override As New UltraTreeOverride
        Public ReadOnly Property ColumnSettings As New UltraTreeColumnSettings
        Public ReadOnly Property SelectedNodes As SelectedNodesCollection

        Public Property ActiveNode As UltraTreeNode
            Get
                Return TryCast(SelectedNode, UltraTreeNode)
            End Get
            Set(value As UltraTreeNode)
                SelectedNode = value
            End Set
        End Property

        Public Shadows Property TopNode As UltraTreeNode
            Get
                Return TryCast(MyBase.TopNode, UltraTreeNode)
            End Get
            Set(value As UltraTreeNode)
                MyBase.TopNode = value
                RaiseEvent Scroll(Me, New TreeScrollEventArgs)
            End Set
        End Property

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            RaiseEvent Scroll(Me, New TreeScrollEventArgs)
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            MyBase.WndProc(m)
            If m.Msg = WM_VSCROLL Then RaiseEvent Scroll(Me, New TreeScrollEventArgs)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraTreeNode
        Inherits TreeNode

        Private ReadOnly _nodes As TreeNodesCollection

        Public Sub New(key As String)
            Name = key
            _nodes = New TreeNodesCollection(MyBase.Nodes)
            AddHandler Override.NodeAppearance.Changed, AddressOf ApplyAppearance
            AddHandler Override.SelectedNodeAppearance.Changed, AddressOf ApplyAppearance
        End Sub

        Public Property DataKey As Object
        Public ReadOnly Property Override As New UltraTreeOverride

        Public Shadows ReadOnly Property Nodes As TreeNodesCollection
            Get
                Return _nodes
            End Get
        End Property

        Public Shadows ReadOnly Property Parent As UltraTreeNode
            Get
                Return TryCast(MyBase.Parent, UltraTreeNode)
            End Get
        End Property

        Public ReadOnly Property HasNodes As Boolean
            Get
                Return MyBase.Nodes.Count > 0
            End Get
        End Property

        Public ReadOnly Property IsInView As Boolean
            Get
                Return IsVisible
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
                    TreeView.SelectedNode = Me
                ElseIf TreeView.SelectedNode Is Me Then
                    TreeView.SelectedNode = Nothing
                End If
            End Set
        End Property

        Private Sub ApplyAppearance(sender As Object, e As EventArgs)
            Dim a As Appearance = Override.NodeAppearance
            ForeColor = a.ForeColor
            BackColor = a.BackColor
            NodeFont = a.FontData.MakeFont(If(TreeView IsNot Nothing, TreeView.Font, Control.DefaultFont))
            If TypeOf a.Image Is Integer Then ImageIndex = CInt(a.Image)
            Dim sel As Object = Override.SelectedNodeAppearance.Image
            If TypeOf sel Is Integer Then SelectedImageIndex = CInt(sel)
        End Sub
    End Class

    ''' <summary>The child nodes of a tree or node; Add(key) makes the new node.</summary>
    Public Class TreeNodesCollection
        Implements IEnumerable

        Private ReadOnly _inner As TreeNodeCollection

        Friend Sub New(inner As TreeNodeCollection)
            _inner = inner
        End Sub

        Public Function Add(key As String) As UltraTreeNode
            Dim node As New UltraTreeNode(key)
            _inner.Add(node)
            Return node
        End Function

        Public Sub Clear()
            _inner.Clear()
        End Sub

        Public Function GetEnumerator() As NodeEnumerator
            Dim list As New List(Of UltraTreeNode)
            For Each node As TreeNode In _inner
                list.Add(DirectCast(node, UltraTreeNode))
            Next
            Return New NodeEnumerator(list)
        End Function

        Private Function GetEnumeratorObject() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class NodeEnumerator
        Implements IEnumerator

        Private ReadOnly _list As List(Of UltraTreeNode)
        Private _index As Integer = -1

        Friend Sub New(list As List(Of UltraTreeNode))
            _list = list
        End Sub

        Public ReadOnly Property Current As UltraTreeNode
            Get
                Return _list(_index)
            End Get
        End Property

        Private ReadOnly Property CurrentObject As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            _index += 1
            Return _index < _list.Count
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            _index = -1
        End Sub
    End Class

    ''' <summary>The selected node of the tree (one at most).</summary>
    Public Class SelectedNodesCollection
        Implements IEnumerable

        Private ReadOnly _tree As UltraTree

        Friend Sub New(tree As UltraTree)
            _tree = tree
        End Sub

        Public Sub Clear()
            _tree.SelectedNode = Nothing
        End Sub

        Public Function GetEnumerator() As NodeEnumerator
            Dim list As New List(Of UltraTreeNode)
            ' At most one node is returned because the underlying TreeView selects only one, while
            ' Infragistics can have several nodes selected.
            If _tree.ActiveNode IsNot Nothing Then list.Add(_tree.ActiveNode)
            Return New NodeEnumerator(list)
        End Function

        Private Function GetEnumeratorObject() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class UltraTreeOverride
        Public Property NodeDoubleClickAction As NodeDoubleClickAction
        Public Property ShowExpansionIndicator As ShowExpansionIndicator
        Public ReadOnly Property NodeAppearance As New Appearance
        Public ReadOnly Property SelectedNodeAppearance As New Appearance
    End Class

    Public Class UltraTreeColumnSettings
        Public Property RootColumnSet As UltraTreeColumnSet
    End Class

    Public Class UltraTreeColumnSet
    End Class

End Namespace

' Stand-in for the DevComponents AdvTree / DotNetBar controls, which can't be had here; it is not
' the real library. It has only the members that QUAVOVIK calls, built on WinForms' TreeView:
' nodes with images, multi-selection (Ctrl+click), GetNodeAt, and drag and drop of nodes in the
' data format "DevComponents.AdvTree.Node" within one tree and between two trees, with the
' events BeforeNodeDrop, AfterNodeDrop and NodeDragFeedback. Styles are kept, not drawn.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    Public Enum eCornerType
        Square
    End Enum

    Public Enum eStyleBorderType
        None
        Solid
    End Enum

    Public Class ElementStyle
        Public Property [Class] As String
        Public Property CornerType As eCornerType
        Public Property Name As String
        Public Property Description As String
        Public Property TextColor As Color
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BackColorGradientAngle As Integer
        Public Property BorderColor As Color
        Public Property BorderBottom As eStyleBorderType
        Public Property BorderLeft As eStyleBorderType
        Public Property BorderRight As eStyleBorderType
        Public Property BorderTop As eStyleBorderType
        Public Property BorderBottomWidth As Integer
        Public Property BorderLeftWidth As Integer
        Public Property BorderRightWidth As Integer
        Public Property BorderTopWidth As Integer
        Public Property CornerDiameter As Integer
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
    End Class

End Namespace

Namespace DevComponents.AdvTree

    Public Class NodeConnector
        Public Property LineColor As Color
    End Class

    Public Class Node
        Inherits TreeNode

        Private m_nodes As NodeCollection

        Public Shadows ReadOnly Property Nodes As NodeCollection
            Get
                If m_nodes Is Nothing Then m_nodes = New NodeCollection(MyBase.Nodes)
                Return m_nodes
            End Get
        End Property

        Public Shadows ReadOnly Property Parent As Node
            Get
                Return CType(MyBase.Parent, Node)
            End Get
        End Property

        Public Shadows ReadOnly Property NextNode As Node
            Get
                Return CType(MyBase.NextNode, Node)
            End Get
        End Property

        Public Shadows ReadOnly Property PrevNode As Node
            Get
                Return CType(MyBase.PrevNode, Node)
            End Get
        End Property

        Public ReadOnly Property TreeControl As AdvTree
            Get
                Return CType(TreeView, AdvTree)
            End Get
        End Property

        ' The selected node keeps its own image.
        Public Shadows Property ImageIndex As Integer
            Get
                Return MyBase.ImageIndex
            End Get
            Set(value As Integer)
                MyBase.ImageIndex = value
                SelectedImageIndex = value
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return IsExpanded
            End Get
            Set(value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property
    End Class

    Public Class NodeCollection
        Implements IEnumerable

        Private ReadOnly items As TreeNodeCollection

        Friend Sub New(items As TreeNodeCollection)
            Me.items = items
        End Sub

        ' A node that stands elsewhere, in this tree or another, moves here.
        Public Function Add(node As Node) As Integer
            If node.TreeView IsNot Nothing OrElse node.Parent IsNot Nothing Then node.Remove()
            Return items.Add(node)
        End Function

        Public Sub AddRange(nodes As Node())
            For Each n As Node In nodes
                Add(n)
            Next
        End Sub

        Public Sub Remove(node As Node)
            items.Remove(node)
        End Sub

        Public Sub Clear()
            items.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Node
            Get
                Return CType(items(index), Node)
            End Get
        End Property

        ' Sorts these nodes by their text; the tree's selection stays and raises no events.
        Public Sub Sort()
            Dim sorted = items.Cast(Of Node).OrderBy(Function(n) n.Text, StringComparer.CurrentCulture).ToList()
            If sorted.SequenceEqual(items.Cast(Of Node)) Then Exit Sub
            Dim tree As AdvTree = Nothing
            If sorted.Count > 0 Then tree = sorted(0).TreeControl
            Dim selected As Node = Nothing
            If tree IsNot Nothing Then selected = tree.SelectedNode : tree.Quiet = True
            Try
                items.Clear()
                For Each n As Node In sorted
                    items.Add(n)
                Next
                If tree IsNot Nothing AndAlso selected IsNot Nothing AndAlso selected.TreeView Is tree Then tree.SelectedNode = selected
            Finally
                If tree IsNot Nothing Then tree.Quiet = False
            End Try
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class AdvTreeNodeEventArgs
        Inherits EventArgs
        Public Property Node As Node
        Public Sub New(node As Node)
            Me.Node = node
        End Sub
    End Class

    Public Class AdvTreeNodeCancelEventArgs
        Inherits CancelEventArgs
        Public Property Node As Node
        Public Sub New(node As Node)
            Me.Node = node
        End Sub
    End Class

    Public Class TreeNodeMouseEventArgs
        Inherits EventArgs
        Public Property Node As Node
        Public Sub New(node As Node)
            Me.Node = node
        End Sub
    End Class

    Public Class TreeDragDropEventArgs
        Inherits CancelEventArgs
        Public Property Node As Node
        Public Property Nodes As Node()
        Public Property OldParentNode As Node
        Public Property NewParentNode As Node
    End Class

    Public Class TreeDragFeedbackEventArgs
        Inherits EventArgs
        Public Property ParentNode As Node
        Public Property DragNode As Node
        Public Property AllowDrop As Boolean = True
        Public Property Effect As DragDropEffects
    End Class

    Public Class AdvTree
        Inherits TreeView
        Implements ISupportInitialize

        Public Const NodeFormat As String = "DevComponents.AdvTree.Node"

        Private m_nodes As NodeCollection
        Private ReadOnly m_selected As New List(Of Node)
        Private m_hover As Node
        Friend Quiet As Boolean

        Public Event BeforeNodeSelect(sender As Object, e As AdvTreeNodeCancelEventArgs)
        Public Event AfterNodeSelect(sender As Object, e As AdvTreeNodeEventArgs)
        Public Event BeforeNodeDragStart(sender As Object, e As AdvTreeNodeCancelEventArgs)
        Public Event BeforeNodeDrop(sender As Object, e As TreeDragDropEventArgs)
        Public Event AfterNodeDrop(sender As Object, e As TreeDragDropEventArgs)
        Public Event NodeDragFeedback(sender As Object, e As TreeDragFeedbackEventArgs)
        Public Event NodeMouseEnter(sender As Object, e As TreeNodeMouseEventArgs)

        Public Property LicenseKey As String
        Public Property MultiSelect As Boolean
        Public Property DragDropEnabled As Boolean = True
        ''' <summary>
        ''' Stored only and never read: a drag here always moves the node, whereas AdvTree copies it
        ''' when this is set and Ctrl is held.
        ''' </summary>
        Public Property DragDropNodeCopyEnabled As Boolean
        Public Property NodesConnector As NodeConnector
        Public Property NodeStyle As DotNetBar.ElementStyle
        Public Property NodeStyleSelected As DotNetBar.ElementStyle
        Public ReadOnly Property BackgroundStyle As New DotNetBar.ElementStyle
        Public ReadOnly Property Styles As New List(Of DotNetBar.ElementStyle)

        Public Sub New()
            HideSelection = False
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Shadows ReadOnly Property Nodes As NodeCollection
            Get
                If m_nodes Is Nothing Then m_nodes = New NodeCollection(MyBase.Nodes)
                Return m_nodes
            End Get
        End Property

        Public Shadows Property SelectedNode As Node
            Get
                Return CType(MyBase.SelectedNode, Node)
            End Get
            Set(value As Node)
                MyBase.SelectedNode = value
            End Set
        End Property

        ' The selected node and the nodes added to it with Ctrl+click, while they stand in this tree.
        Public ReadOnly Property SelectedNodes As List(Of Node)
            Get
                m_selected.RemoveAll(Function(n) n.TreeView IsNot Me)
                If m_selected.Count = 0 AndAlso SelectedNode IsNot Nothing Then m_selected.Add(SelectedNode)
                Return m_selected
            End Get
        End Property

        Public Shadows Function GetNodeAt(pt As Point) As Node
            Return CType(MyBase.GetNodeAt(pt), Node)
        End Function

        Protected Overrides Sub OnBeforeSelect(e As TreeViewCancelEventArgs)
            If Not Quiet Then
                Dim args As New AdvTreeNodeCancelEventArgs(CType(e.Node, Node))
                RaiseEvent BeforeNodeSelect(Me, args)
                e.Cancel = args.Cancel
            End If
            MyBase.OnBeforeSelect(e)
        End Sub

        Protected Overrides Sub OnAfterSelect(e As TreeViewEventArgs)
            If Quiet Then Exit Sub
            Dim node = CType(e.Node, Node)
            If Not (MultiSelect AndAlso (ModifierKeys And Keys.Control) = Keys.Control) Then
                For Each n As Node In m_selected
                    n.BackColor = Color.Empty
                    n.ForeColor = Color.Empty
                Next
                m_selected.Clear()
            End If
            If node IsNot Nothing AndAlso Not m_selected.Contains(node) Then m_selected.Add(node)
            For Each n As Node In m_selected.Where(Function(x) x IsNot node)
                n.BackColor = SystemColors.Highlight
                n.ForeColor = SystemColors.HighlightText
            Next
            MyBase.OnAfterSelect(e)
            RaiseEvent AfterNodeSelect(Me, New AdvTreeNodeEventArgs(node))
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            Dim node = GetNodeAt(e.Location)
            If node IsNot m_hover Then
                m_hover = node
                If node IsNot Nothing Then RaiseEvent NodeMouseEnter(Me, New TreeNodeMouseEventArgs(node))
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnItemDrag(e As ItemDragEventArgs)
            MyBase.OnItemDrag(e)
            Dim node = TryCast(e.Item, Node)
            If Not DragDropEnabled OrElse node Is Nothing Then Exit Sub
            Dim args As New AdvTreeNodeCancelEventArgs(node)
            RaiseEvent BeforeNodeDragStart(Me, args)
            If args.Cancel Then Exit Sub
            DoDragDrop(New DataObject(NodeFormat, node), DragDropEffects.All)
        End Sub

        ' The node under the pointer, where the dragged node may go; Nothing where it can't.
        Private Function Drop_Target(e As DragEventArgs, ByRef node As Node) As Node
            If Not DragDropEnabled OrElse Not e.Data.GetDataPresent(NodeFormat, True) Then Return Nothing
            node = CType(e.Data.GetData(NodeFormat), Node)
            Dim target = GetNodeAt(PointToClient(New Point(e.X, e.Y)))
            Dim up = target
            Do While up IsNot Nothing
                If up Is node Then Return Nothing
                up = up.Parent
            Loop
            Return target
        End Function

        Protected Overrides Sub OnDragOver(e As DragEventArgs)
            MyBase.OnDragOver(e)
            Dim node As Node = Nothing
            Dim target = Drop_Target(e, node)
            If node Is Nothing Then Exit Sub
            If target Is Nothing Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            Dim args As New TreeDragFeedbackEventArgs With {.ParentNode = target, .DragNode = node, .Effect = DragDropEffects.Move}
            RaiseEvent NodeDragFeedback(Me, args)
            e.Effect = If(args.AllowDrop, DragDropEffects.Move, DragDropEffects.None)
        End Sub

        ' Moves the dropped node under the node it was dropped on, after BeforeNodeDrop let it.
        Protected Overrides Sub OnDragDrop(e As DragEventArgs)
            MyBase.OnDragDrop(e)
            Dim node As Node = Nothing
            Dim target = Drop_Target(e, node)
            If target Is Nothing Then Exit Sub
            Dim args As New TreeDragDropEventArgs With {.Node = node, .Nodes = {node}, .OldParentNode = node.Parent, .NewParentNode = target}
            RaiseEvent BeforeNodeDrop(Me, args)
            If args.Cancel Then Exit Sub
            target.Nodes.Add(node)
            target.Expand()
            RaiseEvent AfterNodeDrop(Me, args)
        End Sub
    End Class

End Namespace

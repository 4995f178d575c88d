' Stand-in for the outside MWControlSuite library (a multi-select TreeView), written for DALROTO's
' CSpeakerTreeView from the members it calls: several nodes of one branch can be selected
' (Ctrl+click toggles, Shift+click takes the range among siblings); dragging the pressed node drags the whole
' selection as an ArrayList of MWTreeNodeWrapper (with the selection Hashtable beside it); a drop
' inside the tree first moves the nodes (in, above or below the node under the mouse), and only
' then raises DragDrop, where tnDragAndDropOldParent still tells where they came from. Each DragOver
' starts from the effect DragEnter set.

Public Enum DropMode
    DropIn
    DropAbove
    DropBelow
End Enum

Public Enum DropModeOrigin
    NoRestriction
End Enum

Public Enum TreeViewMultiSelect
    MultiSameBranch
End Enum

Public Enum RubberbandSelectionMode
    RubberbandDashed
End Enum

''' <summary>Cache of brushes the tree draws with (a designer-set property; nothing is cached here).</summary>
Public Class MWCacheBrushes
End Class

''' <summary>Cache of pens the tree draws with (a designer-set property; nothing is cached here).</summary>
Public Class MWCachePens
End Class

''' <summary>One dragged or selected node.</summary>
Public Class MWTreeNodeWrapper
    Private _node As TreeNode

    Public Sub New(ByVal node As TreeNode)
        _node = node
    End Sub

    Public ReadOnly Property Node() As TreeNode
        Get
            Return _node
        End Get
    End Property
End Class

Public Class MWTreeView
    Inherits TreeView

    Private _selNodes As New Hashtable
    Private _anchor As TreeNode
    Private _pressedOnSelection As TreeNode
    Private _pressed As TreeNode
    Private _pressedAt As Point
    Private _ownDrag As Boolean
    Private _enterEffect As DragDropEffects

    ''' <summary>The parent the dragged nodes had when the drag started.</summary>
    Protected tnDragAndDropOldParent As TreeNode

    Public Property MWCB As MWCacheBrushes
    Public Property MWCP As MWCachePens
    Public Property MultiSelect As TreeViewMultiSelect = TreeViewMultiSelect.MultiSameBranch
    Public Property RubberbandSelection As RubberbandSelectionMode = RubberbandSelectionMode.RubberbandDashed
    Public Property DragAndDropGuideColorMiddle As Color = Color.Black
    Public Property DragAndDropGuideColorNone As Color = Color.Black
    Public Property CheckedNodes As New Hashtable

    ''' <summary>Selected nodes: key the TreeNode, value its MWTreeNodeWrapper.</summary>
    Public Property SelNodes() As Hashtable
        Get
            Return _selNodes
        End Get
        Set(ByVal value As Hashtable)
            ClearSelection()
            If value IsNot Nothing Then
                For Each n As TreeNode In value.Keys
                    AddToSelection(n)
                Next
            End If
        End Set
    End Property

    ''' <summary>The single selected node; setting it replaces the whole selection.</summary>
    Public Property SelNode() As TreeNode
        Get
            Return SelectedNode
        End Get
        Set(ByVal value As TreeNode)
            SelectSingle(value)
            SelectedNode = value
        End Set
    End Property

    ''' <summary>Where a drop at pt (client coordinates) would put the dragged nodes relative to node:
    ''' the upper third of its row is above it, the lower third below it, the middle into it.</summary>
    Public Function GetDropMode(ByVal node As TreeNode, ByVal pt As Point, ByVal origin As DropModeOrigin) As DropMode
        If node Is Nothing Then Return DropMode.DropIn
        Dim b As Rectangle = node.Bounds
        If pt.Y < b.Top + b.Height \ 3 Then Return DropMode.DropAbove
        If pt.Y >= b.Bottom - b.Height \ 3 Then Return DropMode.DropBelow
        Return DropMode.DropIn
    End Function

#Region "Selection"
    Private Sub ClearSelection()
        For Each n As TreeNode In _selNodes.Keys
            n.BackColor = Color.Empty
            n.ForeColor = Color.Empty
        Next
        _selNodes.Clear()
    End Sub

    Private Sub AddToSelection(ByVal n As TreeNode)
        If n Is Nothing OrElse _selNodes.ContainsKey(n) Then Return
        _selNodes.Add(n, New MWTreeNodeWrapper(n))
        n.BackColor = SystemColors.Highlight
        n.ForeColor = SystemColors.HighlightText
    End Sub

    Private Sub SelectSingle(ByVal n As TreeNode)
        ClearSelection()
        AddToSelection(n)
        _anchor = n
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Dim n As TreeNode = GetNodeAt(e.Location)
        _pressed = n
        _pressedAt = e.Location
        _pressedOnSelection = Nothing
        If n IsNot Nothing Then
            Dim sameBranch As Boolean = _anchor IsNot Nothing AndAlso _anchor.TreeView Is Me AndAlso _anchor.Parent Is n.Parent
            If e.Button = MouseButtons.Left AndAlso (ModifierKeys And Keys.Control) = Keys.Control AndAlso sameBranch Then
                If _selNodes.ContainsKey(n) Then
                    _selNodes.Remove(n)
                    n.BackColor = Color.Empty
                    n.ForeColor = Color.Empty
                Else
                    AddToSelection(n)
                End If
            ElseIf e.Button = MouseButtons.Left AndAlso (ModifierKeys And Keys.Shift) = Keys.Shift AndAlso sameBranch Then
                Dim a As Integer = Math.Min(_anchor.Index, n.Index), b As Integer = Math.Max(_anchor.Index, n.Index)
                Dim siblings As TreeNodeCollection = If(n.Parent Is Nothing, Nodes, n.Parent.Nodes)
                ClearSelection()
                For i As Integer = a To b
                    AddToSelection(siblings(i))
                Next
            ElseIf _selNodes.ContainsKey(n) Then
                ' kept until the button is released, so that the whole selection can be dragged
                _pressedOnSelection = n
            Else
                SelectSingle(n)
            End If
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        If _pressedOnSelection IsNot Nothing AndAlso GetNodeAt(e.Location) Is _pressedOnSelection Then SelectSingle(_pressedOnSelection)
        _pressedOnSelection = Nothing
        _pressed = Nothing
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
        ' selection made with the keyboard or by code
        If MouseButtons = MouseButtons.None AndAlso Not _selNodes.ContainsKey(e.Node) Then SelectSingle(e.Node)
        MyBase.OnAfterSelect(e)
    End Sub
#End Region

#Region "Drag and drop"
    ''' <summary>A drag the ItemDrag handlers start themselves replaces the tree's own.</summary>
    Public Shadows Function DoDragDrop(ByVal data As Object, ByVal allowedEffects As DragDropEffects) As DragDropEffects
        _ownDrag = True
        Return MyBase.DoDragDrop(data, allowedEffects)
    End Function

    ''' <summary>The payload of a drag of the current selection (the dragged node alone if it is not selected).</summary>
    Private Function CreateDragData(ByVal dragged As TreeNode) As DataObject
        If Not _selNodes.ContainsKey(dragged) Then SelectSingle(dragged)
        Dim list As New ArrayList
        For Each n As TreeNode In _selNodes.Keys
            list.Add(_selNodes(n))
        Next
        list.Sort(New TreeOrder)
        tnDragAndDropOldParent = dragged.Parent
        Dim data As New DataObject
        data.SetData(GetType(ArrayList).ToString, list)
        data.SetData(GetType(Hashtable).ToString, _selNodes.Clone)
        Return data
    End Function

    ''' <summary>The drag of the pressed node starts once the mouse leaves the drag rectangle around the
    ''' press with the button held. Mono's own ItemDrag comes later and is of the node the mouse got to,
    ''' or does not come when there is none.</summary>
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        Dim drag As Size = SystemInformation.DragSize
        If _pressed IsNot Nothing AndAlso (e.Button = MouseButtons.Left OrElse e.Button = MouseButtons.Right) AndAlso
            Not New Rectangle(_pressedAt.X - drag.Width \ 2, _pressedAt.Y - drag.Height \ 2, drag.Width, drag.Height).Contains(e.Location) Then
            OnItemDrag(New ItemDragEventArgs(e.Button, _pressed))
        End If
        MyBase.OnMouseMove(e)
    End Sub

    ''' <summary>One drag a press, of the node pressed.</summary>
    Protected Overrides Sub OnItemDrag(ByVal e As ItemDragEventArgs)
        If _pressed Is Nothing Then Return
        e = New ItemDragEventArgs(e.Button, _pressed)
        _pressed = Nothing
        _pressedOnSelection = Nothing
        _ownDrag = False
        MyBase.OnItemDrag(e)
        If _ownDrag Then Return
        Dim dragged As TreeNode = TryCast(e.Item, TreeNode)
        If dragged Is Nothing Then Return
        MyBase.DoDragDrop(CreateDragData(dragged), DragDropEffects.Move)
    End Sub

    ''' <summary>Each DragOver starts from the effect DragEnter gave the drag, not from the one the last
    ''' DragOver left (Mono hands that on), so a place refused on the way refuses no later one.</summary>
    Protected Overrides Sub OnDragEnter(ByVal e As DragEventArgs)
        MyBase.OnDragEnter(e)
        _enterEffect = e.Effect
    End Sub

    Protected Overrides Sub OnDragOver(ByVal e As DragEventArgs)
        e.Effect = _enterEffect
        MyBase.OnDragOver(e)
    End Sub

    ''' <summary>Moves the dragged nodes to the drop place, then raises DragDrop.</summary>
    Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
        Dim list As ArrayList = TryCast(e.Data.GetData(GetType(ArrayList).ToString, True), ArrayList)
        Dim pt As Point = PointToClient(New Point(e.X, e.Y))
        Dim target As TreeNode = GetNodeAt(pt)
        If list IsNot Nothing AndAlso target IsNot Nothing AndAlso e.Effect <> DragDropEffects.None Then
            Dim mode As DropMode = GetDropMode(target, pt, DropModeOrigin.NoRestriction)
            BeginUpdate()
            For Each w As MWTreeNodeWrapper In list
                If w.Node Is target Then Continue For
                w.Node.Remove()
                Select Case mode
                    Case DropMode.DropIn
                        target.Nodes.Add(w.Node)
                    Case Else
                        Dim siblings As TreeNodeCollection = If(target.Parent Is Nothing, Nodes, target.Parent.Nodes)
                        siblings.Insert(If(mode = DropMode.DropAbove, target.Index, target.Index + 1), w.Node)
                        If mode = DropMode.DropBelow Then target = w.Node
                End Select
            Next
            EndUpdate()
        End If
        MyBase.OnDragDrop(e)
    End Sub

    Private Class TreeOrder
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Return CType(x, MWTreeNodeWrapper).Node.Index.CompareTo(CType(y, MWTreeNodeWrapper).Node.Index)
        End Function
    End Class
#End Region

End Class

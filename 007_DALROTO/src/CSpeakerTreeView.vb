Imports System.Collections.Generic
Imports MWControlSuite

Partial Public Class CSpeakerTreeView
	Inherits MWControlSuite.MWTreeView

#Region "Custom Events"
    Public Event MovedObjToNewGroup(ByVal ObjName As String, ByVal NewGroupName As String, ByVal ObjPath As String())
    Public Event MovedSourceAround(ByRef SourceMoved As RCData.IAmp, ByVal NewPosn As Integer)
    Public Event NodeNameChanged(ByVal OldName As String, ByVal NewName As String)
    Public Event AddNewGroup()
    Public Event AddNewSpeaker()
    Public Event NewSpeakerAdded(ByRef NewAmp As RCData.IAmp)
    Public Event NewSourceAdded(ByRef NewSource As RCData.IAmp)
    Public Event ControlNodeInSysTune(ByRef NodeToControl As CSpeakerTreeNode, ByVal Controlled As Boolean)
    Public Event DeleteNode(ByRef NodeToDelete As CSpeakerTreeNode)
    Public Event UpdateNodeDSP(ByRef NodeToUpdate As CSpeakerTreeNode)
    Public Event UpdateNodeMicro(ByRef NodeToUpdate As CSpeakerTreeNode)
    Public Event NodeGFB(ByRef NodeToUse As CSpeakerTreeNode, ByVal Import As Boolean)
    Public Event ScanNetworkRequest()
    Public Event BuildArraysRequest()
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' These are data format names looked up in the drag payload. They must match the names the
    ''' data was stored under, or GetData and GetDataPresent find nothing.
    ''' </summary>
    Private NodeFormat As String = "DALROTO.CSpeakerTreeNode"
    Private NodeWrapFormat As String = "MWControlSuite.MWTreeNodeWrapper"
    Private ALFormat As String = "System.Collections.ArrayList"
#End Region

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.ImageList = New ImageList
        Me.ImageList.Images.Add("Logo", My.Resources.rh_ball_bgrd)
        Me.ImageList.Images.Add("Speaker", My.Resources.small_speaker_icon_bgrd)
        Me.ImageList.Images.Add("Amp", My.Resources.Amp)
        Me.ImageList.Images.Add("Group", My.Resources.SpeakerGroup_bgrd)
        Me.ImageList.Images.Add("NoSpeaker", My.Resources.speaker_muted_bgrd)
        Me.ImageList.Images.Add("rj45", My.Resources.rj45_jack)
        Me.ImageList.Images.Add("ICArray", My.Resources.ICArrayGroup)
    End Sub

#Region "Public Methods"
    ''' <summary>
    ''' This adds the same keys as the constructor.
    ''' </summary>
    Public Sub LoadImages()
        Me.ImageList.Images.Add("Logo", My.Resources.rh_ball_bgrd)
        Me.ImageList.Images.Add("Speaker", My.Resources.small_speaker_icon_bgrd)
        Me.ImageList.Images.Add("Amp", My.Resources.Amp)
        Me.ImageList.Images.Add("Group", My.Resources.SpeakerGroup_bgrd)
        Me.ImageList.Images.Add("NoSpeaker", My.Resources.speaker_muted_bgrd)
        Me.ImageList.Images.Add("rj45", My.Resources.rj45_jack)
        Me.ImageList.Images.Add("ICArray", My.Resources.ICArrayGroup)
    End Sub

    Public Sub LoadRootNodes()
        Dim MyNode As CSpeakerTreeNode
        ' Later code looks the three roots up by these Name keys, so the names must stay as they
        ' are.
        Me.Nodes.Clear()
        'Create root node "System"
        MyNode = New CSpeakerTreeNode
        With MyNode
            .Name = "Speaker System"
            .Text = "Speaker System"
            .ImageKey = "Logo"
            .SelectedImageKey = "Logo"

            ' Setting ImageIndex after ImageKey replaces the key, so the node keeps the index
            ' found now. A missing key gives -1.
            .ImageIndex = Me.ImageList.Images.IndexOfKey("Logo")
            .SelectedImageIndex = Me.ImageList.Images.IndexOfKey("Logo")

            ' The root "Speaker System" is typed GroupNode, not RootNode, so the drop rules treat
            ' it as a group. "Sources" and "Network" are RootNode.
            .Type = CSpeakerTreeNode.NodeType.GroupNode
        End With
        Me.Nodes.Add(MyNode)
        'Create root Source Node
        MyNode = New CSpeakerTreeNode
        With MyNode
            .Name = "Sources"
            .Text = "Sources"
            .ImageKey = "Amp"
            .SelectedImageKey = "Amp"

            .ImageIndex = Me.ImageList.Images.IndexOfKey("Amp")
            .SelectedImageIndex = Me.ImageList.Images.IndexOfKey("Amp")

            .Type = CSpeakerTreeNode.NodeType.RootNode
        End With
        Me.Nodes.Add(MyNode)
        'Create root network node
        MyNode = New CSpeakerTreeNode
        With MyNode
            .Name = "Network"
            .Text = "Network"
            .ImageKey = "rj45"
            .SelectedImageKey = "rj45"

            .ImageIndex = Me.ImageList.Images.IndexOfKey("rj45")
            .SelectedImageIndex = Me.ImageList.Images.IndexOfKey("rj45")

            ' On right-click of the Network node only, this menu replaces the control's
            ' TreeViewContextMenu.
            .ContextMenuStrip = Me.NetworkNodeContextMenuStrip

            .Type = CSpeakerTreeNode.NodeType.RootNode
        End With
        Me.Nodes.Add(MyNode)
    End Sub

    Public Sub RefreshSpeakers(ByRef SpeakerSystem As RCData.IGroup, ByVal LayoutSuspended As Boolean)
        ' This reloads the images if the list has been emptied since construction.
        If (Me.ImageList.Images.Count = 0) Then
            Me.LoadImages()
        End If
        ' When the caller has already suspended layout, it also resumes it. Suspending only here
        ' keeps the Suspend and Resume calls balanced.
        If (LayoutSuspended = False) Then Me.SuspendLayout()
        'Clear children nodes from Speaker System node
            Me.Nodes("Speaker System").Nodes.Clear()
            'This Garbage collection can apparently improve performance sometimes with the many .clear calls
            GC.Collect()
            ' This blocks the UI thread until pending finalizers have run.
            GC.WaitForPendingFinalizers()
        'Populate the root(Speaker System) node
        PopulateGroupNode(CType(Me.Nodes("Speaker System"), CSpeakerTreeNode), SpeakerSystem)
        With CType(Me.Nodes("Speaker System"), CSpeakerTreeNode)
            .UpdateGroupGrouping()
        End With
        Me.Nodes("Speaker System").ExpandAll()
        If (LayoutSuspended = False) Then Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' This rebuilds the Sources children in list order. Each node's Name and Text both take the
    ''' source name.
    ''' </summary>
    Public Sub RefreshSources(ByRef SourceList As ICollection(Of RCData.CSource), ByVal LayoutSuspended As Boolean)
        If (LayoutSuspended = False) Then Me.SuspendLayout()
        Dim MyNode As CSpeakerTreeNode
        Me.Nodes("Sources").Nodes.Clear()
        For Each CurSource As RCData.IAmp In SourceList
            MyNode = New CSpeakerTreeNode(CurSource)
            With MyNode
                .Name = CurSource.Name
                .Text = CurSource.Name
                .GenerateSourceToolTip()

                .ImageKey = "Amp"
                .SelectedImageKey = "Amp"

                .ImageIndex = Me.ImageList.Images.IndexOfKey("Amp")
                .SelectedImageIndex = Me.ImageList.Images.IndexOfKey("Amp")

                .Type = CSpeakerTreeNode.NodeType.SourceNode
            End With
            Me.Nodes("Sources").Nodes.Add(MyNode)
        Next
        Me.Nodes("Sources").ExpandAll()
        If LayoutSuspended = False Then Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' This recursively adds a node for every amp and group in group, in list order, under
    ''' SentNode. Items of any other type are skipped.
    ''' </summary>
    Public Sub PopulateGroupNode(ByRef SentNode As CSpeakerTreeNode, ByRef group As RCData.CGroup)
        Dim MyTreeNode As CSpeakerTreeNode
        Dim MyGroupNode As CSpeakerTreeNode
        Dim Index As Integer

        MyGroupNode = SentNode
        For Index = 0 To group.ObjectCount - 1
            If TypeOf group.Item(Index) Is RCData.IAmp Then
                Dim SpkrToAdd As RCData.IAmp
                SpkrToAdd = CType(group.Item(Index), RCData.IAmp)
                MyTreeNode = New CSpeakerTreeNode(SpkrToAdd)
                With MyTreeNode
                    .Name = SpkrToAdd.Name
                    .Text = SpkrToAdd.Name
                    .ImageIndex = Me.ImageList.Images.IndexOfKey("Speaker")
                    .SelectedImageIndex = Me.ImageList.Images.IndexOfKey("Speaker")

                    .GenerateAmpToolTip()

                    .ContextMenuStrip = ._AmpOnNetworkContextMenuStrip
                End With
                MyGroupNode.Nodes.Add(MyTreeNode)
                ' sets the icons for the amps gray if they arent on the network 
                If SpkrToAdd.Alive Then ' this adds the ability to save nodes that arent on the network 
                    MyTreeNode.AmpOnline()
                Else
                    MyTreeNode.AmpOffline()
                End If

            ElseIf TypeOf group.Item(Index) Is RCData.IGroup Then
                Dim GroupToAdd As RCData.IGroup
                Dim GroupImageKeyString As String = "Group"
                GroupToAdd = CType(group.Item(Index), RCData.IGroup)
                MyTreeNode = New CSpeakerTreeNode(GroupToAdd)

                If TypeOf GroupToAdd Is RCData.CICArray Then
                    GroupImageKeyString = "ICArray"
                End If

                With MyTreeNode
                    .Name = GroupToAdd.Name
                    .Text = GroupToAdd.Name

                    .ImageKey = GroupImageKeyString
                    .SelectedImageKey = GroupImageKeyString

                    .ImageIndex = Me.ImageList.Images.IndexOfKey(GroupImageKeyString)
                    .SelectedImageIndex = Me.ImageList.Images.IndexOfKey(GroupImageKeyString)

                    .ContextMenuStrip = ._GroupNodeContextMenustrip
                End With
                MyGroupNode.Nodes.Add(MyTreeNode)
                ' Children are found again by key, and key lookup returns the first match ignoring
                ' case. Sibling names must therefore be unique, or the later group's children land
                ' under the earlier node.
                Me.PopulateGroupNode(MyGroupNode.Nodes(GroupToAdd.Name), GroupToAdd)
            End If
        Next
    End Sub

    Public Sub ChangeNodeName(ByVal oldName As String, ByVal newName As String)
        CType(Me.Nodes("Speaker System"), CSpeakerTreeNode).ChangeInnerNodeName(oldName, newName)
    End Sub
#End Region


#Region "KeyBindings"
    Private Sub CSpeakerTreeView_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        'Basically preventing the standard move control from being used.
        e.Handled = False
    End Sub
#End Region

    Private Sub Me_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles Me.NodeMouseClick
        ' A WinForms TreeView does not select a node on right-click by itself. Selecting on every
        ' click makes context-menu actions apply to the clicked node.
        Me.SelectedNode = e.Node
    End Sub

    Private Sub Me_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles Me.ItemDrag
        Dim tnDraggedNode As CSpeakerTreeNode
        tnDraggedNode = CType(e.Item, CSpeakerTreeNode)
        Dim DraggedAmp As RCData.IAmp = TryCast(tnDraggedNode.MyObject, RCData.IAmp)
        'Do not allow ip conflicted amps to be dragged
        If Not (DraggedAmp Is Nothing) AndAlso DraggedAmp.IPConflict Then
            ' DoDragDrop blocks until the drag ends. The None effect makes DragEnter and DragOver
            ' exit at their AllowedEffect check, so nothing can be dropped, and the message shows
            ' only after the drag is over.
            DoDragDrop(tnDraggedNode, DragDropEffects.None)
            MessageBox.Show("Please resolve the IP conflict before working with this device.", "IP Conflict")
            Exit Sub
        End If
    End Sub

    Public Sub Me_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If e.AllowedEffect = DragDropEffects.None Then Exit Sub

        ' Only the node format or a Hashtable payload gets Move. Anything else keeps Effect None,
        ' and DragOver exits on that.
        If e.Data.GetDataPresent(NodeFormat, True) Or e.Data.GetDataPresent("System.Collections.Hashtable", True) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Public Sub Me_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver
        'Work out the drop target
        If e.AllowedEffect = DragDropEffects.None Then Exit Sub
        If e.Effect = DragDropEffects.None Then Exit Sub

        Dim tnTheNodeIveBeenDraggedOver As CSpeakerTreeNode = CType(Me.GetNodeAt(Me.PointToClient(New Point(e.X, e.Y))), CSpeakerTreeNode)
        Dim dmDropMode As MWControlSuite.DropMode = Me.GetDropMode(tnTheNodeIveBeenDraggedOver, Me.PointToClient(New Point(e.X, e.Y)), DropModeOrigin.NoRestriction)
        'dont let it drop onto something that isnt a node ( hence then the node is dragged into the network node )
        If tnTheNodeIveBeenDraggedOver Is Nothing Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        'dont let it drop onto something that isnt a node ( hence then the node is dragged into the network node though )
        If Not tnTheNodeIveBeenDraggedOver.Parent Is Nothing AndAlso tnTheNodeIveBeenDraggedOver.Parent.Equals(Me.Nodes("Network")) Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        'Only Group Nodes can contain Groups and Amps.
        If (tnTheNodeIveBeenDraggedOver.Type = CSpeakerTreeNode.NodeType.SourceNode Or tnTheNodeIveBeenDraggedOver.Type = CSpeakerTreeNode.NodeType.AmpNode) AndAlso dmDropMode = MWControlSuite.DropMode.DropIn Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        'Group nodes can not be moved into source nodes ( or the network node)
        If (tnTheNodeIveBeenDraggedOver.Type = CSpeakerTreeNode.NodeType.RootNode Or tnTheNodeIveBeenDraggedOver Is Me.Nodes("Speaker System")) And dmDropMode = MWControlSuite.DropMode.DropBelow Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        'Sources cant be made into Groups
        If (tnTheNodeIveBeenDraggedOver Is Me.Nodes("Speaker System") Or tnTheNodeIveBeenDraggedOver Is Me.Nodes("Network")) And dmDropMode = MWControlSuite.DropMode.DropAbove Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        Dim DraggedNodelist As ArrayList = CType(e.Data.GetData(ALFormat, True), ArrayList)
        ' The dragged set arrives as an ArrayList of MWTreeNodeWrapper. The first entry's type is
        ' the one every other entry must share, so a mixed selection cannot be dropped.
        Dim DragType As CSpeakerTreeNode.NodeType = CType(CType(DraggedNodelist(0), MWControlSuite.MWTreeNodeWrapper).Node, CSpeakerTreeNode).Type

        For Each NodeToCheck As MWControlSuite.MWTreeNodeWrapper In DraggedNodelist
            Dim DraggedNode As CSpeakerTreeNode = CType(NodeToCheck.Node, CSpeakerTreeNode)

            'Check that all dragged nodes are of the same type
            If DraggedNode.Type <> DragType Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            'Make sure that none of the nodes to move are the root objects
            If DraggedNode.Parent Is Nothing Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            Select Case DraggedNode.Type
                Case CSpeakerTreeNode.NodeType.SourceNode
                    'If this is a source, only allow it to be dropped onto the source or root nodes
                    If Not tnTheNodeIveBeenDraggedOver.Type = CSpeakerTreeNode.NodeType.SourceNode And Not tnTheNodeIveBeenDraggedOver Is Me.Nodes("Sources") Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If

                Case CSpeakerTreeNode.NodeType.AmpNode
                    'If this is an amp, only allow it to be dropped into Groups or onto Amps
                    If Not tnTheNodeIveBeenDraggedOver.Type = CSpeakerTreeNode.NodeType.GroupNode And Not (tnTheNodeIveBeenDraggedOver.Type = CSpeakerTreeNode.NodeType.AmpNode And Not dmDropMode = DropMode.DropIn) Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    'If amp is being dropped into an ICArray, allow it only if it is an Iconyx, and there are three other Iconyxes in the group, 
                    ' or there are three other blank spaces (in which case it becomes the master Iconyx).
                    If tnTheNodeIveBeenDraggedOver.Type = CSpeakerTreeNode.NodeType.GroupNode And (TypeOf tnTheNodeIveBeenDraggedOver.MyObject Is RCData.CICArray) Then
                        Dim IconyxAllowed As Boolean = True
                        If Not TypeOf DraggedNode.MyObject Is RCData.IIconyx Then
                            IconyxAllowed = False
                        End If
                        ' Only an object count of exactly 4 (type without "ICS") or exactly 12
                        ' (type with "ICS") counts as full. ICType must also be "Unknown" or equal
                        ' the dragged amp's AmpModel. All conditions are gathered before refusing.
                        If CType(tnTheNodeIveBeenDraggedOver.MyObject, RCData.IGroup).ObjectCount = 4 And Not CType(tnTheNodeIveBeenDraggedOver.MyObject, RCData.CICArray).ICType.Contains("ICS") Then
                            IconyxAllowed = False
                        End If
                        If CType(tnTheNodeIveBeenDraggedOver.MyObject, RCData.IGroup).ObjectCount = 12 And CType(tnTheNodeIveBeenDraggedOver.MyObject, RCData.CICArray).ICType.Contains("ICS") Then
                            IconyxAllowed = False
                        End If
                        If Not CType(tnTheNodeIveBeenDraggedOver.MyObject, RCData.CICArray).ICType = "Unknown" And Not CType(tnTheNodeIveBeenDraggedOver.MyObject, RCData.CICArray).ICType = CType(DraggedNode.MyObject, RCData.IAmp).AmpModel Then
                            IconyxAllowed = False
                        End If
                        If Not IconyxAllowed Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    'If the amp is being dropped onto an amp in an ICArray, allow it only if it is an Iconyx, and the other amp is the master Iconyx, 
                    ' or the other amp is a blank space (in which case this dropped amp becomes the master Iconyx).
                    If tnTheNodeIveBeenDraggedOver.Type = CSpeakerTreeNode.NodeType.AmpNode AndAlso (tnTheNodeIveBeenDraggedOver.Parent.Type = CSpeakerTreeNode.NodeType.GroupNode And (TypeOf tnTheNodeIveBeenDraggedOver.Parent.MyObject Is RCData.CICArray)) Then
                        Dim IconyxAllowed As Boolean = True
                        If Not TypeOf DraggedNode.MyObject Is RCData.IIconyx Then
                            IconyxAllowed = False
                        End If
                        ' Unlike the drop-into branch above, only the 4-object limit is checked
                        ' here. There is no 12-object test for "ICS" types.
                        If CType(tnTheNodeIveBeenDraggedOver.Parent.MyObject, RCData.IGroup).ObjectCount = 4 And Not CType(tnTheNodeIveBeenDraggedOver.Parent.MyObject, RCData.CICArray).ICType.Contains("ICS") Then
                            IconyxAllowed = False
                        End If
                        If Not CType(tnTheNodeIveBeenDraggedOver.Parent.MyObject, RCData.CICArray).ICType = "Unknown" And Not CType(tnTheNodeIveBeenDraggedOver.Parent.MyObject, RCData.CICArray).ICType = CType(DraggedNode.MyObject, RCData.IAmp).AmpModel Then
                            IconyxAllowed = False
                        End If
                        If Not IconyxAllowed Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If

                Case CSpeakerTreeNode.NodeType.GroupNode
                    'If this is a group, only allow it to be dropped into other Group nodes
                    ' Also only allow 5 levels of nested groups because of DSP limitations

                    Dim DraggedGroupToAdd As RCData.IGroup = CType(DraggedNode.MyObject, RCData.IGroup)
                    'First we must find the group the draggedNode is moving into (as opposed to Nodepath:  SysName/Sources/Myspeaker). 
                    ' I don't like my hacky way of doing this. But we need to make sure that the too deep grouping check is working with a group
                    ' and not just the first speaker node that exists 3 nodes into the path
                    Dim GroupToPutInto As CSpeakerTreeNode = tnTheNodeIveBeenDraggedOver
                    Do Until (GroupToPutInto.Type = CSpeakerTreeNode.NodeType.GroupNode) Or (GroupToPutInto.Parent Is Nothing)
                        GroupToPutInto = GroupToPutInto.Parent
                    Loop
                    Dim DestinationGroup As RCData.IGroup = CType(GroupToPutInto.MyObject, RCData.IGroup)
                    Dim CurrentPathDepth As Integer = tnTheNodeIveBeenDraggedOver.FullPath.Split(New String() {Me.PathSeparator}, StringSplitOptions.RemoveEmptyEntries).Length
                    ' The target's path length plus GetDepth(Nothing) of the dragged group may not
                    ' exceed 5. Example: target "Speaker System\A\B" has 3 segments, so a dragged
                    ' group reporting 2 is accepted and one reporting 3 is refused.
                    If (CurrentPathDepth + DraggedGroupToAdd.GetDepth(Nothing)) > 5 Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If

                    ' Lets also over write the dragndrop logic here to stop you from being able to put a group into itself. Major bugs ahead this should stop.
                    Dim AncestorNode As CSpeakerTreeNode = tnTheNodeIveBeenDraggedOver
                    Do Until (AncestorNode Is Nothing) OrElse (AncestorNode Is DraggedNode)
                        AncestorNode = AncestorNode.Parent
                    Loop
                    If Not AncestorNode Is Nothing Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    ' Also need to make sure that groups cant be moved into the Sources node 
                    If ((tnTheNodeIveBeenDraggedOver Is Me.Nodes("Sources")) Or (tnTheNodeIveBeenDraggedOver Is Me.Nodes("Network"))) Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
            End Select
        Next

        e.Effect = DragDropEffects.Move

    End Sub

    Public Sub Me_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        'It seems we have an arraylist of Cspeakertreenodes being dragged (to perform a multi drag node)
        Dim DraggedNodelist As ArrayList = CType(e.Data.GetData(ALFormat, True), ArrayList)
        'reverse the order of the selected nodes
        DraggedNodelist.Reverse()

        'First, sort out the delete move check(s)
        'Now sort out the delete node check, when deleting many nodes at once
        Dim OldParent As CSpeakerTreeNode = CType(Me.tnDragAndDropOldParent, CSpeakerTreeNode) 'Only nodes from the same old parent are moved (deleted) here, so this variable is (reasonably?) permanent

        For Each GenericWrapper As MWControlSuite.MWTreeNodeWrapper In DraggedNodelist
            Dim SingleDraggedNode As CSpeakerTreeNode = CType(GenericWrapper.Node, CSpeakerTreeNode)
            Select Case SingleDraggedNode.Type
                Case CSpeakerTreeNode.NodeType.SourceNode
                    'If this is a source, remove this source from the source list by exiting the sub, but if the source 
                    ' was placed in the network node, keep the network node from deleting it
                    If CType(SingleDraggedNode.MyObject, RCData.IAmp).IPConflict Then Continue For

                    ' Moving a source out of Network reports it as new and gives it the on-network
                    ' menu. A reorder inside Sources only reports the new index.
                    If OldParent Is Me.Nodes("Network") Then
                        RaiseEvent NewSourceAdded(CType(SingleDraggedNode.MyObject, RCData.IAmp))
                        SingleDraggedNode.ContextMenuStrip = CType(SingleDraggedNode, CSpeakerTreeNode)._SourceOnNetworkContextMenuStrip
                    ElseIf OldParent Is Me.Nodes("Sources") Then
                        'A source just been moved inside sources. Maybe we should update the source list?
                        RaiseEvent MovedSourceAround(SingleDraggedNode.MyObject, SingleDraggedNode.Index)
                    End If

                Case CSpeakerTreeNode.NodeType.AmpNode
                    'This is reasonalby self explanatory
                    If CType(SingleDraggedNode.MyObject, RCData.IAmp).IPConflict Then Continue For
                    If OldParent Is Me.Nodes("Network") Then
                        RaiseEvent NewSpeakerAdded(CType(SingleDraggedNode.MyObject, RCData.IAmp))
                        ' this makes it so speakers right clicked to the network that have turned off will still help the user prompt the proper
                        'option
                        CType(SingleDraggedNode.MyObject, RCData.IAmp).Alive = True
                        CType(SingleDraggedNode.MyObject, RCData.IAmp).Killed = False
                        If Not CType(SingleDraggedNode.MyObject, RCData.IAmp).IPConflict Then
                            CType(SingleDraggedNode.MyObject, RCData.IAmp).RegisterVariables()
                            CType(SingleDraggedNode.MyObject, RCData.IAmp).StartPullThread()
                        End If
                        SingleDraggedNode.ContextMenuStrip = CType(SingleDraggedNode, CSpeakerTreeNode)._AmpOnNetworkContextMenuStrip
                        SingleDraggedNode.Name = CType(SingleDraggedNode.MyObject, RCData.IAmp).Name
                        SingleDraggedNode.Text = CType(SingleDraggedNode.MyObject, RCData.IAmp).Name
                    End If

                    Dim SpkrIndex As Integer = SingleDraggedNode.Index
                    Dim SpkrToMove As RCData.IAdjustable = SingleDraggedNode.MyObject
                    Dim OldParentGroup As RCData.IGroup = CType(SingleDraggedNode.Parent.MyObject, RCData.IGroup)
                    ' Despite the names, OldParentGroup is the group of the node's present parent
                    ' and NewParentGroup is the group of OldParent, where the drag started. The
                    ' object is taken out of the starting group and inserted into the present one.
                    Dim NewParentGroup As RCData.IGroup = CType(OldParent.MyObject, RCData.IGroup)

                    ' When OldParent carries no group object, nothing is removed and the object is
                    ' only inserted.
                    If Not NewParentGroup Is Nothing Then
                        NewParentGroup.DelFromGroup(SpkrToMove)
                    End If
                    ' Deleting before inserting keeps a reorder inside one group to a single entry
                    ' at the node's index. Example: with group [A, B, C], dropping A below C gives
                    ' index 2. Removing A leaves [B, C], and inserting at 2 gives [B, C, A].
                    OldParentGroup.Insert(SpkrIndex, SpkrToMove)

                    If Not OldParent Is SingleDraggedNode.Parent Then
                        ' if the speaker is not put back where it started then change its grouping 
                        SingleDraggedNode.UpdateAmpGrouping()
                        ' This is raised only when the parent changed. A reorder within the same
                        ' group updates the data group and raises nothing. The path is FullPath
                        ' split on PathSeparator with empty parts dropped: with separator "\",
                        ' "Speaker System\G1\Amp3" gives {"Speaker System", "G1", "Amp3"}.
                        RaiseEvent MovedObjToNewGroup(SingleDraggedNode.Text, SingleDraggedNode.Parent.Text, SingleDraggedNode.FullPath.Split(New String() {Me.PathSeparator}, StringSplitOptions.RemoveEmptyEntries))
                    End If

                Case CSpeakerTreeNode.NodeType.GroupNode
                    Dim GroupIndex As Integer = SingleDraggedNode.Index
                    Dim GroupToMove As RCData.IAdjustable = SingleDraggedNode.MyObject

                    Dim OldParentGroup As RCData.IGroup = CType(SingleDraggedNode.Parent.MyObject, RCData.IGroup)
                    ' The names are swapped here as in the amp case. The group is removed from
                    ' where the drag began and inserted at its current index under its present
                    ' parent.
                    Dim NewParentGroup As RCData.IGroup = CType(OldParent.MyObject, RCData.IGroup)

                    If Not NewParentGroup Is Nothing Then
                        NewParentGroup.DelFromGroup(GroupToMove)
                    End If
                    OldParentGroup.Insert(GroupIndex, GroupToMove)

                    If Not OldParent Is SingleDraggedNode.Parent Then
                        'Update anything that needs to happen in the configuration editor here
                        SingleDraggedNode.UpdateGroupGrouping()
                        RaiseEvent MovedObjToNewGroup(SingleDraggedNode.Text, SingleDraggedNode.Parent.Text, SingleDraggedNode.FullPath.Split(New String() {Me.PathSeparator}, StringSplitOptions.RemoveEmptyEntries))
                    End If
            End Select
        Next
    End Sub

#Region "ContextMenu"
    Private Sub TreeViewContextMenu_NewGroupItemClicked() Handles TreeViewContextMenu.NewGroupItemClicked
        RaiseEvent AddNewGroup()
    End Sub
    Private Sub TreeViewContextMenu_NewSpeakerItemClicked() Handles TreeViewContextMenu.NewSpeakerItemClicked
        RaiseEvent AddNewSpeaker()
    End Sub
    Private Sub NetworkNodeContextMenuStrip_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles NetworkNodeContextMenuStrip.ItemClicked
        If Object.Equals(e.ClickedItem, Me.RefreshNetworkItem) And Not Object.Equals(e.ClickedItem, Nothing) Then
            RaiseEvent ScanNetworkRequest()
        ElseIf Object.Equals(e.ClickedItem, Me.BuildArraysItem) And Not Object.Equals(e.ClickedItem, Nothing) Then
            ' BuildArraysItem is created hidden, so this branch runs only after it is made
            ' visible.
            RaiseEvent BuildArraysRequest()
        End If
    End Sub
#End Region

    Friend Sub RequestNodeDelete(ByRef NodeToDelete As CSpeakerTreeNode)
        RaiseEvent DeleteNode(NodeToDelete)
    End Sub

    Friend Sub RequestNodeDSPUpdate(ByRef NodeToUpdate As CSpeakerTreeNode)
        RaiseEvent UpdateNodeDSP(NodeToUpdate)
    End Sub

    Friend Sub RequestNodeMicroUpdate(ByRef NodeToUpdate As CSpeakerTreeNode)
        RaiseEvent UpdateNodeMicro(NodeToUpdate)
    End Sub

    Friend Sub RequestNodeGFB(ByRef NodeToUse As CSpeakerTreeNode, ByVal Import As Boolean)
        RaiseEvent NodeGFB(NodeToUse, Import)
    End Sub

    Friend Sub RequestNodeControlInSysTune(ByRef NodeToControl As CSpeakerTreeNode, ByVal Controlled As Boolean)
        RaiseEvent ControlNodeInSysTune(NodeToControl, Controlled)
    End Sub

    Friend Sub MoveItemsNodeToRoot(ByRef item As RCData.IAdjustable)
        Me.FindItemMoveToRoot(CType(Me.Nodes("Speaker System"), CSpeakerTreeNode), item)
    End Sub

    ''' <summary>
    ''' This is a depth-first search by reference identity, and only the first node holding the item
    ''' is moved. It returns False when no node holds it, leaving the tree unchanged.
    ''' </summary>
    Private Function FindItemMoveToRoot(ByVal NodeToSearch As CSpeakerTreeNode, ByRef item As RCData.IAdjustable) As Boolean
        If Object.ReferenceEquals(NodeToSearch.MyObject, item) Then
            'Found the amp! Move this bad boy up to the root level
            NodeToSearch.Remove()
            Me.Nodes("Speaker System").Nodes.Add(NodeToSearch)
            Return True
        End If
        If NodeToSearch.Nodes.Count > 0 Then
            'No? Well maybe its in this nodes children...
            Dim ChildLocation As CSpeakerTreeNode
            For Each ChildLocation In NodeToSearch.Nodes
                ' Returning right after a match stops this For Each, whose collection the Remove
                ' above may just have changed.
                If FindItemMoveToRoot(ChildLocation, item) = True Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    Friend Sub ToggleSysTuneControlCheck(ByRef item As RCData.IAdjustable, ByVal ControlOn As Boolean)
        Me.FindItemToggleSTControlCheck(CType(Me.Nodes("Speaker System"), CSpeakerTreeNode), item, ControlOn)
    End Sub

    ''' <summary>
    ''' This uses the same search as FindItemMoveToRoot. Both menus are set without checking the
    ''' node type, so both must exist on any node that can match.
    ''' </summary>
    Private Function FindItemToggleSTControlCheck(ByVal NodeToSearch As CSpeakerTreeNode, ByRef item As RCData.IAdjustable, ByVal Checked As Boolean) As Boolean
        If Object.ReferenceEquals(NodeToSearch.MyObject, item) Then
            'Found it! Is it a cspeaker node or a group node?
            NodeToSearch._AmpOnNetworkContextMenuStrip.ControlInSysTuneItem.Checked = Checked
            NodeToSearch._GroupNodeContextMenustrip.ControlInSysTuneItem.Checked = Checked
            Return True
        End If
        If NodeToSearch.Nodes.Count > 0 Then
            'No? Well maybe its in this nodes children...
            Dim ChildLocation As CSpeakerTreeNode
            For Each ChildLocation In NodeToSearch.Nodes
                If FindItemToggleSTControlCheck(ChildLocation, item, Checked) = True Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function
End Class

Imports RCData
Imports System.IO
Imports System.Drawing.Text

Imports WidgIDLib
Imports System.Net

Imports IconyxCommunication

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

#Region "Members"

#End Region 'Members

#Region "Methods"

#Region "Child Forms"

    Private Sub ScanAndBuildICArrays() Handles SystemView.BuildArraysRequest
        ArrayBuilder = New GroupScan(Logic)
        Dim result As Windows.Forms.DialogResult = ArrayBuilder.ShowDialog()
        ' Any result other than Cancel is treated as accepting the new system.
        If result <> System.Windows.Forms.DialogResult.Cancel Then
            Logic.InitializeDeviceCollections(ArrayBuilder.newSystem, Nothing)
            OpenProgress = New OpenWidgetProgress()
            OpenProgress.Cursor = Cursors.WaitCursor
            OpenProgress.Show(Me)
            OpenProgress.CurrentObjLabel.Text = "Clearing System..."
            OpenProgress.CurrentObjLabel.Refresh()
            ClearSystem()
            OpenProgress.CurrentObjLabel.Text = "Setting up networking..."
            OpenProgress.CurrentObjLabel.Refresh()
            Logic.SpeakerSystem.checkAssignedIPs(Logic.CommController)
            OpenProgress.CurrentObjLabel.Text = "Setting up tree view..."
            OpenProgress.CurrentObjLabel.Refresh()
            SystemView.SuspendLayout()
            SystemView.RefreshSpeakers(Logic.SpeakerSystem, True)
            SystemView.RefreshSources(Logic.Sources, True)
            ClearNetworkNodes()
            SystemView.ResumeLayout()
            SystemGrouping.SuspendLayout()
            PopulateContainer(False)
            AddSystemGroup()
            SystemGrouping.ResumeLayout()

            ' Sync is started before the pull worker, and before the loop that waits on Syncing.
            Logic.SpeakerSystem.RaiseSyncStart()

            _PullWorker = New System.ComponentModel.BackgroundWorker
            _PullWorker.WorkerSupportsCancellation = True
            _PullWorker.WorkerReportsProgress = True
            _PullWorker.RunWorkerAsync()

            ConnectModeButton.Checked = False
            ControlModeButton.Checked = False
            MonitorModeButton.Checked = True
            RaiseEvent ViewModeChanged(MonitorModeButton.Text)
            Select Case _AccessLevel
                Case AccessLevel.DesignerLevel
                    SetDesignerMode()
                Case AccessLevel.OperatorLevel
                    SetOperatorMode()
                Case AccessLevel.SupervisorLevel
                    SetSupervisorMode()
            End Select
            OpenProgress.Text = "Syncing..."
            OpenProgress.CurrentObjLabel.Text = "Syncing to system. Please wait..."
            OpenProgress.ObjectProgress.Visible = False
            OpenProgress.ObjectProgress.Value = 0
            OpenProgress.Refresh()
            Application.DoEvents()
            ' A fixed 2-second pause comes before syncing is polled, whatever the amp count.
            Wait(2000)
            Try
                Dim ampc As Integer = Logic.SpeakerSystem.GetTotalAmps
                Dim starttime As Date = Date.Now
                While Logic.SpeakerSystem.Syncing
                    Application.DoEvents()
                    Wait(100)
                    ' The sync timeout grows with the amp count: 8 seconds per amp, so 5 amps
                    ' allow 40 seconds. With zero amps the loop exits after one 100 ms wait.
                    If (Date.Now - starttime).TotalSeconds > 8 * ampc Then
                        Exit While
                    End If
                End While
                starttime = Date.Now
                While Not Logic.CommController.SetSNMPQueueEmpty
                    Application.DoEvents()
                    Wait(100)
                    ' The SNMP queue allows 10 seconds per amp, so 5 amps allow 50 seconds. Any
                    ' exception in either wait is swallowed, and setup continues as if sync had
                    ' finished.
                    If (Date.Now - starttime).TotalSeconds > 10 * ampc Then
                        Exit While
                    End If
                End While

            Catch ex As Exception

            End Try

            ' After sync, each array with members copies from its first member. Empty arrays are
            ' skipped.
            For i As Integer = 0 To Logic.SpeakerSystem.ObjectCount - 1
                If TypeOf Logic.SpeakerSystem.Item(i) Is CICArray Then
                    Dim ic As CICArray = CType(Logic.SpeakerSystem.Item(i), CICArray)
                    If ic.ObjectCount > 0 Then
                        ic.CopyAmpToMe(ic.Item(0))
                    End If
                End If
            Next
            Logic.SpeakerSystem.RegisterVariables()
            ' Variables are registered before the progress window closes, and check threads start
            ' only after that.
            OpenProgress.Close()
            Application.DoEvents()
            Logic.StartCheckThreads()
        Else
            ' A cancelled build still clears the system.
            ClearSystem()
        End If
    End Sub

    Private Sub ArrayBuilderScan() Handles ArrayBuilder.ScanButtonClicked

        If ArrayBuilder IsNot Nothing Then
        End If
    End Sub

#End Region 'Child Forms
    Private Sub SystemView_ScanNetwork() Handles SystemView.ScanNetworkRequest
        Me.Cursor = Cursors.WaitCursor
        ' scanningNetwork is true while a node drop is being handled, so a manual scan waits for
        ' the drop to finish. DoEvents keeps the UI running while it waits.
        While scanningNetwork
            Application.DoEvents()
            Wait(5)
        End While
        ManualNetworkScan()
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub SystemView_AddNewSpeaker() Handles SystemView.AddNewSpeaker
        AddVirtualSpeakers()
    End Sub

    ''' <summary>
    ''' Canvas controls are keyed by Name, and DeleteNode and ControlInSysTune look them up that
    ''' way, so the Name must follow the tree node's name. Only the first matching control is
    ''' renamed. Source controls have no TinyPanel or NameText to update.
    ''' </summary>
    Private Sub NodeNameChanged(ByVal OldName As String, ByVal NewName As String) Handles SystemView.NodeNameChanged
        'First we rename the group user control itself
        For Each obj As Control In SystemGrouping.Controls
            If obj.Name = OldName Then
                Dim objToAlter As SystemGroupItem = obj
                objToAlter.Name = NewName
                If TypeOf objToAlter Is Amp Then
                    CType(objToAlter, Amp).TinyPanel.NameLabel.Text = NewName
                    CType(objToAlter, Amp).BigPanel.NameLabel.Text = NewName
                    CType(objToAlter, Amp).BigPanel.NameText.Text = NewName
                    CType(objToAlter, Amp).RoutingPanel.NameLabel.Text = NewName
                ElseIf TypeOf objToAlter Is Source Then
                    CType(objToAlter, Source).BigPanel.NameLabel.Text = NewName
                    CType(objToAlter, Source).RoutingPanel.NameLabel.Text = NewName
                ElseIf TypeOf objToAlter Is Group Then
                    CType(objToAlter, Group).TinyPanel.NameLabel.Text = NewName
                    CType(objToAlter, Group).BigPanel.NameLabel.Text = NewName
                    CType(objToAlter, Group).BigPanel.NameText.Text = NewName
                End If
                Exit For
            End If
        Next
    End Sub

    Private Sub AddGroupRequest() Handles SystemView.AddNewGroup
        AddNewGroup(False)
    End Sub

    Private Sub SystemView_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles SystemView.AfterLabelEdit
        Dim NewName As String = e.Label
        Dim nod As CSpeakerTreeNode = e.Node
        Dim OldName As String

        ' And evaluates every test, so HasName runs even on an empty or Nothing label. The edit is
        ' cancelled for duplicate or empty names, for "Speaker System", and for the root node.
        If Not Logic.SpeakerSystem.HasName(NewName) And _
          Not NewName = "" And _
          Not NewName = Nothing And _
          Not NewName = "Speaker System" And _
          Not e.Node.Name = "Speaker System" And _
          Not nod.Type = CSpeakerTreeNode.NodeType.RootNode Then
            'try setting name in actual object
            Dim lspkobj As IAdjustable = nod.MyObject
            ' The object is renamed first, then the node, then WriteName sends the name to the
            ' device.
            OldName = lspkobj.Name
            lspkobj.Name = NewName

            'rename node
            nod.Name = NewName
            nod.Text = NewName
            If nod.Type = CSpeakerTreeNode.NodeType.AmpNode Then
                Dim amp As IAmp = CType(lspkobj, IAmp)
                amp.WriteName()

                nod.UpdateAmpGrouping()
                nod.GenerateAmpToolTip()
            ElseIf nod.Type = CSpeakerTreeNode.NodeType.SourceNode Then
                Dim source As IAmp = CType(lspkobj, IAmp)
                source.WriteName()

                nod.GenerateSourceToolTip()
            ElseIf nod.Type = CSpeakerTreeNode.NodeType.GroupNode Then
                nod.UpdateGroupGrouping()
            End If
            ' OldName is passed because the canvas control is still keyed by the old name at this
            ' point.
            NodeNameChanged(OldName, NewName)
        Else
            e.CancelEdit = True
        End If
    End Sub

    Private Sub NewSpeakerAdded(ByRef NewAmp As IAmp) Handles SystemView.NewSpeakerAdded
        NewAmp.Name = GetNextGenericName(NewAmp.Name)
        NewAmp.WriteName()

        Dim NewAmpItem As New Amp(NewAmp)
        AddAmpUI(NewAmpItem, True)
        SetProjectDirty()
    End Sub

    Private Sub NewSourceAdded(ByRef NewSource As IAmp) Handles SystemView.NewSourceAdded
        ' The clash is checked against the speaker system, but the suffix is checked against
        ' source names. If "Mic" is taken and "Mic--1" is used, the source becomes "Mic--2".
        If Logic.SpeakerSystem.HasName(NewSource.Name) Then
            Dim i As Integer = 1
            While (Logic.HasSourceName(NewSource.Name & "--" & i.ToString))
                i = i + 1
            End While
            NewSource.Name = NewSource.Name & "--" & i
            NewSource.WriteName()

        End If
        Logic.AddSource(NewSource)
        Dim newsrc As New Source(NewSource)
        AddSourceUI(newsrc)
        SetProjectDirty()
    End Sub

    Private Sub MovedSourceAround(ByRef SourceMoved As IAmp, ByVal NewPosn As Integer) Handles SystemView.MovedSourceAround
        Logic.Sources.Remove(CType(SourceMoved, CSource))
        ' NewPosn is an index into the list after the source has been removed.
        Logic.Sources.Insert(NewPosn, CType(SourceMoved, CSource))
    End Sub

    Private Sub DeleteNode(ByRef NodeToDelete As CSpeakerTreeNode) Handles SystemView.DeleteNode
        Select Case NodeToDelete.Type
            Case CSpeakerTreeNode.NodeType.AmpNode
                Dim AmpItem As Amp = CType(SystemGrouping.Controls.Item(NodeToDelete.Name), Amp)
                DeleteItemUI(AmpItem)

            Case CSpeakerTreeNode.NodeType.GroupNode
                Dim GroupItem As Group = CType(SystemGrouping.Controls.Item(NodeToDelete.Name), Group)
                DeleteItemUI(GroupItem)

            Case CSpeakerTreeNode.NodeType.SourceNode
                Dim SourceItem As Source = CType(SystemGrouping.Controls.Item(NodeToDelete.Name), Source)
                DeleteItemUI(SourceItem)
            ' The root node is never deleted, and it stays in the tree.
            Case CSpeakerTreeNode.NodeType.RootNode
                Exit Sub
        End Select
        NodeToDelete.Remove()
        ' The reference is passed ByRef, so this also clears the caller's variable.
        NodeToDelete = Nothing
    End Sub

    Private Sub UpdateNodeDSP(ByRef NodeToUpdate As CSpeakerTreeNode) Handles SystemView.UpdateNodeDSP
        UpdateDSP(NodeToUpdate.MyObject)
        NodeToUpdate.GenerateAmpToolTip()
    End Sub

    Private Sub UpdateNodeMicro(ByRef NodeToUpdate As CSpeakerTreeNode) Handles SystemView.UpdateNodeMicro
        UpdateMicro(NodeToUpdate.MyObject)
        NodeToUpdate.GenerateAmpToolTip()
    End Sub


    Private Sub ControlInSysTune(ByRef NodeToControl As CSpeakerTreeNode, ByVal Controlled As Boolean) Handles SystemView.ControlNodeInSysTune
        Dim UIObj As SystemGroupItem = SystemGrouping.Controls.Item(NodeToControl.Name)
        If Not UIObj Is Nothing Then
            ControlInSysTune_ItemClicked(UIObj, Controlled)
        End If
    End Sub

    Sub AddSystemGroup()
        ' The system group is added only once. SpeakerSystem is renamed so that the canvas key
        ' "All Loudspeakers" matches the lookups in DeleteItemsUI and PopulateContainer.
        If Not SystemGrouping.Controls.ContainsKey("All Loudspeakers") Then

            Logic.SpeakerSystem.Name = "All Loudspeakers"

            Dim MainGroup As New Group(Logic.SpeakerSystem)
            ' Any failure while hiding these controls is ignored, so the main group is still
            ' added.
            Try
                MainGroup.TinyPanel.SignalPresentButton.Visible = False
                MainGroup.TinyPanel.WinkButton.Visible = False
                MainGroup.BigPanel.NameBoxLabel.Visible = False
                MainGroup.BigPanel.NameText.Visible = False
                MainGroup.BigPanel.ToggleLEDButton.Visible = False
                MainGroup.BigPanel.ToggleLEDLabel.Visible = False
                MainGroup.TinyPanelContextMenuStrip.DeleteItem.Visible = False
                MainGroup.TinyPanelContextMenuStrip.Seperator.Visible = False
                MainGroup.Location = Logic.SpeakerSystem.FormLocation
                MainGroup.BigPanel.NameLabel.Text = "All Loudspeakers"
                MainGroup.TinyPanel.NameLabel.Text = "All Loudspeakers"


            Catch

            End Try

            AddGroupUI(MainGroup, False)
            If SystemView.Nodes.ContainsKey("Speaker System") Then
                CType(SystemView.Nodes.Item("Speaker System"), CSpeakerTreeNode).MyObject = Logic.SpeakerSystem
                ' With no context menu, the root node cannot be deleted or renamed from a menu.
                CType(SystemView.Nodes.Item("Speaker System"), CSpeakerTreeNode).ContextMenuStrip = Nothing
            End If
        End If
    End Sub

    Private Sub DeleteItemUI(ByRef ItemToDelete As SystemGroupItem)
        ' Removing the item from the selection first is what lets DeleteItemsUI finish its loop.
        SystemGrouping.SelectedItem.Remove(ItemToDelete)
        Select Case True
            Case TypeOf ItemToDelete Is Amp
                DeleteAmpUI(CType(ItemToDelete, Amp))
            Case TypeOf ItemToDelete Is Group
                ' Members are moved back to the main group before the group's UI is removed, so
                ' none of them are lost with it.
                MoveDeletedGroupsItemsToMain(CType(ItemToDelete, Group))
                DeleteGroupUI(CType(ItemToDelete, Group))
            Case TypeOf ItemToDelete Is Source
                DeleteSourceUI(CType(ItemToDelete, Source))
        End Select
    End Sub

    Private Sub DeleteItemsUI()
        ' The loop always reads item 0 and ends only because each pass takes that item out of
        ' SelectedItem. DeleteItemUI does this first, and the else branch does it for "All
        ' Loudspeakers", which is never deleted and is only deselected.
        While SystemGrouping.SelectedItem.Count > 0
            Dim sgi As SystemGroupItem = SystemGrouping.SelectedItem.Item(0)
            If sgi IsNot SystemGrouping.Controls.Item("All Loudspeakers") Then
                DeleteItemUI(sgi)
            Else
                sgi.SetContextMenuStrip(False, True)
                sgi.Selected = False
                SystemGrouping.SelectedItem.Remove(sgi)
            End If
        End While
    End Sub

    Private Sub MoveDeletedGroupsItemsToMain(ByRef GroupToDelete As Group)
        ' Each pass handles item 0, and DelFromGroup removes it, so the loop ends once the group
        ' is empty. The object is added to SpeakerSystem before it leaves this group.
        While GroupToDelete.myGroup.ObjectCount > 0
            Dim RemovedObject As IAdjustable = GroupToDelete.myGroup.Item(0)
            Dim RemovedItem As SystemGroupItem = SystemGrouping.Controls.Item(GroupToDelete.myGroup.Item(0).Name)
            RemovedItem.Visible = True
            RemovedItem.Selected = False

            Logic.SpeakerSystem.AddToGroup(RemovedObject)
            GroupToDelete.myGroup.DelFromGroup(RemovedObject)
            SystemView.MoveItemsNodeToRoot(RemovedObject)
            RemovedObject.UpdateGrouping()
        End While
        Logic.SpeakerSystem.EnforceGroupInUseAttribute()
    End Sub


    Sub PopulateContainer(ByVal UseStoredLocation As Boolean)
        Dim Path() As String
        ReDim Path(0)
        Path(0) = "All Loudspeakers" ' All Group Tree path
        ' Placement starts at left 180. PutInPlace wraps rows back to 0.
        SystemGrouping.ItemTop = 0
        SystemGrouping.ItemLeft = 180

        Dim TotalStuff As Integer = Me.Logic.SpeakerSystem.GetTotalObjects + Me.Logic.Sources.Count

        ' Progress is counted over all speaker objects plus sources. It is not set up when there
        ' are none.
        If TotalStuff <> 0 And Not IsNothing(OpenProgress) Then
            OpenProgress.ObjectProgress.Maximum = TotalStuff
            OpenProgress.ObjectProgress.Value = 0
        End If

        'Add all group objects to all group
        AddAmpsFromGroup(Logic.SpeakerSystem, Path, UseStoredLocation)

        If Not IsNothing(SystemGrouping.BackgroundPanel) Then
            SystemGrouping.BackgroundPanel.SendToBack()
        End If

        For Each Item As IAmp In Logic.Sources
            If Not IsNothing(OpenProgress) Then
                OpenProgress.CurrentObjLabel.Text = "Opening: " & Item.Name
                OpenProgress.CurrentObjLabel.Refresh()
            End If
            Dim NewSource As New Source(Item)
            If UseStoredLocation Then
                NewSource.Location = NewSource.myAmp.FormLocation
            Else
                PutInPlace(NewSource)
            End If

            AddSourceUI(NewSource)
            If Not IsNothing(OpenProgress) Then
                OpenProgress.ObjectProgress.Value += 1
            End If
        Next
    End Sub

    Private Sub AddAmpsFromGroup(ByVal SrcGroup As IGroup, ByVal Path() As String, ByVal UseStoredLocation As Boolean)
        ' tempArray is Path with one extra slot, and that slot is overwritten with each child's
        ' name. For example, {"All Loudspeakers"} becomes {"All Loudspeakers", child}.
        Dim LenOfArray As Integer = Path.Length
        Dim tempArray() As String = Array.CreateInstance(GetType(String), 0)
        Array.Resize(tempArray, Path.Length + 1)
        Path.CopyTo(tempArray, 0)
        For i As Integer = 0 To SrcGroup.ObjectCount - 1
            If TypeOf SrcGroup.Item(i) Is IAmp Then
                Dim Amp As IAmp = CType(SrcGroup.Item(i), IAmp)
                If Not IsNothing(OpenProgress) Then
                    OpenProgress.CurrentObjLabel.Text = "Opening: " & Amp.Name
                    OpenProgress.CurrentObjLabel.Refresh()
                End If
                Dim NewAmp As New Amp(Amp)
                AddAmpUI(NewAmp, False)
                tempArray(LenOfArray) = Amp.Name
                ' Only top-level items (path length 1) are placed on the canvas. Nested items are
                ' moved into their parent group's control.
                If Not Path.Length = 1 Then
                    MoveObjToGroup(Amp.Name, SrcGroup.Name, tempArray, False)
                ElseIf UseStoredLocation Then
                    NewAmp.Location = CType(NewAmp.myAmp, IAmp).FormLocation
                Else
                    PutInPlace(NewAmp)

                End If

                ' Presets are imported only for live Iconyx devices, and only when
                ' push_Iconyx_presets is set.
                If TypeOf Amp Is IIconyx AndAlso push_Iconyx_presets AndAlso DirectCast(Amp, IIconyx).Alive Then
                    NewAmp.ImportPresets(Nothing)
                End If
                If Not IsNothing(OpenProgress) Then
                    OpenProgress.ObjectProgress.Value += 1
                End If
            ElseIf TypeOf SrcGroup.Item(i) Is IGroup Then
                Dim Grp As IGroup = CType(SrcGroup.Item(i), IGroup)
                If Not IsNothing(OpenProgress) Then
                    OpenProgress.CurrentObjLabel.Text = "Opening: " & Grp.Name
                    OpenProgress.CurrentObjLabel.Refresh()
                End If
                Dim NewGroup As New Group(Grp)
                tempArray(LenOfArray) = Grp.Name
                AddGroupUI(NewGroup, False)
                If Not Path.Length = 1 Then
                    MoveObjToGroup(Grp.Name, SrcGroup.Name, tempArray, True)
                ElseIf UseStoredLocation Then
                    NewGroup.Location = NewGroup.myGroup.FormLocation
                Else
                    PutInPlace(NewGroup)
                End If

                If Not IsNothing(OpenProgress) Then
                    OpenProgress.ObjectProgress.Value += 1
                End If
                ' The recursion runs after the group control exists, so its members can be moved
                ' into it.
                AddAmpsFromGroup(Grp, tempArray, UseStoredLocation)
            End If
        Next
        Dim grptosync As Group = CType(Me.Controls.Item(SrcGroup.Name), Group)
        If Not IsNothing(grptosync) Then
            SrcGroup.EnforceGroupInUseAttribute()
            grptosync.SyncGroupConnectData()
            grptosync.SyncGroupControlData()
        End If
    End Sub

    Private Sub PutInPlace(ByVal Item As SystemGroupItem)
        Item.Top = SystemGrouping.ItemTop
        Item.Left = SystemGrouping.ItemLeft
        SystemGrouping.ItemLeft += Item.Width
        ' Items fill a row left to right and wrap once the next item would pass the form width.
        ' With 100-wide items, a form 500 wide and left at 380, the item goes at 380 and the next
        ' one wraps to left 0.
        If (SystemGrouping.ItemLeft + Item.Width) > Me.Width Then
            SystemGrouping.ItemTop += Item.Height
            SystemGrouping.ItemLeft = 0
        End If
    End Sub


    Private Sub SystemGrouping_NodeDropped(ByRef DroppedNode As CSpeakerTreeNode, ByVal DroppedAt As System.Drawing.Point) Handles SystemGrouping.NodeDropped
        Dim nodeobject As IAmp = TryCast(DroppedNode.MyObject, IAmp)
        ' Amps with an IP conflict cannot be dropped onto the canvas.
        If nodeobject IsNot Nothing AndAlso nodeobject.IPConflict = True Then
            Exit Sub
        End If
        ' Only nodes coming from the Network branch are handled here.
        If DroppedNode.Parent.Equals(SystemView.Nodes("Network")) Then
            Dim Size As System.Drawing.Size
            ' This stays true until the end of the drop, which holds back any scan request from
            ' SystemView_ScanNetwork until then.
            scanningNetwork = True
            Me.Cursor = Cursors.WaitCursor

            Dim obj As IAmp = DroppedNode.MyObject

            If DroppedNode.Type = CSpeakerTreeNode.NodeType.AmpNode Then
                obj.Name = GetNextGenericName(obj.Name)
                obj.WriteName()
                ' After the rename, the serial object for the first MAC address is destroyed and
                ' then created again.
                Logic.CommController.DestroySerialObject(obj.MACAddress(0))
                Logic.CommController.CreateSerialObject(obj.MACAddress(0))
                DroppedNode.Name = obj.Name
                DroppedNode.Text = obj.Name
                Dim NewAmp As New Amp(obj)
                ' The control is centred on the drop point. A 120x80 amp dropped at (50,30) starts
                ' at (-10,-10) and is clamped to (0,0).
                Size = New Drawing.Size(NewAmp.Width / 2, NewAmp.Height / 2)
                NewAmp.Location = DroppedAt - Size
                If NewAmp.Location.X < 0 Then
                    NewAmp.Location = New Drawing.Point(0, NewAmp.Location.Y)
                End If
                If NewAmp.Location.Y < 0 Then
                    NewAmp.Location = New Drawing.Point(NewAmp.Location.X, 0)
                End If


                ' The amp is marked alive and not killed before it joins the speaker system.
                NewAmp.myAmp.Alive = True
                NewAmp.myAmp.Killed = False
                Logic.SpeakerSystem.AddToGroup(NewAmp.myAmp)

                ' With an IP conflict, no variables are registered and no pull thread is started.
                If NewAmp.myAmp.IPConflict Then
                    NewAmp.UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & NewAmp.myAmp.IPAddress)
                Else
                    NewAmp.myAmp.RegisterVariables()
                    Logic.CommController.CreateSerialObject(obj.MACAddress(0))
                    NewAmp.myAmp.StartPullThread()
                End If
                If TypeOf NewAmp.myAmp Is IIconyx Then
                End If
                SystemGrouping.SuspendLayout()
                AddAmpUI(NewAmp, True)

                SystemGrouping.ResumeLayout()
                SystemView.SuspendLayout()
                ' The node moves from Network to Speaker System and gets the on-network context
                ' menu.
                SystemView.Nodes.Item("Network").Nodes.Remove(DroppedNode)
                SystemView.Nodes("Speaker System").Nodes.Add(DroppedNode)
                DroppedNode.ContextMenuStrip = DroppedNode._AmpOnNetworkContextMenuStrip
                DroppedNode.EnsureVisible()
                SystemView.ResumeLayout()
            ElseIf DroppedNode.Type = CSpeakerTreeNode.NodeType.SourceNode Then
                If Logic.SpeakerSystem.HasName(obj.Name) Then
                    Dim i As Integer = 1
                    While (Logic.HasSourceName(obj.Name & "--" & i.ToString))
                        i = i + 1
                    End While
                    obj.Name = obj.Name & "--" & i
                    obj.WriteName()

                End If
                Dim newsrc As New Source(obj)
                Size = New Drawing.Size(newsrc.Width / 2, newsrc.Height / 2)
                newsrc.Location = DroppedAt - Size

                If newsrc.Location.X < 0 Then
                    newsrc.Location = New Drawing.Point(0, newsrc.Location.Y)
                End If
                If newsrc.Location.Y < 0 Then
                    newsrc.Location = New Drawing.Point(newsrc.Location.X, 0)
                End If


                Logic.AddSource(obj)
                SystemGrouping.SuspendLayout()
                AddSourceUI(newsrc)

                SystemGrouping.ResumeLayout()
                SystemView.SuspendLayout()
                SystemView.Nodes("Network").Nodes.Remove(DroppedNode)
                SystemView.Nodes("Sources").Nodes.Add(DroppedNode)
                DroppedNode.ContextMenuStrip = DroppedNode._SourceOnNetworkContextMenuStrip
                DroppedNode.EnsureVisible()
                SystemView.ResumeLayout()
            End If


            ' The current transmit selection is applied again so the canvas includes the new item.
            If Not SystemGrouping._TxSelectedSpkr Is Nothing Then
                SystemGrouping.SpkrTxSelected(SystemGrouping._TxSelectedSpkr, SystemGrouping._TxSelectedNum)
                SystemGrouping.RedrawCanvas()
            ElseIf Not SystemGrouping._TxSelectedSrc Is Nothing Then
                SystemGrouping.SrcTxSelected(SystemGrouping._TxSelectedSrc, SystemGrouping._TxSelectedNum)
                SystemGrouping.RedrawCanvas()
            End If
            Me.Cursor = Cursors.Default
            SystemView.SelNode = SystemView.Nodes("Network")
            SetDirty()
            scanningNetwork = False
        End If
    End Sub
#End Region 'Methods

End Class

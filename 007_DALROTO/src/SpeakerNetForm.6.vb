Imports System.ServiceModel
Imports RCData
Imports System.Text.RegularExpressions
Imports BeamWare2.Objects

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Network"

    'Manually scans the network for devices
    Private Sub ManualNetworkScan()
        If SystemView.Nodes.ContainsKey("Network") Then

            scanningNetwork = True

            Dim newNetworkAmps As New List(Of RCData.CNDevice)
            Dim AllNetworkAmps As ICollection(Of RCData.CNDevice)
            Try
                AllNetworkAmps = Logic.CommController.GetDevices()
            Catch
                MsgBox("There was an error detecting CalriLix devices on the network. Please check your " + _
                       "network settings in DALROTO Preferences and try again.")
                Exit Sub
            End Try

            ' An empty scan returns before the conflict pass, so stored conflict flags are left as
            ' they were.
            If AllNetworkAmps.Count = 0 Then
                MsgBox(noDevicesMsg, MsgBoxStyle.MsgBoxSetForeground)
                Exit Sub
            End If

            For Each NetworkDevice As RCData.CNDevice In AllNetworkAmps
                ' Only devices whose MAC is in neither the speaker system nor the sources are
                ' listed as new. The conflict pass below still uses every scanned device.
                If Not (Logic.SpeakerSystem.HasMAC(NetworkDevice.MAC) Or Logic.HasSourceMAC(NetworkDevice.MAC)) Then newNetworkAmps.Add(NetworkDevice)
            Next

            Dim networkMainNode As CSpeakerTreeNode = SystemView.Nodes("Network")

            ' When the scan finds nothing new, the Network node keeps its earlier children. They
            ' are only cleared and rebuilt when at least one unknown device appears.
            If newNetworkAmps.Count > 0 Then
                Me.SuspendLayout()

                ' The old network nodes' amp objects are disposed before the rebuild, so they do
                ' not outlive their tree nodes.
                ClearNetworkNodes()

                'add speakers
                Dim iCount As Int32 = 0
                Dim newNetworkAmp As RCData.CNDevice
                Dim SNMPString As String = ""
                Dim newNodes As New List(Of CSpeakerTreeNode)
                For Each newNetworkAmp In newNetworkAmps
                    Dim newSpeaker As CSpeakerTreeNode

                    ' This queries the standard SNMP sysDescr object. A device that does not
                    ' answer is skipped, with no node and no warning.
                    If Logic.CommController.GetSNMPString(newNetworkAmp.IP, _
                                                          "1.3.6.1.2.1.1.1.0", _
                                                          SNMPString) Then
                        ' The factory returns Nothing for a MAC it does not map to an amplifier or
                        ' source. That case is handled by the warning branch.
                        Dim newAmp As RCData.IAmp = RCData.AmpFactory.CreateUnit(newNetworkAmp.MAC, _
                                                                                 Logic.CommController)
                        If newAmp IsNot Nothing Then ''Add a source or amplifier
                            newSpeaker = New CSpeakerTreeNode(newAmp)
                            newSpeaker.Name = newAmp.Name
                            newSpeaker.Text = newAmp.Name

                            ' The sysDescr text alone decides speaker versus source, whatever the
                            ' factory returned.
                            If RCData.Utils.IsDALROTO(SNMPString) Then
                                newAmp.SetSerialMACs(Logic.CommController.SerialAdapterMAC())
                                ' Iconyx units get no serial object here; every other speaker gets
                                ' one keyed by its MAC.
                                If Not (TypeOf (newAmp) Is RCData.IIconyx) Then
                                    Logic.CommController.CreateSerialObject(newNetworkAmp.MAC)
                                End If
                                newSpeaker.ImageKey = "Speaker"
                                newSpeaker.SelectedImageKey = "Speaker"
                                newSpeaker.ImageIndex = SystemView.ImageList.Images.IndexOfKey("Speaker")
                                newSpeaker.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("Speaker")
                                newSpeaker.Type = CSpeakerTreeNode.NodeType.AmpNode
                                newSpeaker.ContextMenuStrip = newSpeaker._ScannedAmpContextMenuStrip
                                ' Speakers are inserted at iCount and sources appended, so
                                ' speakers come first in scan order and sources follow. For
                                ' example, a scan order of S1, A1, A2 gives A1, A2, S1.
                                newNodes.Insert(iCount, newSpeaker)
                                iCount += 1
                                newSpeaker.GenerateAmpToolTip()
                            Else
                                newSpeaker.ImageKey = "Amp"
                                newSpeaker.SelectedImageKey = "Amp"
                                newSpeaker.ImageIndex = SystemView.ImageList.Images.IndexOfKey("Amp")
                                newSpeaker.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("Amp")
                                newSpeaker.ContextMenuStrip = newSpeaker._ScannedSourceContextMenuStrip
                                newSpeaker.Type = CSpeakerTreeNode.NodeType.SourceNode
                                newNodes.Add(newSpeaker)
                                newSpeaker.GenerateSourceToolTip()
                            End If
                        Else ''Not an Amp or Pre-amp
                            ' The warning needs a non-zero IP that answers and a MAC outside the
                            ' two listed prefixes. It fires once per such device, so several
                            ' devices give several boxes.
                            If newNetworkAmp.IP <> "0.0.0.0" And Logic.CommController.IsIPReachable(newNetworkAmp.IP.Split(".".ToCharArray, StringSplitOptions.RemoveEmptyEntries)) And Not newNetworkAmp.MAC.StartsWith("001bde") And Not newNetworkAmp.MAC.StartsWith("00602b") Then
                                MsgBox("Another PC may be on the network running DALROTO or CalriLix Discovery. It is advised to shut this down " & _
                                       "on the other machine in order to not cause device addressing conflicts.", MsgBoxStyle.OkOnly, "Warning!")
                            End If
                        End If
                    End If
                Next
                ' The nodes are added in one call after the loop, so the tree sees the final
                ' speaker-then-source order at once.
                networkMainNode.Nodes.AddRange(newNodes.ToArray)
                networkMainNode.Expand()
                Me.ResumeLayout()
            End If

            'loop through system and update IP conflict states
            Me.SuspendLayout()
            Dim anAmpNode As CSpeakerTreeNode
            ' Conflict states are synced for existing speakers, sources and network nodes, matched
            ' on each amp's first MAC. The node state and menu change only when the flag actually
            ' changed. A conflict disables the context menu. Amps missing from the scan keep their
            ' last state.
            For Each anAmpNode In SystemView.Nodes("Speaker System").Nodes
                If TypeOf (anAmpNode.MyObject) Is RCData.IAmp Then
                    Dim anAmp As RCData.IAmp = anAmpNode.MyObject
                    For Each netAmp As RCData.CNDevice In AllNetworkAmps
                        If netAmp.MAC = anAmp.MACAddress(0) Then
                            If anAmp.IPConflict <> netAmp.IPConflict Then
                                anAmp.IPConflict = netAmp.IPConflict
                                If netAmp.IPConflict Then
                                    anAmpNode.AmpNotOK()
                                    anAmpNode.ContextMenuStrip.Enabled = False
                                Else
                                    anAmpNode.AmpOnline()
                                    anAmpNode.ContextMenuStrip.Enabled = True
                                End If
                            End If
                            Exit For
                        End If
                    Next
                End If
            Next

            For Each sourceNode As CSpeakerTreeNode In SystemView.Nodes("Sources").Nodes
                If TypeOf (sourceNode.MyObject) Is RCData.IAmp Then
                    Dim source As RCData.IAmp = sourceNode.MyObject
                    For Each Netsource As RCData.CNDevice In AllNetworkAmps
                        If Netsource.MAC = source.MACAddress(0) Then
                            If source.IPConflict <> Netsource.IPConflict Then
                                source.IPConflict = Netsource.IPConflict
                                If Netsource.IPConflict Then
                                    sourceNode.AmpNotOK()
                                    sourceNode.ContextMenuStrip.Enabled = False
                                Else
                                    sourceNode.AmpOnline()
                                    sourceNode.ContextMenuStrip.Enabled = True
                                End If
                            End If
                            Exit For
                        End If
                    Next
                End If
            Next

            For Each networkNode As CSpeakerTreeNode In SystemView.Nodes("Network").Nodes
                If TypeOf (networkNode.MyObject) Is RCData.IAmp Then
                    Dim networkSource As RCData.IAmp = networkNode.MyObject
                    For Each Netsource As RCData.CNDevice In AllNetworkAmps
                        If Netsource.MAC = networkSource.MACAddress(0) Then
                            If networkSource.IPConflict <> Netsource.IPConflict Then
                                networkSource.IPConflict = Netsource.IPConflict
                                If Netsource.IPConflict Then
                                    networkNode.AmpNotOK()
                                    networkNode.ContextMenuStrip.Enabled = False
                                Else
                                    networkNode.AmpOnline()
                                    networkNode.ContextMenuStrip.Enabled = True
                                End If
                            End If
                            Exit For
                        End If
                    Next
                End If
            Next
            Me.ResumeLayout()

            ' An empty Network node after new devices were found means none of them could be read.
            ' The prompt defaults to No and, on Yes, opens the Windows network connections panel.
            If networkMainNode.Nodes.Count = 0 And newNetworkAmps.Count > 0 Then
                If MsgBox(noDevicesReadMsg, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.MsgBoxSetForeground, "DALROTO") = MsgBoxResult.Yes Then
                    Process.Start("ncpa.cpl")
                End If
            End If

            scanningNetwork = False
        End If
    End Sub

    Private Sub ClearNetworkNodes()
        Dim networkMainNode As CSpeakerTreeNode = SystemView.Nodes("Network")
        ' A keyed lookup on TreeNodeCollection yields Nothing when the key is absent, which is why
        ' this check is needed.
        If Not Equals(networkMainNode, Nothing) Then
            For Each node As CSpeakerTreeNode In networkMainNode.Nodes
                ' Every network node with an object is assumed to hold an IAmp. A node whose
                ' object is Nothing is just removed.
                If Not Equals(node.MyObject, Nothing) Then CType(node.MyObject, RCData.IAmp).Dispose()
            Next
            networkMainNode.Nodes.Clear()
        End If
    End Sub


#End Region

#Region "Add Groups"

    ''' <summary>
    ''' The split button and the empty-array button both create an IC array.
    ''' </summary>
    Private Sub AddArrayButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddArrayButton.ButtonClick, AddEmptyArrayStripButton.Click
        AddNewGroup(True)
    End Sub

    Private Sub AddGroupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddGroupButton.Click
        ' Holding Ctrl while clicking makes an IC array instead of a plain group.
        AddNewGroup(My.Computer.Keyboard.CtrlKeyDown)
    End Sub

    Private Function AddNewGroup(Optional ByVal isICArray As Boolean = False) As String
        Dim newGroupName As String = Nothing
        Dim newGroup As IGroup = Nothing
        If isICArray Then
            newGroupName = GetNextGenericName("IC_Array")
            newGroup = New CICArray(newGroupName)
        Else
            newGroupName = GetNextGenericName("Group")
            newGroup = New CGroup(newGroupName)
        End If

        ' New groups take the current preference value. Later preference changes do not reach
        ' existing groups.
        newGroup.PowerOnDelay = MainPreferences.PowerOnDelay

        Dim GroupUI As New Group(newGroup)

        Dim newGroupNode As New CSpeakerTreeNode(newGroup)
        newGroupNode.Name = newGroupName
        newGroupNode.Text = newGroupName
        If isICArray Then
            newGroupNode.ImageKey = "ICArray"
            newGroupNode.SelectedImageKey = "ICArray"
            newGroupNode.ImageIndex = SystemView.ImageList.Images.IndexOfKey("ICArray")
            newGroupNode.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("ICArray")
        Else
            newGroupNode.ImageKey = "Group"
            newGroupNode.SelectedImageKey = "Group"
            newGroupNode.ImageIndex = SystemView.ImageList.Images.IndexOfKey("Group")
            newGroupNode.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("Group")
        End If
        newGroupNode.ContextMenuStrip = newGroupNode._GroupNodeContextMenustrip
        ' The group is registered before its node is added, so a later GetNextGenericName call
        ' sees the new name.
        Logic.SpeakerSystem.AddToGroup(newGroup)

        SystemView.Nodes("Speaker System").Nodes.Add(newGroupNode)

        AddGroupUI(GroupUI, True)

        SetProjectDirty()

        newGroupNode.EnsureVisible()
        SystemView.SelectedNode = newGroupNode

        Return newGroupName
    End Function

    ''' <summary>
    ''' The base name is returned as is when it is free. Otherwise suffixes start at 2: with "Group"
    ''' and "Group--2" taken, the result is "Group--3".
    ''' </summary>
    Private Function GetNextGenericName(ByVal StartName As String) As String
        Dim NameLetter As Int32 = 2
        If Not Logic.SpeakerSystem.HasName(StartName) Then
            Return StartName
        Else
            StartName &= "--"
            While Logic.SpeakerSystem.HasName(StartName & NameLetter.ToString)
                NameLetter += 1
            End While
            Return StartName & NameLetter
        End If
    End Function

    Private Sub AddAmpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddAmpButton.Click
        AddVirtualSpeakers()
    End Sub

    Private Sub AddVirtualSpeakers()

        ' The tile origin restarts at the top left for each dialog, so a second batch can overlap
        ' the first.
        NewSpkrLeft = 0
        NewSpkrTop = 0

        SpeakerMenu = BuildNewSpeakerMenu()

        ' The handler is attached only while the modal dialog is open and removed before disposal,
        ' so the form holds no reference to a disposed menu.
        AddHandler SpeakerMenu.AddSpeakers, AddressOf AddSpeakers

        SpeakerMenu.ShowDialog()

        RemoveHandler SpeakerMenu.AddSpeakers, AddressOf AddSpeakers

        SpeakerMenu.Dispose()

    End Sub

    Private Function BuildNewSpeakerMenu() As AddNewSpeakerMenu
        Dim AddNewSpeakerMenuInstance As New AddNewSpeakerMenu
        Return AddNewSpeakerMenuInstance
    End Function ' End BuildNewSpeakerMenu

    Private Sub AddSpeakers(ByVal Amount As Integer, ByVal Type As String)
        Cursor = Cursors.WaitCursor

        ' An Amount of zero or less adds nothing, but the project is still marked dirty.
        For i As Int32 = 1 To Amount

            Dim newBWUnit As RCData.IAmp = RCData.AmpFactory.CreateUnit(Type, NewestBinFileVersion)
            newBWUnit.CommController = Logic.CommController
            newBWUnit.UnitModel = Type
            newBWUnit.DSPversion = NewestBinFileVersion

            Dim NewNodeheader As String = Type

            ' Any type containing "IC" is built as a one-output unit, with no regard to its driver
            ' count.
            If Type.Contains("IC") Then
                newBWUnit.ChannelNames = {"Output"}
                newBWUnit.SpeakerNames = {"Output"}
                newBWUnit.Channels = 1

                ' To make sure that the default json DSP value is loaded when adding the driver, 
                'just force that version here and override the actual newest version.  
                newBWUnit.DSPversion = "v2.08"

                ' A type holding "IC" but not listed below keeps the one-channel settings above
                ' and its raw type as UnitModel.
                Select Case Type
                    Case "IC8R", "IC16R", "IC24R", "IC32R", "IC48R", "IC64R"
                        newBWUnit.UnitModel = "IconyxR"
                        If Type.StartsWith("IC8") Then
                            DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.Single
                            DirectCast(newBWUnit, RCData.IIconyx).Drivers = 8
                        ElseIf Type.StartsWith("IC16") Then
                            DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.Dual
                            DirectCast(newBWUnit, RCData.IIconyx).Drivers = 16
                        ElseIf Type.StartsWith("IC24") Then
                            DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.Triple
                            DirectCast(newBWUnit, RCData.IIconyx).Drivers = 24
                        ElseIf Type.StartsWith("IC32") Then
                            DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.Quad
                            DirectCast(newBWUnit, RCData.IIconyx).Drivers = 32
                        ElseIf Type.StartsWith("IC48") Then
                            DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp12
                            DirectCast(newBWUnit, RCData.IIconyx).Drivers = 48
                        ElseIf Type.StartsWith("IC64") Then
                            DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp16
                            DirectCast(newBWUnit, RCData.IIconyx).Drivers = 64
                        End If
                    Case "IC16/8R"
                        newBWUnit.UnitModel = "IC16/8R"
                        DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp16_8
                        DirectCast(newBWUnit, RCData.IIconyx).Drivers = 8
                    Case "IC32/16R"
                        newBWUnit.UnitModel = "IC32/16R"
                        DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp32_16
                        DirectCast(newBWUnit, RCData.IIconyx).Drivers = 16
                    Case "ICLive8R", "ICLive16R", "ICLive24R"
                        newBWUnit.UnitModel = "ICLiveR"
                        ' Select Case True takes the first case that holds, so a type holding "8"
                        ' anywhere always lands in the Live8 branch. "ICLive48R", for example,
                        ' would be treated as a single.
                        Select Case True
                            Case Type.Contains("8")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_Live8
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 8
                                NewNodeheader = "ICLiveR Single"
                            Case Type.Contains("16")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_Live16
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 16
                                NewNodeheader = "ICLiveR Dual"
                            Case Type.Contains("24")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_Live24
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 24
                                NewNodeheader = "ICLiveR Triple"
                        End Select
                    Case "ICLiveHybrid24R"
                        newBWUnit.UnitModel = "ICLiveR"
                        Select Case Type.Contains("24")
                            Case True
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_HyperLive24
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 24
                                NewNodeheader = "ICLiveR Fixed Triple"
                        End Select
                    Case "ICSquared8R", "ICSquared16R", "ICSquared24R", "ICSquared32R", "ICSquared40R", "ICSquared48R", "ICSquared64R", "ICSquared80R", "ICSquared96R"
                        newBWUnit.UnitModel = "ICSquaredR"
                        Select Case True
                            ' The "d" from "Squared" anchors each suffix to the whole driver
                            ' count, so "d8R" cannot match "ICSquared48R", which ends in "48R".
                            ' The header multiplier is Drivers / 8; for example, 64 drivers gives
                            ' "IC²R x 8".
                            Case Type.EndsWith("d8R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_IC2_8
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 8
                                NewNodeheader = "IC²R x 1"
                            Case Type.EndsWith("d16R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_IC2_16
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 16
                                NewNodeheader = "IC²R x 2"
                            Case Type.EndsWith("d24R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_IC2_24
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 24
                                NewNodeheader = "IC²R x 3"
                            Case Type.EndsWith("d32R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_IC2_32
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 32
                                NewNodeheader = "IC²R x 4"
                            Case Type.EndsWith("d40R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_IC2_40
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 40
                                NewNodeheader = "IC²R x 5"
                            Case Type.EndsWith("d48R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_IC2_48
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 48
                                NewNodeheader = "IC²R x 6"
                            Case Type.EndsWith("d64R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_IC2_64
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 64
                                NewNodeheader = "IC²R x 8"
                            Case Type.EndsWith("d80R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_IC2_80
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 80
                                NewNodeheader = "IC²R x 10"
                            Case Type.EndsWith("d96R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.sp_IC2_96
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 96
                                NewNodeheader = "IC²R x 12"
                        End Select
                End Select
            End If
            ' This runs after every UnitModel override, so parsing sees the family name such as
            ' "IconyxR" rather than the menu type.
            newBWUnit.ParseUnitModel()

            ''This Name will be updated in NeoUnit_ParamXX and figured out based on direction and position of other drivers
            newBWUnit.Name = GetNextGenericName(NewNodeheader)

            ' Each unit is registered before the next pass builds a name, so one batch never
            ' repeats a name.
            Logic.SpeakerSystem.AddToGroup(newBWUnit)


            Dim AmpNode As New CSpeakerTreeNode(newBWUnit)

            AmpNode.Name = newBWUnit.Name
            AmpNode.Text = newBWUnit.Name
            AmpNode.ImageKey = "Speaker"
            AmpNode.SelectedImageKey = "Speaker"
            AmpNode.ImageIndex = SystemView.ImageList.Images.IndexOfKey("Speaker")
            AmpNode.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("Speaker")
            AmpNode.ContextMenuStrip = AmpNode._AmpOnNetworkContextMenuStrip

            AmpNode.GenerateAmpToolTip()


            SystemView.SuspendLayout()
            SystemView.Nodes("Speaker System").Nodes.Add(AmpNode)
            ' Virtual speakers have no device behind them, so they start offline even though they
            ' use the on-network menu.
            AmpNode.AmpOffline()
            AmpNode.EnsureVisible()
            SystemView.ResumeLayout()

            Dim newSpeakerUI As Amp = New Amp(newBWUnit)

            newSpeakerUI.SyncAmpControls()

            ' Tiles run left to right and wrap when the next one would overrun the container by
            ' more than a quarter tile. For example, with width 100 in a 350 container, after the
            ' third tile Left is 300 and 300 + 75 > 350, so there are three tiles per row.
            newSpeakerUI.Left = NewSpkrLeft
            newSpeakerUI.Top = NewSpkrTop
            NewSpkrLeft += newSpeakerUI.Width
            If NewSpkrLeft + (newSpeakerUI.Width * 0.75) > SystemGrouping.Width Then
                NewSpkrTop += newSpeakerUI.Height
                NewSpkrLeft = 0
            End If

            'AddSpeaker rules
            If ConnectModeButton.Checked
                ' The tile takes the mode of the first checked toolbar button in the order
                ' Connect, Control, Monitor. With none checked, it keeps its own default.
                newSpeakerUI.ViewModeChanged(ConnectModeButton.Text)

            ElseIf ControlModeButton.Checked
                newSpeakerUI.ViewModeChanged(ControlModeButton.Text)

            ElseIf MonitorModeButton.Checked
                newSpeakerUI.ViewModeChanged(MonitorModeButton.Text)

            End If

            AddAmpUI(newSpeakerUI, True)

        Next 'End For

        ' The project is marked dirty once for the whole batch rather than per speaker.
        SetProjectDirty()
        Cursor = Cursors.Default
    End Sub ' End AddSpeakers

#End Region


#Region "Source DragDrop"

    ''' <summary>
    ''' Is called when source has been dragged outside of the DALROTO workspace or dropped out of bounds.
    ''' </summary>
    Private Sub SystemView_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SystemView.DragLeave

    End Sub

    ''' <summary>
    ''' The Grouping control won't drag and drop with the source nodes, so the source nodes have to be dragged inside the system view.
    ''' </summary>
    Private Sub SystemView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles SystemView.ItemDrag

    End Sub

#End Region

End Class

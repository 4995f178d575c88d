Option Strict On
Imports System
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Imports RCData.GlobalFunctions

Imports ExternalComms
Imports ExternalComms.TheInternet
Imports ExternalComms.Internet
Imports MechGraphData

Imports System.ServiceModel
Imports System.Xml.Serialization
Imports RCData
Imports RCData.FileIO
Imports System.Drawing.Text
Imports System.Windows.Forms

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

    Private Sub MoveObjToGroup(ByVal ObjName As String, ByVal NewGroupName As String, ByVal ObjPath() As String, Optional ByVal Enforce As Boolean = True)


        ' Either name being Nothing leaves the layout and the scanningNetwork flag untouched.
        If Equals(ObjName, Nothing) Or Equals(NewGroupName, Nothing) Then Exit Sub


        ' Held True until the end of the move and cleared again at the end of this method.
        scanningNetwork = True

        Dim sourceItem As SystemGroupItem = DirectCast(SystemGrouping.Controls.Item(ObjName), SystemGroupItem)
        Dim destinationGroup As Group
        ' The top-level "Speaker System" has its panel under the name "All Loudspeakers".
        If Equals(NewGroupName, "Speaker System") Then
            destinationGroup = DirectCast(SystemGrouping.Controls.Item("All Loudspeakers"), Group)
        Else
            destinationGroup = DirectCast(SystemGrouping.Controls.Item(NewGroupName), Group)
        End If

        If NewGroupName.Equals("Speaker System") Then
            ' Returning to the top level resets the item to a small, visible, unselected panel.
            sourceItem.Location = New Point(0, 0)
            sourceItem.SetForSmall()
            sourceItem.Visible = True
            sourceItem.AmTiny = False
            sourceItem.Selected = False

            SystemGrouping.CNCanvas.Visible = False

            SystemGrouping.showCanvas = True
        Else 'put tiny item in group
            sourceItem.SetForTiny()

            If Not destinationGroup.GroupOpen Then
                ' Moving into a closed group hides the item and the canvas.
                sourceItem.Visible = False

                destinationGroup.ShiftKids()

                SystemGrouping.CNCanvas.Visible = False
                SystemGrouping.showCanvas = False

            Else 'Dest group is open, shift other items 
                destinationGroup.ShiftKids()

                If destinationGroup.Selected Then
                    destinationGroup.Selected = True
                Else
                    destinationGroup.Selected = False
                End If
                SystemGrouping.showCanvas = True
            End If
            sourceItem.AmTiny = True

            ' Only for an array group that holds exactly one object; the loop pumps the message
            ' queue every 100 ms so the UI keeps responding until the group's sync finishes.
            If TypeOf destinationGroup.myGroup Is CICArray And destinationGroup.myGroup.ObjectCount = 1 Then


                destinationGroup.Cursor = Cursors.WaitCursor
                While destinationGroup.myGroup.Syncing
                    Application.DoEvents()
                    Wait(100)
                End While
                destinationGroup.Cursor = Cursors.Default


                'set input to match existing inputs
                If Not CType(sourceItem.MyObject, RCData.IIconyx).IsNewBoard(0) Then
                    If CType(sourceItem.MyObject, RCData.IAmp).MainInputSelect.OutSelect(1) = 4 Then
                        CType(sourceItem.MyObject, RCData.IAmp).MainInputSelect.OutSelect(1) = 6
                    ElseIf CType(sourceItem.MyObject, RCData.IAmp).MainInputSelect.OutSelect(1) = 6 Then
                        CType(sourceItem.MyObject, RCData.IAmp).MainInputSelect.OutSelect(1) = 4
                    End If
                End If

                ' Must run after the input swap above, so the group copies the adjusted value.
                destinationGroup.myGroup.CopyAmpToMe(CType(sourceItem.MyObject, RCData.IAmp))
            End If
        End If

        UpdatePowerLEDs(Logic.SpeakerSystem)
        UpdateMuteLEDs(Logic.SpeakerSystem)
        ' Callers that move several items can pass Enforce = False and run the group-in-use check
        ' once afterwards.
        If Enforce Then Logic.SpeakerSystem.EnforceGroupInUseAttribute()
        ' The top-level panel may not exist yet, so its connect and control data are synced only
        ' when it is found.
        If Not Equals(SystemGrouping.Controls.Item("All Loudspeakers"), Nothing) Then
            DirectCast(SystemGrouping.Controls.Item("All Loudspeakers"), Group).SyncGroupConnectData()
            DirectCast(SystemGrouping.Controls.Item("All Loudspeakers"), Group).SyncGroupControlData()
        End If
        SystemGrouping.RedrawCanvas()

        'remove from network tree if there
        If TypeOf sourceItem Is Amp Then
            If SystemView.Nodes.Item("Network") IsNot Nothing Then
                Dim NTNode As CSpeakerTreeNode = DirectCast(SystemView.Nodes.Item("Network"), CSpeakerTreeNode)
                If NTNode.HasMACInTree(DirectCast(sourceItem, Amp).myAmp.MACAddress(0)) Then
                    NTNode.RemoveNodeByMAC(DirectCast(sourceItem, Amp).myAmp.MACAddress(0))
                End If
            End If

        End If
        scanningNetwork = False


    End Sub
    ''' <summary>
    ''' Recurses into nested groups; a group without a panel still has its status checked.
    ''' </summary>
    Private Sub UpdatePowerLEDs(ByRef group As IGroup)
        group.CheckPowerStatus()
        Dim GroupPan As Group

        GroupPan = DirectCast(SystemGrouping.Controls.Item(group.Name), Group)
        If Not Equals(GroupPan, Nothing) Then GroupPan.UpdatePowerLEDs()
        For j = 0 To group.ObjectCount - 1
            If TypeOf group(j) Is IGroup Then UpdatePowerLEDs(CType(group(j), CGroup))
        Next
    End Sub
    Private Sub UpdateMuteLEDs(ByRef group As IGroup)
        group.CheckAllMuteStatus()
        Dim GroupPan As Group

        GroupPan = DirectCast(SystemGrouping.Controls.Item(group.Name), Group)
        If Not Equals(GroupPan, Nothing) Then GroupPan.UpdateMuteLEDs()
        For j = 0 To group.ObjectCount - 1
            If TypeOf group(j) Is IGroup Then UpdateMuteLEDs(CType(group(j), IGroup))
        Next
    End Sub

    ''' <summary>
    ''' A group's save button is on when any direct child panel's save button is on, and child
    ''' groups are recursed before their button is read. If this group has no panel, nothing beneath
    ''' it is visited.
    ''' </summary>
    Private Sub UpdateSaveButtons(ByRef group As IGroup)
        Dim GroupPan As Group
        Dim saveIsOn As Boolean = False

        GroupPan = DirectCast(SystemGrouping.Controls.Item(group.Name), Group)
        If Not Equals(GroupPan, Nothing) Then
            For j = 0 To group.ObjectCount - 1
                Dim thisGroupPan As Group
                Dim thisAmpPan As Amp
                If TypeOf group(j) Is IGroup Then
                    UpdateSaveButtons(CType(group(j), IGroup))
                    thisGroupPan = DirectCast(SystemGrouping.Controls.Item(DirectCast(group(j), IGroup).Name), Group)
                    If Not Equals(thisGroupPan, Nothing) Then
                        If thisGroupPan.BigPanel.saveToDSPButton.Enabled Then
                            saveIsOn = True
                            Exit For
                        End If
                    End If
                ElseIf TypeOf group(j) Is IAmp Then
                    thisAmpPan = DirectCast(SystemGrouping.Controls.Item(DirectCast(group(j), IAmp).Name), Amp)
                    If Not Equals(thisAmpPan, Nothing) Then
                        If thisAmpPan.BigPanel.saveToDSPButton.Enabled Then
                            saveIsOn = True
                            Exit For
                        End If
                    End If
                End If
            Next
            GroupPan.BigPanel.saveToDSPButton.Enabled = saveIsOn
        End If
    End Sub

    Private Sub SystemGrouping_SelectedItemChanged(ByRef item As SystemGroupItem) Handles SystemGrouping.SelectedItemChanged
        ' With nothing selected, copy and paste are switched off on the main menu and on every amp
        ' panel.
        If item Is Nothing Then
            Me.CopyMenuItem.Enabled = False
            Me.PasteSelectMenuItem.Enabled = False
            For Each MyControl As Control In SystemGrouping.Controls
                If TypeOf MyControl Is Amp Then
                    DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.CopyItem.Enabled = False
                    DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.PasteAllItem.Enabled = False
                    DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.PasteSelectItem.Enabled = False
                    DirectCast(MyControl, Amp).multiSelectContextMenuStrip.PasteItems.Enabled = False
                    DirectCast(MyControl, Amp).RoutingPanel.RoutingContextMenuStrip.CopyItem.Enabled = False
                    DirectCast(MyControl, Amp).RoutingPanel.RoutingContextMenuStrip.PasteItem.Enabled = False
                End If
            Next
        Else
            Me.CopyMenuItem.Enabled = True
            If TypeOf item Is Amp Then
                DirectCast(item, Amp).TinyPanelContextMenuStrip.CopyItem.Enabled = True
                DirectCast(item, Amp).RoutingPanel.RoutingContextMenuStrip.CopyItem.Enabled = True
            ElseIf TypeOf item Is Group Then
                DirectCast(item, Group).TinyPanelContextMenuStrip.CopyItem.Enabled = True
            End If
            ' Paste is enabled on all panels only when a copy source has been set.
            If SystemGrouping.CopyItem Is Nothing Then
                Me.PasteSelectMenuItem.Enabled = False
                For Each MyControl As Control In SystemGrouping.Controls
                    If TypeOf MyControl Is Amp Then
                        DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.PasteAllItem.Enabled = False
                        DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.PasteSelectItem.Enabled = False
                        DirectCast(MyControl, Amp).RoutingPanel.RoutingContextMenuStrip.PasteItem.Enabled = False
                        DirectCast(MyControl, Amp).multiSelectContextMenuStrip.PasteItems.Enabled = False
                    ElseIf TypeOf MyControl Is Group Then
                        DirectCast(MyControl, Group).TinyPanelContextMenuStrip.PasteAllItem.Enabled = False
                        DirectCast(MyControl, Group).TinyPanelContextMenuStrip.PasteSelectItem.Enabled = False
                        DirectCast(MyControl, Group).multiSelectContextMenuStrip.PasteItems.Enabled = False
                    End If
                Next
            Else
                Me.PasteSelectMenuItem.Enabled = True

                For Each MyControl As Control In SystemGrouping.Controls
                    If TypeOf MyControl Is Amp Then
                        DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.PasteAllItem.Enabled = True
                        DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.PasteSelectItem.Enabled = True
                        DirectCast(MyControl, Amp).RoutingPanel.RoutingContextMenuStrip.PasteItem.Enabled = True
                        DirectCast(MyControl, Amp).multiSelectContextMenuStrip.PasteItems.Enabled = True
                    ElseIf TypeOf MyControl Is Group Then
                        DirectCast(MyControl, Group).TinyPanelContextMenuStrip.PasteAllItem.Enabled = True
                        DirectCast(MyControl, Group).TinyPanelContextMenuStrip.PasteSelectItem.Enabled = True
                        DirectCast(MyControl, Group).multiSelectContextMenuStrip.PasteItems.Enabled = True
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The panel is replaced before the model, and the tree is refreshed last, from the updated
    ''' system.
    ''' </summary>
    Public Sub ReplaceAmp(ByRef OldAmp As IAmp, ByRef NewAmp As IAmp)
        SystemGrouping.ReplaceAmp(OldAmp, NewAmp)
        Logic.SpeakerSystem.ReplaceAmp(OldAmp, NewAmp)

        SystemView.RefreshSpeakers(Logic.SpeakerSystem, False)
    End Sub
    Private Sub Item_DoubleClicked(ByRef item As SystemGroupItem)

    End Sub
    Private Sub Item_Closed(ByRef item As SystemGroupItem)
        SystemGrouping.RedrawCanvas()
    End Sub
    Public Sub CopyItem()
        ' Copying needs exactly one selected item.
        If SystemGrouping.SelectedItem.Count = 1 Then
            SystemGrouping.SetCopyItem()
            ' Re-runs the selection handler so the paste items switch on now that a copy source
            ' exists.
            SystemGrouping_SelectedItemChanged(SystemGrouping.SelectedItem.Item(0))
        ElseIf SystemGrouping.SelectedItem.Count = 0 Then
            MsgBox("Please select an item to copy from.")
        Else
            MsgBox("Please select one item, not multiple, to copy from.")
        End If
    End Sub

    Private Sub CopyMenuItem_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles CopyMenuItem.Click
        CopyItem()
    End Sub
    Public Sub PasteSelectItem()
        Dim thisPasteSelect As New PasteSelectMenu
        Dim DSPcompatible As Boolean = True

        ' DSPcompatible starts True and is only ever narrowed by And or set False from here on.
        If TypeOf SystemGrouping.CopyItem Is Amp Or TypeOf SystemGrouping.CopyItem.MyObject Is RCData.CICArray Then
            If TypeOf SystemGrouping.CopyItem.MyObject Is RCData.IAmp Then
                thisPasteSelect.DisableChecksAmp(CType(SystemGrouping.CopyItem, Amp))
            Else
                thisPasteSelect.DisableChecksGroup(CType(SystemGrouping.CopyItem, Group))
            End If
            ' An amp source keeps DSP compatibility only if it is an Iconyx; an array source
            ' always keeps it at this point.
            DSPcompatible = DSPcompatible And (TypeOf SystemGrouping.CopyItem.MyObject Is RCData.IIconyx Or TypeOf SystemGrouping.CopyItem.MyObject Is RCData.CICArray)

        ElseIf TypeOf SystemGrouping.CopyItem Is Group Then
            thisPasteSelect.DisableChecksGroup(CType(SystemGrouping.CopyItem, Group))
            ' A plain group source never allows DSP attributes to be pasted.
            DSPcompatible = False
        End If

        ' Each target disables the checks it cannot take, and any pairing of an amp with a group
        ' clears DSP compatibility.
        For j = 0 To SystemGrouping.SelectedItem.Count - 1
            Dim thisItem As SystemGroupItem = SystemGrouping.SelectedItem.Item(j)
            If TypeOf thisItem Is Amp Then
                thisPasteSelect.DisableChecksAmp(CType(thisItem, Amp))
                If TypeOf SystemGrouping.CopyItem Is Group Then
                    DSPcompatible = False
                Else
                    DSPcompatible = DSPcompatible And TypeOf thisItem.MyObject Is RCData.IIconyx
                End If
            ElseIf TypeOf thisItem Is Group Then
                thisPasteSelect.DisableChecksGroup(CType(thisItem, Group))
                If TypeOf SystemGrouping.CopyItem Is Amp Then
                    DSPcompatible = False
                Else
                    DSPcompatible = DSPcompatible And TypeOf thisItem.MyObject Is RCData.CICArray
                End If
            End If
        Next

        If DSPcompatible And TypeOf SystemGrouping.CopyItem.MyObject Is RCData.IIconyx Then
            Dim allSameDSP As Boolean = True
            Dim thisCopyItem As RCData.IAmp = CType(SystemGrouping.CopyItem, Amp).myAmp
            ' Starts from the source and is narrowed by every target; one array type containing
            ' "Hybrid16" or equal to "ICLLM8" on either side drops the paste to basic attributes.
            Dim newIsIconyx As Boolean = Not (CType(thisCopyItem, RCData.IIconyx).RHArray.ArrayTypeStr.Contains("Hybrid16") Or CType(thisCopyItem, RCData.IIconyx).RHArray.ArrayTypeStr.Equals("ICLLM8"))
            ' Skips the first character and parses the next four, so a string like "v1.23x" gives
            ' 1.23; DSPversion needs at least five characters or Substring throws.
            Dim thisCopyVersion As Double = ParseDouble(thisCopyItem.DSPversion.Substring(1, 4))
            ' Reaching here with DSPcompatible still True means the loop above saw no Group
            ' target, since an Amp source paired with a Group target clears it, so casting every
            ' selection to Amp holds.
            For Each thisItem As Amp In SystemGrouping.SelectedItem

                If Not TypeOf thisItem.myAmp Is RCData.IIconyx Then
                    DSPcompatible = False
                Else
                    ' Full DSP paste needs the same amp model and the same driver count on every
                    ' target.
                    DSPcompatible = DSPcompatible And (thisCopyItem.AmpModel.Equals(thisItem.myAmp.AmpModel)) And (CType(thisCopyItem, RCData.IIconyx).Drivers = CType(thisItem.myAmp, RCData.IIconyx).Drivers)
                End If
                ' Presets additionally need the same sample rate and the same parsed DSP version
                ' on every target.
                allSameDSP = allSameDSP And thisCopyItem.SampleRate = thisItem.myAmp.SampleRate
                Dim thisItemVersion As Double = ParseDouble(thisItem.myAmp.DSPversion.Substring(1, 4))
                allSameDSP = allSameDSP And Equals(thisCopyVersion, thisItemVersion)
                newIsIconyx = newIsIconyx And Not (CType(thisItem.myAmp, RCData.IIconyx).RHArray.ArrayTypeStr.Contains("Hybrid16") Or CType(thisItem.myAmp, RCData.IIconyx).RHArray.ArrayTypeStr.Equals("ICLLM8"))
            Next
            If DSPcompatible And newIsIconyx Then
                ' The flag passed is whether the source model contains "ICL".
                thisPasteSelect.SetForIC(thisCopyItem.AmpModel.Contains("ICL"))

                ' Only "ICL-F" sources enable presets 1, 2, 3, 11, 12 and 13.
                If thisCopyItem.AmpModel.Contains("ICL-F") Then
                    thisPasteSelect.CheckPreset1.Enabled = True
                    thisPasteSelect.CheckPreset2.Enabled = True
                    thisPasteSelect.CheckPreset3.Enabled = True
                    thisPasteSelect.CheckPreset11.Enabled = True
                    thisPasteSelect.CheckPreset12.Enabled = True
                    thisPasteSelect.CheckPreset13.Enabled = True
                End If

                ' A layout mismatch still allows the non-preset attributes to be pasted.
                If Not allSameDSP Then
                    MsgBox("There are differences in the DSP layout between the source Amp and the destination Amp(s) such that Presets cannot be copied.")
                    thisPasteSelect.DisableAllPresets()
                End If

            ElseIf newIsIconyx Then  'the pasted device is an Iconyx but the copy source isn't so don't allow paste
                MsgBox("You are attempting to copy/paste between two different Iconyx/ICLive units of different types and/or driver amounts." & vbCrLf & _
                       "Only basic DALROTO attributes are available to paste.")
            Else
                MsgBox("An array you are attempting to copy/paste to or from isn't currently supported for beam steering." & vbCrLf & _
                       "Only basic DALROTO attributes are available to paste.")
            End If
        ElseIf DSPcompatible And TypeOf SystemGrouping.CopyItem.MyObject Is RCData.CICArray Then
            Dim allSameDSP As Boolean = True
            Dim thisCopyItem As RCData.CICArray = CType(SystemGrouping.CopyItem.MyObject, RCData.CICArray)
            Dim newIsIconyx As Boolean = Not (thisCopyItem.RHArray.ArrayTypeStr.Contains("Hybrid16") Or thisCopyItem.RHArray.ArrayTypeStr.Equals("ICLLM8"))
            Dim thisCopyVersion As Double = ParseDouble(thisCopyItem.DSPVersion.Substring(1, 4))
            For Each thisItem As SystemGroupItem In SystemGrouping.SelectedItem
                If Not TypeOf thisItem.MyObject Is RCData.CICArray Then
                    DSPcompatible = False
                Else
                    DSPcompatible = DSPcompatible And thisCopyItem.ICType.Equals(CType(thisItem.MyObject, RCData.CICArray).ICType) And thisCopyItem.Drivers = CType(thisItem.MyObject, RCData.CICArray).Drivers
                End If
                ' Unlike the amp branch, a zero sample rate or a version that parses to zero or
                ' below never counts as a match, so an unknown value disables presets instead of
                ' matching another unknown.
                allSameDSP = allSameDSP And thisCopyItem.SampleRate = CType(thisItem.MyObject, RCData.CICArray).SampleRate And Not thisCopyItem.SampleRate = 0
                Dim thisItemVersion As Double = ParseDouble(CType(thisItem.MyObject, RCData.CICArray).DSPVersion.Substring(1, 4))
                allSameDSP = allSameDSP And Equals(thisCopyVersion, thisItemVersion) And thisCopyVersion > 0 And thisItemVersion > 0
                newIsIconyx = newIsIconyx And Not (CType(thisItem.MyObject, RCData.CICArray).RHArray.ArrayTypeStr.Contains("Hybrid16") Or CType(thisItem.MyObject, RCData.CICArray).RHArray.ArrayTypeStr.Equals("ICLLM8"))

            Next
            If DSPcompatible And newIsIconyx Then
                thisPasteSelect.SetForIC(thisCopyItem.ICType.StartsWith("ICL"))

                If thisCopyItem.ICType.StartsWith("ICL-F") Then
                    thisPasteSelect.CheckPreset1.Enabled = True
                    thisPasteSelect.CheckPreset2.Enabled = True
                    thisPasteSelect.CheckPreset3.Enabled = True
                    thisPasteSelect.CheckPreset11.Enabled = True
                    thisPasteSelect.CheckPreset12.Enabled = True
                    thisPasteSelect.CheckPreset13.Enabled = True
                End If

                If Not allSameDSP Then
                    MsgBox("There are differences in the DSP layout between the source Array and the destination Array(s) such that Presets cannot be copied.")
                    thisPasteSelect.DisableAllPresets()
                End If

            ElseIf newIsIconyx Then  'the pasted device is an Iconyx but the copy source isn't so don't allow paste
                MsgBox("You are attempting to copy/paste between two different Iconyx/ICLive units of different types and/or driver amounts." & vbCrLf & _
                       "Only basic DALROTO attributes are available to paste.")
            Else
                MsgBox("An array you are attempting to copy/paste to or from isn't currently supported for beam steering." & vbCrLf & _
                       "Only basic DALROTO attributes are available to paste.")
            End If
        End If

        ' An exception from PasteChecked stops the remaining targets, but the cursor is still
        ' restored below.
        If thisPasteSelect.ShowDialog(Me) = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Try
                If TypeOf SystemGrouping.CopyItem Is Amp Then
                    For j = 0 To SystemGrouping.SelectedItem.Count - 1
                        If TypeOf SystemGrouping.SelectedItem(j) Is Amp Then
                            thisPasteSelect.PasteChecked(CType(SystemGrouping.CopyItem, Amp), CType(SystemGrouping.SelectedItem(j), Amp))
                            ' Each pasted target has its save-to-DSP button enabled, so its new
                            ' settings can be stored.
                            DirectCast(SystemGrouping.SelectedItem.Item(j), Amp).BigPanel.saveToDSPButton.Enabled = True
                        ElseIf TypeOf SystemGrouping.SelectedItem(j) Is Group Then
                            thisPasteSelect.PasteChecked(CType(SystemGrouping.CopyItem, Amp), CType(SystemGrouping.SelectedItem(j), Group))
                            DirectCast(SystemGrouping.SelectedItem.Item(j), Group).BigPanel.saveToDSPButton.Enabled = True
                        End If
                    Next
                ElseIf TypeOf SystemGrouping.CopyItem Is Group Then
                    For j = 0 To SystemGrouping.SelectedItem.Count - 1
                        If TypeOf SystemGrouping.SelectedItem(j) Is Amp Then
                            thisPasteSelect.PasteChecked(CType(SystemGrouping.CopyItem, Group), CType(SystemGrouping.SelectedItem(j), Amp))
                            DirectCast(SystemGrouping.SelectedItem.Item(j), Amp).BigPanel.saveToDSPButton.Enabled = True
                        ElseIf TypeOf SystemGrouping.SelectedItem(j) Is Group Then
                            thisPasteSelect.PasteChecked(CType(SystemGrouping.CopyItem, Group), CType(SystemGrouping.SelectedItem(j), Group))
                            DirectCast(SystemGrouping.SelectedItem.Item(j), Group).BigPanel.saveToDSPButton.Enabled = True
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
            Me.Cursor = Cursors.Default
        End If

        ' The dialog is disposed whether or not the paste went ahead.
        thisPasteSelect.Dispose()
    End Sub

    Private Sub PasteSelectMenuItem_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles PasteSelectMenuItem.Click
        PasteSelectItem()
    End Sub
    Private Sub UpdateDSP(ByRef AmpToUpdate As IAmp)
        ' An amp without a MAC address cannot be updated, and nothing else is changed.
        If AmpToUpdate.MACAddress(0) = "" Then
            MsgBox("You cannot update the firmware on an unassigned device.")
            Exit Sub
        End If

        ' Updating stays True for as long as the modal dialog is open.
        AmpToUpdate.Updating = True
        Dim UpdateForm As UpdateDSPFirmware = New UpdateDSPFirmware(AmpToUpdate)
        UpdateForm.ShowDialog(Me)

        AmpToUpdate.Updating = False
        ' After the dialog the system's object for this MAC replaces the caller's reference
        ' (ByRef) and its pull thread is restarted; if the MAC is no longer in the system, the old
        ' reference is kept and no thread is started.
        If Logic.SpeakerSystem.HasMAC(AmpToUpdate.MACAddress(0)) Then
            AmpToUpdate = Logic.SpeakerSystem.FetchAmp(AmpToUpdate.MACAddress(0))
            AmpToUpdate.StartPullThread()
        End If

        Dim sysDescr() As String = AmpToUpdate.FetchSysDescr()
        ' Only a device whose first sysDescr field is "RH" gets its mutes cleared after the
        ' update.
        If sysDescr(0).Equals("RH") Then AmpToUpdate.SendMuteAllOff()
        SystemView_ScanNetwork()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub UpdateMicro(ByRef AmpToUpdate As IAmp)

        'check to see if we have a mac first
        If AmpToUpdate.MACAddress(0) = "" Then
            MsgBox("You cannot update the firmware on an unassigned device.")
            Exit Sub
        End If


        Me.Cursor = Cursors.WaitCursor
        'make sure we have a micro C version
        For j = 1 To 3
            If AmpToUpdate.MicroCversion.Length = 0 Then
                If TypeOf AmpToUpdate Is IIconyx Then
                    DirectCast(AmpToUpdate, IIconyx).FetchMicroVersionAssemblyRev()
                Else
                    AmpToUpdate.SendStateReq()
                    AmpToUpdate.StartSerial(100)
                End If
            End If
            Wait(300)
        Next
        Dim UpdateForm As UpdateMicroFirmware = New UpdateMicroFirmware(AmpToUpdate)
        UpdateForm.ShowDialog(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Public Sub SetDesignerMode()
        TopToolStrip.Visible = True
        ' The split fills the space between the menu plus toolbar and the status strip.
        MainScreenSplit.Top = MainMenuStrip.Height + TopToolStrip.Height
        MainScreenSplit.Height = Me.ClientRectangle.Height - MainMenuStrip.Height - StatusStrip.Height - TopToolStrip.Height
        MainScreenSplit.Panel1Collapsed = False
        NewProjectItem.Visible = True
        OpenProjectItem.Visible = True
        SaveAsPresetItem.Visible = True
        FileMenuToolStripSeparator.Visible = True
        OptionsMenuToolStripSeparator.Visible = True
        PreferencesToolStripMenuItem.Visible = True
        BackgroundImageItem.Visible = True

        For Each MyControl As Control In SystemGrouping.Controls
            If TypeOf MyControl Is SystemGroupItem Then
                DirectCast(MyControl, SystemGroupItem).SetDesignerMode()
            End If
        Next
        ' The access level is recorded only after every panel has switched mode.
        _AccessLevel = SpeakerNetForm.AccessLevel.DesignerLevel
    End Sub

    Public Sub SetOperatorMode()
        TopToolStrip.Visible = False
        ' Without the toolbar, the split starts directly under the menu and gains the toolbar's
        ' height.
        MainScreenSplit.Top = MainMenuStrip.Height
        MainScreenSplit.Height = Me.ClientRectangle.Height - MainMenuStrip.Height - StatusStrip.Height
        MainScreenSplit.Panel1Collapsed = True
        NewProjectItem.Visible = False
        OpenProjectItem.Visible = False
        SaveAsPresetItem.Visible = False
        FileMenuToolStripSeparator.Visible = False
        OptionsMenuToolStripSeparator.Visible = False
        PreferencesToolStripMenuItem.Visible = False
        BackgroundImageItem.Visible = False

        For Each MyControl As Control In SystemGrouping.Controls
            If TypeOf MyControl Is SystemGroupItem Then
                DirectCast(MyControl, SystemGroupItem).SetOperatorMode()
            End If
        Next
        _AccessLevel = SpeakerNetForm.AccessLevel.OperatorLevel
    End Sub

    Public Sub SetSupervisorMode()

        TopToolStrip.Visible = False
        MainScreenSplit.Top = MainMenuStrip.Height
        MainScreenSplit.Height = Me.ClientRectangle.Height - MainMenuStrip.Height - StatusStrip.Height
        MainScreenSplit.Panel1Collapsed = True
        NewProjectItem.Visible = False
        OpenProjectItem.Visible = False
        SaveAsPresetItem.Visible = False
        FileMenuToolStripSeparator.Visible = False
        OptionsMenuToolStripSeparator.Visible = False
        PreferencesToolStripMenuItem.Visible = False
        BackgroundImageItem.Visible = False

        For Each MyControl As Control In SystemGrouping.Controls
            If TypeOf MyControl Is SystemGroupItem Then
                DirectCast(MyControl, SystemGroupItem).SetSupervisorMode()
            End If
        Next
        _AccessLevel = SpeakerNetForm.AccessLevel.SupervisorLevel
    End Sub
    ''' <summary>
    ''' Item is not used; the buttons are recomputed for the whole system.
    ''' </summary>
    Private Sub SaveButtonUpdates(ByRef Item As SystemGroupItem)
        UpdateSaveButtons(Logic.SpeakerSystem)
    End Sub


End Class

Imports System.Threading
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports DALROTO.GlobalFunctions
Imports System.IO
Imports System.Net
Imports RCData.RCIOIconAttribute
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports System.Windows.Forms
Imports System.Timers.Timer
Imports System.Timers
Imports RCData.EnumExtender
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization.XmlSerializer
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Drawing.Design
Imports DALROTO.SpeakerNetForm

Partial Public Class Amp
    Inherits SystemGroupItem
#Region "Member Variables"

#End Region

#Region "Events"
#End Region

#Region "Properties"

#End Region

    Private Sub HFPeak_SetNewThreshold() Handles BigPanel.HFPeakSetNewLimit
        myAmp.HFPeak.Threshold = CType(BigPanel._EngineeringPanel.HFPeakLimit.Value, Double)
        myAmp.HFPeak.WriteThresh()
        ' Reading back after the write shows the threshold the device holds, not the one
        ' requested.
        myAmp.HFPeak.ReadThresh()
        BigPanel._EngineeringPanel.HFPeakCurrentThreshold.Text = myAmp.HFPeak.Threshold
    End Sub

    Private Sub HFPeak_RatioChanged(ByVal NewRatio As Integer) Handles BigPanel.HFPeakRatioChanged
        myAmp.HFPeak.Ratio = CType(NewRatio, Double)
        myAmp.HFPeak.WriteRatio()
    End Sub

    Private Sub HFPeak_AttackTimeChanged(ByVal NewAttack As Double) Handles BigPanel.HFPeakAttackTimeChanged
        myAmp.HFPeak.AttackTime = NewAttack
        myAmp.HFPeak.WriteAttack()
    End Sub

    Private Sub HFPeak_ReleaseTimeChanged(ByVal NewRelease As Double) Handles BigPanel.HFPeakReleaseTimeChanged
        myAmp.HFPeak.ReleaseTime = NewRelease
        myAmp.HFPeak.WriteRelease()
    End Sub

    Private Sub HFPeak_SoftKneeChanged(ByVal NewKnee As Double) Handles BigPanel.HFPeakSoftKneeChanged
        myAmp.HFPeak.SoftKnee = NewKnee
        myAmp.HFPeak.WriteSoft()
    End Sub

    ''' <summary>
    ''' The order is DSP to flash, then CalriLix to flash, then the file. Each step stops at the
    ''' first failure, so the file only holds settings the device has already stored. Only
    ''' StatusCode 1 counts as success.
    ''' </summary>
    Private Sub PullBinFile() Handles BigPanel.PullBinButtonClick
        Dim save As SaveFileDialog = New SaveFileDialog()
        save.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        save.Filter = "Bin files (*.bin)|*.bin|All files (*.*)|*.*"
        save.AddExtension = True
        If (save.ShowDialog() = DialogResult.OK) Then
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()
            BigPanel._EngineeringPanel.SaveStatusLabel.Text = "Saving current settings to DSP..."
            ' Work runs on the UI thread, so the label is repainted explicitly or the text would
            ' not show until the end.
            BigPanel._EngineeringPanel.SaveStatusLabel.Refresh()
            Dim status As RCData.FirmwareJobProgress = myAmp.SaveToDSP(False)
            If status.StatusCode <> 1 Then
                MsgBox("There was an error saving DSP data to Flash.", MsgBoxStyle.MsgBoxSetForeground)
                BigPanel._EngineeringPanel.SaveStatusLabel.Text = ""
                Me.Cursor = Cursors.Default
            Else
                BigPanel._EngineeringPanel.SaveStatusLabel.Text = "Saving Calrilix Settings to flash..."
                If Not myAmp.ForceCNFlashWrite() Then
                    MsgBox("There was an error saving Calrilix settings to Flash.", MsgBoxStyle.MsgBoxSetForeground)
                    BigPanel._EngineeringPanel.SaveStatusLabel.Text = ""
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                BigPanel._EngineeringPanel.SaveStatusLabel.Text = "Retrieving device data to save to file..."
                BigPanel._EngineeringPanel.SaveStatusLabel.Refresh()
                Dim res = myAmp.PullBinFile(save.FileName)
                If Not res Then
                    MsgBox("There was an error saving device data to file.", MsgBoxStyle.MsgBoxSetForeground)
                    BigPanel._EngineeringPanel.SaveStatusLabel.Text = ""
                    Me.Cursor = Cursors.Default
                Else
                    MsgBox("Saving device data to file was successful!", MsgBoxStyle.MsgBoxSetForeground)
                    BigPanel._EngineeringPanel.SaveStatusLabel.Text = ""
                    Me.Cursor = Cursors.Default
                End If
            End If
        End If
    End Sub


 Private Sub SizeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.SizeButtonClick
  ' Prompt only when unsaved changes exist, no password is set and the item is assigned to
  ' hardware (non-empty MAC).
  If BigPanel.saveToDSPButton.Enabled And BigPanel.saveToDSPButton.Visible And myAmp.Password = "" And myAmp.MACAddress(0) <> "" Then
   If MsgBox("Speaker '" & myAmp.Name & "' has DSP variable changes that have not been saved to its flash. If power is lost, those settings will be erased. Would you like to save the DSP settings now?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
    Me.Cursor = Cursors.WaitCursor
    Dim amptemp As RCData.IAmp = Me.myAmp
    ' The local copy pins the queued save to the amp assigned now. A closure over Me.myAmp would
    ' read the field when the work runs, and a drop could replace it first. The save is not
    ' awaited, so the button is disabled whatever the result.
    ThreadPool.UnsafeQueueUserWorkItem(Sub(state) amptemp.SaveToDSP(False), Nothing)

    BigPanel.saveToDSPButton.Enabled = False
    Me.Cursor = Cursors.Default
   End If
  End If

  If openingTab > 0 Then
   SetForTiny()
  Else
   SetForRouting()
  End If

  'This code retracts all the parents of the amp (if they are open).
  Dim tempParent As RCData.IGroup = myAmp.Parent
  Dim tempItem As SystemGroupItem
  ' The root group, whose Parent is Nothing, is not shifted. Every ancestor below it needs a Group
  ' control with the same name in Me.Parent.Controls. myAmp.Parent must not be Nothing here.
  While tempParent.Parent IsNot Nothing
   tempItem = Me.Parent.Controls.Item(tempParent.name)
   If CType(tempItem, Group).GroupOpen Then
    CType(tempItem, Group).ShiftKids()
   End If
   tempParent = tempParent.Parent
  End While
  RaiseEvent ItemClosed(Me)

 End Sub

#Region "Amp Display Configuration"
 Public Overrides Sub SetForSmall()
  SetForTiny()
 End Sub

 Public Overrides Sub SetForTiny()
  BigPanel.Visible = False
  TinyPanel.Location = New Point(0, 0)
  Me.Size = TinyPanel.Size
  TinyPanel.Visible = True


  'start stop controls
  If Not (myAmp.Parent Is Nothing) AndAlso TypeOf myAmp.Parent Is RCData.CICArray Then
  Else
   myAmp.StopMeters()
   myAmp.StopLEDs()
   myAmp.StopCompressor()
   myAmp.StartLimiters()
   myAmp.MaxBlown = 3
   IOPageTimer.Stop()
  End If
 End Sub

 Public Sub SetForRouting()
  TinyPanel.Visible = False
  BigPanel.Visible = False
  RoutingPanel.Location = New Point(0, 0)
  Me.Size = RoutingPanel.Size
  RoutingPanel.Visible = True


  'start stop controls
  If Not myAmp.Parent Is Nothing AndAlso TypeOf myAmp.Parent Is RCData.CICArray Then
  Else
   myAmp.StopMeters()
   myAmp.StopLEDs()
   myAmp.StopCompressor()
   myAmp.StartLimiters()
   myAmp.MaxBlown = 3
  End If

 End Sub

 Public Overrides Sub SetForBig()
  Me.BringToFront()

  ' The tab is set before TriggerTabSelect so the tab handler starts the right LEDs or compressor.
  ' Tab 0 starts LEDs and tab 1 starts the compressor.
  If openingTab <> BigPanel.MainTabs.SelectedIndex Then BigPanel.MainTabs.SelectedIndex = openingTab

  SyncSideData()
  BigPanel.TriggerTabSelect()

  If openingTab = 0 Then myAmp.StartLEDs()
  If openingTab = 1 Then myAmp.StartCompressor()
  myAmp.MaxBlown = 45

  TinyPanel.Visible = False
  RoutingPanel.Visible = False

  Me.Size = BigPanel.Size
  BigPanel.Visible = True

  ' The big view swaps limiters for meters. The compact views do the reverse.
  myAmp.StopLimiters()
  myAmp.StartMeters()

  EnterAboutMePage()

 End Sub

 Private Sub MainTabs_TabSelected() Handles BigPanel.MainTabs_TabSelected
  ' LEDs run only on the IO tab and the compressor only on the Filters tab. Every other tab stops
  ' both.
  If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabIO) Then
   myAmp.StartLEDs()
  Else
   myAmp.StopLEDs()
  End If

  If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabFilters) Then
   myAmp.StartCompressor()
  Else
   myAmp.StopCompressor()
  End If

  BigPanel.SyncPanelToAmp(myAmp)

  If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabFilters) Then
   CheckBypassAll()
  ElseIf BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabSuperviseIC) Then
   ChangeTheTemp()
   ICOpenDriverDataReady()
  ElseIf BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabAbout) Then
   Dim amp_listenee As Amp = CType(MyBase.Parent, SystemGroupCustomContainerControl).ListeneeItem
   Dim amp_listener As Amp = CType(MyBase.Parent, SystemGroupCustomContainerControl).ListenerItem

   ' When this item is the listenee, a listener must be set. Gains in (-51, 0] go to the slider as
   ' they are; any other value pins it to -51. For example, -12 gives -12, while -60 and +3 both
   ' give -51. The up-down always gets the raw gain.
   If Equals(amp_listenee, Me) Then
    BigPanel._SupervisePanel.ListenToMeButton.BackgroundImage = My.Resources.listen_on
    Dim gain As Double = amp_listener.myAmp.UserGain.Value
    If Not (Equals(amp_listenee.BigPanel._SupervisePanel, Nothing)) Then
     If (gain <= 0 And gain > -51) Then
      BigPanel._SupervisePanel.ListenerGainSlider.Value = CInt(amp_listener.myAmp.UserGain.Value)
     Else
      BigPanel._SupervisePanel.ListenerGainSlider.Value = -51
     End If
     BigPanel._SupervisePanel.ListenerGainUpDown.Value = amp_listener.myAmp.UserGain.Value
    End If

   End If
  End If

 End Sub
#End Region

 Private Sub SystemAmpItem_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RoutingPanel.DragDrop, TinyPanel.DragDrop
  Dim goodToGo As Boolean = False
  Dim conTitle As SpeakerNetForm = CType(Me.TopLevelControl, SpeakerNetForm)
  Dim tempAmp As RCData.IAmp = Nothing
  Dim tempNode As CSpeakerTreeNode = Nothing
  If e.Data.GetDataPresent(GetType(RCData.IAmp)) Then
   tempAmp = e.Data.GetData(GetType(RCData.IAmp))
   goodToGo = True
  ElseIf e.Data.GetDataPresent(GetType(CSpeakerTreeNode)) Then
   tempNode = e.Data.GetData(GetType(CSpeakerTreeNode))
   ' Tree nodes are accepted only if they are amp nodes directly under "Network". The node is
   ' detached and removed, so the same hardware cannot be dropped a second time.
   If tempNode.Type = CSpeakerTreeNode.NodeType.AmpNode And tempNode.Parent.Equals(conTitle.SystemView.Nodes("Network")) Then
    tempAmp = tempNode.MyObject
    tempNode.MyObject = Nothing
    tempNode.Remove()
    goodToGo = True
   End If
  ElseIf e.Data.GetDataPresent(GetType(ArrayList)) Then
   ' Only the first wrapped node of the list is used. DragEnter shows a drop effect only when the
   ' list holds exactly one node.
   tempNode = CType(CType(CType(e.Data.GetData(GetType(System.Collections.ArrayList).ToString, True), ArrayList)(0), MWControlSuite.MWTreeNodeWrapper).Node, CSpeakerTreeNode)
   If tempNode.Type = CSpeakerTreeNode.NodeType.AmpNode And tempNode.Parent.Equals(conTitle.SystemView.Nodes("Network")) Then
    tempAmp = tempNode.MyObject
    tempNode.MyObject = Nothing
    tempNode.Remove()
    goodToGo = True
   End If
  End If
  If goodToGo Then
   TopLevelControl.Cursor = System.Windows.Forms.Cursors.WaitCursor
   If TypeOf tempAmp Is RCData.IIconyx Then
    CType(tempAmp, RCData.IIconyx).FindSlaves()
    ' FindSlaves runs first so that Drivers reflects the real array. "/" is floating-point
    ' division here, so this is the same as comparing Drivers exactly: 16 against 24 gives 2
    ' against 3 and aborts.
    If CType(tempAmp, RCData.IIconyx).Drivers / 8 <> CType(myAmp, RCData.IIconyx).Drivers / 8 Then
     MsgBox("The size of the real array is different than the virtual one. Assignment cannot continue.")
     TopLevelControl.Cursor = System.Windows.Forms.Cursors.Default
     Exit Sub
    End If
   End If
   ' The dropped amp is revived and its values pulled before DSPEquals, so the comparison uses the
   ' device's current settings. The pull is skipped on an IP conflict.
   tempAmp.alive = True
   tempAmp.Killed = False
   Dim tempIconyx As RCData.CIconyx = TryCast(tempAmp, RCData.CIconyx)
   If tempIconyx IsNot Nothing Then tempIconyx.AutoResetEvent.Set()
   If Not tempAmp.IPConflict Then
    tempAmp.pullAllValues(Nothing)
   End If
   ' Yes keeps this item's DSP settings and takes the device's MAC, IP, latency, sample rate and
   ' comm controller. No replaces this item's amp with the dropped one. In both branches, the
   ' dropped amp's serial object is destroyed before one is created under the kept MAC.
   If Not myAmp.DSPEquals(tempAmp) Then
    Dim dataMissResult As MsgBoxResult = DataMismatchDialog.ShowDialog
    If dataMissResult = MsgBoxResult.Yes Then
     myAmp.MACAddress(0) = tempAmp.MACAddress(0)
     myAmp.IPAddress = tempAmp.IPAddress
     myAmp.Latency = tempAmp.Latency
     myAmp.SampleRate = tempAmp.SampleRate
     myAmp.CommController = tempAmp.CommController
     tempAmp.CommController.DestroySerialObject(tempAmp.MACAddress(0))

     myAmp.CommController.CreateSerialObject(myAmp.MACAddress(0))

     myAmp.alive = True
     myAmp.Killed = False
     myAmp.StartPushThread()
    ElseIf dataMissResult = MsgBoxResult.No Then
     tempAmp.CommController.DestroySerialObject(tempAmp.MACAddress(0))
     RaiseEvent ReplaceAmp(myAmp, tempAmp)
     myAmp = tempAmp
     myAmp.CommController.CreateSerialObject(myAmp.MACAddress(0))
    End If
   Else
    tempAmp.CommController.DestroySerialObject(tempAmp.MACAddress(0))
    ' ReplaceAmp is raised while the field still holds the old amp, so handlers get the old and
    ' new amp as separate arguments.
    RaiseEvent ReplaceAmp(myAmp, tempAmp)
    myAmp.CommController.CreateSerialObject(myAmp.MACAddress(0))
    myAmp = tempAmp
   End If

   TopLevelControl.Cursor = System.Windows.Forms.Cursors.Default
   Invalidate()
   DraggedAddition()

  End If

 End Sub

 Private Sub SystemAmpItem_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RoutingPanel.DragEnter, TinyPanel.DragEnter
  SetSelected()
  Dim tempAmp As RCData.IAmp = Nothing
  ' Only an unassigned item, one with an empty MAC, accepts a drop, and only from an amp of the
  ' same UnitModel.
  If myAmp.MACAddress(0) = "" And e.Data.GetDataPresent(GetType(RCData.IAmp)) Then
   tempAmp = e.Data.GetData(GetType(RCData.IAmp))
  ElseIf myAmp.MACAddress(0) = "" And e.Data.GetDataPresent(GetType(CSpeakerTreeNode)) Then
   tempAmp = CType(e.Data.GetData(GetType(CSpeakerTreeNode)), CSpeakerTreeNode).MyObject
  ElseIf myAmp.MACAddress(0) = "" And e.Data.GetDataPresent(GetType(ArrayList)) Then
   Dim nodeList As ArrayList = e.Data.GetData(GetType(System.Collections.ArrayList).ToString, True)
   If nodeList.Count = 1 Then tempAmp = CType(CType(nodeList(0), MWControlSuite.MWTreeNodeWrapper).Node, CSpeakerTreeNode).MyObject
  End If
  If Not Equals(tempAmp, Nothing) Then
   If myAmp.UnitModel = tempAmp.UnitModel Then
    e.Effect = DragDropEffects.Move
   Else
    e.Effect = DragDropEffects.None
   End If
  Else
   e.Effect = DragDropEffects.None
  End If
 End Sub

 Private Sub SystemAmpItem_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoutingPanel.DragLeave, TinyPanel.DragLeave
  Selected = False
 End Sub

#Region "RoutingContextMenuHooks"

    Private Sub ContextMenuOpening() Handles RoutingPanel.ContextMenuOpening

        ' LEDs run only while the routing menu is open. ContextMenuClosing stops them.
        myAmp.StartLEDs()

        For F As Integer = 1 To 2
            Dim MyMenuItem As System.Windows.Forms.ToolStripMenuItem = CType(RoutingPanel.RoutingContextMenuStrip.Items("CalrilixInputMenu" & F), System.Windows.Forms.ToolStripMenuItem)
            ' F Mod 2 + 1 picks the other input menu: 1 gives 2, and 2 gives 1.
            Dim OtherMenuItem As System.Windows.Forms.ToolStripMenuItem = CType(RoutingPanel.RoutingContextMenuStrip.Items("CalrilixInputMenu" & (F Mod 2 + 1)), System.Windows.Forms.ToolStripMenuItem)
            For Each item As System.Windows.Forms.ToolStripItem In MyMenuItem.DropDownItems
                If TypeOf item Is System.Windows.Forms.ToolStripMenuItem Then
                    Dim M As System.Windows.Forms.ToolStripMenuItem = CType(item, System.Windows.Forms.ToolStripMenuItem)
                    M.Checked = False
                End If
            Next
            If myAmp.RxBundles.IOAssignments(F).Count > 0 Then
                Dim CN As New Integer
                Dim R As New Integer
                R = myAmp.RxBundles.IOAssignments(F).Item(0).Transceiver
                CN = myAmp.RxBundles.IOAssignments(F).Item(0).Channel
                If (R > 0 And R <= 2) And (CN > 0 And CN <= 8) Then
                    ' Only the first assignment counts, and only when the receiver is 1-2 and the
                    ' channel is 1-8. Item names look like "CN1R2Ch5". The same receiver and
                    ' channel is disabled in the other input's menu, so both inputs cannot take
                    ' one channel.
                    CType(MyMenuItem.DropDownItems.Item("CN" & F & "R" & R & "Ch" & CN), System.Windows.Forms.ToolStripMenuItem).Checked = True
                    CType(OtherMenuItem.DropDownItems.Item("CN" & (F Mod 2 + 1) & "R" & R & "Ch" & CN), System.Windows.Forms.ToolStripMenuItem).Enabled = False
                End If
            End If
        Next

        RoutingPanel.RoutingContextMenuStrip.CN1R1Title.Text = "Receiver 1 - Bundle " & myAmp.RxBundles.BundleNum(1)
        RoutingPanel.RoutingContextMenuStrip.CN2R1Title.Text = "Receiver 1 - Bundle " & myAmp.RxBundles.BundleNum(1)
        RoutingPanel.RoutingContextMenuStrip.CN1R2Title.Text = "Receiver 2 - Bundle " & myAmp.RxBundles.BundleNum(2)
        RoutingPanel.RoutingContextMenuStrip.CN2R2Title.Text = "Receiver 2 - Bundle " & myAmp.RxBundles.BundleNum(2)
    End Sub

    Private Sub ContextMenuClosing() Handles RoutingPanel.ContextMenuClosing
        myAmp.StopLEDs()
    End Sub

    Private Sub NewSampleRateSetting(ByVal NewRate As Integer) Handles RoutingPanel.NewSampleRateSelect

        ' Only 48000 and 96000 are applied, and any other rate is ignored. The new rate takes
        ' effect after a device restart.
        If (NewRate = 96000) Or (NewRate = 48000) Then
            myAmp.SampleRate = NewRate
            If myAmp.SetModeRate(True) Then
                MsgBox("New Sample Rate set. Please restart your DALROTO device for setting to take effect.", MsgBoxStyle.MsgBoxSetForeground)
            Else
                MsgBox("Error setting new Sample Rate.", MsgBoxStyle.MsgBoxSetForeground)
            End If
        End If
    End Sub

    Private Sub NewLatencySetting(ByVal NewLatency As RCData.IAmp.LatencyType) Handles RoutingPanel.NewLatencySelect
        If Not NewLatency.Equals(Nothing) Then

            Dim results As Boolean = True
            Me.TopLevelControl.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' A latency change resets the device. If the user declines to save, results stays
            ' False and the values are pulled back after the change, because unsaved edits are
            ' gone. If nothing is unsaved, no pull happens.
            If BigPanel.saveToDSPButton.Enabled Then
                Dim result As MsgBoxResult = MsgBox("Changing the Latency will involve resetting your device. You have made changes that will be lost upon reset. Would you like to save your changes to the DSP now?", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.YesNo)
                If result = MsgBoxResult.Yes Then
                    BigPanel.saveToDSPButton.Enabled = False
                    myAmp.SaveToDSP(False)
                Else
                    results = False
                End If
            End If


            myAmp.Latency = NewLatency

            If myAmp.SetModeRate(True) Then
                SetDirty.Invoke()
                If Not results Then
                    Dim tempIconyx As RCData.CIconyx = TryCast(myAmp, RCData.CIconyx)
                    If tempIconyx IsNot Nothing Then tempIconyx.AutoResetEvent.Set()
                    myAmp.PullAllValues(Nothing)

                    SyncAmpControls()
                End If
                MsgBox("New Latency set.", MsgBoxStyle.MsgBoxSetForeground)
            Else

                SyncAmpControls()

                MsgBox("Error setting new Latency.", MsgBoxStyle.MsgBoxSetForeground)
            End If

            Me.TopLevelControl.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub NewRxChannel(ByVal RxNum As Integer, ByVal NewChannelNum As Integer) Handles RoutingPanel.NewRxChannelChosen

    End Sub

    Private Sub NewRxBundle(ByVal RxNum As Integer, ByVal NewBundleNum As Integer) Handles RoutingPanel.NewRxBundleChosen, BigPanel.CNRxBundleChanged

        ' Both panels raise this. The menu text is updated only for receivers 1 and 2.
        If Not myAmp.RxBundles.SetBundle(RxNum, NewBundleNum) Then
            MsgBox("Error setting Receiver " & RxNum & " to Bundle " & NewBundleNum & ".", MsgBoxStyle.MsgBoxSetForeground)
        Else
            If RxNum = 1 Then
                RoutingPanel.RxContextMenuStrip1.NewBundleItem.Text = NewBundleNum
            End If
            If RxNum = 2 Then
                RoutingPanel.RxContextMenuStrip2.NewBundleItem.Text = NewBundleNum
            End If
        End If
    End Sub

    Private Sub DisableRx(ByVal RxNum As Integer) Handles RoutingPanel.DisableRx
        ' Bundle 0 disables the receiver. Its button is found by the name "Rx" plus the number.
        If Not myAmp.RxBundles.SetBundle(RxNum, 0) Then
            MsgBox("Error disabling Receiver " & RxNum & ".", MsgBoxStyle.MsgBoxSetForeground)
        Else
            If RxNum = 1 Then
            End If
            If RxNum = 2 Then
            End If
            Dim temp As System.Windows.Forms.Button = CType(RoutingPanel.Controls("Rx" & RxNum), System.Windows.Forms.Button)
            temp.BackgroundImage = My.Resources.in_off
            CType(Parent, DALROTO.SystemGroupCustomContainerControl).CNCanvas.RemoveByRx(temp)
            Parent.Refresh()
        End If
    End Sub

    Private Sub NewTxResolution(ByVal TxNum As Integer, ByVal ChannelNum As Integer, ByVal NewResolution As RCData.IBundles.BitResolution) Handles BigPanel.CNTxBRChanged
        If Not myAmp.TxBundles.SetResolution(TxNum, ChannelNum, NewResolution) Then
            MsgBox("Error setting new bit resolution on Transmitter " & TxNum & ", Channel " & ChannelNum & ".", MsgBoxStyle.MsgBoxSetForeground)
        End If
    End Sub

    Private Sub NewTxBundle(ByVal TxNum As Integer, ByVal NewBundleNum As Integer) Handles RoutingPanel.NewTxBundleChosen, BigPanel.CNTxBundleChanged

        If Not myAmp.TxBundles.SetBundle(TxNum, NewBundleNum) Then
            MsgBox("Error setting Transmitter " & TxNum & " to Bundle " & NewBundleNum & ".", MsgBoxStyle.MsgBoxSetForeground)
        ElseIf RoutingPanel.Controls("Tx" & TxNum).BackColor <> System.Drawing.Color.Green Then
            With CType(Me.Parent, SystemGroupCustomContainerControl)
             .HideLines()
             .ClearLines()
             .ClearConnectedColors()
             .DrawLines(CType(RoutingPanel.Controls("Tx" & TxNum), System.Windows.Forms.Button), NewBundleNum)

            End With
            If TxNum = 1 Then
                RoutingPanel.TxContextMenuStrip1.NewBundleItem.Text = NewBundleNum
            End If
            If TxNum = 2 Then
                RoutingPanel.TxContextMenuStrip2.NewBundleItem.Text = NewBundleNum
            End If
        End If
    End Sub
    Private Sub NewTxMaxUnicast(ByVal TxNum As Integer, ByVal NewMaxUnicast As Integer) Handles RoutingPanel.NewTxMaxUnicastChosen
        If Not CType(myAmp.TxBundles, RCData.CTxBundles).SetMaxUnicast(TxNum, NewMaxUnicast) Then
            MsgBox("Error setting Transmitter " & TxNum & " to send a unicast bundle to up to " & NewMaxUnicast & " receivers.", MsgBoxStyle.MsgBoxSetForeground)
        End If
    End Sub

    Private Sub DisableTx(ByVal TxNum As Integer) Handles RoutingPanel.DisableTx
        ' Bundle 0 disables the transmitter.
        If Not myAmp.TxBundles.SetBundle(TxNum, 0) Then
            MsgBox("Error disabling Transmitter " & TxNum & ".", MsgBoxStyle.MsgBoxSetForeground)
        Else
            Dim temp As System.Windows.Forms.Button = CType(RoutingPanel.Controls("Tx" & TxNum), System.Windows.Forms.Button)
            temp.BackgroundImage = My.Resources.in_off
            If TxNum = 1 Then
            End If
            If TxNum = 2 Then
            End If
            CType(Parent, DALROTO.SystemGroupCustomContainerControl).ClearLines()
            Parent.Refresh()
        End If
    End Sub


    Friend Sub ampOnline() Handles myAmp.AmpOnline
        ' The event can come from a worker thread. Invoke runs the handler on the UI thread and
        ' waits for it.
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf ampOnline))
        Else

            Cursor = Cursors.Default

            ' On an IP conflict, controls are not synced and the pull thread is not started.
            If myAmp.IPConflict Then
                UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
            Else
                If myAmp.MACAddress(0) <> "" Then
                    UpdateStatus(Color.Lime, "OK", "OK")
                Else
                    UpdateStatus(Color.Red, "Unassigned", "Unassigned")
                End If
                SyncAmpControls()

                myAmp.StartPullThread()
                ' Limiters start only in the compact views, matching SetForTiny and SetForRouting.
                If Not BigPanel.Visible Then
                    myAmp.StartLimiters()
                End If
            End If
            BigPanel.nameLabel.BackColor = Color.FromArgb(156, 157, 158)
            LogAndNotify("online", Name & " (" & myAmp.MACAddress(0) & ") is online.")
        End If
    End Sub

    Friend Sub ampOffline() Handles myAmp.AmpOffline
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf ampOffline))
        Else
            Cursor = Cursors.Default
            Enabled = True
            UpdateStatus(Color.Red, "Offline", "Offline")
            BigPanel.nameLabel.BackColor = Color.Red
            LogAndNotify("offline", Name & " (" & myAmp.MACAddress(0) & ") went offline.")
        End If
    End Sub
#End Region
End Class

Imports RCData
Imports System.Threading
Imports System.ComponentModel
Imports BeamWare2.Objects
Imports BeamWare2.Communication

Partial Public Class Group
    Inherits DALROTO.SystemGroupItem

#Region "Events"

    Public Event ControlInSysTune As ControlInSysTuneEventHandler
    Public Event CopyItem As CopyItemEventHandler
    Private Event PasteItem As PasteItemEventHandler
    Private Event DeleteItem As DeleteItemEventHandler
    Private Event DeleteItems As DeleteItemsEventHandler

#End Region

    Private Sub HighShelfCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.HighShelfCheck_Changed
        ' Checked means this level takes the shelf over from the group, then pushes the user's
        ' stored frequency, gain and bypass.
        If Checked Then
            myGroup.UseAttribute("HighShelf")
            myGroup.DisableAttributeInGroup("HighShelf")
            myGroup.UnUseAttributeInGroup("HighShelf")
            myGroup.SetHighShelfFreq(myGroup.UserHighShelf.Frequency)
            myGroup.SetHighShelfGain(myGroup.UserHighShelf.Gain)
            myGroup.SetHighShelfBypass(myGroup.UserHighShelf.Bypass)
            SyncGroupControlData()
        Else
            If myGroup.isAttributeEnabled("HighShelf") Then
                ' The stored shelf is marked bypassed, so checking again reapplies it bypassed
                ' through the Set...Bypass call.
                myGroup.UserHighShelf.Bypass = True
                myGroup.UnUseAttribute("HighShelf")
                myGroup.EnableAttributeInGroup("HighShelf")
                SyncGroupControlData()
            End If
        End If
    End Sub

    Private Sub LowShelfCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.LowShelfCheck_Changed
        If Checked Then
            myGroup.UseAttribute("LowShelf")
            myGroup.DisableAttributeInGroup("LowShelf")
            myGroup.UnUseAttributeInGroup("LowShelf")
            myGroup.SetLowShelfFreq(myGroup.UserLowShelf.Frequency)
            myGroup.SetLowShelfGain(myGroup.UserLowShelf.Gain)
            myGroup.SetLowShelfBypass(myGroup.UserLowShelf.Bypass)
            SyncGroupControlData()
        Else
            If myGroup.isAttributeEnabled("LowShelf") Then
                ' The stored shelf is marked bypassed, so checking again reapplies it bypassed
                ' through the Set...Bypass call.
                myGroup.UserLowShelf.Bypass = True
                myGroup.UnUseAttribute("LowShelf")
                myGroup.EnableAttributeInGroup("LowShelf")
                SyncGroupControlData()
            End If
        End If
    End Sub

    Public Function IsAnythingChecked() As Boolean

        Return False

    End Function

    Private Sub MainTabs_TabSelected() Handles BigPanel.MainTabs_TabSelected
        ' LED polling runs only on the IO tab, and the compressor only on the Filters tab; all
        ' other tabs stop both.
        If TypeOf myGroup Is CICArray Then
            If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabIO) Then
                CType(myGroup, CICArray).StartLEDs()
            Else
                CType(myGroup, CICArray).StopLEDs()
            End If
            If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabFilters) Then
                CType(myGroup, CICArray).StartCompressor()
            Else
                CType(myGroup, CICArray).StopCompressor()
            End If
        End If
        BigPanel.SyncPanelToGroup(myGroup)
        If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabFilters) Then
            CheckBypassAll()
        End If
    End Sub


    Private Sub Group_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Dim tlp As SpeakerNetForm = TopLevelControl
        If Not Equals(tlp, Nothing) Then
            tlp.StatusLabel.Text = "Ready"
        End If
    End Sub

#Region " Context Menu Strip "

    Public Overrides Sub SetDesignerMode()
        ' A member with a password downgrades a designer-mode request to operator mode.
        If Not myGroup.MemberHasPassword() Then
            TinyPanel.SetDesignerMode()
            TinyPanel.ContextMenuStrip = Nothing
            RoutingPanel.SetDesignerMode()
            BigPanel.SetDesignerMode()
        Else
            TinyPanel.SetOperatorMode()
            RoutingPanel.SetOperatorMode()
            BigPanel.SetOperatorMode()
        End If
    End Sub

    Public Overrides Sub SetOperatorMode()
        TinyPanel.SetOperatorMode()
        TinyPanel.ContextMenuStrip = Nothing
        RoutingPanel.SetOperatorMode()
        BigPanel.SetOperatorMode()
    End Sub

    Public Overrides Sub SetSupervisorMode()
        TinyPanel.SetSupervisorMode()
        TinyPanel.ContextMenuStrip = Nothing
        RoutingPanel.SetSupervisorMode()
        BigPanel.SetSupervisorMode()
    End Sub

    Private Sub TinyPanelContextMenuStrip_DeleteClicked() Handles TinyPanelContextMenuStrip.DeleteClicked
        ' The two built-in groups "Speaker System" and "All Loudspeakers" are never deleted.
        If Not Equals(TopLevelControl, Nothing) And Not (Name.Equals("Speaker System") Or Name.Equals("All Loudspeakers")) Then
            RaiseEvent DeleteItem(Me)
        End If
    End Sub

    Private Sub TinyPanelContextMenuStrip_PasteAllClicked() Handles TinyPanelContextMenuStrip.PasteAllClicked
        If Not Equals(TopLevelControl, Nothing) Then
        End If
    End Sub

    Private Sub TinyPanelContextMenuStrip_PasteSelectClicked() Handles TinyPanelContextMenuStrip.PasteSelectClicked, multiSelectContextMenuStrip.PasteSelectClicked
        If Not Equals(TopLevelControl, Nothing) Then
            RaiseEvent PasteItem()
        End If
    End Sub

    Private Sub TinyPanelContextMenuStrip_ControlInSysTuneClicked()
        If Not Equals(TopLevelControl, Nothing) Then
            RaiseEvent ControlInSysTune(Me, TinyPanelContextMenuStrip.ControlInSysTuneItem.Checked)
        End If
    End Sub

    Private Sub TinyPanelContextMenuStrip_CopyClicked() Handles TinyPanelContextMenuStrip.CopyClicked
        If Not Equals(TopLevelControl, Nothing) Then
            RaiseEvent CopyItem()
        End If
    End Sub

    Private Sub TinyPanelContextMenuStrip_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TinyPanelContextMenuStrip.KeyUp
        DeletePressed()
    End Sub

    Private Sub DeletePressed() Handles TinyPanel.DeletePressed
        If Not Equals(TopLevelControl, Nothing) And Not (Name.Equals("Speaker System") Or Name.Equals("All Loudspeakers")) Then
            RaiseEvent DeleteItem(Me)
        End If
    End Sub

    Private Sub DeleteItems_Clicked() Handles multiSelectContextMenuStrip.DeleteItemsClicked
        RaiseEvent DeleteItems()
    End Sub

    Public Overrides Sub SetContextMenuStrip(ByVal MultiSelect As Boolean, Optional ByVal CanGroup As Boolean = True)

        If MultiSelect Then

            RoutingPanel.ContextMenuStrip = multiSelectContextMenuStrip
            TinyPanel.ContextMenuStrip = multiSelectContextMenuStrip
            ' Grouping is offered only when the caller allows it.
            multiSelectContextMenuStrip.GroupItems.Enabled = CanGroup
        Else

            RoutingPanel.ContextMenuStrip = RoutingPanel.RoutingContextMenuStrip
            TinyPanel.ContextMenuStrip = TinyPanelContextMenuStrip

        End If
    End Sub



#End Region

#Region "Beam Aiming"

    Private Sub _BeamAimingWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles _BeamAimingWindow.FormClosed
    End Sub

    Private Sub _BeamAimingWindow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _BeamAimingWindow.FormClosing
        ' Cancelling every close keeps this window instance alive to be reused; it is only hidden,
        ' and only once the user declines to go back.
        e.Cancel = True
        Dim closeMe As Boolean = True
        If _BeamAimingWindow.LineArrayApplication.Project.changeMade Then
            ' The prompt asks whether to go back and save, so closeMe is True only for a No
            ' answer; a Yes leaves the window open.
            closeMe = MsgBox("You have made changes to your Beam Steering that haven't been committed to working memory or a preset. Would you like to go back and save?", vbYesNo + MsgBoxStyle.MsgBoxSetForeground, "").Equals(MsgBoxResult.No)
        End If

        If closeMe Then
            Application.DoEvents()
            ThreadPool.UnsafeQueueUserWorkItem(AddressOf db, Nothing)
            _BeamAimingWindow.Hide()
        End If
    End Sub


    Private Sub BeamAimingWindow_Closed_Cleanup()
        ' Re-enters on the UI thread and returns, so the body below always runs on the UI thread.
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf BeamAimingWindow_Closed_Cleanup))
            Exit Sub
        End If
        Try
            RefreshPresetsTableButtonClicked()
        Catch ex As Exception
            ' An exception from the refresh is swallowed; the panel is forced back to enabled with
            ' the default cursor.
            BigPanel._IconyxPanel.Enabled = True
            BigPanel._IconyxPanel.Cursor = Cursors.Default
        End Try
    End Sub


    Private Sub _BeamAimingWindow_WriteFIR_Clicked() Handles _BeamAimingWindow.WriteFIR_Clicked
        Dim aCIC As CICArray = CType(myGroup, CICArray)
        aCIC.Steering = True
        Dim slaveSerialNumbers As New List(Of String)
        For index As Integer = 0 To myGroup.ObjectCount - 1
            slaveSerialNumbers.Add(CType(myGroup.Item(index), IAmp).MACAddress())
        Next

        Dim progressReport As New MultiProgress(slaveSerialNumbers)
        progressReport.Text = "Writing Beam(s) to Array..."

        aCIC.RHArray.Description = myGroup.Name
        aCIC.RHArray.BeamWare1Properties = _BeamAimingWindow.LineArrayApplication.getProjectProperties
        ' The array ID comes from the last member's MAC address: the characters after the first
        ' four are read as hex. For example "00A0B1C2D3E4" gives "B1C2D3E4", which is 0xB1C2D3E4.
        ' More than eight hex digits overflow UInt32, and the group needs at least one member.
        aCIC.RHArray.ID = Convert.ToUInt32(slaveSerialNumbers(slaveSerialNumbers.Count - 1).Substring(4), 16)

        AddHandler progressReport.worker.DoWork, AddressOf aCIC.WriteData

        Dim hardware As New List(Of RHColumn)

        ' create new columns for each group and add new data
        Dim i As Integer
        ' Here there is one column per group member, with positions starting at 1.
        For i = 1 To aCIC.ObjectCount
            Dim rhcol As New RHColumn(New RHProject)
            rhcol.Array = aCIC.RHArray
            rhcol.HardwareID = 0
            rhcol.PosInArray = i
            hardware.Add(rhcol)
        Next i

        Dim Extended As Boolean = True
        ' Characters 1 to 4 of the firmware string are read as a number, so "v4.12" gives 4.12,
        ' which selects the extended encoding. The string needs at least five characters because
        ' this call is not inside a Try.
        If ParseDouble(aCIC.MicroCversion.Substring(1, 4)) < 4.0 Then Extended = False

        ' Only the first column is encoded; every column shares the same RHArray.
        aCIC.HardwareDataFromFile = hardware(0).OfflineData.Encode(Extended)
        aCIC.HardwareExtraDataFromFile = hardware(0).Array.EncodeExtra(Extended)



        If aCIC.Alive Then
            Dim FPIspresent As Boolean = False
            Try
                ' Any parse or substring failure leaves FPIspresent False, and the FP block is
                ' skipped.
                FPIspresent = ParseDouble(aCIC.MicroCversion.Substring(1, 4)) > 2.49
                If FPIspresent Then aCIC.HardwareFPDataFromFile = hardware(0).OfflineData.EncodeFP()
            Catch fpex As Exception

            End Try
            aCIC.EnableSevenSegmentDots()
            ' The order of this array is the argument contract with aCIC.WriteData.
            progressReport.worker.RunWorkerAsync(New Object() {hardware, FPIspresent, Extended})
            ' ShowDialog is modal, so the flags below are reset only after the dialog closes.
            progressReport.ShowDialog(_BeamAimingWindow)

        Else
            MsgBox("Your unit is offline. This data is saved within DALROTO and can be saved to a project file for re-syncing later once the unit is back online.", MsgBoxStyle.MsgBoxSetForeground)

        End If


        ' This is cleared in both the online and offline branches, so the close prompt no longer
        ' appears.
        _BeamAimingWindow.LineArrayApplication.Project.changeMade = False

        aCIC.Steering = False
    End Sub

    Private Sub _BeamAimingWindow_WriteToPreset_Clicked() Handles BigPanel.SaveSteeringPresetButtonClicked
        Dim aArr As CICArray = CType(myGroup, CICArray)
        'This check partially validates all cabinets are in order for networked cabinets. 
        If aArr.ICType.Contains("Hybrid") Then
            If Not aArr.DIPOrderOK() Then
                MsgBox("WARNING – The cabinets in the Array '" & myGroup.Name & "' are not configured correctly. Please check the Supervise Tab and re-order the cabinets." & ControlChars.NewLine & ControlChars.NewLine & "Refer to the User Manual for additional information.")
                Exit Sub
            End If
        End If

        Dim slaveSerialNumbers As New List(Of String)
        For index As Integer = 0 To myGroup.ObjectCount - 1
            slaveSerialNumbers.Add(CType(myGroup.Item(index), IAmp).MACAddress())
        Next

        Dim progressReport As New MultiProgress(slaveSerialNumbers)
        progressReport.Text = "Writing Preset to Array..."

        If _BeamAimingWindow Is Nothing Then
            ' A window is needed below for its project properties even when it is not shown, so a
            ' missing or disposed one is recreated.
            _BeamAimingWindow = New BeamAimingWindow()
        ElseIf _BeamAimingWindow.IsDisposed Then
            _BeamAimingWindow = New BeamAimingWindow()
        End If


        Dim Extended As Boolean = True
        Try
            ' Extended stays True only if every member with a known firmware version is 4.0 or
            ' later. Any exception ends the scan and keeps the result reached so far.
            For index As Integer = 0 To myGroup.ObjectCount
                Dim iAmp As IAmp = CType(myGroup.Item(index), IAmp)
                If iAmp.MicroCversion <> "" Then
                    Extended = Extended And ParseDouble(iAmp.MicroCversion.Substring(1, 4)) >= 4.0
                End If
            Next
        Catch

        End Try


        If Not _BeamAimingWindow.Visible Then
            Dim HWData() As Byte = aArr.HardwareData
            ' All bytes 0 or all bytes 255 means no usable steering data was read.
            If Not HWData.All(Function(x As Byte) x = 0) And Not HWData.All(Function(y As Byte) y = 255) Then
                ' Only the low five bits of byte 6 hold the steering style; for example 0x47 And
                ' 31 = 7.
                Dim HWBeamSteeringStyle As RHArrayType = HWData(6) And 31
                ' An Unknown style is accepted as the project's own type only when bytes 29 and
                ' 126 match.
                If HWBeamSteeringStyle = RHArrayType.Unknown And HWData(29) = HWData(126) Then HWBeamSteeringStyle = aArr.RHArray.ArrayType
                ' A style mismatch only aborts while the unit is alive; offline, the stored
                ' hardware data is decoded anyway.
                If Not HWBeamSteeringStyle = aArr.RHArray.ArrayType And aArr.Alive Then
                    Dim msg As String = "Error determining steering. Please open the Beam Steering window and confirm settings."
                    MsgBox(msg, MsgBoxStyle.MsgBoxSetForeground)
                    Exit Sub
                Else
                    Dim rhcoldata As New RHColumnData(HWData)
                    rhcoldata.ArrayLabel = myGroup.Name
                    If rhcoldata.lobes.Count = 0 Then 'assume LineArray; there is no beam or style encoded in the hardware
                        rhcoldata.ArrayType = aArr.RHArray.ArrayType
                    End If
                    Dim FPdata() As Byte = aArr.HardwareFPData
                    If Not FPdata.All(Function(x As Byte) x = 0) Then 'if the FP data hasn't already been read, there's nothing to decode
                        rhcoldata.DecodeFP(FPdata)
                    End If
                    aArr.RHArray.UpdateFromHardware(rhcoldata)

                    Dim ExtraData() As Byte = aArr.HardwareExtraData
                    If Not ExtraData.All(Function(x As Byte) x = 0) Then 'if the Extra data hasn't already been read, there's nothing to decode
                        aArr.ApplyBW1ExtraData(ExtraData)
                    End If
                    aArr.RHArray.Description = myGroup.Name
                    _BeamAimingWindow.LineArrayApplication.setProjectProperties(aArr.RHArray.BeamWare1Properties)
                End If
            Else
                Dim msg As String = "Error determining steering. Please open the Beam Steering window and confirm settings."
                MsgBox(msg, MsgBoxStyle.MsgBoxSetForeground)
                Exit Sub
            End If
        End If

        aArr.RHArray.BeamWare1Properties = _BeamAimingWindow.LineArrayApplication.getProjectProperties
        aArr.RHArray.ID = Convert.ToUInt32(slaveSerialNumbers(slaveSerialNumbers.Count - 1).Substring(4), 16)
        ' The ID is set before this check, but nothing is written when there are no beams.
        If aArr.RHArray.Lobes.Count = 0 Then
            MsgBox("Please add a beam before attempting to save.")
            Exit Sub
        End If
        AddHandler progressReport.worker.DoWork, AddressOf aArr.WritePreset

        AddHandler progressReport.worker.RunWorkerCompleted, AddressOf BeamAiming_PostPresetWrite

        Dim hardware As New List(Of RHColumn)

        ' create new columns for each group and add new data
        Dim i As Integer
        ' Columns are built one per 8 drivers, so 24 drivers give 3 columns.
        For i = 1 To aArr.Drivers / 8
            Dim rhcol As New RHColumn(New RHProject)
            rhcol.Array = aArr.RHArray
            rhcol.HardwareID = 0
            rhcol.PosInArray = i
            hardware.Add(rhcol)
        Next i

        Dim PresetNum As Byte
        If _BeamAimingWindow.Visible And _BeamAimingWindow.ContainsFocus Then
            ' Mod 10 keeps only the last digit, so 13 becomes 3. The beam window's spinner is used
            ' only while that window is visible and focused.
            PresetNum = CByte(_BeamAimingWindow.PresetToWrite.Value Mod 10)
        Else
            PresetNum = CByte(BigPanel._IconyxPanel.SaveSteeringUpDown.Value Mod 10)
        End If

        Dim loadAfterSave As Boolean = False
        ' This compares the plain 0 to 9 digit, before any bank offset is added.
        If PresetNum = aArr.LastPresetLoaded Then
            loadAfterSave = (MsgBox("You are about to save over the last preset loaded in this array. Steering will not change until this preset is re-loaded. Would you like to load the preset after saving?", vbYesNo + MsgBoxStyle.MsgBoxSetForeground).Equals(MsgBoxResult.Yes))
        End If

        aArr.EnableSevenSegmentDisplay()
        ' The display shows the 0 to 9 digit, not the offset memory location.
        aArr.ChangeSevenSegmentDigit(PresetNum)

        ' ICL arrays with more than 8 drivers keep steering presets in banks. Hybrid or LM types
        ' add 40, 16 drivers add 10, 24 drivers add 30, and other sizes add nothing. For example,
        ' preset 3 on 24 drivers is written to 33. The largest result is 9 + 40, so the Byte
        ' cannot overflow.
        If aArr.ICType.StartsWith("ICL") And aArr.Drivers > 8 Then
            If (aArr.RHArray.ArrayTypeStr.Contains("Hybrid") Or aArr.RHArray.ArrayTypeStr.Contains("LM")) Then
                PresetNum += CByte(40)
            Else
                Select Case aArr.Drivers
                    Case 16
                        PresetNum += CByte(10)
                    Case 24
                        PresetNum += CByte(30)
                End Select
            End If
        End If

        Dim FPIspresent As Boolean = False
        Try
            If aArr.MicroCversion <> "" Then
                FPIspresent = ParseDouble(aArr.MicroCversion.Substring(1, 4)) > 2.49
            End If
        Catch fpex As Exception

        End Try


        If aArr.Alive Then
            ' The order of this array is the argument contract with aArr.WritePreset.
            progressReport.worker.RunWorkerAsync(New Object() {PresetNum, hardware, FPIspresent, Extended})
            progressReport.ShowDialog(_BeamAimingWindow)
        Else
            ' A placeholder entry is created only when there is no metadata at all: two or three
            ' empty FIR slots and five empty DSP slots. If entries exist but none is at PresetNum,
            ' the loop below stores nothing and shows no message.
            If aArr.PresetsRawMetadata.Count = 0 Then
                Dim pd As New RCData.IIconyx.PresetData
                pd.MemoryLocation = PresetNum
                pd.FIRMetaData = New List(Of Byte())
                pd.FIRMetaData.Add({})
                pd.FIRMetaData.Add({})
                If FPIspresent Then pd.FIRMetaData.Add({})
                pd.DSPData = New List(Of Byte())
                For i = 1 To 5
                    pd.DSPData.Add({})
                Next
                aArr.PresetsRawMetadata.Add(pd)
            End If
            For Each preset In aArr.PresetsRawMetadata
                If preset.MemoryLocation = PresetNum Then
                    preset.FIRMetaData(0) = hardware(0).OfflineData.Encode(Extended)
                    preset.FIRMetaData(1) = hardware(0).Array.EncodeExtra(Extended)
                    ' The third FIR slot exists only if the placeholder was built with FP data
                    ' present.
                    If FPIspresent And preset.FIRMetaData.Count > 2 Then preset.FIRMetaData(2) = hardware(0).OfflineData.EncodeFP()
                    MsgBox("Your unit is offline. This data is saved within DALROTO and can be saved to a project file for re-syncing later once the unit is back online.", MsgBoxStyle.MsgBoxSetForeground)
                    Exit For
                End If
            Next
        End If
        _BeamAimingWindow.LineArrayApplication.Project.changeMade = False

        ' After the write, the display returns to its default state, before any reload.
        If aArr.SevenSegDisplayDefaultOn Then aArr.EnableSevenSegmentDisplay() Else aArr.DisableSevenSegmentDisplay()
        If loadAfterSave Then LoadPresetButtonClicked()

        aArr.RefreshPresetsMetadata()
        RebuildPresetsTable()
    End Sub

    Private Sub BeamAiming_PostPresetWrite(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Any result text containing "Error" skips the DSP prompt.
        Dim errorMessage As String = e.Result()

        If errorMessage.Contains("Error") Then Exit Sub
        Dim MsgresultY As MsgBoxResult = MsgBox("Your Beam Steering Preset was successfully written." & ControlChars.NewLine & ControlChars.NewLine & "Would you like to also save your current DSP settings to the Preset now?", MsgBoxStyle.YesNo)
        If MsgresultY = vbYes Then
            If Not BigPanel._ControlPanel Is Nothing AndAlso BigPanel._ControlPanel.Visible Then
                ' The preset number is copied into the spinners that SaveDSPToPreset reads, so DSP
                ' is saved to the same slot.
                BigPanel._ControlPanel.SavePresetUpDown.Value = _BeamAimingWindow.PresetToWrite.Value
            End If
            If Not BigPanel._IconyxPanel Is Nothing Then
                If BigPanel._IconyxPanel.Visible And _BeamAimingWindow.Visible Then
                    BigPanel._IconyxPanel.SaveDSPUpDown.Value = _BeamAimingWindow.PresetToWrite.Value
                ElseIf BigPanel._IconyxPanel.Visible And Not _BeamAimingWindow.Visible Then
                    BigPanel._IconyxPanel.SaveDSPUpDown.Value = BigPanel._IconyxPanel.SaveSteeringUpDown.Value
                End If
            End If


            SaveDSPToPreset()
        End If
    End Sub

#End Region

#Region "Save DSP as Preset"

    Private Sub SaveDSPToPreset() Handles BigPanel.SavePresetButton_Clicked
        ' This stays 0 if neither panel is visible. The Iconyx panel overrides the control panel
        ' when both are visible.
        Dim pNumAsByte As Byte = 0
        If Not BigPanel._ControlPanel Is Nothing AndAlso BigPanel._ControlPanel.Visible Then
            pNumAsByte = CByte(BigPanel._ControlPanel.SavePresetUpDown.Value Mod 10)
        End If
        If Not BigPanel._IconyxPanel Is Nothing AndAlso BigPanel._IconyxPanel.Visible Then
            pNumAsByte = CByte(BigPanel._IconyxPanel.SaveDSPUpDown.Value Mod 10)
        End If


        Dim aArr = CType(myGroup, CICArray)
        If aArr.RHArray.ArrayTypeStr.Contains("Hybrid") Then
            If Not aArr.DIPOrderOK() Then
                MsgBox("WARNING – The cabinets in the Array '" & myGroup.Name & "' are not configured correctly. Please check the Supervise Tab and re-order the cabinets." & ControlChars.NewLine & ControlChars.NewLine & "Refer to the User Manual for additional information.")
                Exit Sub
            End If
        End If

        ' This DSP offset differs from the steering one: 32 drivers also add 40, and only Hybrid,
        ' not LM, gets the +40 bank.
        If aArr.ICType.StartsWith("ICL") And aArr.Drivers > 8 Then
            If (aArr.RHArray.ArrayTypeStr.Contains("Hybrid")) Then
                pNumAsByte += CByte(40)
            Else
                Select Case aArr.Drivers
                    Case 16
                        pNumAsByte += CByte(10)
                    Case 24
                        pNumAsByte += CByte(30)
                    Case 32
                        pNumAsByte += CByte(40)
                End Select
            End If
        End If

        Dim slaveSerialNumbers As New List(Of String)
        For index As Integer = 0 To myGroup.ObjectCount - 1
            slaveSerialNumbers.Add(CType(myGroup.Item(index), IAmp).MACAddress())
        Next

        Dim progressReport As New MultiProgress(slaveSerialNumbers)
        progressReport.Text = "Writing Preset to Device..."
        AddHandler progressReport.worker.DoWork, AddressOf aArr.WriteDSPPreset
        AddHandler progressReport.worker.RunWorkerCompleted, AddressOf PostDSPPresetWrite

        Cursor = Cursors.WaitCursor
        Dim startSevenSegmentDigit As Integer = aArr.CurrentSevenSegmentDigit
        ' This must be computed before the digit changes below. It compares against pNumAsByte Mod
        ' 10 because the bank offset is already added; for example 43 is compared as 3.
        Dim wasLastCharBlank As Boolean = (startSevenSegmentDigit <> (pNumAsByte Mod 10)) Or aArr.SevenSegDotsOn
        aArr.EnableSevenSegmentDisplay()
        aArr.ChangeSevenSegmentDigit(pNumAsByte)
        progressReport.worker.RunWorkerAsync(New Object() {pNumAsByte, 0}) 'The 0 denotes "write current DSP data, not from a file"
        progressReport.ShowDialog(Me)

        If Not BigPanel._IconyxPanel Is Nothing Then
            aArr.RefreshPresetsMetadata()
            RebuildPresetsTable()
        End If

        If Not progressReport.Result.ToString.Contains("Error") Then
            ' The save button's enabled state follows wasLastCharBlank only after a successful
            ' write.
            If BigPanel.saveToDSPButton.Visible And BigPanel.saveToDSPButton.Enabled Then BigPanel.saveToDSPButton.Enabled = wasLastCharBlank
        End If
        ' Handlers are removed before Dispose so the worker holds no reference to this item or the
        ' array.
        RemoveHandler progressReport.worker.DoWork, AddressOf aArr.WriteDSPPreset
        RemoveHandler progressReport.worker.RunWorkerCompleted, AddressOf PostDSPPresetWrite
        progressReport.Dispose()
        progressReport = Nothing
        Cursor = Cursors.Default
    End Sub

    Private Sub PostDSPPresetWrite(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        RefreshPresetsTableButtonClicked()
    End Sub

#End Region

End Class

Imports System.Threading
Imports BeamWare2

Partial Public Class Amp
    Inherits SystemGroupItem

#Region "Basic Controls"


    Private Sub ThresholdUpDown_ValueChanged(ByVal NewValue As Double) Handles BigPanel.ThresholdUpDownValueChanged
        myAmp.UserCompressor.Threshold = NewValue
        myAmp.UserCompressor.WriteThresh()
    End Sub

    Private Sub RatioUpDown_ValueChanged(ByVal NewValue As Double) Handles BigPanel.RatioUpDownValueChanged
        myAmp.UserCompressor.Ratio = NewValue
        myAmp.UserCompressor.WriteRatio()
    End Sub

    Private Sub ReleaseUpDown_ValueChanged(ByVal NewValue As Double) Handles BigPanel.ReleaseUpDownValueChanged
        myAmp.UserCompressor.ReleaseTime = NewValue
        myAmp.UserCompressor.WriteRelease()
    End Sub

    Private Sub AttackUpDown_ValueChanged(ByVal NewValue As Double) Handles BigPanel.AttackUpDownValueChanged
        myAmp.UserCompressor.AttackTime = NewValue
        myAmp.UserCompressor.WriteAttack()
    End Sub

    Private Sub SoftUpDown_ValueChanged(ByVal NewValue As Double) Handles BigPanel.SoftUpDownValueChanged
        myAmp.UserCompressor.SoftKnee = NewValue
        myAmp.UserCompressor.WriteSoft()
    End Sub

    Private Sub MakeUpGain_ValueChanged(ByVal NewValue As Double) Handles BigPanel.MakeUpGainUpDownValueChanged
        ' Make-up gain is written only while the compressor is active. When it is bypassed, the
        ' value is not stored at all.
        If myAmp.UserCompressor.Bypass = False Then
            myAmp.PostBypassGain.Value = NewValue
            myAmp.PostBypassGain.WriteGain()
        End If
    End Sub

    Private Sub DelayUpDown_ValueChanged(ByVal NewDelay As Double) Handles BigPanel.DelayUpDownValueChanged
        ' An unchanged delay is ignored so the delays are not rewritten.
        If NewDelay = myAmp.TotalDelay Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' Iconyx columns are flagged as steering while the delays are recalculated. The flag is
        ' cleared afterwards.
        If TypeOf myAmp Is RCData.IIconyx Then
            DirectCast(myAmp, RCData.IIconyx).Steering = True
        End If
        myAmp.TotalDelay = NewDelay
        myAmp.SetDelays()
        If TypeOf myAmp Is RCData.IIconyx Then
            DirectCast(myAmp, RCData.IIconyx).Steering = False
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BigPanel_DuckerOnOffCheck_Changed(ByVal DuckerOn As Boolean) Handles BigPanel.DuckerOnOffCheck_Changed
        myAmp.ToggleDucker(DuckerOn)
    End Sub

    Private Sub DuckerAttack_Changed(ByVal NewValue As Double) Handles BigPanel.DuckerAttack_Changed
        myAmp.Ducker.AttackTime = NewValue
        myAmp.Ducker.WriteAttack()
    End Sub

    Private Sub DuckerHold_Changed(ByVal NewValue As Double) Handles BigPanel.DuckerHold_Changed
        ' The noise gate shares the ducker's hold time and threshold, so both are always written
        ' together.
        myAmp.Ducker.HoldTime = NewValue
        myAmp.NoiseGate.HoldTime = NewValue
        myAmp.Ducker.WriteHold()
        myAmp.NoiseGate.WriteHoldTime()
    End Sub

    Private Sub DuckerRelease_Changed(ByVal NewValue As Double) Handles BigPanel.DuckerRelease_Changed
        myAmp.Ducker.ReleaseTime = NewValue
        myAmp.Ducker.WriteRelease()
    End Sub

    Private Sub DuckerThreshold_Changed(ByVal NewValue As Double) Handles BigPanel.DuckerThreshold_Changed
        myAmp.Ducker.Threshold = NewValue
        myAmp.NoiseGate.Threshold = NewValue
        myAmp.Ducker.WriteThresh()
        myAmp.NoiseGate.WriteThreshold()
    End Sub

#End Region

#Region "Beam Aiming"
    Private Sub BigPanel_BeamButtonClicked() Handles BigPanel.BeamButton_Clicked
        Me.Cursor = Cursors.WaitCursor
        ' Characters 2 to 5 of the version string are parsed, so "V2.08" gives 2.08.
        Dim DSPVersNum As Double = ParseDouble(myAmp.DSPversion.Substring(1, 4))
        ' Iconyx and 16/8 units need at least 1.24, and within the 2.x line at least 2.04. For
        ' example, 1.30 passes, 2.02 is refused and 2.05 passes. ICL units need 2.08. Other models
        ' are not checked.
        If myAmp.UnitModel.Contains("Iconyx") Or myAmp.UnitModel.Contains("16/8") Then
            If DSPVersNum < 1.24 Then
                MsgBox("The DSP firmware on this column is not compatible with this version of software. Please update to DSP version 1.24.", MsgBoxStyle.MsgBoxSetForeground)
                Me.Cursor = Cursors.Default
                Exit Sub
            ElseIf DSPVersNum < 2.04 And DSPVersNum >= 2 Then
                MsgBox("The DSP firmware on this column is not compatible with this version of software. Please update to DSP version 2.04 or above.", MsgBoxStyle.MsgBoxSetForeground)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        ElseIf myAmp.UnitModel.Contains("ICL") Then
            If DSPVersNum < 2.08 Then
                MsgBox("The DSP firmware on this column is not compatible with this version of software. Please update to DSP version 2.08 or above.", MsgBoxStyle.MsgBoxSetForeground)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        If _BeamAimingWindow Is Nothing Then
            _BeamAimingWindow = New BeamAimingWindow()
            AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf RaiseShowIconyxOptions
            ' Calculations are enabled only when the window is first created.
            BeamWare1.LineArrayApplication.DisableCalculations = False
        End If
        If _BeamAimingWindow.Visible = False Then
            Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
            ' Write controls follow the unit's online state only when a MAC address is known.
            If myAmp.MACAddress(0) <> "" Then
                _BeamAimingWindow.WritePresetButton.Enabled = myAmp.Alive
                _BeamAimingWindow.PresetToWrite.Enabled = myAmp.Alive
            End If
            ' ICLiveR with fewer than 24 drivers may only write presets from 4 upward.
            If myAmp.AmpModel.Equals("ICLiveR") And IcxColumn.Drivers < 24 Then
                _BeamAimingWindow.PresetToWrite.Minimum = 4
            Else
                _BeamAimingWindow.PresetToWrite.Minimum = 1
            End If
            ' For ICL non-hybrid arrays the preset range is shifted by ten per eight drivers. With
            ' 16 drivers the offset is 20, so a minimum of 1 becomes 21. The current digit is
            ' compared with the minimum's last digit and then shifted by the same offset.
            If myAmp.AmpModel.Contains("ICL") And Not (IcxColumn.RHArray.ArrayTypeStr.Contains("Hybrid")) Then
                _BeamAimingWindow.PresetToWrite.Maximum += (10 * IcxColumn.Drivers) / 8
                _BeamAimingWindow.PresetToWrite.Minimum += (10 * IcxColumn.Drivers) / 8
                If IcxColumn.CurrentSevenSegmentDigit >= _BeamAimingWindow.PresetToWrite.Minimum Mod 10 Then
                    _BeamAimingWindow.PresetToWrite.Value = IcxColumn.CurrentSevenSegmentDigit + ((10 * IcxColumn.Drivers) / 8)
                End If
            Else
                If IcxColumn.CurrentSevenSegmentDigit >= _BeamAimingWindow.PresetToWrite.Minimum Then
                    _BeamAimingWindow.PresetToWrite.Value = IcxColumn.CurrentSevenSegmentDigit
                End If
            End If

            _BeamAimingWindow.SetupLegacy(IcxColumn)

            'Get all hardware data for the column from the hardware
            Dim AllData As Byte() = IcxColumn.HardwareData(0)
            'Get the Array Configuration from the hardware data
            'empty bytes will be passed back when: there's a communication error (most common)
            '  also, if there is no array type configured in hardware, the Array Types matches are 0
            Dim OfflineDataAvailable As Boolean = Not AllData.All(Function(x) x = 0) And Not AllData.All(Function(x) x = 255)
            If OfflineDataAvailable Then
                ' The array type is the low five bits of byte 6.
                Dim HardwType As Objects.RHArrayType = AllData(6) And 31
                Dim CData As New Communication.RHColumnData(AllData)
                ' Type 0 or 12 with bytes 29 and 126 equal is treated as undefined, so the
                ' project's type is assumed. The preset-write path below checks only type 0.
                If (HardwType = 0 Or HardwType = 12) And AllData(29) = AllData(126) Then
                    'this cabinet has not had an array type defined in it's hardware yet
                    HardwType = IcxColumn.RHArray.ArrayType
                End If
                ' On a type mismatch with lobes stored on a live unit, only a warning is shown.
                ' The hardware data is not loaded, and the project's steering stays in the window.
                If HardwType <> IcxColumn.RHArray.ArrayType And myAmp.Alive And CData.lobes.Count > 0 Then
                    Dim ErrorMSG As String = "Your master device was previously set up as a different type of array. Writing to your device will erase these settings"
                    MsgBox(ErrorMSG, MsgBoxStyle.MsgBoxSetForeground)
                Else
                    CData.ArrayLabel = myAmp.Name
                    Dim AllFPData As Byte() = IcxColumn.HardwareFPData(0)
                    If Not AllFPData.All(Function(x) x = 0) Then
                        CData.DecodeFP(AllFPData)
                    End If
                    ' With no lobes stored, the hardware's type is replaced by the project's type
                    ' so that UpdateFromHardware does not switch the array type.
                    If CData.lobes.Count = 0 Then
                        CData.ArrayType = IcxColumn.RHArray.ArrayType
                    End If
                    IcxColumn.RHArray.UpdateFromHardware(CData)

                    Dim ExtraData As Byte() = IcxColumn.HardwareExtraData(0)
                    If Not ExtraData.All(Function(x) x = 0) Then
                        IcxColumn.ApplyBW1ExtraData(ExtraData)
                    End If
                End If

            End If
            _BeamAimingWindow.Text = "Beam Steering for '" & Me.Name & "'"
            IcxColumn.RHArray.Description = myAmp.Name
            _BeamAimingWindow.LineArrayApplication.setProjectProperties(IcxColumn.RHArray.BeamWare1Properties)
            _BeamAimingWindow.LineArrayApplication.Project.changeMade = False


            _BeamAimingWindow.Show()
            Me.Cursor = Cursors.Default
        Else
            _BeamAimingWindow.Select()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The window's message and argument are dropped, and only the bare event is raised.
    ''' </summary>
    Private Sub RaiseShowIconyxOptions(ByVal msg As String, ByVal somethingelse As Object)
        RaiseEvent ShowIconyxOptions()
    End Sub

    Public Sub ApplyIconyxOptions(ByVal settings As SortedList)
        ' Settings arriving before the window exists are ignored.
        If _BeamAimingWindow IsNot Nothing Then _BeamAimingWindow.LineArrayApplication.ApplySettings(settings)
    End Sub

    Private Sub BeamAiming_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _BeamAimingWindow.FormClosing
        ' Closing is always cancelled and the window is only hidden. The same instance, with its
        ' handlers, is reused by the beam button. Answering Yes (go back and save) keeps it open.
        e.Cancel = True
        Dim closeWindow As Boolean = True
        If _BeamAimingWindow.LineArrayApplication.Project.changeMade Then
            closeWindow = MsgBox("You have made changes to your Beam Steering that haven't been committed to working memory or a preset. Would you like to go back and save?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxSetForeground, "").Equals(MsgBoxResult.No)
        End If
        If closeWindow Then
            Application.DoEvents()
            ' Cleanup is queued to the thread pool and marshals itself back to the UI thread
            ' through Invoke, so it runs after this handler has returned.
            ThreadPool.UnsafeQueueUserWorkItem(AddressOf BeamAimingWindow_Closed_Cleanup, Nothing)
            _BeamAimingWindow.Hide()
        End If
    End Sub

    Private Sub _BeamAimingWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles _BeamAimingWindow.FormClosed
        Application.DoEvents()
        ThreadPool.UnsafeQueueUserWorkItem(AddressOf BeamAimingWindow_Closed_Cleanup, Nothing)
    End Sub

    Private Sub BeamAimingWindow_Closed_Cleanup()
        ' Called from a pool thread, this re-enters itself on the UI thread before touching
        ' controls.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf BeamAimingWindow_Closed_Cleanup))
        Else
            Try
                BigPanel._IconyxPanel.Enabled = False
                BigPanel._IconyxPanel.Cursor = Cursors.WaitCursor
                BigPanel._IconyxPanel.PresetsView.Items.Clear()
                BigPanel._IconyxPanel.Refresh()

                Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
                IcxColumn.RefreshPresetsMetaData()
                Me.RebuildPresetsTable()
            Catch ex As Exception
                BigPanel._IconyxPanel.Enabled = True
                BigPanel._IconyxPanel.Cursor = Cursors.Default
            End Try

        End If
    End Sub

    Private Sub BeamAiming_WriteFIRClicked() Handles _BeamAimingWindow.WriteFIR_Clicked
        DirectCast(myAmp, RCData.IIconyx).Steering = True
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        Dim DownloadProgress As New DownUpProgress()
        DownloadProgress.Text = "Writing Beam(s) to Device..."
        IcxColumn.RHArray.Description = myAmp.Name
        IcxColumn.RHArray.BeamWare1Properties = _BeamAimingWindow.LineArrayApplication.getProjectProperties
        ' Everything after the first four characters of the address is read as hexadecimal. A
        ' remainder of "1A2B" gives ID 6699.
        If myAmp.MACAddress(0) <> "" Then IcxColumn.RHArray.ID = Convert.ToUInt32(myAmp.MACAddress(0).Substring(4), 16)
        If IcxColumn.RHArray.ArrayTypeStr.Contains("Hybrid") Then
            If Not IcxColumn.DIPOrderOK Then
                MsgBox("WARNING – The cabinets in the Array '" & myAmp.Name & "' are not configured correctly. Please check the Supervise Tab and re-order the cabinets." & vbCrLf & vbCrLf &
                       "Refer to the User Manual for additional information.")
                Exit Sub
            End If
        End If
        AddHandler DownloadProgress.worker.DoWork, Sub(sender2, e2) IcxColumn.WriteArray(sender2, e2, BeamWriteMessageFormatter.Instance)
        Dim LowDrvPresetList As New List(Of BeamWare2.Objects.RHColumn)
        ' One RHColumn is built per eight drivers, so 24 drivers give three, at positions 1 to 3.
        ' Each takes its hardware ID from DIPOrder in the same order.
        For CurPreset As Integer = 1 To CInt(IcxColumn.Drivers / 8)
            Dim CurPresetCol As New BeamWare2.Objects.RHColumn(New BeamWare2.Objects.RHProject)
            CurPresetCol.Array = IcxColumn.RHArray
            CurPresetCol.HardwareID = IcxColumn.DIPOrder(CurPreset - 1)
            CurPresetCol.PosInArray = CurPreset
            LowDrvPresetList.Add(CurPresetCol)
        Next
        Dim OrigValuePresetList As List(Of Objects.RHColumn) = LowDrvPresetList


        Dim IsLegacy As Boolean = True
        Try
            If myAmp.MicroCversion <> "" Then
                ' IsLegacy ends up True for microcontroller version 4.0 or above, and also when
                ' the version is empty or unreadable, because parse errors are swallowed.
                IsLegacy = ParseDouble(myAmp.MicroCversion.Substring(1, 4)) >= 4.0
            End If

        Catch ex As Exception
        End Try
        ' The encoded data is stored on the column before the online check, so an offline unit
        ' keeps it in the project. Only the first entry is encoded because every entry shares the
        ' same RHArray.
        IcxColumn.HardwareDataFromFile = LowDrvPresetList(0).OfflineData.Encode(IsLegacy)
        IcxColumn.HardwareExtraDataFromFile = LowDrvPresetList(0).Array.EncodeExtra(IsLegacy)

        Dim supportFP As Boolean = False
        Try
            If myAmp.MicroCversion <> "" Then
                ' Extra data is written only when the microcontroller version is above 2.49. An
                ' unreadable version means no extra data.
                supportFP = (ParseDouble(myAmp.MicroCversion.Substring(1, 4)) > 2.49)
            End If

        Catch ex As Exception
        End Try
        If supportFP Then
            IcxColumn.HardwareFPDataFromFile = LowDrvPresetList(0).OfflineData.EncodeFP
        End If

        If myAmp.Alive Then
            IcxColumn.EnableSevenSegmentDots()
            ' The array order here is what WriteArray receives through e.Argument, so it must
            ' match the order that WriteArray unpacks.
            DownloadProgress.worker.RunWorkerAsync(New Object() {OrigValuePresetList, supportFP, True, IsLegacy})

            DownloadProgress.ShowDialog(_BeamAimingWindow)
        Else
            MsgBox("Your unit is offline. This data is saved within DALROTO and can be saved to a project file for re-syncing later once the unit is back online.", MsgBoxStyle.MsgBoxSetForeground)
        End If

        ' Clearing the flag stops the close prompt from asking about changes that were just
        ' written or saved offline.
        _BeamAimingWindow.LineArrayApplication.Project.changeMade = False
        DirectCast(myAmp, RCData.IIconyx).Steering = False
    End Sub

    Private Sub BeamAiming_WritePresetClicked() Handles BigPanel.SaveSteeringPresetButtonClicked
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        If IcxColumn.RHArray.ArrayTypeStr.Contains("Hybrid") Then
            If Not IcxColumn.DIPOrderOK Then
                MsgBox("WARNING – The cabinets in the Array '" & myAmp.Name & "' are not configured correctly. Please check the Supervise Tab and re-order the cabinets." & vbCrLf & vbCrLf &
                       "Refer to the User Manual for additional information.")
                Exit Sub
            End If
        End If
        DirectCast(myAmp, RCData.IIconyx).Steering = True

        Dim DownloadProgress As New DownUpProgress
        DownloadProgress.Text = "Writing Preset to Device..."
        If _BeamAimingWindow Is Nothing Then
            _BeamAimingWindow = New BeamAimingWindow
        ElseIf _BeamAimingWindow.IsDisposed Then
            _BeamAimingWindow = New BeamAimingWindow
        End If
        Dim IsLegacy As Boolean = True
        Try
            If myAmp.MicroCversion <> "" Then
                IsLegacy = ParseDouble(myAmp.MicroCversion.Substring(1, 4)) >= 4.0
            End If
        Catch ex As Exception
        End Try
        ' While the steering window is hidden, its project may be out of date, so it is reloaded
        ' from hardware before anything is written. No usable hardware data aborts the save.
        If _BeamAimingWindow.Visible = False Then
            Dim AllData As Byte() = IcxColumn.HardwareData(0)

            Dim OfflineDataAvailable As Boolean = Not AllData.All(Function(x) x = 0) And Not AllData.All(Function(x) x = 255)
            If OfflineDataAvailable Then
                Dim HardwType As Objects.RHArrayType = AllData(6) And 31
                If HardwType = 0 And AllData(29) = AllData(126) Then
                    'this cabinet has not had an array type defined in it's hardware yet
                    HardwType = IcxColumn.RHArray.ArrayType
                End If
                ' Unlike the beam button, a type mismatch on a live unit aborts here whether or
                ' not lobes are stored.
                If HardwType <> IcxColumn.RHArray.ArrayType And myAmp.Alive Then
                    Dim ErrorMSG As String = "Error determining steering. Please open the Beam Steering window and confirm settings."
                    MsgBox(ErrorMSG, MsgBoxStyle.MsgBoxSetForeground)
                    Exit Sub

                Else
                    Dim StoredArray As New BeamWare2.Communication.RHColumnData(AllData)
                    StoredArray.ArrayLabel = myAmp.Name
                    If StoredArray.lobes.Count = 0 Then
                        StoredArray.ArrayType = IcxColumn.RHArray.ArrayType
                    End If

                    Dim AllFPData As Byte() = IcxColumn.HardwareFPData(0)
                    If Not AllFPData.All(Function(x) x = 0) Then
                        StoredArray.DecodeFP(AllFPData)
                    End If
                    IcxColumn.RHArray.UpdateFromHardware(StoredArray)

                    Dim ExtraData As Byte() = IcxColumn.HardwareExtraData(0)
                    If Not ExtraData.All(Function(x) x = 0) Then
                        IcxColumn.ApplyBW1ExtraData(ExtraData)
                    End If
                    IcxColumn.RHArray.Description = myAmp.Name
                    _BeamAimingWindow.LineArrayApplication.setProjectProperties(IcxColumn.RHArray.BeamWare1Properties)
                End If
            Else
                Dim ErrorMSG As String = "Error determining steering. Please open the Beam Steering window and confirm settings."
                MsgBox(ErrorMSG, MsgBoxStyle.MsgBoxSetForeground)
                Exit Sub
            End If

        End If
        IcxColumn.RHArray.BeamWare1Properties = _BeamAimingWindow.LineArrayApplication.getProjectProperties
        If myAmp.MACAddress(0) <> "" Then IcxColumn.RHArray.ID = Convert.ToUInt32(myAmp.MACAddress(0).Substring(4), 16)
        ' A preset without any beam is refused before the worker is wired up.
        If IcxColumn.RHArray.Lobes.Count = 0 Then
            MsgBox("Please add a beam before attempting to save.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        Dim PresetNum As Byte
        AddHandler DownloadProgress.worker.DoWork, Sub(sender2, e2) IcxColumn.WriteCurArray(sender2, e2, BeamWriteMessageFormatter.Instance)
        ' The completion handler offers to save the DSP settings into the same preset.
        AddHandler DownloadProgress.worker.RunWorkerCompleted, AddressOf BeamAiming_PostPresetWrite

        Dim LowDrvPresetList As New List(Of BeamWare2.Objects.RHColumn)
        For CurPreset As Integer = 1 To CInt(IcxColumn.Drivers / 8)
            Dim CurPresetCol As New BeamWare2.Objects.RHColumn(New BeamWare2.Objects.RHProject)
            CurPresetCol.Array = IcxColumn.RHArray
            CurPresetCol.HardwareID = IcxColumn.DIPOrder(CurPreset - 1)
            CurPresetCol.PosInArray = CurPreset
            LowDrvPresetList.Add(CurPresetCol)
        Next
        If _BeamAimingWindow.Visible And _BeamAimingWindow.ContainsFocus Then
            ' Mod 10 keeps only the last digit of the up-down value, so 23 becomes 3. The up-down
            ' on the steering window is used only while that window is visible and focused.
            PresetNum = CByte(_BeamAimingWindow.PresetToWrite.Value Mod 10)
        Else
            PresetNum = CByte(BigPanel._IconyxPanel.SaveSteeringUpDown.Value Mod 10)
        End If
        Dim doLoad As Boolean = False
        Dim OrigValuePresetList As List(Of Objects.RHColumn) = LowDrvPresetList
        ' The check uses the bare digit, matching LastPresetLoaded.
        If PresetNum = IcxColumn.LastPresetLoaded Then
            doLoad = MsgBox("You are about to save over the last preset loaded in this array. Steering will not change until this preset is re-loaded. Would you like to load the preset after saving?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxSetForeground).Equals(MsgBoxResult.Yes)
        End If
        IcxColumn.EnableSevenSegmentDisplay()
        IcxColumn.ChangeSevenSegmentDigit(PresetNum)
        ' The offset is added only after the Last-preset comparison and the seven-segment update,
        ' so both of those see the single digit. With 16 drivers, slot 3 is written as 13 and with
        ' 24 drivers as 33. For Hybrid or LM arrays it is written as 43. Other driver counts keep
        ' the bare digit.
        If myAmp.AmpModel.StartsWith("ICL") And IcxColumn.Drivers > 8 Then
            If IcxColumn.RHArray.ArrayTypeStr.Contains("Hybrid") Or IcxColumn.RHArray.ArrayTypeStr.Contains("LM") Then
                'Hybrid arrays will save to columns 5-8 with a channel number equal to the highest channel + the channel they are being saved to
                'For arrays that have more than 8 channels and are either a hybrid array or a LM array they will grab the highest # that you are actually saving to and add the letter that they are onto that
                PresetNum = PresetNum + CByte(40)
            Else
                Select Case IcxColumn.Drivers
                    Case 16
                        'If it is a 16 ch array just add 10 to the preset number so it will save them on the 4th drop of channels
                        PresetNum = PresetNum + CByte(10)
                    Case 24
                        PresetNum = PresetNum + CByte(30)
                End Select
            End If

        End If

        Dim supportFP As Boolean = False
        Try
            If myAmp.MicroCversion <> "" Then
                supportFP = (ParseDouble(myAmp.MicroCversion.Substring(1, 4)) > 2.49)
            End If
        Catch ex As Exception
        End Try
        If myAmp.Alive Then
            ' This argument order is what WriteCurArray receives through e.Argument.
            DownloadProgress.worker.RunWorkerAsync(New Object() {PresetNum, LowDrvPresetList, supportFP, IsLegacy})
            DownloadProgress.ShowDialog(_BeamAimingWindow)
        Else
            Dim presetExists As Boolean = False
            'Check to see if the preset exists with data in mem
            For Each p As RCData.IIconyx.PresetData In IcxColumn.PresetsRawMetadata
                If p.MemoryLocation = PresetNum Then
                    presetExists = True
                    Exit For
                End If
            Next
            If Not presetExists Then
                ' A new offline entry gets two FIR slots, plus a third when extra data is
                ' supported, and five DSP slots. This way the indices filled in below always
                ' exist.
                Dim presetRawData As New RCData.IIconyx.PresetData
                presetRawData.MemoryLocation = PresetNum
                presetRawData.FIRMetaData = New List(Of Byte())
                presetRawData.FIRMetaData.Add(New Byte() {})
                presetRawData.FIRMetaData.Add(New Byte() {})
                If supportFP Then
                    presetRawData.FIRMetaData.Add(New Byte() {})
                End If

                presetRawData.DSPData = New List(Of Byte())
                For i As Integer = 1 To 5
                    presetRawData.DSPData.Add(New Byte() {})
                Next
                IcxColumn.PresetsRawMetadata.Add(presetRawData)

            End If
            For Each rd As RCData.IIconyx.PresetData In IcxColumn.PresetsRawMetadata
                If rd.MemoryLocation = PresetNum Then
                    rd.FIRMetaData(0) = LowDrvPresetList(0).OfflineData.Encode(IsLegacy)
                    rd.FIRMetaData(1) = LowDrvPresetList(0).Array.EncodeExtra(IsLegacy)
                    ' The count check covers an existing entry created without the third slot.
                    If supportFP And rd.FIRMetaData.Count > 2 Then
                        rd.FIRMetaData(2) = LowDrvPresetList(0).OfflineData.EncodeFP
                    End If

                    MsgBox("Your unit is offline. This data is saved within DALROTO and can be saved to a project file for re-syncing later once the unit is back online.", MsgBoxStyle.MsgBoxSetForeground)
                    Exit For

                End If
            Next

        End If
        _BeamAimingWindow.LineArrayApplication.Project.changeMade = False
        DirectCast(myAmp, RCData.IIconyx).Steering = False
        If doLoad Then LoadPresetButtonClicked()
        IcxColumn.RefreshPresetsMetaData()
        Me.RebuildPresetsTable()
        ' The display is returned to the unit's default after the digit was forced on for the
        ' save.
        If IcxColumn.SevenSegDisplayDefaultOn Then
            IcxColumn.EnableSevenSegmentDisplay()
        Else
            IcxColumn.DisableSevenSegmentDisplay()
        End If
    End Sub


    Private Sub BeamAiming_PostPresetWrite(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Any result not containing "Error" is treated as a successful write.
        If Not (CStr(e.Result).Contains("Error")) Then
            Dim ans As MsgBoxResult = MsgBox("Your Beam Steering Preset was successfully written." & vbCrLf & vbCrLf &
                                             "Would you like to also save your current DSP settings to the Preset now?", MsgBoxStyle.YesNo)
            If ans = MsgBoxResult.Yes Then
                If BigPanel._ControlPanel IsNot Nothing Then
                    If BigPanel._ControlPanel.Visible Then
                        BigPanel._ControlPanel.SavePresetUpDown.Value = _BeamAimingWindow.PresetToWrite.Value
                    End If
                End If
                If BigPanel._IconyxPanel IsNot Nothing Then
                    ' The DSP preset number follows whichever up-down chose the steering preset.
                    If BigPanel._IconyxPanel.Visible And _BeamAimingWindow.Visible Then
                        BigPanel._IconyxPanel.SaveDSPUpDown.Value = _BeamAimingWindow.PresetToWrite.Value
                    ElseIf BigPanel._IconyxPanel.Visible And Not _BeamAimingWindow.Visible Then
                        BigPanel._IconyxPanel.SaveDSPUpDown.Value = BigPanel._IconyxPanel.SaveSteeringUpDown.Value
                    End If
                End If
                Me.SaveDSPToPreset()
            End If
        End If
    End Sub

    Private Sub PostDSPPresetWrite(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Dim Summary As String = ""
        Summary += "Summary:" & vbCrLf
        Summary += e.Result.ToString
        MsgBox(Summary, MsgBoxStyle.MsgBoxSetForeground, "DALROTO")
        RebuildPresetsTable()
    End Sub

#End Region


    Private Sub RefreshPresetsTableButtonClicked() Handles BigPanel.RefreshPresetTableButton_Clicked
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf RefreshPresetsTableButtonClicked))
        Else
            ' Pending UI messages are processed before the panel is cleared.
            Application.DoEvents()
            Try
                BigPanel._IconyxPanel.Enabled = False
                BigPanel._IconyxPanel.Cursor = Cursors.WaitCursor
                BigPanel._IconyxPanel.PresetsView.Items.Clear()
                BigPanel._IconyxPanel.Refresh()
                ' Raw preset metadata is reloaded only from a live unit with a known address.
                ' Otherwise the table is rebuilt from what is already held.
                If myAmp.Alive And myAmp.MACAddress(0) <> "" Then
                    Dim Icx As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
                    Icx.RefreshPresetsRawMetaData(False)

                End If
                RebuildPresetsTable()
            Catch ex As Exception

            End Try


        End If
    End Sub

End Class

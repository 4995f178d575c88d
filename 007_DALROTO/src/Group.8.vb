Option Strict Off
Option Explicit On

Partial Public Class Group
    Inherits SystemGroupItem

#Region " ********* UI ************* "

    Public Sub CopySteeringFromDevice(ByVal srcHwData() As Byte, ByVal srcHwExtraData() As Byte, ByVal srcHwFPData() As Byte)
        ' Dialogs and controls are touched below, so calls from other threads are marshalled to
        ' the UI thread, and Invoke blocks until the copy finishes.
        If Me.InvokeRequired Then
            Dim d As New CopySteeringFromDevice_Delegate(AddressOf CopySteeringFromDevice)
            Dim args() As Object = {srcHwData, srcHwExtraData, srcHwFPData}
            Me.Invoke(d, args)
        Else
            Dim tempArray As RCData.CICArray = DirectCast(myGroup, RCData.CICArray)
            If _BeamAimingWindow Is Nothing Then
                _BeamAimingWindow = New BeamAimingWindow
                AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf bw1_ShowOptions
                BeamWare1.LineArrayApplication.DisableCalculations = False
            End If
            tempArray.Steering = True

            Try
                Dim lstSerial As New List(Of String)
                For x = 0 To myGroup.ObjectCount - 1
                    lstSerial.Add(DirectCast(myGroup.Item(x), RCData.IAmp).MACAddress(0))
                Next

                Dim pMultiProgress As New MultiProgress(lstSerial)
                pMultiProgress.Text = "Copying Beam(s) to Array..."

                ' A block that is all 0xFF or all 0x73 is treated as a failed read. Exit Try skips
                ' the copy but still reaches the Steering reset below.
                If srcHwData.All(Function(x) x = &HFFS) Or srcHwData.All(Function(x) x = &H73S) Then
                    MsgBox("There was an error retrieving the steering data. Please try again.")
                    Exit Try
                Else
                    ' When bytes 29 and 126 match, the source holds test preset values, which are
                    ' not copied. Exit Sub returns straight away.
                    If srcHwData(29) = srcHwData(126) Then
                        MsgBox("Your source amplifier currently has Test Preset values loaded. These cannot be copied between units.")
                        Exit Sub
                    End If
                    Dim tempData As New BeamWare2.Communication.RHColumnData(srcHwData)
                    tempData.ArrayLabel = tempArray.Name
                    ' Focus point data that is all 0xFF means none is stored, so decoding is
                    ' skipped.
                    If Not srcHwFPData.All(Function(x) x = &HFFS) Then
                        tempData.DecodeFP(srcHwFPData)
                    End If
                    tempArray.RHArray.UpdateFromHardware(tempData)
                    tempArray.ApplyBW1ExtraData(srcHwExtraData)
                    tempArray.RHArray.Description = myGroup.Name
                    ' The ID comes from the last group member's MACAddress(0), parsed as hex after
                    ' its first four characters. For example "00001A2B" gives "1A2B", which is
                    ' 6699. More than eight hex digits overflow UInt32 and throw.
                    tempArray.RHArray.ID = Convert.ToUInt32(DirectCast(myGroup.Item(myGroup.ObjectCount - 1), RCData.IAmp).MACAddress(0).Substring(4), 16)
                    tempArray.EncodeBW1ExtraData()
                    ' The handler is attached before RunWorkerAsync, so the worker runs WriteData.
                    AddHandler pMultiProgress.worker.DoWork, AddressOf tempArray.WriteData
                    Dim RHColumnList As New List(Of BeamWare2.Objects.RHColumn)
                    ' There is one column per 8 drivers. Drivers / 8 is a Double, and Option
                    ' Strict Off rounds the bound to even: 24 gives 3, 20 (2.5) gives 2, and 28
                    ' (3.5) gives 4.
                    For x As Integer = 1 To tempArray.Drivers / 8
                        Dim tempcol As New BeamWare2.Objects.RHColumn(New BeamWare2.Objects.RHProject)
                        tempcol.Array = tempArray.RHArray
                        tempcol.HardwareID = 0
                        tempcol.PosInArray = x
                        RHColumnList.Add(tempcol)
                    Next

                    Dim bHasFocusPoint As Boolean = False
                    Try
                        ' Characters 1 to 4 of the version are parsed. For example "V2.50" gives
                        ' 2.50, which is above 2.49 and so has a focus point. A string that is too
                        ' short throws, and the flag stays False.
                        bHasFocusPoint = GlobalFunctions.ParseDouble(tempArray.MicroCversion.Substring(1, 4)) > 2.49
                        If bHasFocusPoint Then
                            tempArray.HardwareFPDataFromFile = RHColumnList(0).OfflineData.EncodeFP
                        End If
                    Catch ex As Exception
                    End Try

                    ' The BackgroundWorker passes this array to the DoWork handler as its
                    ' argument. ShowDialog then blocks until the progress dialog closes.
                    pMultiProgress.worker.RunWorkerAsync(New Object() {RHColumnList, bHasFocusPoint})
                    pMultiProgress.ShowDialog(Me)
                End If
            Catch ex As Exception
                Dim st As String = ex.Message
            End Try
            ' This runs after the dialog closes and after any exception caught above.
            DirectCast(myGroup, RCData.CICArray).Steering = False
        End If
    End Sub
    Public Sub CopySteeringPresetFromDevice(ByVal srcHwData() As Byte, ByVal srcHwExtraData() As Byte, ByVal srcHwFPData() As Byte, ByVal preset As Byte)
        If Me.InvokeRequired Then
            Dim d As New CopySteeringPresetFromDevice_Delegate(AddressOf CopySteeringPresetFromDevice)
            Dim args() As Object = {srcHwData, srcHwExtraData, srcHwFPData, preset}
            Me.Invoke(d, args)
        Else
            Dim tempArray As RCData.CICArray = DirectCast(myGroup, RCData.CICArray)
            If _BeamAimingWindow Is Nothing Then
                _BeamAimingWindow = New BeamAimingWindow
                AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf bw1_ShowOptions
                BeamWare1.LineArrayApplication.DisableCalculations = False
            End If
            DirectCast(myGroup, RCData.CICArray).Steering = True

            Dim lstSerial As New List(Of String)
            For x = 0 To myGroup.ObjectCount - 1
                lstSerial.Add(DirectCast(myGroup.Item(x), RCData.IAmp).MACAddress(0))
            Next

            Dim pMultiProgress As New MultiProgress(lstSerial)
            ' Only preset Mod 10 is shown, and presets above 9 are marked dual. For example 12
            ' shows "Copying Preset 2 (Dual) to Array...".
            pMultiProgress.Text = "Copying Preset " & (preset Mod 10).ToString
            If preset > 9 Then pMultiProgress.Text &= " (Dual) "
            pMultiProgress.Text &= " to Array..."
            ' The handler is attached before the data check, but the worker only starts when FIR
            ' data is present.
            AddHandler pMultiProgress.worker.DoWork, AddressOf tempArray.WritePreset

            ' A preset that is all 0x00 or all 0xFF holds no FIR data.
            If srcHwData.All(Function(x) x = &H0S) Or srcHwData.All(Function(x) x = &HFFS) Then
                MsgBox("No FIR data present in Preset " & preset.ToString)
            Else
                Dim tempData As New BeamWare2.Communication.RHColumnData(srcHwData)
                tempData.ArrayLabel = myGroup.Name
                If Not srcHwFPData.All(Function(x) x = &HFFS) Then
                    tempData.DecodeFP(srcHwFPData)
                End If
                tempArray.RHArray.UpdateFromHardware(tempData)
                tempArray.ApplyBW1ExtraData(srcHwExtraData)
                tempArray.RHArray.Description = myGroup.Name
                ' Unlike the steering copy, there is no Try here, so a MAC that cannot be parsed
                ' throws to the caller.
                tempArray.RHArray.ID = Convert.ToUInt32(DirectCast(myGroup.Item(myGroup.ObjectCount - 1), RCData.IAmp).MACAddress(0).Substring(4), 16)
                tempArray.EncodeBW1ExtraData()

                Dim RHColumnList As New List(Of BeamWare2.Objects.RHColumn)
                For x As Integer = 1 To tempArray.Drivers / 8
                    Dim tempcol As New BeamWare2.Objects.RHColumn(New BeamWare2.Objects.RHProject)
                    tempcol.Array = tempArray.RHArray
                    tempcol.HardwareID = 0
                    tempcol.PosInArray = x
                    RHColumnList.Add(tempcol)
                Next

                Dim bHasArchitecture As Boolean = False
                Try
                    bHasArchitecture = GlobalFunctions.ParseDouble(tempArray.MicroCversion.Substring(1, 4)) > 2.49
                Catch ex As Exception
                End Try
                ' This stays True only if every member with a non-empty version is at 4.0 or
                ' above. Members with an empty version are skipped. Any exception ends the scan
                ' and keeps the result so far.
                Dim bHasZone As Boolean = True
                Try
                    For x = 0 To myGroup.ObjectCount
                        Dim temp As RCData.IAmp = myGroup.Item(x)
                        If temp.MicroCversion <> "" Then
                            bHasZone = bHasZone And (GlobalFunctions.ParseDouble(temp.MicroCversion.Substring(1, 4)) >= 4)
                        End If
                    Next
                Catch ex As Exception
                End Try

                pMultiProgress.worker.RunWorkerAsync(New Object() {preset, RHColumnList, bHasArchitecture, bHasZone})
                pMultiProgress.ShowDialog(Me)
            End If
            tempArray.Steering = False
        End If

    End Sub

    Private Sub SyncingStart()
        For iLoop = 0 To myGroup.ObjectCount - 1
            DirectCast(myGroup.Item(iLoop), RCData.IAmp).RaiseSyncStart()
        Next
    End Sub

    Private Sub BigPanel_PadButtonClick(ByVal PadOn As Boolean) Handles BigPanel.PadButtonClick
        ' The button stands for the whole array, so it only acts while the panel is visible on the
        ' IO tab.
        If BigPanel.Visible And BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabIO) Then
            ' all the Iconyx in the group as the button represents the array!!
            BigPanel._ConnectPanel.PadButton.Enabled = False
            If PadOn = True Then
                myGroup.InputPadGroup(True)
                BigPanel._ConnectPanel.PadButton.Enabled = True
                ' The image is compared first so that it is only reassigned when the state
                ' actually changes.
                If Not GlobalFunctions.BitMapEquals(BigPanel._ConnectPanel.PadButton.BackgroundImage, My.Resources.volts_watts_on) Then
                    BigPanel._ConnectPanel.PadButton.BackgroundImage = My.Resources.volts_watts_on
                    BigPanel._ConnectPanel.PadButton.ForeColor = Color.Lime
                End If
            Else
                myGroup.InputPadGroup(False)
                If Not GlobalFunctions.BitMapEquals(BigPanel._ConnectPanel.PadButton.BackgroundImage, My.Resources.volts_watts_off1) Then
                    BigPanel._ConnectPanel.PadButton.BackgroundImage = My.Resources.volts_watts_off1
                    BigPanel._ConnectPanel.PadButton.ForeColor = Color.White
                End If
            End If
            BigPanel._ConnectPanel.PadButton.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Each ducker change is sent to the whole group and then synced back into the group's control
    ''' data.
    ''' </summary>
    Private Sub BigPanel_DuckerAttack_Changed(ByVal NewValue As System.Double) Handles BigPanel.DuckerAttack_Changed
        myGroup.SetDuckerAttack(NewValue)
        SyncGroupControlData()
    End Sub

    Private Sub BigPanel_DuckerHold_Changed(ByVal NewValue As System.Double) Handles BigPanel.DuckerHold_Changed
        myGroup.SetDuckerHold(NewValue)
        SyncGroupControlData()
    End Sub

    Private Sub BigPanel_DuckerOnOffCheck_Changed(ByVal DuckerOn As Boolean) Handles BigPanel.DuckerOnOffCheck_Changed
        myGroup.SetDuckerBypass(DuckerOn)
        SyncGroupControlData()
    End Sub

    Private Sub BigPanel_DuckerRelease_Changed(ByVal NewValue As System.Double) Handles BigPanel.DuckerRelease_Changed
        myGroup.SetDuckerRelease(NewValue)
        SyncGroupControlData()
    End Sub

    Private Sub BigPanel_DuckerThreshold_Changed(ByVal NewValue As System.Double) Handles BigPanel.DuckerThreshold_Changed
        myGroup.SetDuckerThreshold(NewValue)
        SyncGroupControlData()
    End Sub

#End Region

    Private Sub BigPanel_CNRxBundleChanged(ByVal RxNum As Integer, ByVal NewBundle As Integer) Handles BigPanel.CNRxBundleChanged
        ' Network receive routing exists only on CICArray groups. For other group types the change
        ' is ignored.
        If TypeOf myGroup Is RCData.CICArray Then
            DirectCast(myGroup, RCData.CICArray).RxBundle(RxNum) = NewBundle
        End If
    End Sub

    Private Sub BigPanel_NewCNIOConnectionRx(ByVal InNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer) Handles BigPanel.NewCNIOConnectionRx
        If TypeOf myGroup Is RCData.CICArray Then
            ' The connection is stored as a pair of receiver number and channel number.
            DirectCast(myGroup, RCData.CICArray).CNIOConnection(InNum) = New Integer() {RxNum, ChNum}
        End If
    End Sub

#Region " ******** IC Tests ****** "
    Private Sub BigPanel_TestIC1Clicked() Handles BigPanel.TestIC1Clicked
        TestIC(0)
    End Sub
    Private Sub BigPanel_TestIC2Clicked() Handles BigPanel.TestIC2Clicked
        TestIC(1)
    End Sub
    Private Sub BigPanel_TestIC3Clicked() Handles BigPanel.TestIC3Clicked
        TestIC(2)
    End Sub
    Private Sub BigPanel_TestIC4Clicked() Handles BigPanel.TestIC4Clicked
        TestIC(3)
    End Sub
    Private Sub BigPanel_TestIC5Clicked() Handles BigPanel.TestIC5Clicked
        TestIC(4)
    End Sub
    Private Sub BigPanel_TestIC6Clicked() Handles BigPanel.TestIC6Clicked
        TestIC(5)
    End Sub

    Private Sub TestIC(ByVal icNum As Integer)
        ' Buttons beyond the group size do nothing.
        If icNum < myGroup.ObjectCount Then
            Dim testFrequency, testLevel As Integer
            ' Buttons count from the end of the group: test 1 (icNum 0) uses item ObjectCount - 1.
            Dim amp As RCData.IAmp = DirectCast(myGroup.Item(myGroup.ObjectCount - 1 - icNum), RCData.IAmp)
            Dim iconyx As RCData.IIconyx = DirectCast(myGroup.Item(myGroup.ObjectCount - 1 - icNum), RCData.IIconyx)
            ' Answering No leaves before any mute or tone state has changed.
            If Not iconyx.TrustOpenCoil AndAlso MsgBox("DALROTO cannot determine the hardware revision of this device or this version does not support driver testing. Continuing will only audibly verify amplifier functionality." & vbCrLf & vbCrLf & "Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            iconyx.Steering = True
            ' This records whether the amp was unmuted before the test, so that only then is it
            ' unmuted afterwards.
            Dim restoreMute As Boolean = Not amp.MutesOn(0)
            amp.SendMuteAllOn()
            amp.MutesOn(0) = True
            BigPanel._SupervisePanelIC.TestToneFrequency.Enabled = False
            BigPanel._SupervisePanelIC.TestToneLevel.Enabled = False
            BigPanel._SupervisePanelIC.TestIC1Button.Enabled = False
            BigPanel._SupervisePanelIC.TestIC2Button.Enabled = False
            BigPanel._SupervisePanelIC.TestIC3Button.Enabled = False
            BigPanel._SupervisePanelIC.TestIC4Button.Enabled = False
            BigPanel._SupervisePanelIC.TestIC5Button.Enabled = False
            BigPanel._SupervisePanelIC.TestIC6Button.Enabled = False
            BigPanel.Cursor = Cursors.WaitCursor
            testFrequency = Convert.ToInt32(BigPanel._SupervisePanelIC.TestToneFrequency.Value)
            testLevel = Convert.ToInt32(BigPanel._SupervisePanelIC.TestToneLevel.Value)
            Wait(275)
            ' The low and high options replace the typed frequency and level. A visible level
            ' field still overrides the level.
            If BigPanel._SupervisePanelIC.TestToneLow.Checked Then
                testFrequency = 200
                testLevel = -40
                ' These models use -36 instead of -40.
                If amp.AmpModel = "ICR" Or amp.AmpModel = "IC16/8R" Then
                    testLevel = -36
                End If
                iconyx.EnableTestLowChannels(0)
            ElseIf BigPanel._SupervisePanelIC.TestToneHigh.Checked Then
                testFrequency = 3000
                testLevel = -45
                iconyx.EnableTestHighChannels(0)
            End If
            If BigPanel._SupervisePanelIC.TestToneLevel.Visible Then
                testLevel = Convert.ToInt32(BigPanel._SupervisePanelIC.TestToneLevel.Value)
            End If
            Wait(100)
            ' The Wait calls total 7250 ms: 275, 100, 4000, 8 × 250, 500, 100 and 275.
            iconyx.StartICTestTone(0, testFrequency, testLevel)
            Wait(4000)
            ' During the tone the amp is polled every 250 ms, and CIconyx devices also have their
            ' AutoResetEvent signalled.
            For iLoop As Integer = 1 To 8
                Wait(250)
                Dim iconyxDevice As RCData.CIconyx = TryCast(amp, RCData.CIconyx)
                If iconyxDevice IsNot Nothing Then
                    iconyxDevice.AutoResetEvent.Set()
                End If
                amp.CheckSerial()
            Next
            Wait(500)
            ' The tone is stopped before the mute is restored.
            iconyx.StopICTestTone(0)
            Wait(100)
            If restoreMute Then
                amp.SendMuteAllOff()
            End If
            Wait(275)
            BigPanel.Cursor = Cursors.Default
            BigPanel._SupervisePanelIC.TestToneFrequency.Enabled = True
            BigPanel._SupervisePanelIC.TestToneLevel.Enabled = True
            BigPanel._SupervisePanelIC.TestIC1Button.Enabled = True
            BigPanel._SupervisePanelIC.TestIC2Button.Enabled = True
            BigPanel._SupervisePanelIC.TestIC3Button.Enabled = True
            BigPanel._SupervisePanelIC.TestIC4Button.Enabled = True
            BigPanel._SupervisePanelIC.TestIC5Button.Enabled = True
            BigPanel._SupervisePanelIC.TestIC6Button.Enabled = True
        End If
    End Sub
#End Region
End Class

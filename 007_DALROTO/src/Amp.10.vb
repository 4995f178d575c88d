Partial Public Class Amp
    Inherits SystemGroupItem

    Private Sub BigPanel_TestMFClicked() Handles BigPanel.TestMFClicked
        ' The MF driver sits on mute index 1 on multi-channel amps and on index 0 on
        ' single-channel amps. A muted channel is rejected before the form is disabled, so nothing
        ' has to be restored.
        If (myAmp.MutesOn(1) And myAmp.Channels > 1) Or (myAmp.MutesOn(0) And myAmp.Channels = 1) Then
            MsgBox("You have muted this channel. Please Unmute and try again.", MsgBoxStyle.MsgBoxSetForeground)
            Exit Sub
        End If
        ' On PM2LR, mute 1 is switched on for the MF test if it isn't already on. It is switched
        ' off again once the result is reported.
        If myAmp.AmpModel = "PM2LR" And Not myAmp.MutesOn(0) Then myAmp.SendMute1On()
        ' TestMF runs synchronously, so the form is disabled with a wait cursor until the result
        ' is handled below.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        If myAmp.TestMF = True Then
            ' The supervise lights are only repainted while the About tab is showing.
            If BigPanel.TabAbout Is BigPanel.MainTabs.SelectedTab Then
                BigPanel._SupervisePanel.MFRedLight.Image = My.Resources.supervise_black
                BigPanel._SupervisePanel.MFGreenLight.Image = My.Resources.supervise_green
            End If
            ' Hard or normal limiting takes over the status display. Only with no limiting does
            ' the status fall through to the IP and assignment checks.
            If myAmp.MFLimiterState = RCData.IAmp.LimiterState.Hard Then
                HardLimitMF()
            ElseIf myAmp.MFLimiterState = RCData.IAmp.LimiterState.Normal Then
                SoftLimitMF()
            Else
                ' Status is only reset when the other two drivers aren't blown, so an earlier
                ' DRIVER OPEN for another band stays visible.
                If Not myAmp.HFBlown And Not myAmp.LFBlown Then
                    If myAmp.IPConflict Then
                        UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
                    ElseIf myAmp.MACAddress(0) = "" Then
                        UpdateStatus(Color.Red, "Unassigned", "Unassigned")
                    Else
                        UpdateStatus(Color.Lime, "OK", "OK")
                    End If
                End If
            End If
            ' SpeakerNames index 1 names the MF driver.
            Log("Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") tested OK for its " & myAmp.SpeakerNames(1) & " driver.")
        Else
            If BigPanel.TabAbout Is BigPanel.MainTabs.SelectedTab Then
                BigPanel._SupervisePanel.MFGreenLight.Image = My.Resources.supervise_black
                BigPanel._SupervisePanel.MFRedLight.Image = My.Resources.supervise_red
            End If
            UpdateStatus(Color.Red, "DRIVER OPEN", "open " & myAmp.SpeakerNames(1) & " driver.")
            ' A failed test goes through LogAndNotify with the "driverblown" key; a pass is only
            ' logged.
            LogAndNotify("driverblown", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") tested open for its " & myAmp.SpeakerNames(1) & " driver.")
        End If
        ' Runs whether the test passed or failed, releasing the mute set above.
        If myAmp.AmpModel = "PM2LR" Then myAmp.SendMute1Off()
        Me.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BigPanel_TestHFClicked() Handles BigPanel.TestHFClicked
        ' The HF driver always uses mute index 2, whatever the channel count.
        If myAmp.MutesOn(2) Then
            MsgBox("You have muted this channel. Please Unmute and try again.", MsgBoxStyle.MsgBoxSetForeground)
            Exit Sub
        End If
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        If myAmp.TestHF() = True Then
            If BigPanel.TabAbout Is BigPanel.MainTabs.SelectedTab Then
                BigPanel._SupervisePanel.HFRedLight.Image = My.Resources.supervise_black
                BigPanel._SupervisePanel.HFGreenLight.Image = My.Resources.supervise_green
            End If
            If myAmp.HFLimiterState = RCData.IAmp.LimiterState.Hard Then
                HardLimitHF()
            ElseIf myAmp.HFLimiterState = RCData.IAmp.LimiterState.Normal Then
                SoftLimitHF()
            Else
                ' As for MF, the OK, IP conflict or Unassigned status is only set when neither
                ' other driver is blown.
                If Not myAmp.LFBlown And Not myAmp.MFBlown Then
                    If myAmp.IPConflict Then
                        UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
                    ElseIf myAmp.MACAddress(0) = "" Then
                        UpdateStatus(Color.Red, "Unassigned", "Unassigned")
                    Else
                        UpdateStatus(Color.Lime, "OK", "OK")
                    End If
                End If
            End If
            ' SpeakerNames index 2 names the HF driver.
            Log("Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") tested OK for its " & myAmp.SpeakerNames(2) & " driver.")
        Else
            If BigPanel.TabAbout Is BigPanel.MainTabs.SelectedTab Then
                BigPanel._SupervisePanel.HFGreenLight.Image = My.Resources.supervise_black
                BigPanel._SupervisePanel.HFRedLight.Image = My.Resources.supervise_red
            End If
            UpdateStatus(Color.Red, "DRIVER OPEN", "open " & myAmp.SpeakerNames(2) & " driver.")
            LogAndNotify("driverblown", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") tested open for its " & myAmp.SpeakerNames(2) & " driver.")
        End If
        Me.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BigPanel_TestIC1Clicked() Handles BigPanel.TestIC1Clicked
        ' The column tested is the value on the matching Dip control, not the button's number.
        Call TestIC(BigPanel._SupervisePanelIC.Dip1.Value)
    End Sub

    Private Sub BigPanel_TestIC2Clicked() Handles BigPanel.TestIC2Clicked
        Call TestIC(BigPanel._SupervisePanelIC.Dip2.Value)
    End Sub

    Private Sub BigPanel_TestIC3Clicked() Handles BigPanel.TestIC3Clicked
        Call TestIC(BigPanel._SupervisePanelIC.Dip3.Value)
    End Sub

    Private Sub BigPanel_TestIC4Clicked() Handles BigPanel.TestIC4Clicked
        Call TestIC(BigPanel._SupervisePanelIC.Dip4.Value)
    End Sub

    ''' <summary>
    ''' Runs a test tone on one steered-array column and leaves the amp's mute and test state as it
    ''' found it. With no DAE3 column it takes at least 9.25 s: 275 + 100 + 6000 + 8 × 250 + 500 +
    ''' 100 + 275 ms. A DAE3 column adds 8.5 s, for 17.75 s in all. The UI thread is blocked
    ''' throughout.
    ''' </summary>
    Private Sub TestIC(ByVal column As Byte)
        Dim TestFreq As Integer
        Dim TestLevel As Integer
        Dim iconyx As RCData.IIconyx = myAmp
        ' When open-coil results can't be trusted, the user must confirm first. Answering No
        ' leaves before any mute, steering or control state is touched.
        If iconyx.TrustOpenCoil = False Then
            If MsgBox("DALROTO cannot determine the hardware revision of this device or this version does not support driver testing. Continuing will only audibly verify amplifier functionality." & vbCrLf & vbCrLf & "Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        End If
        iconyx.Steering = True
        ' Records whether mute-all was off beforehand, so the end of the test only unmutes an amp
        ' it muted itself.
        Dim doMuteAll As Boolean = Not myAmp.MutesOn(0)
        myAmp.SendMuteAllOn()
        ' Keeps the local mute flag in step with the command just sent.
        myAmp.MutesOn(0) = True
        ' The tone controls and all four column buttons are disabled so the tone settings can't
        ' change and a second test can't start while this one runs.
        BigPanel._SupervisePanelIC.TestToneFrequency.Enabled = False
        BigPanel._SupervisePanelIC.TestToneLevel.Enabled = False
        BigPanel._SupervisePanelIC.TestIC1Button.Enabled = False
        BigPanel._SupervisePanelIC.TestIC2Button.Enabled = False
        BigPanel._SupervisePanelIC.TestIC3Button.Enabled = False
        BigPanel._SupervisePanelIC.TestIC4Button.Enabled = False
        BigPanel.Cursor = Cursors.WaitCursor
        TestFreq = BigPanel._SupervisePanelIC.TestToneFrequency.Value
        TestLevel = BigPanel._SupervisePanelIC.TestToneLevel.Value
        Wait(275)
        ' The Low and High presets replace both frequency and level. Low is 200 Hz at -40, or -36
        ' on ICR and IC16/8R. High is 3000 Hz at -45. Each preset also arms its own channel group
        ' for the column. With neither checked, the two control values are used.
        If BigPanel._SupervisePanelIC.TestToneLow.Checked Then
            TestFreq = 200
            TestLevel = -40
            If myAmp.AmpModel = "ICR" Or myAmp.AmpModel = "IC16/8R" Then TestLevel = -36
            iconyx.EnableTestLowChannels(column)
        ElseIf BigPanel._SupervisePanelIC.TestToneHigh.Checked Then
            TestFreq = 3000
            TestLevel = -45
            iconyx.EnableTestHighChannels(column)
        End If
        ' A visible level control always overrides the preset level, but the preset frequency is
        ' kept. For example, Low with the control at -30 gives 200 Hz at -30.
        If BigPanel._SupervisePanelIC.TestToneLevel.Visible Then
            TestLevel = BigPanel._SupervisePanelIC.TestToneLevel.Value
        End If
        Wait(100)
        iconyx.StartICTestTone(column, TestFreq, TestLevel)
        Wait(6000)
        ' DAE3 columns get 8.5 s more on top of the 6 s before polling starts.
        If iconyx.IsDAE3(column) Then Wait(8500)
        ' Polls eight times at 250 ms intervals while the tone is still playing, so results are
        ' read with the tone on.
        For m As Integer = 1 To 8
            Wait(250)
            Dim serialAmp As RCData.CIconyx = TryCast(myAmp, RCData.CIconyx)
            ' For a serial amp, each pass signals its AutoResetEvent. That releases one waiting
            ' thread before CheckSerial runs.
            If serialAmp IsNot Nothing Then serialAmp.AutoResetEvent.Set()
            myAmp.CheckSerial()
        Next
        Wait(500)
        ' The tone is stopped before mute-all is released, so the tone is never heard unmuted on
        ' release.
        iconyx.StopICTestTone(column)
        Wait(100)
        If doMuteAll = True Then
            myAmp.SendMuteAllOff()
        End If
        Wait(275)
        BigPanel.Cursor = Cursors.Default

        BigPanel._SupervisePanelIC.TestToneFrequency.Enabled = True
        BigPanel._SupervisePanelIC.TestToneLevel.Enabled = True
        BigPanel._SupervisePanelIC.TestIC1Button.Enabled = True
        BigPanel._SupervisePanelIC.TestIC2Button.Enabled = True
        BigPanel._SupervisePanelIC.TestIC3Button.Enabled = True
        BigPanel._SupervisePanelIC.TestIC4Button.Enabled = True

    End Sub

    Private Sub AllPassTotalChanged(ByVal TotalAPs As Integer) Handles BigPanel.AllPass_TotalChanged
        ' The router selection is one above the all-pass count: 0 all-passes selects 1, and 3
        ' selects 4.
        myAmp.AllPassSelect.OutSelect(1) = TotalAPs + 1
        myAmp.AllPassSelect.WriteRouter()
    End Sub

    Private Sub AllPassFreqChanged(ByVal APNum As Integer, ByVal NewFreq As Integer) Handles BigPanel.AllPass_FreqChanged
        ' Filter numbers from the panel are 1-based and the arrays are 0-based, so APNum 1 is
        ' element 0.
        myAmp.AllPassFilters(APNum - 1).Frequency = NewFreq
        myAmp.AllPassFilters(APNum - 1).WriteValues()
    End Sub

    Private Sub AllPassQChanged(ByVal APNum As Integer, ByVal NewQ As Double) Handles BigPanel.AllPass_QChanged
        myAmp.AllPassFilters(APNum - 1).Q = NewQ
        myAmp.AllPassFilters(APNum - 1).WriteValues()

    End Sub

    Private Sub LFEQBandwidth_Changed(ByVal eqNum As Integer, ByVal NewBndw As Double) Handles BigPanel.LFEQBandwidthChanged
        ' eqNum is 1-based; eqNum 1 writes LFEqualizer(0).
        myAmp.LFEqualizer(eqNum - 1).Bandwidth = NewBndw
        myAmp.LFEqualizer(eqNum - 1).WriteBandwidth()
    End Sub

    Private Sub LFEQFrequency_Changed(ByVal eqNum As Integer, ByVal NewFreq As Integer) Handles BigPanel.LFEQFrequencyChanged
        myAmp.LFEqualizer(eqNum - 1).Frequency = NewFreq
        myAmp.LFEqualizer(eqNum - 1).WriteFrequency()
    End Sub

    Private Sub LFEQGain_Changed(ByVal eqNum As Integer, ByVal NewGain As Double) Handles BigPanel.LFEQGainChanged
        myAmp.LFEqualizer(eqNum - 1).Gain = NewGain
        ' Changing a band's gain also clears its bypass flag before the write. Both are set before
        ' WriteGain is called.
        myAmp.LFEqualizer(eqNum - 1).Bypass = False
        myAmp.LFEqualizer(eqNum - 1).WriteGain()
    End Sub

    Private Sub LFHighPassBypass_Clicked(ByVal BypassOn As Boolean) Handles BigPanel.LFHighPassBypassClicked
        ' Each filter handler sets one property and then sends the whole filter with WriteFilter,
        ' so the other settings already held are sent again too.
        myAmp.LFHighPass.Bypass = BypassOn
        myAmp.LFHighPass.WriteFilter()
    End Sub

    Private Sub LFHighPassFreq_Changed(ByVal NewFreq As Integer) Handles BigPanel.LFHighPassFreqChanged
        myAmp.LFHighPass.Frequency = NewFreq
        myAmp.LFHighPass.WriteFilter()
    End Sub

    Private Sub LFHighPassSlope_Changed(ByVal NewSlope As Integer) Handles BigPanel.LFHighPassSlopeChanged
        myAmp.LFHighPass.Slope = NewSlope
        myAmp.LFHighPass.WriteFilter()
    End Sub

    Private Sub LFHighPassType_Changed(ByVal NewType As String) Handles BigPanel.LFHighPassTypeChanged
        myAmp.LFHighPass.Type = NewType
        myAmp.LFHighPass.WriteFilter()
    End Sub

    Private Sub LFLowPassBypass_Clicked(ByVal BypassOn As Boolean) Handles BigPanel.LFLowPassBypassClicked
        myAmp.LFLowPass.Bypass = BypassOn
        myAmp.LFLowPass.WriteFilter()
    End Sub

    Private Sub LFLowPassFreq_Changed(ByVal NewFreq As Integer) Handles BigPanel.LFLowPassFreqChanged
        myAmp.LFLowPass.Frequency = NewFreq
        myAmp.LFLowPass.WriteFilter()
    End Sub

    Private Sub LFLowPassSlope_Changed(ByVal NewSlope As Integer) Handles BigPanel.LFLowPassSlopeChanged
        myAmp.LFLowPass.Slope = NewSlope
        myAmp.LFLowPass.WriteFilter()
    End Sub

    Private Sub LFLowPassType_Changed(ByVal NewType As String) Handles BigPanel.LFLowPassTypeChanged
        myAmp.LFLowPass.Type = NewType
        myAmp.LFLowPass.WriteFilter()
    End Sub

    Private Sub LFGain_Changed(ByVal NewGain As Double) Handles BigPanel.LFGainChanged
        ' Gain value and polarity share WriteGain, so either change sends both.
        myAmp.LFGain.Value = NewGain
        myAmp.LFGain.WriteGain()
    End Sub

    Private Sub LFGainPolarityInvert(ByVal Inverted As Boolean) Handles BigPanel.LFGainInvert
        myAmp.LFGain.PolarityInverted = Inverted
        myAmp.LFGain.WriteGain()
    End Sub

    Private Sub LFDelay_Changed(ByVal NewDelay As Double) Handles BigPanel.LFDelayChanged
        myAmp.LFDelay.Value = NewDelay
        myAmp.LFDelay.WriteDelay()
    End Sub

    Private Sub MFEQBandwidth_Changed(ByVal eqNum As Integer, ByVal NewBndw As Double) Handles BigPanel.MFEQBandwidthChanged
        myAmp.MFEqualizer(eqNum - 1).Bandwidth = NewBndw
        myAmp.MFEqualizer(eqNum - 1).WriteBandwidth()
    End Sub

    Private Sub MFEQFrequency_Changed(ByVal eqNum As Integer, ByVal NewFreq As Integer) Handles BigPanel.MFEQFrequencyChanged
        myAmp.MFEqualizer(eqNum - 1).Frequency = NewFreq
        myAmp.MFEqualizer(eqNum - 1).WriteFrequency()
    End Sub

    Private Sub MFEQGain_Changed(ByVal eqNum As Integer, ByVal NewGain As Double) Handles BigPanel.MFEQGainChanged
        myAmp.MFEqualizer(eqNum - 1).Gain = NewGain
        myAmp.MFEqualizer(eqNum - 1).Bypass = False
        myAmp.MFEqualizer(eqNum - 1).WriteGain()
    End Sub

    Private Sub MFHighPassBypass_Clicked(ByVal BypassOn As Boolean) Handles BigPanel.MFHighPassBypassClicked
        myAmp.MFHighPass.Bypass = BypassOn
        myAmp.MFHighPass.WriteFilter()
    End Sub

    Private Sub MFHighPassFreq_Changed(ByVal NewFreq As Integer) Handles BigPanel.MFHighPassFreqChanged
        myAmp.MFHighPass.Frequency = NewFreq
        myAmp.MFHighPass.WriteFilter()
    End Sub

    Private Sub MFHighPassSlope_Changed(ByVal NewSlope As Integer) Handles BigPanel.MFHighPassSlopeChanged
        myAmp.MFHighPass.Slope = NewSlope
        myAmp.MFHighPass.WriteFilter()
    End Sub

    Private Sub MFHighPassType_Changed(ByVal NewType As String) Handles BigPanel.MFHighPassTypeChanged
        myAmp.MFHighPass.Type = NewType
        myAmp.MFHighPass.WriteFilter()
    End Sub

    Private Sub MFLowPassBypass_Clicked(ByVal BypassOn As Boolean) Handles BigPanel.MFLowPassBypassClicked
        myAmp.MFLowPass.Bypass = BypassOn
        myAmp.MFLowPass.WriteFilter()
    End Sub

    Private Sub MFLowPassFreq_Changed(ByVal NewFreq As Integer) Handles BigPanel.MFLowPassFreqChanged
        myAmp.MFLowPass.Frequency = NewFreq
        myAmp.MFLowPass.WriteFilter()
    End Sub

    Private Sub MFLowPassSlope_Changed(ByVal NewSlope As Integer) Handles BigPanel.MFLowPassSlopeChanged
        myAmp.MFLowPass.Slope = NewSlope
        myAmp.MFLowPass.WriteFilter()
    End Sub

    Private Sub MFLowPassType_Changed(ByVal NewType As String) Handles BigPanel.MFLowPassTypeChanged
        myAmp.MFLowPass.Type = NewType
        myAmp.MFLowPass.WriteFilter()
    End Sub

    Private Sub MFGain_Changed(ByVal NewGain As Double) Handles BigPanel.MFGainChanged
        myAmp.MFGain.Value = NewGain
        myAmp.MFGain.WriteGain()
    End Sub

    Private Sub MFGainPolarityInvert(ByVal Inverted As Boolean) Handles BigPanel.MFGainInvert
        myAmp.MFGain.PolarityInverted = Inverted
        myAmp.MFGain.WriteGain()
    End Sub

    Private Sub MFDelay_Changed(ByVal NewDelay As Double) Handles BigPanel.MFDelayChanged
        myAmp.MFDelay.Value = NewDelay
        myAmp.MFDelay.WriteDelay()
    End Sub

    Private Sub HFEQBandwidth_Changed(ByVal eqNum As Integer, ByVal NewBndw As Double) Handles BigPanel.HFEQBandwidthChanged
        myAmp.HFEqualizer(eqNum - 1).Bandwidth = NewBndw
        myAmp.HFEqualizer(eqNum - 1).WriteBandwidth()
    End Sub

    Private Sub HFEQFrequency_Changed(ByVal eqNum As Integer, ByVal NewFreq As Integer) Handles BigPanel.HFEQFrequencyChanged
        myAmp.HFEqualizer(eqNum - 1).Frequency = NewFreq
        myAmp.HFEqualizer(eqNum - 1).WriteFrequency()
    End Sub

    Private Sub HFEQGain_Changed(ByVal eqNum As Integer, ByVal NewGain As Double) Handles BigPanel.HFEQGainChanged
        myAmp.HFEqualizer(eqNum - 1).Gain = NewGain
        myAmp.HFEqualizer(eqNum - 1).Bypass = False
        myAmp.HFEqualizer(eqNum - 1).WriteGain()
    End Sub

    Private Sub HFHighPassBypass_Clicked(ByVal BypassOn As Boolean) Handles BigPanel.HFHighPassBypassClicked
        myAmp.HFHighPass.Bypass = BypassOn
        myAmp.HFHighPass.WriteFilter()
    End Sub

    Private Sub HFHighPassFreq_Changed(ByVal NewFreq As Integer) Handles BigPanel.HFHighPassFreqChanged
        myAmp.HFHighPass.Frequency = NewFreq
        myAmp.HFHighPass.WriteFilter()
    End Sub

    Private Sub HFHighPassSlope_Changed(ByVal NewSlope As Integer) Handles BigPanel.HFHighPassSlopeChanged
        myAmp.HFHighPass.Slope = NewSlope
        myAmp.HFHighPass.WriteFilter()
    End Sub

    Private Sub HFHighPassType_Changed(ByVal NewType As String) Handles BigPanel.HFHighPassTypeChanged
        myAmp.HFHighPass.Type = NewType
        myAmp.HFHighPass.WriteFilter()
    End Sub

    Private Sub HFGain_Changed(ByVal NewGain As Double) Handles BigPanel.HFGainChanged
        myAmp.HFGain.Value = NewGain
        myAmp.HFGain.WriteGain()
    End Sub

    Private Sub HFGainPolarityInvert(ByVal Inverted As Boolean) Handles BigPanel.HFGainInvert
        myAmp.HFGain.PolarityInverted = Inverted
        myAmp.HFGain.WriteGain()
    End Sub

    Private Sub HFDelay_Changed(ByVal NewDelay As Double) Handles BigPanel.HFDelayChanged
        myAmp.HFDelay.Value = NewDelay
        myAmp.HFDelay.WriteDelay()
    End Sub

    Private Function LimiterWattsToDB(ByVal LimPower As Double, ByVal channelNum As Integer) As Double
        ' With no amp attached, -100 is returned in place of a level.
        If Not myAmp Is Nothing Then
            ' Converts a power limit to a level relative to Kv: the voltage is sqrt(P × R), then
            ' 20·log10(V / Kv). For example, 100 W into 8 Ω gives 28.28 V; with Kv = 20 the result
            ' is 20·log10(1.414) ≈ 3.01 dB. A power of 0 gives negative infinity, because
            ' Math.Log10(0) does.
            Return 20 * Math.Log10(Math.Sqrt(LimPower * myAmp.NominalResistance(channelNum)) / myAmp.Kv(channelNum))
        Else : Return -100
        End If
    End Function

    Private Sub LFExcursion_BandwidthChanged(ByVal NewBndw As Double) Handles BigPanel.LFExcursionBandwidthChanged
        myAmp.LFExcursion.Bandwidth = NewBndw
        myAmp.LFExcursion.WriteBandwidth()
    End Sub

    Private Sub LFExcursion_FrequencyChanged(ByVal NewFreq As Integer) Handles BigPanel.LFExcursionFrequencyChanged
        myAmp.LFExcursion.Frequency = NewFreq
        myAmp.LFExcursion.WriteFrequency()
    End Sub

    Private Sub LFExcursion_GainChanged(ByVal NewGain As Double) Handles BigPanel.LFExcursionGainChanged
        myAmp.LFExcursion.Gain = NewGain
        myAmp.LFExcursion.WriteGain()
    End Sub

    Private Sub LFThermal_LimitChanged(ByVal NewLimit As Double) Handles BigPanel.LFThermalLimitChanged
        LFThermal_SetNewThreshold()
    End Sub

    Private Sub LFThermal_SetNewThreshold() Handles BigPanel.LFThermalSetNewLimit
        ' The threshold is read from the panel control rather than from NewLimit. That lets the
        ' LimitChanged and SetNewLimit events share this code.
        myAmp.LFThermal.Threshold = BigPanel._EngineeringPanel.LFThermalLimit.Value
        myAmp.LFThermal.WriteThresh()
        ' The threshold is read back after writing, so the text shows the value the amp now holds
        ' rather than the value requested.
        myAmp.LFThermal.ReadThresh()
        BigPanel._EngineeringPanel.LFThermalCurrentThreshold.Text = myAmp.LFThermal.Threshold
    End Sub

    Private Sub LFThermal_RatioChanged(ByVal NewRatio As Integer) Handles BigPanel.LFThermalRatioChanged
        myAmp.LFThermal.Ratio = NewRatio
        myAmp.LFThermal.WriteRatio()
    End Sub

    Private Sub LFThermal_AttackTimeChanged(ByVal NewAttack As Double) Handles BigPanel.LFThermalAttackTimeChanged
        myAmp.LFThermal.AttackTime = NewAttack
        myAmp.LFThermal.WriteAttack()
    End Sub

    Private Sub LFThermal_ReleaseTimeChanged(ByVal NewRelease As Double) Handles BigPanel.LFThermalReleaseTimeChanged
        myAmp.LFThermal.ReleaseTime = NewRelease
        myAmp.LFThermal.WriteRelease()
    End Sub

    Private Sub LFThermal_SoftKneeChanged(ByVal NewKnee As Double) Handles BigPanel.LFThermalSoftKneeChanged
        myAmp.LFThermal.SoftKnee = NewKnee
        myAmp.LFThermal.WriteSoft()
    End Sub

    Private Sub LFThermal_BypassChanged(ByVal Bypass As Boolean) Handles BigPanel.LFThermalBypassChanged
        myAmp.LFThermal.Bypass = Bypass
        myAmp.LFThermal.WriteBypass()
    End Sub

    Private Sub LFPeak_BypassChanged(ByVal Bypass As Boolean) Handles BigPanel.LFPeakBypassChanged
        myAmp.LFPeak.Bypass = Bypass
        myAmp.LFPeak.WriteBypass()
    End Sub

    Private Sub LFPeak_LimitChanged(ByVal NewLimit As Double) Handles BigPanel.LFPeakLimitChanged
        LFPeak_SetNewThreshold()
    End Sub

    Private Sub LFPeak_SetNewThreshold() Handles BigPanel.LFPeakSetNewLimit
        myAmp.LFPeak.Threshold = BigPanel._EngineeringPanel.LFPeakLimit.Value
        myAmp.LFPeak.WriteThresh()
        myAmp.LFPeak.ReadThresh()
        BigPanel._EngineeringPanel.LFPeakCurrentThreshold.Text = myAmp.LFPeak.Threshold
    End Sub

    Private Sub LFPeak_RatioChanged(ByVal NewRatio As Integer) Handles BigPanel.LFPeakRatioChanged
        myAmp.LFPeak.Ratio = NewRatio
        myAmp.LFPeak.WriteRatio()
    End Sub

    Private Sub LFPeak_AttackTimeChanged(ByVal NewAttack As Double) Handles BigPanel.LFPeakAttackTimeChanged
        myAmp.LFPeak.AttackTime = NewAttack
        myAmp.LFPeak.WriteAttack()
    End Sub

    Private Sub LFPeak_ReleaseTimeChanged(ByVal NewRelease As Double) Handles BigPanel.LFPeakReleaseTimeChanged
        myAmp.LFPeak.ReleaseTime = NewRelease
        myAmp.LFPeak.WriteRelease()
    End Sub

    Private Sub LFPeak_SoftKneeChanged(ByVal NewKnee As Double) Handles BigPanel.LFPeakSoftKneeChanged
        myAmp.LFPeak.SoftKnee = NewKnee
        myAmp.LFPeak.WriteSoft()
    End Sub

    Private Sub LFLimterLowPassTypeChanged(ByVal NewType As String) Handles BigPanel.LFLimiterLowPassTypeChanged
        ' These limiter filter handlers need myAmp to be a CIconyxv220; CType throws
        ' InvalidCastException for any other type. WriteAllValues sends every field of the filter
        ' after each single change.
        CType(myAmp, RCData.CIconyxv220).LFLimitLowPass.Type = NewType
        CType(myAmp, RCData.CIconyxv220).LFLimitLowPass.WriteAllValues()
    End Sub

    Private Sub LFLimterLowPassSlopeChanged(ByVal NewSlope As Integer) Handles BigPanel.LFLimiterLowPassSlopeChanged
        CType(myAmp, RCData.CIconyxv220).LFLimitLowPass.Slope = NewSlope
        CType(myAmp, RCData.CIconyxv220).LFLimitLowPass.WriteAllValues()
    End Sub

    Private Sub LFLimterLowPassFreqChanged(ByVal NewFreq As Integer) Handles BigPanel.LFLimiterLowPassFrequencyChanged
        CType(myAmp, RCData.CIconyxv220).LFLimitLowPass.Frequency = NewFreq
        CType(myAmp, RCData.CIconyxv220).LFLimitLowPass.WriteAllValues()
    End Sub

    ''' <summary>
    ''' This Boolean overload carries no Handles clause, so no panel event reaches it.
    ''' </summary>
    Private Sub LFLimterLowPassSlopeChanged(ByVal NewBypass As Boolean)
        CType(myAmp, RCData.CIconyxv220).LFLimitLowPass.Bypass = NewBypass
        CType(myAmp, RCData.CIconyxv220).LFLimitLowPass.WriteAllValues()
    End Sub

    Private Sub MFExcursion_BandwidthChanged(ByVal NewBndw As Double) Handles BigPanel.MFExcursionBandwidthChanged
        myAmp.MFExcursion.Bandwidth = NewBndw
        myAmp.MFExcursion.WriteBandwidth()
        ' On CIconyxv250 the MF excursion settings are copied to HF as well, keeping both bands
        ' the same.
        If TypeOf myAmp Is RCData.CIconyxv250 Then HFExcursion_BandwidthChanged(NewBndw)
    End Sub

    Private Sub MFExcursion_FrequencyChanged(ByVal NewFreq As Integer) Handles BigPanel.MFExcursionFrequencyChanged
        myAmp.MFExcursion.Frequency = NewFreq
        myAmp.MFExcursion.WriteFrequency()
        ' Same MF-to-HF mirroring on CIconyxv250 as for bandwidth.
        If TypeOf myAmp Is RCData.CIconyxv250 Then HFExcursion_FrequencyChanged(NewFreq)
    End Sub

    Private Sub MFExcursion_GainChanged(ByVal NewGain As Double) Handles BigPanel.MFExcursionGainChanged
        myAmp.MFExcursion.Gain = NewGain
        myAmp.MFExcursion.WriteGain()
        ' Same MF-to-HF mirroring on CIconyxv250 as for bandwidth.
        If TypeOf myAmp Is RCData.CIconyxv250 Then HFExcursion_GainChanged(NewGain)
    End Sub

    Private Sub MFThermal_BypassChanged(ByVal Bypass As Boolean) Handles BigPanel.MFThermalBypassChanged
        myAmp.MFThermal.Bypass = Bypass
        myAmp.MFThermal.WriteBypass()
    End Sub

    Private Sub MFThermal_LimitChanged(ByVal NewLimit As Double) Handles BigPanel.MFThermalLimitChanged
        MFThermal_SetNewThreshold()
    End Sub

    Private Sub MFThermal_SetNewThreshold() Handles BigPanel.MFThermalSetNewLimit
        ' Same pattern as the LF thermal threshold: the value comes from the panel control, then
        ' is written and read back.
        myAmp.MFThermal.Threshold = BigPanel._EngineeringPanel.MFThermalLimit.Value
        myAmp.MFThermal.WriteThresh()
        myAmp.MFThermal.ReadThresh()
        BigPanel._EngineeringPanel.MFThermalCurrentThreshold.Text = myAmp.MFThermal.Threshold
    End Sub

    Private Sub MFThermal_RatioChanged(ByVal NewRatio As Integer) Handles BigPanel.MFThermalRatioChanged
        myAmp.MFThermal.Ratio = NewRatio
        myAmp.MFThermal.WriteRatio()
    End Sub

    Private Sub MFThermal_AttackTimeChanged(ByVal NewAttack As Double) Handles BigPanel.MFThermalAttackTimeChanged
        myAmp.MFThermal.AttackTime = NewAttack
        myAmp.MFThermal.WriteAttack()
    End Sub

    Private Sub MFThermal_ReleaseTimeChanged(ByVal NewRelease As Double) Handles BigPanel.MFThermalReleaseTimeChanged
        myAmp.MFThermal.ReleaseTime = NewRelease
        myAmp.MFThermal.WriteRelease()
    End Sub

    Private Sub MFThermal_SoftKneeChanged(ByVal NewKnee As Double) Handles BigPanel.MFThermalSoftKneeChanged
        myAmp.MFThermal.SoftKnee = NewKnee
        myAmp.MFThermal.WriteSoft()
    End Sub

    Private Sub MFPeak_BypassChanged(ByVal Bypass As Boolean) Handles BigPanel.MFPeakBypassChanged
        myAmp.MFPeak.Bypass = Bypass
        myAmp.MFPeak.WriteBypass()
    End Sub

    Private Sub MFPeak_LimitChanged(ByVal NewLimit As Double) Handles BigPanel.MFPeakLimitChanged
        MFPeak_SetNewThreshold()
    End Sub

    Private Sub MFPeak_SetNewThreshold() Handles BigPanel.MFPeakSetNewLimit
        ' The value comes from the panel control and is read back after the write, as for the LF
        ' peak threshold.
        myAmp.MFPeak.Threshold = BigPanel._EngineeringPanel.MFPeakLimit.Value
        myAmp.MFPeak.WriteThresh()
        myAmp.MFPeak.ReadThresh()
        BigPanel._EngineeringPanel.MFPeakCurrentThreshold.Text = myAmp.MFPeak.Threshold
    End Sub

    Private Sub MFPeak_RatioChanged(ByVal NewRatio As Integer) Handles BigPanel.MFPeakRatioChanged
        myAmp.MFPeak.Ratio = NewRatio
        myAmp.MFPeak.WriteRatio()
    End Sub

    Private Sub MFPeak_AttackTimeChanged(ByVal NewAttack As Double) Handles BigPanel.MFPeakAttackTimeChanged
        myAmp.MFPeak.AttackTime = NewAttack
        myAmp.MFPeak.WriteAttack()
    End Sub

    Private Sub MFPeak_ReleaseTimeChanged(ByVal NewRelease As Double) Handles BigPanel.MFPeakReleaseTimeChanged
        myAmp.MFPeak.ReleaseTime = NewRelease
        myAmp.MFPeak.WriteRelease()
    End Sub

    Private Sub MFPeak_SoftKneeChanged(ByVal NewKnee As Double) Handles BigPanel.MFPeakSoftKneeChanged
        myAmp.MFPeak.SoftKnee = NewKnee
        myAmp.MFPeak.WriteSoft()
    End Sub

    Private Sub MFLimterHighPassTypeChanged(ByVal NewType As String) Handles BigPanel.MFLimiterHighPassTypeChanged
        ' Cast to CIconyxv220 as in the LF limiter low-pass handlers; any other amp type throws.
        CType(myAmp, RCData.CIconyxv220).MFLimitHighPass.Type = NewType
        CType(myAmp, RCData.CIconyxv220).MFLimitHighPass.WriteAllValues()
    End Sub

    Private Sub MFLimterHighPassSlopeChanged(ByVal NewSlope As Integer) Handles BigPanel.MFLimiterHighPassSlopeChanged
        CType(myAmp, RCData.CIconyxv220).MFLimitHighPass.Slope = NewSlope
        CType(myAmp, RCData.CIconyxv220).MFLimitHighPass.WriteAllValues()
    End Sub

    Private Sub MFLimterHighPassFreqChanged(ByVal NewFreq As Integer) Handles BigPanel.MFLimiterHighPassFrequencyChanged
        CType(myAmp, RCData.CIconyxv220).MFLimitHighPass.Frequency = NewFreq
        CType(myAmp, RCData.CIconyxv220).MFLimitHighPass.WriteAllValues()
    End Sub

    ''' <summary>
    ''' Like the LF overload above, this has no Handles clause.
    ''' </summary>
    Private Sub MFLimterHighPassSlopeChanged(ByVal NewBypass As Boolean)
        CType(myAmp, RCData.CIconyxv220).MFLimitHighPass.Bypass = NewBypass
        CType(myAmp, RCData.CIconyxv220).MFLimitHighPass.WriteAllValues()
    End Sub

    Private Sub HFExcursion_BandwidthChanged(ByVal NewBndw As Double) Handles BigPanel.HFExcursionBandwidthChanged
        myAmp.HFExcursion.Bandwidth = NewBndw
        myAmp.HFExcursion.WriteBandwidth()
    End Sub

    Private Sub HFExcursion_FrequencyChanged(ByVal NewFreq As Integer) Handles BigPanel.HFExcursionFrequencyChanged
        myAmp.HFExcursion.Frequency = NewFreq
        myAmp.HFExcursion.WriteFrequency()
    End Sub

    Private Sub HFExcursion_GainChanged(ByVal NewGain As Double) Handles BigPanel.HFExcursionGainChanged
        myAmp.HFExcursion.Gain = NewGain
        myAmp.HFExcursion.WriteGain()
    End Sub

    Private Sub HFThermal_BypassChanged(ByVal Bypass As Boolean) Handles BigPanel.HFThermalBypassChanged
        myAmp.HFThermal.Bypass = Bypass
        myAmp.HFThermal.WriteBypass()
    End Sub

    Private Sub HFThermal_LimitChanged(ByVal NewLimit As Double) Handles BigPanel.HFThermalLimitChanged
        HFThermal_SetNewThreshold()
    End Sub

    Private Sub HFThermal_SetNewThreshold() Handles BigPanel.HFThermalSetNewLimit
        ' The value comes from the panel control, is written, then read back for display.
        myAmp.HFThermal.Threshold = BigPanel._EngineeringPanel.HFThermalLimit.Value
        myAmp.HFThermal.WriteThresh()
        myAmp.HFThermal.ReadThresh()
        BigPanel._EngineeringPanel.HFThermalCurrentThreshold.Text = myAmp.HFThermal.Threshold
    End Sub

    Private Sub HFThermal_RatioChanged(ByVal NewRatio As Integer) Handles BigPanel.HFThermalRatioChanged
        myAmp.HFThermal.Ratio = NewRatio
        myAmp.HFThermal.WriteRatio()
    End Sub

    Private Sub HFThermal_AttackTimeChanged(ByVal NewAttack As Double) Handles BigPanel.HFThermalAttackTimeChanged
        myAmp.HFThermal.AttackTime = NewAttack
        myAmp.HFThermal.WriteAttack()
    End Sub

    Private Sub HFThermal_ReleaseTimeChanged(ByVal NewRelease As Double) Handles BigPanel.HFThermalReleaseTimeChanged
        myAmp.HFThermal.ReleaseTime = NewRelease
        myAmp.HFThermal.WriteRelease()
    End Sub

    Private Sub HFThermal_SoftKneeChanged(ByVal NewKnee As Double) Handles BigPanel.HFThermalSoftKneeChanged
        myAmp.HFThermal.SoftKnee = NewKnee
        myAmp.HFThermal.WriteSoft()
    End Sub

    Private Sub HFPeak_BypassChanged(ByVal Bypass As Boolean) Handles BigPanel.HFPeakBypassChanged
        myAmp.HFPeak.Bypass = Bypass
        myAmp.HFPeak.WriteBypass()
    End Sub

    Private Sub HFPeak_LimitChanged(ByVal NewLimit As Double) Handles BigPanel.HFPeakLimitChanged
        HFPeak_SetNewThreshold()
    End Sub

End Class

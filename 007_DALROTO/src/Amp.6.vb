Partial Public Class Amp
    Inherits SystemGroupItem

#Region "controls events"
    Private Sub CNOut2_Changed(ByVal NewOutput As Integer) Handles BigPanel.CNOut2Changed
        ' For Iconyx amplifiers whose DSP version, parsed from the characters at index 1 to 4, is
        ' 2 or higher, output selections 1 and 2 are swapped before being written. Any other
        ' selection passes through unchanged.
        If TypeOf myAmp Is RCData.IIconyx AndAlso ParseDouble(myAmp.DSPversion.Substring(1, 4)) >= 2 Then
            If NewOutput = 2 Then
                NewOutput = 1
            ElseIf NewOutput = 1 Then
                NewOutput = 2
            End If
        End If
        myAmp.CNOutputSelect.OutSelect(2) = NewOutput
        myAmp.CNOutputSelect.WriteRouter()
    End Sub
    Private Sub PadClicked(ByVal PadOn As Boolean) Handles BigPanel.PadButtonClick
        If Not myAmp.PowerOn Then Exit Sub
        ' An empty first MAC address means no device is attached, so the setting is flipped
        ' locally and the UI updated directly.
        If myAmp.MACAddress(0) = "" Then
            myAmp.InputPadOn = Not (myAmp.InputPadOn)
            PadChanged(myAmp.InputPadOn)
        Else
            myAmp.SendTogglePad()
            If BigPanel.Visible And BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabIO) Then
                ' The button stays disabled until PadChanged runs, and PadChanged re-enables it
                ' only while the IO tab is showing.
                BigPanel._ConnectPanel.PadButton.Enabled = False
                ' UnsafeQueueUserWorkItem does not carry the caller's execution context to the
                ' worker.
                System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf CheckPadConfirm, Nothing)
            End If
        End If
    End Sub
    Private Sub PadChanged(ByVal isOn As Boolean) Handles myAmp.PadSwitch
        ' PadSwitch can be raised off the UI thread, so the call is marshalled before controls are
        ' touched.
        If Me.InvokeRequired Then
            Me.Invoke(New BooleanStatusChangedDelegate(AddressOf PadChanged), isOn)
        Else
            If BigPanel.Visible And BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabIO) Then
                BigPanel._ConnectPanel.PadButton.Enabled = True
                If isOn Then
                    BigPanel._ConnectPanel.PadButton.BackgroundImage = My.Resources.volts_watts_on
                    BigPanel._ConnectPanel.PadButton.ForeColor = Color.Lime
                Else
                    BigPanel._ConnectPanel.PadButton.BackgroundImage = My.Resources.volts_watts_off1
                    BigPanel._ConnectPanel.PadButton.ForeColor = Color.White
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves input selection from both the routing panel and the big panel.
    ''' </summary>
    Private Sub NewCNIOConnectionRx(ByVal InNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer) Handles RoutingPanel.NewCalrilixInputSelect, BigPanel.NewCNIOConnectionRx
        myAmp.RxBundles.SetIOAssignment(InNum, RxNum, ChNum)
    End Sub
    Private Sub NewCNIOConnectionTx(ByVal InNum As Integer, ByVal TxNum As Integer, ByVal ChNum As Integer) Handles BigPanel.NewCNIOConnectionTx
        myAmp.TxBundles.SetIOAssignment(InNum, TxNum, ChNum)
    End Sub

#Region "update meters"
    Private Sub UpdateInputMeter() Handles myAmp.InputMeterDataReady
        ' Any exception during a meter update is discarded, so later updates still run.
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf UpdateInputMeter))
            Else
                If Not myAmp.PowerOn Then Exit Sub
                Me.SetMeter(CType(myAmp.InputMeters, RCData.CMeters), 0, BigPanel.InputMeter)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub UpdateOutputMeter() Handles myAmp.OutputMeterDataReady
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf UpdateOutputMeter))
            Else
                ' Only Iconyx amplifiers show the output meter on LowMeter. Other models use that
                ' meter for volts or watts feedback.
                If TypeOf myAmp Is RCData.IIconyx And myAmp.PowerOn Then
                    Me.SetMeter(CType(myAmp.OutputMeters, RCData.CMeters), 0, BigPanel.LowMeter)
                    ' At most 10 output readings are logged per panel instance. The counter is
                    ' shared with UpdateMeters.
                    If Me.logOutput < 10 Then
                        Log("Amp '" & CType(Me.myAmp, RCData.IAdjustable).Name & "' (" & Me.myAmp.MACAddress(0) & ") Output: " & Me.myAmp.OutputMeters.RMSValues(0).ToString & "dB")
                        Me.logOutput += 1
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub UpdateFeedbackMeters() Handles myAmp.FeedbackMeterDataReady
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf UpdateFeedbackMeters))
            Else
                If Not myAmp.PowerOn Then Exit Sub
                If Me._VoltsOn Then
                    SetMeterVolts()
                Else
                    SetMeterWatts()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub UpdateMeters() Handles myAmp.MeterDataReady
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf UpdateMeters))
            Else
                Me.SetMeter(CType(myAmp.InputMeters, RCData.CMeters), 0, BigPanel.InputMeter)
                ' On Iconyx, LowMeter carries the output level. Other models fill the low, mid and
                ' high meters from the volt or watt feedback.
                If TypeOf myAmp Is RCData.IIconyx Then
                    Me.SetMeter(CType(myAmp.OutputMeters, RCData.CMeters), 0, BigPanel.LowMeter)

                    If Me.logOutput < 10 Then
                        Log("Amp '" & CType(Me.myAmp, RCData.IAdjustable).Name & "' (" & Me.myAmp.MACAddress(0) & ") Output: " & Me.myAmp.OutputMeters.RMSValues(0).ToString & "dB")
                        Me.logOutput += 1
                    End If
                Else
                    If Me._VoltsOn Then
                        SetMeterVolts()
                    Else
                        SetMeterWatts()
                    End If
                End If
                Me.UpdateLimiterLEDs()
                ' Reduction values are refreshed only while the Filters tab is selected.
                If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabFilters) And Not (BigPanel._ControlPanel Is Nothing) Then Me.SetReductionVals()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetReductionVals() Handles myAmp.CompressorDataReady
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf SetReductionVals))
            Else
                If Equals(BigPanel.TabFilters, BigPanel.MainTabs.SelectedTab) Then
                    ' Region 2 is above, 1 is knee and 0 is below. Any other value clears all
                    ' three buttons.
                    If myAmp.UserCompressor.Region = 2 Then 'above
                        BigPanel._ControlPanel.AbRadioButton.Checked = True
                    ElseIf myAmp.UserCompressor.Region = 1 Then 'knee
                        BigPanel._ControlPanel.KneeRadioButton.Checked = True
                    ElseIf myAmp.UserCompressor.Region = 0 Then
                        BigPanel._ControlPanel.BelowRadioButton.Checked = True
                    Else
                        BigPanel._ControlPanel.AbRadioButton.Checked = False
                        BigPanel._ControlPanel.KneeRadioButton.Checked = False
                        BigPanel._ControlPanel.BelowRadioButton.Checked = False
                    End If

                    BigPanel._ControlPanel.ReductionMeter.Level = myAmp.UserCompressor.Reduction
                    BigPanel._ControlPanel.ReductionMeter.Refresh()
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub
    Private Sub UpdateLimiterLEDs() Handles myAmp.LimiterDataReady
        ' The channel count decides which LED rows apply: MF needs more than 1 channel and HF more
        ' than 2.
        Dim chs As Object = myAmp.Channels
        'LF peaks
        If myAmp.LFPeak.Region = 2 And myAmp.PowerOn And Not (myAmp.MutesOn(0)) Then
            If Not BigPanel.LFPeakPanel.BackColor = Color.Red Then
                BigPanel.LFPeakPanel.BackColor = Color.Red
            End If
        ElseIf myAmp.LFPeak.Region = 1 And myAmp.PowerOn And Not (myAmp.MutesOn(0)) Then
            If Not BigPanel.LFPeakPanel.BackColor = Color.Yellow Then
                BigPanel.LFPeakPanel.BackColor = Color.Yellow
            End If
        Else
            If Not BigPanel.LFPeakPanel.BackColor = Color.Black Then
                BigPanel.LFPeakPanel.BackColor = Color.Black
            End If
        End If
        'LF thermal
        If myAmp.LFThermal.Region = 2 And myAmp.PowerOn And Not (myAmp.MutesOn(0)) Then
            If Not BigPanel.LFThermalPanel.BackColor = Color.Red Then
                BigPanel.LFThermalPanel.BackColor = Color.Red
            End If
        ElseIf myAmp.LFThermal.Region = 1 And myAmp.PowerOn And Not (myAmp.MutesOn(0)) Then
            If Not BigPanel.LFThermalPanel.BackColor = Color.Yellow Then
                BigPanel.LFThermalPanel.BackColor = Color.Yellow
            End If
        Else
            If Not BigPanel.LFThermalPanel.BackColor = Color.Black Then
                BigPanel.LFThermalPanel.BackColor = Color.Black
            End If
        End If

        If chs > 1 Then
            'MF peaks
            If myAmp.MFPeak.Region = 2 And myAmp.PowerOn And Not (myAmp.MutesOn(1)) Then
                If Not BigPanel.MFPeakPanel.BackColor = Color.Red Then
                    BigPanel.MFPeakPanel.BackColor = Color.Red
                End If
            ElseIf myAmp.MFPeak.Region = 1 And myAmp.PowerOn And Not (myAmp.MutesOn(1)) Then
                If Not BigPanel.MFPeakPanel.BackColor = Color.Yellow Then
                    BigPanel.MFPeakPanel.BackColor = Color.Yellow
                End If
            Else
                If Not BigPanel.MFPeakPanel.BackColor = Color.Black Then
                    BigPanel.MFPeakPanel.BackColor = Color.Black
                End If
            End If
            'MF thermal
            If myAmp.MFThermal.Region = 2 And myAmp.PowerOn And Not (myAmp.MutesOn(1)) Then
                If Not BigPanel.MFThermalPanel.BackColor = Color.Red Then
                    BigPanel.MFThermalPanel.BackColor = Color.Red
                End If
            ElseIf myAmp.MFThermal.Region = 1 And myAmp.PowerOn And Not (myAmp.MutesOn(1)) Then
                If Not BigPanel.MFThermalPanel.BackColor = Color.Yellow Then
                    BigPanel.MFThermalPanel.BackColor = Color.Yellow
                End If
            Else
                If Not BigPanel.MFThermalPanel.BackColor = Color.Black Then
                    BigPanel.MFThermalPanel.BackColor = Color.Black
                End If
            End If
        End If

        If chs > 2 Then
            'HF peaks
            If myAmp.HFPeak.Region = 2 And myAmp.PowerOn And Not (myAmp.MutesOn(2)) Then
                If Not BigPanel.HFPeakPanel.BackColor = Color.Red Then
                    BigPanel.HFPeakPanel.BackColor = Color.Red
                End If
            ElseIf myAmp.HFPeak.Region = 1 And myAmp.PowerOn And Not (myAmp.MutesOn(2)) Then
                If Not BigPanel.HFPeakPanel.BackColor = Color.Yellow Then
                    BigPanel.HFPeakPanel.BackColor = Color.Yellow
                End If
            Else
                If Not BigPanel.HFPeakPanel.BackColor = Color.Black Then
                    BigPanel.HFPeakPanel.BackColor = Color.Black
                End If
            End If
            'HF thermal
            If myAmp.HFThermal.Region = 2 And myAmp.PowerOn And Not (myAmp.MutesOn(2)) Then
                If Not BigPanel.HFThermalPanel.BackColor = Color.Red Then
                    BigPanel.HFThermalPanel.BackColor = Color.Red
                End If
            ElseIf myAmp.HFThermal.Region = 1 And myAmp.PowerOn And Not (myAmp.MutesOn(2)) Then
                If Not BigPanel.HFThermalPanel.BackColor = Color.Yellow Then
                    BigPanel.HFThermalPanel.BackColor = Color.Yellow
                End If
            Else
                If Not BigPanel.HFThermalPanel.BackColor = Color.Black Then
                    BigPanel.HFThermalPanel.BackColor = Color.Black
                End If
            End If
        End If
    End Sub
    Private Sub SetMeter(ByRef MeterCollection As RCData.CMeters, ByVal MeterNum As Integer, ByRef MeterToSet As LevelMeter)
        ' Meters read -100 unless the amp is alive, has a MAC address and is powered.
        If myAmp.Alive And Not (myAmp.MACAddress(0) = "") And myAmp.PowerOn Then
            _rms = MeterCollection.RMSValues(MeterNum)
            _peak = MeterCollection.PeakValues(MeterNum)
        Else
            _rms = -100.0
            _peak = -100.0
        End If
        ' The values are handed over in fields so that SetTheMeters can re-invoke itself on the UI
        ' thread without arguments.
        _meterToSet = MeterToSet
        SetTheMeters()
    End Sub
    Private Sub SetTheMeters()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SetTheMeters))
        Else
            ' CInt rounds to the nearest integer; -3.5 becomes -4.
            _meterToSet.Level = CInt(_rms)
            _meterToSet.Peak = CInt(_peak)
            _meterToSet.Refresh()
        End If
    End Sub

    Private Sub SetMeterVolts()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SetMeterVolts))
        Else
            Dim x As Integer
            If myAmp.PowerOn Then
                For x = 0 To myAmp.Channels - 1
                    Select Case x
                        Case 0
                            ' The volt meters are shown relative to each channel's thermal
                            ' threshold, so 0 is at threshold. For example, an RMS of 20 with a
                            ' threshold of 26 shows as -6.
                            BigPanel.LowMeter.Level = CInt(myAmp.VoltMeters.RMSValues(0) - myAmp.LFThermal.Threshold)
                            BigPanel.LowMeter.Peak = CInt(myAmp.VoltMeters.PeakValues(0) - myAmp.LFThermal.Threshold)
                            BigPanel.LowMeter.Refresh()
                        Case 1
                            Dim midThreshold As Double = myAmp.MFThermal.Threshold
                            ' On the PM2LR the mid channel is measured against the LF threshold.
                            If myAmp.AmpModel = "PM2LR" Then midThreshold = myAmp.LFThermal.Threshold
                            BigPanel.MidMeter.Level = CInt(myAmp.VoltMeters.RMSValues(1) - midThreshold)
                            BigPanel.MidMeter.Peak = CInt(myAmp.VoltMeters.PeakValues(1) - midThreshold)
                            BigPanel.MidMeter.Refresh()
                        Case 2
                            BigPanel.HighMeter.Level = CInt(myAmp.VoltMeters.RMSValues(2) - myAmp.HFThermal.Threshold)
                            BigPanel.HighMeter.Peak = CInt(myAmp.VoltMeters.PeakValues(2) - myAmp.HFThermal.Threshold)
                            BigPanel.HighMeter.Refresh()
                    End Select
                Next
            Else
                For x = 0 To myAmp.Channels - 1
                    Select Case x
                        Case 0
                            BigPanel.LowMeter.Level = -100
                            BigPanel.LowMeter.Peak = -100
                            BigPanel.LowMeter.Refresh()
                        Case 1
                            Dim midThreshold As Double = myAmp.MFThermal.Threshold
                            If myAmp.AmpModel = "PM2LR" Then midThreshold = myAmp.LFThermal.Threshold
                            BigPanel.MidMeter.Level = -100
                            BigPanel.MidMeter.Peak = -100
                            BigPanel.MidMeter.Refresh()
                        Case 2
                            BigPanel.HighMeter.Level = -100
                            BigPanel.HighMeter.Peak = -100
                            BigPanel.HighMeter.Refresh()
                    End Select
                Next
            End If
        End If
    End Sub
    Private Sub SetMeterWatts()
        Dim Volts, Amps, Watts, BaseFeed As Double
        Dim x As Integer
        Dim ThreshWatts As Double, RefWatts As Double
        Dim meterToSet As LevelMeter
        If myAmp.PowerOn Then
            For x = 0 To myAmp.Channels - 1
                Select Case x
                    Case 0
                        BaseFeed = myAmp.LFFeedbackGainV.Value
                        ThreshWatts = myAmp.LFThermal.Threshold
                        meterToSet = BigPanel.LowMeter
                    Case 1
                        BaseFeed = myAmp.MFFeedbackGainV.Value
                        ThreshWatts = myAmp.MFThermal.Threshold
                        meterToSet = BigPanel.MidMeter
                    Case 2
                        BaseFeed = myAmp.HFFeedbackGainV.Value
                        ThreshWatts = myAmp.HFThermal.Threshold
                        meterToSet = BigPanel.HighMeter
                    Case Else
                        meterToSet = BigPanel.LowMeter
                End Select
                ' On the PM2R the low channel's meter is left untouched in watts mode.
                If Not (myAmp.AmpModel.Equals("PM2R") And (x = 0)) Then
                    Volts = dBtoVolts(myAmp.VoltMeters.RMSValues(x), x)
                    Amps = dBtoAmps(myAmp.CurrentMeters.RMSValues(x), x)
                    Watts = Volts * Amps
                    ' The reference power is (threshold converted to volts)² / nominal resistance.
                    ' The threshold is scaled with channel 0's Kv for every channel.
                    RefWatts = dBtoVolts(ThreshWatts, 0)
                    RefWatts ^= 2
                    RefWatts = RefWatts / myAmp.NominalResistance(x)
                    ' The level is 10·log10(W/Wref), so 0 means threshold power. For example, 40 V
                    ' and 5 A give 200 W; against a 400 W reference that is about -3. If Watts is
                    ' 0, Log10 gives negative infinity and CInt throws OverflowException. The
                    ' callers' Try blocks discard it, and the remaining channels keep their old
                    ' readings for that update.
                    meterToSet.Level = CInt(10 * Math.Log10(Watts / RefWatts))
                    Volts = dBtoVolts(myAmp.VoltMeters.PeakValues(x), x)
                    Amps = dBtoAmps(myAmp.CurrentMeters.PeakValues(x), x)
                    Watts = Volts * Amps
                    meterToSet.Peak = CInt(10 * Math.Log10(Watts / RefWatts))
                    meterToSet.Refresh()
                End If
            Next
        Else
            For x = 0 To myAmp.Channels - 1
                Select Case x
                    Case 0
                        BigPanel.LowMeter.Level = -100
                        BigPanel.LowMeter.Peak = -100
                        BigPanel.LowMeter.Refresh()
                    Case 1
                        BigPanel.MidMeter.Level = -100
                        BigPanel.MidMeter.Peak = -100
                        BigPanel.MidMeter.Refresh()
                    Case 2
                        BigPanel.HighMeter.Level = -100
                        BigPanel.HighMeter.Peak = -100
                        BigPanel.HighMeter.Refresh()
                End Select
            Next
        End If
    End Sub
    Private Function dBtoVolts(ByVal dBVolts As Double, ByVal channelNum As Integer) As Double
        Dim result As Double
        ' This converts dB to a linear ratio and scales it by the channel's Kv. For example, 20 dB
        ' gives 10 × Kv and 6 dB gives about 2 × Kv.
        result = 10 ^ (dBVolts / 20) * myAmp.Kv(channelNum)
        Return result
    End Function
    Private Function dBtoAmps(ByVal dBAmps As Double, ByVal channelNum As Integer) As Double
        Dim result As Double
        ' This follows the same conversion as dBtoVolts, scaled by Ki instead.
        result = 10 ^ (dBAmps / 20) * myAmp.Ki(channelNum)
        Return result
    End Function
#End Region

#End Region

#Region "fader events"
    Private Sub GainUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.GainUpDownValueChanged
        If TypeOf myAmp Is RCData.IIconyx Then
            ' The write below makes the device raise GainChanged. Clearing the flag makes the next
            ' GainChanged skip updating the controls and re-arm the flag, so the control being
            ' dragged is not overwritten by its own echo.
            canChangeGain = False
        End If
        myAmp.UserGain.Value = BigPanel.GainUpDown.Value
        myAmp.UserGain.WriteGain()
        ' RelativeGain is kept equal to the value just written.
        CType(myAmp, RCData.IAdjustable).RelativeGain = myAmp.UserGain.Value
    End Sub

    Private Sub GainSlider_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.GainSliderValueChanged
        If TypeOf myAmp Is RCData.IIconyx Then
            canChangeGain = False
        End If
        myAmp.UserGain.Value = BigPanel.GainUpDown.Value
        myAmp.UserGain.WriteGain()
        CType(myAmp, RCData.IAdjustable).RelativeGain = myAmp.UserGain.Value
    End Sub

    Private Sub InputGainPolarityInvert(ByVal InvertOn As Boolean) Handles BigPanel.InputGainInvert
        myAmp.UserGain.PolarityInverted = InvertOn
        myAmp.UserGain.WriteGain()
    End Sub

    Private Sub GainChanged() Handles myAmp.GainChanged
        If Me.InvokeRequired Then
            Me.Invoke(New GainDelegate(AddressOf GainChanged))
        Else
            ' Because a Boolean field starts False, the first GainChanged after construction is
            ' also skipped unless the flag was set beforehand.
            If Not canChangeGain Then
                canChangeGain = True
                Exit Sub
            End If
            ' The slider bottoms out at -51, while the up-down box still shows the true value. For
            ' example, -60 puts the slider at -51 and the box at -60. CInt rounds to the nearest
            ' integer, with halves going to even.
            If myAmp.UserGain.Value < -51.0 Then
                BigPanel.GainSlider.Value = -51
            Else
                BigPanel.GainSlider.Value = CInt(myAmp.UserGain.Value)
            End If
            BigPanel.GainUpDown.Value = CDec(myAmp.UserGain.Value)
            ' A gain change from the device makes the current settings saveable to the DSP.
            BigPanel.saveToDSPButton.Enabled = True
        End If
    End Sub

    Private Sub MeterType_Switched(ByVal VoltsOn As Boolean) Handles BigPanel.MeterTypeSwitched
        ' Only the flag is stored here. The switch shows on the next feedback or meter update.
        Me._VoltsOn = VoltsOn
    End Sub

    Private Sub MuteallButton_Click(ByVal MuteAllOn As Boolean) Handles RoutingPanel.MuteButtonClicked, BigPanel.MuteallButtonClick, TinyPanel.MuteButtonClick
        If Not myAmp.PowerOn Then Exit Sub
        ' Offline, every mute is set locally. Online, the command is sent and the three mute
        ' buttons stay disabled until the confirmation check runs.
        If (myAmp.MACAddress(0) = "") Then
            Dim x As Integer
            For x = 0 To myAmp.MutesOn.Count - 1
                myAmp.MutesOn(x) = MuteAllOn
            Next
            SwitchMuteAll(MuteAllOn)
        Else
            If MuteAllOn Then
                myAmp.SendMuteAllOn()
            Else
                myAmp.SendMuteAllOff()
            End If
            BigPanel.MuteallButton.Enabled = False
            TinyPanel.MuteButton.Enabled = False
            RoutingPanel.MuteButton.Enabled = False
            System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf CheckMuteAllConfirm, Nothing)
        End If
    End Sub

    Private Sub Mute3Button_Click(ByVal Mute3On As Boolean) Handles BigPanel.Mute3ButtonClick
        If Not myAmp.PowerOn Then Exit Sub
        If (myAmp.MACAddress(0) = "") Then
            ' MutesOn is zero-based, while SwitchMute takes the one-based button number.
            myAmp.MutesOn(2) = Mute3On
            SwitchMute(3, Mute3On)
        Else
            If Not Mute3On Then
                myAmp.SendMute3Off()
            Else
                myAmp.SendMute3On()
            End If
            BigPanel.Mute3Button.Enabled = False
            System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf CheckMute3Confirm, Nothing)
        End If
    End Sub

    Private Sub Mute2Button_Click(ByVal Mute2On As Boolean) Handles BigPanel.Mute2ButtonClick
        If Not myAmp.PowerOn Then Exit Sub
        If (myAmp.MACAddress(0) = "") Then
            myAmp.MutesOn(1) = Mute2On
            SwitchMute(2, Mute2On)
        Else
            If Not Mute2On Then
                myAmp.SendMute2Off()
            Else
                myAmp.SendMute2On()
            End If
            BigPanel.Mute2Button.Enabled = False
            System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf CheckMute2Confirm, Nothing)
        End If
    End Sub

    Private Sub Mute1Button_Click(ByVal Mute1On As Boolean) Handles BigPanel.Mute1ButtonClick
        If Not myAmp.PowerOn Then Exit Sub
        If (myAmp.MACAddress(0) = "") Then
            myAmp.MutesOn(0) = Mute1On
            SwitchMute(1, Mute1On)
        Else
            If Not Mute1On Then
                myAmp.SendMute1Off()
            Else
                myAmp.SendMute1On()
            End If
            BigPanel.Mute1Button.Enabled = False
            System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf CheckMute1Confirm, Nothing)
        End If
    End Sub
#End Region

End Class

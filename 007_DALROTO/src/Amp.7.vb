Option Explicit On

Imports RCData

Partial Public Class Amp
  Inherits SystemGroupItem

#Region "EVENTS"

#End Region 'EVENTS

#Region "PROPERTIES"

#End Region 'PROPERTIES

#Region "MUTE"

  Friend Sub SwitchMuteAll(ByVal isOn As Boolean) Handles myAmp.MuteAllSwitch

    ' This handles an event from myAmp, which may arrive off the UI thread. The call is re-run on
    ' the control's thread before any control is touched.
    If InvokeRequired Then
      Invoke(New BooleanStatusChangedDelegate(AddressOf SwitchMuteAll), New Object() {isOn})
    Else

      BigPanel.MuteallButton.Enabled = True
      TinyPanel.MuteButton.Enabled = True
      RoutingPanel.MuteButton.Enabled = True

      If isOn Then
        ' BitMapEquals skips reassigning an image that is already shown. The routing button has a
        ' separate image for the selected state.
        If Not BitMapEquals(RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_on) And Not Selected Then
          RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on
        ElseIf Not BitMapEquals(RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_on_sel) And Selected Then
          RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on_sel
        End If
        If Not BitMapEquals(TinyPanel.MuteButton.BackgroundImage, My.Resources.small_mute_on) Then
          TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_on
        End If
        ' The three per-output buttons are only repainted when the mute-all image actually
        ' changes.
        If Not BitMapEquals(BigPanel.MuteallButton.BackgroundImage, My.Resources.mute_all_on) Then
          BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
          BigPanel.MuteallButton.ForeColor = System.Drawing.Color.Red
          BigPanel.Mute1Button.BackgroundImage = My.Resources.mute_on1
          BigPanel.Mute2Button.BackgroundImage = My.Resources.mute_on1
          BigPanel.Mute3Button.BackgroundImage = My.Resources.mute_on1
        End If
        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") has Mute All ON.")
      Else
        If Not BitMapEquals(RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_off) And Not Selected Then
          RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off
        ElseIf Not BitMapEquals(RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_off_sel) And Selected Then
          RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off_sel
        End If
        If Not BitMapEquals(TinyPanel.MuteButton.BackgroundImage, My.Resources.small_mute_off) Then
          TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_off
        End If
        If Not BitMapEquals(BigPanel.MuteallButton.BackgroundImage, My.Resources.mute_all_off) Then
          BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_off
          BigPanel.MuteallButton.ForeColor = System.Drawing.Color.White
          BigPanel.Mute1Button.BackgroundImage = My.Resources.mute_off1
          BigPanel.Mute2Button.BackgroundImage = My.Resources.mute_off1
          BigPanel.Mute3Button.BackgroundImage = My.Resources.mute_off1
        End If
        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") has Mute All OFF.")
      End If

      RaiseEvent ItemMuteClicked(Me)

    End If

  End Sub

  Friend Sub SwitchMute(ByVal muteNum As Integer, ByVal isOn As Boolean) Handles myAmp.MuteSwitch

    ' Marshals to the UI thread as SwitchMuteAll does; muteNum and isOn are passed in that order.
    If InvokeRequired Then
      Invoke(New MuteStatusChangeDelegate(AddressOf SwitchMute), New Object() {muteNum, isOn})
    Else

      Dim i As Integer

      ' A muteNum with no matching "MuteNButton" changes no control, but ItemMuteClicked is still
      ' raised below.
      If BigPanel.MuteGroupBox.Controls.ContainsKey("Mute" & muteNum.ToString & "Button") Then
        With DirectCast(BigPanel.MuteGroupBox.Controls("Mute" & muteNum.ToString & "Button"), Button)
          ' Unmuting any single output clears every mute-all indicator, because not all outputs
          ' can still be muted.
          If Not isOn Then
            BigPanel.MuteallButton.ForeColor = System.Drawing.Color.White
            BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_off
            TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_off
            If Not Selected Then
              RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off
            Else
              RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off_sel
            End If
            .BackgroundImage = My.Resources.mute_off1
            .Enabled = True
            ' Buttons may exist beyond the channel count. Only outputs up to myAmp.Channels are
            ' logged.
            If muteNum <= myAmp.Channels Then
              Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") has Mute " & muteNum.ToString & " OFF.")
            End If
          Else
            .BackgroundImage = My.Resources.mute_on1
            .Enabled = True
            ' Mute-all indicators turn on only when every channel in myAmp.MutesOn is muted, so
            ' MutesOn must already hold the new state. With zero channels the loop is empty and
            ' AllMutesOn stays True.
            Dim AllMutesOn As Boolean = True
            For i = 0 To myAmp.Channels - 1
              If Not myAmp.MutesOn(i) Then AllMutesOn = False
            Next
            If AllMutesOn Then
              BigPanel.MuteallButton.ForeColor = System.Drawing.Color.Red
              BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
              TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_on
              If Not Selected Then
                RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on
              Else
                RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on_sel
              End If
            End If
            If muteNum <= myAmp.Channels Then
              Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") has Mute " & muteNum.ToString & " ON.")
            End If
          End If
        End With
      End If

      RaiseEvent ItemMuteClicked(Me)

    End If

  End Sub

  ''' <summary>
  ''' sets the colour of the tiny panel's mute button
  ''' </summary>
  ''' <param name="MuteOn">boolean</param>
  Private Sub MuteGains(ByVal MuteOn As Boolean)
    If Not MuteOn Then
      TinyPanel.MuteButton.BackColor = System.Drawing.Color.DimGray
    Else
      TinyPanel.MuteButton.BackColor = System.Drawing.Color.Red
    End If
  End Sub

#End Region

#Region "POWER CONTROL"

  ''' <summary>
  ''' Shows the power state the amp reports. Unlike PowerButton_Click it sends nothing and does not
  ''' enable or disable controls.
  ''' </summary>
  Friend Sub SwitchPower(ByVal isOn As Boolean) Handles myAmp.PowerSwitch

    If isOn Then
      TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_on
      BigPanel.PowerButton.BackgroundImage = My.Resources.power_on
      Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") has power ON.")
    Else
      TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_off
      BigPanel.PowerButton.BackgroundImage = My.Resources.power_off
      Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") has power OFF.")
    End If
  End Sub

  Private Sub PowerButton_Click(ByVal PowerOn As Boolean) Handles BigPanel.PowerButtonClick, TinyPanel.PowerButtonClick

    If TypeOf myAmp Is IIconyx Then
      Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
      DirectCast(myAmp, IIconyx).Steering = True
    End If

    ' The command is sent first and the images are updated at once, without waiting for the amp to
    ' report back through SwitchPower.
    If PowerOn Then
      myAmp.SendPowerOn()
      TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_on
      BigPanel.PowerButton.BackgroundImage = My.Resources.power_on
      EnableForPowerOn()
      Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") set power ON.")
    Else
      myAmp.SendPowerOff()
      TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_off
      BigPanel.PowerButton.BackgroundImage = My.Resources.power_off
      DisableForPowerOff()
      Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") set power OFF.")
      ' Powering off also turns the LED toggle off.
      ToggleLED_Click(False)
    End If

    ' For IIconyx amps, Steering stays True and the wait cursor stays on until Wait(5000) returns.
    ' DoEvents lets the new button images paint before that wait blocks.
    If TypeOf myAmp Is IIconyx Then
      Application.DoEvents()
      Wait(5000)
      DirectCast(myAmp, IIconyx).Steering = False
      Me.Cursor = System.Windows.Forms.Cursors.Default
    End If

    RaiseEvent ItemPowerClicked(Me)

  End Sub

#End Region

#Region "EQ"

#Region "Mute All"

  ''' <summary>
  ''' Does nothing while the amp is off. The red BackColor of the tiny mute button is the only
  ''' mute-all state it reads, and MuteGains uses the same colours.
  ''' </summary>
  Private Sub MuteAllButtons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    If Not myAmp.PowerOn Then
    Else
      Dim i As Integer
      Dim ctl As System.Windows.Forms.Control
      If TinyPanel.MuteButton.BackColor <> Color.Red Then
        For i = 0 To BigPanel.MuteGroupBox.Controls.Count - 1
          ctl = BigPanel.MuteGroupBox.Controls(i)
          ' CurveCornerButton controls show state by image, all other controls by BackColor.
          If TypeOf ctl Is CurveCornerButton Then
            ctl.BackgroundImage = My.Resources.speaker_muted
          Else
            ctl.BackColor = System.Drawing.Color.Red
          End If
        Next
        TinyPanel.MuteButton.BackColor = System.Drawing.Color.Red
        RoutingPanel.MuteButton.BackColor = System.Drawing.Color.Red
        myAmp.SendMuteAllOn()
      Else
        For i = 0 To BigPanel.MuteGroupBox.Controls.Count - 1
          ctl = BigPanel.MuteGroupBox.Controls(i)
          If TypeOf ctl Is CurveCornerButton Then
            ctl.BackgroundImage = My.Resources.speaker_on_unmute
          Else
            ctl.BackColor = System.Drawing.SystemColors.Control
          End If
        Next
        TinyPanel.MuteButton.BackColor = System.Drawing.Color.DimGray
        RoutingPanel.MuteButton.BackColor = System.Drawing.Color.DimGray
        myAmp.SendMuteAllOff()
      End If
    End If

  End Sub

#End Region 'Mute All

#Region "IO Panel"
#Region "Bypass All"

  ''' <summary>
  ''' Bypass-all only bypasses stages that are enabled and not already bypassed, and records each
  ''' one in BypassAllList. Releasing it then un-bypasses only the recorded stages, so stages the
  ''' user had bypassed by hand stay bypassed. EQ1 to EQ8 map to UserEqualizer(0) to (7).
  ''' </summary>
  Private Sub BigPanel_BypassAllFiltersButtonClick(ByVal BypassAllOn As Boolean) Handles BigPanel.BypassAllFiltersButtonClick

    If BypassAllOn Then

      If myAmp.isAttributeEnabled("HighPass") And Not myAmp.UserHighPass.Bypass Then
        myAmp.UserHighPass.Bypass = True
        BypassAllList.HighPass = True
      End If

      If myAmp.isAttributeEnabled("LowShelf") And Not myAmp.UserLowShelf.Bypass Then
        myAmp.UserLowShelf.Bypass = True
        BypassAllList.LowShelf = True
      End If

      If myAmp.isAttributeEnabled("EQ1") And Not myAmp.UserEqualizer(0).Bypass Then
        myAmp.UserEqualizer(0).Bypass = True
        BypassAllList.EQ1 = True
      End If

      If myAmp.isAttributeEnabled("EQ2") And Not myAmp.UserEqualizer(1).Bypass Then
        myAmp.UserEqualizer(1).Bypass = True
        BypassAllList.EQ2 = True
      End If

      If myAmp.isAttributeEnabled("EQ3") And Not myAmp.UserEqualizer(2).Bypass Then
        myAmp.UserEqualizer(2).Bypass = True
        BypassAllList.EQ3 = True
      End If

      If myAmp.isAttributeEnabled("EQ4") And Not myAmp.UserEqualizer(3).Bypass Then
        myAmp.UserEqualizer(3).Bypass = True
        BypassAllList.EQ4 = True
      End If

      If myAmp.isAttributeEnabled("EQ5") And Not myAmp.UserEqualizer(4).Bypass Then
        myAmp.UserEqualizer(4).Bypass = True
        BypassAllList.EQ5 = True
      End If

      If myAmp.isAttributeEnabled("EQ6") And Not myAmp.UserEqualizer(5).Bypass Then
        myAmp.UserEqualizer(5).Bypass = True
        BypassAllList.EQ6 = True
      End If

      If myAmp.isAttributeEnabled("EQ7") And Not myAmp.UserEqualizer(6).Bypass Then
        myAmp.UserEqualizer(6).Bypass = True
        BypassAllList.EQ7 = True
      End If

      If myAmp.isAttributeEnabled("EQ8") And Not myAmp.UserEqualizer(7).Bypass Then
        myAmp.UserEqualizer(7).Bypass = True
        BypassAllList.EQ8 = True
      End If

      If myAmp.isAttributeEnabled("HighShelf") And Not myAmp.UserHighShelf.Bypass Then
        myAmp.UserHighShelf.Bypass = True
        BypassAllList.HighShelf = True
      End If

      If myAmp.isAttributeEnabled("LowPass") And Not myAmp.UserLowPass.Bypass Then
        myAmp.UserLowPass.Bypass = True
        BypassAllList.LowPass = True
      End If

    Else

      'Unbypass
      If myAmp.isAttributeEnabled("HighPass") And BypassAllList.HighPass Then
        myAmp.UserHighPass.Bypass = False
      End If

      If myAmp.isAttributeEnabled("LowShelf") And BypassAllList.LowShelf Then
        myAmp.UserLowShelf.Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ1") And BypassAllList.EQ1 Then
        myAmp.UserEqualizer(0).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ2") And BypassAllList.EQ2 Then
        myAmp.UserEqualizer(1).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ3") And BypassAllList.EQ3 Then
        myAmp.UserEqualizer(2).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ4") And BypassAllList.EQ4 Then
        myAmp.UserEqualizer(3).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ5") And BypassAllList.EQ5 Then
        myAmp.UserEqualizer(4).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ6") And BypassAllList.EQ6 Then
        myAmp.UserEqualizer(5).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ7") And BypassAllList.EQ7 Then
        myAmp.UserEqualizer(6).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ8") And BypassAllList.EQ8 Then
        myAmp.UserEqualizer(7).Bypass = False
      End If

      If myAmp.isAttributeEnabled("HighShelf") And BypassAllList.HighShelf Then
        myAmp.UserHighShelf.Bypass = False
      End If

      If myAmp.isAttributeEnabled("LowPass") And BypassAllList.LowPass Then
        myAmp.UserLowPass.Bypass = False
      End If

      ' Called after the recorded stages are restored. The individual HighPass, LowPass and EQ
      ' bypass handlers make the same call whenever a stage is bypassed.
      TurnOffBypassList()

    End If

    ' Runs for both bypass-all states so the panels reflect the new bypass flags.
    SyncControlData()

  End Sub

#End Region 'Bypass All

#Region "EQ Bypass"

  Private Sub EQBypass_Click(ByVal EQNum As Integer, ByVal BypassOn As Boolean) Handles BigPanel.EQBypassClick
    myAmp.UserEqualizer(EQNum - 1).Bypass = BypassOn
    ' EQNum is 1-based. Bypassing a single EQ calls TurnOffBypassList, as releasing bypass-all
    ' does.
    If BypassOn Then TurnOffBypassList()
    ' The SysTune window is only told to refresh while this amp is controlled there.
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'EQ Bypass

#Region "EQ Gain"

  ''' <summary>
  ''' The property is set before WriteAllValues so the write carries the new gain. EQNum is 1-based.
  ''' </summary>
  Private Sub GainPEQ_ValueChanged(ByVal EQNum As Integer, ByVal NewGain As Double) Handles BigPanel.GainPEQValueChanged
    myAmp.UserEqualizer(EQNum - 1).Gain = NewGain
    myAmp.UserEqualizer(EQNum - 1).WriteAllValues()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'EQ Gain

#Region "EQ Freq"

  Private Sub FreqPEQ_ValueChanged(ByVal EQNum As Integer, ByVal NewFreq As Integer) Handles BigPanel.FreqPEQValueChanged
    myAmp.UserEqualizer(EQNum - 1).Frequency = NewFreq
    myAmp.UserEqualizer(EQNum - 1).WriteAllValues()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'EQ Freq

#Region "EQ Bandwidth"

  Private Sub BndwPEQ_ValueChanged(ByVal EQNum As Integer, ByVal NewBndw As Double) Handles BigPanel.BndwPEQValueChanged
    myAmp.UserEqualizer(EQNum - 1).Bandwidth = NewBndw
    myAmp.UserEqualizer(EQNum - 1).WriteAllValues()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'EQ Bandwidth

#Region "HighShelf"

  ''' <summary>
  ''' Only the frequency is written, not the other shelf values.
  ''' </summary>
  Private Sub HighshelfFrequency_ValueChanged(ByVal NewFreq As Integer) Handles BigPanel.HighShelfFreqChanged
    myAmp.UserHighShelf.Frequency = NewFreq
    myAmp.UserHighShelf.WriteFrequency()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  ''' <summary>
  ''' While the shelf is bypassed the new gain is only stored, not written.
  ''' </summary>
  Private Sub HighshelfGain_ValueChanged(ByVal NewGain As Double) Handles BigPanel.HighShelfGainChanged
    myAmp.UserHighShelf.Gain = NewGain
    If Not myAmp.UserHighShelf.Bypass Then
      myAmp.UserHighShelf.WriteAllValues()
    End If
    ' The frequency box and chart are re-read from UserHighShelf.Frequency after the gain change.
    ' Value takes a Decimal, hence CDec.
    BigPanel._ControlPanel.HighshelfFrequency.Value = CDec(myAmp.UserHighShelf.Frequency)
    BigPanel._ControlPanel.FilterGraph.Chart.HighShelf(1).Frequency = myAmp.UserHighShelf.Frequency
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub HighShelfBypass_Click(ByVal BypassOn As Boolean) Handles BigPanel.HighShelfBypassClick
    myAmp.UserHighShelf.Bypass = BypassOn
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'HighShelf

#Region "LowShelf"

  Private Sub LowshelfFrequency_ValueChanged(ByVal NewFreq As Integer) Handles BigPanel.LowShelfFreqChanged
    myAmp.UserLowShelf.Frequency = NewFreq
    myAmp.UserLowShelf.WriteFrequency()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub LowshelfGain_ValueChanged(ByVal NewGain As Double) Handles BigPanel.LowShelfGainChanged
    myAmp.UserLowShelf.Gain = NewGain
    If Not myAmp.UserLowShelf.Bypass Then
      myAmp.UserLowShelf.WriteAllValues()
    End If
    ' Same as the high shelf: the frequency box and chart are re-read from UserLowShelf.Frequency.
    BigPanel._ControlPanel.LowshelfFrequency.Value = CDec(myAmp.UserLowShelf.Frequency)
    BigPanel._ControlPanel.FilterGraph.Chart.LowShelf(1).Frequency = myAmp.UserLowShelf.Frequency
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub LowShelfBypass_Click(ByVal BypassOn As Boolean) Handles BigPanel.LowShelfBypassClick
    myAmp.UserLowShelf.Bypass = BypassOn
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'LowShelf

#Region "HighPass"

  ''' <summary>
  ''' Type, slope and frequency changes each rewrite the whole filter through WriteFilter.
  ''' </summary>
  Private Sub HightypeListBox_SelectedIndexChanged(ByVal NewType As String) Handles BigPanel.HighPassTypeChanged
    myAmp.UserHighPass.Type = NewType
    myAmp.UserHighPass.WriteFilter()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub HighSlopeListBox_SelectedIndexChanged(ByVal NewSlope As Integer) Handles BigPanel.HighPassSlopeChanged
    myAmp.UserHighPass.Slope = NewSlope
    myAmp.UserHighPass.WriteFilter()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub FreqhighListBox_ValueChanged(ByVal NewFreq As Integer) Handles BigPanel.HighPassFreqChanged
    myAmp.UserHighPass.Frequency = NewFreq
    myAmp.UserHighPass.WriteFilter()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub HighPassBypassClicked(ByVal BypassOn As Boolean) Handles BigPanel.HighPassBypassClick
    myAmp.UserHighPass.Bypass = BypassOn
    If BypassOn Then TurnOffBypassList()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'HighPass

#Region "LowPass"

  Private Sub LowtypeListBox_SelectedIndexChanged(ByVal NewType As String) Handles BigPanel.LowPassTypeChanged
    myAmp.UserLowPass.Type = NewType
    myAmp.UserLowPass.WriteFilter()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub FreqlowListbox_ValueChanged(ByVal NewFreq As Integer) Handles BigPanel.LowPassFreqChanged
    myAmp.UserLowPass.Frequency = NewFreq
    myAmp.UserLowPass.WriteFilter()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub LowSlopeListBox_SelectedIndexChanged(ByVal NewSlope As Integer) Handles BigPanel.LowPassSlopeChanged
    myAmp.UserLowPass.Slope = NewSlope
    myAmp.UserLowPass.WriteFilter()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub LowPassBypassClicked(ByVal BypassOn As Boolean) Handles BigPanel.LowPassBypassClick
    myAmp.UserLowPass.Bypass = BypassOn
    If BypassOn Then TurnOffBypassList()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'LowPass

#End Region 'IO Panel

#Region "Compressor"

  ''' <summary>
  ''' Bypassing waits Wait(200) before writing.
  ''' </summary>
  Private Sub BypassCompressorButton_Click(ByVal BypassOn As Boolean) Handles BigPanel.BypassCompressorButtonClick
    If BypassOn Then
      Wait(200)
      myAmp.UserCompressor.Bypass = True
      myAmp.UserCompressor.WriteBypass()
    Else
      myAmp.UserCompressor.Bypass = False
      myAmp.UserCompressor.WriteBypass()
      myAmp.PostBypassGain.Value = CDbl(BigPanel._ControlPanel.MakeUpGainUpDown.Value)
      myAmp.PostBypassGain.WriteGain()
    End If

  End Sub

#End Region 'Compressor

#End Region 'EQ

End Class 'Amp

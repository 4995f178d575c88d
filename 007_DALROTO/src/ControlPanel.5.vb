' Loads the state of one amplifier, or of a group, into the panel's delay, compressor, ducker,
' filter and preset controls. SynctoAmp asks non-Iconyx amps for fresh state, resets visibility
' and sets the preset ranges. It then calls SyncControlData and SyncUserFilters, and afterwards
' disables each feature the amp does not report as enabled. SyncToGroup does the same for groups:
' it chooses between group checkboxes and array-only meters, sets array preset ranges, then calls
' SyncGroupControls and SyncGroupFilters. Values go straight into NumericUpDown, TrackBar and
' chart properties, so an out-of-range value throws; the amp helpers catch each section,
' SyncGroupControls does not.
Imports RCData

Partial Public Class ControlPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs between SuspendLayout and ResumeLayout. Both sync helpers run before the Disable*
    ''' calls, so controls are filled with the amp's values even for features that are disabled
    ''' afterwards.
    ''' </summary>
    Public Sub SynctoAmp(ByVal amp As IAmp)
        SuspendLayout()

        'disable control panel when amp is an array element
        If amp.Parent IsNot Nothing AndAlso TypeOf amp.Parent Is CICArray Then
            ' This method only ever clears Enabled; nothing here sets it back to True for a
            ' standalone amp.
            Enabled = False
        End If


        'Send Request State to pull parameters from Amp
        If Not TypeOf amp Is IIconyx Then 'in case of iconyx, response comes back too fast and makes a mess.
            ' Each request is followed by Wait(300) before the next step. The controls below are
            ' filled from the amp's properties, which these requests are meant to refresh.
            amp.SendStateReq()
            Wait(300)

            amp.SendFetchDelayChipVals()
            Wait(300)
        End If

        'Initialize default visibility
        EQPanel.BackgroundImage = My.Resources.eq_back_no_group

        ' These group-only checkboxes are hidden for a single amp; only SyncToGroup shows them
        ' again, and only for non-array groups.
        HighPassCheck.Visible = False
        LowShelfCheck.Visible = False
        EQ1Check.Visible = False
        EQ2Check.Visible = False
        EQ3Check.Visible = False
        EQ4Check.Visible = False
        EQ5Check.Visible = False
        EQ6Check.Visible = False
        EQ7Check.Visible = False
        EQ8Check.Visible = False
        HighShelfCheck.Visible = False
        LowPassCheck.Visible = False

        CompressorCheck.Visible = False

        ' Ducker controls are hidden unless Engineering is set, the model contains "IC", or the
        ' version after its first character lies in 1.4 up to but not including 8.32. For example,
        ' "V8.40" gives 8.4 and hides them, while "V2.10" gives 2.1 and keeps them. Because And
        ' and Or do not short-circuit, the version is parsed even when Engineering is set.
        If Not Engineering _
            And Not amp.AmpModel.Contains("IC") _
            And (ParseDouble(amp.DSPversion.Remove(0, 1)) < 1.4 Or ParseDouble(amp.DSPversion.Remove(0, 1)) >= 8.32) Then
            DuckerAttackLabel.Visible = False
            DuckerAttackmsLabel.Visible = False
            DuckerAttackUpDown.Visible = False
            DuckerHoldLabel.Visible = False
            DuckerHoldmsLabel.Visible = False
            DuckerHoldUpDown.Visible = False
            DuckerOnOff.Visible = False
            DuckerReleaseLabel.Visible = False
            DuckerReleasemsLabel.Visible = False
            DuckerReleaseUpDown.Visible = False
            DuckerSettingsLabel.Visible = False
            DuckerThresholdLabel.Visible = False
            DuckerThresholdUpDown.Visible = False
            DuckerThresholddBLabel.Visible = False
            DuckerStatusLabel.Visible = False
            DuckerStatusLED.Visible = False
            DuckerStatusBorder.Visible = False
        End If

        'Iconyx Presets
        If TypeOf amp Is IIconyx Then
            ControlSeperator4.Visible = True
            Dim SevenSegmentVal As Integer = CType(amp, IIconyx).CurrentSevenSegmentDigit
            SavePresetButton.Visible = True
            SavePresetUpDown.Visible = True

            Dim IconyxOffset As Integer = 0
            ' The Double result of 10 * Drivers / 8 is converted to Integer. For example, 16
            ' drivers give an offset of 20 and 8 drivers give 10. Hybrid arrays and non-ICL units
            ' keep offset 0.
            If amp.UnitModel.Contains("ICL") And Not CType(amp, IIconyx).RHArray.ArrayTypeStr.Contains("Hybrid") Then IconyxOffset = 10 * CType(amp, IIconyx).Drivers / 8
            ' Maximum is set before Minimum. NumericUpDown moves the other bound to match when one
            ' bound crosses it, so this order reaches the intended range whether the offset grows
            ' or shrinks.
            SavePresetUpDown.Maximum = IconyxOffset + 9
            SavePresetUpDown.Minimum = IconyxOffset + 1
            'For order for ICLLive is different
            If amp.UnitModel.Contains("ICLive") And CType(amp, IIconyx).Drivers <= 16 Then SavePresetUpDown.Minimum += 3

            LoadPresetUpDown.Maximum = IconyxOffset + 9
            LoadPresetUpDown.Minimum = IconyxOffset

            SevenSegmentVal += IconyxOffset
            ' With offset 20 and a displayed digit of 3, both values become 23. For an ICLive with
            ' at most 16 drivers the save minimum is 24, so the save value stays unchanged while
            ' the load value is still set to 23.
            If SevenSegmentVal >= SavePresetUpDown.Minimum Then SavePresetUpDown.Value = SevenSegmentVal
            LoadPresetButton.Visible = True
            LoadPresetUpDown.Visible = True
            LoadPresetUpDown.Value = SevenSegmentVal
            ' Presets need a non-empty first MAC address entry, and the array type must neither
            ' contain "Hybrid16" nor equal "ICLLM8".
            Dim EnablePresetControls As Boolean = (amp.MACAddress(0) <> "") And (Not (CType(amp, IIconyx).RHArray.ArrayTypeStr.Contains("Hybrid16") Or CType(amp, IIconyx).RHArray.ArrayTypeStr.Equals("ICLLM8")))

            ' Each Enabled is ANDed with its current value, so this block can only disable. The
            ' up-downs follow their button's already-updated state, and the load pair also
            ' requires that no rotary is connected.
            SavePresetButton.Enabled = SavePresetButton.Enabled And EnablePresetControls
            SavePresetUpDown.Enabled = SavePresetButton.Enabled And EnablePresetControls
            LoadPresetButton.Enabled = LoadPresetButton.Enabled And EnablePresetControls And (Not CType(amp, IIconyx).RotaryConnected)
            LoadPresetUpDown.Enabled = LoadPresetButton.Enabled And EnablePresetControls And (Not CType(amp, IIconyx).RotaryConnected)
        End If

        SyncControlData(amp)

        SyncUserFilters(amp)

        ' HasFilter starts from the four shelf and pass filters; the loop below adds EQ1 to EQ8.
        Dim HasFilter As Boolean = amp.isAttributeEnabled("HighPass") Or _
                                   amp.isAttributeEnabled("LowShelf") Or _
                                   amp.isAttributeEnabled("HighShelf") Or _
                                   amp.isAttributeEnabled("LowPass")

        'disable compressor function for rental/offline
        If Not amp.isAttributeEnabled("Compressor") Then
            DisableCompressor()
        End If

        If Not amp.isAttributeEnabled("HighPass") Then
            DisableHighPass()
        End If

        If Not amp.isAttributeEnabled("LowShelf") Then
            DisableLowShelf()
        End If

        ' The attribute names "EQ1" to "EQ8" match the 1-based DisableEQ index.
        For eq As Integer = 1 To 8
            If Not amp.isAttributeEnabled("EQ" & eq.ToString) Then
                DisableEQ(eq)
            End If
            HasFilter = HasFilter Or amp.isAttributeEnabled("EQ" & eq.ToString)
        Next
        If Not amp.isAttributeEnabled("HighShelf") Then
            DisableHighShelf()
        End If
        If Not amp.isAttributeEnabled("LowPass") Then
            DisableLowPass()
        End If

        ' Bypass-all is usable only if at least one of the twelve filters is enabled on this amp.
        BypassAllFiltersButton.Enabled = HasFilter

        'disable Ducker for Rental/offline
        If Not amp.isAttributeEnabled("Ducker") Then
            DisableDucker()
        End If

        'Messy, but oh well
        If amp.Parent IsNot Nothing AndAlso TypeOf amp.Parent Is CICArray Then
            ' Repeats the array-member check from the top so the delay controls themselves are
            ' disabled, not only the panel.
            DelaySlider.Enabled = False
            DelayUpDown.Enabled = False
        End If

        ResumeLayout()
    End Sub

    ''' <summary>
    ''' Fills delay, compressor and ducker controls from the amp. Each part has its own Try, so a
    ''' failure in one still lets the later parts run, and each failure reports the amp name in a
    ''' message box.
    ''' </summary>
    Private Sub SyncControlData(ByVal amp As IAmp)
        'Delay
        Try
            ' Two channel blocks plus the user maximum. For example, 85 per channel with a user
            ' maximum of 18 gives 188, and a "PM" model then subtracts one block to give 103.
            Dim maxdelay As Integer = amp.MaxDelayPerChannel * 2 + amp.UserDelay.Max

            'If the amp is a SP2400, the max delay is 2 blocks
            If amp.AmpModel.Contains("PM") Then
                maxdelay -= amp.MaxDelayPerChannel
            End If

            DelayUpDown.Maximum = maxdelay
            DelaySlider.Maximum = maxdelay

            ' Each listed maximum gets about twenty ticks (358/18, 188/9, 103/5); any other
            ' maximum gets a tick at every step.
            Select Case maxdelay
                Case 358 'Whole Delay Chip (6 chains)
                    DelaySlider.TickFrequency = 18
                Case 188 'Half Delay Chip (3 chains)
                    DelaySlider.TickFrequency = 9
                Case 103 'Third Dealy Chip (2 chains)
                    DelaySlider.TickFrequency = 5
                Case Else '1 chain 179
                    DelaySlider.TickFrequency = 1
            End Select

            ' Set after the new Maximum. A TotalDelay above it, or below the controls' minimum,
            ' throws and lands in the delay catch.
            DelayUpDown.Value = amp.TotalDelay
            DelaySlider.Value = amp.TotalDelay
        Catch ex As Exception
            ' Resumes the layout that SynctoAmp suspended before showing the message; the
            ' compressor and ducker sections still run afterwards.
            ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Syncing Delay data." & vbCrLf &
                   "Amp: " & amp.Name & vbCrLf &
                   "Msg: " & msg)
        End Try

        'Compressor
        Try
            ' Only the bypassed look is applied here; a non-bypassed compressor leaves the
            ' button's image and text as they were.
            If amp.UserCompressor.Bypass Then
                BypassCompressorButton.BackgroundImage = My.Resources.bypass_compress_on
                BypassCompressorButton.ForeColor = Color.Red
                BypassCompressorButton.Text = "Bypassed"
            End If

            ThresholdUpDown.Value = amp.UserCompressor.Threshold
            RatioUpDown.Value = amp.UserCompressor.Ratio
            AttackUpDown.Value = amp.UserCompressor.AttackTime
            ReleaseUpDown.Value = amp.UserCompressor.ReleaseTime
            SoftUpDown.Value = amp.UserCompressor.SoftKnee

            ' A make-up gain outside 0 to 12 leaves both make-up controls at their previous values
            ' instead of throwing.
            If amp.PostBypassGain.Value >= 0 And amp.PostBypassGain.Value <= 12 Then
                MakeUpGainUpDown.Value = amp.PostBypassGain.Value
                MakeUpGainSlider.Value = amp.PostBypassGain.Value
            End If
        Catch ex As Exception
            ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Syncing Compressor data." & vbCrLf &
                   "Amp: " & amp.Name & vbCrLf &
                   "Msg: " & msg)
        End Try

        Try
            DuckerAttackUpDown.Value = amp.Ducker.AttackTime
            DuckerHoldUpDown.Value = amp.Ducker.HoldTime
            DuckerReleaseUpDown.Value = amp.Ducker.ReleaseTime
            DuckerThresholdUpDown.Value = amp.Ducker.Threshold

            ' The ducker shows as on only if it is not bypassed and, when the mixer has offset
            ' inputs, its input 2 is not muted.
            Dim DuckOnOff As Boolean = Not amp.Ducker.Bypass
            If amp.DuckerMixer.OffsetIns IsNot Nothing Then
                DuckOnOff = DuckOnOff And Not amp.DuckerMixer.InMuted(2)
            End If
            DuckerOnOff.Checked = DuckOnOff

            'Disable Ducker for Offline
            If TypeOf amp Is IIconyx And ParseDouble(amp.DSPversion.Remove(0, 1)) >= 8.32 Then
                ' Iconyx amps on version 8.32 or later have the ducker disabled after its values
                ' have been loaded.
                DisableDucker()
            End If
        Catch ex As Exception
            ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Override data." & vbCrLf &
                   "Amp: " & amp.Name & vbCrLf &
                   "Msg: " & msg)
        End Try

    End Sub

    ''' <summary>
    ''' Copies each user filter into both the FilterGraph chart and the panel controls, and sets
    ''' each bypass button image. A single Try covers everything, so the first failure skips all
    ''' remaining filters, and the message appears only in DEBUG builds.
    ''' </summary>
    Friend Sub SyncUserFilters(ByVal amp As IAmp)
        Try
            'set filter parameter value for EQ and set visibility 
            'Low Shelf
            FilterGraph.Chart.LowShelf(1).Frequency = amp.UserLowShelf.Frequency

            FilterGraph.Chart.LowShelf(1).Gain = amp.UserLowShelf.Gain
            FilterGraph.Chart.LowShelf(1).Bypass = amp.UserLowShelf.Bypass

            LowshelfGain.Value = amp.UserLowShelf.Gain
            LowshelfFrequency.Value = amp.UserLowShelf.Frequency

            If amp.UserLowShelf.Bypass Then
                LowShelfBypass.BackgroundImage = My.Resources.lowshelf_off
            Else
                LowShelfBypass.BackgroundImage = My.Resources.low_shelf_on
            End If

            'High Shelf
            FilterGraph.Chart.HighShelf(1).Frequency = amp.UserHighShelf.Frequency
            FilterGraph.Chart.HighShelf(1).Gain = amp.UserHighShelf.Gain
            FilterGraph.Chart.HighShelf(1).Bypass = amp.UserHighShelf.Bypass

            HighshelfGain.Value = amp.UserHighShelf.Gain
            HighshelfFrequency.Value = amp.UserHighShelf.Frequency

            If amp.UserHighShelf.Bypass Then
                HighShelfBypass.BackgroundImage = My.Resources.high_shelf_off
            Else
                HighShelfBypass.BackgroundImage = My.Resources.high_shelf_on
            End If

            'PEQ's
            For eq As Integer = 1 To 8
                ' Chart EQ slots are 1-based while UserEqualizer is 0-based, so band eq reads
                ' element eq - 1.
                FilterGraph.Chart.EQ(eq).Bandwidth = amp.UserEqualizer(eq - 1).Bandwidth
                FilterGraph.Chart.EQ(eq).Gain = amp.UserEqualizer(eq - 1).Gain
                FilterGraph.Chart.EQ(eq).Frequency = amp.UserEqualizer(eq - 1).Frequency
                FilterGraph.Chart.EQ(eq).Bypass = amp.UserEqualizer(eq - 1).Bypass

                ' Controls are found by name inside EQPanel. A missing or renamed control fails
                ' here and is caught below.
                CType(EQPanel.Controls("BndwPEQ" & eq.ToString), NumericUpDown).Value = amp.UserEqualizer(eq - 1).Bandwidth
                CType(EQPanel.Controls("FreqPEQ" & eq.ToString), NumericUpDown).Value = amp.UserEqualizer(eq - 1).Frequency
                CType(EQPanel.Controls("GainPEQ" & eq.ToString), NumericUpDown).Value = amp.UserEqualizer(eq - 1).Gain

                If amp.UserEqualizer(eq - 1).Bypass Then
                    EQPanel.Controls("EQBypass" & eq.ToString).BackgroundImage = My.Resources.eq_off
                Else
                    EQPanel.Controls("EQBypass" & eq.ToString).BackgroundImage = My.Resources.eq_on
                End If
            Next



            'Highpass
            FilterGraph.Chart.SelectedEQ = 1
            ' SelectedEQ is set to 1 before the high-pass and low-pass sections are written.
            FilterGraph.Chart.HighPass(1).Type = amp.UserHighPass.Type
            FilterGraph.Chart.HighPass(1).Frequency = amp.UserHighPass.Frequency
            FilterGraph.Chart.HighPass(1).Order = amp.UserHighPass.Slope
            FilterGraph.Chart.HighPass(1).Bypass = amp.UserHighPass.Bypass

            HightypeListBox.SelectedItem = amp.UserHighPass.Type
            ' Slope is 1-based while the list index is 0-based; for example, slope 2 selects the
            ' second entry.
            HighSlopeListBox.SelectedIndex = amp.UserHighPass.Slope - 1
            FreqhighListBox.Value = amp.UserHighPass.Frequency

            If amp.UserHighPass.Bypass Then
                HighPassBypass.BackgroundImage = My.Resources.high_pass_off
            Else
                HighPassBypass.BackgroundImage = My.Resources.high_pass_on
            End If

            'Lowpass
            FilterGraph.Chart.SelectedEQ = 1
            FilterGraph.Chart.LowPass(1).Type = amp.UserLowPass.Type
            FilterGraph.Chart.LowPass(1).Frequency = amp.UserLowPass.Frequency
            FilterGraph.Chart.LowPass(1).Order = amp.UserLowPass.Slope
            FilterGraph.Chart.LowPass(1).Bypass = amp.UserLowPass.Bypass

            LowtypeListBox.SelectedItem = amp.UserLowPass.Type
            LowSlopeListBox.SelectedIndex = amp.UserLowPass.Slope - 1
            FreqlowListbox.Value = amp.UserLowPass.Frequency

            FilterGraph.Chart.LowPass(1).Bypass = amp.UserLowPass.Bypass
            If amp.UserLowPass.Bypass Then
                LowPassBypass.BackgroundImage = My.Resources.low_pass_off
            Else
                LowPassBypass.BackgroundImage = My.Resources.low_pass_on
            End If
        Catch ex As Exception
            ' Without DEBUG the error is swallowed silently once layout is resumed.
            ResumeLayout()

            Dim msg As String = ex.Message
#If DEBUG Then
            MsgBox("Error Syncing User-filter data." & vbCrLf & "Amp: " & amp.Name & vbCrLf & "Msg: " & msg)
#End If
        End Try
    End Sub

#Region "Synchronization"

    ''' <summary>
    ''' Does not suspend layout or change Enabled. Arrays show the signal, reduction and ducker
    ''' controls and the preset controls; other groups show the per-filter checkboxes instead.
    ''' </summary>
    Public Sub SyncToGroup(ByVal group As IGroup)
        ' Parses as (TypeOf group Is CICArray) = False, so it is True for every group that is not
        ' an array.
        Dim isNotArray As Boolean = TypeOf group Is CICArray = False
        If isNotArray Then
            EQPanel.BackgroundImage = My.Resources.eq_back1
        Else
            EQPanel.BackgroundImage = My.Resources.eq_back_no_group
        End If

        ' CheckBox Visibilty Check
        HighPassCheck.Visible = isNotArray
        LowShelfCheck.Visible = isNotArray
        EQ1Check.Visible = isNotArray
        EQ2Check.Visible = isNotArray
        EQ3Check.Visible = isNotArray
        EQ4Check.Visible = isNotArray
        EQ5Check.Visible = isNotArray
        EQ6Check.Visible = isNotArray
        EQ7Check.Visible = isNotArray
        EQ8Check.Visible = isNotArray
        HighShelfCheck.Visible = isNotArray
        LowPassCheck.Visible = isNotArray

        CompressorCheck.Visible = isNotArray

        ' These meters and ducker controls are the inverse of the checkboxes above and appear only
        ' at array level.
        signalLabel.Visible = Not isNotArray
        AbRadioButton.Visible = Not isNotArray
        KneeRadioButton.Visible = Not isNotArray
        BelowRadioButton.Visible = Not isNotArray
        ReductionMeter.Visible = Not isNotArray
        ReductionPanel.Visible = Not isNotArray
        ReductionLabel.Visible = Not isNotArray
        Reduction0.Visible = Not isNotArray
        Reduction_minus35.Visible = Not isNotArray
        DuckerAttackLabel.Visible = Not isNotArray
        DuckerAttackmsLabel.Visible = Not isNotArray
        DuckerAttackUpDown.Visible = Not isNotArray
        DuckerHoldLabel.Visible = Not isNotArray
        DuckerHoldmsLabel.Visible = Not isNotArray
        DuckerHoldUpDown.Visible = Not isNotArray
        DuckerOnOff.Visible = Not isNotArray
        DuckerReleaseLabel.Visible = Not isNotArray
        DuckerReleasemsLabel.Visible = Not isNotArray
        DuckerReleaseUpDown.Visible = Not isNotArray
        DuckerSettingsLabel.Visible = Not isNotArray
        DuckerThresholdLabel.Visible = Not isNotArray
        DuckerThresholdUpDown.Visible = Not isNotArray
        DuckerThresholddBLabel.Visible = Not isNotArray
        DuckerStatusLabel.Visible = Not isNotArray
        DuckerStatusLED.Visible = Not isNotArray
        DuckerStatusBorder.Visible = Not isNotArray

        'if array level, change label to SIGNAL*
        If TypeOf group Is CICArray Then
            ' The asterisk marks these indicators as array-level values.
            signalLabel.Text = "Signal*"
            DuckerStatusLabel.Text = "Active*"
            ReductionLabel.Text = "Reduction*"

            'Iconyx Presets
            ControlSeperator4.Visible = True
            ' Implicit narrowing from IGroup to CICArray; this compiles only with Option Strict
            ' Off and throws if the type check above is removed.
            Dim arr As CICArray = group
            Dim SevenSegmentVal As Integer = arr.CurrentSevenSegmentDigit
            ' A negative digit is clamped to 0 here, unlike the single-amp path, so it cannot drop
            ' below the load minimum.
            If SevenSegmentVal < 0 Then
                SevenSegmentVal = 0
            End If
            SavePresetButton.Visible = True
            SavePresetUpDown.Visible = True

            Dim IconyxOffset As Integer = 0
            ' Same offset rule as for a single amp, but based on ICType instead of UnitModel.
            If arr.ICType.Contains("ICL") And Not arr.RHArray.ArrayTypeStr.Contains("Hybrid") Then IconyxOffset = 10 * arr.Drivers / 8
            SavePresetUpDown.Maximum = 9 + IconyxOffset
            SavePresetUpDown.Minimum = IconyxOffset + 1
            'For order for ICLLive is different
            If arr.ICType.Contains("ICLive") And arr.Drivers <= 16 Then SavePresetUpDown.Minimum += 3

            LoadPresetUpDown.Maximum = 9 + IconyxOffset
            LoadPresetUpDown.Minimum = IconyxOffset

            SevenSegmentVal += IconyxOffset
            If SevenSegmentVal >= SavePresetUpDown.Minimum Then SavePresetUpDown.Value = SevenSegmentVal
            LoadPresetButton.Visible = True
            LoadPresetUpDown.Visible = True
            LoadPresetUpDown.Value = SevenSegmentVal
            ' Presets are enabled only when the group holds exactly the column count of its array
            ' type; this replaces the MAC check used for single amps.
            Dim EnablePresetControls As Boolean = (BeamWare2.Objects.RHArray.getColumnCount(arr.RHArray.ArrayType).Equals(group.ObjectCount)) And (Not (arr.RHArray.ArrayTypeStr.Contains("Hybrid16") Or arr.RHArray.ArrayTypeStr.Equals("ICLLM8")))

            SavePresetButton.Enabled = SavePresetButton.Enabled And EnablePresetControls
            SavePresetUpDown.Enabled = SavePresetButton.Enabled And EnablePresetControls
            LoadPresetButton.Enabled = LoadPresetButton.Enabled And EnablePresetControls And (Not arr.RotaryConnected)
            LoadPresetUpDown.Enabled = LoadPresetButton.Enabled And EnablePresetControls And (Not arr.RotaryConnected)
        End If

        ' Sync all Controls
        ' For the array only low pass and high pass filters exist. Everything else is hidden.
        SyncGroupControls(group)
        ' SyncGroupControls has no Try, so if it throws, this call is never reached and the
        ' filters stay unsynced.
        SyncGroupFilters(group)
    End Sub

    ''' <summary>
    ''' There is no Try here, so an out-of-range compressor or delay value throws to the caller of
    ''' SyncToGroup. As on the single-amp path, a make-up gain outside 0..12 leaves both make-up
    ''' gain controls unchanged.
    ''' </summary>
    Private Sub SyncGroupControls(group As IGroup)
        ' Sync Compressor
        AttackUpDown.Value = group.Compressor.AttackTime
        RatioUpDown.Value = group.Compressor.Ratio
        ReleaseUpDown.Value = group.Compressor.ReleaseTime
        SoftUpDown.Value = group.Compressor.SoftKnee
        ThresholdUpDown.Value = group.Compressor.Threshold
        If group.MakeUpGain >= 0 And group.MakeUpGain <= 12 Then
            MakeUpGainSlider.Value = group.MakeUpGain
            MakeUpGainUpDown.Value = group.MakeUpGain
        End If

        ' As on the amp path, a non-bypassed compressor does not reset the button's bypassed look.
        If group.Compressor.Bypass Then
            BypassCompressorButton.BackgroundImage = My.Resources.bypass_compress_on
            BypassCompressorButton.ForeColor = Color.Red
            BypassCompressorButton.Text = "Bypassed"
        End If

        ' Sync Delay
        DelayUpDown.Maximum = group.MaxDelay
        DelaySlider.Maximum = group.MaxDelay
        ' Switches on the slider's new Maximum, which equals group.MaxDelay, using the same tick
        ' table as SyncControlData.
        Select Case DelaySlider.Maximum
            Case 358 'Whole Delay Chip (6 chains)
                DelaySlider.TickFrequency = 18
            Case 188 'Half Delay Chip (3 chains)
                DelaySlider.TickFrequency = 9
            Case 103 'Third Dealy Chip (2 chains)
                DelaySlider.TickFrequency = 5
            Case Else
                DelaySlider.TickFrequency = 1
        End Select
        ' Set after the new Maximum; a delay outside the range throws to the caller of
        ' SyncToGroup.
        DelayUpDown.Value = group.Delay
        DelaySlider.Value = group.Delay
    End Sub

#End Region

End Class

' CrossoverPanel turns user edits on its crossover controls into typed events for the host, and
' fills those controls from an amplifier in SyncToAmp. Each ValueChanged handler raises its event
' only when its control has focus or the FocusLost flag is set, so values written by SyncToAmp
' normally raise nothing back. Typing in a numeric box turns it red as pending input. Enter
' commits the text through the NumericUpDown itself, while leaving the box runs
' NumericUpDown_LoseFocus, which commits the text with FocusLost set or restores the old value.
' Toggle buttons keep their on/off state only in BackColor, and SyncToAmp paints that same colour
' code from the amp data.
Option Strict On
Option Explicit On

Imports RCData
Partial Public Class CrossoverPanel
    Inherits System.Windows.Forms.UserControl

    '======================================================================
#Region " Local Variables "


#End Region

    '======================================================================
#Region " MF Gain Events "
    'MF Gain
    Private Sub MFGain_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFGain.ValueChanged
        ' Focused separates user edits from values set in code. FocusLost is needed because the
        ' commit in NumericUpDown_LoseFocus runs while the box is losing focus, when Focused alone
        ' would block the event.
        If MFGain.Focused Or FocusLost Then
            RaiseEvent MFGainChanged(Convert.ToDouble(MFGain.Value))
        End If
    End Sub

    ''' <summary>
    ''' The button's state lives only in its BackColor: yellow means polarity inverted. Each click
    ''' flips the colour and reports the new state, and SyncToAmp uses the same yellow when the amp
    ''' reports inversion.
    ''' </summary>
    Private Sub MFGainInvertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFGainInvertButton.Click
        If MFGainInvertButton.BackColor <> Color.Yellow Then
            MFGainInvertButton.BackColor = Color.Yellow
            RaiseEvent MFGainInvert(True)
        Else
            MFGainInvertButton.BackColor = Color.Transparent
            RaiseEvent MFGainInvert(False)
        End If
    End Sub
    'MF Delay
    Private Sub MFDelay_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFDelay.ValueChanged
        ' Same focus-or-FocusLost rule as the gain handler, so only user edits or a committed
        ' focus loss reach the host.
        If MFDelay.Focused Or FocusLost Then
            RaiseEvent MFDelayChanged(Convert.ToDouble(MFDelay.Value))
        End If
    End Sub

#End Region
    '======================================================================
#Region " High Frequency Events "
    ' HP Type
    Private Sub HFHighPassType_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFHighPassType.SelectedItemChanged
        ' This has no FocusLost path because a selector is not committed by
        ' NumericUpDown_LoseFocus. CStr of the selected item passes its text as the filter type
        ' name.
        If HFHighPassType.Focused Then RaiseEvent HFHighPassTypeChanged(CStr(HFHighPassType.SelectedItem))
    End Sub
    ' HP Slope
    Private Sub HFHighPassSlope_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFHighPassSlope.SelectedItemChanged
        ' The event reports a 1-based slope: selected index 2 raises 3. This is the inverse of the
        ' Slope - 1 that SyncToAmp uses when it selects the item.
        If HFHighPassSlope.Focused Then RaiseEvent HFHighPassSlopeChanged(HFHighPassSlope.SelectedIndex + 1)
    End Sub
    ' HP Freq
    Private Sub HFHighPassFreq_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFHighPassFreq.ValueChanged
        ' Convert.ToInt32 on a Decimal rounds to the nearest integer, with ties going to the even
        ' one, so 1000.5 reports 1000 and 1001.5 reports 1002.
        If HFHighPassFreq.Focused Or FocusLost Then RaiseEvent HFHighPassFreqChanged(Convert.ToInt32(HFHighPassFreq.Value))
    End Sub
    ' HP Bypass
    Private Sub HFHighPassBypass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HFHighPassBypass.Click
        ' Red BackColor is the only record of bypass being on. Clicking toggles between red and
        ' transparent, and the event reports the new state.
        If HFHighPassBypass.BackColor <> Color.Red Then
            HFHighPassBypass.BackColor = Color.Red
            RaiseEvent HFHighPassBypassClicked(True)
        Else
            HFHighPassBypass.BackColor = Color.Transparent
            RaiseEvent HFHighPassBypassClicked(False)
        End If
    End Sub
    'HF EQ Bandwidth
    ''' <summary>
    ''' One handler serves all four HF bandwidth controls. Sender tells which control changed.
    ''' </summary>
    Private Sub HFEQBandwidth_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFEQBandwidth1.ValueChanged, HFEQBandwidth2.ValueChanged, HFEQBandwidth3.ValueChanged, HFEQBandwidth4.ValueChanged
        ' The sender must be a NumericUpDown. The four handled controls all are, so the CType
        ' never fails here.
        Dim SenderObject As NumericUpDown
        SenderObject = CType(sender, NumericUpDown)
        If SenderObject.Focused Or FocusLost Then
            ' The EQ band number comes from the control's name: "HFEQBandwidth3" becomes "3",
            ' which parses to 3. Renaming a control away from this pattern makes Integer.Parse
            ' throw a FormatException.
            Dim Stripped As String = SenderObject.Name.Replace("HFEQBandwidth", "")
            Dim EQNum As Integer = Integer.Parse(Stripped)
            RaiseEvent HFEQBandwidthChanged(EQNum, Convert.ToDouble(SenderObject.Value))
        End If
    End Sub
    'HF EQ Frequency
    Private Sub HFEQFrequency_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFEQFrequency1.ValueChanged, HFEQFrequency2.ValueChanged, HFEQFrequency3.ValueChanged, HFEQFrequency4.ValueChanged
        Dim SenderObject As NumericUpDown
        SenderObject = CType(sender, NumericUpDown)
        If SenderObject.Focused Or FocusLost Then
            ' The band number is read from the name the same way, for example "HFEQFrequency2"
            ' gives 2.
            Dim Stripped As String = SenderObject.Name.Replace("HFEQFrequency", "")
            Dim EQNum As Integer = Integer.Parse(Stripped)
            ' The frequency is reported as a whole number, using the same Convert.ToInt32 rounding
            ' as the high-pass frequency.
            RaiseEvent HFEQFrequencyChanged(EQNum, Convert.ToInt32(SenderObject.Value))
        End If
    End Sub
    'HF EQ Gain
    Private Sub HFEQGain_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFEQGain1.ValueChanged, HFEQGain2.ValueChanged, HFEQGain3.ValueChanged, HFEQGain4.ValueChanged
        Dim SenderObject As NumericUpDown
        SenderObject = CType(sender, NumericUpDown)
        If SenderObject.Focused Or FocusLost Then
            ' The band number is taken from names like "HFEQGain4", which gives 4.
            Dim Stripped As String = SenderObject.Name.Replace("HFEQGain", "")
            Dim EQNum As Integer = Integer.Parse(Stripped)
            RaiseEvent HFEQGainChanged(EQNum, Convert.ToDouble(SenderObject.Value))
        End If
    End Sub
    'HF Gain
    Private Sub HFGain_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFGain.ValueChanged
        If HFGain.Focused Or FocusLost Then
            RaiseEvent HFGainChanged(Convert.ToDouble(HFGain.Value))
        End If
    End Sub
    ''' <summary>
    ''' This uses the same yellow BackColor toggle as the MF invert button, here for the HF output.
    ''' </summary>
    Private Sub HFGainInvertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HFGainInvertButton.Click
        If HFGainInvertButton.BackColor <> Color.Yellow Then
            HFGainInvertButton.BackColor = Color.Yellow
            RaiseEvent HFGainInvert(True)
        Else
            HFGainInvertButton.BackColor = Color.Transparent
            RaiseEvent HFGainInvert(False)
        End If
    End Sub
    ''' <summary>
    ''' Delay is reported as a Double with the control's decimal places kept, unlike the
    ''' frequencies, which are rounded to integers.
    ''' </summary>
    Private Sub HFDelay_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HFDelay.ValueChanged
        If HFDelay.Focused Or FocusLost Then
            RaiseEvent HFDelayChanged(Convert.ToDouble(HFDelay.Value))
        End If
    End Sub
#End Region

    '======================================================================
#Region " Behaviors "

    ''' <summary>
    ''' One handler colours every numeric box in the panel. Any key other than Enter marks the box
    ''' red as uncommitted text. Enter turns it black, and leaving e.Handled False lets the
    ''' NumericUpDown commit the text itself. That commit fires ValueChanged while the box still has
    ''' focus, so the event is raised.
    ''' </summary>
    Private Sub NumericUpDown_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
      MFGain.KeyPress, MFDelay.KeyPress, MFEQFrequency1.KeyPress, _
      MFEQGain1.KeyPress, MFEQBandwidth1.KeyPress, MFEQFrequency2.KeyPress, _
      MFEQGain2.KeyPress, MFEQBandwidth2.KeyPress, MFEQFrequency3.KeyPress, _
      MFEQGain3.KeyPress, MFEQBandwidth3.KeyPress, MFEQFrequency4.KeyPress, _
      MFEQGain4.KeyPress, MFEQBandwidth4.KeyPress, HFGain.KeyPress, _
      HFDelay.KeyPress, HFEQFrequency1.KeyPress, HFEQGain1.KeyPress, _
      HFEQBandwidth1.KeyPress, HFEQFrequency2.KeyPress, HFEQGain2.KeyPress, _
      HFEQBandwidth2.KeyPress, HFEQFrequency3.KeyPress, HFEQGain3.KeyPress, _
      HFEQBandwidth3.KeyPress, HFEQFrequency4.KeyPress, HFEQGain4.KeyPress, _
      HFEQBandwidth4.KeyPress, LFDelay.KeyPress, LFGain.KeyPress, _
      LFHighPassFreq.KeyPress, LFLowPassFreq.KeyPress, MFHighPassFreq.KeyPress, _
      MFLowPassFreq.KeyPress, HFHighPassFreq.KeyPress, LFEQFrequency1.KeyPress, _
      LFEQGain1.KeyPress, LFEQBandwidth1.KeyPress, LFEQFrequency2.KeyPress, _
      LFEQGain2.KeyPress, LFEQBandwidth2.KeyPress, LFEQFrequency3.KeyPress, _
      LFEQGain3.KeyPress, LFEQBandwidth3.KeyPress, LFEQFrequency4.KeyPress, _
      LFEQGain4.KeyPress, LFEQBandwidth4.KeyPress, AllPassFreq1.KeyPress, _
      AllPassFreq2.KeyPress, AllPassFreq3.KeyPress, AllPassFreq4.KeyPress, _
      AllPassFreq5.KeyPress, AllPassQ1.KeyPress, AllPassQ2.KeyPress, _
      AllPassQ3.KeyPress, AllPassQ4.KeyPress, AllPassQ5.KeyPress
        ' ChrW(13) is the carriage return that the Enter key produces.
        If (e.KeyChar.Equals(CType(ChrW(13), Char))) Then
            CType(sender, NumericUpDown).ForeColor = Color.Black
            e.Handled = False
        Else
            CType(sender, NumericUpDown).ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' This handler finishes pending edits when a numeric box loses focus. Only red boxes (typed
    ''' but not committed with Enter) are processed. Text that parses and lies within
    ''' Minimum..Maximum is committed, and anything else is replaced by the current Value.
    ''' </summary>
    Private Sub NumericUpDown_LoseFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        MFGain.LostFocus, MFDelay.LostFocus, MFEQFrequency1.LostFocus, _
        MFEQGain1.LostFocus, MFEQBandwidth1.LostFocus, MFEQFrequency2.LostFocus, _
        MFEQGain2.LostFocus, MFEQBandwidth2.LostFocus, MFEQFrequency3.LostFocus, _
        MFEQGain3.LostFocus, MFEQBandwidth3.LostFocus, MFEQFrequency4.LostFocus, _
        MFEQGain4.LostFocus, MFEQBandwidth4.LostFocus, HFGain.LostFocus, _
        HFDelay.LostFocus, HFEQFrequency1.LostFocus, HFEQGain1.LostFocus, _
        HFEQBandwidth1.LostFocus, HFEQFrequency2.LostFocus, HFEQGain2.LostFocus, _
        HFEQBandwidth2.LostFocus, HFEQFrequency3.LostFocus, HFEQGain3.LostFocus, _
        HFEQBandwidth3.LostFocus, HFEQFrequency4.LostFocus, HFEQGain4.LostFocus, _
        HFEQBandwidth4.LostFocus, LFDelay.LostFocus, LFGain.LostFocus, _
        LFHighPassFreq.LostFocus, LFLowPassFreq.LostFocus, MFHighPassFreq.LostFocus, _
        MFLowPassFreq.LostFocus, HFHighPassFreq.LostFocus, LFEQFrequency1.LostFocus, _
        LFEQGain1.LostFocus, LFEQBandwidth1.LostFocus, LFEQFrequency2.LostFocus, _
        LFEQGain2.LostFocus, LFEQBandwidth2.LostFocus, LFEQFrequency3.LostFocus, _
        LFEQGain3.LostFocus, LFEQBandwidth3.LostFocus, LFEQFrequency4.LostFocus, _
        LFEQGain4.LostFocus, LFEQBandwidth4.LostFocus, AllPassFreq1.LostFocus, _
        AllPassFreq2.LostFocus, AllPassFreq3.LostFocus, AllPassFreq4.LostFocus, _
        AllPassFreq5.LostFocus, AllPassQ1.LostFocus, AllPassQ2.LostFocus, _
        AllPassQ3.LostFocus, AllPassQ4.LostFocus, AllPassQ5.LostFocus
        Dim MyGoodValue As Double
        ' A black box has nothing pending, so this skips it and raises no duplicate event after an
        ' Enter commit.
        If Not CType(sender, NumericUpDown).ForeColor = Color.Black Then
            CType(sender, NumericUpDown).ForeColor = Color.Black
            ' Unparseable text (for example letters) falls to the final Else branch and is
            ' overwritten with the last good Value.
            If GlobalFunctions.TryParseDouble(CType(sender, NumericUpDown).Text, MyGoodValue) Then
                ' Example: with Minimum -20 and Maximum 20, typing "12.5" commits 12.5, while
                ' typing "25" restores the previous value.
                If (Convert.ToDouble(CType(sender, NumericUpDown).Minimum) <= MyGoodValue) And (Convert.ToDouble(CType(sender, NumericUpDown).Maximum) >= MyGoodValue) Then
                    ' FocusLost is raised only around this assignment so that the ValueChanged
                    ' handler, which no longer sees focus, still raises its event. It is cleared
                    ' right after so that later values set in code stay silent.
                    Me.FocusLost = True
                    CType(sender, NumericUpDown).Value = CType(CType(sender, NumericUpDown).Text, Decimal)
                    Me.FocusLost = False
                Else
                    ' The text is reverted to the committed value, so the host is never told about
                    ' an out-of-range number.
                    CType(sender, NumericUpDown).Text = CStr(CType(sender, NumericUpDown).Value)
                End If
            Else
                CType(sender, NumericUpDown).Text = CStr(CType(sender, NumericUpDown).Value)
            End If
        End If
    End Sub

#End Region

    '======================================================================
#Region " Housekeeping "
    ''' <summary>
    ''' SyncToAmp shapes the tabs for the amp model and then loads every control from the amp. It is
    ''' wrapped in one Try, so the first failure stops the remaining loads and shows a message box.
    ''' Values are written while controls are normally unfocused and FocusLost is false, so the
    ''' ValueChanged handlers raise nothing back to the host.
    ''' </summary>
    Public Sub SyncToAmp(ByVal amp As RCData.IAmp)
        Try
            ' Layout is suspended so that removing tabs and setting many values does not relayout
            ' the control after each change.
            Me.SuspendLayout()
            ' Set Tab Names and Handle Hiding Tabs
            Dim ampModel As String
            ' The model string decides which channel tabs stay. PM3R keeps all tabs, the PM1LR and
            ' PM2LR branches keep only LF, PM2R drops LF, PF2-500R shows MF titled "HF", and any
            ' other model keeps a single LF tab titled "Output".
            ampModel = amp.AmpModel
            ' The two multi channel options
            If (ampModel = "PM3R") Then

            ElseIf (ampModel = "PM1LR") Then
                Me.TabControlChannels.TabPages.Remove(Me.TabMF)
                Me.TabControlChannels.TabPages.Remove(Me.TabHF)
            ElseIf (ampModel = "PM2LR") Then
                Me.TabLF.Text = "LF1 + LF2"
                Me.TabControlChannels.TabPages.Remove(Me.TabMF)
                Me.TabControlChannels.TabPages.Remove(Me.TabHF)
            ElseIf (ampModel = "PM2R") Then
                Me.TabControlChannels.TabPages.Remove(Me.TabLF)
            ElseIf (ampModel = "PF2-500R") Then
                ' Change MF to HF and remove its HF tab
                Me.TabMF.Text = "HF"
                Me.TabControlChannels.TabPages.Remove(Me.TabHF)
            Else
                ' All others (single channel amps)
                Me.TabLF.Text = "Output"
                Me.TabControlChannels.TabPages.Remove(Me.TabMF)
                Me.TabControlChannels.TabPages.Remove(Me.TabHF)
            End If

            'Now go through and populate values
            ' ALLPASS
            ' Total AP Filters selected
            If amp.AllPassSelect.OutSelect(1) > 0 Then
                ' OutSelect(1) holds a count of all-pass filters, and the radio buttons are named
                ' from zero. A count of 3 checks "APNum2". A count of 0 leaves every radio button
                ' as it is.
                CType(Me.TotalAPFiltersBox.Controls("APNum" & CStr(amp.AllPassSelect.OutSelect(1) - 1)), RadioButton).Checked = True
            End If
            Dim ChanNum As Integer
            ' Filter index ChanNum - 1 feeds the controls numbered ChanNum. For example,
            ' AllPassFilters(1) fills AllPassFreq2 and AllPassQ2 inside APBox2. Setting Value
            ' outside a NumericUpDown's Minimum..Maximum throws ArgumentOutOfRangeException, which
            ' ends the sync in the Catch.
            For ChanNum = 1 To amp.AllPassFilters.Length
                CType(Me.TabAllPass.Controls("APBox" & ChanNum.ToString()).Controls("AllPassFreq" & ChanNum), NumericUpDown).Value = CDec(amp.AllPassFilters(ChanNum - 1).Frequency)
                CType(Me.TabAllPass.Controls("APBox" & ChanNum.ToString()).Controls("AllPassQ" & ChanNum), NumericUpDown).Value = CDec(amp.AllPassFilters(ChanNum - 1).Q)
            Next
            ' LF
            ' LF HP
            Me.LFHighPassType.SelectedItem = amp.LFHighPass.Type
            ' The amp stores a 1-based slope, while the list is 0-based: slope 2 selects index 1.
            ' The slope handlers add the 1 back.
            Me.LFHighPassSlope.SelectedIndex = amp.LFHighPass.Slope - 1
            Me.LFHighPassFreq.Value = CDec(amp.LFHighPass.Frequency)
            ' Red marks bypass, the same colour that the bypass click handlers toggle.
            If amp.LFHighPass.Bypass Then Me.LFHighPassBypass.BackColor = Color.Red
            ' LF LP
            Me.LFLowPassType.SelectedItem = amp.LFLowPass.Type
            Me.LFLowPassSlope.SelectedIndex = amp.LFLowPass.Slope - 1
            Me.LFLowPassFreq.Value = CDec(amp.LFLowPass.Frequency)
            If amp.LFLowPass.Bypass Then Me.LFLowPassBypass.BackColor = Color.Red
            ' LF EQ
            Dim EQNum As Integer
            ' Amp EQ entries 0..3 map to controls named with suffixes 1..4, matching the 1-based
            ' EQNum that the band handlers parse from those names.
            For EQNum = 0 To 3
                CType(Me.LFEQBox.Controls("LFEQBandwidth" & (EQNum + 1).ToString), NumericUpDown).Value = CDec(amp.LFEqualizer(EQNum).Bandwidth)
                CType(Me.LFEQBox.Controls("LFEQFrequency" & (EQNum + 1).ToString), NumericUpDown).Value = CDec(amp.LFEqualizer(EQNum).Frequency)
                CType(Me.LFEQBox.Controls("LFEQGain" & (EQNum + 1).ToString), NumericUpDown).Value = CDec(amp.LFEqualizer(EQNum).Gain)
            Next
            ' LF Gain and Delay
            ' GAIN
            ' NOTE!  These were changed to read REFERENCE values instead of actual, as per Master Control.
            '    DO NOT change back to Actual
            Me.LFGain.Value = CDec(amp.LFGain.Value)
            ' Yellow marks inverted polarity, matching the invert button toggle.
            If amp.LFGain.PolarityInverted Then Me.LFGainInvertButton.BackColor = Color.Yellow
            Me.LFDelay.Value = CDec(amp.LFDelay.Value)
            ' MF - Not Clearing on O/Ls that don't have MF or ChannelNames.Length<2
            If amp.ChannelNames.Length > 1 Then
                ' MF HP
                Me.MFHighPassType.SelectedItem = amp.MFHighPass.Type
                ' The MF block runs only when the amp lists more than one channel name, so
                ' single-channel amps leave the MF controls as they are. The slope mapping is the
                ' same Slope - 1 as for LF.
                Me.MFHighPassSlope.SelectedIndex = amp.MFHighPass.Slope - 1
                Me.MFHighPassFreq.Value = CDec(amp.MFHighPass.Frequency)
                If amp.MFHighPass.Bypass Then Me.MFHighPassBypass.BackColor = Color.Red
                ' MF LP
                Me.MFLowPassType.SelectedItem = amp.MFLowPass.Type
                Me.MFLowPassSlope.SelectedIndex = amp.MFLowPass.Slope - 1
                Me.MFLowPassFreq.Value = CDec(amp.MFLowPass.Frequency)
                If amp.MFLowPass.Bypass Then Me.MFLowPassBypass.BackColor = Color.Red
                ' MF EQ
                For EQNum = 0 To 3
                    CType(Me.MFEQBox.Controls("MFEQBandwidth" & (EQNum + 1).ToString), NumericUpDown).Value = CDec(amp.MFEqualizer(EQNum).Bandwidth)
                    CType(Me.MFEQBox.Controls("MFEQFrequency" & (EQNum + 1).ToString), NumericUpDown).Value = CDec(amp.MFEqualizer(EQNum).Frequency)
                    CType(Me.MFEQBox.Controls("MFEQGain" & (EQNum + 1).ToString), NumericUpDown).Value = CDec(amp.MFEqualizer(EQNum).Gain)
                Next
                'MF Gain and Delay
                ' GAIN
                ' NOTE!  These were changed to read REFERENCE values instead of actual, as per Master Control.
                '    DO NOT change back to Actual
                Me.MFGain.Value = CDec(amp.MFGain.Value)
                ' Yellow marks inverted MF polarity, matching MFGainInvertButton_Click.
                If amp.MFGain.PolarityInverted Then Me.MFGainInvertButton.BackColor = Color.Yellow
                Me.MFDelay.Value = CDec(amp.MFDelay.Value)
            End If
            'HF - Not Clearing on O/Ls that don't have HF
            If amp.ChannelNames.Length > 2 Then
                ' HF HP
                Me.HFHighPassType.SelectedItem = amp.HFHighPass.Type
                ' The HF block runs only when the amp lists more than two channel names. It fills
                ' the high-pass filter, the four EQ bands, gain, polarity and delay.
                Me.HFHighPassSlope.SelectedIndex = amp.HFHighPass.Slope - 1
                Me.HFHighPassFreq.Value = CDec(amp.HFHighPass.Frequency)
                If amp.HFHighPass.Bypass Then Me.HFHighPassBypass.BackColor = Color.Red
                ' HF EQ
                For EQNum = 0 To 3
                    CType(Me.HFEQBox.Controls("HFEQBandwidth" & (EQNum + 1).ToString), NumericUpDown).Value = CDec(amp.HFEqualizer(EQNum).Bandwidth)
                    CType(Me.HFEQBox.Controls("HFEQFrequency" & (EQNum + 1).ToString), NumericUpDown).Value = CDec(amp.HFEqualizer(EQNum).Frequency)
                    CType(Me.HFEQBox.Controls("HFEQGain" & (EQNum + 1).ToString), NumericUpDown).Value = CDec(amp.HFEqualizer(EQNum).Gain)
                Next
                'HF Gain and Delay
                ' GAIN
                ' NOTE!  These were changed to read REFERENCE values instead of actual, as per Master Control.
                '    DO NOT change back to Actual
                Me.HFGain.Value = CDec(amp.HFGain.Value)
                ' Yellow marks inverted HF polarity, matching HFGainInvertButton_Click.
                If amp.HFGain.PolarityInverted Then Me.HFGainInvertButton.BackColor = Color.Yellow
                Me.HFDelay.Value = CDec(amp.HFDelay.Value)
            End If
            ' This pairs with the SuspendLayout at the start. The Catch repeats it so that an
            ' error never leaves layout suspended.
            Me.ResumeLayout()
        Catch ex As Exception
            Me.ResumeLayout()
            Dim ErrMsg As String
            ErrMsg = ex.Message()
            ' The message lines are joined with a carriage return and line feed. The amp is cast
            ' to IAdjustable to read its Name, so the amp passed in is expected to implement that
            ' interface too.
            MsgBox("Error Syncing Crossover Data to Control" & Chr(13) & Chr(10) & "Amp: " & CType(amp, RCData.IAdjustable).Name & Chr(13) & Chr(10) & "Msg: " & ErrMsg)
        End Try
    End Sub
#End Region

    '======================================================================
#Region " Event Delegates "
    ''' <summary>
    ''' These delegates are the signatures of the panel's events. Frequencies travel as Integer
    ''' (rounded with Convert.ToInt32 in the handlers), while gains, Q, bandwidth and delay travel
    ''' as Double. EQ and all-pass numbers are 1-based.
    ''' </summary>
    Public Delegate Sub AllPass_FreqChangedEventHandler(ByVal APnum As Integer, ByVal newFreq As Integer)
    Public Delegate Sub AllPass_QChangedEventHandler(ByVal APnum As Integer, ByVal newQ As Double)
    Public Delegate Sub AllPass_TotalChangedEventHandler(ByVal TotalAPs As Integer)
    ''' <summary>
    ''' Delay values are sent in the units the NumericUpDown shows, converted from Decimal to
    ''' Double.
    ''' </summary>
    Public Delegate Sub HFDelayChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFEQBandwidthChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    ''' <summary>
    ''' NewValue is the rounded whole-number frequency, and EQNum is the 1..4 band suffix taken from
    ''' the control name.
    ''' </summary>
    Public Delegate Sub HFEQFrequencyChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Integer)
    Public Delegate Sub HFEQGainChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub HFGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFGainInvertEventHandler(ByVal Inverted As Boolean)
    ''' <summary>
    ''' BypassOn is True when the button has just turned red and False when it has returned to
    ''' transparent.
    ''' </summary>
    Public Delegate Sub HFHighPassBypassClickedEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub HFHighPassFreqChangedEventHandler(ByVal NewValue As Integer)
    ''' <summary>
    ''' NewValue is the 1-based slope, that is, the selected index + 1.
    ''' </summary>
    Public Delegate Sub HFHighPassSlopeChangedEventHandler(ByVal NewValue As Integer)
    ''' <summary>
    ''' NewType is the selected item's text, the same kind of value SyncToAmp selects from the amp's
    ''' filter Type.
    ''' </summary>
    Public Delegate Sub HFHighPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub LFDelayChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFEQBandwidthChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub LFEQFrequencyChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Integer)
    Public Delegate Sub LFEQGainChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub LFGainChangedEventHandler(ByVal NewValue As Double)
    ''' <summary>
    ''' Inverted reports the new state after a toggle: True means the button is now yellow.
    ''' </summary>
    Public Delegate Sub LFGainInvertEventHandler(ByVal Inverted As Boolean)
    Public Delegate Sub LFHighPassBypassClickedEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub LFHighPassFreqChangedEventHandler(ByVal NewValue As Integer)
    ''' <summary>
    ''' Like the HF slope event, this carries the list index + 1.
    ''' </summary>
    Public Delegate Sub LFHighPassSlopeChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LFHighPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub LFLowPassBypassClickedEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub LFLowPassFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LFLowPassSlopeChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LFLowPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub MFDelayChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFEQBandwidthChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub MFEQFrequencyChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Integer)
    Public Delegate Sub MFEQGainChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub MFGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFGainInvertEventHandler(ByVal Inverted As Boolean)
    Public Delegate Sub MFHighPassBypassClickedEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub MFHighPassFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub MFHighPassSlopeChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub MFHighPassTypeChangedEventHandler(ByVal NewType As String)
    ''' <summary>
    ''' This follows the same red-means-bypassed rule as the HF high-pass bypass event.
    ''' </summary>
    Public Delegate Sub MFLowPassBypassClickedEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub MFLowPassFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub MFLowPassSlopeChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub MFLowPassTypeChangedEventHandler(ByVal NewType As String)
#End Region

End Class

' Turns edits on the panel's numeric boxes, domain up-downs and buttons into typed public events,
' one per parameter of the LF, MF and HF bands, so listeners get plain values instead of control
' events. Typing in a numeric parameter box marks it red, and only Enter or leaving the box
' settles the entry. On leaving, the typed text is either committed or reverted. The shared
' FocusLost flag lets a commit made while the box no longer has focus still raise the parameter's
' event. Bypass buttons keep their on/off state in their BackColor and report the new state as a
' Boolean.
Partial Public Class EngineeringPanel
    Inherits System.Windows.Forms.UserControl

    Public Event HFThermalReleaseTimeChanged As HFThermalReleaseTimeChangedEventHandler
    ''' <summary>
    ''' Raises the event only when the user is editing the box or a lost-focus commit is running.
    ''' Value assignments made from code while the box is unfocused therefore change the display
    ''' without echoing an event back to listeners.
    ''' </summary>
    Private Sub HFThermalReleaseTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFThermalReleaseTime.ValueChanged
        If HFThermalReleaseTime.Focused Or FocusLost Then RaiseEvent HFThermalReleaseTimeChanged(HFThermalReleaseTime.Value)
    End Sub
    Public Event HFThermalSoftKneeChanged As HFThermalSoftKneeChangedEventHandler
    Private Sub HFThermalSoftKnee_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFThermalSoftKnee.ValueChanged
        If HFThermalSoftKnee.Focused Or FocusLost Then RaiseEvent HFThermalSoftKneeChanged(HFThermalSoftKnee.Value)
    End Sub
    Public Event HFPeakSetNewLimit As HFPeakSetNewLimitEventHandler
    ''' <summary>
    ''' Carries no value, so the listener decides what the new limit is.
    ''' </summary>
    Private Sub HFPeakLimitSetNewButton_Clicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFPeakSetNewButton.Click
        RaiseEvent HFPeakSetNewLimit()
    End Sub
    Public Event HFPeakLimitChanged As HFPeakLimitChangedEventHandler
    ''' <summary>
    ''' Handles HFPeakLimit despite the handler's name.
    ''' </summary>
    Private Sub HFPeakLimitVariables_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFPeakLimit.ValueChanged
        If HFPeakLimit.Focused Or FocusLost Then RaiseEvent HFPeakLimitChanged(HFPeakLimit.Value)
    End Sub
    Public Event HFPeakRatioChanged As HFPeakRatioChangedEventHandler
    ''' <summary>
    ''' HFPeakRatioChangedEventHandler takes an Integer, so the Decimal Value is converted and any
    ''' fraction is rounded to the nearest whole number.
    ''' </summary>
    Private Sub HFPeakRatio_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFPeakRatio.ValueChanged
        If HFPeakRatio.Focused Or FocusLost Then RaiseEvent HFPeakRatioChanged(HFPeakRatio.Value)
    End Sub
    Public Event HFPeakAttackTimeChanged As HFPeakAttackTimeChangedEventHandler
    Private Sub HFPeakAttackTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFPeakAttackTime.ValueChanged
        If HFPeakAttackTime.Focused Or FocusLost Then RaiseEvent HFPeakAttackTimeChanged(HFPeakAttackTime.Value)
    End Sub
    Public Event HFPeakReleaseTimeChanged As HFPeakReleaseTimeChangedEventHandler
    Private Sub HFPeakReleaseTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFPeakReleaseTime.ValueChanged
        If HFPeakReleaseTime.Focused Or FocusLost Then RaiseEvent HFPeakReleaseTimeChanged(HFPeakReleaseTime.Value)
    End Sub
    Public Event HFPeakSoftKneeChanged As HFPeakSoftKneeChangedEventHandler
    Private Sub HFPeakSoftKnee_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFPeakSoftKnee.ValueChanged
        If HFPeakSoftKnee.Focused Or FocusLost Then RaiseEvent HFPeakSoftKneeChanged(HFPeakSoftKnee.Value)
    End Sub

    Public Event PullBinButtonClick As PullBinButtonClickEventHandler
    ''' <summary>
    ''' Forwards the click with no arguments.
    ''' </summary>
    Private Sub PullBinButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PullBinButton.Click
        RaiseEvent PullBinButtonClick()
    End Sub

    ''' <summary>
    ''' Shared by the band parameter boxes that can raise events through the FocusLost path. Its red
    ''' text marks a typed entry not yet confirmed, which NumericUpDown_LoseFocus later checks.
    ''' </summary>
    Private Sub NumericUpDown_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LFPeakLimit.KeyPress, LFThermalLimit.KeyPress, LFPeakAttackTime.KeyPress, LFPeakReleaseTime.KeyPress, LFExcursionFrequency.KeyPress, LFExcursionBandwidth.KeyPress, LFExcursionGain.KeyPress, LFPeakRatio.KeyPress, LFThermalRatio.KeyPress, LFThermalReleaseTime.KeyPress, LFThermalSoftKnee.KeyPress, LFThermalAttackTime.KeyPress, LFPeakSoftKnee.KeyPress, MFPeakLimit.KeyPress, MFThermalLimit.KeyPress, MFPeakAttackTime.KeyPress, MFPeakReleaseTime.KeyPress, MFExcursionFrequency.KeyPress, MFExcursionBandwidth.KeyPress, MFExcursionGain.KeyPress, MFPeakRatio.KeyPress, MFThermalRatio.KeyPress, MFThermalReleaseTime.KeyPress, MFThermalSoftKnee.KeyPress, MFThermalAttackTime.KeyPress, MFPeakSoftKnee.KeyPress, HFPeakLimit.KeyPress, HFThermalLimit.KeyPress, HFThermalAttackTime.KeyPress, HFPeakAttackTime.KeyPress, HFPeakReleaseTime.KeyPress, HFExcursionFrequency.KeyPress, HFExcursionBandwidth.KeyPress, HFExcursionGain.KeyPress, HFPeakRatio.KeyPress, HFThermalRatio.KeyPress, HFThermalReleaseTime.KeyPress, HFThermalSoftKnee.KeyPress, HFPeakSoftKnee.KeyPress
        ' The implicit cast assumes every sender is a NumericUpDown, which holds for each control
        ' in the Handles list.
        Dim NumericUpDown As NumericUpDown = sender
        ' Enter leaves the key unhandled, so the NumericUpDown commits the text itself while still
        ' focused and the normal focused path raises the event. Black text then tells the
        ' lost-focus handler there is nothing left to settle. Every other character, Backspace
        ' included, turns the text red. Arrow keys and spin buttons raise no KeyPress and never
        ' mark the box.
        If e.KeyChar.Equals(Chr(Keys.Enter)) Then
            NumericUpDown.ForeColor = Color.Black
            e.Handled = False
        Else
            NumericUpDown.ForeColor = Color.Red
        End If
    End Sub

    Private Sub NumericUpDown_LoseFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFPeakLimit.LostFocus, LFThermalLimit.LostFocus, LFPeakAttackTime.LostFocus, LFPeakReleaseTime.LostFocus, LFExcursionFrequency.LostFocus, LFExcursionBandwidth.LostFocus, LFExcursionGain.LostFocus, LFPeakRatio.LostFocus, LFThermalRatio.LostFocus, LFThermalReleaseTime.LostFocus, LFThermalSoftKnee.LostFocus, LFThermalAttackTime.LostFocus, LFPeakSoftKnee.LostFocus, MFPeakLimit.LostFocus, MFThermalLimit.LostFocus, MFPeakAttackTime.LostFocus, MFPeakReleaseTime.LostFocus, MFExcursionFrequency.LostFocus, MFExcursionBandwidth.LostFocus, MFExcursionGain.LostFocus, MFPeakRatio.LostFocus, MFThermalRatio.LostFocus, MFThermalReleaseTime.LostFocus, MFThermalSoftKnee.LostFocus, MFThermalAttackTime.LostFocus, MFPeakSoftKnee.LostFocus, HFPeakLimit.LostFocus, HFThermalLimit.LostFocus, HFThermalAttackTime.LostFocus, HFPeakAttackTime.LostFocus, HFPeakReleaseTime.LostFocus, HFExcursionFrequency.LostFocus, HFExcursionBandwidth.LostFocus, HFExcursionGain.LostFocus, HFPeakRatio.LostFocus, HFThermalRatio.LostFocus, HFThermalReleaseTime.LostFocus, HFThermalSoftKnee.LostFocus, HFPeakSoftKnee.LostFocus
        ' Only red boxes, meaning text typed but not confirmed with Enter, are validated. A black
        ' box keeps its value untouched.
        If CType(sender, NumericUpDown).ForeColor <> Color.Black Then
            CType(sender, NumericUpDown).ForeColor = Color.Black
            Dim Text As Double
            ' The local named Text receives the parsed number, while the property of the same name
            ' is still read through the control.
            If GlobalFunctions.TryParseDouble(CType(sender, NumericUpDown).Text, Text) Then
                ' Both bounds are inclusive. With Minimum 0 and Maximum 10, typing 10 commits, but
                ' typing 12 falls to the Else branch and the box shows its old Value again.
                If CType(sender, NumericUpDown).Minimum <= Text And CType(sender, NumericUpDown).Maximum >= Text Then
                    ' The box has already lost focus, so the ValueChanged handler would otherwise
                    ' ignore the change. The flag is raised just for the assignment and cleared
                    ' right after. If the committed number equals the current Value, no
                    ' ValueChanged fires and no event goes out.
                    FocusLost = True
                    ' Assigns the string, which is implicitly converted to Decimal, rather than
                    ' the parsed Double.
                    CType(sender, NumericUpDown).Value = CType(sender, NumericUpDown).Text
                    FocusLost = False
                Else
                    ' An out-of-range entry is dropped and the display is restored from Value, so
                    ' listeners never see it.
                    CType(sender, NumericUpDown).Text = CType(sender, NumericUpDown).Value
                End If
            Else
                ' Text that does not parse is discarded the same way.
                CType(sender, NumericUpDown).Text = CType(sender, NumericUpDown).Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scales the reference Kv by the amplitude ratio 10^(dB/20). At 0 dB it returns Kv unchanged.
    ''' For 6 dB with Kv 2 the result is about 1.995 × 2 ≈ 3.99, and negative dB gives less than Kv.
    ''' </summary>
    Private Function dBtoVolts(ByVal dBVolts As Double, ByVal Kv As Double) As Double
        ' V1/V2 = 10^(L/20)
        ' V1 = V2 * 10^(L/20)
        ' P1/P2 = (V1^2/R)/(V2^2/R)
        ' L = 10 * log[(V1^2/R)/(V2^2/R)]
        ' Kv * 10^(L/20) = V0-pk
        Dim Volts As Double = (10 ^ (dBVolts / 20)) * Kv
        Return Volts
    End Function
    ''' <summary>
    ''' Uses the same amplitude law with Ki as the reference. For -20 dB and Ki 5 the ratio is 10^-1
    ''' = 0.1, giving 0.5.
    ''' </summary>
    Private Function dBtoAmps(ByVal dBAmps As Double, ByVal Ki As Double) As Double
        ' I1/I2 = 10^(L/20)
        ' I1 = I2 * 10^(L/20)
        ' P1/P2 = (I1^2/R)/(I2^2/R)
        ' L = 10 * log[I1^2/R)/(I2^2/R)]
        ' Ki * 10^(L/20) = I0-pk
        Dim Amps As Double = (10 ^ (dBAmps / 20)) * Ki
        Return Amps
    End Function

    Public Event LFLowPassTypeChanged As LFLowPassTypeChangedEventHandler
    Private Sub LFLowPassType_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFLowPassType.SelectedItemChanged
        ' Fires only while the control has focus, with no FocusLost path. The selected item is
        ' passed as the String the delegate expects.
        If LFLowPassType.Focused Then RaiseEvent LFLowPassTypeChanged(LFLowPassType.SelectedItem)
    End Sub
    Public Event LFLowPassSlopeChanged As LFLowPassSlopeChangedEventHandler
    Private Sub LFLowPassSlope_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFLowPassSlope.SelectedItemChanged
        ' Reports a 1-based slope, so the first list item gives 1. With no selection,
        ' SelectedIndex is -1 and 0 is sent.
        If LFLowPassSlope.Focused Then RaiseEvent LFLowPassSlopeChanged(LFLowPassSlope.SelectedIndex + 1)
    End Sub
    Public Event LFLowPassFrequencyChanged As LFLowPassFrequencyChangedEventHandler
    Private Sub LFLowPassFreq_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFLowPassFreq.ValueChanged
        ' The frequency Value is converted to the delegate's Integer, so a fractional setting is
        ' rounded. This box is outside the red-text/lost-focus lists, so only a change made while
        ' focused reaches listeners.
        If LFLowPassFreq.Focused Then RaiseEvent LFLowPassFrequencyChanged(LFLowPassFreq.Value)
    End Sub
    Public Event LFLowPassBypassClicked As LFLowPassBypassClickedEventHandler
    ''' <summary>
    ''' The button's colour is the bypass state: red means bypassed. The handler flips the colour
    ''' and sends True when switching to red, False when switching back to Transparent.
    ''' </summary>
    Private Sub LFLowPassBypass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFLowPassBypass.Click
        If LFLowPassBypass.BackColor <> Color.Red Then
            LFLowPassBypass.BackColor = Color.Red
            RaiseEvent LFLowPassBypassClicked(True)
        Else
            LFLowPassBypass.BackColor = Color.Transparent
            RaiseEvent LFLowPassBypassClicked(False)
        End If
    End Sub

    Public Event MFHighPassTypeChanged As MFHighPassTypeChangedEventHandler
    Private Sub MFHighPassType_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFHighPassType.SelectedItemChanged
        ' Same focused-only rule as the LF low-pass type; the selected item goes out as a String.
        If MFHighPassType.Focused Then RaiseEvent MFHighPassTypeChanged(MFHighPassType.SelectedItem)
    End Sub
    Public Event MFHighPassSlopeChanged As MFHighPassSlopeChangedEventHandler
    Private Sub MFHighPassSlope_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFHighPassSlope.SelectedItemChanged
        ' Also 1-based, with -1 becoming 0 when nothing is selected.
        If MFHighPassSlope.Focused Then RaiseEvent MFHighPassSlopeChanged(MFHighPassSlope.SelectedIndex + 1)
    End Sub
    Public Event MFHighPassFrequencyChanged As MFHighPassFrequencyChangedEventHandler
    Private Sub MFHighPassFreq_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFHighPassFreq.ValueChanged
        If MFHighPassFreq.Focused Then RaiseEvent MFHighPassFrequencyChanged(MFHighPassFreq.Value)
    End Sub
    Public Event MFHighPassBypassClicked As MFHighPassBypassClickedEventHandler
    ''' <summary>
    ''' Same red/Transparent toggle as the LF low-pass bypass, reported through the MF high-pass
    ''' event.
    ''' </summary>
    Private Sub MFHighPassBypass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFHighPassBypass.Click
        If MFHighPassBypass.BackColor <> Color.Red Then
            MFHighPassBypass.BackColor = Color.Red
            RaiseEvent MFHighPassBypassClicked(True)
        Else
            MFHighPassBypass.BackColor = Color.Transparent
            RaiseEvent MFHighPassBypassClicked(False)
        End If
    End Sub

    ''' <summary>
    ''' These six limiter bypass events are all raised from LimiterBypassButton_Click, which picks
    ''' one by the clicked button's name.
    ''' </summary>
    Public Event LFThermalBypassClicked As LFThermalBypassClickedEventHandler
    Public Event LFPeakBypassClicked As LFPeakBypassClickedEventHandler
    Public Event MFThermalBypassClicked As MFThermalBypassClickedEventHandler
    Public Event MFPeakBypassClicked As MFPeakBypassClickedEventHandler
    Public Event HFThermalBypassClicked As HFThermalBypassClickedEventHandler
    Public Event HFPeakBypassClicked As HFPeakBypassClickedEventHandler

    Private Sub LimiterBypassButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFThermalBypassButton.Click, LFPeakBypassButton.Click, MFThermalBypassButton.Click, MFPeakBypassButton.Click, HFThermalBypassButton.Click, HFPeakBypassButton.Click
        Dim label As Button = sender
        Dim Bypass As Boolean = True
        ' In this single-line If, everything after Else, including the Bypass = False after the
        ' colon, runs only when the button was already red. A click on a non-red button turns it
        ' red and sends True. A click on a red one restores the grey 201,203,202 and sends False.
        If label.BackColor <> Color.Red Then label.BackColor = Color.Red Else label.BackColor = Color.FromArgb(201, 203, 202) : Bypass = False
        ' Select Case True takes the first Case whose prefix matches the button's Name. The six
        ' prefixes do not overlap, so order does not matter. A button whose name matches none of
        ' them changes colour but raises no event.
        Select Case True
            Case label.Name.StartsWith("LFThermal") : RaiseEvent LFThermalBypassClicked(Bypass)
            Case label.Name.StartsWith("LFPeak") : RaiseEvent LFPeakBypassClicked(Bypass)
            Case label.Name.StartsWith("MFThermal") : RaiseEvent MFThermalBypassClicked(Bypass)
            Case label.Name.StartsWith("MFPeak") : RaiseEvent MFPeakBypassClicked(Bypass)
            Case label.Name.StartsWith("HFThermal") : RaiseEvent HFThermalBypassClicked(Bypass)
            Case label.Name.StartsWith("HFPeak") : RaiseEvent HFPeakBypassClicked(Bypass)
        End Select
    End Sub

    ''' <summary>
    ''' Ratio and frequency values are declared Integer, so their Decimal sources are rounded when
    ''' passed. Limits, times, gains, bandwidths and knees keep fractions as Double. The SetNewLimit
    ''' and PullBin handlers take no arguments.
    ''' </summary>
    Public Delegate Sub HFExcursionBandwidthChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFExcursionFrequencyChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HFExcursionGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFPeakAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFPeakBypassClickedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub HFPeakLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFPeakRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HFPeakReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFPeakSetNewLimitEventHandler()
    Public Delegate Sub HFPeakSoftKneeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFThermalAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFThermalBypassClickedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub HFThermalLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFThermalRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HFThermalReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFThermalSetNewLimitEventHandler()
    Public Delegate Sub HFThermalSoftKneeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFExcursionBandwidthChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFExcursionFrequencyChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LFExcursionGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFLowPassBypassClickedEventHandler(ByVal Bypass As Boolean)
    ''' <summary>
    ''' The low-pass and high-pass frequency and slope handlers take Integer, matching the rounded
    ''' frequency and the 1-based slope index sent by their raisers.
    ''' </summary>
    Public Delegate Sub LFLowPassFrequencyChangedEventHandler(ByVal NewFrequency As Integer)
    Public Delegate Sub LFLowPassSlopeChangedEventHandler(ByVal NewSlope As Integer)
    Public Delegate Sub LFLowPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub LFPeakAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFPeakBypassClickedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub LFPeakLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFPeakRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LFPeakReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFPeakSetNewLimitEventHandler()
    Public Delegate Sub LFPeakSoftKneeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFThermalAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFThermalBypassClickedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub LFThermalLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFThermalRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LFThermalReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFThermalSetNewLimitEventHandler()
    Public Delegate Sub LFThermalSoftKneeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFExcursionBandwidthChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFExcursionFrequencyChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub MFExcursionGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFHighPassBypassClickedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub MFHighPassFrequencyChangedEventHandler(ByVal NewFrequency As Integer)
    Public Delegate Sub MFHighPassSlopeChangedEventHandler(ByVal NewSlope As Integer)
    Public Delegate Sub MFHighPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub MFPeakAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFPeakBypassClickedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub MFPeakLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFPeakRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub MFPeakReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFPeakSetNewLimitEventHandler()
    Public Delegate Sub MFPeakSoftKneeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFThermalAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFThermalBypassClickedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub MFThermalLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFThermalRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub MFThermalReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFThermalSetNewLimitEventHandler()
    Public Delegate Sub MFThermalSoftKneeChangedEventHandler(ByVal NewValue As Double)
    ''' <summary>
    ''' Signature of the PullBinButtonClick event raised by PullBinButton_Click.
    ''' </summary>
    Public Delegate Sub PullBinButtonClickEventHandler()

End Class

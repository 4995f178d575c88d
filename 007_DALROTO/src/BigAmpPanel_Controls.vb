Imports System.Math
Imports RCData
Imports RCData.Packets

Partial Public Class BigAmpPanel
    Inherits System.Windows.Forms.UserControl

    'MUSIC FILTER PANEL CONTROLS
    'Connection Panel
    Public Event CNTxBundleChanged As CNTxBundleChangedEventHandler
    Private Sub CNTxBundle_ValueChanged(ByVal TxNum As Integer, ByVal NewBundle As Integer) Handles _ConnectPanel.CNTxBundleChanged
        ' Only transmitters 1 and 2 have a control to mark. Any other TxNum still raises the
        ' event, with nothing marked.
        Select Case TxNum
            Case 1
                Dirty(_ConnectPanel.CNTx1Bundle)
            Case 2
                Dirty(_ConnectPanel.CNTx2Bundle)
        End Select
        RaiseEvent CNTxBundleChanged(TxNum, NewBundle)
    End Sub
    Public Event CNTxBRChanged As CNTxBRChangedEventHandler
    Private Sub CNTxBR_SelectedItemChanged(ByVal TxNum As Integer, ByVal ChNum As Integer, ByVal NewBR As IBundles.BitResolution) Handles _ConnectPanel.CNTxBRChanged
        ' Only TxNum 1 or 2 with ChNum 1 or 2 marks a control. Other combinations still raise the
        ' event unmarked.
        Select Case TxNum
            Case 1
                Select Case ChNum
                    Case 1
                        Dirty(_ConnectPanel.CNTx1BR1)
                    Case 2
                        Dirty(_ConnectPanel.CNTx1BR2)
                End Select
            Case 2
                Select Case ChNum
                    Case 1
                        Dirty(_ConnectPanel.CNTx2BR1)
                    Case 2
                        Dirty(_ConnectPanel.CNTx2BR2)
                End Select
        End Select
        RaiseEvent CNTxBRChanged(TxNum, ChNum, NewBR)
    End Sub

    'EQ Panel
    Public Event EQBypassClick As EQBypassClickEventHandler
    Friend Sub EQBypass_Click(ByVal EQNum As Integer, ByVal BypassOn As Boolean) Handles _ControlPanel.EQBypassClick
        ' The control is found by name, so an EQ bypass button must be named "EQBypass" followed
        ' by its number; EQNum 3 finds "EQBypass3". GainPEQ, FreqPEQ and BndwPEQ below follow the
        ' same naming rule.
        Dirty(_ControlPanel.EQPanel.Controls("EQBypass" & EQNum.ToString))
        RaiseEvent EQBypassClick(EQNum, BypassOn)
    End Sub
    Public Event GainPEQValueChanged As GainPEQValueChangedEventHandler
    Private Sub GainPEQ_ValueChanged(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _ControlPanel.GainPEQValueChanged
        Dirty(_ControlPanel.EQPanel.Controls("GainPEQ" & EQNum.ToString))
        RaiseEvent GainPEQValueChanged(EQNum, NewValue)
    End Sub
    Public Event FreqPEQValueChanged As FreqPEQValueChangedEventHandler
    Private Sub FreqPEQ_ValueChanged(ByVal EQNum As Integer, ByVal NewValue As Integer) Handles _ControlPanel.FreqPEQValueChanged
        Dirty(_ControlPanel.EQPanel.Controls("FreqPEQ" & EQNum.ToString))
        RaiseEvent FreqPEQValueChanged(EQNum, NewValue)
    End Sub
    Public Event BndwPEQValueChanged As BndwPEQValueChangedEventHandler
    Private Sub BndwPEQ_ValueChanged(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _ControlPanel.BndwPEQValueChanged
        Dirty(_ControlPanel.EQPanel.Controls("BndwPEQ" & EQNum.ToString))
        RaiseEvent BndwPEQValueChanged(EQNum, NewValue)
    End Sub

    'Advanced Filter Panel
    Public Event HighShelfGainChanged As HighShelfGainChangedEventHandler
    Private Sub HighshelfGain_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.HighShelfGainChanged
        Dirty(_ControlPanel.HighshelfGain)
        RaiseEvent HighShelfGainChanged(NewValue)
    End Sub
    Public Event HighShelfFreqChanged As HighShelfFreqChangedEventHandler
    Private Sub HighshelfFrequency_ValueChanged(ByVal NewValue As Integer) Handles _ControlPanel.HighShelfFreqChanged
        Dirty(_ControlPanel.HighshelfFrequency)
        RaiseEvent HighShelfFreqChanged(NewValue)
    End Sub
    Public Event HighShelfBypassClick As HighShelfBypassClickEventHandler
    Friend Sub HighShelfBypass_Click(ByVal BypassOn As Boolean) Handles _ControlPanel.HighShelfBypassClick
        Dirty(_ControlPanel.HighShelfBypass)
        RaiseEvent HighShelfBypassClick(BypassOn)
    End Sub
    Public Event LowShelfGainChanged As LowShelfGainChangedEventHandler
    Private Sub LowshelfGain_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.LowShelfGainChanged
        Dirty(_ControlPanel.LowshelfGain)
        RaiseEvent LowShelfGainChanged(NewValue)
    End Sub
    Public Event LowShelfFreqChanged As LowShelfFreqChangedEventHandler
    Private Sub LowshelfFrequency_ValueChanged(ByVal NewValue As Integer) Handles _ControlPanel.LowShelfFreqChanged
        Dirty(_ControlPanel.LowshelfFrequency)
        RaiseEvent LowShelfFreqChanged(NewValue)
    End Sub
    Public Event LowShelfBypassClick As LowShelfBypassClickEventHandler
    Friend Sub LowShelfBypass_Click(ByVal BypassOn As Boolean) Handles _ControlPanel.LowShelfBypassClick
        Dirty(_ControlPanel.LowShelfBypass)
        RaiseEvent LowShelfBypassClick(BypassOn)
    End Sub
    Public Event HighPassTypeChanged As HighPassTypeChangedEventHandler
    Private Sub HightypeListBox_SelectedItemChanged(ByVal NewType As String) Handles _ControlPanel.HighPassTypeChanged
        Dirty(_ControlPanel.HightypeListBox)
        RaiseEvent HighPassTypeChanged(NewType)
    End Sub
    Public Event HighPassSlopeChanged As HighPassSlopeChangedEventHandler
    Private Sub HighSlopeListBox_SelectedItemChanged(ByVal NewValue As Integer) Handles _ControlPanel.HighPassSlopeChanged
        Dirty(_ControlPanel.HighSlopeListBox)
        RaiseEvent HighPassSlopeChanged(NewValue)
    End Sub
    Public Event HighPassFreqChanged As HighPassFreqChangedEventHandler
    Private Sub FreqhighListBox_ValueChanged(ByVal NewValue As Integer) Handles _ControlPanel.HighPassFreqChanged
        Dirty(_ControlPanel.FreqhighListBox)
        RaiseEvent HighPassFreqChanged(NewValue)
    End Sub
    Public Event HighPassBypassClick As HighPassBypassClickEventHandler
    Friend Sub HighPassBypass_Click(ByVal Bypassed As Boolean) Handles _ControlPanel.HighPassBypassClick
        Dirty(_ControlPanel.HighPassBypass)
        RaiseEvent HighPassBypassClick(Bypassed)
    End Sub
    Public Event LowPassTypeChanged As LowPassTypeChangedEventHandler
    Private Sub LowtypeListBox_SelectedItemChanged(ByVal NewType As String) Handles _ControlPanel.LowPassTypeChanged
        Dirty(_ControlPanel.LowtypeListBox)
        RaiseEvent LowPassTypeChanged(NewType)
    End Sub
    Public Event LowPassSlopeChanged As LowPassSlopeChangedEventHandler
    Private Sub LowSlopeListBox_SelectedItemChanged(ByVal NewValue As Integer) Handles _ControlPanel.LowPassSlopeChanged
        Dirty(_ControlPanel.LowSlopeListBox)
        RaiseEvent LowPassSlopeChanged(NewValue)
    End Sub
    Public Event LowPassFreqChanged As LowPassFreqChangedEventHandler
    Private Sub FreqlowListbox_ValueChanged(ByVal NewValue As Integer) Handles _ControlPanel.LowPassFreqChanged
        Dirty(_ControlPanel.FreqlowListbox)
        RaiseEvent LowPassFreqChanged(NewValue)
    End Sub
    Public Event LowPassBypassClick As LowPassBypassClickEventHandler
    Friend Sub LowPassBypass_Click(ByVal BypassOn As Boolean) Handles _ControlPanel.LowPassBypassClick
        Dirty(_ControlPanel.LowPassBypass)
        RaiseEvent LowPassBypassClick(BypassOn)
    End Sub

    Public Event BypassAllFiltersButtonClick As BypassAllFiltersButtonClickEventHandler
    Friend Sub BypassAllFiltersButton_Click(ByVal BypassAllOn As Boolean) Handles _ControlPanel.BypassAllFiltersButtonClick
        Dirty(_ControlPanel.BypassAllFiltersButton)
        RaiseEvent BypassAllFiltersButtonClick(BypassAllOn)
    End Sub

    'COMPRESSOR CONTROLS
    Public Event BypassCompressorButtonClick As BypassCompressorButtonClickEventHandler
    Private Sub BypassCompressorButton_Click(ByVal BypassOn As Boolean) Handles _ControlPanel.BypassCompressorButtonClick
        Dirty(_ControlPanel.BypassCompressorButton)
        RaiseEvent BypassCompressorButtonClick(BypassOn)
    End Sub
    Public Event ThresholdUpDownValueChanged As ThresholdUpDownValueChangedEventHandler
    Private Sub ThresholdUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.ThresholdUpDownValueChanged
        Dirty(_ControlPanel.ThresholdUpDown)
        RaiseEvent ThresholdUpDownValueChanged(NewValue)
    End Sub

    Public Event RatioUpDownValueChanged As RatioUpDownValueChangedEventHandler
    Private Sub RatioUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.RatioUpDownValueChanged
        Dirty(_ControlPanel.RatioUpDown)
        RaiseEvent RatioUpDownValueChanged(NewValue)
    End Sub

    Public Event AttackUpDownValueChanged As AttackUpDownValueChangedEventHandler
    Private Sub AttackUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.AttackUpDownValueChanged
        Dirty(_ControlPanel.AttackUpDown)
        RaiseEvent AttackUpDownValueChanged(NewValue)
    End Sub

    Public Event ReleaseUpDownValueChanged As ReleaseUpDownValueChangedEventHandler
    Private Sub ReleaseUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.ReleaseUpDownValueChanged
        Dirty(_ControlPanel.ReleaseUpDown)
        RaiseEvent ReleaseUpDownValueChanged(NewValue)
    End Sub

    Public Event SoftUpDownValueChanged As SoftUpDownValueChangedEventHandler
    Private Sub SoftUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.SoftUpDownValueChanged
        Dirty(_ControlPanel.SoftUpDown)
        RaiseEvent SoftUpDownValueChanged(NewValue)
    End Sub

    Public Event MakeUpGainUpDownValueChanged As MakeUpGainUpDownValueChangedEventHandler
    Private Sub MakeUpGainUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.MakeUpGainUpDownValueChanged
        ' The slider and the up-down both raise this one event. Focus tells which of them the user
        ' moved, so that control is the one marked.
        If _ControlPanel.MakeUpGainSlider.Focused Then
            Dirty(_ControlPanel.MakeUpGainSlider)
        Else
            Dirty(_ControlPanel.MakeUpGainUpDown)
        End If
        RaiseEvent MakeUpGainUpDownValueChanged(NewValue)
    End Sub

    Public Event DelayUpDownValueChanged As DelayUpDownValueChangedEventHandler
    ''' <summary>
    ''' Handles both the up-down event and the slider event. Focus moves to the up-down first, so
    ''' the up-down is the control that ends up focused and marked, whichever one changed.
    ''' </summary>
    Private Sub DelayUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.DelayUpDownValueChanged, _ControlPanel.DelaySliderValueChanged
        _ControlPanel.DelayUpDown.Focus()
        Dirty(_ControlPanel.DelayUpDown)
        RaiseEvent DelayUpDownValueChanged(NewValue)
    End Sub

    'DUCKER CONTROLS
    Public Event DuckerOnOffCheck_Changed As DuckerOnOffCheck_ChangedEventHandler
    Private Sub DuckerOnOff_CheckedChanged(ByVal DuckerOn As Boolean) Handles _ControlPanel.DuckerOnOffCheck_Changed
        'handle events from UI, make sure that change bar is on
        Dirty(_ControlPanel.DuckerOnOff)
        RaiseEvent DuckerOnOffCheck_Changed(DuckerOn)
    End Sub
    Public Event DuckerAttack_Changed As DuckerAttack_ChangedEventHandler
    Private Sub DuckerAttackUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.DuckerAttack_Changed
        Dirty(_ControlPanel.DuckerAttackUpDown)
        RaiseEvent DuckerAttack_Changed(NewValue)
    End Sub
    Public Event DuckerHold_Changed As DuckerHold_ChangedEventHandler
    Private Sub DuckerHoldUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.DuckerHold_Changed
        Dirty(_ControlPanel.DuckerHoldUpDown)
        RaiseEvent DuckerHold_Changed(NewValue)
    End Sub
    Public Event DuckerRelease_Changed As DuckerRelease_ChangedEventHandler
    Private Sub DuckerReleaseUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.DuckerRelease_Changed
        Dirty(_ControlPanel.DuckerReleaseUpDown)
        RaiseEvent DuckerRelease_Changed(NewValue)
    End Sub
    Public Event DuckerThreshold_Changed As DuckerThreshold_ChangedEventHandler
    Private Sub DuckerThresholdUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.DuckerThreshold_Changed
        Dirty(_ControlPanel.DuckerThresholdUpDown)
        RaiseEvent DuckerThreshold_Changed(NewValue)
    End Sub

    'MUSIC FILTER CONVERSIONS
    Friend Function SliderToFreq(ByVal sliderval As Double) As Integer
        ' The slider works in tenths, so slider 125 becomes 12.5 here. Each frequency decade takes
        ' nine units: 1 to 9 maps to 20 to 100 Hz, 9 to 18 to 100 to 1000 Hz, 18 to 27 to 1 kHz to
        ' 10 kHz, and 27 upward maps from 10 kHz up.
        sliderval = sliderval / 10
        If sliderval >= 1 And sliderval < 9 Then
            ' Adjacent segments meet at their edges, so the curve has no jumps; 9 gives 100 from
            ' either formula. Slider 125 gives 100 + 3.5 * 100 = 450 Hz, and the Double result is
            ' rounded to an Integer on return.
            Return 20 + ((sliderval - 1) * 10)
        ElseIf sliderval < 18 Then
            Return 100 + ((sliderval - 9) * 100)
        ElseIf sliderval < 27 Then
            Return 1000 + ((sliderval - 18) * 1000)
        Else
            Return 10000 + ((sliderval - 27) * 10000)
        End If
    End Function

    ''' <summary>
    ''' Inverse of SliderToFreq with the same segment edges: 450 Hz gives (350 / 100) + 9 = 12.5,
    ''' returned as slider 125.
    ''' </summary>
    Friend Function FreqToSlider(ByVal FreqVal As Integer) As Integer
        Dim fval As Double
        If FreqVal < 100 Then
            fval = ((FreqVal - 20) / 10) + 1
        ElseIf FreqVal < 1000 Then
            fval = ((FreqVal - 100) / 100) + 9
        ElseIf FreqVal < 10000 Then
            fval = ((FreqVal - 1000) / 1000) + 18
        Else
            fval = ((FreqVal - 10000) / 10000) + 27
        End If
        ' Rounding to Integer snaps frequencies between slider steps to the nearest step; 455 Hz
        ' gives 125.5, returned as 126.
        Return fval * 10
    End Function

    ''' <summary>
    ''' Above slider -100 each step is 0.1 dB, so slider -50 gives -5 dB. From -100 down each step
    ''' is 1 dB, so slider -120 gives -30 dB. Both segments meet at slider -100, which is -10 dB.
    ''' </summary>
    Friend Function SliderToGain(ByVal sliderval As Double) As Integer
        ' A positive slider value matches neither branch, so the function returns 0.
        If sliderval <= 0 And sliderval > -100 Then
            ' The Integer return rounds halves to even: slider -55 gives -5.5, returned as -6.
            Return sliderval / 10
        ElseIf sliderval <= -100 Then
            Return sliderval + 90
        End If
    End Function

    ''' <summary>
    ''' Inverse of SliderToGain: -5 dB gives slider -50. -10 dB goes through the lower branch and
    ''' gives -100. -30 dB gives -120.
    ''' </summary>
    Friend Function GainToSlider(ByVal GainVal As Integer) As Integer
        Dim gval As Double
        If GainVal > -10 Then
            gval = GainVal * 10
        Else
            gval = GainVal - 90
        End If
        Return CInt(gval)
    End Function

    'PEQ HELPER FUNCTIONS: PEQNUM is the index of the PEQ Array (i.e. PEQ #1 has index 0 in array)
    Private Function ActivePEQ() As Integer
        Dim PEQNum As Integer = 0
        Return PEQNum
    End Function

    Public Event AllPass_QChanged As AllPass_QChangedEventHandler
    Private Sub AllPassQ_ValueChanged(ByVal APnum As Integer, ByVal newQ As Double) Handles _CrossoverPanel.AllPass_QChanged
        ' This is a two-level name lookup: first the group box "APBox" plus the number, then
        ' "AllPassQ" plus the number inside it. If the group box is missing, the Controls indexer
        ' gives Nothing and the second lookup throws.
        Dirty(_CrossoverPanel.TabAllPass.Controls("APBox" & APnum.ToString).Controls("AllPassQ" & APnum.ToString))
        RaiseEvent AllPass_QChanged(APnum, newQ)
    End Sub
    Public Event AllPass_FreqChanged As AllPass_FreqChangedEventHandler
End Class

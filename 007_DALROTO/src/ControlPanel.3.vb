Imports RDL
Imports DALROTO.GlobalFunctions
Imports DALROTO.HelperFunctions


Partial Public Class ControlPanel
    Inherits System.Windows.Forms.UserControl

#Region "Peaks"

    Private Sub FreqPEQ_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FreqPEQ1.ValueChanged, FreqPEQ2.ValueChanged, FreqPEQ3.ValueChanged, FreqPEQ4.ValueChanged, FreqPEQ5.ValueChanged, FreqPEQ6.ValueChanged, FreqPEQ7.ValueChanged, FreqPEQ8.ValueChanged

        ' Check to see if the focus is actually within the numeric updown and
        ' if not then make sure that the numeric updown actually lost focus
        ' This is to make sure it is not an automatically generated event
        Dim changedobject As NumericUpDown = CType(sender, NumericUpDown)
        ' Acts only when the user is in the control or FocusLost is set. Values loaded from code
        ' otherwise leave the chart and the host untouched.
        If changedobject.Focused = True Or FocusLost = True Then
            ' Takes the band number from the control's name after its seven-letter prefix, so
            ' "FreqPEQ3" gives 3. Renaming a control to another prefix length breaks this parse.
            Dim index As Integer = Integer.Parse(changedobject.Name.Substring(7))
            ' SelectedEQ is set first and the same number then indexes the chart, so the graph and
            ' the event agree on which band changed.
            FilterGraph.Chart.SelectedEQ = index
            FilterGraph.Chart(FilterGraph.Chart.SelectedEQ).Frequency = Convert.ToInt32(changedobject.Value)

            RaiseEvent FreqPEQValueChanged(index, Convert.ToInt32(changedobject.Value))
        End If

        ' Runs even when the focus check fails, so the step size follows values set from code as
        ' well. The step is one tenth of the value's power of ten: 250 Hz gives steps of 10, 1000
        ' Hz gives 100, 50 Hz gives 1.
        changedobject.Increment = CDec(10 ^ (Math.Floor(Math.Log10(Convert.ToDouble(changedobject.Value))) - 1))
    End Sub

    Private Sub BndwPEQ_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BndwPEQ1.ValueChanged, BndwPEQ2.ValueChanged, BndwPEQ3.ValueChanged, BndwPEQ4.ValueChanged, BndwPEQ5.ValueChanged, BndwPEQ6.ValueChanged, BndwPEQ7.ValueChanged, BndwPEQ8.ValueChanged

        ' Check to see if the focus is actually within the numeric updown and
        ' if not then make sure that the numeric updown actually lost focus
        ' This is to make sure it is not an automatically generated event
        Dim changedobject As NumericUpDown = CType(sender, NumericUpDown)
        If changedobject.Focused = True Or FocusLost = True Then
            ' Same seven-letter prefix rule as the frequency handler: "BndwPEQ5" gives 5.
            Dim index As Integer = Integer.Parse(changedobject.Name.Substring(7))
            FilterGraph.Chart.SelectedEQ = index
            FilterGraph.Chart(FilterGraph.Chart.SelectedEQ).Bandwidth = Convert.ToDouble(changedobject.Value)

            RaiseEvent BndwPEQValueChanged(index, Convert.ToDouble(changedobject.Value))
        End If
    End Sub

#End Region

#Region "High Shelf"

    ''' <summary>
    ''' Disables the bypass button and check box along with the value controls; nothing in this
    ''' class enables them again.
    ''' </summary>
    Public Sub DisableHighShelf()
        HighShelfBypass.Enabled = False
        HighshelfFrequency.Enabled = False
        HighshelfGain.Enabled = False
        HighShelfCheck.Enabled = False
    End Sub

    Private Sub HighshelfGain_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HighshelfGain.ValueChanged
        ' Same focus rule as the peak bands: values set from code are neither drawn nor reported.
        If HighshelfGain.Focused = True Or FocusLost = True Then
            FilterGraph.Chart.HighShelf.Gain = Convert.ToDouble(HighshelfGain.Value)
            RaiseEvent HighShelfGainChanged(Convert.ToDouble(HighshelfGain.Value))
        End If
    End Sub

    Private Sub HighshelfFrequency_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HighshelfFrequency.ValueChanged
        If HighshelfFrequency.Focused = True Or FocusLost = True Then
            FilterGraph.Chart.HighShelf.Frequency = Convert.ToInt32(HighshelfFrequency.Value)
            RaiseEvent HighShelfFreqChanged(Convert.ToInt32(HighshelfFrequency.Value))
        End If

        ' Updated outside the focus check. 2000 Hz gives a step of 100 and 200 Hz a step of 10.
        HighshelfFrequency.Increment = CDec(10 ^ (Math.Floor(Math.Log10(Convert.ToDouble(HighshelfFrequency.Value))) - 1))
    End Sub

    Friend Sub HighShelfBypass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HighShelfBypass.Click
        If HighShelfBypass.Focused = True Or FocusLost = True Then
            ' The bypass state is read back from the image on the button, so the image shown is
            ' the only record of whether the shelf is bypassed. Every branch must swap the image
            ' along with the chart flag.
            If BitMapEquals(CType(HighShelfBypass.BackgroundImage, System.Drawing.Bitmap), My.Resources.high_shelf_on) Then
                FilterGraph.Chart.HighShelf.Bypass = True
                HighShelfBypass.BackgroundImage = My.Resources.high_shelf_off
                RaiseEvent HighShelfBypassClick(True)
            Else
                FilterGraph.Chart.HighShelf.Bypass = False
                HighShelfBypass.BackgroundImage = My.Resources.high_shelf_on
                RaiseEvent HighShelfBypassClick(False)

                ' if any individual filter in any channel is pressed and we had bypassed all the filters then release the bypass button and set it's visual appearance to be unbyassed.
                If BypassAllFiltersButton.ForeColor.Equals(Color.White) = False Then
                    BypassAllFiltersButton.ForeColor = Color.White
                    BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
                End If
            End If
        End If
    End Sub

#End Region

#Region "Low Shelf"

    Public Sub DisableLowShelf()
        LowShelfBypass.Enabled = False
        LowshelfFrequency.Enabled = False
        LowshelfGain.Enabled = False
        LowShelfCheck.Enabled = False
    End Sub

    Private Sub LowshelfGain_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LowshelfGain.ValueChanged
        If LowshelfGain.Focused = True Or FocusLost = True Then
            FilterGraph.Chart.LowShelf.Gain = Convert.ToDouble(LowshelfGain.Value)
            RaiseEvent LowShelfGainChanged(Convert.ToDouble(LowshelfGain.Value))
        End If
    End Sub

    Private Sub LowshelfFrequency_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LowshelfFrequency.ValueChanged
        If LowshelfFrequency.Focused = True Or FocusLost = True Then
            FilterGraph.Chart.LowShelf.Frequency = Convert.ToInt32(LowshelfFrequency.Value)
            RaiseEvent LowShelfFreqChanged(Convert.ToInt32(LowshelfFrequency.Value))
        End If

        ' Same step rule: 80 Hz gives steps of 1 and 800 Hz steps of 10.
        LowshelfFrequency.Increment = CDec(10 ^ (Math.Floor(Math.Log10(Convert.ToDouble(LowshelfFrequency.Value))) - 1))
    End Sub

    Friend Sub LowShelfBypass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LowShelfBypass.Click
        If LowShelfBypass.Focused = True Or FocusLost = True Then
            ' State is read from the image: showing low_shelf_on means the shelf is active, so
            ' this click bypasses it.
            If BitMapEquals(CType(LowShelfBypass.BackgroundImage, System.Drawing.Bitmap), My.Resources.low_shelf_on) Then
                FilterGraph.Chart.LowShelf.Bypass = True
                LowShelfBypass.BackgroundImage = My.Resources.lowshelf_off
                RaiseEvent LowShelfBypassClick(True)
            Else
                FilterGraph.Chart.LowShelf.Bypass = False
                LowShelfBypass.BackgroundImage = My.Resources.low_shelf_on
                RaiseEvent LowShelfBypassClick(False)

                ' if any individual filter in any channel is pressed and we had bypassed all the filters then release the bypass button and set it's visual appearance to be unbyassed.
                If BypassAllFiltersButton.ForeColor.Equals(Color.White) = False Then
                    BypassAllFiltersButton.ForeColor = Color.White
                    BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
                End If
            End If
        End If
    End Sub

#End Region

#Region "High Pass"

    Public Sub DisableHighPass()
        HighPassBypass.Enabled = False
        FreqhighListBox.Enabled = False
        HightypeListBox.Enabled = False
        HighSlopeListBox.Enabled = False
        HighPassCheck.Enabled = False
    End Sub

    Private Sub HightypeListBox_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HightypeListBox.SelectedItemChanged
        If HightypeListBox.Focused = True Or FocusLost = True Then
            ' Linkwitz-Riley filters cannot have an odd ordering, so reset an odd order to even

            ' If we are chaging to linkwitz-riley...
            If (HightypeListBox.SelectedItem.ToString = "Linkwitz-Riley" And (HighSlopeListBox.SelectedIndex Mod 2 = 0)) Then
                ' ...and the slope is odd, ramp it up by one; FocusLost lets the slope handler send it
                FocusLost = True : HighSlopeListBox.SelectedIndex += 1 : FocusLost = False
            End If

            FilterGraph.Chart.HighPass.Type = HightypeListBox.SelectedItem.ToString
            RaiseEvent HighPassTypeChanged(HightypeListBox.SelectedItem.ToString())
        End If
    End Sub

    Private Sub HighSlopeListBox_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HighSlopeListBox.SelectedItemChanged
        ' The list index is the order minus one, so an even index means an odd order.
        ' Linkwitz-Riley needs an even order, so an odd pick is moved to a neighbour instead of
        ' being stored.
        If HighSlopeListBox.Focused = True Or FocusLost = True Then
            ' If we are in a situation where we need to force an increment/decrement of the slope 1/2
            If (HightypeListBox.SelectedItem.ToString = "Linkwitz-Riley" And (HighSlopeListBox.SelectedIndex Mod 2 = 0)) AndAlso _
                ((HighSlopeListBox.SelectedIndex + 1 < HighSlopeListBox.Items.Count) And (HighSlopeListBox.SelectedIndex >= 0)) Then

                ' In the case that we are moving from LoOff -> 0 here too
                If (HighSlopeListBox.SelectedIndex = 0) Then
                    ' Order 1 has no lower even neighbour, so it is pushed up to order 2.
                    HighSlopeListBox.SelectedIndex = 1

                    ' Did we move up (or wrap at the top)?
                ElseIf (HighSlopeListBox.SelectedIndex + 1 < FilterGraph.Chart.HighPass.Order) Then
                    HighSlopeListBox.SelectedIndex -= 1

                    ' Did we move down (or wrap at the bottom)?
                ElseIf (HighSlopeListBox.SelectedIndex + 1 > FilterGraph.Chart.HighPass.Order) Then
                    HighSlopeListBox.SelectedIndex += 1
                End If
            Else
                ' Only this branch stores and reports the slope. Setting SelectedIndex above
                ' raises this handler again, and that pass lands here with the even order.
                FilterGraph.Chart.HighPass.Order = CStr(HighSlopeListBox.SelectedIndex + 1)
                RaiseEvent HighPassSlopeChanged(HighSlopeListBox.SelectedIndex + 1)
            End If
        End If
    End Sub

    Private Sub FreqhighListBox_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FreqhighListBox.ValueChanged

        If FreqhighListBox.Focused = True Or FocusLost = True Then
            FilterGraph.Chart.HighPass.Frequency = Convert.ToInt32(FreqhighListBox.Value)
            RaiseEvent HighPassFreqChanged(Convert.ToInt32(FreqhighListBox.Value))
        End If

        FreqhighListBox.Increment = CDec(10 ^ (Math.Floor(Math.Log10(Convert.ToDouble(FreqhighListBox.Value))) - 1))
    End Sub

    Friend Sub HighPassBypass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HighPassBypass.Click
        ' Unlike the shelf bypasses, there is no focus check here, so every Click event on the
        ' button toggles the high pass.
        If BitMapEquals(CType(HighPassBypass.BackgroundImage, System.Drawing.Bitmap), My.Resources.high_pass_on) Then
            FilterGraph.Chart.HighPass.Bypass = True
            HighPassBypass.BackgroundImage = My.Resources.high_pass_off
            RaiseEvent HighPassBypassClick(True)
        Else
            FilterGraph.Chart.HighPass.Bypass = False
            HighPassBypass.BackgroundImage = My.Resources.high_pass_on
            RaiseEvent HighPassBypassClick(False)

            ' if any individual filter in any channel is pressed and we had bypassed all the filters then release the bypass button and set it's visual appearance to be unbyassed.
            If BypassAllFiltersButton.ForeColor.Equals(Color.White) = False Then
                BypassAllFiltersButton.ForeColor = Color.White
                BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
            End If
        End If
    End Sub

#End Region

#Region "Low Pass"

    Public Sub DisableLowPass()
        LowPassBypass.Enabled = False
        FreqlowListbox.Enabled = False
        LowtypeListBox.Enabled = False
        LowSlopeListBox.Enabled = False
        LowPassCheck.Enabled = False
    End Sub

    Private Sub LowtypeListBox_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LowtypeListBox.SelectedItemChanged
        If LowtypeListBox.Focused = True Or FocusLost = True Then
            ' Linkwitz-Riley filters cannot have an odd ordering, so reset an odd order to even

            ' If we are chaging to linkwitz-riley...
            If (LowtypeListBox.SelectedItem.ToString = "Linkwitz-Riley" And (LowSlopeListBox.SelectedIndex Mod 2 = 0)) Then
                ' ...and the slope is odd, ramp it up by one; FocusLost lets the slope handler send it
                FocusLost = True : LowSlopeListBox.SelectedIndex += 1 : FocusLost = False
            End If

            FilterGraph.Chart.LowPass.Type = LowtypeListBox.SelectedItem.ToString
            RaiseEvent LowPassTypeChanged(LowtypeListBox.SelectedItem.ToString())
        End If
    End Sub

    Private Sub LowSlopeListBox_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LowSlopeListBox.SelectedItemChanged
        ' Same rule as the high-pass slope: an even index means an odd order, which Linkwitz-Riley
        ' cannot use, so the selection is moved to an even order before anything is stored.
        If LowSlopeListBox.Focused = True Or FocusLost = True Then
            ' If we are in a situation where we need to force an increment/decrement of the slope 1/2
            If (LowtypeListBox.SelectedItem.ToString = "Linkwitz-Riley" And (LowSlopeListBox.SelectedIndex Mod 2 = 0)) AndAlso _
                ((LowSlopeListBox.SelectedIndex + 1 < LowSlopeListBox.Items.Count) And (LowSlopeListBox.SelectedIndex >= 0)) Then

                ' In the case that we are moving from LoOff -> 0 here too
                If (LowSlopeListBox.SelectedIndex = 0) Then
                    ' Order 1 is pushed up to order 2.
                    LowSlopeListBox.SelectedIndex = 1

                    ' Did we move up (or wrap at the top)?
                ElseIf (LowSlopeListBox.SelectedIndex + 1 < FilterGraph.Chart.LowPass.Order) Then
                    LowSlopeListBox.SelectedIndex -= 1

                    ' Did we move down (or wrap at the bottom)?
                ElseIf (LowSlopeListBox.SelectedIndex + 1 > FilterGraph.Chart.LowPass.Order) Then
                    LowSlopeListBox.SelectedIndex += 1
                End If
            Else
                ' Reached on the re-entered pass after the forced index change, so only even
                ' orders are stored for Linkwitz-Riley.
                FilterGraph.Chart.LowPass.Order = CStr(LowSlopeListBox.SelectedIndex + 1)
                RaiseEvent LowPassSlopeChanged(LowSlopeListBox.SelectedIndex + 1)
            End If
        End If
    End Sub

    Private Sub FreqlowListbox_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FreqlowListbox.ValueChanged
        If FreqlowListbox.Focused = True Or FocusLost = True Then
            FilterGraph.Chart.LowPass.Frequency = Convert.ToInt32(FreqlowListbox.Value)
            RaiseEvent LowPassFreqChanged(Convert.ToInt32(FreqlowListbox.Value))
        End If

        FreqlowListbox.Increment = CDec(10 ^ (Math.Floor(Math.Log10(Convert.ToDouble(FreqlowListbox.Value))) - 1))
    End Sub

    Friend Sub LowPassBypass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LowPassBypass.Click
        ' No focus check here either, so every Click event toggles the low pass.
        If BitMapEquals(CType(LowPassBypass.BackgroundImage, System.Drawing.Bitmap), My.Resources.low_pass_on) Then
            FilterGraph.Chart.LowPass.Bypass = True
            LowPassBypass.BackgroundImage = My.Resources.low_pass_off
            RaiseEvent LowPassBypassClick(True)
        Else
            FilterGraph.Chart.LowPass.Bypass = False
            LowPassBypass.BackgroundImage = My.Resources.low_pass_on
            RaiseEvent LowPassBypassClick(False)
            ' if any individual filter in any channel is pressed and we had bypassed all the filters then release the bypass button and set it's visual appearance to be unbyassed.
            If BypassAllFiltersButton.ForeColor.Equals(Color.White) = False Then
                BypassAllFiltersButton.ForeColor = Color.White
                BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
            End If
        End If
    End Sub
#End Region

#Region "Bypass"
    ' This button toggles bypassing of all the filters on every channel simultaneously.
    Friend Sub BypassAllFiltersButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BypassAllFiltersButton.Click
        ' Both the image and ForeColor encode the bypass-all state. The filter bypass handlers
        ' test ForeColor and this handler tests the image, so the two must always be set together.
        If BitMapEquals(BypassAllFiltersButton.BackgroundImage, My.Resources.mute_all_off) Then
            BypassAllFiltersButton.BackgroundImage = My.Resources.bypass_compress_on
            BypassAllFiltersButton.ForeColor = Color.Red
            RaiseEvent BypassAllFiltersButtonClick(True)
        Else
            BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
            BypassAllFiltersButton.ForeColor = Color.White
            RaiseEvent BypassAllFiltersButtonClick(False)
        End If
    End Sub
#End Region

#Region "Compressor"

    Public Sub DisableCompressor()
        CompressorCheck.Enabled = False
        AttackUpDown.Enabled = False
        RatioUpDown.Enabled = False
        ReleaseUpDown.Enabled = False
        SoftUpDown.Enabled = False
        ThresholdUpDown.Enabled = False
        BypassCompressorButton.Enabled = False
        MakeUpGainSlider.Enabled = False
        MakeUpGainUpDown.Enabled = False
    End Sub

    Public Sub DisableDucker()
        DuckerOnOff.Enabled = False
        DuckerAttackUpDown.Enabled = False
        DuckerHoldUpDown.Enabled = False
        DuckerReleaseUpDown.Enabled = False
        DuckerThresholdUpDown.Enabled = False
    End Sub

    ' This button toggles bypassing of the compressor.
    Private Sub BypassCompressorButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BypassCompressorButton.Click
        ' The bypass_compress_on image means the compressor is currently bypassed, so this branch
        ' engages it. The event argument is True for bypassed and False for engaged.
        If BitMapEquals(BypassCompressorButton.BackgroundImage, My.Resources.bypass_compress_on) Then
            BypassCompressorButton.BackgroundImage = My.Resources.bypass_compress_off
            BypassCompressorButton.ForeColor = Color.Lime
            BypassCompressorButton.Text = "Engaged"
            RaiseEvent BypassCompressorButtonClick(False)
        Else
            BypassCompressorButton.BackgroundImage = My.Resources.bypass_compress_on
            BypassCompressorButton.ForeColor = Color.Red
            BypassCompressorButton.Text = "Bypassed"

            ' reset makeup gains in system and gui
            MakeUpGainUpDown.Value = 0
            MakeUpGainSlider.Value = 0
            ' The zero makeup gain is reported before the bypass event, so the host receives it
            ' first.
            RaiseEvent MakeUpGainUpDownValueChanged(0)

            RaiseEvent BypassCompressorButtonClick(True)
        End If
    End Sub

    ' Event to raise when the Threshold changes
    Private Sub ThresholdUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThresholdUpDown.ValueChanged
        ' Same focus rule: the threshold is reported only for user edits or after FocusLost.
        If ThresholdUpDown.Focused = True Or FocusLost = True Then
            RaiseEvent ThresholdUpDownValueChanged(Convert.ToDouble(ThresholdUpDown.Value))
        End If
    End Sub

#End Region

End Class

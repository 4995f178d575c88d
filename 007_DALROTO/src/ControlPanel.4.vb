' Turns user edits on the compressor, ducker, pass, shelf and EQ controls into typed events for
' the host, and keeps paired sliders and up-downs in step. Each value handler raises its event
' only when its control has focus or FocusLost is set, so values assigned from code normally don't
' echo back as edits. Each enable check box gates its parameter controls, may first ask for
' confirmation through GroupWarning, and marks the matching FilterGraph.Chart section as bypassed
' when its group goes off. FireAllChecks reruns those check handlers after states are set in code,
' optionally limited by access level.
Partial Public Class ControlPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The event is raised only when the box has focus or FocusLost is set, so a value pushed in
    ''' from code while focus is elsewhere raises nothing.
    ''' </summary>
    Private Sub RatioUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RatioUpDown.ValueChanged
        If RatioUpDown.Focused Or FocusLost Then
            RaiseEvent RatioUpDownValueChanged(RatioUpDown.Value)
        End If
    End Sub

    Private Sub AttackUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AttackUpDown.ValueChanged
        If AttackUpDown.Focused Or FocusLost Then
            RaiseEvent AttackUpDownValueChanged(AttackUpDown.Value)
        End If
    End Sub

    Private Sub ReleaseUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReleaseUpDown.ValueChanged
        If ReleaseUpDown.Focused Or FocusLost Then
            RaiseEvent ReleaseUpDownValueChanged(ReleaseUpDown.Value)
        End If
    End Sub

    Private Sub SoftUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SoftUpDown.ValueChanged
        If SoftUpDown.Focused Or FocusLost Then
            RaiseEvent SoftUpDownValueChanged(SoftUpDown.Value)
        End If
    End Sub

    ''' <summary>
    ''' The value is copied to the slider before the event is raised. That copy enters
    ''' MakeUpGainSlider_ValueChanged, which raises nothing more while the slider lacks focus and
    ''' FocusLost is clear.
    ''' </summary>
    Private Sub MakeUpGainUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeUpGainUpDown.ValueChanged
        If MakeUpGainUpDown.Focused Or FocusLost Then
            MakeUpGainSlider.Value = MakeUpGainUpDown.Value
            RaiseEvent MakeUpGainUpDownValueChanged(MakeUpGainUpDown.Value)
        End If
    End Sub

    ''' <summary>
    ''' Raises the up-down's event rather than a separate slider event, so the host handles make-up
    ''' gain the same way whichever control was moved.
    ''' </summary>
    Private Sub MakeUpGainSlider_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeUpGainSlider.ValueChanged
        If MakeUpGainSlider.Focused Or FocusLost Then
            MakeUpGainUpDown.Value = MakeUpGainSlider.Value
            RaiseEvent MakeUpGainUpDownValueChanged(MakeUpGainSlider.Value)
        End If
    End Sub

    ''' <summary>
    ''' Left empty: slider moves are reported by the Scroll and MouseUp handlers, which can tell a
    ''' drag apart from other moves.
    ''' </summary>
    Private Sub DelaySlider_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DelaySlider.ValueChanged
    End Sub

    ''' <summary>
    ''' The flag is cleared before the check, and the released position is sent once. Dragging from
    ''' 10 to 40 raises one event with 40, not one event for each step the Scroll handler would
    ''' otherwise report.
    ''' </summary>
    Private Sub DelaySlider_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DelaySlider.MouseUp
        delayMouseDown = False
        If DelaySlider.Focused Or FocusLost Then
            ' Assigning DelayUpDown enters DelayUpDown_ValueChanged. That handler only writes back
            ' to the slider and raises its own event if the up-down has focus or FocusLost is set.
            DelayUpDown.Value = DelaySlider.Value
            RaiseEvent DelaySliderValueChanged(DelayUpDown.Value)
        End If
    End Sub

    ''' <summary>
    ''' Marks that a drag is under way so the Scroll handler holds back until the button is
    ''' released.
    ''' </summary>
    Private Sub DelaySlider_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DelaySlider.MouseDown
        delayMouseDown = True
    End Sub

    ''' <summary>
    ''' Reports only moves made while no mouse button is held on the slider, such as keyboard moves.
    ''' Mouse drags are reported by MouseUp instead.
    ''' </summary>
    Private Sub DelaySlider_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles DelaySlider.Scroll
        If (DelaySlider.Focused Or FocusLost) And Not delayMouseDown Then
            DelayUpDown.Value = DelaySlider.Value
            RaiseEvent DelaySliderValueChanged(DelayUpDown.Value)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the value onto the slider, then reports it through its own event, which is separate
    ''' from DelaySliderValueChanged.
    ''' </summary>
    Private Sub DelayUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DelayUpDown.ValueChanged
        If DelayUpDown.Focused Or FocusLost Then
            DelaySlider.Value = DelayUpDown.Value
            RaiseEvent DelayUpDownValueChanged(DelayUpDown.Value)
        End If
    End Sub

    ''' <summary>
    ''' The four ducker controls follow the box whether the change came from the user or from code.
    ''' Only a focused change is reported, and here FocusLost plays no part.
    ''' </summary>
    Private Sub DuckerOnOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuckerOnOff.CheckedChanged
        DuckerAttackUpDown.Enabled = DuckerOnOff.Checked
        DuckerHoldUpDown.Enabled = DuckerOnOff.Checked
        DuckerReleaseUpDown.Enabled = DuckerOnOff.Checked
        DuckerThresholdUpDown.Enabled = DuckerOnOff.Checked

        If DuckerOnOff.Focused Then
            RaiseEvent DuckerOnOffCheck_Changed(DuckerOnOff.Checked)
        End If
    End Sub

    ''' <summary>
    ''' The ducker parameter handlers use the same focus-or-FocusLost rule as the compressor
    ''' up-downs.
    ''' </summary>
    Private Sub DuckerAttackUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DuckerAttackUpDown.ValueChanged
        If DuckerAttackUpDown.Focused Or FocusLost Then
            RaiseEvent DuckerAttack_Changed(DuckerAttackUpDown.Value)
        End If
    End Sub

    Private Sub DuckerHoldUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DuckerHoldUpDown.ValueChanged
        If DuckerHoldUpDown.Focused Or FocusLost Then
            RaiseEvent DuckerHold_Changed(DuckerHoldUpDown.Value)
        End If
    End Sub

    Private Sub DuckerReleaseUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DuckerReleaseUpDown.ValueChanged
        If DuckerReleaseUpDown.Focused Or FocusLost Then
            RaiseEvent DuckerRelease_Changed(DuckerReleaseUpDown.Value)
        End If
    End Sub

    Private Sub DuckerThresholdUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DuckerThresholdUpDown.ValueChanged
        If DuckerThresholdUpDown.Focused Or FocusLost Then
            RaiseEvent DuckerThreshold_Changed(DuckerThresholdUpDown.Value)
        End If
    End Sub

    ''' <summary>
    ''' The confirmation appears only when the user turns the box on, while warnings are enabled.
    ''' Answering No sets Checked back to False, which re-enters this handler with Checked clear,
    ''' skips the dialog and disables the group. Exit Sub then stops the outer call.
    ''' </summary>
    Private Sub CompressorCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompressorCheck.CheckedChanged
        If Not MainPreferences.GroupWarnDisabled AndAlso CompressorCheck.Focused AndAlso CompressorCheck.Checked Then
            If GroupWarning.ShowDialog = Windows.Forms.DialogResult.No Then
                CompressorCheck.Checked = False
                Exit Sub
            End If
        End If

        ' Each control needs both Checked and the box's own Enabled, so a box that is checked but
        ' disabled keeps its whole group off. Rerunning this handler after changing the box's
        ' Enabled, as FireAllChecks does, brings the group in line.
        AttackUpDown.Enabled = CompressorCheck.Checked AndAlso CompressorCheck.Enabled
        BypassCompressorButton.Enabled = CompressorCheck.Checked AndAlso CompressorCheck.Enabled
        RatioUpDown.Enabled = CompressorCheck.Checked AndAlso CompressorCheck.Enabled
        ReleaseUpDown.Enabled = CompressorCheck.Checked AndAlso CompressorCheck.Enabled
        SoftUpDown.Enabled = CompressorCheck.Checked AndAlso CompressorCheck.Enabled
        ThresholdUpDown.Enabled = CompressorCheck.Checked AndAlso CompressorCheck.Enabled
        MakeUpGainSlider.Enabled = CompressorCheck.Checked AndAlso CompressorCheck.Enabled
        MakeUpGainUpDown.Enabled = CompressorCheck.Checked AndAlso CompressorCheck.Enabled

        ' Only a toggle made while the box has focus is reported, so resync calls from
        ' FireAllChecks normally raise nothing.
        If CompressorCheck.Focused Then
            RaiseEvent CompressorCheck_Changed(CompressorCheck.Checked)
        End If
    End Sub

    Private Sub HighPassCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HighPassCheck.CheckedChanged
        ' Follows the same confirm-or-revert pattern as the compressor box.
        If Not MainPreferences.GroupWarnDisabled AndAlso HighPassCheck.Focused AndAlso HighPassCheck.Checked Then
            If GroupWarning.ShowDialog = Windows.Forms.DialogResult.No Then
                HighPassCheck.Checked = False
                Exit Sub
            End If
        End If


        HightypeListBox.Enabled = HighPassCheck.Checked AndAlso HighPassCheck.Enabled
        HighSlopeListBox.Enabled = HighPassCheck.Checked AndAlso HighPassCheck.Enabled
        FreqhighListBox.Enabled = HighPassCheck.Checked AndAlso HighPassCheck.Enabled
        HighPassBypass.Enabled = HighPassCheck.Checked AndAlso HighPassCheck.Enabled
        ' When the group goes off, the bypass button shows its off image and the graph's first
        ' high-pass section is bypassed. Turning the group back on leaves both the image and the
        ' Bypass flag unchanged.
        If HighPassBypass.Enabled = False Then
            HighPassBypass.BackgroundImage = My.Resources.high_pass_off
            FilterGraph.Chart.HighPass(1).Bypass = True
        End If

        If HighPassCheck.Focused Then
            RaiseEvent HighPassCheck_Changed(HighPassCheck.Checked)
        End If
    End Sub

    Private Sub LowPassCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LowPassCheck.CheckedChanged
        ' Same confirm, enable and bypass pattern as the high-pass box, applied to the low-pass
        ' controls and the graph's LowPass(1).
        If Not MainPreferences.GroupWarnDisabled AndAlso LowPassCheck.Focused AndAlso LowPassCheck.Checked Then
            If GroupWarning.ShowDialog = Windows.Forms.DialogResult.No Then
                LowPassCheck.Checked = False
                Exit Sub
            End If
        End If


        LowtypeListBox.Enabled = LowPassCheck.Checked AndAlso LowPassCheck.Enabled
        LowSlopeListBox.Enabled = LowPassCheck.Checked AndAlso LowPassCheck.Enabled
        FreqlowListbox.Enabled = LowPassCheck.Checked AndAlso LowPassCheck.Enabled
        LowPassBypass.Enabled = LowPassCheck.Checked AndAlso LowPassCheck.Enabled
        If LowPassBypass.Enabled = False Then
            LowPassBypass.BackgroundImage = My.Resources.low_pass_off
            FilterGraph.Chart.LowPass(1).Bypass = True
        End If
        If LowPassCheck.Focused Then
            RaiseEvent LowPassCheck_Changed(LowPassCheck.Checked)
        End If
    End Sub

    Private Sub HighShelfCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HighShelfCheck.CheckedChanged
        ' Same pattern again, gating the high-shelf gain, frequency and bypass controls.
        If Not MainPreferences.GroupWarnDisabled AndAlso HighShelfCheck.Focused AndAlso HighShelfCheck.Checked Then
            If GroupWarning.ShowDialog = Windows.Forms.DialogResult.No Then
                HighShelfCheck.Checked = False
                Exit Sub
            End If
        End If

        HighshelfGain.Enabled = HighShelfCheck.Checked AndAlso HighShelfCheck.Enabled
        HighshelfFrequency.Enabled = HighShelfCheck.Checked AndAlso HighShelfCheck.Enabled
        HighShelfBypass.Enabled = HighShelfCheck.Checked AndAlso HighShelfCheck.Enabled
        If HighShelfBypass.Enabled = False Then
            HighShelfBypass.BackgroundImage = My.Resources.high_shelf_off
            FilterGraph.Chart.HighShelf(1).Bypass = True
        End If

        If HighShelfCheck.Focused Then
            RaiseEvent HighShelfCheck_Changed(HighShelfCheck.Checked)
        End If
    End Sub

    Private Sub LowShelfCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LowShelfCheck.CheckedChanged
        ' Same pattern again, gating the low-shelf controls and bypassing LowShelf(1) when off.
        If Not MainPreferences.GroupWarnDisabled AndAlso LowShelfCheck.Focused AndAlso LowShelfCheck.Checked Then
            If GroupWarning.ShowDialog = Windows.Forms.DialogResult.No Then
                LowShelfCheck.Checked = False
                Exit Sub
            End If
        End If


        LowshelfGain.Enabled = LowShelfCheck.Checked AndAlso LowShelfCheck.Enabled
        LowshelfFrequency.Enabled = LowShelfCheck.Checked AndAlso LowShelfCheck.Enabled
        LowShelfBypass.Enabled = LowShelfCheck.Checked AndAlso LowShelfCheck.Enabled
        If LowShelfBypass.Enabled = False Then
            LowShelfBypass.BackgroundImage = My.Resources.lowshelf_off
            FilterGraph.Chart.LowShelf(1).Bypass = True
        End If
        If LowShelfCheck.Focused Then
            RaiseEvent LowShelfCheck_Changed(LowShelfCheck.Checked)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all eight EQ boxes. The sender must be the CheckBox itself, because the
    ''' cast and the name lookup below depend on it.
    ''' </summary>
    Private Sub EQCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EQ8Check.CheckedChanged, EQ7Check.CheckedChanged, EQ6Check.CheckedChanged, EQ5Check.CheckedChanged, EQ1Check.CheckedChanged, EQ2Check.CheckedChanged, EQ4Check.CheckedChanged, EQ3Check.CheckedChanged
        Dim EQCheck As CheckBox = DirectCast(sender, CheckBox)
        If Not MainPreferences.GroupWarnDisabled AndAlso EQCheck.Focused AndAlso EQCheck.Checked Then
            If GroupWarning.ShowDialog = Windows.Forms.DialogResult.No Then
                ' As with the other groups, this assignment re-enters the handler with Checked
                ' clear, and the group is disabled there.
                EQCheck.Checked = False

                Exit Sub
            End If
        End If

        ' The band number is the third character of the box's name: for "EQ5Check", Substring(2,
        ' 1) gives "5", so Index is 5. Only one character is read, which fits the single-digit
        ' names EQ1Check to EQ8Check.
        Dim Index As Integer = Integer.Parse(EQCheck.Name.Substring(2, 1))
        ' Controls are found by composed names such as "FreqPEQ5" among EQPanel's direct children.
        ' A name with no match returns Nothing, and the property access then throws.
        EQPanel.Controls("FreqPEQ" & Index).Enabled = EQCheck.Checked AndAlso EQCheck.Enabled
        EQPanel.Controls("GainPEQ" & Index).Enabled = EQCheck.Checked AndAlso EQCheck.Enabled
        EQPanel.Controls("BndwPEQ" & Index).Enabled = EQCheck.Checked AndAlso EQCheck.Enabled
        EQPanel.Controls("EQBypass" & Index).Enabled = EQCheck.Checked AndAlso EQCheck.Enabled
        If EQPanel.Controls("EQBypass" & Index).Enabled = False Then
            EQPanel.Controls("EQBypass" & Index).BackgroundImage = My.Resources.eq_off
            ' The graph's EQ collection is indexed by the same number as the box name, so band 5
            ' bypasses FilterGraph.Chart.EQ(5).
            FilterGraph.Chart.EQ(Index).Bypass = True
        End If
        If EQCheck.Focused Then
            RaiseEvent EQCheck_Changed(Index, EQCheck.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Resyncs every group from the current Checked and Enabled states, regardless of access level.
    ''' Nothing is passed as sender to the named handlers, which never read it, but each EQ box is
    ''' passed explicitly because the EQ handler parses the sender's name. DuckerOnOff is not rerun
    ''' by either overload.
    ''' </summary>
    Public Sub FireAllChecks()
        CompressorCheck_CheckedChanged(Nothing, Nothing)
        HighPassCheck_CheckedChanged(Nothing, Nothing)
        LowPassCheck_CheckedChanged(Nothing, Nothing)
        HighShelfCheck_CheckedChanged(Nothing, Nothing)
        LowShelfCheck_CheckedChanged(Nothing, Nothing)
        EQCheck_CheckedChanged(EQ1Check, Nothing)
        EQCheck_CheckedChanged(EQ2Check, Nothing)
        EQCheck_CheckedChanged(EQ3Check, Nothing)
        EQCheck_CheckedChanged(EQ4Check, Nothing)
        EQCheck_CheckedChanged(EQ5Check, Nothing)
        EQCheck_CheckedChanged(EQ6Check, Nothing)
        EQCheck_CheckedChanged(EQ7Check, Nothing)
        EQCheck_CheckedChanged(EQ8Check, Nothing)
    End Sub

    ''' <summary>
    ''' The designer level resyncs every group. The operator and supervisor levels resync only the
    ''' groups whose flag is set in OperatorDetails or SupervisorDetails. For example, at
    ''' OperatorLevel with Compressor True and EQ False, only the compressor handler runs, and the
    ''' EQ controls keep their previous Enabled states.
    ''' </summary>
    Public Sub FireAllChecks(ByVal Level As SpeakerNetForm.AccessLevel)
        If Level = SpeakerNetForm.AccessLevel.DesignerLevel Or (Level = SpeakerNetForm.AccessLevel.OperatorLevel And _
                OperatorDetails.Compressor) Or (Level = SpeakerNetForm.AccessLevel.SupervisorLevel And SupervisorDetails.Compressor) Then CompressorCheck_CheckedChanged(Nothing, Nothing)
        ' In this single-line If, both statements joined by the colon belong to the Then branch,
        ' so the high-pass and low-pass handlers are both governed by the one Pass flag. The Shelf
        ' flag on the next statement works the same way for both shelves.
        If Level = SpeakerNetForm.AccessLevel.DesignerLevel Or (Level = SpeakerNetForm.AccessLevel.OperatorLevel And _
                OperatorDetails.Pass) Or (Level = SpeakerNetForm.AccessLevel.SupervisorLevel And SupervisorDetails.Pass) Then HighPassCheck_CheckedChanged(Nothing, Nothing) : LowPassCheck_CheckedChanged(Nothing, Nothing)
        If Level = SpeakerNetForm.AccessLevel.DesignerLevel Or (Level = SpeakerNetForm.AccessLevel.OperatorLevel And _
                OperatorDetails.Shelf) Or (Level = SpeakerNetForm.AccessLevel.SupervisorLevel And SupervisorDetails.Shelf) Then HighShelfCheck_CheckedChanged(Nothing, Nothing) : LowShelfCheck_CheckedChanged(Nothing, Nothing)
        If Level = SpeakerNetForm.AccessLevel.DesignerLevel Or (Level = SpeakerNetForm.AccessLevel.OperatorLevel And _
                OperatorDetails.EQ) Or (Level = SpeakerNetForm.AccessLevel.SupervisorLevel And SupervisorDetails.EQ) Then
            EQCheck_CheckedChanged(EQ1Check, Nothing)
            EQCheck_CheckedChanged(EQ2Check, Nothing)
            EQCheck_CheckedChanged(EQ3Check, Nothing)
            EQCheck_CheckedChanged(EQ4Check, Nothing)
            EQCheck_CheckedChanged(EQ5Check, Nothing)
            EQCheck_CheckedChanged(EQ6Check, Nothing)
            EQCheck_CheckedChanged(EQ7Check, Nothing)
            EQCheck_CheckedChanged(EQ8Check, Nothing)
        End If
    End Sub
End Class

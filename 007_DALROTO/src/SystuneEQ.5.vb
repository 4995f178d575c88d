' Copies an RCData group's filter settings into this form's controls and its FilterGraph chart,
' and sends checkbox changes back into the group. The filters are a high shelf, a low shelf, eight
' parametric EQ bands, a high pass and a low pass. SetEQPanelGroup reads the group's in-use and
' enabled flags and its stored User values, sets each frame's checkbox, editors and bypass image,
' and mirrors the values into the chart. If any step throws, it falls back to ResetEQPanel, which
' disables every frame and bypasses every chart filter. Each CheckedChanged handler runs only when
' its checkbox has focus, so assigning Checked from code while the box lacks focus, as
' SetEQPanelGroup does, does not write back into the group. The handlers edit
' _GroupControl.myGroup and then call SyncGroupControlData.
Imports RCData

Partial Public Class SysTuneEQ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handler signature that receives the new bypass-all state as a single Boolean.
    ''' </summary>
    Public Delegate Sub BypassAllFiltersButtonClickEventHandler(ByVal BypassAllOn As Boolean)
    ''' <summary>
    ''' Handler signature that receives the high pass bypass state after a click.
    ''' </summary>
    Public Delegate Sub HighPassBypassClickEventHandler(ByVal Bypassed As Boolean)
    ''' <summary>
    ''' Handler signature that receives the low pass bypass state after a click.
    ''' </summary>
    Public Delegate Sub LowPassBypassClickEventHandler(ByVal Bypassed As Boolean)

    ''' <summary>
    ''' Fills each filter frame from the group, one section at a time: high shelf, low shelf, EQ
    ''' bands 1 to 8, high pass, low pass. Each section first sets control enablement, then copies
    ''' values into the chart, then into the controls. An exception anywhere leaves earlier sections
    ''' filled and later ones untouched until the Catch resets the whole panel.
    ''' </summary>
    Private Sub SetEQPanelGroup(ByVal group As RCData.IGroup)
        Try
            ' Layout is suspended while many controls change; both the normal path and the Catch
            ' call ResumeLayout, so layout is never left suspended.
            Me.SuspendLayout()

            '*******************
            'HighShelf


            'HighShelf Check
            HighShelfCheck.Checked = group.isAttributeInUse("HighShelf")
            ' The checkbox's Enabled follows isAttributeEnabled, while the editors below follow
            ' isAttributeInUse. A filter can therefore be shown as in use with its checkbox
            ' locked, or unchecked but still clickable.
            HighShelfCheck.Enabled = group.isAttributeEnabled("HighShelf")

            'HighShelf Freq

            HighShelfFreq.Enabled = group.isAttributeInUse("HighShelf")

            'HighShelf Gain
            HighShelfGain.Enabled = group.isAttributeInUse("HighShelf")

            HighShelfBypass.Enabled = group.isAttributeInUse("HighShelf")

            ' The chart's shelf and pass collections are addressed at index 1 here, matching the
            ' 1-based EQ indexing used below.
            FilterGraph.Chart.HighShelf(1).Frequency = group.UserHighShelf.Frequency
            FilterGraph.Chart.HighShelf(1).Gain = group.UserHighShelf.Gain
            FilterGraph.Chart.HighShelf(1).Bypass = group.UserHighShelf.Bypass



            'HighShelf Gain
            HighShelfGain.Value = CDec(group.UserHighShelf.Gain)

            'HighShelf Freq
            HighShelfFreq.Value = CDec(group.UserHighShelf.Frequency)


            ' The bypass button shows its state only through its background image: the off image
            ' when bypassed, the on image otherwise.
            If group.UserHighShelf.Bypass Then
                HighShelfBypass.BackgroundImage = My.Resources.high_shelf_off
            Else
                HighShelfBypass.BackgroundImage = My.Resources.high_shelf_on
            End If

            '*******************


            'LowShelf
            LowShelfCheck.Checked = group.isAttributeInUse("LowShelf")
            LowShelfCheck.Enabled = group.isAttributeEnabled("LowShelf")


            LowShelfFreq.Enabled = group.isAttributeInUse("LowShelf")

            LowShelfGain.Enabled = group.isAttributeInUse("LowShelf")

            LowShelfBypass.Enabled = group.isAttributeInUse("LowShelf")

            ' The low shelf follows the same order as the high shelf: chart first, then the value
            ' controls, then the bypass image.
            FilterGraph.Chart.LowShelf(1).Frequency = group.UserLowShelf.Frequency
            FilterGraph.Chart.LowShelf(1).Gain = group.UserLowShelf.Gain
            FilterGraph.Chart.LowShelf(1).Bypass = group.UserLowShelf.Bypass

            LowShelfGain.Value = CDec(group.UserLowShelf.Gain)
            LowShelfFreq.Value = CDec(group.UserLowShelf.Frequency)

            If group.UserLowShelf.Bypass Then
                LowShelfBypass.BackgroundImage = My.Resources.lowshelf_off
            Else
                LowShelfBypass.BackgroundImage = My.Resources.low_shelf_on
            End If


            '*******************

            'EQ

            For j As Integer = 1 To 8
                ' Chart bands run 1 to 8 while UserEqualizer is 0-based, hence j - 1. For example,
                ' j = 3 reads UserEqualizer(2) and drives the chart's EQ(3) and the controls named
                ' EQ3Check, BndwPEQ3, FreqPEQ3, GainPEQ3 and EQBypass3.
                FilterGraph.Chart.EQ(j).Bandwidth = group.UserEqualizer(j - 1).Bandwidth
                FilterGraph.Chart.EQ(j).Gain = group.UserEqualizer(j - 1).Gain
                FilterGraph.Chart.EQ(j).Frequency = group.UserEqualizer(j - 1).Frequency
                FilterGraph.Chart.EQ(j).Bypass = group.UserEqualizer(j - 1).Bypass

                ' Controls are found by name in EQPanel.Controls. If a name is missing, Item
                ' returns Nothing, and setting Enabled on it throws a NullReferenceException,
                ' which also ends in ResetEQPanel.
                EQPanel.Controls.Item("EQ" & j.ToString & "Check").Enabled = group.isAttributeEnabled("EQ" & j.ToString)
                EQPanel.Controls.Item("BndwPEQ" & j.ToString).Enabled = group.isAttributeInUse("EQ" & j.ToString)
                EQPanel.Controls.Item("FreqPEQ" & j.ToString).Enabled = group.isAttributeInUse("EQ" & j.ToString)
                EQPanel.Controls.Item("GainPEQ" & j.ToString).Enabled = group.isAttributeInUse("EQ" & j.ToString)
                EQPanel.Controls.Item("EQBypass" & j.ToString).Enabled = group.isAttributeInUse("EQ" & j.ToString)

                ' DirectCast needs the named control to really be a CheckBox, or a NumericUpDown
                ' for the three value controls below; any other type throws InvalidCastException.
                DirectCast(EQPanel.Controls.Item("EQ" & j.ToString & "Check"), CheckBox).Checked = group.isAttributeInUse("EQ" & j.ToString)
                ' NumericUpDown.Value throws if the value is outside the control's Minimum and
                ' Maximum. Any such throw skips every later section of this method, and the Catch
                ' below then puts every filter frame into its idle state.
                DirectCast(EQPanel.Controls.Item("BndwPEQ" & j.ToString), NumericUpDown).Value = CDec(group.UserEqualizer(j - 1).Bandwidth)
                DirectCast(EQPanel.Controls.Item("FreqPEQ" & j.ToString), NumericUpDown).Value = CDec(group.UserEqualizer(j - 1).Frequency)
                DirectCast(EQPanel.Controls.Item("GainPEQ" & j.ToString), NumericUpDown).Value = CDec(group.UserEqualizer(j - 1).Gain)

                ' Each band's bypass button uses the same eq_off and eq_on pair, chosen by that
                ' band's stored Bypass.
                If group.UserEqualizer(j - 1).Bypass Then
                    EQPanel.Controls.Item("EQBypass" & j.ToString).BackgroundImage = My.Resources.eq_off
                Else
                    EQPanel.Controls.Item("EQBypass" & j.ToString).BackgroundImage = My.Resources.eq_on
                End If


            Next

            ' After loading, band 1 becomes the chart's selected EQ, whatever was selected before.
            FilterGraph.Chart.SelectedEQ = 1

            '*******************


            'HighPass
            HighPassCheck.Checked = group.isAttributeInUse("HighPass")
            HighPassCheck.Enabled = group.isAttributeEnabled("HighPass")

            HighPassType.Enabled = group.isAttributeInUse("HighPass")

            HighPassSlope.Enabled = group.isAttributeInUse("HighPass")

            HighPassFreq.Enabled = group.isAttributeInUse("HighPass")

            HighPassBypass.Enabled = group.isAttributeInUse("HighPass")

            ' The chart's Order takes the group's Slope value directly, while the slope combo
            ' below is offset by one.
            FilterGraph.Chart.HighPass(1).Type = group.UserHighPass.Type
            FilterGraph.Chart.HighPass(1).Frequency = group.UserHighPass.Frequency
            FilterGraph.Chart.HighPass(1).Order = group.UserHighPass.Slope
            FilterGraph.Chart.HighPass(1).Bypass = group.UserHighPass.Bypass


            ' The type combo is selected by item value, so the group's Type must equal one of the
            ' combo's items to show a selection.
            HighPassType.SelectedItem = group.UserHighPass.Type
            ' Slope is 1-based, SelectedIndex 0-based. Slope 4 selects index 3, slope 1 selects
            ' index 0, and slope 0 gives -1, which clears the selection. A slope past the item
            ' count throws and sends control to the Catch.
            HighPassSlope.SelectedIndex = group.UserHighPass.Slope - 1
            HighPassFreq.Value = CDec(group.UserHighPass.Frequency)

            If group.UserHighPass.Bypass Then
                HighPassBypass.BackgroundImage = My.Resources.high_pass_off
            Else
                HighPassBypass.BackgroundImage = My.Resources.high_pass_on
            End If


            '******************************************************


            'LowPass
            LowPassCheck.Checked = group.isAttributeInUse("LowPass")
            LowPassCheck.Enabled = group.isAttributeEnabled("LowPass")


            LowPassType.Enabled = group.isAttributeInUse("LowPass")

            LowPassSlope.Enabled = group.isAttributeInUse("LowPass")

            LowPassFreq.Enabled = group.isAttributeInUse("LowPass")

            LowPassBypass.Enabled = group.isAttributeInUse("LowPass")

            ' The low pass is loaded the same way as the high pass: chart Type, Frequency, Order
            ' from Slope and Bypass, then the combos and the frequency box.
            FilterGraph.Chart.LowPass(1).Type = group.UserLowPass.Type
            FilterGraph.Chart.LowPass(1).Frequency = group.UserLowPass.Frequency
            FilterGraph.Chart.LowPass(1).Order = group.UserLowPass.Slope
            FilterGraph.Chart.LowPass(1).Bypass = group.UserLowPass.Bypass

            LowPassType.SelectedItem = group.UserLowPass.Type
            LowPassSlope.SelectedIndex = group.UserLowPass.Slope - 1
            LowPassFreq.Value = CDec(group.UserLowPass.Frequency)
            FilterGraph.Chart.LowPass(1).Bypass = group.UserLowPass.Bypass

            If group.UserLowPass.Bypass Then
                LowPassBypass.BackgroundImage = My.Resources.low_pass_off
            Else
                LowPassBypass.BackgroundImage = My.Resources.low_pass_on
            End If

            ' Reached only when every section finished without an exception.
            Me.ResumeLayout()
        Catch ex As Exception
            ' Any failure leaves every frame idle, not partly loaded, and layout still has to be
            ' resumed here because the ResumeLayout in the Try was skipped.
            ResetEQPanel()
            Me.ResumeLayout()
            Dim msg As String = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Puts every frame into an idle state: the bypass button is disabled and shows its off image,
    ''' the editors and checkbox are disabled, the checkbox is cleared, and the matching chart
    ''' filter is bypassed. Only the form and chart change; the group data is never touched. The
    ''' Checked = False assignments reach the handlers below, which return early whenever the box
    ''' lacks focus.
    ''' </summary>
    Private Sub ResetEQPanel()
        'HighPass Frame
        Me.HighPassBypass.Enabled = False
        Me.HighPassBypass.BackgroundImage = My.Resources.high_pass_off
        Me.HighPassFreq.Enabled = False
        Me.HighPassType.Enabled = False
        Me.HighPassSlope.Enabled = False
        Me.HighPassCheck.Enabled = False
        Me.HighPassCheck.Checked = False
        ' Setting chart Bypass to True means the graph treats this filter as bypassed, whatever
        ' frequency and order it still holds.
        Me.FilterGraph.Chart.HighPass(1).Bypass = True

        'High Shelf Frame
        Me.HighShelfBypass.Enabled = False
        Me.HighShelfBypass.BackgroundImage = My.Resources.high_shelf_off
        Me.HighShelfFreq.Enabled = False
        Me.HighShelfGain.Enabled = False
        Me.HighShelfCheck.Enabled = False
        Me.HighShelfCheck.Checked = False
        Me.FilterGraph.Chart.HighShelf(1).Bypass = True

        'PEQ 1 Frame
        Me.EQBypass1.Enabled = False
        Me.EQBypass1.BackgroundImage = My.Resources.eq_off
        Me.FreqPEQ1.Enabled = False
        Me.GainPEQ1.Enabled = False
        Me.BndwPEQ1.Enabled = False
        Me.EQ1Check.Enabled = False
        Me.EQ1Check.Checked = False
        Me.FilterGraph.Chart.EQ(1).Bypass = True

        'PEQ 2 Frame
        Me.EQBypass2.Enabled = False
        Me.EQBypass2.BackgroundImage = My.Resources.eq_off
        Me.FreqPEQ2.Enabled = False
        Me.GainPEQ2.Enabled = False
        Me.BndwPEQ2.Enabled = False
        Me.EQ2Check.Enabled = False
        Me.EQ2Check.Checked = False
        Me.FilterGraph.Chart.EQ(2).Bypass = True

        'PEQ 3 Frame
        Me.EQBypass3.Enabled = False
        Me.EQBypass3.BackgroundImage = My.Resources.eq_off
        Me.FreqPEQ3.Enabled = False
        Me.GainPEQ3.Enabled = False
        Me.BndwPEQ3.Enabled = False
        Me.EQ3Check.Enabled = False
        Me.EQ3Check.Checked = False
        Me.FilterGraph.Chart.EQ(3).Bypass = True

        'PEQ 4 Frame
        Me.EQBypass4.Enabled = False
        Me.EQBypass4.BackgroundImage = My.Resources.eq_off
        Me.FreqPEQ4.Enabled = False
        Me.GainPEQ4.Enabled = False
        Me.BndwPEQ4.Enabled = False
        Me.EQ4Check.Enabled = False
        Me.EQ4Check.Checked = False
        Me.FilterGraph.Chart.EQ(4).Bypass = True

        'PEQ 5 Frame
        Me.EQBypass5.Enabled = False
        Me.EQBypass5.BackgroundImage = My.Resources.eq_off
        Me.FreqPEQ5.Enabled = False
        Me.GainPEQ5.Enabled = False
        Me.BndwPEQ5.Enabled = False
        Me.EQ5Check.Enabled = False
        Me.EQ5Check.Checked = False
        Me.FilterGraph.Chart.EQ(5).Bypass = True

        'PEQ 6 Frame
        Me.EQBypass6.Enabled = False
        Me.EQBypass6.BackgroundImage = My.Resources.eq_off
        Me.FreqPEQ6.Enabled = False
        Me.GainPEQ6.Enabled = False
        Me.BndwPEQ6.Enabled = False
        Me.EQ6Check.Enabled = False
        Me.EQ6Check.Checked = False
        Me.FilterGraph.Chart.EQ(6).Bypass = True

        'PEQ 7 Frame
        Me.EQBypass7.Enabled = False
        Me.EQBypass7.BackgroundImage = My.Resources.eq_off
        Me.FreqPEQ7.Enabled = False
        Me.GainPEQ7.Enabled = False
        Me.BndwPEQ7.Enabled = False
        Me.EQ7Check.Enabled = False
        Me.EQ7Check.Checked = False
        Me.FilterGraph.Chart.EQ(7).Bypass = True

        'PEQ 8 Frame
        Me.EQBypass8.Enabled = False
        Me.EQBypass8.BackgroundImage = My.Resources.eq_off
        Me.FreqPEQ8.Enabled = False
        Me.GainPEQ8.Enabled = False
        Me.BndwPEQ8.Enabled = False
        Me.EQ8Check.Enabled = False
        Me.EQ8Check.Checked = False
        Me.FilterGraph.Chart.EQ(8).Bypass = True

        'LowShelf Frame
        Me.LowShelfBypass.Enabled = False
        Me.LowShelfBypass.BackgroundImage = My.Resources.lowshelf_off
        Me.LowShelfFreq.Enabled = False
        Me.LowShelfGain.Enabled = False
        Me.LowShelfCheck.Enabled = False
        Me.LowShelfCheck.Checked = False
        Me.FilterGraph.Chart.LowShelf(1).Bypass = True

        'LowPass Frame
        Me.LowPassBypass.Enabled = False
        Me.LowPassBypass.BackgroundImage = My.Resources.low_pass_off
        Me.LowPassFreq.Enabled = False
        Me.LowPassType.Enabled = False
        Me.LowPassSlope.Enabled = False
        Me.LowPassCheck.Enabled = False
        Me.LowPassCheck.Checked = False
        Me.FilterGraph.Chart.LowPass(1).Bypass = True

        'All Filters Frame
        Me.BypassAllFiltersButton.Enabled = False
        Me.BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
        Me.BypassAllFiltersButton.ForeColor = Color.White
    End Sub


    ''' <summary>
    ''' A single handler serves all eight band checkboxes. The band number is the third character of
    ''' the control name, so "EQ5Check".Substring(2, 1) gives "5". Only one-digit names work: a name
    ''' like "EQ10Check" would give band 1.
    ''' </summary>
    Private Sub EQCheck_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EQ8Check.CheckedChanged, EQ7Check.CheckedChanged, EQ6Check.CheckedChanged, EQ5Check.CheckedChanged, EQ1Check.CheckedChanged, EQ2Check.CheckedChanged, EQ4Check.CheckedChanged, EQ3Check.CheckedChanged
        Dim cb As CheckBox = CType(sender, CheckBox)
        ' Ignores changes the user did not make, so filling or resetting the panel from code does
        ' not write back into the group.
        If cb.Focused = False Then
            Exit Sub
        End If
        Dim index As Integer = Integer.Parse(cb.Name.Substring(2, 1))

        If cb.Checked Then
            ' Turning a band on marks the attribute used for this group and then calls the
            ' group-wide disable and un-use methods, in that order.
            _GroupControl.myGroup.UseAttribute("EQ" & index.ToString)
            _GroupControl.myGroup.DisableAttributeInGroup("EQ" & index.ToString)
            _GroupControl.myGroup.UnUseAttributeInGroup("EQ" & index.ToString)
            ' Replays the band's stored bypass, bandwidth, frequency and gain through the group's
            ' setters, reading each from UserEqualizer(index - 1), before syncing.
            _GroupControl.myGroup.SetEQBypass(index, _GroupControl.myGroup.UserEqualizer(index - 1).Bypass)
            _GroupControl.myGroup.SetEQBndw(index, _GroupControl.myGroup.UserEqualizer(index - 1).Bandwidth)
            _GroupControl.myGroup.SetEQFreq(index, _GroupControl.myGroup.UserEqualizer(index - 1).Frequency)
            _GroupControl.myGroup.SetEQGain(index, _GroupControl.myGroup.UserEqualizer(index - 1).Gain)

            _GroupControl.SyncGroupControlData()
        Else
            ' Turning a band off changes the group only while the attribute is enabled. The band
            ' is forced to bypass before being un-used and re-enabled in the group, which reverses
            ' the checked path. If the attribute is not enabled, the group is left as is, but the
            ' editors below are still disabled.
            If _GroupControl.myGroup.isAttributeEnabled("EQ" & index.ToString) Then
                _GroupControl.myGroup.UserEqualizer(index - 1).Bypass = True
                _GroupControl.myGroup.UnUseAttribute("EQ" & index.ToString)
                _GroupControl.myGroup.EnableAttributeInGroup("EQ" & index.ToString)
                _GroupControl.SyncGroupControlData()
            End If
        End If

        ' In both branches the band's editors follow the checkbox, looked up by the same name
        ' scheme as in SetEQPanelGroup.
        EQPanel.Controls.Item("EQBypass" & index.ToString).Enabled = cb.Checked
        EQPanel.Controls.Item("FreqPEQ" & index.ToString).Enabled = cb.Checked
        EQPanel.Controls.Item("GainPEQ" & index.ToString).Enabled = cb.Checked
        EQPanel.Controls.Item("BndwPEQ" & index.ToString).Enabled = cb.Checked
    End Sub

    ''' <summary>
    ''' Same pattern as the EQ bands for the high pass. When checked, it replays bypass, frequency,
    ''' type and slope, in that order, from UserHighPass.
    ''' </summary>
    Private Sub HighPassCheck_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighPassCheck.CheckedChanged
        If HighPassCheck.Focused = False Then
            Exit Sub
        End If
        If HighPassCheck.Checked Then
            _GroupControl.myGroup.UseAttribute("HighPass")
            _GroupControl.myGroup.DisableAttributeInGroup("HighPass")
            _GroupControl.myGroup.UnUseAttributeInGroup("HighPass")

            _GroupControl.myGroup.SetHighPassBypass(_GroupControl.myGroup.UserHighPass.Bypass)
            _GroupControl.myGroup.SetHighPassFreq(_GroupControl.myGroup.UserHighPass.Frequency)
            _GroupControl.myGroup.SetHighPassType(_GroupControl.myGroup.UserHighPass.Type)
            _GroupControl.myGroup.SetHighPassSlope(_GroupControl.myGroup.UserHighPass.Slope)

            _GroupControl.SyncGroupControlData()

        Else
            If _GroupControl.myGroup.isAttributeEnabled("HighPass") Then
                ' Bypass is set on the stored filter before UnUseAttribute, so the filter is
                ' already bypassed when the group is synced.
                _GroupControl.myGroup.UserHighPass.Bypass = True
                _GroupControl.myGroup.UnUseAttribute("HighPass")
                _GroupControl.myGroup.EnableAttributeInGroup("HighPass")
                _GroupControl.SyncGroupControlData()
            End If
        End If

        HighPassFreq.Enabled = HighPassCheck.Checked
        HighPassBypass.Enabled = HighPassCheck.Checked
        HighPassSlope.Enabled = HighPassCheck.Checked
        HighPassType.Enabled = HighPassCheck.Checked
    End Sub
    ''' <summary>
    ''' Same pattern for the low pass, replaying bypass, frequency, type and slope from UserLowPass
    ''' when checked.
    ''' </summary>
    Private Sub LowPassCheck_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowPassCheck.CheckedChanged
        If LowPassCheck.Focused = False Then
            Exit Sub
        End If
        If LowPassCheck.Checked Then
            _GroupControl.myGroup.UseAttribute("LowPass")
            _GroupControl.myGroup.DisableAttributeInGroup("LowPass")
            _GroupControl.myGroup.UnUseAttributeInGroup("LowPass")

            _GroupControl.myGroup.SetLowPassBypass(_GroupControl.myGroup.UserLowPass.Bypass)
            _GroupControl.myGroup.SetLowPassFreq(_GroupControl.myGroup.UserLowPass.Frequency)
            _GroupControl.myGroup.SetLowPassType(_GroupControl.myGroup.UserLowPass.Type)
            _GroupControl.myGroup.SetLowPassSlope(_GroupControl.myGroup.UserLowPass.Slope)

            _GroupControl.SyncGroupControlData()
        Else
            If _GroupControl.myGroup.isAttributeEnabled("LowPass") Then
                _GroupControl.myGroup.UserLowPass.Bypass = True
                _GroupControl.myGroup.UnUseAttribute("LowPass")
                _GroupControl.myGroup.EnableAttributeInGroup("LowPass")
                _GroupControl.SyncGroupControlData()
            End If
        End If

        LowPassBypass.Enabled = LowPassCheck.Checked
        LowPassFreq.Enabled = LowPassCheck.Checked
        LowPassType.Enabled = LowPassCheck.Checked
        LowPassSlope.Enabled = LowPassCheck.Checked
    End Sub
    ''' <summary>
    ''' Same pattern for the high shelf; the checked path replays frequency, gain and then bypass, a
    ''' different order from the pass filters.
    ''' </summary>
    Private Sub HighShelfCheck_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighShelfCheck.CheckedChanged
        If HighShelfCheck.Focused = False Then
            Exit Sub
        End If
        If HighShelfCheck.Checked Then
            _GroupControl.myGroup.UseAttribute("HighShelf")
            _GroupControl.myGroup.DisableAttributeInGroup("HighShelf")
            _GroupControl.myGroup.UnUseAttributeInGroup("HighShelf")

            _GroupControl.myGroup.SetHighShelfFreq(_GroupControl.myGroup.UserHighShelf.Frequency)
            _GroupControl.myGroup.SetHighShelfGain(_GroupControl.myGroup.UserHighShelf.Gain)
            _GroupControl.myGroup.SetHighShelfBypass(_GroupControl.myGroup.UserHighShelf.Bypass)

            _GroupControl.SyncGroupControlData()
        Else
            If _GroupControl.myGroup.isAttributeEnabled("HighShelf") Then
                _GroupControl.myGroup.UserHighShelf.Bypass = True
                _GroupControl.myGroup.UnUseAttribute("HighShelf")
                _GroupControl.myGroup.EnableAttributeInGroup("HighShelf")
                _GroupControl.SyncGroupControlData()
            End If
        End If
        HighShelfBypass.Enabled = HighShelfCheck.Checked
        HighShelfFreq.Enabled = HighShelfCheck.Checked
        HighShelfGain.Enabled = HighShelfCheck.Checked
    End Sub
    ''' <summary>
    ''' Same pattern for the low shelf, replaying frequency, gain and bypass from UserLowShelf when
    ''' checked.
    ''' </summary>
    Private Sub LowShelfCheck_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowShelfCheck.CheckedChanged
        If LowShelfCheck.Focused = False Then
            Exit Sub
        End If
        If LowShelfCheck.Checked Then
            _GroupControl.myGroup.UseAttribute("LowShelf")
            _GroupControl.myGroup.DisableAttributeInGroup("LowShelf")
            _GroupControl.myGroup.UnUseAttributeInGroup("LowShelf")

            _GroupControl.myGroup.SetLowShelfFreq(_GroupControl.myGroup.UserLowShelf.Frequency)
            _GroupControl.myGroup.SetLowShelfGain(_GroupControl.myGroup.UserLowShelf.Gain)
            _GroupControl.myGroup.SetLowShelfBypass(_GroupControl.myGroup.UserLowShelf.Bypass)

            _GroupControl.SyncGroupControlData()
        Else
            If _GroupControl.myGroup.isAttributeEnabled("LowShelf") Then
                _GroupControl.myGroup.UserLowShelf.Bypass = True
                _GroupControl.myGroup.UnUseAttribute("LowShelf")
                _GroupControl.myGroup.EnableAttributeInGroup("LowShelf")
                _GroupControl.SyncGroupControlData()
            End If
        End If
        ' The editors follow the checkbox even when the unchecked branch left the group unchanged.
        LowShelfBypass.Enabled = LowShelfCheck.Checked
        LowShelfFreq.Enabled = LowShelfCheck.Checked
        LowShelfGain.Enabled = LowShelfCheck.Checked
    End Sub
    ''' <summary>
    ''' The body is empty, so dock changes trigger no work in this handler.
    ''' </summary>
    Private Sub SysTuneEQ_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DockChanged

    End Sub


    ''' <summary>
    ''' The body is empty, so resizing does nothing here; layout comes from the controls' own
    ''' docking and anchoring.
    ''' </summary>
    Private Sub SysTuneEQ_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

    End Sub
End Class

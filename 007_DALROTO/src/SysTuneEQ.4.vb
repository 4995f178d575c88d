' Keeps the tuning window's filter controls, its filter graph and the one amp or group under
' control in step. Each user edit to a high-pass or low-pass setting goes first to the graph's
' filter 1. It then goes to _AmpControl or _GroupControl, whichever is set, followed by that
' item's sync calls. Handlers act only when their control has focus or FocusLost is set, so values
' loaded by SetEQPanelAmp do not echo back, and code that changes a control on purpose raises
' FocusLost around the change. SetNewControl swaps the controlled item, and that item's
' UpdateSysTuneWindow event reloads the panel from it.
Partial Public Class SysTuneEQ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Slope index i means filter order i + 1. Linkwitz-Riley allows only even orders, so an even
    ''' index under that type is moved to a neighbouring odd index instead of being written.
    ''' </summary>
    Private Sub HighSlopeListBox_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HighPassSlope.SelectedItemChanged
        If HighPassSlope.Focused Or FocusLost Then
            If HighPassType.SelectedItem.ToString() = "Linkwitz-Riley" And _
            HighPassSlope.SelectedIndex Mod 2 = 0 AndAlso _
            HighPassSlope.SelectedIndex + 1 < HighPassSlope.Items.Count And HighPassSlope.SelectedIndex >= 0 Then
                ' Setting SelectedIndex here raises this event again with an odd index, and that
                ' second pass takes the Else branch and writes the order. Snapping needs an item
                ' above the selected one.
                If HighPassSlope.SelectedIndex = 0 Then
                    HighPassSlope.SelectedIndex = 1
                Else
                    ' The direction follows the chart's current order. From order 4 (index 3),
                    ' picking index 4 (order 5) gives 5 > 4, so the index becomes 5 (order 6).
                    ' Picking index 2 (order 3) gives 3 < 4, so the index becomes 1 (order 2). If
                    ' the order equals the chart's order, nothing changes and nothing is written.
                    If HighPassSlope.SelectedIndex + 1 < Me.FilterGraph.Chart.HighPass(1).Order Then
                        HighPassSlope.SelectedIndex = HighPassSlope.SelectedIndex - 1
                    ElseIf HighPassSlope.SelectedIndex + 1 > Me.FilterGraph.Chart.HighPass(1).Order Then
                        HighPassSlope.SelectedIndex = HighPassSlope.SelectedIndex + 1
                    End If
                End If
            Else
                ' The graph is updated even when neither an amp nor a group is attached.
                Me.FilterGraph.Chart.HighPass(1).Order = HighPassSlope.SelectedIndex + 1

                ' At most one of _AmpControl and _GroupControl is set at a time, because
                ' SetNewControl clears both before SetForItem assigns one.
                If Not Object.Equals(_AmpControl, Nothing) Then
                    _AmpControl.myAmp.UserHighPass.Slope = HighPassSlope.SelectedIndex + 1
                    _AmpControl.myAmp.UserHighPass.WriteAllValues()
                    _AmpControl.SyncControlData()
                End If
                If Not Object.Equals(_GroupControl, Nothing) Then
                    ' A group takes the value through its own setter rather than a write call,
                    ' then refreshes both its own view and its group view.
                    _GroupControl.myGroup.SetHighPassSlope(HighPassSlope.SelectedIndex + 1)
                    _GroupControl.SyncControlData()
                    _GroupControl.SyncGroupControlData()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Frequency edits go the same way as slope edits: to the graph first, then to the attached amp
    ''' or group.
    ''' </summary>
    Private Sub FreqhighListBox_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HighPassFreq.ValueChanged
        If HighPassFreq.Focused Or FocusLost Then
            Me.FilterGraph.Chart.HighPass(1).Frequency = HighPassFreq.Value

            If Not Object.Equals(_AmpControl, Nothing) Then
                _AmpControl.myAmp.UserHighPass.Frequency = HighPassFreq.Value
                _AmpControl.myAmp.UserHighPass.WriteAllValues()
                _AmpControl.SyncControlData()
            End If
            If Not Object.Equals(_GroupControl, Nothing) Then
                ' The group setter takes an integer, so a fractional frequency is truncated for
                ' groups but not for the amp.
                _GroupControl.myGroup.SetHighPassFreq(CInt(HighPassFreq.Value))
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        End If
        ' This runs even for unfocused changes, so the step size keeps pace with loaded values. It
        ' is one tenth of the value's decade: 250 gives floor(log10 250) = 2 and a step of 10^1 =
        ' 10, while 80 gives 10^0 = 1.
        HighPassFreq.Increment = 10 ^ (Math.Floor(Math.Log10(HighPassFreq.Value)) - 1)
    End Sub

    ''' <summary>
    ''' The button's current image is the only record of whether the filter is active. Showing
    ''' high_pass_on means active, so a click bypasses the filter. Any other image means the click
    ''' re-enables it.
    ''' </summary>
    Private Sub HighPassBypass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HighPassBypass.Click
        If BitMapEquals(CType(HighPassBypass.BackgroundImage, Bitmap), My.Resources.high_pass_on) Then
            Me.FilterGraph.Chart.HighPass(1).Bypass = True
            HighPassBypass.BackgroundImage = My.Resources.high_pass_off
            If Not Object.Equals(_AmpControl, Nothing) Then
                _AmpControl.myAmp.UserHighPass.Bypass = True
                _AmpControl.SyncControlData()
            End If
            If Not Object.Equals(_GroupControl, Nothing) Then
                _GroupControl.myGroup.SetHighPassBypass(True)
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        Else
            Me.FilterGraph.Chart.HighPass(1).Bypass = False
            HighPassBypass.BackgroundImage = My.Resources.high_pass_on
            If Not Object.Equals(_AmpControl, Nothing) Then
                _AmpControl.myAmp.UserHighPass.Bypass = False
                _AmpControl.SyncControlData()
            End If
            If Not Object.Equals(_GroupControl, Nothing) Then
                _GroupControl.myGroup.SetHighPassBypass(False)
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
            ' Re-enabling one filter means not every filter is bypassed any more, so the
            ' bypass-all button is returned to its off look. The filters left in BypassAllList
            ' stay as they are.
            If Not BypassAllFiltersButton.ForeColor.Equals(Drawing.Color.White) Then
                BypassAllFiltersButton.ForeColor = Drawing.Color.White
                BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
            End If
        End If
    End Sub

    ''' <summary>
    ''' SetEQPanelAmp sets these controls' Enabled state again from the amp's attributes when a
    ''' panel is loaded.
    ''' </summary>
    Public Sub DisableLowPass()
        LowPassBypass.Enabled = False
        LowPassFreq.Enabled = False
        LowPassType.Enabled = False
        LowPassSlope.Enabled = False
        LowPassCheck.Enabled = False
    End Sub

    Private Sub LowtypeListBox_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LowPassType.SelectedItemChanged
        If LowPassType.Focused Or FocusLost Then
            ' Switching to Linkwitz-Riley while the order is odd moves the slope up one index. For
            ' example, index 2 (order 3) becomes index 3 (order 4).
            If LowPassType.SelectedItem.ToString() = "Linkwitz-Riley" And _
            LowPassSlope.SelectedIndex Mod 2 = 0 Then
                ' FocusLost is raised because the slope box is not focused. Without it, its
                ' handler would ignore the change, and the new order would never reach the graph
                ' or the amp.
                FocusLost = True : LowPassSlope.SelectedIndex += 1 : FocusLost = False
            End If
            ' The type is written after the slope fix, so the graph and the item receive an even
            ' order before they receive the new type.
            Me.FilterGraph.Chart.LowPass(1).Type = LowPassType.SelectedItem.ToString()

            If Not Object.Equals(_AmpControl, Nothing) Then
                _AmpControl.myAmp.UserLowPass.Type = LowPassType.SelectedItem.ToString
                _AmpControl.myAmp.UserLowPass.WriteAllValues()
                _AmpControl.SyncControlData()
            End If
            If Not Object.Equals(_GroupControl, Nothing) Then
                _GroupControl.myGroup.SetLowPassType(LowPassType.SelectedItem.ToString)
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the high-pass slope handler: index i is order i + 1, and Linkwitz-Riley snaps even
    ''' indexes to the nearest odd index in the direction of the change.
    ''' </summary>
    Private Sub LowSlopeListBox_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LowPassSlope.SelectedItemChanged
        If LowPassSlope.Focused Or FocusLost Then
            If LowPassType.SelectedItem.ToString = "Linkwitz-Riley" And _
            LowPassSlope.SelectedIndex Mod 2 = 0 AndAlso _
            LowPassSlope.SelectedIndex + 1 < LowPassSlope.Items.Count And LowPassSlope.SelectedIndex >= 0 Then
                If LowPassSlope.SelectedIndex = 0 Then
                    LowPassSlope.SelectedIndex = 1
                Else
                    ' The comparison is with the graph's low-pass order as it was before this
                    ' change.
                    If LowPassSlope.SelectedIndex + 1 < Me.FilterGraph.Chart.LowPass(1).Order Then
                        LowPassSlope.SelectedIndex = LowPassSlope.SelectedIndex - 1
                    ElseIf LowPassSlope.SelectedIndex + 1 > Me.FilterGraph.Chart.LowPass(1).Order Then
                        LowPassSlope.SelectedIndex = LowPassSlope.SelectedIndex + 1
                    End If
                End If
            Else
                Me.FilterGraph.Chart.LowPass(1).Order = LowPassSlope.SelectedIndex + 1

                If Not Object.Equals(_AmpControl, Nothing) Then
                    _AmpControl.myAmp.UserLowPass.Slope = LowPassSlope.SelectedIndex + 1
                    _AmpControl.myAmp.UserLowPass.WriteAllValues()
                    _AmpControl.SyncControlData()
                End If
                If Not Object.Equals(_GroupControl, Nothing) Then
                    _GroupControl.myGroup.SetLowPassSlope(LowPassSlope.SelectedIndex + 1)
                    _GroupControl.SyncControlData()
                    _GroupControl.SyncGroupControlData()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same path as the high-pass frequency handler. The increment update below runs whether or not
    ''' the change came from the user.
    ''' </summary>
    Private Sub FreqLowListBox_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LowPassFreq.ValueChanged
        If LowPassFreq.Focused Or FocusLost Then
            Me.FilterGraph.Chart.LowPass(1).Frequency = LowPassFreq.Value

            If Not Object.Equals(_AmpControl, Nothing) Then
                _AmpControl.myAmp.UserLowPass.Frequency = LowPassFreq.Value
                _AmpControl.myAmp.UserLowPass.WriteAllValues()
                _AmpControl.SyncControlData()
            End If
            If Not Object.Equals(_GroupControl, Nothing) Then
                _GroupControl.myGroup.SetLowPassFreq(CInt(LowPassFreq.Value))
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        End If
        LowPassFreq.Increment = 10 ^ (Math.Floor(Math.Log10(LowPassFreq.Value)) - 1)
    End Sub

    ''' <summary>
    ''' An image of low_pass_on means active, so the click bypasses the filter. Any other image
    ''' means it re-enables it. Only the bypass flag is set on the amp here, with no WriteAllValues
    ''' call.
    ''' </summary>
    Private Sub LowPassBypass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LowPassBypass.Click
        If BitMapEquals(CType(LowPassBypass.BackgroundImage, Bitmap), My.Resources.low_pass_on) Then
            Me.FilterGraph.Chart.LowPass(1).Bypass = True
            LowPassBypass.BackgroundImage = My.Resources.low_pass_off
            If Not Object.Equals(_AmpControl, Nothing) Then
                _AmpControl.myAmp.UserLowPass.Bypass = True
                _AmpControl.SyncControlData()
            End If
            If Not Object.Equals(_GroupControl, Nothing) Then
                _GroupControl.myGroup.SetLowPassBypass(True)
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        Else
            Me.FilterGraph.Chart.LowPass(1).Bypass = False
            LowPassBypass.BackgroundImage = My.Resources.low_pass_on
            If Not Object.Equals(_AmpControl, Nothing) Then
                _AmpControl.myAmp.UserLowPass.Bypass = False
                _AmpControl.SyncControlData()
            End If
            If Not Object.Equals(_GroupControl, Nothing) Then
                _GroupControl.myGroup.SetLowPassBypass(False)
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
            ' A filter coming back on means bypass-all no longer holds, so its red engaged look is
            ' cleared.
            If Not BypassAllFiltersButton.ForeColor.Equals(Drawing.Color.White) Then
                BypassAllFiltersButton.ForeColor = Drawing.Color.White
                BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
            End If
        End If
    End Sub

    ''' <summary>
    ''' The filters bypass-all switched off, so that releasing it switches back only those.
    ''' </summary>
    Private BypassAllList As New List(Of Button)

    Private Sub BypassAllFiltersButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BypassAllFiltersButton.Click
        ' Red text with bypass_compress_on marks it engaged; white with mute_all_off marks it off,
        ' which matches the ForeColor check in the bypass handlers. Each filter is switched
        ' through its own bypass button, which writes it to the amp or group.
        If BitMapEquals(CType(BypassAllFiltersButton.BackgroundImage, Bitmap), My.Resources.mute_all_off) Then
            ' Maps each filter's bypass button to the image it shows while that filter is active.
            ' All eight EQ bands share eq_on.
            Dim OnImages As New Dictionary(Of Button, Bitmap) From {{HighPassBypass, My.Resources.high_pass_on}, {LowShelfBypass, My.Resources.low_shelf_on},
                {HighShelfBypass, My.Resources.high_shelf_on}, {LowPassBypass, My.Resources.low_pass_on}, {EQBypass1, My.Resources.eq_on}, {EQBypass2, My.Resources.eq_on},
                {EQBypass3, My.Resources.eq_on}, {EQBypass4, My.Resources.eq_on}, {EQBypass5, My.Resources.eq_on}, {EQBypass6, My.Resources.eq_on},
                {EQBypass7, My.Resources.eq_on}, {EQBypass8, My.Resources.eq_on}}
            ' Only enabled buttons that show their active image are kept. Clicking each of them
            ' bypasses exactly the filters that were running, and filters that were already
            ' bypassed are left out of the list.
            BypassAllList = OnImages.Keys.Where(Function(FilterButton) FilterButton.Enabled AndAlso BitMapEquals(CType(FilterButton.BackgroundImage, Bitmap), (OnImages(FilterButton)))).ToList()
            ClickBypassAllList()
            BypassAllFiltersButton.BackgroundImage = My.Resources.bypass_compress_on
            BypassAllFiltersButton.ForeColor = Drawing.Color.Red
        Else
            ' The button is set back to white before the clicks. The reset check in each filter's
            ' handler then finds it already off.
            BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
            BypassAllFiltersButton.ForeColor = Drawing.Color.White
            ' The saved buttons are clicked a second time, which toggles those filters back on.
            ' The list is then cleared, so a later release cannot touch them again.
            ClickBypassAllList()
            BypassAllList.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Each button gets a programmatic click through InvokeOnClick, which raises its Click event.
    ''' The bypass handlers therefore update the graph, the images and the amp or group exactly as a
    ''' user click would.
    ''' </summary>
    Private Sub ClickBypassAllList()
        ' FocusLost stays raised for the whole loop, so any handler that checks focus treats these
        ' clicks as user input. It must be lowered afterwards, or later loaded values would be
        ' written back.
        FocusLost = True
        For Each FilterButton As Button In BypassAllList
            InvokeOnClick(FilterButton, EventArgs.Empty)
        Next
        FocusLost = False
    End Sub

    Private Function ActivePEQ() As Int32
        Dim i As Int32 = 0
        Return i
    End Function

    ''' <summary>
    ''' Releases the currently controlled amp or group before taking the new one. The old item's
    ''' flag and its context-menu tick are cleared, and the field is dropped, so that item's
    ''' UpdateSysTuneWindow no longer reaches this window.
    ''' </summary>
    Public Sub SetNewControl(ByRef NewItem As SystemGroupItem)
        If Not Object.Equals(_AmpControl, Nothing) Then
            _AmpControl.ControlledInSysTune = False
            _AmpControl.TinyPanelContextMenuStrip.ControlInSysTuneItem.Checked = False
            _AmpControl = Nothing
        End If

        If Not Object.Equals(_GroupControl, Nothing) Then
            _GroupControl.ControlledInSysTune = False
            _GroupControl.TinyPanelContextMenuStrip.ControlInSysTuneItem.Checked = False
            _GroupControl = Nothing
        End If

        ' With no new item, the window falls back to the amp layout and a reset panel.
        If Not Object.Equals(NewItem, Nothing) Then
            NewItem.ControlledInSysTune = True
            SetForItem(NewItem)
        Else
            ShowForAmp()
            ResetEQPanel()
        End If
    End Sub

    Private Sub SetForItem(ByRef Item As SystemGroupItem)
        ' The item's kind is chosen by comparing its runtime type name. An item of any other type
        ' leaves both fields Nothing, so edits reach only the graph.
        If Object.Equals(Item.GetType.ToString(), "DALROTO.Amp") Then
            ShowForAmp()
            ' The panel is filled before _AmpControl is assigned. Any handler run by these loads
            ' therefore finds no item and cannot write loaded values back to it.
            SetEQPanelAmp(CType(Item, Amp).myAmp)
            _AmpControl = CType(Item, Amp)
        ElseIf Object.Equals(Item.GetType.ToString(), "DALROTO.Group") Then
            ShowForGroup()
            SetEQPanelGroup(CType(Item, Group).myGroup)
            _GroupControl = CType(Item, Group)
        End If
    End Sub

    ''' <summary>
    ''' Raised by the controlled amp when its data changes, so the panel reloads from that amp.
    ''' </summary>
    Private Sub AmpRequestsUpdate() Handles _AmpControl.UpdateSysTuneWindow
        SetEQPanelAmp(_AmpControl.myAmp)
    End Sub

    ''' <summary>
    ''' Copies every filter of the amp into the graph and the controls, and enables each group of
    ''' controls only when the amp reports that attribute as enabled. No control has focus here and
    ''' FocusLost is not set, so the change handlers do not write these values back.
    ''' </summary>
    Private Sub SetEQPanelAmp(ByVal amp As RCData.IAmp)
        Try
            Me.SuspendLayout()

            HighShelfFreq.Enabled = amp.isAttributeEnabled("HighShelf")
            HighShelfGain.Enabled = amp.isAttributeEnabled("HighShelf")
            HighShelfBypass.Enabled = amp.isAttributeEnabled("HighShelf")

            Me.FilterGraph.Chart.HighShelf(1).Frequency = amp.UserHighShelf.Frequency
            Me.FilterGraph.Chart.HighShelf(1).Gain = amp.UserHighShelf.Gain
            Me.FilterGraph.Chart.HighShelf(1).Bypass = amp.UserHighShelf.Bypass

            HighShelfGain.Value = amp.UserHighShelf.Gain
            HighShelfFreq.Value = amp.UserHighShelf.Frequency
            If amp.UserHighShelf.Bypass Then
                HighShelfBypass.BackgroundImage = My.Resources.high_shelf_off
            Else
                HighShelfBypass.BackgroundImage = My.Resources.high_shelf_on
            End If

            LowShelfFreq.Enabled = amp.isAttributeEnabled("LowShelf")
            LowShelfGain.Enabled = amp.isAttributeEnabled("LowShelf")
            LowShelfBypass.Enabled = amp.isAttributeEnabled("LowShelf")

            Me.FilterGraph.Chart.LowShelf(1).Frequency = amp.UserLowShelf.Frequency
            Me.FilterGraph.Chart.LowShelf(1).Gain = amp.UserLowShelf.Gain
            Me.FilterGraph.Chart.LowShelf(1).Bypass = amp.UserLowShelf.Bypass

            LowShelfGain.Value = amp.UserLowShelf.Gain
            LowShelfFreq.Value = amp.UserLowShelf.Frequency
            If amp.UserLowShelf.Bypass Then
                LowShelfBypass.BackgroundImage = My.Resources.lowshelf_off
            Else
                LowShelfBypass.BackgroundImage = My.Resources.low_shelf_on
            End If

            ' Graph bands and control names are numbered 1 to 8, while UserEqualizer is indexed
            ' from 0. Band i therefore reads UserEqualizer(i - 1).
            For i As Int32 = 1 To 8
                Me.FilterGraph.Chart.EQ(i).Bandwidth = amp.UserEqualizer(i - 1).Bandwidth
                Me.FilterGraph.Chart.EQ(i).Gain = amp.UserEqualizer(i - 1).Gain
                Me.FilterGraph.Chart.EQ(i).Frequency = amp.UserEqualizer(i - 1).Frequency
                Me.FilterGraph.Chart.EQ(i).Bypass = amp.UserEqualizer(i - 1).Bypass

                ' The controls are found by name: a prefix plus the band number, such as FreqPEQ3.
                ' A band's four controls share the single attribute EQ plus that number.
                Me.EQPanel.Controls("BndwPEQ" & i.ToString).Enabled = amp.isAttributeEnabled("EQ" & i.ToString)
                Me.EQPanel.Controls("FreqPEQ" & i.ToString).Enabled = amp.isAttributeEnabled("EQ" & i.ToString)
                Me.EQPanel.Controls("GainPEQ" & i.ToString).Enabled = amp.isAttributeEnabled("EQ" & i.ToString)
                Me.EQPanel.Controls("EQBypass" & i.ToString).Enabled = amp.isAttributeEnabled("EQ" & i.ToString)

                ' A NumericUpDown throws when given a value outside its range. That ends the load
                ' and sends it to the Catch branch.
                CType(Me.EQPanel.Controls("BndwPEQ" & i.ToString), NumericUpDown).Value = amp.UserEqualizer(i - 1).Bandwidth
                CType(Me.EQPanel.Controls("FreqPEQ" & i.ToString), NumericUpDown).Value = amp.UserEqualizer(i - 1).Frequency
                CType(Me.EQPanel.Controls("GainPEQ" & i.ToString), NumericUpDown).Value = amp.UserEqualizer(i - 1).Gain
                If amp.UserEqualizer(i - 1).Bypass Then
                    Me.EQPanel.Controls("EQBypass" & i.ToString).BackgroundImage = My.Resources.eq_off
                Else
                    Me.EQPanel.Controls("EQBypass" & i.ToString).BackgroundImage = My.Resources.eq_on
                End If
            Next
            Me.FilterGraph.Chart.SelectedEQ = 1

            HighPassType.Enabled = amp.isAttributeEnabled("HighPass")
            HighPassSlope.Enabled = amp.isAttributeEnabled("HighPass")
            HighPassFreq.Enabled = amp.isAttributeEnabled("HighPass")
            HighPassBypass.Enabled = amp.isAttributeEnabled("HighPass")

            Me.FilterGraph.Chart.HighPass(1).Type = amp.UserHighPass.Type
            Me.FilterGraph.Chart.HighPass(1).Frequency = amp.UserHighPass.Frequency
            Me.FilterGraph.Chart.HighPass(1).Order = CType(amp.UserHighPass.Slope, Int32)

            Me.FilterGraph.Chart.HighPass(1).Bypass = amp.UserHighPass.Bypass
            HighPassType.SelectedItem = amp.UserHighPass.Type
            ' Slope is a filter order and the list is indexed from 0, so order 4 selects index 3.
            HighPassSlope.SelectedIndex = amp.UserHighPass.Slope - 1
            HighPassFreq.Value = amp.UserHighPass.Frequency
            If amp.UserHighPass.Bypass Then
                HighPassBypass.BackgroundImage = My.Resources.high_pass_off
            Else
                HighPassBypass.BackgroundImage = My.Resources.high_pass_on
            End If

            LowPassType.Enabled = amp.isAttributeEnabled("LowPass")
            LowPassSlope.Enabled = amp.isAttributeEnabled("LowPass")
            LowPassFreq.Enabled = amp.isAttributeEnabled("LowPass")
            LowPassBypass.Enabled = amp.isAttributeEnabled("LowPass")

            Me.FilterGraph.Chart.LowPass(1).Type = amp.UserLowPass.Type
            Me.FilterGraph.Chart.LowPass(1).Frequency = amp.UserLowPass.Frequency
            Me.FilterGraph.Chart.LowPass(1).Order = CType(amp.UserLowPass.Slope, Int32)
            Me.FilterGraph.Chart.LowPass(1).Bypass = amp.UserLowPass.Bypass

            LowPassType.SelectedItem = amp.UserLowPass.Type
            LowPassSlope.SelectedIndex = amp.UserLowPass.Slope - 1
            LowPassFreq.Value = amp.UserLowPass.Frequency
            Me.FilterGraph.Chart.LowPass(1).Bypass = amp.UserLowPass.Bypass
            If amp.UserLowPass.Bypass Then
                LowPassBypass.BackgroundImage = My.Resources.low_pass_off
            Else
                LowPassBypass.BackgroundImage = My.Resources.low_pass_on
            End If

            Me.ResumeLayout()
        Catch ex As Exception
            ResetEQPanel()
            Me.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the controlled group when its data changes, so the panel reloads from that group.
    ''' </summary>
    Private Sub GroupRequestsUpdate() Handles _GroupControl.UpdateSysTuneWindow
        SetEQPanelGroup(_GroupControl.myGroup)
    End Sub

End Class

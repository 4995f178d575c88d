''' <summary>
''' Shows a dialog of check boxes for choosing which settings to copy from a source amp or group to
''' a destination amp or group, or which presets to export. DisableChecksAmp, DisableChecksGroup,
''' SetForIC and SetForExport change only the Enabled, Visible, Text and layout of the boxes.
''' CheckAllEnabled and the select buttons set the ticks from those states, so these calls must come
''' before a paste for their effect to reach it. One of four PasteChecked overloads, picked by
''' whether source and destination are an Amp or a Group, then reads the ticks and copies each
''' chosen setting. It writes each value to the destination and ends by syncing the destination's
''' panels and enabling its save-to-DSP button. Preset numbers come from the box names, not from
''' their labels.
''' </summary>
Public Class PasteSelectMenu
    ''' <summary>
    ''' Disables preset boxes the source amp cannot supply. An amp whose model string contains
    ''' "ICLive" loses presets 1, 2, 3, 11, 12 and 13. An amp that is not alive and implements
    ''' RCData.IIconyx loses every preset box when its raw preset metadata list is empty, because
    ''' there is nothing to copy. Non-preset boxes are never disabled here.
    ''' </summary>
    Public Sub DisableChecksAmp(ByRef srcAmp As Amp)
        If srcAmp.myAmp.AmpModel.Contains("ICLive") Then
            CheckPreset1.Enabled = False
            CheckPreset2.Enabled = False
            CheckPreset3.Enabled = False
            CheckPreset11.Enabled = False
            CheckPreset12.Enabled = False
            CheckPreset13.Enabled = False
        End If

        If srcAmp.myAmp.Alive = False Then
            ' The IIconyx test runs before the DirectCast, so an amp of any other kind never
            ' reaches the metadata check and keeps its preset boxes.
            If TypeOf (srcAmp.myAmp) Is RCData.IIconyx Then
                If DirectCast(srcAmp.myAmp, RCData.IIconyx).PresetsRawMetadata.Count = 0 Then DisableAllPresets()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets Enabled on every control in the Iconyx container from its name alone. A box whose name
    ''' contains "Preset" is disabled, and every other box there is set to enabled. Calling this
    ''' after something else has disabled a non-preset box in that container re-enables that box.
    ''' </summary>
    Public Sub DisableAllPresets()
        ' Each control in Iconyx is taken as a CheckBox by the loop variable type, so that
        ' container is expected to hold only check boxes.
        For Each check As CheckBox In Iconyx.Controls()
            check.Enabled = Not check.Name.Contains("Preset")
        Next check
    End Sub

    ''' <summary>
    ''' A group source has no CalriLix outputs, routing or location to copy, so those four boxes are
    ''' always disabled.
    ''' </summary>
    Public Sub DisableChecksGroup(ByRef srcGroup As Group)
        ' These four are cleared unconditionally. The lines below only ever disable boxes, so any
        ' box not covered keeps whatever Enabled state it already had.
        CheckCNOut1.Enabled = False
        CheckCNOut2.Enabled = False
        CheckCNRouting.Enabled = False
        CheckLocation.Enabled = False
        If srcGroup.myGroup.isAttributeEnabled("Input") = False Then CheckMainInput.Enabled = False
        If srcGroup.myGroup.isAttributeEnabled("Ducker") = False Then CheckPriorityInput.Enabled = False
        If srcGroup.myGroup.isAttributeEnabled("Compressor") = False Then CheckCompressor.Enabled = False
        ' CheckEQ controls all eight bands, both shelves and both pass filters in every
        ' PasteChecked overload. It is therefore disabled only when all twelve attributes are off;
        ' if even one is enabled the box stays usable. The plain And evaluates all twelve calls
        ' every time.
        If srcGroup.myGroup.isAttributeEnabled("EQ1") = False And _
            srcGroup.myGroup.isAttributeEnabled("EQ2") = False And _
            srcGroup.myGroup.isAttributeEnabled("EQ3") = False And _
            srcGroup.myGroup.isAttributeEnabled("EQ4") = False And _
            srcGroup.myGroup.isAttributeEnabled("EQ5") = False And _
            srcGroup.myGroup.isAttributeEnabled("EQ6") = False And _
            srcGroup.myGroup.isAttributeEnabled("EQ7") = False And _
            srcGroup.myGroup.isAttributeEnabled("EQ8") = False And _
            srcGroup.myGroup.isAttributeEnabled("HighShelf") = False And _
            srcGroup.myGroup.isAttributeEnabled("LowShelf") = False And _
            srcGroup.myGroup.isAttributeEnabled("HighPass") = False And _
            srcGroup.myGroup.isAttributeEnabled("LowPass") = False Then CheckEQ.Enabled = False
    End Sub

    ''' <summary>
    ''' Lays out the preset area for a live or non-live Iconyx-type source. In the live layout,
    ''' boxes 1 to 9 are relabelled 11 to 19. Their names stay CheckPreset1 to CheckPreset9, so
    ''' PasteChecked still sends preset numbers 1 to 9 for them.
    ''' </summary>
    Public Sub SetForIC(ByVal IsLive As Boolean)
        ' enabledCtrl stays False, so each Enabled expression below reduces to the Engineering
        ' value alone. The six boxes are enabled exactly when Engineering is True.
        Dim enabledCtrl As Boolean = False
        Iconyx.Visible = True
        If IsLive = True Then 'ICLive Preset Debug
            ' The live layout widens the form from 493 to 790 pixels and the Iconyx area to 494
            ' pixels, which makes room for the second and third columns of preset boxes. OK and
            ' Cancel move to x = 355 to sit beside them.
            Me.Size = New System.Drawing.Size(790, 237)
            Iconyx.Size = New System.Drawing.Size(494, 138)
            ButtonOK.Location = New System.Drawing.Point(355, 156)
            ButtonCancel.Location = New System.Drawing.Point(355, 185)
            CheckPreset1.Text = "Preset 11"
            CheckPreset2.Text = "Preset 12"
            CheckPreset3.Text = "Preset 13"
            CheckPreset4.Text = "Preset 14"
            CheckPreset5.Text = "Preset 15"
            CheckPreset6.Text = "Preset 16"
            CheckPreset7.Text = "Preset 17"
            CheckPreset8.Text = "Preset 18"
            CheckPreset9.Text = "Preset 19"
            CheckPreset1.Enabled = (enabledCtrl Or Engineering)
            CheckPreset2.Enabled = (enabledCtrl Or Engineering)
            CheckPreset3.Enabled = (enabledCtrl Or Engineering)
            CheckPreset11.Enabled = (enabledCtrl Or Engineering)
            CheckPreset12.Enabled = (enabledCtrl Or Engineering)
            CheckPreset13.Enabled = (enabledCtrl Or Engineering)
        Else
            Me.Size = New System.Drawing.Size(493, 235)
            ButtonOK.Location = New System.Drawing.Point(206, 156)
            ButtonCancel.Location = New System.Drawing.Point(206, 185)
            ' Walks the names CheckPreset10 to CheckPreset40 through the collection's string key
            ' lookup. A name with no control returns Nothing and is skipped. The boxes that do
            ' exist in that range, such as 11 to 19 and 31 to 39, are disabled, while 0 to 9 lie
            ' outside it and keep their state.
            For ndx As Integer = 10 To 40
                Dim check As CheckBox = CType(Iconyx.Controls("CheckPreset" & ndx.ToString), CheckBox)
                If Not check Is Nothing Then check.Enabled = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' SetForIC must run first because it makes Iconyx visible and sets the preset Enabled states.
    ''' The size and button positions it sets are then overwritten by the export layout below.
    ''' </summary>
    Public Sub SetForExport(ByVal IsLive As Boolean)
        SetForIC(IsLive)
        ' The Input and SignalControl sections are hidden, and current steering is disabled, so an
        ' export offers only presets. Preset 0 is shown only when Engineering is True.
        Input.Visible = False
        SignalControl.Visible = False
        CheckCurrentSteering.Enabled = False
        CheckPreset0.Visible = Engineering
        Me.Text = "Select Presets to Export..."
        If IsLive = True Then 'ICLive Preset Debug
            ' Moving Iconyx to the top-left corner lets the form shrink to just that group. The
            ' live form is 525 pixels wide with buttons at x = 222; the non-live form is 275
            ' pixels wide with buttons at x = 105.
            Iconyx.Location = New Point(12, 12)
            Me.Size = New System.Drawing.Size(525, 237)
            ButtonOK.Location = New System.Drawing.Point(222, 156)
            ButtonCancel.Location = New System.Drawing.Point(222, 185)
        Else
            Iconyx.Location = New Point(13, 12)
            Me.Size = New System.Drawing.Size(275, 235)
            ButtonOK.Location = New System.Drawing.Point(105, 156)
            ButtonCancel.Location = New System.Drawing.Point(105, 185)
        End If
    End Sub

    ''' <summary>
    ''' Ticks each enabled check box in the top-level group boxes and unticks each disabled one.
    ''' Unlike ButtonSelectAll, it ignores visibility, so an enabled but hidden box is ticked too.
    ''' Children that are not check boxes are skipped by the type test.
    ''' </summary>
    Public Sub CheckAllEnabled()
        For Each ctrl As Control In Me.Controls
            'display all available and editable components
            If TypeOf ctrl Is GroupBox Then
                For Each chk As Control In ctrl.Controls()
                    If TypeOf chk Is CheckBox Then
                        CType(chk, CheckBox).Checked = CType(chk, CheckBox).Enabled
                    End If
                Next chk
            End If
        Next ctrl
    End Sub

    ''' <summary>
    ''' Copies the ticked settings from one amp to another. Every amp-side value is assigned first
    ''' and then written with the matching Write or Set call. Input, ducker, compressor and EQ items
    ''' also need the attribute enabled on the destination. CalriLix, gain and delay items are
    ''' copied whenever ticked. Steering and presets need both amps to implement RCData.IIconyx.
    ''' </summary>
    Public Sub PasteChecked(ByRef srcAmp As Amp, ByRef dstAmp As Amp)

        'I/O Section
        If CheckMainInput.Checked = True And dstAmp.myAmp.isAttributeEnabled("Input") Then
            ' Main input and priority input share one router, at OutSelect index 1 and index 2.
            ' When both boxes are ticked, WriteRouter runs twice, and the second write carries
            ' both copied values.
            dstAmp.myAmp.MainInputSelect.OutSelect(1) = srcAmp.myAmp.MainInputSelect.OutSelect(1)
            dstAmp.myAmp.MainInputSelect.WriteRouter()
        End If
        If CheckPriorityInput.Checked = True And dstAmp.myAmp.isAttributeEnabled("Ducker") Then
            dstAmp.myAmp.MainInputSelect.OutSelect(2) = srcAmp.myAmp.MainInputSelect.OutSelect(2)
            dstAmp.myAmp.MainInputSelect.WriteRouter()
        End If
        If CheckCNOut1.Checked = True Then
            dstAmp.myAmp.CNOutputSelect.OutSelect(1) = srcAmp.myAmp.CNOutputSelect.OutSelect(1)
            dstAmp.myAmp.CNOutputSelect.WriteRouter()
        End If
        If CheckCNOut2.Checked = True Then
            dstAmp.myAmp.CNOutputSelect.OutSelect(2) = srcAmp.myAmp.CNOutputSelect.OutSelect(2)
            dstAmp.myAmp.CNOutputSelect.WriteRouter()
        End If
        If CheckCNRouting.Checked = True Then
            'SetBundle command for RX
            dstAmp.myAmp.RxBundles.SetBundle(1, srcAmp.myAmp.RxBundles.BundleNum(1))
            dstAmp.myAmp.RxBundles.SetBundle(2, srcAmp.myAmp.RxBundles.BundleNum(2))

            'RX Channels assigned into bundles
            For bundleXcvr As Integer = 1 To 2
                For chan As Integer = 1 To 8
                    dstAmp.myAmp.RxBundles.ChannelAssignment(bundleXcvr, chan) = srcAmp.myAmp.RxBundles.ChannelAssignment(bundleXcvr, chan)
                Next chan
                dstAmp.myAmp.RxBundles.SetChannelAssignments(bundleXcvr)
            Next bundleXcvr

            'IO Assignments
            dstAmp.myAmp.RxBundles.SetIOAssignment(1, srcAmp.myAmp.RxBundles.IOAssignments(1)(0).Transceiver, srcAmp.myAmp.RxBundles.IOAssignments(1)(0).Channel)
            dstAmp.myAmp.RxBundles.SetIOAssignment(2, srcAmp.myAmp.RxBundles.IOAssignments(2)(0).Transceiver, srcAmp.myAmp.RxBundles.IOAssignments(2)(0).Channel)

            'SetBundle command for TX
            dstAmp.myAmp.TxBundles.SetBundle(1, srcAmp.myAmp.TxBundles.BundleNum(1))
            dstAmp.myAmp.TxBundles.SetBundle(2, srcAmp.myAmp.TxBundles.BundleNum(2))

            'TX Channels assigned into bundles
            For bundleXcvr As Integer = 1 To 2
                ' TX bundles carry two channels per transceiver, against eight for RX, so this
                ' inner loop stops at 2.
                For chan As Integer = 1 To 2
                    dstAmp.myAmp.TxBundles.ChannelAssignment(bundleXcvr, chan) = srcAmp.myAmp.TxBundles.ChannelAssignment(bundleXcvr, chan)
                Next chan
                dstAmp.myAmp.TxBundles.SetChannelAssignments(bundleXcvr)
            Next bundleXcvr

            'IO Assignments
            For tx As Integer = 1 To 2
                For Each ioa As RCData.IBundles.Assignment In srcAmp.myAmp.TxBundles.IOAssignments(tx)
                    dstAmp.myAmp.TxBundles.SetIOAssignment(tx, ioa.Transceiver, ioa.Channel)
                Next
            Next
            'Set Resolution on all TX channels
            dstAmp.myAmp.TxBundles.SetResolution(1, 1, srcAmp.myAmp.TxBundles.GetResolution(1, 1))
            dstAmp.myAmp.TxBundles.SetResolution(1, 2, srcAmp.myAmp.TxBundles.GetResolution(1, 2))
            dstAmp.myAmp.TxBundles.SetResolution(2, 1, srcAmp.myAmp.TxBundles.GetResolution(2, 1))
            dstAmp.myAmp.TxBundles.SetResolution(2, 2, srcAmp.myAmp.TxBundles.GetResolution(2, 2))
        End If

        'Compression Section
        If CheckCompressor.Checked = True And dstAmp.myAmp.isAttributeEnabled("Compressor") Then
            ' All six compressor fields are assigned before the single WriteAllRWValues call that
            ' sends them. The post-bypass gain and its polarity travel with the compressor box and
            ' have their own WriteGain.
            dstAmp.myAmp.UserCompressor.AttackTime = srcAmp.myAmp.UserCompressor.AttackTime
            dstAmp.myAmp.UserCompressor.Bypass = srcAmp.myAmp.UserCompressor.Bypass
            dstAmp.myAmp.UserCompressor.Ratio = srcAmp.myAmp.UserCompressor.Ratio
            dstAmp.myAmp.UserCompressor.ReleaseTime = srcAmp.myAmp.UserCompressor.ReleaseTime
            dstAmp.myAmp.UserCompressor.SoftKnee = srcAmp.myAmp.UserCompressor.SoftKnee
            dstAmp.myAmp.UserCompressor.Threshold = srcAmp.myAmp.UserCompressor.Threshold
            dstAmp.myAmp.UserCompressor.WriteAllRWValues()
            dstAmp.myAmp.PostBypassGain.Value = srcAmp.myAmp.PostBypassGain.Value
            dstAmp.myAmp.PostBypassGain.PolarityInverted = srcAmp.myAmp.PostBypassGain.PolarityInverted
            dstAmp.myAmp.PostBypassGain.WriteGain()
        End If
        If CheckGain.Checked = True Then
            dstAmp.myAmp.UserGain.Value = srcAmp.myAmp.UserGain.Value
            dstAmp.myAmp.UserGain.PolarityInverted = srcAmp.myAmp.UserGain.PolarityInverted
            dstAmp.myAmp.UserGain.WriteGain()
        End If
        If CheckDelay.Checked = True Then
            ' TotalDelay is a single figure; SetDelays applies it to the destination.
            dstAmp.myAmp.TotalDelay = srcAmp.myAmp.TotalDelay
            dstAmp.myAmp.SetDelays()
        End If
        If CheckEQ.Checked = True Then   'check if user can modify EQ
            ' The loop index is zero-based for the UserEqualizer array and one-based for the
            ' attribute name. For example, eq = 0 checks "EQ1" and copies band UserEqualizer(0),
            ' and eq = 7 checks "EQ8" and copies UserEqualizer(7).
            For eq As Integer = 0 To 7 'check for each EQ band to be modified
                If dstAmp.myAmp.isAttributeEnabled("EQ" & (eq + 1).ToString) Then
                    ' Bandwidth, frequency and gain are each assigned and then written before the
                    ' next one. Bypass is assigned last.
                    dstAmp.myAmp.UserEqualizer(eq).Bandwidth = srcAmp.myAmp.UserEqualizer(eq).Bandwidth
                    dstAmp.myAmp.UserEqualizer(eq).WriteBandwidth()
                    dstAmp.myAmp.UserEqualizer(eq).Frequency = srcAmp.myAmp.UserEqualizer(eq).Frequency
                    dstAmp.myAmp.UserEqualizer(eq).WriteFrequency()
                    dstAmp.myAmp.UserEqualizer(eq).Gain = srcAmp.myAmp.UserEqualizer(eq).Gain
                    dstAmp.myAmp.UserEqualizer(eq).WriteGain()
                    dstAmp.myAmp.UserEqualizer(eq).Bypass = srcAmp.myAmp.UserEqualizer(eq).Bypass
                End If
            Next eq
        End If
        'Filter Section
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("HighPass") Then
            dstAmp.myAmp.UserHighPass.Bypass = srcAmp.myAmp.UserHighPass.Bypass
            dstAmp.myAmp.UserHighPass.Type = srcAmp.myAmp.UserHighPass.Type
            dstAmp.myAmp.UserHighPass.Slope = srcAmp.myAmp.UserHighPass.Slope
            dstAmp.myAmp.UserHighPass.Frequency = srcAmp.myAmp.UserHighPass.Frequency
            dstAmp.myAmp.UserHighPass.WriteFilter()
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("LowPass") Then
            dstAmp.myAmp.UserLowPass.Bypass = srcAmp.myAmp.UserLowPass.Bypass
            dstAmp.myAmp.UserLowPass.Type = srcAmp.myAmp.UserLowPass.Type
            dstAmp.myAmp.UserLowPass.Slope = srcAmp.myAmp.UserLowPass.Slope
            dstAmp.myAmp.UserLowPass.Frequency = srcAmp.myAmp.UserLowPass.Frequency
            dstAmp.myAmp.UserLowPass.WriteFilter()
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("HighShelf") Then
            dstAmp.myAmp.UserHighShelf.Frequency = srcAmp.myAmp.UserHighShelf.Frequency
            dstAmp.myAmp.UserHighShelf.WriteFrequency()
            dstAmp.myAmp.UserHighShelf.Gain = srcAmp.myAmp.UserHighShelf.Gain
            dstAmp.myAmp.UserHighShelf.WriteGain()
            dstAmp.myAmp.UserHighShelf.Bypass = srcAmp.myAmp.UserHighShelf.Bypass
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("LowShelf") Then
            dstAmp.myAmp.UserLowShelf.Frequency = srcAmp.myAmp.UserLowShelf.Frequency
            dstAmp.myAmp.UserLowShelf.WriteFrequency()
            dstAmp.myAmp.UserLowShelf.Gain = srcAmp.myAmp.UserLowShelf.Gain
            dstAmp.myAmp.UserLowShelf.WriteGain()
            dstAmp.myAmp.UserLowShelf.Bypass = srcAmp.myAmp.UserLowShelf.Bypass
        End If

        'Steering Specific Section
        If CheckCurrentSteering.Checked = True AndAlso TypeOf srcAmp.myAmp Is RCData.IIconyx AndAlso TypeOf dstAmp.myAmp Is RCData.IIconyx Then
            ' Current steering is copied only when both srcAmp.myAmp and dstAmp.myAmp implement RCData.IIconyx.
            dstAmp.CopySteeringFromDevice(CType(srcAmp.myAmp, RCData.IIconyx).HardwareData(0), CType(srcAmp.myAmp, RCData.IIconyx).HardwareExtraData(0), CType(srcAmp.myAmp, RCData.IIconyx).HardwareFPData(0))
        End If

        'check for presets
        Dim bolRefreshRaw As Boolean = False
        ' The preset boxes that can be pasted are 1 to 9, 11 to 19 and 31 to 39, 27 boxes in all.
        ' CheckPreset0 is not in the list, so it is never pasted.
        Dim allChecks As CheckBox() = New CheckBox() {CheckPreset1, CheckPreset2, CheckPreset3, CheckPreset4, CheckPreset5, CheckPreset6, CheckPreset7, CheckPreset8, CheckPreset9, CheckPreset11, CheckPreset12, CheckPreset13, CheckPreset14, CheckPreset15, CheckPreset16, CheckPreset17, CheckPreset18, CheckPreset19, CheckPreset31, CheckPreset32, CheckPreset33, CheckPreset34, CheckPreset35, CheckPreset36, CheckPreset37, CheckPreset38, CheckPreset39}
        For Each chk As CheckBox In allChecks
            ' The IIconyx test is repeated for each box. If either amp lacks the interface, every
            ' preset tick is ignored and bolRefreshRaw stays False.
            If chk.Checked AndAlso TypeOf srcAmp.myAmp Is RCData.IIconyx AndAlso TypeOf dstAmp.myAmp Is RCData.IIconyx Then
                ' The preset number is the part of the box name after the 11-character prefix
                ' "CheckPreset". For example, "CheckPreset13" gives "13", which converts
                ' implicitly to the Byte 13.
                Dim presetNumber As Byte = chk.Name.Substring(11)
                ' The destination's Steering flag is set before the preset is copied to it,
                ' addressed by the destination's first MAC address. The source's flag is then set
                ' before its hardware data for slot 0 and that preset number is read into the
                ' destination.
                CType(dstAmp.myAmp, RCData.IIconyx).Steering = True
                srcAmp.CopyPresetToDevice(dstAmp.myAmp.MACAddress(0), presetNumber)
                With CType(srcAmp.myAmp, RCData.IIconyx)
                    .Steering = True
                    dstAmp.CopySteeringPresetFromDevice(.HardwareData(0, presetNumber), .HardwareExtraData(0, presetNumber), .HardwareFPData(0, presetNumber), presetNumber)
                End With
                bolRefreshRaw = True
            End If
        Next chk

        ' The side, connect and control views are synced after all the writes, so they show the
        ' pasted values. The save button is enabled here without the visibility test the other
        ' overloads apply.
        dstAmp.SyncSideData()
        dstAmp.SyncConnectData()
        dstAmp.SyncControlData()
        dstAmp.BigPanel.saveToDSPButton.Enabled = True
        ' bolRefreshRaw can only be True after both amps passed the IIconyx test, so this cast
        ' succeeds. The refresh then runs once, however many presets were copied.
        If bolRefreshRaw Then
            CType(dstAmp.myAmp, RCData.IIconyx).RefreshPresetsRawMetaData(False)
        End If
    End Sub

    ''' <summary>
    ''' Amp to group handles input, ducker, compressor, gain, delay, EQ and filters. CalriLix and
    ''' steering selections are not applied. On the group side the test is isAttributeInUse, not
    ''' isAttributeEnabled.
    ''' </summary>
    Public Sub PasteChecked(ByRef srcAmp As Amp, ByRef dstGroup As Group)

        'I/O Section
        If CheckMainInput.Checked = True And dstGroup.myGroup.isAttributeInUse("Input") Then dstGroup.myGroup.SetInput(srcAmp.myAmp.MainInputSelect.OutSelect(1))
        If CheckPriorityInput.Checked = True And dstGroup.myGroup.isAttributeInUse("Ducker") Then dstGroup.myGroup.SetDucker(srcAmp.myAmp.MainInputSelect.OutSelect(2))

        'Compression Section
        If CheckCompressor.Checked = True And dstGroup.myGroup.isAttributeInUse("Compressor") Then
            ' Each compressor field goes through its own group setter. There is no separate write
            ' step like the amp's WriteAllRWValues.
            dstGroup.myGroup.SetAttackTime(srcAmp.myAmp.UserCompressor.AttackTime)
            dstGroup.myGroup.SetCompressorBypass(srcAmp.myAmp.UserCompressor.Bypass)
            dstGroup.myGroup.SetRatio(srcAmp.myAmp.UserCompressor.Ratio)
            dstGroup.myGroup.SetRelease(srcAmp.myAmp.UserCompressor.ReleaseTime)
            dstGroup.myGroup.SetSoftKnee(srcAmp.myAmp.UserCompressor.SoftKnee)
            dstGroup.myGroup.SetThreshold(srcAmp.myAmp.UserCompressor.Threshold)
        End If
        If CheckGain.Checked = True Then
            ' The new gain goes in the group's gain box, as a user's entry does; BigPanel_GainChanged,
            ' called with Nothing for sender and e, then moves the group and its members by the
            ' difference to the group's gain.
            dstGroup.BigPanel.GainUpDown.Value = srcAmp.myAmp.UserGain.Value
            dstGroup.BigPanel_GainChanged(Nothing, Nothing)
        End If
        ' The delay goes through the same handler the group's panel uses, passing the amp's
        ' TotalDelay.
        If CheckDelay.Checked = True Then dstGroup.BigPanel_DelayChanged(srcAmp.myAmp.TotalDelay)
        If CheckEQ.Checked = True Then  'check if user can modify EQ
            ' This loop counts from 1, so the band number is used as is for the attribute name and
            ' the setter. The amp array is read at eq - 1; for example, eq = 3 checks "EQ3" and
            ' copies UserEqualizer(2).
            For eq As Integer = 1 To 8 'check for each EQ band to be modified
                If dstGroup.myGroup.isAttributeInUse("EQ" & eq.ToString) Then
                    dstGroup.myGroup.SetEQBndw(eq, srcAmp.myAmp.UserEqualizer(eq - 1).Bandwidth)
                    dstGroup.myGroup.SetEQFreq(eq, srcAmp.myAmp.UserEqualizer(eq - 1).Frequency)
                    dstGroup.myGroup.SetEQGain(eq, srcAmp.myAmp.UserEqualizer(eq - 1).Gain)
                    dstGroup.myGroup.SetEQBypass(eq, srcAmp.myAmp.UserEqualizer(eq - 1).Bypass)
                End If
            Next eq
        End If

        'Filter Section
        If CheckEQ.Checked = True And dstGroup.myGroup.isAttributeInUse("HighPass") Then
            ' For each filter, type, slope and frequency are set before bypass. Shelves set gain,
            ' then frequency, then bypass.
            dstGroup.myGroup.SetHighPassType(srcAmp.myAmp.UserHighPass.Type)
            dstGroup.myGroup.SetHighPassSlope(srcAmp.myAmp.UserHighPass.Slope)
            dstGroup.myGroup.SetHighPassFreq(srcAmp.myAmp.UserHighPass.Frequency)
            dstGroup.myGroup.SetHighPassBypass(srcAmp.myAmp.UserHighPass.Bypass)
        End If
        If CheckEQ.Checked = True And dstGroup.myGroup.isAttributeInUse("LowPass") Then
            dstGroup.myGroup.SetLowPassType(srcAmp.myAmp.UserLowPass.Type)
            dstGroup.myGroup.SetLowPassSlope(srcAmp.myAmp.UserLowPass.Slope)
            dstGroup.myGroup.SetLowPassFreq(srcAmp.myAmp.UserLowPass.Frequency)
            dstGroup.myGroup.SetLowPassBypass(srcAmp.myAmp.UserLowPass.Bypass)
        End If
        If CheckEQ.Checked = True And dstGroup.myGroup.isAttributeInUse("HighShelf") Then
            dstGroup.myGroup.SetHighShelfGain(srcAmp.myAmp.UserHighShelf.Gain)
            dstGroup.myGroup.SetHighShelfFreq(srcAmp.myAmp.UserHighShelf.Frequency)
            dstGroup.myGroup.SetHighShelfBypass(srcAmp.myAmp.UserHighShelf.Bypass)
        End If
        If CheckEQ.Checked = True And dstGroup.myGroup.isAttributeInUse("LowShelf") Then
            dstGroup.myGroup.SetLowShelfGain(srcAmp.myAmp.UserLowShelf.Gain)
            dstGroup.myGroup.SetLowShelfFreq(srcAmp.myAmp.UserLowShelf.Frequency)
            dstGroup.myGroup.SetLowShelfBypass(srcAmp.myAmp.UserLowShelf.Bypass)
        End If
        ' Both the group's own views and the group-level views are synced. The save button is
        ' enabled only while it is visible.
        dstGroup.SyncConnectData()
        dstGroup.SyncGroupConnectData()
        dstGroup.SyncControlData()
        dstGroup.SyncGroupControlData()
        If dstGroup.BigPanel.saveToDSPButton.Visible Then dstGroup.BigPanel.saveToDSPButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Group to amp handles inputs, EQ and filters only. Compressor, gain, delay, CalriLix and
    ''' steering selections are not applied. Each item needs its attribute in use on the group and
    ''' enabled on the amp.
    ''' </summary>
    Public Sub PasteChecked(ByRef srcGroup As Group, ByRef dstAmp As Amp)
        'I/O Section
        If CheckMainInput.Checked = True And srcGroup.myGroup.isAttributeInUse("Input") And dstAmp.myAmp.isAttributeEnabled("Input") Then
            ' The group holds single values, MainInputSelect and AuxChannelSelect, which go into
            ' the amp router's index 1 and index 2 slots. WriteRouter follows each one.
            dstAmp.myAmp.MainInputSelect.OutSelect(1) = srcGroup.myGroup.MainInputSelect
            dstAmp.myAmp.MainInputSelect.WriteRouter()
        End If
        If CheckPriorityInput.Checked = True And srcGroup.myGroup.isAttributeInUse("Ducker") And dstAmp.myAmp.isAttributeEnabled("Ducker") Then
            dstAmp.myAmp.MainInputSelect.OutSelect(2) = srcGroup.myGroup.AuxChannelSelect
            dstAmp.myAmp.MainInputSelect.WriteRouter()
        End If

        'EQ
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("EQ1") And srcGroup.myGroup.isAttributeInUse("EQ1") Then
            ' The eight bands are written out one by one; band n pairs attribute "EQn" with
            ' UserEqualizer(n - 1) on both sides. Each band needs the attribute enabled on the amp
            ' and in use on the group.
            dstAmp.myAmp.UserEqualizer(0).Bandwidth = srcGroup.myGroup.UserEqualizer(0).Bandwidth
            dstAmp.myAmp.UserEqualizer(0).WriteBandwidth()
            dstAmp.myAmp.UserEqualizer(0).Frequency = srcGroup.myGroup.UserEqualizer(0).Frequency
            dstAmp.myAmp.UserEqualizer(0).WriteFrequency()
            dstAmp.myAmp.UserEqualizer(0).Gain = srcGroup.myGroup.UserEqualizer(0).Gain
            dstAmp.myAmp.UserEqualizer(0).WriteGain()
            dstAmp.myAmp.UserEqualizer(0).Bypass = srcGroup.myGroup.UserEqualizer(0).Bypass
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("EQ2") And srcGroup.myGroup.isAttributeInUse("EQ2") Then
            dstAmp.myAmp.UserEqualizer(1).Bandwidth = srcGroup.myGroup.UserEqualizer(1).Bandwidth
            dstAmp.myAmp.UserEqualizer(1).WriteBandwidth()
            dstAmp.myAmp.UserEqualizer(1).Frequency = srcGroup.myGroup.UserEqualizer(1).Frequency
            dstAmp.myAmp.UserEqualizer(1).WriteFrequency()
            dstAmp.myAmp.UserEqualizer(1).Gain = srcGroup.myGroup.UserEqualizer(1).Gain
            dstAmp.myAmp.UserEqualizer(1).WriteGain()
            dstAmp.myAmp.UserEqualizer(1).Bypass = srcGroup.myGroup.UserEqualizer(1).Bypass
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("EQ3") And srcGroup.myGroup.isAttributeInUse("EQ3") Then
            dstAmp.myAmp.UserEqualizer(2).Bandwidth = srcGroup.myGroup.UserEqualizer(2).Bandwidth
            dstAmp.myAmp.UserEqualizer(2).WriteBandwidth()
            dstAmp.myAmp.UserEqualizer(2).Frequency = srcGroup.myGroup.UserEqualizer(2).Frequency
            dstAmp.myAmp.UserEqualizer(2).WriteFrequency()
            dstAmp.myAmp.UserEqualizer(2).Gain = srcGroup.myGroup.UserEqualizer(2).Gain
            dstAmp.myAmp.UserEqualizer(2).WriteGain()
            dstAmp.myAmp.UserEqualizer(2).Bypass = srcGroup.myGroup.UserEqualizer(2).Bypass
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("EQ4") And srcGroup.myGroup.isAttributeInUse("EQ4") Then
            dstAmp.myAmp.UserEqualizer(3).Bandwidth = srcGroup.myGroup.UserEqualizer(3).Bandwidth
            dstAmp.myAmp.UserEqualizer(3).WriteBandwidth()
            dstAmp.myAmp.UserEqualizer(3).Frequency = srcGroup.myGroup.UserEqualizer(3).Frequency
            dstAmp.myAmp.UserEqualizer(3).WriteFrequency()
            dstAmp.myAmp.UserEqualizer(3).Gain = srcGroup.myGroup.UserEqualizer(3).Gain
            dstAmp.myAmp.UserEqualizer(3).WriteGain()
            dstAmp.myAmp.UserEqualizer(3).Bypass = srcGroup.myGroup.UserEqualizer(3).Bypass
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("EQ5") And srcGroup.myGroup.isAttributeInUse("EQ5") Then
            dstAmp.myAmp.UserEqualizer(4).Bandwidth = srcGroup.myGroup.UserEqualizer(4).Bandwidth
            dstAmp.myAmp.UserEqualizer(4).WriteBandwidth()
            dstAmp.myAmp.UserEqualizer(4).Frequency = srcGroup.myGroup.UserEqualizer(4).Frequency
            dstAmp.myAmp.UserEqualizer(4).WriteFrequency()
            dstAmp.myAmp.UserEqualizer(4).Gain = srcGroup.myGroup.UserEqualizer(4).Gain
            dstAmp.myAmp.UserEqualizer(4).WriteGain()
            dstAmp.myAmp.UserEqualizer(4).Bypass = srcGroup.myGroup.UserEqualizer(4).Bypass
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("EQ6") And srcGroup.myGroup.isAttributeInUse("EQ6") Then
            dstAmp.myAmp.UserEqualizer(5).Bandwidth = srcGroup.myGroup.UserEqualizer(5).Bandwidth
            dstAmp.myAmp.UserEqualizer(5).WriteBandwidth()
            dstAmp.myAmp.UserEqualizer(5).Frequency = srcGroup.myGroup.UserEqualizer(5).Frequency
            dstAmp.myAmp.UserEqualizer(5).WriteFrequency()
            dstAmp.myAmp.UserEqualizer(5).Gain = srcGroup.myGroup.UserEqualizer(5).Gain
            dstAmp.myAmp.UserEqualizer(5).WriteGain()
            dstAmp.myAmp.UserEqualizer(5).Bypass = srcGroup.myGroup.UserEqualizer(5).Bypass
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("EQ7") And srcGroup.myGroup.isAttributeInUse("EQ7") Then
            dstAmp.myAmp.UserEqualizer(6).Bandwidth = srcGroup.myGroup.UserEqualizer(6).Bandwidth
            dstAmp.myAmp.UserEqualizer(6).WriteBandwidth()
            dstAmp.myAmp.UserEqualizer(6).Frequency = srcGroup.myGroup.UserEqualizer(6).Frequency
            dstAmp.myAmp.UserEqualizer(6).WriteFrequency()
            dstAmp.myAmp.UserEqualizer(6).Gain = srcGroup.myGroup.UserEqualizer(6).Gain
            dstAmp.myAmp.UserEqualizer(6).WriteGain()
            dstAmp.myAmp.UserEqualizer(6).Bypass = srcGroup.myGroup.UserEqualizer(6).Bypass
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("EQ8") And srcGroup.myGroup.isAttributeInUse("EQ8") Then
            dstAmp.myAmp.UserEqualizer(7).Bandwidth = srcGroup.myGroup.UserEqualizer(7).Bandwidth
            dstAmp.myAmp.UserEqualizer(7).WriteBandwidth()
            dstAmp.myAmp.UserEqualizer(7).Frequency = srcGroup.myGroup.UserEqualizer(7).Frequency
            dstAmp.myAmp.UserEqualizer(7).WriteFrequency()
            dstAmp.myAmp.UserEqualizer(7).Gain = srcGroup.myGroup.UserEqualizer(7).Gain
            dstAmp.myAmp.UserEqualizer(7).WriteGain()
            dstAmp.myAmp.UserEqualizer(7).Bypass = srcGroup.myGroup.UserEqualizer(7).Bypass
        End If

        'Filter Section
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("HighPass") And srcGroup.myGroup.isAttributeInUse("HighPass") Then
            ' Pass filters take their four fields and a single WriteFilter, as in the amp-to-amp
            ' copy.
            dstAmp.myAmp.UserHighPass.Bypass = srcGroup.myGroup.UserHighPass.Bypass
            dstAmp.myAmp.UserHighPass.Type = srcGroup.myGroup.UserHighPass.Type
            dstAmp.myAmp.UserHighPass.Slope = srcGroup.myGroup.UserHighPass.Slope
            dstAmp.myAmp.UserHighPass.Frequency = srcGroup.myGroup.UserHighPass.Frequency
            dstAmp.myAmp.UserHighPass.WriteFilter()
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("LowPass") And srcGroup.myGroup.isAttributeInUse("LowPass") Then
            dstAmp.myAmp.UserLowPass.Bypass = srcGroup.myGroup.UserLowPass.Bypass
            dstAmp.myAmp.UserLowPass.Type = srcGroup.myGroup.UserLowPass.Type
            dstAmp.myAmp.UserLowPass.Slope = srcGroup.myGroup.UserLowPass.Slope
            dstAmp.myAmp.UserLowPass.Frequency = srcGroup.myGroup.UserLowPass.Frequency
            dstAmp.myAmp.UserLowPass.WriteFilter()
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("HighShelf") And srcGroup.myGroup.isAttributeInUse("HighShelf") Then
            ' Here shelf bypass is assigned before frequency and gain, while the amp-to-amp copy
            ' assigns it last.
            dstAmp.myAmp.UserHighShelf.Bypass = srcGroup.myGroup.UserHighShelf.Bypass
            dstAmp.myAmp.UserHighShelf.Frequency = srcGroup.myGroup.UserHighShelf.Frequency
            dstAmp.myAmp.UserHighShelf.WriteFrequency()
            dstAmp.myAmp.UserHighShelf.Gain = srcGroup.myGroup.UserHighShelf.Gain
            dstAmp.myAmp.UserHighShelf.WriteGain()
        End If
        If CheckEQ.Checked = True And dstAmp.myAmp.isAttributeEnabled("LowShelf") And srcGroup.myGroup.isAttributeInUse("LowShelf") Then
            dstAmp.myAmp.UserLowShelf.Bypass = srcGroup.myGroup.UserLowShelf.Bypass
            dstAmp.myAmp.UserLowShelf.Frequency = srcGroup.myGroup.UserLowShelf.Frequency
            dstAmp.myAmp.UserLowShelf.WriteFrequency()
            dstAmp.myAmp.UserLowShelf.Gain = srcGroup.myGroup.UserLowShelf.Gain
            dstAmp.myAmp.UserLowShelf.WriteGain()
        End If

        ' Side data is not synced here, unlike the amp-to-amp copy; only the connect and control
        ' views are refreshed.
        dstAmp.SyncConnectData()
        dstAmp.SyncControlData()
        If dstAmp.BigPanel.saveToDSPButton.Visible Then dstAmp.BigPanel.saveToDSPButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Copies between two groups. Each item needs its attribute in use on both groups. Steering and
    ''' presets are handled only when both groups are RCData.CICArray.
    ''' </summary>
    Public Sub PasteChecked(ByRef srcGroup As Group, ByRef dstGroup As Group)
        'I/O Section
        If CheckMainInput.Checked = True And dstGroup.myGroup.isAttributeInUse("Input") And srcGroup.myGroup.isAttributeInUse("Input") Then dstGroup.myGroup.SetInput(srcGroup.myGroup.MainInputSelect)
        If CheckPriorityInput.Checked = True And dstGroup.myGroup.isAttributeInUse("Ducker") And srcGroup.myGroup.isAttributeInUse("Ducker") Then dstGroup.myGroup.SetDucker(srcGroup.myGroup.AuxChannelSelect)

        'Compression Section
        If CheckCompressor.Checked = True And dstGroup.myGroup.isAttributeInUse("Compressor") And srcGroup.myGroup.isAttributeInUse("Compressor") Then
            dstGroup.myGroup.SetAttackTime(srcGroup.myGroup.Compressor.AttackTime)
            dstGroup.myGroup.SetCompressorBypass(srcGroup.myGroup.Compressor.Bypass)
            dstGroup.myGroup.SetRatio(srcGroup.myGroup.Compressor.Ratio)
            dstGroup.myGroup.SetRelease(srcGroup.myGroup.Compressor.ReleaseTime)
            dstGroup.myGroup.SetSoftKnee(srcGroup.myGroup.Compressor.SoftKnee)
            dstGroup.myGroup.SetThreshold(srcGroup.myGroup.Compressor.Threshold)
        End If

        If CheckGain.Checked = True Then
            ' Gain goes through the group's gain box and its change handler, as in the
            ' amp-to-group copy, so the handler moves the group and its members by the difference.
            ' Here the value is the source group's own Gain rather than an amp's UserGain.
            dstGroup.BigPanel.GainUpDown.Value = srcGroup.myGroup.Gain
            dstGroup.BigPanel_GainChanged(Nothing, Nothing)
        End If
        If CheckDelay.Checked = True Then dstGroup.BigPanel_DelayChanged(srcGroup.myGroup.Delay)

        If CheckEQ.Checked = True Then  'check if user can modify EQ
            ' As in the amp-to-group copy, eq runs from 1 to 8 and the source array is read at eq
            ' - 1.
            For eq As Integer = 1 To 8 'check for each EQ band to be modified
                If dstGroup.myGroup.isAttributeInUse("EQ" & eq.ToString) And srcGroup.myGroup.isAttributeInUse("EQ" & eq.ToString) Then
                    dstGroup.myGroup.SetEQBndw(eq, srcGroup.myGroup.UserEqualizer(eq - 1).Bandwidth)
                    dstGroup.myGroup.SetEQFreq(eq, srcGroup.myGroup.UserEqualizer(eq - 1).Frequency)
                    dstGroup.myGroup.SetEQGain(eq, srcGroup.myGroup.UserEqualizer(eq - 1).Gain)
                    dstGroup.myGroup.SetEQBypass(eq, srcGroup.myGroup.UserEqualizer(eq - 1).Bypass)
                End If
            Next eq
        End If
        If CheckEQ.Checked = True And dstGroup.myGroup.isAttributeInUse("HighPass") And srcGroup.myGroup.isAttributeInUse("HighPass") Then
            dstGroup.myGroup.SetHighPassType(srcGroup.myGroup.UserHighPass.Type)
            dstGroup.myGroup.SetHighPassSlope(srcGroup.myGroup.UserHighPass.Slope)
            dstGroup.myGroup.SetHighPassFreq(srcGroup.myGroup.UserHighPass.Frequency)
            dstGroup.myGroup.SetHighPassBypass(srcGroup.myGroup.UserHighPass.Bypass)
        End If
        If CheckEQ.Checked = True And dstGroup.myGroup.isAttributeInUse("LowPass") And srcGroup.myGroup.isAttributeInUse("LowPass") Then
            dstGroup.myGroup.SetLowPassType(srcGroup.myGroup.UserLowPass.Type)
            dstGroup.myGroup.SetLowPassSlope(srcGroup.myGroup.UserLowPass.Slope)
            dstGroup.myGroup.SetLowPassFreq(srcGroup.myGroup.UserLowPass.Frequency)
            dstGroup.myGroup.SetLowPassBypass(srcGroup.myGroup.UserLowPass.Bypass)
        End If
        If CheckEQ.Checked = True And dstGroup.myGroup.isAttributeInUse("HighShelf") And srcGroup.myGroup.isAttributeInUse("HighShelf") Then
            dstGroup.myGroup.SetHighShelfGain(srcGroup.myGroup.UserHighShelf.Gain)
            dstGroup.myGroup.SetHighShelfFreq(srcGroup.myGroup.UserHighShelf.Frequency)
            dstGroup.myGroup.SetHighShelfBypass(srcGroup.myGroup.UserHighShelf.Bypass)
        End If
        If CheckEQ.Checked = True And dstGroup.myGroup.isAttributeInUse("LowShelf") And srcGroup.myGroup.isAttributeInUse("LowShelf") Then
            dstGroup.myGroup.SetLowShelfGain(srcGroup.myGroup.UserLowShelf.Gain)
            dstGroup.myGroup.SetLowShelfFreq(srcGroup.myGroup.UserLowShelf.Frequency)
            dstGroup.myGroup.SetLowShelfBypass(srcGroup.myGroup.UserLowShelf.Bypass)
        End If
        'Steering Specific Section
        If TypeOf srcGroup.myGroup Is RCData.CICArray And TypeOf dstGroup.myGroup Is RCData.CICArray Then
            If CheckCurrentSteering.Checked = True Then
                ' The group's hardware data accessors take no slot index here, unlike the amp's,
                ' which is read at index 0.
                dstGroup.CopySteeringFromDevice(CType(srcGroup.myGroup, RCData.CICArray).HardwareData(), CType(srcGroup.myGroup, RCData.CICArray).HardwareExtraData(), CType(srcGroup.myGroup, RCData.CICArray).HardwareFPData())
            End If
            Dim bolRefreshRaw As Boolean = False
            Dim allChecks As CheckBox() = New CheckBox() {CheckPreset1, CheckPreset2, CheckPreset3, CheckPreset4, CheckPreset5, CheckPreset6, CheckPreset7, CheckPreset8, CheckPreset9, CheckPreset11, CheckPreset12, CheckPreset13, CheckPreset14, CheckPreset15, CheckPreset16, CheckPreset17, CheckPreset18, CheckPreset19, CheckPreset31, CheckPreset32, CheckPreset33, CheckPreset34, CheckPreset35, CheckPreset36, CheckPreset37, CheckPreset38, CheckPreset39}
            For Each chk As CheckBox In allChecks
                If chk.Checked Then
                    ' As in the amp-to-amp copy, the number is the name after "CheckPreset";
                    ' "CheckPreset35", for example, gives 35.
                    Dim presetNumber As Byte = chk.Name.Substring(11)
                    CType(dstGroup.myGroup, RCData.CICArray).Steering = True
                    ' The copy here is addressed by the destination array object itself rather
                    ' than by a MAC address. The source's hardware data is then read by preset
                    ' number alone.
                    srcGroup.CopyPresetToDevice(CType(dstGroup.myGroup, RCData.CICArray), presetNumber)
                    With CType(srcGroup.myGroup, RCData.CICArray)
                        .Steering = True
                        dstGroup.CopySteeringPresetFromDevice(.HardwareData(presetNumber), .HardwareExtraData(presetNumber), .HardwareFPData(presetNumber), presetNumber)
                    End With
                    bolRefreshRaw = True
                End If
            Next chk
            ' The refresh runs once after all ticked presets, and only if at least one was copied.
            ' It is called without the argument the amp version passes.
            If bolRefreshRaw Then
                CType(dstGroup.myGroup, RCData.CICArray).RefreshPresetsRawMetaData()
            End If
        End If
        dstGroup.SyncConnectData()
        dstGroup.SyncGroupConnectData()
        dstGroup.SyncControlData()
        dstGroup.SyncGroupControlData()
        If dstGroup.BigPanel.saveToDSPButton.Visible Then dstGroup.BigPanel.saveToDSPButton.Enabled = True

    End Sub

    ''' <summary>
    ''' Ticks a box only when it is both enabled and visible, and clears every other box, so hidden
    ''' boxes such as a concealed preset 0 end up unticked. Each child of a top-level group box is
    ''' taken as a check box here; CheckAllEnabled tests the type first instead.
    ''' </summary>
    Private Sub ButtonSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSelectAll.Click
        For Each ctrl As Control In Me.Controls
            'display all available and editable components
            If TypeOf ctrl Is GroupBox Then
                For Each chk As CheckBox In DirectCast(ctrl, GroupBox).Controls()
                    chk.Checked = (chk.Enabled And chk.Visible)
                Next chk
            End If
        Next ctrl
    End Sub

    ''' <summary>
    ''' Clears every box, disabled and hidden ones included, so no earlier tick stays behind for a
    ''' later paste.
    ''' </summary>
    Private Sub ButtonDeselectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDeselectAll.Click
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is GroupBox Then
                For Each chk As CheckBox In DirectCast(ctrl, GroupBox).Controls()
                    chk.Checked = False
                Next chk
            End If
        Next ctrl
    End Sub
End Class

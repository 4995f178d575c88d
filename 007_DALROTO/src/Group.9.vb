Imports BeamWare2.Communication
Imports RCData

Partial Public Class Group
    Inherits SystemGroupItem

    Private Sub LEDDataReady()

        ' Runs itself again on the UI thread. Errors from Invoke, such as when the window handle
        ' is gone, are dropped.
        If Me.InvokeRequired = True Then
            Try
                Dim d As New MethodInvoker(AddressOf LEDDataReady)
                Me.Invoke(d)
                Application.DoEvents()
            Catch
            End Try

        Else
            Try
                ' Only the first amplifier in the group drives the display.
                If myGroup.ObjectCount < 1 Then Exit Sub
                Dim MyAmp As IAmp
                MyAmp = DirectCast(myGroup.Item(0), IAmp)
                Dim j As Integer
                Dim StatColor As RCData.IBundles.ChannelStatus
                Dim PresenceCN1 As Boolean
                Dim PresenceCN2 As Boolean
                Dim PresenceCN1A As Boolean
                Dim PresenceCN2B As Boolean
                PresenceCN1 = MyAmp.PresenceCN1.Presence
                PresenceCN2 = MyAmp.PresenceCN2.Presence

                If PresenceCN1 And BigPanel._ConnectPanel.PresenceCalrilix1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceCalrilix1.BackColor = Color.Lime
                If Not (PresenceCN1) And BigPanel._ConnectPanel.PresenceCalrilix1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceCalrilix1.BackColor = Color.Black

                If PresenceCN2 And BigPanel._ConnectPanel.PresenceCalrilix2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceCalrilix2.BackColor = Color.Lime
                If Not (PresenceCN2) And BigPanel._ConnectPanel.PresenceCalrilix2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceCalrilix2.BackColor = Color.Black

                PresenceCN1A = MyAmp.PresenceA1.Presence
                PresenceCN2B = MyAmp.PresenceA2.Presence


                ' ICR and ICL-FR show analog and AES presence side by side, whatever the AES/EBU
                ' mode.
                Select Case MyAmp.AmpModel
                    Case "ICR", "ICL-FR"
                        Dim PresencesCN1 As Boolean
                        Dim PresencesCN2 As Boolean
                        PresencesCN1 = DirectCast(MyAmp, IIconyx).PresenceAES1.Presence
                        PresencesCN2 = DirectCast(MyAmp, IIconyx).PresenceAES2.Presence

                        ' On boards where IsNewBoard(0) is False the two AES presences are swapped
                        ' and only count while AESOn is set.
                        If Not DirectCast(MyAmp, IIconyx).IsNewBoard(0) Then
                            PresencesCN1 = DirectCast(MyAmp, IIconyx).PresenceAES2.Presence And DirectCast(MyAmp, IIconyx).AESOn
                            PresencesCN2 = DirectCast(MyAmp, IIconyx).PresenceAES1.Presence And DirectCast(MyAmp, IIconyx).AESOn
                        End If

                        If PresenceCN1A And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Lime
                        If Not (PresenceCN1A) And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black

                        If PresenceCN2B And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Lime
                        If Not (PresenceCN2B) And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black

                        If PresencesCN1 And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Lime
                        If Not (PresencesCN1) And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black

                        If PresencesCN2 And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Lime
                        If Not (PresencesCN2) And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black

                    Case "ICLiveR", "ICSquaredR"
                        Dim PresencesCN1 As Boolean
                        Dim PresencesCN2 As Boolean
                        PresencesCN1 = DirectCast(MyAmp, IIconyx).PresenceAES1.Presence
                        PresencesCN2 = DirectCast(MyAmp, IIconyx).PresenceAES2.Presence

                        If Not DirectCast(MyAmp, IIconyx).IsNewBoard(0) Then
                            PresencesCN1 = DirectCast(MyAmp, IIconyx).PresenceAES2.Presence And DirectCast(MyAmp, IIconyx).AESOn
                            PresencesCN2 = DirectCast(MyAmp, IIconyx).PresenceAES1.Presence And DirectCast(MyAmp, IIconyx).AESOn
                        End If

                        ' AESEBU(False) False means the analog input is used. The AES LEDs are
                        ' then forced black, while Analog2 is shown in both modes.
                        If MyAmp.AESEBU(False) = False Then
                            If PresenceCN1A And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Lime
                            If Not (PresenceCN1A) And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black

                            BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                            BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                        Else
                            If PresencesCN1 And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Lime
                            If Not (PresencesCN1) And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black

                            If PresencesCN2 And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Lime
                            If Not (PresencesCN2) And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black

                            BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                        End If

                        If PresenceCN2B And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Lime
                        If Not (PresenceCN2B) And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black

                    Case Else
                        ' For other models the same A1/A2 presence values drive either the analog
                        ' LEDs or the AES LEDs, depending on the AES/EBU mode.
                        If MyAmp.AESEBU(False) = False Then
                            If PresenceCN1A And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Lime
                            If Not (PresenceCN1A) And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black

                            If PresenceCN2B And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Lime
                            If Not (PresenceCN2B) And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black

                            If BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                            If BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black

                        Else

                            If BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                            If BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black

                            If PresenceCN1A And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Lime
                            If Not (PresenceCN1A) And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black

                            If PresenceCN2B And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Lime
                            If Not (PresenceCN2B) And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                        End If
                End Select

                Dim bun2 As Integer
                For j = 1 To 2
                    For bun2 = 1 To 8

                        StatColor = MyAmp.RxBundles.Status(j, bun2)
                        ' Controls are found by name, e.g. "CNRx2" then "CNDataRx2Ch8". A missing
                        ' name gives Nothing, and the resulting exception is caught below, which
                        ' stops every LED and bundle update still left in this block.
                        Dim z As Control = BigPanel._ConnectPanel.CNRoutingPanel.Controls("CNRx" & j).Controls("CNDataRx" & j & "Ch" & bun2)
                        If z.Text <> StatColor.SubFormatString Then
                            z.Text = StatColor.SubFormatString
                            z.Refresh()
                        End If

                        If z.ForeColor <> Color.Black Then
                            z.ForeColor = Color.Black
                        End If
                        If z.BackColor <> StatColor.StatusColor Then
                            z.BackColor = StatColor.StatusColor
                        End If
                    Next
                Next
                For j = 1 To 2
                    For bun2 = 1 To 2

                        StatColor = MyAmp.TxBundles.Status(j, bun2)
                        Dim z As Control = BigPanel._ConnectPanel.CNRoutingPanel.Controls("CNTx" & j).Controls("CNDataTx" & j & "Ch" & bun2)

                        ' An empty Tx status string leaves the last text in place. Rx text is
                        ' always overwritten.
                        If z.Text <> StatColor.SubFormatString And StatColor.SubFormatString <> "" Then
                            z.Text = StatColor.SubFormatString
                        End If

                        If z.BackColor <> StatColor.StatusColor Then
                            z.BackColor = StatColor.StatusColor
                        End If

                        If z.ForeColor <> Color.Black Then
                            z.ForeColor = Color.Black
                        End If

                    Next
                Next

            Catch ex As Exception
            End Try

            'New Routing Menu
            Try
                ' This block has its own Try, so a failure while updating the panel does not stop
                ' the menu colors from updating.
                Dim bundleRx As Integer
                Dim channelRx As Integer
                For bundleRx = 1 To 2
                    For channelRx = 1 To 8
                        Dim XStatColor As RCData.IBundles.ChannelStatus
                        XStatColor = CType(myGroup(0), IAmp).RxBundles.Status(bundleRx, channelRx)
                        Dim theChanMenuItem1 As System.Windows.Forms.ToolStripMenuItem = CType(RoutingPanel.RoutingContextMenuStrip.CalrilixInputMenu1.DropDownItems("CN1R" & bundleRx & "Ch" & channelRx), System.Windows.Forms.ToolStripMenuItem)
                        Dim theChanMenuItem2 As System.Windows.Forms.ToolStripMenuItem = CType(RoutingPanel.RoutingContextMenuStrip.CalrilixInputMenu2.DropDownItems("CN2R" & bundleRx & "Ch" & channelRx), System.Windows.Forms.ToolStripMenuItem)
                        ' Menu 2 is recolored only when menu 1's color differs, so the two stay in
                        ' step only while nothing else changes menu 2.
                        If theChanMenuItem1.ForeColor <> XStatColor.StatusColor Then
                            theChanMenuItem1.ForeColor = XStatColor.StatusColor
                            theChanMenuItem2.ForeColor = XStatColor.StatusColor
                        End If

                    Next
                Next

            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub UpdateInputMeter()
        Try
            If Me.InvokeRequired = True Then
                Dim d As New MethodInvoker(AddressOf UpdateInputMeter)
                Me.Invoke(d)
            Else
                ' When PowerOn is False, SetMeter is not called, so the meter keeps its last
                ' reading instead of dropping to -100. An empty group throws on Item(0), and the
                ' exception is caught.
                If CType(myGroup.Item(0), IAmp).PowerOn Then
                    SetMeter(CType(CType(myGroup.Item(0), IAmp).InputMeters, CMeters), 0, BigPanel.InputMeter)
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub UpdateOutputMeter()

        Try
            If Me.InvokeRequired = True Then
                Dim d As New MethodInvoker(AddressOf UpdateOutputMeter)
                Me.Invoke(d)
            Else
                If CType(myGroup.Item(0), IAmp).PowerOn Then SetMeter(CType(CType(myGroup.Item(0), IAmp).OutputMeters, CMeters), 0, BigPanel.LowMeter)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub SetMeter(ByRef MeterCollection As CMeters, ByVal MeterNum As Integer, ByRef MeterToSet As LevelMeter)
        If myGroup.ObjectCount < 1 Then Exit Sub
        Try
            Dim MyAmp As IAmp = CType(myGroup.Item(0), IAmp)
            ' -100 is shown when the amp is not alive, has no MAC address or is off.
            If MyAmp.Alive And MyAmp.MACAddress(0) <> "" And MyAmp.PowerOn Then
                _rms = MeterCollection.RMSValues(MeterNum)
                _peak = MeterCollection.PeakValues(MeterNum)
            Else
                _rms = -100
                _peak = -100
            End If
            ' The values go through fields because MethodInvoker takes no arguments. Input and
            ' output meters share these fields.
            _meterToSet = MeterToSet
            SetTheMeters()


        Catch ex As Exception

        End Try

    End Sub

    Private Sub SetTheMeters()
        If Me.InvokeRequired = True Then
            Dim d As New MethodInvoker(AddressOf SetTheMeters)
            Me.Invoke(d)
        Else
            ' CInt rounds half to even: -12.5 becomes -12 and -13.5 becomes -14.
            _meterToSet.Level = CInt(_rms)
            _meterToSet.Peak = CInt(_peak)
            _meterToSet.Refresh()
        End If
    End Sub

    Private Sub DuckerStatusChanged(ByVal Active As Boolean)

        If Me.InvokeRequired = True Then
            Dim d As New BooleanStatusChangedDelegate(AddressOf DuckerStatusChanged)
            Me.Invoke(d, New Object() {Active})
        Else
            ' The LED only changes while the filters tab is selected and the ducker is checked.
            ' Events at other times are ignored, so the LED can be stale.
            If Active Then
                If Object.Equals(BigPanel.TabFilters, BigPanel.MainTabs.SelectedTab) Then
                    If (BigPanel._ControlPanel.DuckerOnOff.Checked) Then
                        BigPanel._ControlPanel.DuckerStatusLED.BackColor = Color.Lime
                    End If
                End If
            Else
                If Object.Equals(BigPanel.TabFilters, BigPanel.MainTabs.SelectedTab) Then
                    If (BigPanel._ControlPanel.DuckerOnOff.Checked) Then
                        BigPanel._ControlPanel.DuckerStatusLED.BackColor = Color.Black
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub UpdateCompressor()
        Try
            If Me.InvokeRequired = True Then
                Dim d As New MethodInvoker(AddressOf UpdateCompressor)
                Me.Invoke(d)
            Else
                If myGroup.ObjectCount < 1 Then Exit Sub
                Dim MyAmp As IAmp = CType(myGroup.Item(0), IAmp)
                If Object.Equals(BigPanel.TabFilters, BigPanel.MainTabs.SelectedTab) Then

                    ' Region 2, 1 and 0 select above, knee and below. Any other value clears all
                    ' three.
                    If MyAmp.UserCompressor.Region = 2 Then
                        BigPanel._ControlPanel.AbRadioButton.Checked = True
                    ElseIf MyAmp.UserCompressor.Region = 1 Then
                        BigPanel._ControlPanel.KneeRadioButton.Checked = True
                    ElseIf MyAmp.UserCompressor.Region = 0 Then
                        BigPanel._ControlPanel.BelowRadioButton.Checked = True
                    Else
                        BigPanel._ControlPanel.AbRadioButton.Checked = False
                        BigPanel._ControlPanel.KneeRadioButton.Checked = False
                        BigPanel._ControlPanel.BelowRadioButton.Checked = False
                    End If
                    BigPanel._ControlPanel.ReductionMeter.Level = MyAmp.UserCompressor.Reduction
                    BigPanel._ControlPanel.ReductionMeter.Refresh()
                End If


            End If
        Catch
        End Try

    End Sub

    Private Sub UpdateLimiterLEDs()
        Try

            If Me.InvokeRequired = True Then
                Dim d As New MethodInvoker(AddressOf UpdateLimiterLEDs)
                Me.Invoke(d)
            Else
                If myGroup.ObjectCount < 1 Then Exit Sub
                Dim MyAmp As IAmp = CType(myGroup.Item(0), IAmp)
                ' Red for region 2 and yellow for region 1, only while powered and not muted on
                ' channel 0. Otherwise the LED is black.
                If MyAmp.LFPeak.Region = 2 And MyAmp.PowerOn And Not (MyAmp.MutesOn(0)) Then
                    If BigPanel.LFPeakPanel.BackColor <> Color.Red Then BigPanel.LFPeakPanel.BackColor = Color.Red
                ElseIf MyAmp.LFPeak.Region = 1 And MyAmp.PowerOn And Not (MyAmp.MutesOn(0)) Then
                    If BigPanel.LFPeakPanel.BackColor <> Color.Yellow Then BigPanel.LFPeakPanel.BackColor = Color.Yellow
                Else
                    If BigPanel.LFPeakPanel.BackColor <> Color.Black Then BigPanel.LFPeakPanel.BackColor = Color.Black
                End If

                If MyAmp.LFThermal.Region = 2 And MyAmp.PowerOn And Not (MyAmp.MutesOn(0)) Then
                    If BigPanel.LFThermalPanel.BackColor <> Color.Red Then BigPanel.LFThermalPanel.BackColor = Color.Red
                ElseIf MyAmp.LFThermal.Region = 1 And MyAmp.PowerOn And Not (MyAmp.MutesOn(0)) Then
                    If BigPanel.LFThermalPanel.BackColor <> Color.Yellow Then BigPanel.LFThermalPanel.BackColor = Color.Yellow
                Else
                    If BigPanel.LFThermalPanel.BackColor <> Color.Black Then BigPanel.LFThermalPanel.BackColor = Color.Black
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Sub BigPanel_PresetDescriptionChanged(ByVal PresetNum As Byte, ByVal newDescription As String) Handles BigPanel.PresetDescriptionChanged
        ''THEN WRITE TO EVERY AMP IN THE GROUP
        If CType(myGroup, CICArray).ICType.StartsWith("ICLive") And (PresetNum Mod 10) < 4 And PresetNum < 30 Or PresetNum Mod 10 = 0 Then
            MsgBox("Sorry, this is a Factory Preset. It cannot be modified.")
            Return
        ElseIf CType(myGroup, CICArray).ICType.Contains("ICL") And PresetNum < 30 Then
            ' ICL types keep presets below 30 in memory ten lower, so 15 is looked up and written
            ' as 5. Below 10 the result is negative and the conversion to Byte throws.
            PresetNum = CType(PresetNum - 10, Byte)
        End If
        Dim thePreset As IIconyx.PresetData = New IIconyx.PresetData
        Dim thePresetNum As Integer = -1
        ' No Exit For, so if several entries share the memory location the last one wins. If none
        ' match, thePresetNum stays -1.
        For Each APreset As IIconyx.PresetData In CType(myGroup, CICArray).PresetsRawMetadata
            If APreset.MemoryLocation = PresetNum Then
                thePreset = APreset
                thePresetNum = CType(myGroup, CICArray).PresetsRawMetadata.IndexOf(APreset)
            End If
        Next
        ' An all-zero first block means no beam is stored in this preset, so the name is not
        ' written.
        If thePreset.FIRMetaData(0).All(Function(b As Byte) b = 0) Then
            MsgBox("A beam must be stored in a Preset in order to give it a name.")
            Return
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim thePreset2 As New List(Of Byte)
        thePreset2.AddRange(thePreset.FIRMetaData(1))
        Dim OldLength As Integer = thePreset2.Count
        ' Drops bytes 73 to 127: the 51-byte name field (73 to 123) and the bytes after it up to
        ' 127. The data must hold at least 128 bytes or RemoveRange throws.
        thePreset2.RemoveRange(73, 55)
        Dim UTF As New System.Text.UTF8Encoding
        Dim newString As New List(Of Byte)
        newString.AddRange(UTF.GetBytes(newDescription))
        ' Pads with 255 up to 51 bytes, so a 10-byte name gets 41 bytes of 255 and ends at 123.
        ' UTF-8 can use several bytes per character. The name only ends by 123 when it encodes to
        ' 51 bytes or fewer.
        Do While newString.Count < 51
            newString.Add(255)
        Loop
        thePreset2.InsertRange(73, newString)
        ' The checksum covers bytes 0 to 123, which hold the header plus the new name. It goes
        ' back in at 124, where the removed bytes used to start.
        thePreset2.InsertRange(124, RHColumnData.getChecksum(thePreset2.ToArray, 0, 124))
        Dim j As Integer
        For j = 0 To myGroup.ObjectCount - 1
            Dim MyAmp As IAmp = CType(myGroup.Item(j), IAmp)
            ' Reads the existing main and FP data before the erase, because the erase wipes them
            ' from the sector.
            Dim b() As Byte = DirectCast(MyAmp, IIconyx).HardwareData(0, PresetNum)
            Dim b3() As Byte = DirectCast(MyAmp, IIconyx).HardwareFPData(0, PresetNum)
            ' Order matters: erase the sector, then write back the main data, the renamed extra
            ' data and the FP data.
            MyAmp.CommController.IconyxComm.EraseFIRSector(MyAmp.MACAddress(0), 0, PresetNum, True)
            MyAmp.CommController.IconyxComm.WriteHardwareData(MyAmp.MACAddress(0), 0, PresetNum, b)
            MyAmp.CommController.IconyxComm.WriteHardwareExtraData(MyAmp.MACAddress(0), 0, PresetNum, thePreset2.ToArray)
            MyAmp.CommController.IconyxComm.WriteHardwareFPData(MyAmp.MACAddress(0), 0, PresetNum, b3)
            ' Presets 10 to 29 are also written at PresetNum + 10 with the same new name data.
            If PresetNum > 9 And PresetNum < 30 Then
                Dim b2() As Byte = DirectCast(MyAmp, IIconyx).HardwareData(0, CType(PresetNum + 10, Byte))
                Dim b4() As Byte = DirectCast(MyAmp, IIconyx).HardwareFPData(0, CType(PresetNum + 10, Byte))
                MyAmp.CommController.IconyxComm.EraseFIRSector(MyAmp.MACAddress(0), 0, CType(PresetNum + 10, Byte), True)
                MyAmp.CommController.IconyxComm.WriteHardwareData(MyAmp.MACAddress(0), 0, CType(PresetNum + 10, Byte), b)
                MyAmp.CommController.IconyxComm.WriteHardwareExtraData(MyAmp.MACAddress(0), 0, CType(PresetNum + 10, Byte), thePreset2.ToArray)
                MyAmp.CommController.IconyxComm.WriteHardwareFPData(MyAmp.MACAddress(0), 0, CType(PresetNum + 10, Byte), b3)
            End If
            ' Each amplifier rereads its own preset metadata after its writes.
            DirectCast(MyAmp, IIconyx).RefreshPresetsRawMetaData(False)
        Next

        ' Undoes the earlier shift so the number matches the one shown in the presets list, e.g. 5
        ' back to 15.
        If CType(myGroup, CICArray).ICType.Contains("ICL") And PresetNum < 30 Then
            PresetNum = CType(PresetNum + 10, Byte)
        End If

        For Each an As ListViewItem In BigPanel._IconyxPanel.PresetsView.Items

            If an.SubItems(0).Text = PresetNum.ToString Then an.SubItems(1).Text = newDescription
        Next

        ' Puts the same bytes and text into the group's cached metadata so it matches what was
        ' written.
        CType(myGroup, CICArray).PresetsRawMetadata(thePresetNum).FIRMetaData(1) = thePreset2.ToArray
        CType(myGroup, CICArray).PresetsMetadata(thePresetNum)(1) = newDescription
        Me.Cursor = Cursors.Default
    End Sub
End Class

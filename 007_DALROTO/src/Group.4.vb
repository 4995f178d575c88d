#Region " Option Statements "

Option Explicit On
Option Infer Off

#End Region

#Region " Imports "

Imports ExternalComms.Objects
Imports RCDComms
Imports SystemAimingCode
Imports System.Windows.Forms
Imports RCData
Imports BeamWare2
Imports BeamWare2.Enumerations
Imports BeamWare2.Communication
Imports BeamWare2.Objects
Imports Common.Communicators
Imports RCData.RCToCOMConverter
Imports RCData.RHArrayDriver
Imports BeamWare2.FullSpecial


#End Region

Partial Public Class Group
    Inherits SystemGroupItem

#Region "Event Handlers"

    ''' <summary>
    ''' Every group setting handler follows the same order: apply the change to myGroup, then resync
    ''' member controls so they show it.
    ''' </summary>
    Private Sub HighPass_TypeChanged(ByVal NewType As String) Handles BigPanel.HighPassTypeChanged

        myGroup.SetHighPassType(NewType)
        SyncGroupControlData()

    End Sub

    Private Sub HighPass_SlopeChanged(ByVal NewSlope As Integer) Handles BigPanel.HighPassSlopeChanged

        myGroup.SetHighPassSlope(NewSlope)
        SyncGroupControlData()

    End Sub

    Private Sub HighPass_FreqChanged(ByVal NewFreq As Integer) Handles BigPanel.HighPassFreqChanged

        myGroup.SetHighPassFreq(NewFreq)
        SyncGroupControlData()

    End Sub

    Private Sub LowPassBypass_Changed(ByVal BypassOn As Boolean) Handles BigPanel.LowPassBypassClick

        myGroup.SetLowPassBypass(BypassOn)
        SyncGroupControlData()

    End Sub

    Private Sub LowPass_TypeChanged(ByVal NewType As String) Handles BigPanel.LowPassTypeChanged

        myGroup.SetLowPassType(NewType)
        SyncGroupControlData()

    End Sub

    Private Sub LowPass_SlopeChanged(ByVal NewSlope As Integer) Handles BigPanel.LowPassSlopeChanged

        myGroup.SetLowPassSlope(NewSlope)
        SyncGroupControlData()

    End Sub

    Private Sub LowPass_FreqChanged(ByVal NewFreq As Integer) Handles BigPanel.LowPassFreqChanged

        myGroup.SetLowPassFreq(NewFreq)
        SyncGroupControlData()

    End Sub

    Private Sub HighShelfBypass_Changed(ByVal BypassOn As Boolean) Handles BigPanel.HighShelfBypassClick

        myGroup.SetHighShelfBypass(BypassOn)
        SyncGroupControlData()

    End Sub

    Private Sub HighshelfFrequency_Changed(ByVal NewFreq As Integer) Handles BigPanel.HighShelfFreqChanged

        myGroup.SetHighShelfFreq(NewFreq)
        SyncGroupControlData()

    End Sub

    Private Sub HighshelfGainValue_Changed(ByVal NewGain As Double) Handles BigPanel.HighShelfGainChanged

        myGroup.SetHighShelfGain(NewGain)
        SyncGroupControlData()

    End Sub

    Private Sub LowShelfBypass_Changed(ByVal BypassOn As Boolean) Handles BigPanel.LowShelfBypassClick

        myGroup.SetLowShelfBypass(BypassOn)
        SyncGroupControlData()

    End Sub

    Private Sub LowshelfFrequency_Changed(ByVal NewFreq As Integer) Handles BigPanel.LowShelfFreqChanged

        myGroup.SetLowShelfFreq(NewFreq)
        SyncGroupControlData()

    End Sub

    Private Sub LowshelfGainValue_Changed(ByVal NewGain As Double) Handles BigPanel.LowShelfGainChanged

        myGroup.SetLowShelfGain(NewGain)
        SyncGroupControlData()

    End Sub

    Private Sub BigPanel_BypassAllFiltersButtonClick(ByVal BypassAllOn As Boolean) Handles BigPanel.BypassAllFiltersButtonClick

        ' Only filters that are in use and not already bypassed get bypassed and recorded in
        ' BypassAllList. Turning bypass-all off therefore restores exactly those and leaves
        ' filters the user bypassed as they were.
        If BypassAllOn Then

            'Bypass all.
            If myGroup.isAttributeInUse("HighPass") And Not myGroup.UserHighPass.Bypass Then myGroup.SetHighPassBypass(True) : BypassAllList.HighPass = True
            If myGroup.isAttributeInUse("LowShelf") And Not myGroup.UserLowShelf.Bypass Then myGroup.SetLowShelfBypass(True) : BypassAllList.LowShelf = True
            ' And does not short-circuit, so each line reads the filter state even when the
            ' attribute is not in use. UserEqualizer must hold at least 8 entries.
            If myGroup.isAttributeInUse("EQ1") And Not myGroup.UserEqualizer(0).Bypass Then myGroup.SetEQBypass(1, True) : BypassAllList.EQ1 = True
            If myGroup.isAttributeInUse("EQ2") And Not myGroup.UserEqualizer(1).Bypass Then myGroup.SetEQBypass(2, True) : BypassAllList.EQ2 = True
            If myGroup.isAttributeInUse("EQ3") And Not myGroup.UserEqualizer(2).Bypass Then myGroup.SetEQBypass(3, True) : BypassAllList.EQ3 = True
            If myGroup.isAttributeInUse("EQ4") And Not myGroup.UserEqualizer(3).Bypass Then myGroup.SetEQBypass(4, True) : BypassAllList.EQ4 = True
            If myGroup.isAttributeInUse("EQ5") And Not myGroup.UserEqualizer(4).Bypass Then myGroup.SetEQBypass(5, True) : BypassAllList.EQ5 = True
            If myGroup.isAttributeInUse("EQ6") And Not myGroup.UserEqualizer(5).Bypass Then myGroup.SetEQBypass(6, True) : BypassAllList.EQ6 = True
            If myGroup.isAttributeInUse("EQ7") And Not myGroup.UserEqualizer(6).Bypass Then myGroup.SetEQBypass(7, True) : BypassAllList.EQ7 = True
            If myGroup.isAttributeInUse("EQ8") And Not myGroup.UserEqualizer(7).Bypass Then myGroup.SetEQBypass(8, True) : BypassAllList.EQ8 = True
            If myGroup.isAttributeInUse("HighShelf") And Not myGroup.UserHighShelf.Bypass Then myGroup.SetHighShelfBypass(True) : BypassAllList.HighShelf = True
            If myGroup.isAttributeInUse("LowPass") And Not myGroup.UserLowPass.Bypass Then myGroup.SetLowPassBypass(True) : BypassAllList.LowPass = True

        Else

            'UnBypass what was bypassed before
            If myGroup.isAttributeInUse("HighPass") And BypassAllList.HighPass Then myGroup.SetHighPassBypass(False)
            ' In-use is checked again here, so a filter whose attribute was released after
            ' bypass-all stays bypassed. Its flag is still cleared below.
            If myGroup.isAttributeInUse("LowShelf") And BypassAllList.LowShelf Then myGroup.SetLowShelfBypass(False)
            If myGroup.isAttributeInUse("EQ1") And BypassAllList.EQ1 Then myGroup.SetEQBypass(1, False)
            If myGroup.isAttributeInUse("EQ2") And BypassAllList.EQ2 Then myGroup.SetEQBypass(2, False)
            If myGroup.isAttributeInUse("EQ3") And BypassAllList.EQ3 Then myGroup.SetEQBypass(3, False)
            If myGroup.isAttributeInUse("EQ4") And BypassAllList.EQ4 Then myGroup.SetEQBypass(4, False)
            If myGroup.isAttributeInUse("EQ5") And BypassAllList.EQ5 Then myGroup.SetEQBypass(5, False)
            If myGroup.isAttributeInUse("EQ6") And BypassAllList.EQ6 Then myGroup.SetEQBypass(6, False)
            If myGroup.isAttributeInUse("EQ7") And BypassAllList.EQ7 Then myGroup.SetEQBypass(7, False)
            If myGroup.isAttributeInUse("EQ8") And BypassAllList.EQ8 Then myGroup.SetEQBypass(8, False)
            If myGroup.isAttributeInUse("HighShelf") And BypassAllList.HighShelf Then myGroup.SetHighShelfBypass(False)
            If myGroup.isAttributeInUse("LowPass") And BypassAllList.LowPass Then myGroup.SetLowPassBypass(False)

            'Turn off the bypass flags on the list now that values are set.
            TurnOffBypassList()

        End If

        ' Both this control and its members are resynced, since several filters may have changed
        ' at once.
        SyncControlData()
        SyncGroupControlData()

    End Sub

    Private Sub Attack_Changed(ByVal NewAttack As Double) Handles BigPanel.AttackUpDownValueChanged

        ' CInt rounds half to even, so 2.5 is sent as 2.
        myGroup.SetAttackTime(CInt(NewAttack))
        SyncGroupControlData()

    End Sub

    Private Sub MakeUpGain_Changed(ByVal NewMakeUp As Double) Handles BigPanel.MakeUpGainUpDownValueChanged

        ' Makeup gain changes are ignored while the compressor is bypassed, but members are still
        ' resynced.
        If Not myGroup.Compressor.Bypass Then myGroup.SetMakeUpGain(NewMakeUp)
        SyncGroupControlData()

    End Sub

    Private Sub CompressorBypass_Changed(ByVal BypassOn As Boolean) Handles BigPanel.BypassCompressorButtonClick

        myGroup.SetCompressorBypass(BypassOn)
        SyncGroupControlData()

    End Sub

    Private Sub Ratio_Changed(ByVal NewRatio As Integer)

        myGroup.SetRatio(NewRatio)
        SyncGroupControlData()

    End Sub

    Private Sub Release_Changed(ByVal NewRelease As Double) Handles BigPanel.ReleaseUpDownValueChanged

        myGroup.SetRelease(CInt(NewRelease))
        SyncGroupControlData()

    End Sub

    Private Sub SoftKnee_Changed(ByVal NewKnee As Double) Handles BigPanel.SoftUpDownValueChanged

        myGroup.SetSoftKnee(CInt(NewKnee))
        SyncGroupControlData()

    End Sub

    Private Sub Threshold_Changed(ByVal NewThreshold As Double) Handles BigPanel.ThresholdUpDownValueChanged

        myGroup.SetThreshold(CInt(NewThreshold))
        SyncGroupControlData()

    End Sub

    'Delay is considered an absolute delay for CIC arrays, but relative for 
    'other group/amp collections
    Friend Sub BigPanel_DelayChanged(ByVal NewValue As Double) Handles BigPanel.DelayUpDownValueChanged

        ' CIC arrays take the value as an absolute delay, with no range check here and no push to
        ' members.
        If TypeOf myGroup Is CICArray Then
            myGroup.SetAbsoluteDelay(NewValue)
            SyncGroupControlData()
        Else
            Dim maxSubDiff As Double
            Dim minSubDiff As Double
            Dim maxAllowedToMax As Double
            Dim minAllowedToMin As Double
            Dim actualDiff As Double

            ' These are the lowest and highest delays among members. They set the room left to
            ' move down (to 0) and up (to 18).
            minAllowedToMin = myGroup.GetLowestDelay
            maxAllowedToMax = myGroup.GetHighestDelay
            actualDiff = NewValue - myGroup.Delay

            If actualDiff < 0 Then
                'The maximum decrementability of any subgroup delays is the difference between it and the lowest delay'd one
                maxSubDiff = minAllowedToMin
                ' Decreases are clamped so the lowest member delay cannot go below zero. Example:
                ' lowest member at 2, group at 5, new value 1 gives actualDiff -4; -4 + 2 < 0, so
                ' actualDiff becomes -2.
                If (actualDiff + maxSubDiff) < 0 Then
                    actualDiff = -(maxSubDiff)
                    With CType(Me.TopLevelControl, SpeakerNetForm) : .StatusLabel.Text = "Member amp/subgroup hit lower limit. Delay adjusted accordingly." : End With
                End If
                myGroup.SetRelativeDelay(actualDiff)
            ElseIf actualDiff > 0 Then
                'The maximum incrementability of any subgroup delays is the difference between it and the highest delay'd one
                maxSubDiff = (18 - maxAllowedToMax)
                'And here we do opposite since... well, we're going in the opposite direction.
                If ((maxAllowedToMax + actualDiff) > 18) Then
                    ' Increases are clamped so the highest member delay stays at or below 18.
                    ' Example: highest member at 15 and actualDiff 5 gives 15 + 5 > 18, so
                    ' actualDiff becomes 3.
                    actualDiff = 18 - (maxAllowedToMax)
                    With CType(Me.TopLevelControl, SpeakerNetForm) : .StatusLabel.Text = "Member amp/subgroup hit upper limit. Delay adjusted accordingly." : End With
                End If
                myGroup.SetRelativeDelay(actualDiff)
            End If
            ' The group's delay moves by the clamped amount, not the requested one. If the new
            ' value equals the current delay, actualDiff is 0, no relative delay is sent and
            ' members are pushed 0. Members only get a whole number: CInt rounds half to even, so
            ' 0.5 pushes 0 and 1.5 pushes 2.
            myGroup.Delay += actualDiff

            'Set delay on Control Panel windows
            If BigPanel.TabFilters Is BigPanel.MainTabs.SelectedTab Then
                ' The control panel copies are only written while the filters tab is shown. The
                ' slider takes the delay rounded to an integer.
                BigPanel._ControlPanel.DelayUpDown.Value = CDec(myGroup.Delay)
                BigPanel._ControlPanel.DelaySlider.Value = CInt(myGroup.Delay)
            End If

            'Now update all the members' delays
            PushDelay(CInt(actualDiff)) 'CCN-100

        End If

    End Sub

    'Invoked for each member when we change the relative delay of the whole group. This makes it so if we have a subgroup with an amp
    'that's on 2ms, and the subgroup is on 5ms, and the group is on 2ms, if the user drags group delay to 3ms, the subgroup will get
    'set to 4ms and the amp will get set to 1ms. This is how BeamWare1/ICs had live delays by default.
    Private Sub PushDelay(ByVal diff As Integer)

        ' This control must sit on a SpeakerNetForm; otherwise the cast or the SystemGrouping
        ' access fails before any member is touched.
        Dim sg As SystemGroupCustomContainerControl = CType(Me.TopLevelControl, SpeakerNetForm).SystemGrouping

        ' Each member's control is found in SystemGrouping by the member's Name. A member without
        ' a control of that name gives Nothing, and the call on it throws. Amps get diff added to
        ' TotalDelay and applied by SetDelays. Subgroups get it added to Delay and pass the same
        ' diff on to their own members, so every level moves by diff. With diff 1, a subgroup at 5
        ' goes to 6 and its amp at 2 goes to 3.
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is IAmp Then
                'It's an amp. Change its absolute delay (only check for valid value if it's in the custom XML) and update the object
                'Change its total delay measurement
                Dim thing As IAmp = DirectCast(myGroup.Item(i), IAmp)
                Dim AmpControl As Amp = DirectCast(sg.Controls.Item(thing.Name), Amp)
                thing.TotalDelay += diff
                thing.SetDelays()
                AmpControl.SyncControlData()
            ElseIf TypeOf myGroup.Item(i) Is IGroup Then
                'It's a group. Change its absolute delay and update the object
                Dim thing As IGroup = DirectCast(myGroup.Item(i), IGroup)
                Dim GControl As Group = DirectCast(sg.Controls.Item(thing.Name), Group)
                thing.Delay += diff
                GControl.SyncControlData()
                GControl.PushDelay(diff)
            End If
        Next

    End Sub

    'Tell subgroup members to sync control data again when the group's changes
    Friend Sub SyncGroupControlData()

        Dim sg As SystemGroupCustomContainerControl = CType(Me.TopLevelControl, SpeakerNetForm).SystemGrouping

        'Sync amp/subgroup control data
        For i As Integer = 0 To myGroup.ObjectCount - 1
            ' Nested groups sync their own controls and then recurse, so the whole subtree is
            ' refreshed. Each nested group also raises its own UpdateSysTuneWindow if it is
            ' controlled there.
            If TypeOf myGroup.Item(i) Is IAmp Then
                Dim thing As IAmp = DirectCast(myGroup.Item(i), IAmp)
                Dim AmpControl As Amp = DirectCast(sg.Controls.Item(thing.Name), Amp)
                AmpControl.SyncControlData()
            ElseIf TypeOf myGroup.Item(i) Is IGroup Then
                Dim thing As IGroup = DirectCast(myGroup.Item(i), IGroup)
                Dim GroupControl As Group = DirectCast(sg.Controls.Item(thing.Name), Group)
                GroupControl.SyncControlData()
                GroupControl.SyncGroupControlData()
            End If
        Next

        'Tell the System Tuning Window to update
        If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()

    End Sub

    Private Sub Input_Changed()

        Dim MainChoice As Integer
        ' If no radio button is checked, MainChoice keeps its default of 0, the same value as
        ' None.
        If BigPanel._ConnectPanel.RadioMainNone.Checked = True Then
            MainChoice = 0
        ElseIf BigPanel._ConnectPanel.RadioMainAnalog1.Checked = True Then
            MainChoice = 3
        ElseIf BigPanel._ConnectPanel.RadioMainAnalog2.Checked = True Then
            MainChoice = 5
        ElseIf BigPanel._ConnectPanel.RadioMainCalrilix1.Checked = True Then
            MainChoice = 1
        ElseIf BigPanel._ConnectPanel.RadioMainCalrilix2.Checked = True Then
            MainChoice = 2
        ElseIf BigPanel._ConnectPanel.RadioMainAES1.Checked = True Then
            MainChoice = 4
        ElseIf BigPanel._ConnectPanel.RadioMainAES2.Checked = True Then
            MainChoice = 6
        End If
        myGroup.SetInput(MainChoice)

    End Sub

    Private Sub Ducker_Changed()

        Dim DuckerChoice As Integer
        ' If no radio button is checked, DuckerChoice keeps its default of 0, the same value as
        ' None.
        If BigPanel._ConnectPanel.RadioPriorityNone.Checked = True Then
            DuckerChoice = 0
        ElseIf BigPanel._ConnectPanel.RadioPriorityAnalog1.Checked = True Then
            DuckerChoice = 3
        ElseIf BigPanel._ConnectPanel.RadioPriorityAnalog2.Checked = True Then
            DuckerChoice = 5
        ElseIf BigPanel._ConnectPanel.RadioPriorityCalrilix1.Checked = True Then
            DuckerChoice = 1
        ElseIf BigPanel._ConnectPanel.RadioPriorityCalrilix2.Checked = True Then
            DuckerChoice = 2
        ElseIf BigPanel._ConnectPanel.RadioPriorityAES1.Checked = True Then
            DuckerChoice = 4
        ElseIf BigPanel._ConnectPanel.RadioPriorityAES2.Checked = True Then
            DuckerChoice = 6
        End If
        myGroup.SetDucker(DuckerChoice)

    End Sub

    'Tell subgroup members to sync control data again when the group's changes
    Friend Sub SyncGroupConnectData()

        Dim sg As SystemGroupCustomContainerControl = CType(Me.TopLevelControl, SpeakerNetForm).SystemGrouping


        'Sync amp/subgroup connect data
        For i As Integer = 0 To myGroup.ObjectCount - 1
            ' Recurses into nested groups the same way as SyncGroupControlData, but raises no
            ' tuning window event.
            If TypeOf myGroup.Item(i) Is IAmp Then
                Dim thing As IAmp = DirectCast(myGroup.Item(i), IAmp)
                Dim AmpControl As Amp = DirectCast(sg.Controls.Item(thing.Name), Amp)
                AmpControl.SyncConnectData()
            ElseIf TypeOf myGroup.Item(i) Is IGroup Then
                Dim thing As IGroup = DirectCast(myGroup.Item(i), IGroup)
                Dim GroupControl As Group = DirectCast(sg.Controls.Item(thing.Name), Group)
                GroupControl.SyncConnectData()
                GroupControl.SyncGroupConnectData()
            End If
        Next

    End Sub

    Private Sub BigPanel_BeamButton_Clicked() Handles BigPanel.BeamButton_Clicked

        Me.Cursor = Cursors.WaitCursor
        Dim arrayGroup As CICArray

        If (_BeamAimingWindow Is Nothing) Then

            _BeamAimingWindow = New BeamAimingWindow
            AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf RaiseShowIconyxOptions
            BeamWare1.LineArrayApplication.DisableCalculations = False

        End If

        ' The beam window needs a CICArray: the DirectCast below throws for any other group type.
        If Not _BeamAimingWindow.Visible Then

            'SET UP ARRAY in Beamware
            arrayGroup = DirectCast(myGroup, RCData.CICArray)
            ' A new window is built each time a hidden window is opened. The preset range changes
            ' below therefore start from the window's defaults and do not build up across opens.
            ' The handler is attached again to the new instance.
            _BeamAimingWindow = New BeamAimingWindow
            AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf RaiseShowIconyxOptions
            BeamWare1.LineArrayApplication.DisableCalculations = False

            'Don't allow writing to the array if it isn't connected
            _BeamAimingWindow.WritePresetButton.Enabled = CType(myGroup, CICArray).Alive
            _BeamAimingWindow.PresetToWrite.Enabled = CType(myGroup, CICArray).Alive

            ' ICLiveR arrays with fewer than 3 members start presets at 4.
            If arrayGroup.ICType.Equals("ICLiveR") And arrayGroup.ObjectCount < 3 Then
                _BeamAimingWindow.PresetToWrite.Minimum = 4
            Else
                _BeamAimingWindow.PresetToWrite.Minimum = 1
            End If

            ' Contains also matches ICLiveR. Both limits shift by 10 per member: with 2 members,
            ' ICLiveR's minimum of 4 becomes 24 and the maximum rises by 20. Maximum is raised
            ' first, because NumericUpDown lifts Maximum when Minimum is set above it.
            If arrayGroup.ICType.Contains("ICL") Then
                _BeamAimingWindow.PresetToWrite.Maximum += (10 * arrayGroup.ObjectCount)
                _BeamAimingWindow.PresetToWrite.Minimum += (10 * arrayGroup.ObjectCount)
            End If

            'Only unfold into beamware form if it's been done fresh
            If arrayGroup.HWDataMatch And Not (DirectCast(arrayGroup(0), IIconyx)).HardwareData.All(Function(e) e = 0) Then
                Dim bam As Byte() = DirectCast(arrayGroup(0), IIconyx).HardwareData
                Dim bamExtra As Byte() = DirectCast(arrayGroup(0), IIconyx).HardwareExtraData
                Dim FPData As Byte() = DirectCast(arrayGroup(0), IIconyx).HardwareFPData
                ' The low five bits of byte 6 are read as the array type.
                Dim BarfType As RHArrayType = (bam(6) And &H1F)
                Dim colData As New BeamWare2.Communication.RHColumnData(bam)
                ' A type of 0 with bytes 29 and 126 equal is taken as the array's current type, so
                ' it passes the mismatch check.
                If BarfType = 0 And bam(29) = bam(126) Then BarfType = arrayGroup.RHArray.ArrayType
                ' A type mismatch on a live array that already holds lobes only warns, and nothing
                ' is loaded. Arrays that are offline or have no lobes load the hardware data even
                ' on a mismatch.
                If BarfType <> arrayGroup.RHArray.ArrayType And arrayGroup.Alive And colData.lobes.Count > 0 Then
                    Dim DAMsg As String = "Your master device was previously set up as a different type of array. Writing to your device will erase these settings"
                    MsgBox(DAMsg, MsgBoxStyle.MsgBoxSetForeground)
                Else
                    colData.ArrayLabel = arrayGroup.Name        'Set array name in special case (0,6,29,126 condition above) as well as general case.
                    ' The FP and extra blocks are each applied only when they contain a nonzero
                    ' byte.
                    If Not FPData.All(Function(e) e = 0) Then
                        colData.DecodeFP(FPData) 'Added function for Beamware 2 lib v.1.0.0.14 change
                    End If
                    If colData.lobes.Count = 0 Then            'Explicit array type assignment in case not set in FP for some reason.
                        colData.ArrayType = arrayGroup.RHArray.ArrayType
                    End If
                    arrayGroup.RHArray.UpdateFromHardware(colData)
                    If Not bamExtra.All(Function(e) e = 0) Then
                        arrayGroup.ApplyBW1ExtraData(bamExtra) 'ATK,RNG,RESO Variables
                    End If
                End If
            End If

            _BeamAimingWindow.Text = "Beam Steering for '" + Me.Name + "'"
            ' The name is copied into Description before the project properties are handed to the
            ' window.
            arrayGroup.RHArray.Description = arrayGroup.Name
            _BeamAimingWindow.LineArrayApplication.setProjectProperties(arrayGroup.RHArray.BeamWare1Properties)
            _BeamAimingWindow.Show()
            Me.Cursor = Cursors.Default

        Else

            ' A window that is already visible is only brought forward; nothing is reloaded from
            ' hardware.
            _BeamAimingWindow.Select()
        End If

        Me.Cursor = Cursors.Default


    End Sub

    Public Event ShowIconyxOptions As ShowIconyxOptionsEventHandler

    ''' <summary>
    ''' Adapts the window's two-argument ShowOptions event to ShowIconyxOptions; both arguments are
    ''' dropped.
    ''' </summary>
    Private Sub RaiseShowIconyxOptions(ByVal msg As String, ByVal somethingelse As Object)

        RaiseEvent ShowIconyxOptions()

    End Sub



    ' This function is called cyclically by the communication application (mainline)
    Private Sub ChangeTheTemp(ByVal newTemp As Integer)

        ' Thresholds are in Fahrenheit, the unit newTemp arrives in.
        Dim tempYellowThreshold As Integer = 190 'CCN-105
        Dim tempGreenThreshold As Integer = 180  'CCN-105
        Dim tempBlueThreshold As Integer = 150  'CCN-105

        Dim tempUnits As String = "F"
        If MainPreferences.Measurement = Prefs.MeausurementSystem.Metric Then
            tempUnits = "C"
        End If

        ' Readings below 55 show "--" and leave the meter and the status label unchanged.
        If newTemp < 55 Then
            BigPanel.Temperature.Text = "--"
        Else

            Dim oldTemp As Integer
            If BigPanel.Temperature.Text <> "--" Then
                Integer.TryParse(BigPanel.Temperature.Text, oldTemp)
            Else
                oldTemp = 0
            End If

            'Meter always counts in Fahrenheit, even if it's displaying centigrade.
            If newTemp < (BigPanel.TempMeter.MinimumValue + 1) And newTemp > 0 Then
                ' newTemp is at least 55 here, so this clamp only applies when the meter's
                ' MinimumValue is 55 or more.
                BigPanel.TempMeter.Peak = BigPanel.TempMeter.MinimumValue + 1
            Else
                BigPanel.TempMeter.Peak = newTemp
            End If

            BigPanel.TempMeter.Refresh()

            'Numerical temperature value needs to display in right measurement system.
            Dim newDisplayTemp As Integer = newTemp
            ' Thresholds go through the same conversion as the reading, so the comparison below is
            ' made in the displayed units.
            If MainPreferences.Measurement = Prefs.MeausurementSystem.Metric Then
                newDisplayTemp = CType(FahrenheitToCentigrade(newTemp), Integer)
                tempYellowThreshold = CType(FahrenheitToCentigrade(tempYellowThreshold), Integer) 'CCN-105
                tempGreenThreshold = CType(FahrenheitToCentigrade(tempGreenThreshold), Integer)   'CCN-105
            End If

            BigPanel.Temperature.Text = newDisplayTemp

            ' In Fahrenheit, 195 shows HOT and 185 shows OK. Below the green threshold the label
            ' looks the same as between the two thresholds.
            If newDisplayTemp >= tempYellowThreshold Then 'CCN-105
                BigPanel.LabelTempDeg.BackColor = System.Drawing.Color.Red
                BigPanel.LabelTempDeg.Text = "HOT"
            ElseIf (newDisplayTemp >= tempGreenThreshold And newDisplayTemp < tempYellowThreshold) Then 'CCN-105
                BigPanel.LabelTempDeg.BackColor = System.Drawing.Color.Transparent
                BigPanel.LabelTempDeg.Text = "OK"
            Else 'CCN-105
                BigPanel.LabelTempDeg.BackColor = System.Drawing.Color.Transparent
                BigPanel.LabelTempDeg.Text = "OK"
            End If 'CCN-105

        End If 'CCN-105

    End Sub

    ' This function is called by Application cyclically.
    Public Sub ICOpenDriverDataReady(ByRef sender As Object)

        Dim thisIconyxCoupler As IIconyx
        Dim thisIconyxCICArray As CICArray
        Dim ThisICID As Integer
        Dim amplifierNum As Integer
        Dim modulesPerAmp As Integer 'redundant but nevermind
        Dim tempLabel As AntiAliasLabel
        Dim tempUnitsLabel As AntiAliasLabel
        Dim index As Integer
        Dim thisLabel As Label

        ' This may be called off the UI thread, so the work is marshalled with Invoke. Any
        ' exception is discarded here, including one thrown by the handler on the UI thread.
        If InvokeRequired Then
            Try
                Invoke(New SenderObjectDelegate(AddressOf ICOpenDriverDataReady), sender)
            Catch
                'This section intentionally left blank
            End Try

        Else

            'cast sender
            thisIconyxCoupler = DirectCast(sender, IIconyx)
            thisIconyxCICArray = CType(myGroup, CICArray)

            ' The array-wide temperature is refreshed on every call. Per-amplifier values are
            ' refreshed only while the IC supervise tab is shown.
            ChangeTheTemp(thisIconyxCICArray.Temperature)

            If BigPanel.TabSuperviseIC Is BigPanel.MainTabs.SelectedTab Then

                ThisICID = -1
                For index = 0 To myGroup.ObjectCount - 1
                    If ReferenceEquals(sender, myGroup.Item(index)) Then
                        ' Members are numbered from the end of the list. With 4 members, index 3
                        ' is amplifier 1 and index 0 is amplifier 4. If the sender is not a
                        ' member, ThisICID stays -1 and amplifierNum becomes 0, which exits below.
                        ThisICID = (myGroup.ObjectCount - 1) - index
                        Exit For
                    End If
                Next 'index

                amplifierNum = ThisICID + 1 'external amp number starts at 1
                If amplifierNum = 0 Then Exit Sub

                ' Get shortcut to device information controls
                tempLabel = DirectCast(BigPanel._SupervisePanelIC.Controls("ICStatusPanel" + amplifierNum.ToString).Controls("ICTemperature" + amplifierNum.ToString), AntiAliasLabel)
                ' Controls are looked up by name: ICStatusPanel{n} holds ICTemperature{n},
                ' LabelTempDegIC{n} and IC{n}Light1 to IC{n}Light8. A missing name gives Nothing,
                ' and the access on it throws.
                tempUnitsLabel = DirectCast(BigPanel._SupervisePanelIC.Controls("ICStatusPanel" + amplifierNum.ToString).Controls("LabelTempDegIC" + amplifierNum.ToString), AntiAliasLabel)

                ' Display value for Celsius vs. Fahrenheit
                If MainPreferences.Measurement = Prefs.MeausurementSystem.Metric Then
                    ' Only the first sensor is shown. Math.Round rounds half to even, so 100 °F
                    ' shows 38.
                    tempLabel.Text = CStr(Math.Round(((thisIconyxCoupler.Temperatures(0) - 32) * 5) / 9))
                    tempUnitsLabel.Text = "C"
                Else
                    tempLabel.Text = CStr(thisIconyxCoupler.Temperatures(0))
                    tempUnitsLabel.Text = "F"
                End If

                'find and update driver indicators
                For modulesPerAmp = 1 To 8
                    thisLabel = DirectCast(BigPanel._SupervisePanelIC.Controls("ICStatusPanel" + amplifierNum.ToString).Controls("IC" + amplifierNum.ToString + "Light" + modulesPerAmp.ToString), Label)

                    ' DriverOpenStatus is indexed from 0, so light m shows status m - 1. False
                    ' shows green and True shows red.
                    If thisIconyxCoupler.DriverOpenStatus(modulesPerAmp - 1) = False Then
                        If GlobalFunctions.BitMapEquals(CType(thisLabel.Image, Bitmap), My.Resources.supervise_green) = False Then
                            thisLabel.Image = My.Resources.supervise_green_IC
                            thisLabel.Refresh()
                        End If
                    Else
                        If GlobalFunctions.BitMapEquals(CType(thisLabel.Image, Bitmap), My.Resources.supervise_red) = False Then
                            thisLabel.Image = My.Resources.supervise_red_IC
                            thisLabel.Refresh()
                        End If
                    End If
                Next 'modulesPerAmp

            End If

        End If

    End Sub

#End Region

#Region "Group Check Boxes Handlers"

    Private Sub InputCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.InputCheck_Changed

        ' Checking takes the attribute at group level, disables and releases it in every member,
        ' then re-sends the group's stored value so members take it over. Unchecking does nothing
        ' unless the attribute is enabled. In that case it releases the attribute at group level
        ' and re-enables it in members.
        If Checked Then
            myGroup.UseAttribute("Input")
            myGroup.DisableAttributeInGroup("Input")
            myGroup.UnUseAttributeInGroup("Input")
            myGroup.SetInput(myGroup.MainInputSelect)
            SyncGroupConnectData()
        Else
            If myGroup.isAttributeEnabled("Input") Then
                myGroup.UnUseAttribute("Input")
                myGroup.EnableAttributeInGroup("Input")
                SyncGroupConnectData()
            End If
        End If

    End Sub

    Private Sub DuckerCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.DuckerCheck_Changed

        If Checked Then
            myGroup.UseAttribute("Ducker")
            myGroup.DisableAttributeInGroup("Ducker")
            myGroup.UnUseAttributeInGroup("Ducker")
            myGroup.SetDucker(myGroup.AuxChannelSelect)
            SyncGroupConnectData()
        Else
            If myGroup.isAttributeEnabled("Ducker") Then
                myGroup.UnUseAttribute("Ducker")
                myGroup.EnableAttributeInGroup("Ducker")
                SyncGroupConnectData()
            End If
        End If

    End Sub

    Private Sub CompressorCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.CompressorCheck_Changed

        If Checked Then
            myGroup.UseAttribute("Compressor")
            myGroup.DisableAttributeInGroup("Compressor")
            myGroup.UnUseAttributeInGroup("Compressor")
            myGroup.SetAttackTime(CInt(myGroup.Compressor.AttackTime))
            myGroup.SetRatio(CInt(myGroup.Compressor.Ratio))
            myGroup.SetRelease(CInt(myGroup.Compressor.ReleaseTime))
            myGroup.SetSoftKnee(CInt(myGroup.Compressor.SoftKnee))
            myGroup.SetThreshold(CInt(myGroup.Compressor.Threshold))
            myGroup.SetCompressorBypass(myGroup.Compressor.Bypass)
            SyncGroupControlData()
        Else
            If myGroup.isAttributeEnabled("Compressor") Then
                myGroup.UnUseAttribute("Compressor")
                myGroup.EnableAttributeInGroup("Compressor")
                SyncGroupControlData()
            End If
        End If

    End Sub

    Private Sub EQCheck_Changed(ByVal EQNum As Integer, ByVal Checked As Boolean) Handles BigPanel.EQCheck_Changed

        ' EQNum counts from 1 while UserEqualizer is indexed from 0, so EQ3 reads
        ' UserEqualizer(2).
        If Checked Then
            myGroup.UseAttribute("EQ" + EQNum.ToString)
            myGroup.DisableAttributeInGroup("EQ" + EQNum.ToString)
            myGroup.UnUseAttributeInGroup("EQ" + EQNum.ToString)
            myGroup.SetEQBypass(EQNum, myGroup.UserEqualizer(EQNum - 1).Bypass)
            myGroup.SetEQBndw(EQNum, myGroup.UserEqualizer(EQNum - 1).Bandwidth)
            myGroup.SetEQFreq(EQNum, myGroup.UserEqualizer(EQNum - 1).Frequency)
            myGroup.SetEQGain(EQNum, myGroup.UserEqualizer(EQNum - 1).Gain)
            SyncGroupControlData()
        Else
            If myGroup.isAttributeEnabled("EQ" + EQNum.ToString) Then
                myGroup.UserEqualizer(EQNum - 1).Bypass = True 'A bug forces us to do this. (getEQBypassDefault always returns false) Doing it manually.
                myGroup.UnUseAttribute("EQ" + EQNum.ToString)
                myGroup.EnableAttributeInGroup("EQ" + EQNum.ToString)
                SyncGroupControlData()
            End If
        End If

    End Sub

    Private Sub HighPassCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.HighPassCheck_Changed

        If Checked Then
            myGroup.UseAttribute("HighPass")
            myGroup.DisableAttributeInGroup("HighPass")
            myGroup.UnUseAttributeInGroup("HighPass")
            myGroup.SetHighPassBypass(myGroup.UserHighPass.Bypass)
            myGroup.SetHighPassFreq(myGroup.UserHighPass.Frequency)
            myGroup.SetHighPassType(myGroup.UserHighPass.Type)
            myGroup.SetHighPassSlope(myGroup.UserHighPass.Slope)
            SyncGroupControlData()
        Else
            If myGroup.isAttributeEnabled("HighPass") Then
                myGroup.UserHighPass.Bypass = True 'A bug forces us to do this. (getEQBypassDefault always returns false) Doing it manually.
                myGroup.UnUseAttribute("HighPass")
                myGroup.EnableAttributeInGroup("HighPass")
                SyncGroupControlData()
            End If
        End If

    End Sub

    Private Sub LowPassCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.LowPassCheck_Changed

        If Checked Then
            myGroup.UseAttribute("LowPass")
            myGroup.DisableAttributeInGroup("LowPass")
            myGroup.UnUseAttributeInGroup("LowPass")
            myGroup.SetLowPassBypass(myGroup.UserLowPass.Bypass)
            myGroup.SetLowPassFreq(myGroup.UserLowPass.Frequency)
            myGroup.SetLowPassType(myGroup.UserLowPass.Type)
            myGroup.SetLowPassSlope(myGroup.UserLowPass.Slope)
            SyncGroupControlData()
        Else
            If myGroup.isAttributeEnabled("LowPass") Then
                myGroup.UserLowPass.Bypass = True 'A bug forces us to do this. (getEQBypassDefault always returns false) Doing it manually.
                myGroup.UnUseAttribute("LowPass")
                myGroup.EnableAttributeInGroup("LowPass")
                SyncGroupControlData()
            End If
        End If

    End Sub

#End Region

End Class

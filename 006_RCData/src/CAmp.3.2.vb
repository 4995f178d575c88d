' Polls amplifier registers on timers and turns the readings into state flags and change events.
' The meter, compressor and LED timer handlers call their readers and then set the timer's Enabled
' from a matching flag, so a stop request takes effect at the end of the current tick. Limiter
' readings feed LimitCheck, which moves the per-band limiter and speaker states. The fail and
' blown-driver checks read the meter values and count bad samples per channel before raising a
' fault. The class also converts dB to volts and amps, moves the user filter chain to and from GFB
' files, keeps attribute enable flags, and starts or stops serial polling.
Imports PACCommunicator
Imports ICPControlServer.ICPControlServer
Imports BWUtilities
Imports System.Net.Sockets
Imports BwBase
imports System.Net

Partial Public MustInherit Class CAmp
    Implements IAmp
#Region "All Steering Code"
    ''' <summary>
    ''' When the compressor is bypassed nothing is read and no event fires, so CompressorDataReady
    ''' always follows a fresh read of both region and reduction. The state argument is ignored.
    ''' </summary>
    Private Sub ReadUserCompressor(ByVal state As Object)
        If UserCompressor.Bypass Then Exit Sub
        UserCompressor.ReadRegion()
        UserCompressor.ReadReduction()
        RaiseEvent CompressorDataReady()
    End Sub
    ''' <summary>
    ''' Meter timer handler. Meters are read only when no DSP save is running and the amp is not
    ''' steering. Only an IIconyx can be steering; every other type counts as not steering.
    ''' </summary>
    Private Sub GetMeterData(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles _meterTimer.Elapsed
        ' The flag is cleared on every tick, whether or not a read follows.
        If wasIKilled Then
            wasIKilled = False
        End If
        Dim notSteering As Boolean = True
        If TypeOf Me Is IIconyx Then
            notSteering = Not CType(Me, IIconyx).Steering
        End If
        If Not _SavingToDSP And notSteering Then
            Dim endTime As DateTime
            Dim readMs As Integer, otherMs As Integer
            Dim startTime As DateTime = DateTime.Now
            ReadAllMeterData(Nothing)
            endTime = DateTime.Now
            ' The elapsed span is built from its Seconds and Milliseconds parts, so 1.25 s gives
            ' 1000 + 250 = 1250 ms.
            readMs = (endTime - startTime).Seconds * 1000 + (endTime - startTime).Milliseconds
            startTime = DateTime.Now
            endTime = DateTime.Now
            otherMs = (endTime - startTime).Seconds * 1000 + (endTime - startTime).Milliseconds
        End If
        ' Re-arming from _metersEnabled lets a stop request take hold after the read that is in
        ' progress.
        _meterTimer.Enabled = _metersEnabled
    End Sub
    ''' <summary>
    ''' The timer is switched off during the read, so no further Elapsed events are raised while the
    ''' read is still running. It is then restored from _compressorEnabled.
    ''' </summary>
    Private Sub GetCompressorData(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles _compressorTimer.Elapsed
        _compressorTimer.Enabled = False
        ReadUserCompressor(Nothing)
        _compressorTimer.Enabled = _compressorEnabled
    End Sub
    ''' <summary>
    ''' Builds one bulk read of read-only registers, two per limiter (region, then reduction),
    ''' thermal before peak, band by band. A register name is _PrefixRO followed by offset + 1, so
    ''' offset 4 becomes register 5. One channel reads 4 registers, two channels read 8 and three
    ''' read 12.
    ''' </summary>
    Private Sub GetLimiterData(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        _limiterTimer.Enabled = False
        Dim regNames As New List(Of String)
        regNames.Add(_PrefixRO & (LFThermal.OffsetRegion + 1))
        regNames.Add(_PrefixRO & (LFThermal.OffsetReduction + 1))
        regNames.Add(_PrefixRO & (LFPeak.OffsetRegion + 1))
        regNames.Add(_PrefixRO & (LFPeak.OffsetReduction + 1))
        If _Channels > 1 Then
            regNames.Add(_PrefixRO & (MFThermal.OffsetRegion + 1))
            regNames.Add(_PrefixRO & (MFThermal.OffsetReduction + 1))
            regNames.Add(_PrefixRO & (MFPeak.OffsetRegion + 1))
            regNames.Add(_PrefixRO & (MFPeak.OffsetReduction + 1))
        End If
        If _Channels > 2 Then
            regNames.Add(_PrefixRO & (HFThermal.OffsetRegion + 1))
            regNames.Add(_PrefixRO & (HFThermal.OffsetReduction + 1))
            regNames.Add(_PrefixRO & (HFPeak.OffsetRegion + 1))
            regNames.Add(_PrefixRO & (HFPeak.OffsetReduction + 1))
        End If
        ' Row k of objData answers the k-th name, and column 1 of that row holds the value. The
        ' fixed row pairs are LF thermal 0/1, LF peak 2/3, MF 4–7 and HF 8–11, matching the order
        ' the names were added.
        Dim objData As Object()() = Nothing
        ' If the bulk read fails, every limiter keeps its previous values and LimitCheck is
        ' skipped, so no limiter events fire on that tick.
        If Me.getVarBulkReg(objData, regNames.ToArray) Then
            LFThermal.ApplyReadROVals(New Integer() {CInt(objData(0)(1)), CInt(objData(1)(1))})
            LFPeak.ApplyReadROVals(New Integer() {CInt(objData(2)(1)), CInt(objData(3)(1))})
            If _Channels > 1 Then
                MFThermal.ApplyReadROVals(New Integer() {CInt(objData(4)(1)), CInt(objData(5)(1))})
                MFPeak.ApplyReadROVals(New Integer() {CInt(objData(6)(1)), CInt(objData(7)(1))})
            End If
            If _Channels > 2 Then
                HFThermal.ApplyReadROVals(New Integer() {CInt(objData(8)(1)), CInt(objData(9)(1))})
                HFPeak.ApplyReadROVals(New Integer() {CInt(objData(10)(1)), CInt(objData(11)(1))})
            End If
            LimitCheck()
        End If
        ' The timer is re-armed only after LimitCheck has finished, so a slow check delays the
        ' next poll instead of overlapping it.
        _limiterTimer.Enabled = _limitersEnabled
    End Sub
    ''' <summary>
    ''' Region 2 in either the peak or the thermal limiter of a band means hard limiting, and region
    ''' 1 means soft limiting. Any other value returns the band to OK. The hard-limit and OK events
    ''' fire only on a state change, and returning to OK also resets the speaker state.
    ''' </summary>
    Private Sub LimitCheck()
        'LF
        If LFPeak.Region = 2 Or LFThermal.Region = 2 Then
            If _LFLimiterState <> IAmp.LimiterState.HardLimiting Then
                _LFLimiterState = IAmp.LimiterState.HardLimiting
                RaiseEvent LFHardLimit()
            End If
        ElseIf LFPeak.Region = 1 Or LFThermal.Region = 1 Then
            If _LFLimiterState <> IAmp.LimiterState.SoftLimiting Then
            End If
        ElseIf _LFLimiterState <> IAmp.LimiterState.OK Then
            _LFLimiterState = IAmp.LimiterState.OK
            _LFSpeakerState = IAmp.SpeakerState.OK
            RaiseEvent LFLimitOK()
        End If
        ' The overload test runs after the state update, so a band that went back to OK in this
        ' call reports no overload. While limiting, a thermal reduction of −2 (≥ −3) flags
        ' overload. Thermal −5 with peak −7 does not. This event repeats on every call, not just
        ' on change.
        If _LFLimiterState <> IAmp.LimiterState.OK AndAlso (LFThermal.Reduction >= -3 Or LFPeak.Reduction >= -6) Then
            _LFSpeakerState = IAmp.SpeakerState.Overload
            RaiseEvent LFOverload()
        End If
        'MF
        If _Channels > 1 Then
            If MFPeak.Region = 2 Or MFThermal.Region = 2 Then
                If _MFLimiterState <> IAmp.LimiterState.HardLimiting Then
                    _MFLimiterState = IAmp.LimiterState.HardLimiting
                    RaiseEvent MFHardLimit()
                End If
            ElseIf MFPeak.Region = 1 Or MFThermal.Region = 1 Then
                If _MFLimiterState <> IAmp.LimiterState.SoftLimiting Then
                End If
            ElseIf _MFLimiterState <> IAmp.LimiterState.OK Then
                _MFLimiterState = IAmp.LimiterState.OK
                _MFSpeakerState = IAmp.SpeakerState.OK
                RaiseEvent MFLimitOK()
            End If
            If _MFLimiterState <> IAmp.LimiterState.OK AndAlso (MFThermal.Reduction >= -3 Or MFPeak.Reduction >= -6) Then
                _MFSpeakerState = IAmp.SpeakerState.Overload
                RaiseEvent MFOverload()
            End If
        End If
        'HF
        If _Channels > 2 Then
            If HFPeak.Region = 2 Or HFThermal.Region = 2 Then
                If _HFLimiterState <> IAmp.LimiterState.HardLimiting Then
                    _HFLimiterState = IAmp.LimiterState.HardLimiting
                    RaiseEvent HFHardLimit()
                End If
            ElseIf HFPeak.Region = 1 Or HFThermal.Region = 1 Then
                If _HFLimiterState <> IAmp.LimiterState.SoftLimiting Then
                End If
            ElseIf _HFLimiterState <> IAmp.LimiterState.OK Then
                _HFLimiterState = IAmp.LimiterState.OK
                _HFSpeakerState = IAmp.SpeakerState.OK
                RaiseEvent HFLimitOK()
            End If
            If _HFLimiterState <> IAmp.LimiterState.OK AndAlso (HFThermal.Reduction >= -3 Or HFPeak.Reduction >= -6) Then
                _HFSpeakerState = IAmp.SpeakerState.Overload
                RaiseEvent HFOverload()
            End If
        End If
        ' LimiterDataReady fires at the end of every check, whether or not any state changed.
        RaiseEvent LimiterDataReady()
    End Sub
    ''' <summary>
    ''' Skipped entirely for IIconyx. For each channel that is alive and not killed, it looks only
    ''' at samples whose output current meter reads above −25. A voltage above −35 counts as good;
    ''' it resets the channel's count and clears any fail flag.
    ''' </summary>
    Protected Sub CheckFail()
        If TypeOf Me Is IIconyx Then Exit Sub
        For i As Integer = 0 To _Channels - 1
            If Alive And Not Killed Then
                Dim current As Integer, voltage As Integer
                current = _OutputMeters.RMSValues(i)
                voltage = _VoltMeters.RMSValues(i)
                If current > -25 Then 'Make sure there is something happening on the output.
                    If voltage > -35 Then ' Good voltage!
                        _FailCount(i) = 0 'Reset fail count.
                        Select Case i
                            Case 0
                                If _LFAmpFail Then
                                    _LFAmpFail = False
                                    RaiseEvent LFAmpOK()
                                End If
                            Case 1
                                If _MFAmpFail Then
                                    _MFAmpFail = False
                                    RaiseEvent MFAmpOK()
                                End If
                            Case 2
                                If _HFAmpFail Then
                                    _HFAmpFail = False
                                    RaiseEvent HFAmpOK()
                                End If
                        End Select

                    Else 'Bad voltage
                        ' Muted channels neither count up nor reset. On an unmuted channel each
                        ' bad sample adds one, and the 31st in a row (count 31 > 30) sets the fail
                        ' flag and raises the fail event. After that the count stops rising until
                        ' a good sample resets it.
                        If Not _Mutes(i) Then
                            Select Case i
                                Case 0 'LF
                                    If Not _LFAmpFail Then
                                        _FailCount(0) += 1 'increase fail count
                                        If _FailCount(0) > 30 Then
                                            _LFAmpFail = True
                                            RaiseEvent LFAmpFail()
                                        End If
                                    End If
                                Case 1 'MF
                                    If Not _MFAmpFail Then
                                        _FailCount(1) += 1 'increase fail count
                                        If _FailCount(1) > 30 Then
                                            _MFAmpFail = True
                                            RaiseEvent MFAmpFail()
                                        End If
                                    End If
                                Case 2 'HF
                                    If Not _HFAmpFail Then
                                        _FailCount(2) += 1 'increase fail count
                                        If _FailCount(2) > 30 Then
                                            _HFAmpFail = True
                                            RaiseEvent HFAmpFail()
                                        End If
                                    End If
                            End Select
                        End If
                    End If
                End If
            End If
        Next
    End Sub 'Not meant for Iconyx
    ''' <summary>
    ''' Active blown-driver check. Samples are used only when the voltage is above _MinVDB for that
    ''' channel and the channel is not muted. Current below the closed-coil threshold counts as a
    ''' blown sample. Current at or above it resets the count and clears the blown flag.
    ''' </summary>
    Protected Sub CheckBlownActive()
        Dim dbVoltage As Integer
        Dim dbCurrent As Integer
        Dim closed As Integer
        For channelNum As Integer = 0 To _Channels - 1
            dbVoltage = VoltMeters.RMSValues(channelNum)
            dbCurrent = CurrentMeters.RMSValues(channelNum)
            ' CInt rounds the stored closed-coil current to the nearest integer, so −12.6 becomes
            ' −13 before the comparison.
            closed = CInt(_closedCoilI(channelNum))
            If dbVoltage > _MinVDB(channelNum) And Not MutesOn(channelNum) Then
                If dbCurrent < closed Then

                    Select Case channelNum
                        Case 0 'LF
                            If Not _LFBlown Then 'Single Driver Blown
                                _BlownCount(0) += 1
                                ' The equality test fires exactly once per fault. With _MaxBlown
                                ' at 5, the fifth low-current sample in a row sets the flag, and
                                ' because the flag is then set the count stops rising.
                                If _BlownCount(0) = _MaxBlown Then
                                    _LFBlown = True
                                    RaiseEvent LFDriverBlown()
                                End If
                            End If
                        Case 1 ' MF
                            If Not _MFBlown Then 'Single Driver Blown
                                _BlownCount(1) += 1
                                If _BlownCount(1) = _MaxBlown Then
                                    _MFBlown = True
                                    RaiseEvent MFDriverBlown()
                                End If
                            End If
                        Case 2 'HF
                            If Not _HFBlown Then 'Single Driver Blown
                                _BlownCount(2) += 1
                                If _BlownCount(2) = _MaxBlown Then
                                    _HFBlown = True
                                    RaiseEvent HFDriverBlown()
                                End If
                            End If
                    End Select


                Else
                    Select Case channelNum
                        Case 0 'LF
                            _BlownCount(0) = 0
                            If _LFBlown Then
                                _LFBlown = False
                                RaiseEvent LFDriverOK()
                            End If
                        Case 1 'MF
                            _BlownCount(1) = 0
                            If _MFBlown Then
                                _MFBlown = False
                                RaiseEvent MFDriverOK()
                            End If
                        Case 2 'HF
                            _BlownCount(2) = 0
                            If _HFBlown Then
                                _HFBlown = False
                                RaiseEvent HFDriverOK()
                            End If
                    End Select
                End If 'dbCurrent<closed
            End If
        Next 'channels
    End Sub
    ''' <summary>
    ''' Passive blown-driver check for each entry in _SpeakerNames. It reads meter channelNum + 1,
    ''' so meter 0 is not used here. A sample is judged only when the voltage reaches that speaker's
    ''' minimum and the first mute is off.
    ''' </summary>
    Protected Sub CheckBlownPassive()
        Dim dbVoltage As Double
        Dim dbCurrent As Double
        Dim closedV As Double
        Dim closedI As Double
        Dim closeddeltaI As Integer
        Dim deltaV As Double
        Dim deltaIPred As Double
        Dim currentMessage As String

        For channelNum As Integer = 0 To _SpeakerNames.Length - 1
            dbVoltage = VoltMeters.RMSValues(channelNum + 1)
            dbCurrent = CurrentMeters.RMSValues(channelNum + 1)

            If dbVoltage >= _MinVDB(channelNum) And Not MutesOn(0) Then
                goodbad = ""
                closedV = _closedCoilV(channelNum)
                closedI = _closedCoilI(channelNum)
                ' deltaV shifts the measured current to the closed-coil reference voltage. With
                ' closedV −10 and a measured −16, deltaV is 6. A current of −26 then predicts −20,
                ' which sits inside a −20 ± 2 window and is good. A current of −30 predicts −24,
                ' which falls outside and counts as a blown sample.
                deltaV = closedV - dbVoltage
                closeddeltaI = _closedCoilDeltaI(channelNum)
                deltaIPred = dbCurrent + deltaV
                ' A prediction outside closedI ± closeddeltaI counts toward _MaxBlown, using the
                ' same count-to-equality rule as the active check.
                If Not (closedI - closeddeltaI <= deltaIPred And deltaIPred <= closedI + closeddeltaI) Then
                    If channelNum = 0 Then
                        goodbad = "bad***************************************************"
                    Else
                        goodbad = "bad++++++++++++++++++++++++++++++++++++++++++++"
                    End If
                    Select Case channelNum
                        Case 0 'LF
                            If Not _LFBlown Then 'Single Driver Blown
                                _BlownCount(0) += 1
                                If _BlownCount(0) = _MaxBlown Then

                                    _LFBlown = True
                                    currentMessage = "LFLFLFLFLFLFLFLFLFLFLFLFLFLFLFLFLFLFLFLF$$$$$$$$$$$$$$$$$$$$$$$$$"
                                    System.Console.Out.WriteLine(currentMessage)
                                    Me.RaiseCheckBlownStatement(currentMessage)
                                    Me.RaiseLFDriverBlown()
                                End If
                            End If
                        Case 1 ' MF
                            If Not _MFBlown Then 'Single Driver Blown
                                _BlownCount(1) += 1
                                If _BlownCount(1) = _MaxBlown Then
                                    _MFBlown = True
                                    currentMessage = "HFHFHFHFHFHFHFHFHFHFHFHFHFHFHFHFHFHFHFHF$$$$$$$$$$$$$$$$$$$$$$$$$"
                                    System.Console.Out.WriteLine(currentMessage)
                                    Me.RaiseCheckBlownStatement(currentMessage)
                                    Me.RaiseMFDriverBlown()
                                End If
                            End If
                        Case 2 'HF
                            If Not _HFBlown Then 'Single Driver Blown
                                _BlownCount(2) += 1
                                If _BlownCount(2) = _MaxBlown Then
                                    _HFBlown = True
                                    Me.RaiseHFDriverBlown()
                                End If
                            End If
                    End Select


                Else
                    goodbad = "good"
                    ' Any in-window sample resets that speaker's count before its blown flag is
                    ' cleared and the OK event is raised.
                    _BlownCount(channelNum) = 0
                    Select Case channelNum
                        Case 0 'LF
                            If _LFBlown Then
                                _BlownCount(0) = 0
                                _LFBlown = False
                                Me.RaiseLFDriverOK()
                            End If
                        Case 1 'MF
                            If _MFBlown Then
                                _BlownCount(1) = 0
                                _MFBlown = False
                                RaiseMFDriverOK()
                            End If
                        Case 2 'HF
                            If _HFBlown Then
                                _BlownCount(2) = 0
                                _HFBlown = False
                                RaiseHFDriverOK()
                            End If
                    End Select
                End If 'Check if deltaIPred falls within delta of actual current.
                ' Each judged sample is written to the console and passed to
                ' RaiseCheckBlownStatement. The line holds a count, the voltage, the current,
                ' deltaV, the predicted current and the goodbad verdict.
                Dim currentToPrint As String = ""
                If channelNum = 0 Then
                    currentToPrint = _BlownCount(0).ToString & ":  Low: " & dbVoltage.ToString & " " & dbCurrent.ToString & " " & deltaV.ToString & " " & deltaIPred.ToString & " " & goodbad
                Else
                    currentToPrint = _BlownCount(1).ToString & ": High: " & dbVoltage.ToString & " " & dbCurrent.ToString & " " & deltaV.ToString & " " & deltaIPred.ToString & " " & goodbad
                End If
                System.Console.Out.WriteLine(currentToPrint)
                Me.RaiseCheckBlownStatement(currentToPrint)
            End If
        Next 'channels
    End Sub
    ''' <summary>
    ''' Empty, so calling it leaves every blown count and flag as it is.
    ''' </summary>
    Protected Sub CheckBlownNone()
        ' DO NOTHING
    End Sub
    ''' <summary>
    ''' LED timer handler. Outside a DSP save it refreshes presence and both bundle sets. When a
    ''' ducker exists it reports the ducker status on every tick, not only on change. LEDDataReady
    ''' fires even on ticks where a save blocked the reads.
    ''' </summary>
    Protected Overridable Sub GetLEDData(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles _LEDTimer.Elapsed
        If Not _SavingToDSP Then
            ReadAllPresence()
            RxBundles.UpdateAllStatus()
            TxBundles.UpdateAllStatus()
            If Not _Ducker Is Nothing Then RaiseEvent DuckerStatusChanged(_Ducker.Active)
        End If
        _LEDTimer.Enabled = _LEDEnabled
        RaiseEvent LEDDataReady()
    End Sub

    ''' <summary>
    ''' Reads the four presence registers in one bulk call. If the call fails, every presence flag
    ''' stays as it was and no event fires.
    ''' </summary>
    Protected Overridable Sub ReadAllPresence() Implements IAmp.ReadAllPresence
        Dim regNames As New List(Of String) From {
            _PrefixRO & (_PresenceA1.OffsetPresence + 1),
            _PrefixRO & (_PresenceA2.OffsetPresence + 1),
            _PrefixRO & (_PresenceCN1.OffsetPresence + 1),
            _PrefixRO & (_PresenceCN2.OffsetPresence + 1)
        }
        Dim objData As Object()() = Nothing
        If Me.getVarBulkReg(objData, regNames.ToArray) Then
            ' Equals on the boxed value requires both type and value to match, so only an Integer
            ' 1 sets a presence flag.
            _PresenceA1.Presence = objData(0)(1).Equals(1)
            _PresenceA2.Presence = objData(1)(1).Equals(1)
            _PresenceCN1.Presence = objData(2)(1).Equals(1)
            _PresenceCN2.Presence = objData(3)(1).Equals(1)
            ' PresenceChanged follows the combined OR of the four inputs. Any one input going
            ' active or all going idle raises it, while swaps between inputs that keep the
            ' combined result the same do not.
            Dim anyPresence As Boolean = _PresenceA1.Presence Or _PresenceA2.Presence Or _PresenceCN1.Presence Or _PresenceCN2.Presence
            If anyPresence <> _Presence Then
                _Presence = anyPresence
                RaiseEvent PresenceChanged(_Presence)
            End If
        End If
    End Sub
#End Region
#Region "Wrapper Functions for Legacyish Code"
    ''' <summary>
    ''' Turns a dB reading into a linear ratio and scales it by the channel's _Kv. For example, 20
    ''' dB gives 10 × _Kv, 0 dB gives _Kv and −6 dB gives about 0.501 × _Kv.
    ''' </summary>
    Protected Function dBtoVolts(ByVal dBVolts As Double, ByVal channelNum As Integer) As Double
        Return 10 ^ (dBVolts / 20) * _Kv(channelNum)
    End Function
    ''' <summary>
    ''' Uses the same 10^(dB/20) conversion, scaled by the channel's _Ki factor.
    ''' </summary>
    Protected Function dBtoAmps(ByVal dBAmps As Double, ByVal channelNum As Integer) As Double
        Return 10 ^ (dBAmps / 20) * _Ki(channelNum)
    End Function
#End Region
#Region "Import/Export"
    ''' <summary>
    ''' Packs the user gain, polarity, delay and 12 filters into one GFB filter bank, with bypass
    ''' always off. The filters sit in fixed slots: 0 high pass, 1 low shelf, 2–9 the eight
    ''' equalizer bands, 10 high shelf and 11 low pass.
    ''' </summary>
    Public Sub ExportToGFB(ByVal filename As String) Implements IAmp.ExportToGFB
        Dim GFBL As New GFBLib.GFBLib
        Dim GFBFilters(11) As GFBLib.IIRFilterStruct
        Dim GFBbank As GFBLib.FilterBankStruct
        GFBbank = New GFBLib.FilterBankStruct
        GFBbank.GainInDB = Me.UserGain.Value
        GFBbank.InvertPolarity = Me.UserGain.PolarityInverted
        ' The user delay is held in milliseconds and the file stores seconds, so 5 ms is saved as
        ' 0.005.
        GFBbank.DelayInS = Me.UserDelay.Value / 1000.0
        GFBbank.ByPass = False
        GFBFilters(0) = Me.UserHighPass.ExportToGFB
        GFBFilters(1) = Me.UserLowShelf.ExportToGFB
        For loop1 As Integer = 0 To 7
            GFBFilters(2 + loop1) = Me.UserEqualizer(loop1).ExportToGFB
        Next
        GFBFilters(10) = Me.UserHighShelf.ExportToGFB
        GFBFilters(11) = Me.UserLowPass.ExportToGFB
        GFBbank.IIRFilters = GFBFilters
        Dim success As GFBLib.SaveReturnValue = GFBL.SaveFileXGFB(filename, GFBbank)
        ' Any non-zero save result is reported to the user in a message box. No error is raised to
        ' the caller.
        If success <> 0 Then MsgBox("Failure / Error occurred during save. Please try again.", MsgBoxStyle.MsgBoxSetForeground)
    End Sub

    ''' <summary>
    ''' Applies a GFB file to the user chain only when loading returns NoError; any other load
    ''' result leaves everything unchanged and shows no message. Valid parts are written to the
    ''' device even when other parts are rejected. All problems are gathered into one message shown
    ''' at the end.
    ''' </summary>
    Public Sub ImportFromGFB(ByVal filename As String) Implements IAmp.ImportFromGFB
        Dim GFBL As New GFBLib.GFBLib
        Dim GFBbank As GFBLib.FilterBankStruct
        GFBbank = New GFBLib.FilterBankStruct
        Dim failureString As String = ""
        Dim message As String
        Dim result As GFBLib.LoadReturnValue

        Dim hp As Integer = 0
        Dim lp As Integer = 0
        Dim peq As Integer = 0
        Dim hs As Integer = 0
        Dim ls As Integer = 0
        result = GFBL.LoadFileXGFB(filename, GFBbank)
        If result = GFBLib.LoadReturnValue.NoError Then
            ' A delay from 0 to 0.018 s is accepted and converted to milliseconds, so 0.012
            ' becomes 12. Any other value is reported and not written.
            If GFBbank.DelayInS <= 0.018 And GFBbank.DelayInS >= 0.0 Then
                Me.UserDelay.Value = GFBbank.DelayInS * 1000
                Me.UserDelay.WriteDelay()
            Else
                failureString &= "Delay not between 0 and 18ms, inclusive." & vbNewLine
            End If
            ' A gain from −100 to +12 dB is accepted. An out-of-range gain leaves the old value
            ' but is still reported.
            If GFBbank.GainInDB <= 12.0 And GFBbank.GainInDB >= -100.0 Then
                Me.UserGain.Value = GFBbank.GainInDB
                Me.UserGain.WriteGain()
            Else
                failureString &= "Gain not between +12 and -100dB, inclusive." & vbNewLine
            End If
            ' Polarity is always applied, even when the gain was rejected, followed by its own
            ' gain write.
            Me.UserGain.PolarityInverted = GFBbank.InvertPolarity
            Me.UserGain.WriteGain()
            ' Filters are matched by type, not by position in the file. The first high pass, low
            ' pass, high shelf and low shelf each go to their slot, and any later ones of the same
            ' type are reported as unused. Filter types not listed here are skipped with no
            ' message.
            For Each ComponentFilter As GFBLib.IIRFilterStruct In GFBbank.IIRFilters
                Select Case ComponentFilter.Type
                    Case GFBLib.FilterType.High_Pass
                        hp += 1
                        If hp = 1 Then
                            message = Me.UserHighPass.ImportFromGFB(ComponentFilter)
                            If Not message = "" Then failureString &= "High Pass failed: " & message & vbNewLine
                        Else
                            failureString &= "High Pass #" & hp.ToString & " was not used." & vbNewLine
                        End If

                    Case GFBLib.FilterType.Low_Pass_Butterworth_Type_1
                        lp += 1
                        If lp = 1 Then
                            message = Me.UserLowPass.ImportFromGFB(ComponentFilter)
                            If Not message = "" Then failureString &= "Low Pass failed: " & message & vbNewLine
                        Else
                            failureString &= "Low Pass #" & lp.ToString & " was not used." & vbNewLine
                        End If

                    Case GFBLib.FilterType.High_Shelve
                        hs += 1
                        If hs = 1 Then
                            message = Me.UserHighShelf.ImportFromGFB(ComponentFilter)
                            If Not message = "" Then failureString &= "High Shelf failed: " & message & vbNewLine
                        Else
                            failureString &= "High Shelf #" & hs.ToString & " was not used." & vbNewLine
                        End If
                    Case GFBLib.FilterType.Low_Shelf
                        ls += 1
                        If ls = 1 Then
                            message = Me.UserLowShelf.ImportFromGFB(ComponentFilter)
                            If Not message = "" Then failureString &= "Low Shelf failed: " & message & vbNewLine
                        Else
                            failureString &= "Low Shelf #" & ls.ToString & " was not used." & vbNewLine
                        End If
                    ' Both peaking types fill equalizer bands 0–7 in file order. With ten peaking
                    ' filters, eight are applied and #9 and #10 are reported as not used.
                    Case GFBLib.FilterType.RBJ_peaking, GFBLib.FilterType.MiniDsp_Peq
                        peq += 1
                        If peq <= 8 Then
                            message = Me.UserEqualizer(peq - 1).ImportFromGFB(ComponentFilter)
                            If Not message = "" Then failureString &= "Parametric #" & peq.ToString & " failed: " & message & vbNewLine
                        Else
                            failureString &= "Parametric #" & peq.ToString & " was not used." & vbNewLine
                        End If
                End Select
            Next

            ' A non-empty failureString means at least one part was rejected or ignored.
            If Not failureString = "" Then MsgBox(failureString, MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxSetForeground)
        End If
    End Sub
#End Region
#Region "attributes"
    ''' <summary>
    ''' Only names already in the table can change. An unknown name returns False and adds no entry.
    ''' </summary>
    Public Function EnableAttribute(ByVal AttributeToEnable As String) As Boolean Implements IAmp.EnableAttribute
        If _EnabledTable.ContainsKey(AttributeToEnable) Then
            _EnabledTable(AttributeToEnable) = True
            Return True
        End If
        Return False
    End Function

    Public Function EnableAllAttributes() As Boolean Implements IAmp.EnableAllAttributes
        ' The keys are copied into a new ArrayList first, so the loop does not enumerate the live
        ' key collection while writing to the table.
        For Each attributeKey As Object In New ArrayList(_EnabledTable.Keys)
            _EnabledTable(attributeKey) = True
        Next
        Return True
    End Function

    Public Function DisableAllAttributes() As Boolean Implements IAmp.DisableAllAttributes
        For Each attributeKey As Object In New ArrayList(_EnabledTable.Keys)
            _EnabledTable(attributeKey) = False
        Next
        Return True
    End Function

    Public Function DisableAttribute(ByVal AttributeToDisable As String) As Boolean Implements IAmp.DisableAttribute
        If _EnabledTable.ContainsKey(AttributeToDisable) Then
            _EnabledTable(AttributeToDisable) = False
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' AndAlso skips the lookup for a missing name, which returns False. A present name returns its
    ''' stored value converted with CBool.
    ''' </summary>
    Public Function isAttributeEnabled(ByVal AttributeToFind As String) As Boolean Implements IAmp.isAttributeEnabled, IAdjustable.isAttributeEnabled
        Return _EnabledTable.ContainsKey(AttributeToFind) AndAlso CBool(_EnabledTable(AttributeToFind))
    End Function

    ''' <summary>
    ''' Works only when the first MAC entry is not an empty string and a comm controller exists;
    ''' otherwise the call does nothing. The timer is created once with AutoReset off, so each start
    ''' arms at most one Elapsed event. The interval is updated on every call.
    ''' </summary>
    Public Sub StartSerial(Interval As Integer) Implements IAmp.StartSerial
        If Not Object.Equals(Me.MACAddress(0), "") And Not Object.Equals(_CommController, Nothing) Then
            If Object.Equals(_serialTimer, Nothing) Then
                _serialTimer = New System.Timers.Timer()
                _serialTimer.AutoReset = False
            End If
            _serialTimer.Interval = Interval
            _serialEnabled = True
            ' The handler is called directly for an immediate first poll, rather than waiting a
            ' full interval.
            serialTimer_Elapsed(Nothing, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' The flag is cleared before the timer stops. If StartSerial never created a timer, only the
    ''' flag changes.
    ''' </summary>
    Public Sub StopSerial() Implements IAmp.StopSerial
        _serialEnabled = False
        If Not Object.Equals(_serialTimer, Nothing) Then _serialTimer.Stop()
    End Sub

    ''' <summary>
    ''' Only when the amp is alive, it writes two MAC values over SNMP through the comm controller:
    ''' first the amp's own first MAC, then the given computer MAC.
    ''' </summary>
    Public Sub SetSerialMACs(ComputerMAC As String) Implements IAmp.SetSerialMACs
        If Me.Alive Then
            Me.CommController.SetSNMPMAC(Me.IPAddress, "1.3.6.1.4.1.2680.1.1.10.1.4.0", Me.MACAddress(0))
            Me.CommController.SetSNMPMAC(Me.IPAddress, "1.3.6.1.4.1.2680.1.1.10.1.7.0", ComputerMAC)
        End If
    End Sub
#End Region


End Class

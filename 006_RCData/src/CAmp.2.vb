Imports System.Timers

Partial Public MustInherit Class CAmp


#Region "Base Class Metering"


#Region "Read All Meter Data"
    ''' <summary>
    ''' Reads every meter and limiter region in one bulk request, then splits the reply by
    ''' position. The order in which regList is built must match the indexes used when parsing.
    ''' Returns False, with no meters, states or events updated, when the bulk read fails.
    ''' </summary>
    Public Function ReadAllMeterData(ByVal state As Object) As Boolean
        Dim regList As New List(Of String)
        Dim regOffset As Integer = 0

        For regOffset = 0 To InputMeters.OffsetsRMS.Length - 1
            ' Each address is the read-only prefix plus offset + 1. Every meter adds an RMS
            ' and a peak entry, so input i sits at result(2i) and result(2i+1).
            regList.Add(String.Concat(_PrefixRO, InputMeters.OffsetsRMS(regOffset) + 1))
            regList.Add(String.Concat(_PrefixRO, InputMeters.OffsetsPeak(regOffset) + 1))
        Next

        For regOffset = 0 To _Channels - 1
            regList.Add(String.Concat(_PrefixRO, OutputMeters.OffsetsRMS(regOffset) + 1))
            regList.Add(String.Concat(_PrefixRO, OutputMeters.OffsetsPeak(regOffset) + 1))
        Next

        ' Iconyx models request no voltage or current registers. The parse below skips the
        ' same block, so the limiter entries still follow directly after the output meters.
        If Not (TypeOf Me Is IIconyx) Then
            For regOffset = 0 To _Channels - 1
                regList.Add(String.Concat(_PrefixRO, VoltMeters.OffsetsRMS(regOffset) + 1))
                regList.Add(String.Concat(_PrefixRO, VoltMeters.OffsetsPeak(regOffset) + 1))
                regList.Add(String.Concat(_PrefixRO, CurrentMeters.OffsetsRMS(regOffset) + 1))
                regList.Add(String.Concat(_PrefixRO, CurrentMeters.OffsetsPeak(regOffset) + 1))
            Next
        End If


        ' Limiter regions come last, two per band: LF always, MF from 2 channels, HF from 3.
        ' regCount below relies on them forming the tail of the list.
        regList.Add(String.Concat(_PrefixRO, LFThermal.OffsetRegion + 1))
        regList.Add(String.Concat(_PrefixRO, LFPeak.OffsetRegion + 1))
        If _Channels > 1 Then
            regList.Add(String.Concat(_PrefixRO, MFThermal.OffsetRegion + 1))
            regList.Add(String.Concat(_PrefixRO, MFPeak.OffsetRegion + 1))
        End If
        If _Channels > 2 Then
            regList.Add(String.Concat(_PrefixRO, HFThermal.OffsetRegion + 1))
            regList.Add(String.Concat(_PrefixRO, HFPeak.OffsetRegion + 1))
        End If

        Dim result()() As Object = Nothing
        If getVarBulkReg(result, regList.ToArray) Then
            Dim regOn As New List(Of Integer)

            'LoadMeters

            Dim dataIndex As Integer = 0
            regOn.Clear()
            For regOffset = 0 To InputMeters.OffsetsRMS.Length - 1
                ' Element (1) of each reply row holds the register value.
                regOn.Add(result((2 * regOffset))(1))
                regOn.Add(result((2 * regOffset) + 1)(1))
            Next
            InputMeters.ApplyReading(regOn.ToArray)
            ' The 6 dB trim on input 0 is applied after ApplyReading, which would otherwise
            ' overwrite it.
            If _AudioTestSelect(1) = 1 Then
                InputMeters.RMSValues(0) = InputMeters.RMSValues(0) - 6
                InputMeters.PeakValues(0) = InputMeters.PeakValues(0) - 6
            End If

            regOn.Clear()
            For regOffset = 0 To _Channels - 1
                ' Outputs start after the 2 * inputs entries. With 2 inputs, output channel 1
                ' RMS is result(4 + 2) = result(6).
                regOn.Add(result(((2 * InputMeters.OffsetsRMS.Length) + (2 * regOffset)))(1))
                regOn.Add(result(((2 * InputMeters.OffsetsRMS.Length) + (2 * regOffset) + 1))(1))
            Next
            OutputMeters.ApplyReading(regOn.ToArray)


            If Not (TypeOf Me Is IIconyx) Then
                dataIndex = (2 * InputMeters.OffsetsRMS.Length) + (2 * _Channels)
                regOn.Clear()
                For regOffset = 0 To _Channels - 1
                    regOn.Add(result(((4 * regOffset) + dataIndex))(1))
                    regOn.Add(result(((4 * regOffset) + 1 + dataIndex))(1))
                Next
                VoltMeters.ApplyReading(regOn.ToArray)
                regOn.Clear()
                For regOffset = 0 To _Channels - 1
                    regOn.Add(result(((4 * regOffset) + 2 + dataIndex))(1))
                    regOn.Add(result(((4 * regOffset) + 3 + dataIndex))(1))
                Next
                CurrentMeters.ApplyReading(regOn.ToArray)
            End If


            RaiseEvent InputMeterDataReady()
            If TypeOf Me Is IIconyx Then
                'Decrement output meters by 7dB for Iconyx as they are combined input + output meters.
                For regOffset = 0 To _Channels - 1
                    _OutputMeters.RMSValues(regOffset) = _OutputMeters.RMSValues(regOffset) - 7
                    _OutputMeters.PeakValues(regOffset) = _OutputMeters.PeakValues(regOffset) - 7
                Next
                RaiseEvent OutputMeterDataReady()
            Else
                RaiseEvent FeedbackMeterDataReady()
            End If

            'LoadCompressors
            Dim regCount As Integer = regList.Count - (_Channels * 2)

            ' With 3 channels, regList has 6 tail entries, so regCount points at LFThermal's
            ' region, followed by LFPeak, MF and HF.
            LFThermal.Region = result(regCount)(1)
            LFPeak.Region = result(regCount + 1)(1)

            If _Channels > 1 Then
                MFThermal.Region = result(regCount + 2)(1)
                MFPeak.Region = result(regCount + 3)(1)
            End If
            If _Channels > 2 Then
                HFThermal.Region = result(regCount + 4)(1)
                HFPeak.Region = result(regCount + 5)(1)
            End If

            ' These checks run after Region and the meter values are stored, because they read
            ' those fields.
            CheckBlown()
            CheckFail()
            LimitCheck()

            Return True
        End If

        Return False
    End Function
#End Region

#Region "Read Input Meters"

    ''' <summary>
    ''' Same 6 dB trim on input 0 as in ReadAllMeterData, applied after the read.
    ''' </summary>
    Private Sub ReadInputMeters(ByVal state As Object)
        InputMeters.ReadMeters(1)
        If _AudioTestSelect(1) = 1 Then
            InputMeters.RMSValues(0) = InputMeters.RMSValues(0) - 6
            InputMeters.PeakValues(0) = InputMeters.PeakValues(0) - 6
        End If
        RaiseEvent InputMeterDataReady()
    End Sub
#End Region

#Region "Read Output Meters"
    Protected Overridable Sub ReadOutputMeters(ByVal state As Object)
        OutputMeters.ReadMeters(_Channels)

        ' As in ReadAllMeterData, OutputMeterDataReady is raised only for Iconyx.
        If TypeOf Me Is IIconyx Then
            'Decrement output meters by 7dB for Iconyx as they are combined input + output meters.
            For BoardChannel As Integer = 0 To _Channels - 1
                _OutputMeters.RMSValues(BoardChannel) = _OutputMeters.RMSValues(BoardChannel) - 7
                _OutputMeters.PeakValues(BoardChannel) = _OutputMeters.PeakValues(BoardChannel) - 7
            Next

            RaiseEvent OutputMeterDataReady()
        End If
    End Sub
#End Region

#Region "Read Feedback Meters"
    Protected Overridable Sub ReadFeedbackMeters(ByVal state As Object)
        VoltMeters.ReadMeters(_Channels)
        CurrentMeters.ReadMeters(_Channels)

        RaiseEvent FeedbackMeterDataReady()
    End Sub

#End Region

#Region "Read Volt Meters"
    Protected Overridable Sub ReadVoltMeters(ByVal state As Object)
        VoltMeters.ReadMeters(_Channels)
    End Sub
#End Region

#Region "Read Current Meters"
    Protected Overridable Sub ReadCurrentMeters(ByVal state As Object)
        CurrentMeters.ReadMeters(_Channels)
    End Sub
#End Region

#End Region


#Region "Base Class Compressor Metering"

#Region "Read User Compressor"
    ''' <summary>
    ''' A bypassed compressor is neither read nor reported.
    ''' </summary>
    Private Sub ReadUserCompressor(ByVal state As Object)
        If UserCompressor.Bypass Then Exit Sub

        UserCompressor.ReadRegion()
        UserCompressor.ReadReduction()
        RaiseEvent CompressorDataReady()
    End Sub
#End Region

#End Region

#Region "Metering Timers"

    ''' <summary>
    ''' Polling is skipped while saving to the DSP and while an Iconyx is steering.
    ''' </summary>
    Private Sub GetMeterData(ByVal sender As Object, ByVal e As ElapsedEventArgs)
        Dim T0 As Date
        Dim t1 As Date
        Dim delta1 As Integer
        Dim delta2 As Integer
        If wasIKilled Then
            wasIKilled = False
        End If
        Dim readIt As Boolean = True
        If TypeOf Me Is IIconyx Then
            readIt = Not CType(Me, IIconyx).Steering
        End If

        If _SavingToDSP = False And readIt Then

            T0 = Date.Now
            ReadAllMeterData(Nothing)
            t1 = Date.Now
            delta1 = ((t1 - T0).Seconds * 1000) + (t1 - T0).Milliseconds

            T0 = Date.Now
            t1 = Date.Now
            delta2 = ((t1 - T0).Seconds * 1000) + (t1 - T0).Milliseconds
        End If


        ' The timer's enabled state is reapplied from _metersEnabled after each tick, so a
        ' disable requested during the read takes effect.
        _meterTimer.Enabled = _metersEnabled
    End Sub

    Private Sub GetCompressorData(ByVal sender As Object, ByVal e As ElapsedEventArgs)
        ' System.Timers raises Elapsed on pool threads. Disabling the timer while reading
        ' stops a slow read from overlapping the next tick.
        _compressorTimer.Enabled = False
        ReadUserCompressor(Nothing)
        _compressorTimer.Enabled = _compressorEnabled
    End Sub

    Private Sub GetLimiterData(ByVal sender As Object, ByVal e As ElapsedEventArgs)
        _limiterTimer.Enabled = False
        Dim regList As New List(Of String)
        ' Four entries per band: thermal region, thermal reduction, peak region, peak
        ' reduction. Band k's pairs start at result(4k).
        regList.Add(String.Concat(_PrefixRO, LFThermal.OffsetRegion + 1))
        regList.Add(String.Concat(_PrefixRO, LFThermal.OffsetReduction + 1))
        regList.Add(String.Concat(_PrefixRO, LFPeak.OffsetRegion + 1))
        regList.Add(String.Concat(_PrefixRO, LFPeak.OffsetReduction + 1))

        If _Channels > 1 Then
            regList.Add(String.Concat(_PrefixRO, MFThermal.OffsetRegion + 1))
            regList.Add(String.Concat(_PrefixRO, MFThermal.OffsetReduction + 1))
            regList.Add(String.Concat(_PrefixRO, MFPeak.OffsetRegion + 1))
            regList.Add(String.Concat(_PrefixRO, MFPeak.OffsetReduction + 1))
        End If

        If _Channels > 2 Then
            regList.Add(String.Concat(_PrefixRO, HFThermal.OffsetRegion + 1))
            regList.Add(String.Concat(_PrefixRO, HFThermal.OffsetReduction + 1))
            regList.Add(String.Concat(_PrefixRO, HFPeak.OffsetRegion + 1))
            regList.Add(String.Concat(_PrefixRO, HFPeak.OffsetReduction + 1))
        End If

        Dim result()() As Object = Nothing
        If getVarBulkReg(result, regList.ToArray) Then
            ' Blackfin Limiters
            LFThermal.ApplyReadROVals(New Integer() {result(0)(1), result(1)(1)})
            LFPeak.ApplyReadROVals(New Integer() {result(2)(1), result(3)(1)})
            If _Channels > 1 Then
                MFThermal.ApplyReadROVals(New Integer() {result(4)(1), result(5)(1)})
                MFPeak.ApplyReadROVals(New Integer() {result(6)(1), result(7)(1)})
            End If
            If _Channels > 2 Then
                HFThermal.ApplyReadROVals(New Integer() {result(8)(1), result(9)(1)})
                HFPeak.ApplyReadROVals(New Integer() {result(10)(1), result(11)(1)})
            End If

            LimitCheck()
        End If

        _limiterTimer.Enabled = _limitersEnabled
    End Sub

#End Region

#Region "Check States"
    ''' <summary>
    ''' Region 2 means hard limiting and region 1 soft, taking the worse of the peak and thermal
    ''' limiters. Hard is tested first, so it wins over soft.
    ''' </summary>
    Private Sub LimitCheck()

        ' Check Low Frequency Limiting
        If ((LFPeak.Region = 2) Or (LFThermal.Region = 2)) Then
            If _LFLimiterState <> IAmp.LimiterState.HardLimiting Then
                _LFLimiterState = IAmp.LimiterState.HardLimiting
                RaiseEvent LFHardLimit()
            End If
        ElseIf ((LFPeak.Region = 1) Or (LFThermal.Region = 1)) Then
            If _LFLimiterState <> IAmp.LimiterState.SoftLimiting Then
            End If
        Else
            ' Returning to OK also clears the speaker overload state, and LimitOK fires only
            ' on the change.
            If _LFLimiterState <> IAmp.LimiterState.OK Then
                _LFLimiterState = IAmp.LimiterState.OK
                _LFSpeakerState = IAmp.SpeakerState.OK
                RaiseEvent LFLimitOK()
            End If
        End If

        ' Overload fires on every check while the band is not OK and thermal reduction is at
        ' or above -3 or peak reduction at or above -6. It is not limited to state changes.
        If _LFLimiterState <> IAmp.LimiterState.OK AndAlso (LFThermal.Reduction >= -3 Or LFPeak.Reduction >= -6) Then
            _LFSpeakerState = IAmp.SpeakerState.Overload
            RaiseEvent LFOverload()
        End If


        ' Check Mid Frequency Limiting
        If _Channels > 1 Then
            If ((MFPeak.Region = 2) Or (MFThermal.Region = 2)) Then
                If _MFLimiterState <> IAmp.LimiterState.HardLimiting Then
                    _MFLimiterState = IAmp.LimiterState.HardLimiting
                    RaiseEvent MFHardLimit()
                End If
            ElseIf ((MFPeak.Region = 1) Or (MFThermal.Region = 1)) Then
                If _MFLimiterState <> IAmp.LimiterState.SoftLimiting Then
                End If
            Else
                If _MFLimiterState <> IAmp.LimiterState.OK Then
                    _MFLimiterState = IAmp.LimiterState.OK
                    _MFSpeakerState = IAmp.SpeakerState.OK
                    RaiseEvent MFLimitOK()
                End If
            End If

            If _MFLimiterState <> IAmp.LimiterState.OK AndAlso (MFThermal.Reduction >= -3 Or MFPeak.Reduction >= -6) Then
                _MFSpeakerState = IAmp.SpeakerState.Overload
                RaiseEvent MFOverload()
            End If
        End If

        ' Check High Frequency Limiting
        If _Channels > 2 Then
            If ((HFPeak.Region = 2) Or (HFThermal.Region = 2)) Then
                If _HFLimiterState <> IAmp.LimiterState.HardLimiting Then
                    _HFLimiterState = IAmp.LimiterState.HardLimiting
                    RaiseEvent HFHardLimit()
                End If
            ElseIf ((HFPeak.Region = 1) Or (HFThermal.Region = 1)) Then
                If _HFLimiterState <> IAmp.LimiterState.SoftLimiting Then
                End If
            Else
                If _HFLimiterState <> IAmp.LimiterState.OK Then
                    _HFLimiterState = IAmp.LimiterState.OK
                    _HFSpeakerState = IAmp.SpeakerState.OK
                    RaiseEvent HFLimitOK()
                End If
            End If

            If _HFLimiterState <> IAmp.LimiterState.OK AndAlso (HFThermal.Reduction >= -3 Or HFPeak.Reduction >= -6) Then
                _HFSpeakerState = IAmp.SpeakerState.Overload
                RaiseEvent HFOverload()
            End If
        End If

        ' Raised on every check, whether or not any state changed.
        RaiseEvent LimiterDataReady()
    End Sub

    ''' <summary>
    ''' Skipped for Iconyx, whose voltage meters are never read. Only runs while Alive and not
    ''' Killed.
    ''' </summary>
    Protected Sub CheckFail()
        If TypeOf Me Is IIconyx Then Exit Sub

        For i As Integer = 0 To _Channels - 1
            If Alive = True And Killed = False Then
                Dim amIRMS As Integer = _OutputMeters.RMSValues(i)
                Dim VoltRMS As Integer = _VoltMeters.RMSValues(i)
                ' Output at or below -25 leaves the fail count and state unchanged, so quiet
                ' passages neither count nor clear a failure.
                If amIRMS > -25 Then
                    ' Output present with voltage above -35 counts as healthy: it resets the
                    ' count and clears a failure with one OK event.
                    If VoltRMS > -35 Then
                        _FailCount(i) = 0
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
                    ElseIf _Mutes(i) = False Then
                        Select Case i
                            Case 0
                                If Not _LFAmpFail Then
                                    ' An unmuted channel with output above -25 but voltage at
                                    ' or below -35 counts one strike. The fail event fires
                                    ' once, on the 31st strike since the last healthy reading,
                                    ' and counting stops after that.
                                    _FailCount(0) = CDec(_FailCount(0)) + 1
                                    If CDec(_FailCount(0)) > 30 Then
                                        _LFAmpFail = True
                                        RaiseEvent LFAmpFail()
                                    End If
                                End If
                            Case 1
                                If Not _MFAmpFail Then
                                    _FailCount(1) = CDec(_FailCount(1)) + 1
                                    If CDec(_FailCount(1)) > 30 Then
                                        _MFAmpFail = True
                                        RaiseEvent MFAmpFail()
                                    End If
                                End If
                            Case 2
                                If Not _HFAmpFail Then
                                    _FailCount(2) = CDec(_FailCount(2)) + 1
                                    If CDec(_FailCount(2)) > 30 Then
                                        _HFAmpFail = True
                                        RaiseEvent HFAmpFail()
                                    End If
                                End If
                        End Select

                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' A driver counts as blown when the amplifier drives voltage but the current stays below
    ''' the closed-coil threshold. Readings at or below _MinVDB, or on a muted channel, change
    ''' nothing.
    ''' </summary>
    Protected Sub CheckBlownActive()
        For i As Integer = 0 To _Channels - 1
            Dim VoltRMS As Integer = VoltMeters.RMSValues(i)
            Dim AmpIRMS As Integer = CurrentMeters.RMSValues(i)

            Dim CoilI As Integer = CType(_closedCoilI(i), Integer)

            If VoltRMS > _MinVDB(i) And MutesOn(i) = False Then
                If AmpIRMS < CoilI Then
                    Select Case i
                        Case 0
                            If _LFBlown = False Then
                                _BlownCount(0) = CDec(_BlownCount(0)) + 1
                                ' Equality is enough, because the blown flag stops further
                                ' increments once _MaxBlown is reached, so the event fires
                                ' once.
                                If _BlownCount(0) = _MaxBlown Then
                                    _LFBlown = True
                                    RaiseEvent LFDriverBlown()
                                End If
                            End If
                        Case 1
                            If _MFBlown = False Then
                                _BlownCount(1) = CDec(_BlownCount(1)) + 1
                                If _BlownCount(1) = _MaxBlown Then
                                    _MFBlown = True
                                    RaiseEvent MFDriverBlown()
                                End If
                            End If
                        Case 2
                            If _HFBlown = False Then
                                _BlownCount(2) = CDec(_BlownCount(2)) + 1
                                If _BlownCount(2) = _MaxBlown Then
                                    _HFBlown = True
                                    RaiseEvent HFDriverBlown()
                                End If
                            End If
                    End Select
                Else
                    Select Case i
                        Case 0
                            ' One reading at or above the coil threshold resets the count and
                            ' clears a blown driver.
                            _BlownCount(0) = 0
                            If _LFBlown = True Then
                                _LFBlown = False
                                RaiseEvent LFDriverOK()
                            End If
                        Case 1
                            _BlownCount(1) = 0
                            If _MFBlown = True Then
                                _MFBlown = False
                                RaiseEvent MFDriverOK()
                            End If
                        Case 2
                            _BlownCount(2) = 0
                            If _HFBlown = True Then
                                _HFBlown = False
                                RaiseEvent HFDriverOK()
                            End If
                    End Select
                End If
            End If
        Next
    End Sub

#End Region

End Class

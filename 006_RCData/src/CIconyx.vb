' Maps the unit's DSP blocks onto device parameter offsets and synchronises the whole unit in
' either direction. Two layout methods, a digital one and a legacy one, fill the same shared
' prefix fields and block offset strings, so whichever ran last decides what later reads and
' writes address. pullAllValues loads device settings into the blocks. pushAllValues writes the
' user-facing blocks and reads the rest back. Both raise sync start and end events and keep
' Steering True until just before the final hardware status fetch.
Imports System.Text.RegularExpressions

Partial Public Class CIconyx
    Inherits CAmp
    Protected Sub setAllDigitalOffsets()
        ' _Prefix and _PrefixRO differ in only one component of the dotted path; every offset
        ' below is kept as a decimal string, not a number.
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.26.7.38.38.34.1.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.26.7.38.38.34.1.4.1.2."

        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"

        _PresenceA1.OffsetPresence = "45"
        _PresenceA2.OffsetPresence = "16"

        _PresenceAES1.OffsetPresence = "43"
        _PresenceAES2.OffsetPresence = "44"

        ' Regex.Split on a single space turns "41 42" into the two-element array {"41","42"}, one
        ' entry per channel, while a single number such as "71" gives a one-element array.
        _MainInputSelect.OffsetOuts = Regex.Split("41 42", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("93 94", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("71", " ")

        _InputMeters.OffsetsRMS = Regex.Split("25 29", " ")
        _InputMeters.OffsetsPeak = Regex.Split("26 30", " ")
        _OutputMeters.OffsetsRMS = Regex.Split("84", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("85", " ")

        _SineTone.OffsetFrequency = "6"
        _SineTone.OffsetGain = "7"
        _PinkTone.OffsetGain = "4"

        'GNN
        _Ducker.OffsetActive = "12"
        _Ducker.OffsetAttack = "75"
        _Ducker.OffsetBypass = "77"
        _Ducker.OffsetHold = "46"
        _Ducker.OffsetRelease = "76"
        _Ducker.OffsetThresh = "45"

        _NoiseGate.OffsetBypass = "56"
        _NoiseGate.OffsetDepth = "55"
        _NoiseGate.OffsetHold = "54"
        _NoiseGate.OffsetOpen = "15"
        _NoiseGate.OffsetThreshold = "53"

        _UserHighPass.SetOffsets("121")
        _UserLowPass.SetOffsets("133")
        _UserCompressor.SetOffsets("144", "49")
        _UserGain.OffsetGain = "151"
        _UserDelay.OffsetDelay = "155"

        _UserHighShelf.OffsetFrequency = "162"
        _UserHighShelf.OffsetGain = "163"
        _UserLowShelf.OffsetFrequency = "158"
        _UserLowShelf.OffsetGain = "159"

        ' User equalizer bands take six consecutive numbers each: bandwidth, frequency, gain, then
        ' three skipped. Band 0 gets 166/167/168, band 1 starts at 172, and band 7 is 208/209/210.
        Dim tempi As Integer = 166
        For i = 0 To 7
            _UserEqualizer(i).OffsetBandwidth = CStr(tempi)
            tempi += 1
            _UserEqualizer(i).OffsetFrequency = CStr(tempi)
            tempi += 1
            _UserEqualizer(i).OffsetGain = CStr(tempi)
            tempi += 4
        Next

        _CNOutput1Gain.OffsetGain = "97"
        _CNOutput2Gain.OffsetGain = "98"

        _BypassFilterSelect.OffsetOuts = Regex.Split("214", " ")
        _PostBypassGain.OffsetGain = "216"

        _DelayLoopSelect.OffsetOuts = Regex.Split("241", " ")
        ' All-pass filters take four numbers each, A then B: filter 0 is 219/220, filter 1 is
        ' 223/224, and filter 4 is 235/236.
        tempi = 219
        For i = 0 To 4
            _AllPassFilters(i).OffsetA = CStr(tempi)
            tempi += 1
            _AllPassFilters(i).OffsetB = CStr(tempi)
            tempi += 3
        Next

        _LFDelay.OffsetDelay = "295"
        _AllPassSelect.OffsetOuts = Regex.Split("239", " ")
        _LFHighPass.SetOffsets("245")
        _LFLowPass.SetOffsets("257")

        ' Uses the same six-number stride as the user equalizer over four bands, from 267/268/269
        ' up to band 3 at 285/286/287.
        tempi = 267
        For i = 0 To 3
            _LFEqualizer(i).OffsetBandwidth = CStr(tempi)
            tempi += 1
            _LFEqualizer(i).OffsetFrequency = CStr(tempi)
            tempi += 1
            _LFEqualizer(i).OffsetGain = CStr(tempi)
            tempi += 4
        Next

        _LFGain.OffsetGain = "292"

        _AnalogOverrideMixer.OffsetIns = Regex.Split("68 69", " ")
        _DuckerMixer.OffsetIns = Regex.Split("86 87", " ")

        ' Volt and current meters get "0 0", two entries that are both 0, in this layout and the
        ' legacy one alike.
        _VoltMeters.OffsetsRMS = Regex.Split("0 0", " ")
        _VoltMeters.OffsetsPeak = Regex.Split("0 0", " ")

        _CurrentMeters.OffsetsRMS = Regex.Split("0 0", " ")
        _CurrentMeters.OffsetsPeak = Regex.Split("0 0", " ")

        _LFPeak.SetOffsets("313", "82")
        _LFThermal.SetOffsets("305", "79")
        _LFExcursion.OffsetBandwidth = "298"
        _LFExcursion.OffsetFrequency = "299"
        _LFExcursion.OffsetGain = "300"

    End Sub
    Private Sub setLegacyOffsets()
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.19.9.54.38.6.3.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.19.9.54.38.6.3.4.1.2."

        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"

        _PresenceA1.OffsetPresence = "15"
        _PresenceA2.OffsetPresence = "5"

        _MainInputSelect.OffsetOuts = Regex.Split("41 42", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("81 82", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("65", " ")

        _InputMeters.OffsetsRMS = Regex.Split("21 25", " ")
        _InputMeters.OffsetsPeak = Regex.Split("22 26", " ")
        _OutputMeters.OffsetsRMS = Regex.Split("77", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("78", " ")

        _SineTone.OffsetFrequency = "3"
        _SineTone.OffsetGain = "4"
        _PinkTone.OffsetGain = "1"

        ' OffsetActive is assigned after SetAllRWOffsets, so 19 replaces whatever that call may
        ' have put there.
        _Ducker.SetAllRWOffsets("66")
        _Ducker.OffsetActive = "19"

        _NoiseGate.OffsetBypass = "48"
        _NoiseGate.OffsetDepth = "47"
        _NoiseGate.OffsetHold = "46"
        _NoiseGate.OffsetOpen = "13"
        _NoiseGate.OffsetThreshold = "45"

        _UserHighPass.SetOffsets("100")
        _UserLowPass.SetOffsets("112")
        _UserCompressor.SetOffsets("123", "43")
        _UserGain.OffsetGain = "130"
        _UserDelay.OffsetDelay = "134"

        _UserHighShelf.OffsetFrequency = "141"
        _UserHighShelf.OffsetGain = "142"
        _UserLowShelf.OffsetFrequency = "137"
        _UserLowShelf.OffsetGain = "138"

        ' Equalizer stride of six starting at 145: band 0 is 145/146/147 and band 7 is
        ' 187/188/189.
        Dim tempi As Integer = 145
        For i = 0 To 7
            _UserEqualizer(i).OffsetBandwidth = CStr(tempi)
            tempi += 1
            _UserEqualizer(i).OffsetFrequency = CStr(tempi)
            tempi += 1
            _UserEqualizer(i).OffsetGain = CStr(tempi)
            tempi += 4
        Next

        _CNOutput1Gain.OffsetGain = "85"
        _CNOutput2Gain.OffsetGain = "86"

        _BypassFilterSelect.OffsetOuts = Regex.Split("193", " ")
        _PostBypassGain.OffsetGain = "195"

        _DelayLoopSelect.OffsetOuts = Regex.Split("220", " ")
        ' All-pass stride of four starting at 198: filter 0 is 198/199 and filter 4 is 214/215.
        tempi = 198
        For i = 0 To 4
            _AllPassFilters(i).OffsetA = CStr(tempi)
            tempi += 1
            _AllPassFilters(i).OffsetB = CStr(tempi)
            tempi += 3
        Next

        _LFDelay.OffsetDelay = "274"
        _AllPassSelect.OffsetOuts = Regex.Split("218", " ")
        _LFHighPass.SetOffsets("224")
        _LFLowPass.SetOffsets("236")

        ' LF bands starting at 246 with a six-number stride: band 3 is 264/265/266.
        tempi = 246
        For i = 0 To 3
            _LFEqualizer(i).OffsetBandwidth = CStr(tempi)
            tempi += 1
            _LFEqualizer(i).OffsetFrequency = CStr(tempi)
            tempi += 1
            _LFEqualizer(i).OffsetGain = CStr(tempi)
            tempi += 4
        Next

        _LFGain.OffsetGain = "271"

        _AnalogOverrideMixer.OffsetIns = Regex.Split("62 63", " ")
        _DuckerMixer.OffsetIns = Regex.Split("74 75", " ")

        _VoltMeters.OffsetsRMS = Regex.Split("0 0", " ")
        _VoltMeters.OffsetsPeak = Regex.Split("0 0", " ")

        _CurrentMeters.OffsetsRMS = Regex.Split("0 0", " ")
        _CurrentMeters.OffsetsPeak = Regex.Split("0 0", " ")

        _LFPeak.SetOffsets("292", "75")
        _LFThermal.SetOffsets("284", "72")
        _LFExcursion.OffsetBandwidth = "277"
        _LFExcursion.OffsetFrequency = "278"
        _LFExcursion.OffsetGain = "279"

    End Sub
    ''' <summary>
    ''' Setup writes (persistence, serial format and baud rate, DSP on) run first, then identity
    ''' reads. The preset metadata step comes after them because it branches on AmpModel and
    ''' Drivers. The block reads follow.
    ''' </summary>
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
        RaiseSyncStart()

        Steering = True

        EnforcePersistenceOn()
        EnforceSerialFormat()
        EnforceSerialBaudRate(_iconyxBaudRate)
        EnforceDSPOn()

        ReadModel()
        ReadName()
        ReadLocation()
        ReadLatencySRate()
        FindSlaves()
        FetchMicroVersionAssemblyRev()
        ' state is an Object tested as a Boolean. The default Nothing converts to False, so the
        ' else branch refreshes raw metadata instead of fetching it.
        If state Then
            Dim modOutSel As New List(Of Byte)
            ' Selector bytes depend on model and driver count. ICL models with 8, 16 or 24 drivers
            ' get {0,1,2,3}, {10,11,12,13} or {30}, any other ICL driver count leaves the list
            ' empty, and non-ICL models use {0}.
            If AmpModel.Contains("ICL") Then
                Select Case Drivers
                    Case 8
                        modOutSel.AddRange(New Byte() {0, 1, 2, 3})
                    Case 16
                        modOutSel.AddRange(New Byte() {10, 11, 12, 13})
                    Case 24
                        modOutSel.Add(30)
                    Case Else
                End Select
            Else
                modOutSel.Add(0)
            End If
            ' Fetched metadata goes to the front of _presetsRawMetadata, ahead of any entries
            ' already there, before the parsed metadata is refreshed.
            _presetsRawMetadata.InsertRange(0, FetchPresetMetaData(modOutSel).ToArray)
            RefreshPresetsMetadata()
        Else
            RefreshPresetsRawMetaData(False)
        End If
        BuildDIPOrder()
        SendFetchSerialNumber()

        ' Only 48000 and 96000 send a sample-rate command; any other value sends nothing.
        If _SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf _SampleRate = 96000 Then
            SendSampleRate96k()
        End If

        RxBundles.ReadAllValues()
        TxBundles.ReadAllValues()
        ' The DirectCast throws InvalidCastException if TxBundles is not a CTxBundles.
        DirectCast(TxBundles, CTxBundles).GetAllSubCounts()
        SendFetchPassword()

        _MainInputSelect.ReadAllValues()
        _CNOutputSelect.ReadAllValues()
        _AudioTestSelect.ReadAllValues()

        _SineTone.ReadAllValues()
        _PinkTone.ReadAllValues()

        _Ducker.ReadAllValues()
        _NoiseGate.ReadAllValues()
        EnforceNoiseGateNotBypassed()

        _InputMeters.ReadAllValues()
        _InputMeters.EnforceMeterBallistics()

        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()

        _UserHighPass.ReadAllValues()
        _UserLowPass.ReadAllValues()
        _UserCompressor.ReadAllValues()

        ' Status for the first MAC address is fetched under the comm lock. Byte 17's top bit gives
        ' polarity: (b And 128) >> 7 is 1 when b is 128 or more, otherwise 0.
        Dim statusData = WithCommLock(Function() _CommController.IconyxComm.FetchHardwareStatus(MACAddress(0), 0))
        If statusData.Length > 0 Then _UserGain.PolarityInverted = (statusData(17) And 128) >> 7
        If statusData.Length > 0 Then
            ' The gain byte counts half-dB steps around 200: 200 gives 0, 220 gives 10 and 180
            ' gives -10. Byte 2 gives -99, which is snapped to -100, the same value byte 0 gives.
            Dim tempGain As Double = 0.5 * (statusData(3) - 200)
            If tempGain = -99 Then tempGain = -100
            _UserGain.Value = tempGain
        End If
        _UserDelay.ReadAllValues()
        _UserHighShelf.ReadAllValues()
        ' The second = is a comparison, so the shelf is marked bypassed exactly when its gain
        ' reads back as 0. The low shelf and each equalizer band below follow the same rule.
        _UserHighShelf.Bypass = _UserHighShelf.Gain = 0
        _UserLowShelf.ReadAllValues()
        UserLowShelf.Bypass = _UserLowShelf.Gain = 0

        For i = 0 To 7
            _UserEqualizer(i).ReadAllValues()
            _UserEqualizer(i).Bypass = _UserEqualizer(i).Gain = 0
        Next

        _CNOutput1Gain.ReadAllValues()
        _CNOutput2Gain.ReadAllValues()

        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()

        _DelayLoopSelect.ReadAllValues()
        For i = 0 To 4
            _AllPassFilters(i).ReadAllValues()
        Next

        _AllPassSelect.ReadAllValues()
        _LFHighPass.ReadAllValues()
        _LFLowPass.ReadAllValues()

        For i = 0 To 3
            _LFEqualizer(i).ReadAllValues()
        Next

        _LFGain.ReadAllValues()
        _LFDelay.ReadAllValues()

        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()

        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        SendDACvolReq()

        ' Steering is cleared before the final status fetch and the sync-end event.
        Steering = False
        FetchHardwareStatus()
        RaiseSyncEnd()
    End Sub
    ''' <summary>
    ''' Registers the first MAC address with the comm controller before any exchange. It reads the
    ''' model, then writes name and location. It enforces the pull-side setup values plus the noise
    ''' gate not being bypassed, then reads identity data.
    ''' </summary>
    Public Overrides Sub pushAllValues(Optional ByVal state As Object = Nothing)
        RaiseSyncStart()
        Steering = True
        _CommController.IconyxComm.AddDevice(MACAddress(0))

        ReadModel()
        WriteName()
        WriteLocation()

        EnforcePersistenceOn()
        EnforceSerialFormat()
        EnforceSerialBaudRate(_iconyxBaudRate)
        EnforceDSPOn()
        EnforceNoiseGateNotBypassed()

        ReadLatencySRate()

        SendFetchSerialNumber()
        SendFetchPassword()
        FetchMicroVersionAssemblyRev()

        ' Expected columns are Drivers / 8, a floating-point division. With 24 drivers, 3 columns
        ' are expected, so detecting 2 shows a warning, but the push still continues.
        Dim columns = TotalColumns()
        If columns < (Drivers / 8) Then
            MsgBox("Array """ & Name & """ (" & MACAddress(0) & ") was saved in the project with " &
                   (Drivers / 8).ToString() & " columns but only " & columns.ToString() &
                   " was/were detected. You may experience communication errors.")
        End If

        ' Same selector choice and metadata step as in pullAllValues.
        If state Then
            Dim modOutSel As New List(Of Byte)
            If AmpModel.Contains("ICL") Then
                Select Case Drivers
                    Case 8
                        modOutSel.AddRange(New Byte() {0, 1, 2, 3})
                    Case 16
                        modOutSel.AddRange(New Byte() {10, 11, 12, 13})
                    Case 24
                        modOutSel.Add(30)
                    Case Else
                End Select
            Else
                modOutSel.Add(0)
            End If
            _presetsRawMetadata.InsertRange(0, FetchPresetMetaData(modOutSel).ToArray)
            RefreshPresetsMetadata()
        Else
            RefreshPresetsRawMetaData(False)
        End If

        ' Clears the LED flag locally and sends the off command to the device.
        LEDOn = False
        SendLEDOff()

        SendStateReq()
        SendFetchRelay()
        SendBootLoaderFetchVersion()
        SendFetchAlarmStatus()
        SendDACvolReq()

        If _SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf _SampleRate = 96000 Then
            SendSampleRate96k()
        End If

        ' Compares the first 128 bytes of the unit's stored hardware data and extra data with the
        ' copies loaded from file, stopping at the first difference.
        Dim storedEWData() As Byte = HardwareData(0)
        Dim storedExtraData() As Byte = HardwareExtraData(0)

        Dim check As Boolean = True

        For i = 0 To 127
            If storedEWData(i) <> _hwDataFromFile(i) Then
                check = False
                Exit For
            End If
            If storedExtraData(i) <> _hwExtraFromFile(i) Then
                check = False
                Exit For
            End If
        Next

        ' A mismatch raises SteeringMismatch with the file copies, unless the stored hardware data
        ' is entirely 255 or entirely 0. The extra data's contents play no part in that exemption.
        If Not check Then
            If Not (storedEWData.All(Function(value As Byte) value = 255) Or storedEWData.All(
                    Function(value As Byte) value = 0)) Then RaiseEvent SteeringMismatch(_hwDataFromFile, _hwExtraFromFile)
        End If

        ' Only the input selects, test tones and user processing blocks are written; the meters
        ' and later blocks are read back from the unit instead.
        _MainInputSelect.WriteAllValues()
        _CNOutputSelect.WriteAllValues()
        _AudioTestSelect.WriteAllValues()

        _SineTone.WriteAllValues()
        _PinkTone.WriteAllValues()

        _UserHighPass.WriteAllValues()
        _UserLowPass.WriteAllValues()
        _UserCompressor.WriteAllValues()
        _UserGain.WriteAllValues()
        _UserDelay.WriteAllValues()

        _UserHighShelf.WriteAllValues()
        _UserLowShelf.WriteAllValues()

        For i = 0 To 7
            _UserEqualizer(i).WriteAllValues()
        Next

        _InputMeters.ReadAllValues()
        _InputMeters.EnforceMeterBallistics()

        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()

        _VoltMeters.ReadAllValues()
        _VoltMeters.EnforceMeterBallistics()

        _CurrentMeters.ReadAllValues()
        _CurrentMeters.EnforceMeterBallistics()

        _CNOutput1Gain.ReadAllValues()
        _CNOutput2Gain.ReadAllValues()

        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()

        _DelayLoopSelect.ReadAllValues()
        For i = 0 To 4
            _AllPassFilters(i).ReadAllValues()
        Next

        _AllPassSelect.ReadAllValues()
        _LFHighPass.ReadAllValues()
        _LFLowPass.ReadAllValues()

        For i = 0 To 3
            _LFEqualizer(i).ReadAllValues()
        Next

        _LFGain.ReadAllValues()
        _LFDelay.ReadAllValues()

        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()

        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        ' Each bundle set is configured before its IO assignments are pushed, receive side before
        ' transmit.
        _RxBundles.SetAllBundles()
        _RxBundles.PushIOAssignments()
        _TxBundles.SetAllBundles()
        _TxBundles.PushIOAssignments()

        Steering = False
        FetchHardwareStatus()
        RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' Runs fetch between WaitOne and Release and returns its result. Release sits in Finally, so
    ''' the lock is freed even when fetch throws, which keeps later callers from blocking.
    ''' </summary>
    Private Function WithCommLock(Of T)(ByVal fetch As Func(Of T)) As T
        WaitOne()
        Try
            Return fetch()
        Finally
            Release()
        End Try
    End Function

End Class

' Models one amplifier unit as a CAmp. It builds the unit's whole DSP chain as component objects:
' input routing, test tones, ducker and gate, a user filter stage, the bypass and all-pass stage,
' LF/MF/HF channel processing and protection, and meters and mixers. It then gives each component
' its offset strings. standardSetup creates the components and calls setOffsets last, because the
' offsets are written into the objects it has just made. pullAllValues and pushAllValues walk the
' same components in roughly signal order, each between a sync-start and a sync-end event.
' CalcMaxDelay sets _MaxDelayForChipChannel, and SetDelays uses it to split TotalDelay between the
' delay chip and the user delay.
Imports Beamware2Library.BwMath

Public Class CPMxv105
    Inherits RCData.CAmp

#Region "Constructor and Destructor"

    ''' <summary>
    ''' Builds an offline object with an empty MAC and no controller, and reads nothing from a
    ''' device. The empty MAC later makes CalcMaxDelay fall back to the sample-rate-based chip limit
    ''' instead of 0.
    ''' </summary>
    Public Sub New()
        MACAddress(0) = ""
        _MaxDelayForChipChannel = 0
        standardSetup()
    End Sub

    ''' <summary>
    ''' Creates an amp object
    ''' </summary>
    ''' <param name="NewMAC">MAC address of the amp</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        ' The controller is stored before anything else because ReadName, ReadLocation and
        ' ReadModel run last. They replace the defaults that standardSetup writes ("QX Speaker",
        ' an empty location, "Unknown").
        _CommController = NewCommController
        MACAddress(0) = NewMAC
        amIAlive = True
        wasIKilled = False
        standardSetup()
        ReadName()
        ReadLocation()
        ReadModel()
    End Sub

    ''' <summary>
    ''' Sets the default identity strings, fills the enabled table and creates every processing
    ''' component with Me as owner, then finishes with setOffsets. An override must create all
    ''' components before setOffsets runs, or the offset assignments hit Nothing.
    ''' </summary>
    Protected Overridable Sub standardSetup()
        _Name = "QX Speaker"
        _Location = ""
        _UnitModel = "Unknown"
        _AmpModel = "PM"
        _SpeakerModel = "Unknown"
        'Add the defaults to the enabled table
        _EnabledTable.Add("Input", True)
        _EnabledTable.Add("Ducker", True)
        _EnabledTable.Add("Compressor", True)
        For i As Integer = 1 To 8
            ' EQ keys are 1-based ("EQ1" to "EQ8"), while the _UserEqualizer array they describe
            ' is indexed 0 to 7.
            _EnabledTable.Add("EQ" & i.ToString, True)
        Next
        _EnabledTable.Add("HighPass", True)
        _EnabledTable.Add("LowPass", True)
        _EnabledTable.Add("HighShelf", True)
        _EnabledTable.Add("LowShelf", True)
        ' Member Variable Creation
        'Common to CPM and XOv105
        'Bundles
        _BlockSize = 16
        _RxBundles = New CRxBundles(Me, 2, 2)
        _TxBundles = New CTxBundles(Me, 2, 2)
        'Presence
        _PresenceCN1 = New CPresence(Me)
        _PresenceCN2 = New CPresence(Me)
        _PresenceA1 = New CPresence(Me)
        _PresenceA2 = New CPresence(Me)
        'Routers
        _MainInputSelect = New CRouter(6, 2, Me)
        _CNOutputSelect = New CRouter(8, 2, Me)
        _AudioTestSelect = New CRouter(3, 1, Me)
        'Meters
        _InputMeters = New CMeters(2, Me)
        _OutputMeters = New CMeters(3, Me)
        'INPUT
        'Routable Sources
        _SineTone = New CSineTone(Me)
        _PinkTone = New CPinkTone(Me)
        'Adaptive
        _Ducker = New CDucker(Me)
        _NoiseGate = New CGate(Me)
        'User
        _UserHighPass = New CPass(Me)
        ' Passing False to CPass marks the low-pass objects, and CShelf takes True for the high
        ' shelf and False for the low shelf. The user stage starts at a 100 Hz high-pass and an
        ' 8000 Hz low-pass, both Bessel.
        _UserHighPass.Frequency = 100
        _UserHighPass.Type = "Bessel"
        _UserLowPass = New CPass(Me, False)
        _UserLowPass.Frequency = 8000
        _UserLowPass.Type = "Bessel"
        _UserCompressor = New CCompressor(Me)
        _UserGain = New CGain(Me)
        _UserGain.UserLevel = True
        _UserDelay = New CDelay(18, Me)
        _UserHighShelf = New CShelf(Me, True)
        _UserHighShelf.Frequency = 8000
        _UserLowShelf = New CShelf(Me, False)
        _UserLowShelf.Frequency = 100
        ' The eight user EQ bands default to centres from 63 Hz up to 10000 Hz. Band i matches
        ' enabled key EQ(i+1) and XML element userequalizer(i+1).
        For i As Integer = 0 To 7
            _UserEqualizer(i) = New CEqualizer(Me)
        Next
        _UserEqualizer(0).Frequency = 63
        _UserEqualizer(1).Frequency = 125
        _UserEqualizer(2).Frequency = 315
        _UserEqualizer(3).Frequency = 630
        _UserEqualizer(4).Frequency = 1000
        _UserEqualizer(5).Frequency = 2000
        _UserEqualizer(6).Frequency = 5000
        _UserEqualizer(7).Frequency = 10000
        'ALLPASSES
        'Bypass Filters
        ReDim Preserve _AllPassFilters(3)
        For i As Integer = 0 To 3
            _AllPassFilters(i) = New CAllPass(Me)
        Next
        'AllPasses
        _AllPassSelect = New CRouter(5, 1, Me)
        'Bypass Filters
        _BypassFilterSelect = New CRouter(2, 1, Me)
        'Post-Bypass Gain
        _PostBypassGain = New CGain(Me)
        'LF CHANNEL
        _LFHighPass = New CPass(Me)
        _LFLowPass = New CPass(Me, False)
        For i As Integer = 0 To 3
            _LFEqualizer(i) = New CEqualizer(Me)
        Next
        _LFGain = New CGain(Me)
        _LFDelay = New CDelay(2, Me)
        'MF CHANNEL
        _MFHighPass = New CPass(Me)
        _MFLowPass = New CPass(Me, False)
        For i As Integer = 0 To 3
            _MFEqualizer(i) = New CEqualizer(Me)
        Next
        _MFGain = New CGain(Me)
        _MFDelay = New CDelay(1, Me)
        'HF CHANNEL
        _HFHighPass = New CPass(Me)
        For i As Integer = 0 To 3
            _HFEqualizer(i) = New CEqualizer(Me)
        Next
        _HFGain = New CGain(Me)
        _HFDelay = New CDelay(0.5, Me)
        ' OUTPUT
        'Analog Override Mixer
        _AnalogOverrideMixer = New CMixer(2, 1, Me)
        'Ducking Signal Mixer
        _DuckerMixer = New CMixer(2, 1, Me)
        'Monitoring
        _VoltMeters = New CMeters(3, Me)
        _CurrentMeters = New CMeters(3, Me)
        'LFChannel
        _LFPeak = New CCompressor(Me)
        _LFThermal = New CCompressor(Me)
        _LFExcursion = New CEqualizer(Me)
        _LFFeedbackGainV = New CGain(Me)
        _LFFeedbackGainI = New CGain(Me)
        'MFChannel
        _MFPeak = New CCompressor(Me)
        _MFThermal = New CCompressor(Me)
        _MFExcursion = New CEqualizer(Me)
        _MFFeedbackGainV = New CGain(Me)
        _MFFeedbackGainI = New CGain(Me)
        'HFChannel
        _HFPeak = New CCompressor(Me)
        _HFThermal = New CCompressor(Me)
        _HFExcursion = New CEqualizer(Me)
        _HFFeedbackGainV = New CGain(Me)
        _HFFeedbackGainI = New CGain(Me)

        ' The per-unit state is reset here, and setOffsets is called only after the last component
        ' exists.
        _Temp = 0
        _FormLocated = False
        setOffsets()
    End Sub

#End Region

#Region "Methods and Functions"

    ''' <summary>
    ''' Sets all the RW offset strings
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub setOffsets()
        ' All offsets are decimal strings. Multi-channel ones are split on spaces into arrays, one
        ' entry per channel, so the order inside each string is the channel order.
        Dim offset As Integer
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.23.35.43.17.52.4.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.23.35.43.17.52.4.4.1.2."
        'Presence
        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "15"
        _PresenceA2.OffsetPresence = "5"
        'Routers
        _MainInputSelect.OffsetOuts = Split("41 42", " ")
        _CNOutputSelect.OffsetOuts = Split("107 108", " ")
        _AudioTestSelect.OffsetOuts = Split("65", " ")
        'Meters
        _InputMeters.OffsetsRMS = Split("21 25", " ")
        _InputMeters.OffsetsPeak = Split("22 26", " ")
        _OutputMeters.OffsetsRMS = Split("136 140 144", " ")
        _OutputMeters.OffsetsPeak = Split("137 141 145", " ")
        'Signal Generators
        _SineTone.OffsetFrequency = "3"
        _SineTone.OffsetGain = "4"
        _PinkTone.OffsetGain = "1"
        'Ducker
        _Ducker.SetAllRWOffsets("66")
        _Ducker.OffsetActive = "19"
        'Noise Gate
        _NoiseGate.OffsetBypass = "48"
        _NoiseGate.OffsetDepth = "47"
        _NoiseGate.OffsetHold = "46"
        _NoiseGate.OffsetOpen = "13"
        _NoiseGate.OffsetThreshold = "45"
        'User Stage
        _UserHighPass.SetOffsets("126")
        _UserLowPass.SetOffsets("138")
        _UserCompressor.SetOffsets("149", "73")
        _UserGain.OffsetGain = "156"
        _UserDelay.OffsetDelay = "160"
        _UserHighShelf.OffsetFrequency = "167"
        _UserHighShelf.OffsetGain = "168"
        _UserLowShelf.OffsetFrequency = "163"
        _UserLowShelf.OffsetGain = "164"
        ' User EQ offsets advance in steps of 6: bandwidth, frequency and gain take three
        ' consecutive values, then three are skipped. Band 0 gets 171/172/173, band 1 gets
        ' 177/178/179, and band 7 gets 213/214/215.
        offset = 171
        For i As Integer = 0 To 7
            _UserEqualizer(i).OffsetBandwidth = CStr(offset)
            offset += 1
            _UserEqualizer(i).OffsetFrequency = CStr(offset)
            offset += 1
            _UserEqualizer(i).OffsetGain = CStr(offset)
            offset += 4
        Next
        'Bypass Filter
        _BypassFilterSelect.OffsetOuts = Split("219", " ")
        _PostBypassGain.OffsetGain = "221"
        ' All-pass offsets advance in steps of 4, with A and B adjacent: 224/225, 228/229, 232/233
        ' and 236/237.
        offset = 224
        For i As Integer = 0 To 3
            _AllPassFilters(i).OffsetA = CStr(offset)
            offset += 1
            _AllPassFilters(i).OffsetB = CStr(offset)
            offset += 3
        Next
        _AllPassSelect.OffsetOuts = Split("240", " ")
        'LF Filter
        _LFHighPass.SetOffsets("328")
        _LFLowPass.SetOffsets("340")
        ' The LF EQ uses the same step of 6 from 350, so its last band gets 368/369/370.
        offset = 350
        For i As Integer = 0 To 3
            _LFEqualizer(i).OffsetBandwidth = CStr(offset)
            offset += 1
            _LFEqualizer(i).OffsetFrequency = CStr(offset)
            offset += 1
            _LFEqualizer(i).OffsetGain = CStr(offset)
            offset += 4
        Next
        _LFGain.OffsetGain = "375"
        _LFDelay.OffsetDelay = "432"
        'MF Filter
        _MFHighPass.SetOffsets("280")
        _MFLowPass.SetOffsets("292")
        ' The MF EQ starts at 302, so its last band gets 320/321/322.
        offset = 302
        For i As Integer = 0 To 3
            _MFEqualizer(i).OffsetBandwidth = CStr(offset)
            offset += 1
            _MFEqualizer(i).OffsetFrequency = CStr(offset)
            offset += 1
            _MFEqualizer(i).OffsetGain = CStr(offset)
            offset += 4
        Next
        _MFGain.OffsetGain = "376"
        _MFDelay.OffsetDelay = "406"
        'HF Filter
        _HFHighPass.SetOffsets("244")
        offset = 254
        For i As Integer = 0 To 3
            _HFEqualizer(i).OffsetBandwidth = CStr(offset)
            offset += 1
            _HFEqualizer(i).OffsetFrequency = CStr(offset)
            offset += 1
            _HFEqualizer(i).OffsetGain = CStr(offset)
            offset += 4
        Next
        _HFGain.OffsetGain = "377"
        _HFDelay.OffsetDelay = "380"
        'Analog Override Mixer
        _AnalogOverrideMixer.OffsetIns = Split("62 63", " ")
        'Ducking Signal Mixer
        _DuckerMixer.OffsetIns = Split("74 75", " ")
        'Monitoring
        _VoltMeters.OffsetsRMS = Split("35 43 51", " ")
        _VoltMeters.OffsetsPeak = Split("36 44 52", " ")
        _CurrentMeters.OffsetsRMS = Split("39 47 55", " ")
        _CurrentMeters.OffsetsPeak = Split("40 48 56", " ")
        'LF Channel
        _LFPeak.SetOffsets("450", "134")
        _LFThermal.SetOffsets("442", "131")
        _LFExcursion.OffsetBandwidth = "435"
        _LFExcursion.OffsetFrequency = "436"
        _LFExcursion.OffsetGain = "437"
        _LFFeedbackGainV.OffsetGain = "91"
        _LFFeedbackGainI.OffsetGain = "92"
        'MF Channel
        _MFPeak.SetOffsets("424", "126")
        _MFThermal.SetOffsets("416", "123")
        _MFExcursion.OffsetBandwidth = "409"
        _MFExcursion.OffsetFrequency = "410"
        _MFExcursion.OffsetGain = "411"
        _MFFeedbackGainV.OffsetGain = "93"
        _MFFeedbackGainI.OffsetGain = "94"
        'HF Channel
        _HFPeak.SetOffsets("398", "118")
        _HFThermal.SetOffsets("390", "115")
        _HFExcursion.OffsetBandwidth = "383"
        _HFExcursion.OffsetFrequency = "384"
        _HFExcursion.OffsetGain = "385"
        _HFFeedbackGainV.OffsetGain = "95"
        _HFFeedbackGainI.OffsetGain = "96"
    End Sub

    ''' <summary>
    ''' Reads the device state into every component. The persistence, serial, DSP and gate settings
    ''' are enforced along the way rather than read. The state argument is not used here.
    ''' </summary>
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
        RaiseSyncStart()
        EnforcePersistenceOn()
        EnforceSerialFormat()
        EnforceSerialBaudRate(_noniconyxBaudRate)
        EnforceDSPOn()
        SendStateReq()      'Doesn't seem to replay (in VI) or have RO offset (Carbon)
        ReadModel()
        ReadName()
        ReadLocation()
        ' ReadLatencySRate runs before the Wait(500) pauses, and the sample-rate command is then
        ' chosen from _SampleRate. A rate other than 48000 or 96000 sends no sample-rate command.
        ReadLatencySRate()
        Wait(500)
        SendFetchSerialNumber()
        Wait(500)
        If _SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf _SampleRate = 96000 Then
            SendSampleRate96k()
        End If
        _RxBundles.ReadAllValues()
        _TxBundles.ReadAllValues()
        ' Sub counts are fetched only after both bundle sets have been read.
        _TxBundles.GetAllSubCounts()
        SendFetchPassword()                 'Doesn't seem to replay (in VI) or have RO offset (Carbon)
        SendFetchHwRev()                    'Doesn't seem to replay (in VI) or have RO offset (Carbon)
        SendFetchAlarmStatus()
        'Routers
        _MainInputSelect.ReadAllValues()
        _CNOutputSelect.ReadAllValues()
        _AudioTestSelect.ReadAllValues()
        'INPUT
        'Routable Sources
        _SineTone.ReadAllValues()
        _PinkTone.ReadAllValues()
        'Adaptive
        _Ducker.ReadAllValues()
        _NoiseGate.ReadAllValues()
        ' The gate is forced into the not-bypassed state right after its values are read.
        EnforceNoiseGateNotBypassed()
        'Meters
        _InputMeters.ReadAllValues()
        ' Each meter group is read first and then has its ballistics enforced.
        _InputMeters.EnforceMeterBallistics()
        'User process
        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()
        _VoltMeters.ReadAllValues()
        _VoltMeters.EnforceMeterBallistics()
        _CurrentMeters.ReadAllValues()
        _CurrentMeters.EnforceMeterBallistics()
        _UserHighPass.ReadAllValues()
        _UserLowPass.ReadAllValues()
        _UserCompressor.ReadAllValues()
        _UserGain.ReadAllValues()
        _UserDelay.ReadAllValues()
        _UserHighShelf.ReadAllValues()
        ' For the shelves and user EQs, the local Bypass flag comes from the gain just read. A
        ' gain of exactly 0.0 sets Bypass True, and 0.5 sets it False.
        _UserHighShelf.Bypass = _UserHighShelf.Gain.Equals(0#)
        _UserLowShelf.ReadAllValues()
        Me.UserLowShelf.Bypass = _UserLowShelf.Gain.Equals(0#)
        For i As Integer = 0 To 7
            _UserEqualizer(i).ReadAllValues()
            _UserEqualizer(i).Bypass = _UserEqualizer(i).Gain.Equals(0#)
        Next
        'LF and MF channel Filters at this level only have Bypass input, but is not currently implemented because 
        'the UserEQs already have a bypass.
        'bypass filter
        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()
        For i As Integer = 0 To 3
            _AllPassFilters(i).ReadAllValues()
        Next
        _AllPassSelect.ReadAllValues()
        'LF Channel
        _LFHighPass.ReadAllValues()
        _LFLowPass.ReadAllValues()
        For i As Integer = 0 To 3
            _LFEqualizer(i).ReadAllValues()
        Next
        _LFGain.ReadAllValues()
        _LFDelay.ReadAllValues()
        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()
        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()
        'MF Channel
        _MFHighPass.ReadAllValues()
        _MFLowPass.ReadAllValues()
        For i As Integer = 0 To 3
            _MFEqualizer(i).ReadAllValues()
        Next
        _MFGain.ReadAllValues()
        _MFDelay.ReadAllValues()
        _MFPeak.ReadAllValues()
        _MFThermal.ReadAllValues()
        _MFExcursion.ReadAllValues()
        _MFFeedbackGainV.ReadAllValues()
        _MFFeedbackGainI.ReadAllValues()
        'HF Channel
        _HFHighPass.ReadAllValues()
        For i As Integer = 0 To 3
            _HFEqualizer(i).ReadAllValues()
        Next
        _HFGain.ReadAllValues()
        _HFDelay.ReadAllValues()
        _HFPeak.ReadAllValues()
        _HFThermal.ReadAllValues()
        _HFExcursion.ReadAllValues()
        _HFFeedbackGainV.ReadAllValues()
        _HFFeedbackGainI.ReadAllValues()
        'Analog Override Mixer
        _AnalogOverrideMixer.ReadAllValues()
        'Ducking Signal Mixer
        _DuckerMixer.ReadAllValues()
        ' The DAC volume request is the last device request before the sync-end event.
        SendDACvolReq()
        RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' Sends host-side values to the device. The model is read first, then name and location are
    ''' written, and persistence, serial, DSP and the non-bypassed gate are enforced. Only routers,
    ''' test tones and the user stage are written; later stages, meters and mixers are read back.
    ''' The ducker and gate values are not written.
    ''' </summary>
    Public Overrides Sub pushAllValues(Optional ByVal state As Object = Nothing)
        RaiseSyncStart()
        ReadModel()
        WriteName()
        WriteLocation()
        EnforcePersistenceOn()
        EnforceSerialFormat()
        EnforceSerialBaudRate(_noniconyxBaudRate)
        EnforceDSPOn()
        EnforceNoiseGateNotBypassed()
        ReadLatencySRate()
        SendFetchSerialNumber()
        SendFetchPassword()             'Doesn't seem to replay (in VI or carbon)
        ' The LED flag is cleared locally and the matching off command is sent, so both sides
        ' agree.
        LEDOn = False
        SendLEDOff()
        SendStateReq()      'Doesn't seem to replay (in VI) or have RO offset (Carbon)
        SendFetchRelay()                'Doesn't seem to replay (in VI) or have RO offset (Carbon)
        SendBootLoaderFetchVersion()
        SendFetchAlarmStatus()

        SendDACvolReq()
        'Sample rate command is last as needed for latency checking logic.
        If _SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf _SampleRate = 96000 Then
            SendSampleRate96k()
        End If
        'INPUT
        'Routers
        _MainInputSelect.WriteAllValues()
        _CNOutputSelect.WriteAllValues()
        _AudioTestSelect.WriteAllValues()
        'Routable Sources
        _SineTone.WriteAllValues()
        _PinkTone.WriteAllValues()
        'Adaptive
        'NOTE: CARBON HATES THIS LATER IN THE CHAIN WHEN TRYING TO READ OUT LATER VALUES (FOR THE CPM AT LEAST)
        'User
        _UserHighPass.WriteAllValues()
        _UserLowPass.WriteAllValues()
        _UserCompressor.WriteAllValues()
        _UserGain.WriteAllValues()
        _UserDelay.WriteAllValues()
        _UserHighShelf.WriteAllValues()
        _UserLowShelf.WriteAllValues()
        For i As Integer = 0 To 7
            _UserEqualizer(i).WriteAllValues()
        Next
        'Meters
        _InputMeters.ReadAllValues()
        _InputMeters.EnforceMeterBallistics()
        'OUTPUT
        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()
        _VoltMeters.ReadAllValues()
        _VoltMeters.EnforceMeterBallistics()
        _CurrentMeters.ReadAllValues()
        _CurrentMeters.EnforceMeterBallistics()
        'LF Bypass Process
        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()
        For i As Integer = 0 To 3
            _AllPassFilters(i).ReadAllValues()
        Next
        _AllPassSelect.ReadAllValues()
        'LF Channel
        _LFHighPass.ReadAllValues()
        _LFLowPass.ReadAllValues()
        For i As Integer = 0 To 3
            _LFEqualizer(i).ReadAllValues()
        Next
        _LFGain.ReadAllValues()
        _LFDelay.ReadAllValues()
        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()
        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()
        'MF Channel
        _MFHighPass.ReadAllValues()
        _MFLowPass.ReadAllValues()
        For i As Integer = 0 To 3
            _MFEqualizer(i).ReadAllValues()
        Next
        _MFGain.ReadAllValues()
        _MFDelay.ReadAllValues()
        _MFPeak.ReadAllValues()
        _MFThermal.ReadAllValues()
        _MFExcursion.ReadAllValues()
        _MFFeedbackGainV.ReadAllValues()
        _MFFeedbackGainI.ReadAllValues()
        'HF Channel
        _HFHighPass.ReadAllValues()
        For i As Integer = 0 To 3
            _HFEqualizer(i).ReadAllValues()
        Next
        _HFGain.ReadAllValues()
        _HFDelay.ReadAllValues()
        _HFPeak.ReadAllValues()
        _HFThermal.ReadAllValues()
        _HFExcursion.ReadAllValues()
        _HFFeedbackGainV.ReadAllValues()
        _HFFeedbackGainI.ReadAllValues()
        'Analog Override Mixer
        _AnalogOverrideMixer.ReadAllValues()
        'Ducking Signal Mixer
        _DuckerMixer.ReadAllValues()
        'Bundles
        _RxBundles.SetAllBundles()
        _RxBundles.PushIOAssignments()
        _TxBundles.SetAllBundles()
        _TxBundles.PushIOAssignments()
        RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' Writes one Amp element: attributes, identity and position fields, then one wrapper element
    ''' per component around its Write_Stats output. It returns True on success. Any exception
    ''' returns False, and whatever was already written stays in the writer.
    ''' </summary>
    Public Overrides Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
        Try
            outfile.WriteStartElement("Amp")
            ' The Boolean is turned into the attribute string "False" by implicit conversion.
            outfile.WriteAttributeString("isIC", False)
            outfile.WriteAttributeString("model", UnitModel)
            outfile.WriteAttributeString("version", DSPversion)
            outfile.WriteElementString("MAC", MACAddress(0))
            outfile.WriteElementString("name", Name)
            outfile.WriteElementString("location", Location)
            outfile.WriteElementString("locationX", FormLocation.X)
            outfile.WriteElementString("locationY", FormLocation.Y)

            'Input Router
            outfile.WriteStartElement("maininput")
            _MainInputSelect.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("cnoutput")
            _CNOutputSelect.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("sinetest")
            _SineTone.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("pinktest")
            _PinkTone.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("usergain")
            _UserGain.Write_Stats(outfile)
            outfile.WriteEndElement()

            'Output Volume
            outfile.WriteElementString("outvolume", _DACvol)

            'User Delay
            outfile.WriteStartElement("userdelay")
            _UserDelay.Write_Stats(outfile)
            outfile.WriteEndElement()

            'User Filters
            outfile.WriteStartElement("userhighpass")
            _UserHighPass.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("userlowpass")
            _UserLowPass.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("usercompressor")
            _UserCompressor.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("userhighshelf")
            _UserHighShelf.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("userlowshelf")
            _UserLowShelf.Write_Stats(outfile)
            outfile.WriteEndElement()
            For i As Integer = 0 To 7
                ' Element names run from userequalizer1 to userequalizer8, one more than the array
                ' index.
                outfile.WriteStartElement("userequalizer" & (i + 1).ToString)
                _UserEqualizer(i).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next

            'Project Information
            outfile.WriteElementString("samplerate", _SampleRate)
            outfile.WriteElementString("latency", _Latency)

            'Input Bundle
            outfile.WriteStartElement("txInfo")
            _TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()
            'Output Bundle
            outfile.WriteStartElement("rxInfo")
            _RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteElementString("monitor", _isMonitor)

            ' Closes the Amp element that was opened at the top of the Try block.
            outfile.WriteEndElement()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The blown check is handed entirely to CheckBlownActive.
    ''' </summary>
    Protected Overrides Sub CheckBlown()
        CheckBlownActive()
    End Sub

    '''<summary>
    ''' Determines a maximum delay based on the minimum channel on the chip
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub CalcMaxDelay()
        ' Derives _MaxDelayForChipChannel from the last character of the FPGA version string, the
        ' MAC and the sample rate. On the fallback path it also copies the user delay value into
        ' TotalDelay.
        Dim chipChannel As Char
        Dim firstOutChipChannel As Char

        ' Only a non-empty FPGA version string is inspected. Its last character is compared
        ' against the first letter that counts as an output channel.
        If (Not Equals(Me._FPGAversion, Nothing)) And (Not Equals(Me._FPGAversion, "")) Then
            chipChannel = Me._FPGAversion.Chars(Me._FPGAversion.Length - 1)
            firstOutChipChannel = "Z"c
            ' "128" is checked before "1541", so a string containing both uses 'M'. For example, a
            ' last character 'P' is in range with "128", 'B' is in range with "1541", and with
            ' neither only 'Z' qualifies.
            If Me._FPGAversion.Contains("128") Then
                firstOutChipChannel = "M"c
            ElseIf Me._FPGAversion.Contains("1541") Then
                firstOutChipChannel = "A"c
            End If
            If (chipChannel >= firstOutChipChannel) And (chipChannel <= "Z"c) Then
                ' The limit of 170 is scaled by the sample rate: 48000 gives 170/1 = 170 and 96000
                ' gives 170/2 = 85. CType rounds the result to the nearest UShort.
                _MaxDelayForChipChannel = CType(170 / (Me.SampleRate / 48000), UShort)
                Me.UserDelay.ReadAllValues()
                ' This path fetches the chip values and exits without updating TotalDelay.
                Me.SendFetchDelayChipVals()
                Exit Sub
            End If
        End If

        ' If no chip channel matched, a unit with a MAC gets 0, so SetDelays puts all delay into
        ' the user delay. An offline object with an empty MAC gets the sample-rate-based limit.
        If Me.MACAddress(0) <> "" Then
            _MaxDelayForChipChannel = 0
        Else
            _MaxDelayForChipChannel = CType(170 / (Me.SampleRate / 48000), UShort)
        End If

        Me.UserDelay.ReadAllValues()
        ' TotalDelay is taken from the value just read from the user delay.
        Me.TotalDelay = Me.UserDelay.Value
    End Sub

    ''' <summary>
    ''' Splits TotalDelay between the delay chip (whole units) and the user delay (the remainder).
    ''' Both chip channels get the same value, which is sent and then saved.
    ''' </summary>
    Public Overrides Sub SetDelays()
        Dim ChipDelay As UInt16, DSPDelay As UInt16
        Dim remainder As Double
        Dim totalDelay As Double

        totalDelay = Me.TotalDelay

        remainder = 0.0#
        DSPDelay = 0
        ChipDelay = 0

        ' With a limit of 170: a total of 10 goes entirely to the user delay and the chip gets 0.
        ' A total of 50.3 gives remainder 17 + 0.3 = 17.3 and chip 33. A total of 200.5 gives chip
        ' 170 and remainder 30.5.
        If _MaxDelayForChipChannel > 0 Then
            If totalDelay <= 18.0# Then
                remainder = Me.TotalDelay
            Else
                If totalDelay > _MaxDelayForChipChannel Then
                    remainder = (totalDelay - _MaxDelayForChipChannel)
                Else
                    ' Keeping the fractional part in the remainder leaves a whole number for the
                    ' chip. The remainder always lies between 17 and 18 here.
                    remainder = 17.0# + (totalDelay - Math.Floor(totalDelay)) 'number between 17 and 18
                End If
                totalDelay -= remainder
                'Add to Main DSP Delays
                ChipDelay = CType(totalDelay, UShort)
            End If

            ' Left and right chip delays are always equal. They are sent before the save command.
            _DelayChipLeft = ChipDelay
            _DelayChipRight = ChipDelay

            SendDelayChipVals()
            SendSaveDelayChipVals()
        Else
            ' With no chip limit, the whole total goes to the user delay and no chip commands are
            ' sent.
            remainder = Me.TotalDelay
        End If

        ' The user delay receives the remainder in both branches and is then written to the
        ' device.
        _UserDelay.Value = remainder
        _UserDelay.WriteDelay()
    End Sub

    ''' <summary>
    ''' Switches the input between AES/EBU and analog directly when the microcontroller version is
    ''' 2.0 or higher, and returns True. Otherwise it falls back to the base class.
    ''' </summary>
    Public Overrides Function SwitchAESEBU(ByVal AESEBUOn As Boolean) As Boolean
        If Me.MicroCversion <> "" Then
            Try
                ' Characters 2 to 5 of the version string are parsed, so "2.10" in that position
                ' gives 2.1. A string that is too short throws, and the Catch falls through to the
                ' base call.
                Dim microvers As Double = Utils.ParseDouble(Me.MicroCversion.Substring(1, 4))
                If (microvers >= 2.0#) Then
                    ' The restart-ignore flag is set, and AcceptRestarts is queued on a
                    ' thread-pool thread, before the input-mode command is sent.
                    _ignoreRestarts = True
                    System.Threading.ThreadPool.QueueUserWorkItem(AddressOf AcceptRestarts)
                    If (AESEBUOn) Then
                        Me.SendInputModeAESEBU()
                        Return (True)
                    Else
                        Me.SendInputModeAnalog()
                        Return (True)
                    End If
                End If
            Catch
                'just allow the function to perform the normal action (disabling)
            End Try
        End If

        ' This is reached with an empty version string, a version below 2.0 or a parse failure.
        Return (MyBase.SwitchAESEBU(AESEBUOn))

    End Function

#End Region

End Class

Imports PAPollerLib
Imports PACNFirmLib
Imports ICA_Comm
Imports System.Text.RegularExpressions
Imports System.Xml

''' <summary>
''' The PF1-500R amp. standardSetup builds every stage with its defaults, and setOffsets binds each
''' stage to its offset under _Prefix. pullAllValues and pushAllValues then exchange values with the
''' unit.
''' </summary>
Public Class CPF1500v114
    Inherits CAmp
#Region "Events"
    Public Event LFDriverBlown()
    Public Event MFDriverBlown()
    Public Event HFDriverBlown()
    Public Event LFDriverOK()
    Public Event MFDriverOK()
    Public Event HFDriverOK()

#End Region

#Region "Init"
    'For the default speaker
    Public Sub New()
        ' An empty MAC marks the default speaker; CalcMaxDelay gives such a unit the chip-channel
        ' delay limit.
        MACAddress(0) = ""
        _MaxDelayForChipChannel = 0
        standardSetup()
    End Sub

    'Make a passive amp
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        _CommController = NewCommController
        MACAddress(0) = NewMAC
        amIAlive = True
        wasIKilled = False

        ' Setup must finish before ReadName, ReadLocation and ReadModel run, so every stage and
        ' offset exists by then.
        standardSetup()
        ReadName()
        ReadLocation()
        ReadModel()
    End Sub

    'Enabled Table, BSS
    Protected Overridable Sub standardSetup()
        _Name = "Generic Speaker"
        _Location = ""
        _UnitModel = "Unknown"
        _AmpModel = "PF1-500R"
        _SpeakerModel = "Unknown"

        ' Keys are added, not set, so each stage gets one entry. EQ keys run EQ1 to EQ8 while
        ' _UserEqualizer is indexed 0 to 7.
        _EnabledTable.Add("Input", True)
        _EnabledTable.Add("Ducker", True)
        _EnabledTable.Add("Compressor", True)
        For count = 1 To 8
            _EnabledTable.Add("EQ" + count.ToString, True)
        Next
        _EnabledTable.Add("HighPass", True)
        _EnabledTable.Add("LowPass", True)
        _EnabledTable.Add("HighShelf", True)
        _EnabledTable.Add("LowShelf", True)

        'BSS
        'Blocks and Serial Numbers
        _BlockSize = &H10

        'PASS
        _RxBundles = New CRxBundles(Me, 2, 2)
        _TxBundles = New CTxBundles(Me, 2, 2)

        'CNInput Presence
        _PresenceCN1 = New CPresence(Me)

        'ReferenceCN Presence
        _PresenceCN2 = New CPresence(Me)

        'Analog Input Presence
        _PresenceA1 = New CPresence(Me)

        'Analog B Input Presence
        _PresenceA2 = New CPresence(Me)

        'MainInputSelect
        _MainInputSelect = New CRouter(6, 2, Me)

        'CNOutputSelect
        _CNOutputSelect = New CRouter(8, 2, Me)

        'CNOutput1Gain
        _CNOutput1Gain = New CGain(Me)

        'CNOutput2Gain
        _CNOutput2Gain = New CGain(Me)

        'AudioTestSelect
        _AudioTestSelect = New CRouter(3, 1, Me)

        'InputMeters
        _InputMeters = New CMeters(2, Me)

        'OutputMeters
        _OutputMeters = New CMeters(1, Me)

        'SineTone
        _SineTone = New CSineTone(Me)
        'The other TotalGain must be read from the amp.

        'PinkTone
        _PinkTone = New CPinkTone(Me)
        'The other TotalGain must be read from the amp.

        'Ducker
        _Ducker = New CDucker(Me)

        'Noise Gate
        _NoiseGate = New CGate(Me)

        'User High-Pass
        _UserHighPass = New CPass(Me, True, 24)
        _UserHighPass.Frequency = 100
        _UserHighPass.Type = "Bessel"

        'User Low-Pass
        _UserLowPass = New CPass(Me, False, 24)
        _UserLowPass.Frequency = 8000
        _UserLowPass.Type = "Bessel"

        'User Compressor
        _UserCompressor = New CCompressor(Me)

        'User Overall Gain
        _UserGain = New CGain(Me)
        _UserGain.UserLevel = True

        'User Delay
        _UserDelay = New CDelay(18, Me)

        'User High-Shelf
        _UserHighShelf = New CShelf(Me, True)
        _UserHighShelf.Frequency = 8000

        'User Low-Shelf
        _UserLowShelf = New CShelf(Me, False)
        _UserLowShelf.Frequency = 100

        'User Equalizer
        For count = 0 To 7
            _UserEqualizer(count) = New CEqualizer(Me)
        Next count
        _UserEqualizer(0).Frequency = 63
        _UserEqualizer(1).Frequency = 125
        _UserEqualizer(2).Frequency = 315
        _UserEqualizer(3).Frequency = 630
        _UserEqualizer(4).Frequency = 1000
        _UserEqualizer(5).Frequency = 2000
        _UserEqualizer(6).Frequency = 5000
        _UserEqualizer(7).Frequency = 10000

        'All-Pass Filters
        For count = 0 To 4
            _AllPassFilters(count) = New CAllPass(Me)
        Next
        'All-Pass Filter Output Select
        _AllPassSelect = New CRouter(6, 1, Me)
        'Bypass Filter Output Select
        _BypassFilterSelect = New CRouter(2, 1, Me)

        'Post-Bypass Gain
        _PostBypassGain = New CGain(Me)

        'Delay Loop Selector
        _DelayLoopSelect = New CRouter(3, 1, Me)

        'LFHighPass
        _LFHighPass = New CPass(Me, True, 24)

        'LFLowPass
        _LFLowPass = New CPass(Me, False, 24)

        'LFEqualizers
        For count = 0 To 3
            _LFEqualizer(count) = New CEqualizer(Me)
        Next count

        'LFGain
        _LFGain = New CGain(Me)

        'LFDelay
        _LFDelay = New CDelay(2, Me)

        'AnalogOverrideMixer
        _AnalogOverrideMixer = New CMixer(2, 1, Me)

        'DuckerMixer
        _DuckerMixer = New CMixer(2, 1, Me)

        '  Gain Shaping
        'VoltMeters
        _VoltMeters = New CMeters(1, Me)

        'CurrentMeters
        _CurrentMeters = New CMeters(1, Me)

        'Low-Frequency
        'Peak Limiter
        _LFPeak = New CCompressor(Me)

        'Thermal Limiter
        _LFThermal = New CCompressor(Me)

        'Excursion Limiter
        _LFExcursion = New CEqualizer(Me)

        'LFFeedbackGainV
        'Unused
        _LFFeedbackGainV = New CGain(Me)

        'LFFeedbackGainI
        _LFFeedbackGainI = New CGain(Me)

        'Mid-Frequency
        'Peak Limiter
        _MFPeak = New CCompressor(Me)

        'Thermal Limiter
        _MFThermal = New CCompressor(Me)

        'Excursion Limiter
        _MFExcursion = New CEqualizer(Me)

        'MFFeedbackGainV
        _MFFeedbackGainV = New CGain(Me)

        'MFFeedbackGainI
        _MFFeedbackGainI = New CGain(Me)

        'High-Frequency
        'HFFeedbackGainV
        _HFFeedbackGainV = New CGain(Me)

        'HFFeedbackGainI
        _HFFeedbackGainI = New CGain(Me)

        _Temp = 0
        _FormLocated = False
        ' Must stay last. It assigns offsets on every object created above, and any object not yet
        ' built would still be Nothing here.
        setOffsets()
    End Sub
#End Region

#Region "PAPollerLib Offsets"
    Public Overrides Sub setOffsets()
        '  PollerLib
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.47.56.64.11.50.3.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.47.56.64.11.50.3.4.1.2."

        'CN Input Presence
        _PresenceCN1.OffsetPresence = "4"
        'Reference CN Presence
        _PresenceCN2.OffsetPresence = "3"
        'Analog Input Presence
        _PresenceA1.OffsetPresence = "15"
        'Analog B Input Presence
        _PresenceA2.OffsetPresence = "5"

        '  Appendix A
        '  CN/Analog/Display
        'Input Selector (Main)
        _MainInputSelect.OffsetOuts = Regex.Split("41 42", " ")
        'CN Output Selector
        _CNOutputSelect.OffsetOuts = Regex.Split("161 162", " ")

        '  Gain Shaping
        'AudioTestSelect
        _AudioTestSelect.OffsetOuts = Regex.Split("65", " ")

        'InputMeters
        _InputMeters.OffsetsRMS = Regex.Split("21 25", " ")
        ' Peak offsets pair index for index with the RMS offsets above: 21/22 for the first input,
        ' 25/26 for the second.
        _InputMeters.OffsetsPeak = Regex.Split("22 26", " ")

        'OutputMeters
        _OutputMeters.OffsetsRMS = Regex.Split("116", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("117", " ")

        'SineTone
        ' Audio Test Generator
        'RMSVoltage is the subject of ChangeRMSVoltage; the other TotalGain
        'must be read from the amp.
        _SineTone.OffsetFrequency = "3"
        _SineTone.OffsetGain = "4"

        'PinkTone
        'The other TotalGain must be read from the amp.
        _PinkTone.OffsetGain = "1"

        'Ducker
        'Offsets for Ducker (volume)
        _Ducker.SetAllRWOffsets("66")
        'Offset for Ducker (Active)
        _Ducker.OffsetActive = "19"

        'Noise Gate
        _NoiseGate.OffsetBypass = "48"
        _NoiseGate.OffsetDepth = "47"
        _NoiseGate.OffsetHold = "46"
        _NoiseGate.OffsetOpen = "13"
        _NoiseGate.OffsetThreshold = "45"

        '  Protection Signal Conditioning
        'User High-Pass
        _UserHighPass.SetOffsets("216")

        ' User Low-Pass
        _UserLowPass.SetOffsets("228")

        ' User Compressor
        _UserCompressor.SetOffsets("239", "81")

        'User Overall Gain
        _UserGain.OffsetGain = "246"

        'User Delay
        _UserDelay.OffsetDelay = "250"

        'High Shelf Filter
        _UserHighShelf.OffsetFrequency = "257"
        _UserHighShelf.OffsetGain = "258"
        'Low Shelf Filter
        _UserLowShelf.OffsetFrequency = "253"
        _UserLowShelf.OffsetGain = "254"

        '  User Equalizer
        Dim offset As Integer = 261
        ' Each band takes three consecutive offsets (bandwidth, frequency, gain), and the next
        ' band starts six higher. Band 1 uses 261, 262 and 263, band 2 starts at 267, and band 8
        ' ends at 305.
        For count = 0 To 7
            _UserEqualizer(count).OffsetBandwidth = CStr(offset)
            offset += 1
            _UserEqualizer(count).OffsetFrequency = CStr(offset)
            offset += 1
            _UserEqualizer(count).OffsetGain = CStr(offset)
            offset += 4
        Next

        '  Delay Loop
        'CNOutput1Gain
        _CNOutput1Gain.OffsetGain = "165"

        'CNOutput2Gain
        _CNOutput2Gain.OffsetGain = "166"

        'Bypass Filter Output Select
        _BypassFilterSelect.OffsetOuts = Regex.Split("213", " ")

        'Post-Bypass Gain
        _PostBypassGain.OffsetGain = "311"
        'Delay Loop Selector
        _DelayLoopSelect.OffsetOuts = Regex.Split("240", " ")

        'All-Pass Filters
        offset = 314
        ' Each filter takes A and B at consecutive offsets, and the next filter starts four
        ' higher: 314/315, 318/319, up to 330/331 for the fifth, just below the select at 334.
        For count = 0 To 4
            _AllPassFilters(count).OffsetA = CStr(offset)
            offset += 1
            _AllPassFilters(count).OffsetB = CStr(offset)
            offset += 3
        Next
        'All-Pass Filter Output Select
        _AllPassSelect.OffsetOuts = Regex.Split("334", " ")

        ' Low-Frequency
        _LFHighPass.SetOffsets("340")
        _LFLowPass.SetOffsets("352")

        offset = 362
        ' Same six-step layout as the user bands, starting at 362: the four bands use 362 to 364,
        ' 368 to 370, 374 to 376 and 380 to 382.
        For count = 0 To 3
            _LFEqualizer(count).OffsetBandwidth = CStr(offset)
            offset += 1
            _LFEqualizer(count).OffsetFrequency = CStr(offset)
            offset += 1
            _LFEqualizer(count).OffsetGain = CStr(offset)
            offset += 4
        Next

        'LFGain
        _LFGain.OffsetGain = "387"
        'LFDelay
        _LFDelay.OffsetDelay = "390"

        'Mixer Offsets
        'Analog Override Mixer
        _AnalogOverrideMixer.OffsetIns = Regex.Split("62 63", " ")
        'Ducker Mixer
        _DuckerMixer.OffsetIns = Regex.Split("74 75", " ")

        'VoltMeters
        _VoltMeters.OffsetsRMS = {"54"}
        _VoltMeters.OffsetsPeak = {"55"}

        'CurrentMeters
        _CurrentMeters.OffsetsRMS = {"58"}
        _CurrentMeters.OffsetsPeak = {"59"}

        'Low-Frequency
        'Peak Limiter
        _LFPeak.SetOffsets("408", "114")

        'Thermal Limiter
        _LFThermal.SetOffsets("400", "111")

        'Excursion Limiter
        _LFExcursion.OffsetBandwidth = "393"
        _LFExcursion.OffsetFrequency = "394"
        _LFExcursion.OffsetGain = "395"

        'LFFeedbackGainV
        _LFFeedbackGainV.OffsetGain = "203"
        'LFFeedbackGainI
        _LFFeedbackGainI.OffsetGain = "204"

        'Mid-Frequency

        'MFFeedbackGainV
        _MFFeedbackGainV.OffsetGain = "205"

        'MFFeedbackGainI
        _MFFeedbackGainI.OffsetGain = "206"

        'HFFeedbackGainV
        _HFFeedbackGainV.OffsetGain = "207"

        'HFFeedbackGainI
        _HFFeedbackGainI.OffsetGain = "208"
    End Sub
#End Region

#Region "PrimitiveControlsLib"
    ''' <summary>
    ''' Reads the whole unit into this object. The enforce steps run before any read. There is no
    ''' Try, so an exception between RaiseSyncStart and RaiseSyncEnd skips RaiseSyncEnd.
    ''' </summary>
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
        RaiseSyncStart()

        EnforcePersistenceOn()

        EnforceSerialFormat()

        EnforceSerialBaudRate(_noniconyxBaudRate)

        EnforceDSPOn()

        ReadModel()
        ReadName()
        ReadLocation()
        ReadLatencySRate()

        SendFetchSerialNumber()

        ' ReadLatencySRate above must run first so _SampleRate holds the unit's rate. Any rate
        ' other than 48000 or 96000 sends neither command.
        If Me._SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf Me._SampleRate = 96000 Then
            SendSampleRate96k()
        End If

        'BSS
        RxBundles.ReadAllValues()

        'PASS
        TxBundles.ReadAllValues()
        DirectCast(TxBundles, CTxBundles).GetAllSubCounts()

        SendFetchPassword()

        'Appendix A
        'CN/Analog
        _MainInputSelect.ReadAllValues()
        _CNOutputSelect.ReadAllValues()

        'Display
        'AudioTestSelect
        _AudioTestSelect.ReadAllValues()
        'SineTone
        _SineTone.ReadAllValues()
        'PinkTone
        _PinkTone.ReadAllValues()
        'Ducker
        _Ducker.ReadAllValues()
        'Noise Gate
        _NoiseGate.ReadAllValues()
        EnforceNoiseGateNotBypassed()

        'Gain Sharing
        'InputMeters
        _InputMeters.ReadAllValues()
        ' Ballistics are enforced right after each meter read, the same pairing used in
        ' pushAllValues.
        _InputMeters.EnforceMeterBallistics()

        'OutputMeters
        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()

        'VoltMeters
        _VoltMeters.ReadAllValues()
        _VoltMeters.EnforceMeterBallistics()

        'CurrentMeters
        _CurrentMeters.ReadAllValues()
        _CurrentMeters.EnforceMeterBallistics()

        ' Alarms
        SendFetchAlarmStatus()

        ' Front-End
        ' User High-Pass
        _UserHighPass.ReadAllValues()

        ' User Low-Pass
        _UserLowPass.ReadAllValues()

        ' User Compressor
        _UserCompressor.ReadAllValues()

        'User Overall Gain
        _UserGain.ReadAllValues()

        'User Delay
        _UserDelay.ReadAllValues()

        'High Shelf Filter
        _UserHighShelf.ReadAllValues()
        ' Shelf and equalizer bypass is not read from the unit. It is inferred after the read,
        ' with a gain of exactly 0 counted as bypassed, so this must stay below ReadAllValues or
        ' it tests the previous gain.
        _UserHighShelf.Bypass = _UserHighShelf.Gain.Equals(0)

        'Low Shelf Filter
        _UserLowShelf.ReadAllValues()
        UserLowShelf.Bypass = _UserLowShelf.Gain.Equals(0)

        'User Equalizer
        For count = 0 To 7
            _UserEqualizer(count).ReadAllValues()
            _UserEqualizer(count).Bypass = _UserEqualizer(count).Gain.Equals(0)
        Next

        'Delay Loop
        'CN Output 1 Gain
        _CNOutput1Gain.ReadAllValues()
        'CN Output 2 Gain
        _CNOutput2Gain.ReadAllValues()

        'Bypass Filter Output Select
        _BypassFilterSelect.ReadAllValues()

        'Post-Bypass Gain
        _PostBypassGain.ReadAllValues()
        'Delay Loop Selector
        _DelayLoopSelect.ReadAllValues()

        'All-Pass Filters
        For count = 0 To 4
            _AllPassFilters(count).ReadAllValues()
        Next
        'All-Pass Filter Output Select
        _AllPassSelect.ReadAllValues()

        'LFHighPass
        _LFHighPass.ReadAllValues()
        'LFLowPass
        _LFLowPass.ReadAllValues()
        'LFEqualizers
        For count = 0 To 3
            _LFEqualizer(count).ReadAllValues()
        Next
        'LFGain
        _LFGain.ReadAllValues()
        'LFDelay
        _LFDelay.ReadAllValues()

        'LFProtection
        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()
        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()

        'MFProtection
        _MFFeedbackGainV.ReadAllValues()
        _MFFeedbackGainI.ReadAllValues()

        'Mixer Offsets
        'Analog Override Mixer
        _AnalogOverrideMixer.ReadAllValues()
        'Ducker Mixer
        _DuckerMixer.ReadAllValues()

        SendDACvolReq()

        SendStateReq()

        RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' Only the model, name, location, routing, test tones, user front-end stages and bundles are
    ''' written. Meters, the delay loop, all-pass, LF, protection and mixer stages are read from the
    ''' unit instead, so local values for those stages are replaced by the unit's.
    ''' </summary>
    Public Overrides Sub pushAllValues(Optional ByVal state As Object = Nothing)
        RaiseSyncStart()

        'BSS and others
        ReadModel()

        'BSS
        WriteName()
        WriteLocation()
        EnforcePersistenceOn()
        EnforceSerialFormat()
        EnforceSerialBaudRate(_noniconyxBaudRate)
        EnforceDSPOn()
        EnforceNoiseGateNotBypassed()
        ReadLatencySRate()

        SendFetchSerialNumber()

        'PASS
        SendFetchPassword()

        'Appendix A
        'Accessory Mute
        'We will not use the accessory mute since e-mail 2014-2-20.

        'LED
        LEDOn = False
        ' LEDOn is cleared locally before the command so the flag matches what is sent.
        SendLEDOff()

        'State
        SendStateReq()

        ' Important: Relay
        SendFetchRelay()

        ' Important: Alarms
        SendFetchAlarmStatus()

        ' DAC Volume
        SendDACvolReq()

        ' ReadLatencySRate above sets _SampleRate before this test, as in pullAllValues.
        If _SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf _SampleRate = 96000 Then
            SendSampleRate96k()
        End If

        'Appendix A
        'CNInput/Analog
        _MainInputSelect.WriteAllValues()
        _CNOutputSelect.WriteAllValues()

        'Display
        'AudioTestSelect
        _AudioTestSelect.WriteAllValues()
        'SineTone
        'The other TotalGain must be pushed to the amp.
        _SineTone.WriteAllValues()
        'PinkTone
        'The other TotalGain must be pushed to the amp.
        _PinkTone.WriteAllValues()

        ' Front-End
        ' User High-Pass
        _UserHighPass.WriteAllValues()
        ' User Low-Pass
        _UserLowPass.WriteAllValues()
        ' User Compressor
        _UserCompressor.WriteAllValues()

        'User Overall Gain
        _UserGain.WriteAllValues()
        'User Delay
        _UserDelay.WriteAllValues()
        'High Shelf Filter
        _UserHighShelf.WriteAllValues()
        'Low Shelf Filter
        _UserLowShelf.WriteAllValues()

        'User Equalizer
        For count = 0 To 7
            _UserEqualizer(count).WriteAllValues()
        Next

        'Gain Sharing
        'InputMeters
        _InputMeters.ReadAllValues()
        _InputMeters.EnforceMeterBallistics()

        'OutputMeters
        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()

        'VoltMeters
        _VoltMeters.ReadAllValues()
        _VoltMeters.EnforceMeterBallistics()

        'CurrentMeters
        _CurrentMeters.ReadAllValues()
        _CurrentMeters.EnforceMeterBallistics()

        'Delay Loop
        'CN Output 1 Gain
        _CNOutput1Gain.ReadAllValues()
        'CN Output 2 Gain
        _CNOutput2Gain.ReadAllValues()

        'Bypass Filter Output Select
        _BypassFilterSelect.ReadAllValues()

        'Post-Bypass Gain
        _PostBypassGain.ReadAllValues()
        'Delay Loop Selector
        _DelayLoopSelect.ReadAllValues()

        'All-Pass Filters
        For count = 0 To 4
            _AllPassFilters(count).ReadAllValues()
        Next
        'All-Pass Filter Output Select
        _AllPassSelect.ReadAllValues()

        'LFHighPass
        _LFHighPass.ReadAllValues()
        'LFLowPass
        _LFLowPass.ReadAllValues()
        'LFEqualizers
        For count = 0 To 3
            _LFEqualizer(count).ReadAllValues()
        Next
        'LFGain
        _LFGain.ReadAllValues()
        'LFDelay
        _LFDelay.ReadAllValues()

        'LFProtection
        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()
        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()

        'MFProtection
        _MFFeedbackGainV.ReadAllValues()
        _MFFeedbackGainI.ReadAllValues()

        'Mixer Offsets
        'Analog Override Mixer
        _AnalogOverrideMixer.ReadAllValues()
        'Ducker Mixer
        _DuckerMixer.ReadAllValues()

        'BSS
        _RxBundles.SetAllBundles()
        ' Bundles are set and assigned last, after every stage above has been written or read.
        _RxBundles.PushIOAssignments()

        'PASS
        _TxBundles.SetAllBundles()
        _TxBundles.PushIOAssignments()

        RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' Saves one Amp element to the project file. Only the routing, test tones, user front-end
    ''' stages, DAC volume, sample rate, latency and bundles are saved; the delay loop, all-pass and
    ''' LF stages are not.
    ''' </summary>
    Public Overrides Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
        Try
            outfile.WriteStartElement("Amp")
            ' The Boolean False is written in its string form, "False".
            outfile.WriteAttributeString("isIC", False)
            outfile.WriteAttributeString("model", UnitModel)
            outfile.WriteAttributeString("version", DSPversion)
            outfile.WriteElementString("MAC", MACAddress(0))
            outfile.WriteElementString("name", Name)
            outfile.WriteElementString("location", Location)
            outfile.WriteElementString("locationX", FormLocation.X)
            outfile.WriteElementString("locationY", FormLocation.Y)

            'CNInput/Analog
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
            outfile.WriteElementString("outvolume", _DACvol)
            outfile.WriteStartElement("userdelay")
            _UserDelay.Write_Stats(outfile)
            outfile.WriteEndElement()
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
            For count = 0 To 7
                ' Element names are 1-based, userequalizer1 to userequalizer8, while the array is
                ' 0-based.
                outfile.WriteStartElement("userequalizer" + (count + 1).ToString)
                _UserEqualizer(count).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next
            outfile.WriteElementString("samplerate", SampleRate)
            outfile.WriteElementString("latency", Latency)

            outfile.WriteStartElement("txInfo")
            _TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("rxInfo")
            _RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteElementString("monitor", _isMonitor)

            outfile.WriteEndElement()
        Catch ex As Exception
            ' Any exception, including one from a stage's Write_Stats, returns False. Whatever was
            ' written before it stays in outfile.
            Return False
        End Try

        Return True
    End Function
#End Region

#Region "PASSBridge"
    Protected Overrides Sub ReadVoltMeters(ByVal state As Object)
        VoltMeters.ReadMeters(_SpeakerNames.Length + 1)
    End Sub

    Protected Overrides Sub ReadCurrentMeters(ByVal state As Object)
        CurrentMeters.ReadMeters(_SpeakerNames.Length + 1)
    End Sub

    Protected Overrides Sub CheckBlown()
        ' The active check runs only when there is one channel name per speaker name; any other
        ' count goes to CheckBlownNone.
        If _ChannelNames.Length = _SpeakerNames.Length Then
            CheckBlownActive()
        Else
            CheckBlownNone()
        End If
    End Sub

    Protected Overrides Sub CalcMaxDelay()
        'Last character of _FPGAversion = G through Z = _FPGAversion (every other channel) = new max delay
        'Last character of _FPGAversion = A through F = no new _FPGAversion
        If (Not Object.Equals(_FPGAversion, Nothing)) And (Not Object.Equals(_FPGAversion, "")) Then
            ' The check above guarantees _FPGAversion is non-empty, so its last character always exists.
            ' And evaluates both sides even when _FPGAversion is Nothing, which Object.Equals tolerates.
            Select Case _FPGAversion.Chars(_FPGAversion.Length - 1)
                ' Only upper-case G to Z match here; a lower-case last character falls to Case
                ' Else and counts as no _FPGAversion. The limit scales inversely with the sample rate: 170
                ' at 48000, 85 at 96000, and 185 at 44100 once CUShort rounds 185.03. SampleRate
                ' must be non-zero here.
                Case "G"c To "Z"c
                    'amp is a _FPGAversion
                    _MaxDelayForChipChannel = CUShort(170 / (SampleRate / 48000))

                    UserDelay.ReadAllValues()

                    SendFetchDelayChipVals()
                    ' This path leaves TotalDelay untouched; only the no-_FPGAversion path below copies
                    ' UserDelay.Value into it.
                    Return
                Case Else
                    'No _FPGAversion

            End Select
        End If
        'no _FPGAversion
        If MACAddress(0) <> "" Then
            ' A unit built by New() has an empty MAC, so it keeps the _FPGAversion-channel limit below;
            ' every unit with a MAC and no _FPGAversion gets 0.
            _MaxDelayForChipChannel = 0
        Else
            _MaxDelayForChipChannel = CUShort(170 / (SampleRate / 48000))
        End If

        ' The delay is read back first so TotalDelay takes the unit's current value rather than a
        ' stale local one.
        UserDelay.ReadAllValues()
        TotalDelay = UserDelay.Value
        Return
    End Sub
#End Region

End Class

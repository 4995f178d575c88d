''' <summary>
''' Models one unit built on CAmp, with its input, user, LF and MF processing blocks. Construction
''' creates every block in standardSetup and then binds each one to its string offsets in
''' setOffsets. pullAllValues reads the unit's state into those blocks. pushAllValues writes the
''' user-editable blocks to the unit and reads the rest back, and both sync routines are wrapped in
''' RaiseSyncStart and RaiseSyncEnd. WriteProjectStats saves a subset of the blocks as XML, and
''' CalcMaxDelay derives the delay ceiling from the sample rate, the FPGA version suffix and whether
''' a MAC address is set.
''' </summary>
Public Class CPN1v105
    Inherits CAmp

#Region "Constructor(s)"
    ''' <summary>
    ''' Builds an instance with an empty MAC address and no comm controller, so nothing is read from
    ''' a unit; CalcMaxDelay later treats the empty MAC as a case that gets a nonzero delay ceiling.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'set-up standard information
        MACAddress(0) = ""
        _MaxDelayForChipChannel = 0

        ' Nothing is read after setup here, so the default name and models that standardSetup
        ' assigns are the ones this instance keeps.
        standardSetup()
    End Sub 'New

    ''' <summary>
    ''' Builds an instance bound to a unit. The controller is stored and the instance is marked
    ''' alive and not killed before setup; then name, location and model are read for the given MAC.
    ''' </summary>
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New()

        'set local comm controller
        _CommController = NewCommController

        'set-up standard information
        Me.MACAddress(0) = NewMAC
        Me.amIAlive = True
        Me.wasIKilled = False
        ' standardSetup runs before the reads so that its defaults ("ALREVIO Speaker", "Unknown")
        ' do not replace the name, location and model read from the unit.
        standardSetup()
        ReadName()      'The DSP Name -- It goes out of presence.
        ReadLocation()
        ReadModel()     'The DSP Model -- It goes out of presence.
    End Sub 'New
#End Region

#Region "Set-up"
    ''' <summary>
    ''' Creates every processing block with its defaults and registers each listed enable flag as
    ''' True; Overridable lets a subclass replace the whole block layout.
    ''' </summary>
    Protected Overridable Sub standardSetup()
        _Name = "ALREVIO Speaker"
        _Location = ""
        _UnitModel = "Unknown"
        _AmpModel = "PF1-200R"
        _SpeakerModel = "Unknown"

        _EnabledTable.Add("Input", True)
        _EnabledTable.Add("Ducker", True)
        _EnabledTable.Add("Compressor", True)
        ' Equalizer enable keys are numbered from 1, giving EQ1 to EQ8, while _UserEqualizer is
        ' indexed 0 to 7.
        For h As Integer = 1 To 8 Step 1
            _EnabledTable.Add("EQ" & h.ToString, True)
        Next
        _EnabledTable.Add("HighPass", True)
        _EnabledTable.Add("LowPass", True)
        _EnabledTable.Add("HighShelf", True)
        _EnabledTable.Add("LowShelf", True)

        'set-up bundle information
        _BlockSize = 16
        _RxBundles = New CRxBundles(Me, 2, 2)
        _TxBundles = New CTxBundles(Me, 2, 2)
        _PresenceCN1 = New CPresence(Me)
        _PresenceCN2 = New CPresence(Me)
        _PresenceA1 = New CPresence(Me)
        _PresenceA2 = New CPresence(Me)

        ' For each router, the second constructor argument equals the number of output offsets
        ' setOffsets gives it, e.g. two for _MainInputSelect and one for _AudioTestSelect, so a
        ' size change here needs a matching change there.
        _MainInputSelect = New CRouter(6, 2, Me)
        _CNOutputSelect = New CRouter(8, 2, Me)
        _CNOutput1Gain = New CGain(Me)
        _CNOutput2Gain = New CGain(Me)
        _AudioTestSelect = New CRouter(3, 1, Me)
        _InputMeters = New CMeters(2, Me)
        _OutputMeters = New CMeters(2, Me)
        _SineTone = New CSineTone(Me)
        _PinkTone = New CPinkTone(Me)
        _Ducker = New CDucker(Me)
        _NoiseGate = New CGate(Me)

        ' The user pass and shelf defaults mirror each other: the high-pass and low shelf start at
        ' 100, the low-pass and high shelf at 8000.
        _UserHighPass = New CPass(Me, True, 24)
        _UserHighPass.Frequency = 100
        _UserHighPass.Type = "Bessel"
        _UserLowPass = New CPass(Me, False, 24)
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
        ' Only the eight user bands get preset centre frequencies, rising from 63 to 10000; the LF
        ' and MF bands keep whatever CEqualizer starts with.
        For i As Integer = 0 To 7 Step 1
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
        For i As Integer = 0 To 4 Step 1
            _AllPassFilters(i) = New CAllPass(Me)
        Next
        _AllPassSelect = New CRouter(6, 1, Me)
        _BypassFilterSelect = New CRouter(2, 1, Me)
        _PostBypassGain = New CGain(Me)
        _DelayLoopSelect = New CRouter(3, 1, Me)


        _LFHighPass = New CPass(Me, True, 24)
        _LFLowPass = New CPass(Me, False, 24)
        For i As Integer = 0 To 3 Step 1
            _LFEqualizer(i) = New CEqualizer(Me)
        Next
        _LFGain = New CGain(Me)
        _LFDelay = New CDelay(2, Me)

        _MFHighPass = New CPass(Me, True, 24)
        _MFLowPass = New CPass(Me, False, 24)
        For i As Integer = 0 To 3 Step 1
            _MFEqualizer(i) = New CEqualizer(Me)
        Next
        _MFGain = New CGain(Me)
        _MFDelay = New CDelay(1, Me)

        _AnalogOverrideMixer = New CMixer(2, 1, Me)
        _DuckerMixer = New CMixer(2, 1, Me)

        _VoltMeters = New CMeters(1, Me)
        _CurrentMeters = New CMeters(1, Me)
        _LFPeak = New CCompressor(Me)
        _LFThermal = New CCompressor(Me)
        _LFExcursion = New CEqualizer(Me)
        _LFFeedbackGainV = New CGain(Me)
        _LFFeedbackGainI = New CGain(Me)

        _MFPeak = New CCompressor(Me)
        _MFThermal = New CCompressor(Me)
        _MFExcursion = New CEqualizer(Me)
        _MFFeedbackGainV = New CGain(Me)
        _MFFeedbackGainI = New CGain(Me)


        'set the temperature
        _Temp = 0
        _FormLocated = False
        ' Called last so that every block above already exists; setOffsets sets properties on each
        ' one and would throw a NullReferenceException on any still Nothing.
        setOffsets()
    End Sub
#End Region

#Region "Set-up Offsets"
    ''' <summary>
    ''' Assigns the two dotted prefixes and each block's string offsets. Split with no delimiter
    ''' breaks on spaces, so "41 42" yields two entries.
    ''' </summary>
    Public Overrides Sub setOffsets()
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.58.37.7.22.61.3.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.58.37.7.22.61.3.4.1.2."

        'set presence offsets
        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "15"
        _PresenceA2.OffsetPresence = "5"

        _MainInputSelect.OffsetOuts = Split("41 42")
        _CNOutputSelect.OffsetOuts = Split("101 102")
        _AudioTestSelect.OffsetOuts = Split("65")
        _InputMeters.OffsetsRMS = Split("21 25")
        _InputMeters.OffsetsPeak = Split("22 26")
        _OutputMeters.OffsetsRMS = Split("113 117")
        _OutputMeters.OffsetsPeak = Split("114 118")
        _SineTone.OffsetFrequency = "3"
        _SineTone.OffsetGain = "4"
        _PinkTone.OffsetGain = "1"
        _Ducker.SetAllRWOffsets("66")
        _Ducker.OffsetActive = "19"
        _NoiseGate.OffsetBypass = "48"
        _NoiseGate.OffsetDepth = "47"
        _NoiseGate.OffsetHold = "46"
        _NoiseGate.OffsetOpen = "13"
        _NoiseGate.OffsetThreshold = "45"
        _UserHighPass.SetOffsets("120")
        _UserLowPass.SetOffsets("132")
        _UserCompressor.SetOffsets("143", "63")
        _UserGain.OffsetGain = "150"
        _UserDelay.OffsetDelay = "154"
        _UserHighShelf.OffsetFrequency = "161"
        _UserHighShelf.OffsetGain = "162"
        _UserLowShelf.OffsetFrequency = "157"
        _UserLowShelf.OffsetGain = "158"
        ' User equalizer offsets advance six per band: bandwidth, frequency and gain are adjacent,
        ' then three are skipped. Band 0 gets 165, 166, 167, band 1 starts at 171, and band 7 ends
        ' with 207, 208, 209.
        Dim offset As Integer = 165
        For i As Integer = 0 To 7 Step 1
            _UserEqualizer(i).OffsetBandwidth = CStr(offset)
            offset += 1
            _UserEqualizer(i).OffsetFrequency = CStr(offset)
            offset += 1
            _UserEqualizer(i).OffsetGain = CStr(offset)
            offset += 4
        Next
        _CNOutput1Gain.OffsetGain = "105"
        _CNOutput2Gain.OffsetGain = "106"

        _BypassFilterSelect.OffsetOuts = Split("213")
        _PostBypassGain.OffsetGain = "215"
        _DelayLoopSelect.OffsetOuts = Split("240")
        ' All-pass offsets advance four per filter: A and B are adjacent, then two are skipped.
        ' Filter 0 gets 218 and 219, and filter 4 gets 234 and 235, just below the select offset
        ' 238.
        offset = 218
        For i As Integer = 0 To 4 Step 1
            _AllPassFilters(i).OffsetA = CStr(offset)
            offset += 1
            _AllPassFilters(i).OffsetB = CStr(offset)
            offset += 3
        Next
        _AllPassSelect.OffsetOuts = Split("238")

        _LFHighPass.SetOffsets("292")
        _LFLowPass.SetOffsets("304")
        ' LF bands use the same six-step layout from 314, so band 3 gets 332, 333 and 334.
        offset = 314
        For i As Integer = 0 To 3 Step 1
            _LFEqualizer(i).OffsetBandwidth = CStr(offset)
            offset += 1
            _LFEqualizer(i).OffsetFrequency = CStr(offset)
            offset += 1
            _LFEqualizer(i).OffsetGain = CStr(offset)
            offset += 4
        Next
        _LFGain.OffsetGain = "339"
        _LFDelay.OffsetDelay = "369"

        _MFHighPass.SetOffsets("244")
        _MFLowPass.SetOffsets("256")
        ' MF bands start at 266 and band 3 ends with 284, 285, 286, so the MF range lies below the
        ' LF range even though it is assigned later.
        offset = 266
        For i As Integer = 0 To 3 Step 1
            _MFEqualizer(i).OffsetBandwidth = CStr(offset)
            offset += 1
            _MFEqualizer(i).OffsetFrequency = CStr(offset)
            offset += 1
            _MFEqualizer(i).OffsetGain = CStr(offset)
            offset += 4
        Next
        _MFGain.OffsetGain = "340"
        _MFDelay.OffsetDelay = "343"
        _AnalogOverrideMixer.OffsetIns = Split("62 63")
        _DuckerMixer.OffsetIns = Split("74 75")

        ' Single-channel meters take one-element arrays directly instead of a split list.
        _VoltMeters.OffsetsRMS = {"33"}
        _VoltMeters.OffsetsPeak = {"34"}
        _CurrentMeters.OffsetsRMS = {"37"}
        _CurrentMeters.OffsetsPeak = {"38"}
        _LFPeak.SetOffsets("387", "111")
        _LFThermal.SetOffsets("379", "108")
        _MFPeak.SetOffsets("361", "103")
        _MFThermal.SetOffsets("353", "100")
        _LFExcursion.OffsetBandwidth = "372"
        _LFExcursion.OffsetFrequency = "373"
        _LFExcursion.OffsetGain = "374"
        _MFExcursion.OffsetBandwidth = "346"
        _MFExcursion.OffsetFrequency = "347"
        _MFExcursion.OffsetGain = "348"

        _LFFeedbackGainV.OffsetGain = "88"
        _LFFeedbackGainI.OffsetGain = "89"
        _MFFeedbackGainV.OffsetGain = "90"
        _MFFeedbackGainI.OffsetGain = "91"

    End Sub
#End Region

#Region "Initialization Functions"
    ''' <summary>
    ''' Reads the unit into this object. Housekeeping settings are enforced before any read, and
    ''' identity, rate and bundle data are fetched before the per-block reads. The state argument is
    ''' not used.
    ''' </summary>
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
        'Enable Network traffic
        RaiseSyncStart()
        EnforcePersistenceOn()
        EnforceSerialFormat()
        EnforceSerialBaudRate(_noniconyxBaudRate)
        EnforceDSPOn()

        SendStateReq()

        ReadModel()         'The DSP Model -- It goes out of presence.
        ReadName()          'The DSP Name -- It goes out of presence.
        ReadLocation()
        ReadLatencySRate()   'it will also set the Latency -- It goes out of presence.
        SendFetchSerialNumber()
        ' Only 48000 and 96000 send a rate command; any other value, including 0, sends nothing.
        ' The test runs after ReadLatencySRate.
        If _SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf _SampleRate = 96000 Then
            SendSampleRate96k()
        End If

        RxBundles.ReadAllValues()
        TxBundles.ReadAllValues()
        CType(TxBundles, CTxBundles).GetAllSubCounts()

        SendFetchPassword()

        'The .ReadAllValues refers to the All Channel Values.
        'The other .Read refers to a specific DSP db item.

        _MainInputSelect.ReadAllValues()
        _CNOutputSelect.ReadAllValues()
        _AudioTestSelect.ReadAllValues()
        _SineTone.ReadAllValues()
        _PinkTone.ReadAllValues()
        _Ducker.ReadAllValues()
        _NoiseGate.ReadAllValues()
        ' Runs right after the gate's own read and before the meter reads.
        EnforceNoiseGateNotBypassed()
        _InputMeters.ReadAllValues()
        ' Ballistics are enforced on each meter group immediately after that group is read.
        _InputMeters.EnforceMeterBallistics()
        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()
        _VoltMeters.ReadAllValues()
        _VoltMeters.EnforceMeterBallistics()
        _CurrentMeters.ReadAllValues()
        _CurrentMeters.EnforceMeterBallistics()
        SendFetchAlarmStatus()

        _UserHighPass.ReadAllValues()
        _UserLowPass.ReadAllValues()
        _UserCompressor.ReadAllValues()
        _UserGain.ReadAllValues()
        _UserDelay.ReadAllValues()
        _UserHighShelf.ReadAllValues()
        ' A shelf or band whose gain reads exactly 0.0 is flagged bypassed, and any other gain
        ' clears the flag; e.g. a band read at -3 ends with Bypass False. Equals compares exactly,
        ' so a gain of 0.001 stays active.
        _UserHighShelf.Bypass = _UserHighShelf.Gain.Equals(0.0)
        _UserLowShelf.ReadAllValues()
        UserLowShelf.Bypass = _UserLowShelf.Gain.Equals(0.0)
        For i As Integer = 0 To 7 Step 1
            _UserEqualizer(i).ReadAllValues()
            _UserEqualizer(i).Bypass = _UserEqualizer(i).Gain.Equals(0.0)
        Next

        _CNOutput1Gain.ReadAllValues()
        _CNOutput2Gain.ReadAllValues()
        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()

        _DelayLoopSelect.ReadAllValues()
        For i As Integer = 0 To 4 Step 1
            _AllPassFilters(i).ReadAllValues()
        Next
        _AllPassSelect.ReadAllValues()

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

        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        SendDACvolReq()
        RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' Pushes the user-editable configuration to the unit. Name and location are written while the
    ''' model is only read, and the LED is forced off. Only the routers, test tones and user blocks
    ''' are written; meters, all-pass, LF, MF and mixer blocks are read back, so a push leaves those
    ''' as the unit has them. The ducker and noise gate are neither written nor read here, apart
    ''' from forcing the gate not bypassed.
    ''' </summary>
    Public Overrides Sub pushAllValues(Optional ByVal state As Object = Nothing)
        RaiseSyncStart()
        'Enable Network traffic
        ReadModel()         'The DSP Model -- It goes out of presence.
        WriteName()         'The DSP Name -- It goes out of presence.
        WriteLocation()
        EnforcePersistenceOn()
        EnforceSerialFormat()
        EnforceSerialBaudRate(_noniconyxBaudRate)
        EnforceDSPOn()
        EnforceNoiseGateNotBypassed()

        ReadLatencySRate()   'it will also set the Latency -- It goes out of presence.
        SendFetchSerialNumber()
        SendFetchPassword()

        'Turn the LED off
        LEDOn = False
        SendLEDOff()
        'Get the temperature and voltages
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
        ' Unlike pullAllValues, the bypass flags of shelves and bands are not re-derived from gain
        ' here.
        For i As Integer = 0 To 7 Step 1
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
        For i As Integer = 0 To 4 Step 1
            _AllPassFilters(i).ReadAllValues()
        Next
        _AllPassSelect.ReadAllValues()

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

        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        'set up the receive bundles
        _RxBundles.SetAllBundles()
        _RxBundles.PushIOAssignments()
        'set up the transmit bundles
        _TxBundles.SetAllBundles()
        _TxBundles.PushIOAssignments()
        RaiseSyncEnd()
    End Sub
#End Region

#Region "Write Function"
    ''' <summary>
    ''' Writes one Amp element holding identity, form position and the user-facing settings; the LF,
    ''' MF, all-pass and mixer blocks are not saved. Any exception returns False and stops writing,
    ''' which can leave the Amp element and one inner element unclosed in the writer. True means
    ''' every element was written.
    ''' </summary>
    Public Overrides Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
        Try
            outfile.WriteStartElement("Amp")
            ' Values that are not strings, such as this Boolean, the form coordinates and the
            ' monitor flag, are passed to string parameters and written as their text form.
            outfile.WriteAttributeString("isIC", False)
            outfile.WriteAttributeString("model", UnitModel)
            outfile.WriteAttributeString("version", DSPversion)
            'Network
            outfile.WriteElementString("MAC", MACAddress(0))
            outfile.WriteElementString("name", Name)
            outfile.WriteElementString("location", Location)
            outfile.WriteElementString("locationX", FormLocation.X)
            outfile.WriteElementString("locationY", FormLocation.Y)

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
            For j As Integer = 0 To 7 Step 1
                ' Band elements are named from 1, userequalizer1 to userequalizer8, for array
                ' indices 0 to 7.
                outfile.WriteStartElement("userequalizer" & (j + 1).ToString)
                _UserEqualizer(j).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next
            outfile.WriteElementString("samplerate", SampleRate)
            outfile.WriteElementString("latency", CStr(Latency))

            outfile.WriteStartElement("txInfo")
            _TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("rxInfo")
            _RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteElementString("monitor", _isMonitor)
            outfile.WriteEndElement()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "Blown Speaker Code"
    ''' <summary>
    ''' Uses the active check only when there are as many channel names as speaker names; any
    ''' mismatch falls back to CheckBlownNone.
    ''' </summary>
    Protected Overrides Sub CheckBlown()
        If _ChannelNames.Length.Equals(_SpeakerNames.Length) Then
            CheckBlownActive()
        Else
            CheckBlownNone()
        End If
    End Sub
#End Region

#Region "DCX DSP Bug"
    ''' <summary>
    ''' Sets _MaxDelayForChipChannel from the sample rate: 170 at 48000, and 85 at 96000 since 170 /
    ''' (96000 / 48000) = 85. CUShort rounds other results to the nearest whole number, e.g. 44100
    ''' gives 185.
    ''' </summary>
    Protected Overrides Sub CalcMaxDelay()
        ' Versions whose last character is an uppercase letter from E to Z take the computed
        ' ceiling and fetch the chip values, then exit without updating TotalDelay. Digits, A to D
        ' and lowercase letters fall through. A Nothing or empty version also falls through, and
        ' the empty check keeps the index from becoming -1.
        If Not Object.Equals(_FPGAversion, Nothing) And Not Object.Equals(_FPGAversion, "") Then
            If _FPGAversion(_FPGAversion.Length - 1) > "D"c And _FPGAversion(_FPGAversion.Length - 1) <= "Z"c Then
                _MaxDelayForChipChannel = CUShort(170 / (SampleRate / 48000))
                UserDelay.ReadAllValues()
                SendFetchDelayChipVals()
                Exit Sub
            End If
        End If
        ' Outside the suffix branch, an instance with an empty MAC, as the default constructor
        ' makes, still gets the computed ceiling, while one bound to a unit gets 0.
        If MACAddress(0) = "" Then
            _MaxDelayForChipChannel = CUShort(170 / (SampleRate / 48000))
        Else
            _MaxDelayForChipChannel = 0
        End If
        ' In this path TotalDelay is set to the user delay alone, after it is read again.
        UserDelay.ReadAllValues()
        TotalDelay = UserDelay.Value
    End Sub
#End Region
End Class

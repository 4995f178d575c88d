''' <summary>
''' Builds one amplifier unit on top of CAmp. standardSetup creates every processing block with its
''' default values, and setOffsets then gives each block the offsets it uses alongside the two OID
''' prefixes. pullAllValues reads the unit's state block by block. pushAllValues writes the name,
''' the location, the input routing, the test tones and the user blocks, reads the remaining blocks
''' back, and finally pushes the Rx and Tx bundle assignments. Both methods bracket their work in
''' RaiseSyncStart and RaiseSyncEnd, while WriteProjectStats saves identity and block settings as
''' XML and CalcMaxDelay sets the delay ceiling from the FPGA version, sample rate and MAC.
''' </summary>
Public Class CPF2500v105
    Inherits CAmp

    ''' <summary>
    ''' The parameterless form stores no comm controller and performs no reads. When the FPGA check
    ''' in CalcMaxDelay does not apply, the empty MAC it stores makes CalcMaxDelay choose the scaled
    ''' 170 limit rather than zero.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        MACAddress(0) = "" ' just set it to nothing
        _MaxDelayForChipChannel = 0

        standardSetup()
    End Sub

    ''' <summary>
    ''' The controller and MAC are stored before standardSetup, and the name, location and model
    ''' reads run only afterwards. standardSetup assigns defaults to _Name, _Location and
    ''' _UnitModel, so anything those reads set would otherwise be replaced by the defaults.
    ''' </summary>
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New()
        _CommController = NewCommController
        MACAddress(0) = NewMAC
        amIAlive = True
        wasIKilled = False
        standardSetup()
        ReadName()
        ReadLocation()
        ReadModel()
    End Sub

    'setup
    Protected Overridable Sub standardSetup()

        ' Identity defaults, assigned on every construction before any read from the unit.
        _Name = "Zeta Speaker"
        _Location = ""
        _UnitModel = "Unknown"
        _AmpModel = "PF2-500R"
        _SpeakerModel = "Unknown"

        ' Enable flags are keyed by block name and all start True. The EQ keys run EQ1 to EQ8,
        ' one-based, while the _UserEqualizer array below is indexed 0 to 7.
        Me._EnabledTable.Add("Input", True)
        Me._EnabledTable.Add("Ducker", True)
        Me._EnabledTable.Add("Compressor", True)
        For i As Integer = 1 To 8
            Me._EnabledTable.Add("EQ" & i.ToString, True)
        Next
        Me._EnabledTable.Add("HighPass", True)
        Me._EnabledTable.Add("LowPass", True)
        Me._EnabledTable.Add("HighShelf", True)
        Me._EnabledTable.Add("LowShelf", True)

        Me._BlockSize = 16

        Me._RxBundles = New CRxBundles(Me, 2, 2)
        Me._TxBundles = New CTxBundles(Me, 2, 2)

        'channel 1
        Me._PresenceCN1 = New CPresence(Me)
        Me._PresenceCN2 = New CPresence(Me)
        'channel 2
        Me._PresenceA1 = New CPresence(Me)
        Me._PresenceA2 = New CPresence(Me)

        'group 1 - input switching, ducker
        Me._MainInputSelect = New CRouter(6, 2, Me)
        ' For every CRouter here, the second constructor argument equals the number of OffsetOuts
        ' entries setOffsets assigns: 2 for this router and _MainInputSelect, 1 for each other
        ' router. Keep the two in step when changing either one.
        Me._CNOutputSelect = New CRouter(8, 2, Me)
        Me._CNOutput1Gain = New CGain(Me)
        Me._CNOutput2Gain = New CGain(Me)
        Me._AudioTestSelect = New CRouter(3, 1, Me)

        Me._InputMeters = New CMeters(2, Me)
        Me._OutputMeters = New CMeters(2, Me)

        Me._SineTone = New CSineTone(Me)
        Me._PinkTone = New CPinkTone(Me)

        Me._Ducker = New CDucker(Me)

        Me._NoiseGate = New CGate(Me)

        'group 2 - DSP effects - IIR Filters
        Me._UserHighPass = New CPass(Me, True, 24)
        ' The user high-pass defaults to 100 and the low-pass to 8000, the same values given to
        ' the low and high shelves below.
        Me._UserHighPass.Frequency = 100
        Me._UserHighPass.Type = "Bessel"
        Me._UserLowPass = New CPass(Me, False, 24)
        Me._UserLowPass.Frequency = 8000
        Me._UserLowPass.Type = "Bessel"

        Me._UserCompressor = New CCompressor(Me)

        Me._UserGain = New CGain(Me)
        Me._UserGain.UserLevel = True
        Me._UserDelay = New CDelay(18, Me)
        Me._UserHighShelf = New CShelf(Me, True)
        Me._UserHighShelf.Frequency = 8000 'default
        Me._UserLowShelf = New CShelf(Me, False)
        Me._UserLowShelf.Frequency = 100 'default

        ' There are eight user EQ bands, index 0 to 7, with default frequencies rising from 63 to
        ' 10000. setOffsets assigns their offsets in the same index order.
        For i = 0 To 7
            Me._UserEqualizer(i) = New CEqualizer(Me)
        Next
        Me._UserEqualizer(0).Frequency = 63 'default
        Me._UserEqualizer(1).Frequency = 125 'default
        Me._UserEqualizer(2).Frequency = 315 'default
        Me._UserEqualizer(3).Frequency = 630 'default
        Me._UserEqualizer(4).Frequency = 1000 'default
        Me._UserEqualizer(5).Frequency = 2000 'default
        Me._UserEqualizer(6).Frequency = 5000 ' default
        Me._UserEqualizer(7).Frequency = 10000 ' default

        ' Five all-pass filters. setOffsets numbers them in index order with a stride of four.
        For i = 0 To 4
            Me._AllPassFilters(i) = New CAllPass(Me)
        Next
        Me._AllPassSelect = New CRouter(6, 1, Me)
        Me._BypassFilterSelect = New CRouter(2, 1, Me)
        Me._PostBypassGain = New CGain(Me)
        'group 7 - LF Output
        Me._DelayLoopSelect = New CRouter(3, 1, Me)
        Me._LFHighPass = New CPass(Me, True, 24)
        Me._LFLowPass = New CPass(Me, False, 24)
        ' The LF and MF sections each get four EQ bands, index 0 to 3, with no default frequency
        ' set here.
        For i As Integer = 0 To 3
            Me._LFEqualizer(i) = New CEqualizer(Me)
        Next
        Me._LFGain = New CGain(Me)
        Me._LFDelay = New CDelay(2, Me)
        'group 8 - MF Output
        Me._MFHighPass = New CPass(Me, True, 24)
        Me._MFLowPass = New CPass(Me, False, 24)
        For i As Integer = 0 To 3
            Me._MFEqualizer(i) = New CEqualizer(Me)
        Next
        Me._MFGain = New CGain(Me)
        Me._MFDelay = New CDelay(1, Me)
        'group 7 - Mixers 
        Me._AnalogOverrideMixer = New CMixer(2, 1, Me)
        Me._DuckerMixer = New CMixer(2, 1, Me)

        ' group 8 - amp info
        Me._VoltMeters = New CMeters(2, Me)
        Me._CurrentMeters = New CMeters(2, Me)
        Me._LFPeak = New CCompressor(Me)
        Me._LFThermal = New CCompressor(Me)
        Me._LFExcursion = New CEqualizer(Me)
        Me._LFFeedbackGainV = New CGain(Me)
        Me._LFFeedbackGainI = New CGain(Me)
        Me._MFPeak = New CCompressor(Me)
        Me._MFThermal = New CCompressor(Me)
        Me._MFExcursion = New CEqualizer(Me)
        Me._MFFeedbackGainV = New CGain(Me)
        Me._MFFeedbackGainI = New CGain(Me)


        Me._Temp = 0
        Me._FormLocated = False 'has it been moved to the user's last location
        ' This must run last, after every block above exists, because setOffsets writes straight
        ' into their offset properties. Called any earlier, it would meet Nothing references.
        setOffsets()
    End Sub

    'OIDs
    Public Overrides Sub setOffsets()

        ' Shared prefixes for the read/write and read-only groups. The per-block values below are
        ' short offsets kept separately from these prefixes.
        Me._Prefix = "1.3.6.1.4.1.2680.1.4.2.58.37.7.22.61.3.2.1.2." 'R/W
        Me._PrefixRO = "1.3.6.1.4.1.2680.1.4.2.58.37.7.22.61.3.4.1.2." 'RO
        'channel 1
        Me._PresenceCN1.OffsetPresence = "4"
        Me._PresenceCN2.OffsetPresence = "3"

        'channel 2
        Me._PresenceA1.OffsetPresence = "15"
        Me._PresenceA2.OffsetPresence = "5"

        'group 1
        Me._MainInputSelect.OffsetOuts = Split("41 42")
        ' Split with its default delimiter breaks on spaces, so "101 102" becomes the two-element
        ' array of "101" and "102".
        Me._CNOutputSelect.OffsetOuts = Split("101 102")
        Me._AudioTestSelect.OffsetOuts = Split("65")


        ' Each meter array has two entries, matching the count of 2 passed to CMeters in
        ' standardSetup. RMS and peak offsets sit side by side, for example 21 and 22.
        Me._InputMeters.OffsetsRMS = Split("21 25")
        Me._InputMeters.OffsetsPeak = Split("22 26")

        Me._OutputMeters.OffsetsRMS = Split("113 117")
        Me._OutputMeters.OffsetsPeak = Split("114 118")

        Me._SineTone.OffsetFrequency = "3"
        Me._SineTone.OffsetGain = "4"
        Me._PinkTone.OffsetGain = "1"

        ' The ducker takes a single value for all its read/write offsets, while its active flag
        ' gets an offset of its own.
        Me._Ducker.SetAllRWOffsets("66")
        Me._Ducker.OffsetActive = "19"

        Me._NoiseGate.OffsetBypass = "48"
        Me._NoiseGate.OffsetDepth = "47"
        Me._NoiseGate.OffsetHold = "46"
        Me._NoiseGate.OffsetOpen = "13"
        Me._NoiseGate.OffsetThreshold = "45"

        'group 2
        Me._UserHighPass.SetOffsets("120")
        Me._UserLowPass.SetOffsets("132")
        Me._UserCompressor.SetOffsets("143", "63")

        Me._UserGain.OffsetGain = "150"
        Me._UserDelay.OffsetDelay = "154"
        Me._UserHighShelf.OffsetFrequency = "161"
        Me._UserHighShelf.OffsetGain = "162"
        Me._UserLowShelf.OffsetFrequency = "157"
        Me._UserLowShelf.OffsetGain = "158"
        ' Each user EQ band takes three consecutive offsets, and the sum then skips ahead, giving
        ' a stride of six. Band 0 gets 165, 166 and 167, band 1 starts at 171, and band 7 ends
        ' with 207, 208 and 209. Changing the start or a step moves every later band.
        Dim runningSum As Integer = 165
        For i As Integer = 0 To 7
            Me._UserEqualizer(i).OffsetBandwidth = runningSum
            runningSum += 1
            Me._UserEqualizer(i).OffsetFrequency = runningSum
            runningSum += 1
            Me._UserEqualizer(i).OffsetGain = runningSum
            runningSum += 4
        Next 'i
        Me._CNOutput1Gain.OffsetGain = "105"
        Me._CNOutput2Gain.OffsetGain = "106"




        Me._BypassFilterSelect.OffsetOuts = Split("213")
        Me._PostBypassGain.OffsetGain = "215"
        Me._DelayLoopSelect.OffsetOuts = Split("240")
        ' All-pass filters use a stride of four, A then B. Filter 0 gets 218 and 219, filter 1
        ' gets 222 and 223, and filter 4 gets 234 and 235, which stays below the 238 used by
        ' _AllPassSelect.
        runningSum = 218
        For i As Integer = 0 To 4
            Me._AllPassFilters(i).OffsetA = runningSum
            runningSum += 1
            Me._AllPassFilters(i).OffsetB = runningSum
            runningSum += 3
        Next
        Me._AllPassSelect.OffsetOuts = Split("238")

        Me._LFHighPass.SetOffsets("292")
        Me._LFLowPass.SetOffsets("304")
        ' Same six-step layout as the user bands: LF band 0 gets 314 to 316 and band 3 gets 332 to
        ' 334, below the 339 used by _LFGain.
        runningSum = 314
        For i As Integer = 0 To 3
            Me._LFEqualizer(i).OffsetBandwidth = runningSum
            runningSum += 1
            Me._LFEqualizer(i).OffsetFrequency = runningSum
            runningSum += 1
            Me._LFEqualizer(i).OffsetGain = runningSum
            runningSum += 4
        Next
        Me._LFGain.OffsetGain = "339"
        Me._LFDelay.OffsetDelay = "369"

        Me._MFHighPass.SetOffsets("244")
        Me._MFLowPass.SetOffsets("256")
        ' MF bands run from 266 to 268 for band 0 up to 284 to 286 for band 3, ending below the
        ' 292 passed to _LFHighPass.
        runningSum = 266
        For i As Integer = 0 To 3
            Me._MFEqualizer(i).OffsetBandwidth = runningSum
            runningSum += 1
            Me._MFEqualizer(i).OffsetFrequency = runningSum
            runningSum += 1
            Me._MFEqualizer(i).OffsetGain = runningSum
            runningSum += 4
        Next
        Me._MFGain.OffsetGain = "340"
        Me._MFDelay.OffsetDelay = "343"

        Me._AnalogOverrideMixer.OffsetIns = Split("62 63")
        Me._DuckerMixer.OffsetIns = Split("74 75")

        ' Volt and current meter offsets interleave: volt uses 33, 34, 41 and 42, and current uses
        ' 37, 38, 45 and 46. Shifting one set can land on the other.
        Me._VoltMeters.OffsetsRMS = Split("33 41")
        Me._VoltMeters.OffsetsPeak = Split("34 42")
        Me._CurrentMeters.OffsetsRMS = Split("37 45")
        Me._CurrentMeters.OffsetsPeak = Split("38 46")
        Me._LFPeak.SetOffsets("387", "111")
        Me._LFThermal.SetOffsets("379", "108")
        Me._MFPeak.SetOffsets("361", "103")
        Me._MFThermal.SetOffsets("353", "100")
        Me._LFExcursion.OffsetBandwidth = "372"
        Me._LFExcursion.OffsetFrequency = "373"
        Me._LFExcursion.OffsetGain = "374"
        Me._MFExcursion.OffsetBandwidth = "346"
        Me._MFExcursion.OffsetFrequency = "347"
        Me._MFExcursion.OffsetGain = "348"
        Me._LFFeedbackGainV.OffsetGain = "88"
        Me._LFFeedbackGainI.OffsetGain = "89"
        Me._MFFeedbackGainV.OffsetGain = "90"
        Me._MFFeedbackGainI.OffsetGain = "91"
    End Sub
    'pull values

    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing) ' basically everything
        RaiseSyncStart()
        EnforcePersistenceOn()
        EnforceSerialFormat()
        EnforceSerialBaudRate(_noniconyxBaudRate)
        EnforceDSPOn()
        SendStateReq()
        ReadModel()
        ReadName()
        ReadLocation()
        ReadLatencySRate()
        SendFetchSerialNumber()

        ' Checked after ReadLatencySRate has run. Only 48000 and 96000 send a rate command; any
        ' other value, including 0, sends nothing.
        If _SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf _SampleRate = 96000 Then
            SendSampleRate96k()
        End If
        RxBundles.ReadAllValues()
        TxBundles.ReadAllValues()
        ' GetAllSubCounts is reached through a cast to CTxBundles. standardSetup in this class
        ' assigns a CTxBundles, so the cast matches what it builds.
        CType(TxBundles, CTxBundles).GetAllSubCounts()
        SendFetchPassword()
        SendFetchAlarmStatus()
        _MainInputSelect.ReadAllValues()
        _CNOutputSelect.ReadAllValues()
        _AudioTestSelect.ReadAllValues() 'no real data for this
        _SineTone.ReadAllValues()
        _PinkTone.ReadAllValues()
        _Ducker.ReadAllValues()
        _NoiseGate.ReadAllValues()
        EnforceNoiseGateNotBypassed()
        _InputMeters.ReadAllValues()
        _InputMeters.EnforceMeterBallistics()
        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()

        _VoltMeters.ReadAllValues()
        _VoltMeters.EnforceMeterBallistics()

        _CurrentMeters.ReadAllValues()
        _CurrentMeters.EnforceMeterBallistics()


        'group 2
        _UserHighPass.ReadAllValues()
        _UserLowPass.ReadAllValues()
        _UserCompressor.ReadAllValues()
        _UserGain.ReadAllValues()
        _UserDelay.ReadAllValues()

        _UserHighShelf.ReadAllValues()
        ' Bypass is derived from the gain just read, so it must follow ReadAllValues. A shelf
        ' whose gain equals 0 is marked bypassed, and any other gain leaves it active.
        _UserHighShelf.Bypass = _UserHighShelf.Gain.Equals(0)

        _UserLowShelf.ReadAllValues()
        UserLowShelf.Bypass = _UserLowShelf.Gain.Equals(0)

        ' Each user EQ band follows the same rule: a band whose read gain equals 0 is bypassed.
        For i = 0 To 7
            _UserEqualizer(i).ReadAllValues()
            _UserEqualizer(i).Bypass = _UserEqualizer(i).Gain.Equals(0)
        Next i


        _CNOutput1Gain.ReadAllValues()
        _CNOutput2Gain.ReadAllValues()


        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()
        _DelayLoopSelect.ReadAllValues()
        For i As Integer = 0 To 4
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
    ''' Only the input routing, test tones and user blocks are written. Meters, CN output gains, the
    ''' all-pass, LF and MF sections, the peak, thermal, excursion and feedback blocks, and the
    ''' mixers are read back. The ducker and noise gate are neither written nor read here.
    ''' </summary>
    Public Overrides Sub pushAllValues(Optional ByVal state As Object = Nothing)
        RaiseSyncStart()
        ' The model is read, while name and location are written, so the unit receives the name
        ' and location held in this object.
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
        SendFetchPassword()

        ' The local flag is cleared together with the off command so that the two agree.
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


        _MainInputSelect.WriteAllValues()
        _CNOutputSelect.WriteAllValues()

        _AudioTestSelect.WriteAllValues() 'no real data for this

        _SineTone.WriteAllValues()
        _PinkTone.WriteAllValues()

        'group 2
        _UserHighPass.WriteAllValues()
        _UserLowPass.WriteAllValues()
        _UserCompressor.WriteAllValues()
        _UserGain.WriteAllValues()
        _UserDelay.WriteAllValues()
        _UserHighShelf.WriteAllValues()
        _UserLowShelf.WriteAllValues()
        For i = 0 To 7
            _UserEqualizer(i).WriteAllValues()
        Next i

        ' From here on, blocks are read rather than written, so the unit's values replace those
        ' held in these objects.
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
        For i As Integer = 0 To 4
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

        'give the bundles I'm associated with the data they require
        Me._RxBundles.SetAllBundles()

        ' For each bundle set, SetAllBundles runs before PushIOAssignments, Rx first and then Tx,
        ' so the pushed assignments reflect what was just set.
        _RxBundles.PushIOAssignments()

        Me._TxBundles.SetAllBundles()
        _TxBundles.PushIOAssignments()

        RaiseSyncEnd()
    End Sub


    ''' <summary>
    ''' Writes one Amp element carrying isIC, model and version attributes, then identity and
    ''' window-position elements, then one child element per listed block. The user EQ bands are
    ''' named userequalizer1 to userequalizer8 from indices 0 to 7. Any exception returns False;
    ''' True is returned only when every write completes.
    ''' </summary>
    Public Overrides Function WriteProjectStats(ByRef outfile As Xml.XmlWriter) As Boolean
        Try
            outfile.WriteStartElement("Amp")
            outfile.WriteAttributeString("isIC", False)
            outfile.WriteAttributeString("model", Me.UnitModel)
            outfile.WriteAttributeString("version", Me.DSPversion)
            outfile.WriteElementString("MAC", MACAddress(0))
            outfile.WriteElementString("name", Me.Name)
            outfile.WriteElementString("location", Me.Location)
            outfile.WriteElementString("locationX", Me.FormLocation.X)
            outfile.WriteElementString("locationY", Me.FormLocation.Y)

            outfile.WriteStartElement("maininput")
            Me._MainInputSelect.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("cnoutput")
            Me._CNOutputSelect.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("sinetest")
            Me._SineTone.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("pinktest")
            Me._PinkTone.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("usergain")
            Me._UserGain.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteElementString("outvolume", Me._DACvol)

            outfile.WriteStartElement("userdelay")
            Me._UserDelay.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("userhighpass")
            Me._UserHighPass.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("userlowpass")
            Me._UserLowPass.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("usercompressor")
            Me._UserCompressor.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("userhighshelf")
            Me._UserHighShelf.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("userlowshelf")
            Me._UserLowShelf.Write_Stats(outfile)
            outfile.WriteEndElement()


            For indexCount = 0 To 7

                outfile.WriteStartElement("userequalizer" & (indexCount + 1).ToString)
                Me._UserEqualizer(indexCount).Write_Stats(outfile)
                outfile.WriteEndElement()

            Next indexCount

            outfile.WriteElementString("samplerate", Me.SampleRate)
            ' CInt rounds half to even, so a latency of 2.5 is written as 2 and 3.5 as 4.
            outfile.WriteElementString("latency", CInt(Me.Latency))

            outfile.WriteStartElement("txInfo")
            Me._TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("rxInfo")
            Me._RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteElementString("monitor", Me._isMonitor)

            outfile.WriteEndElement()

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The check is passed on unchanged to CheckBlownActive.
    ''' </summary>
    Protected Overrides Sub CheckBlown()
        CheckBlownActive()
    End Sub

    ''' <summary>
    ''' There are three outcomes. A qualifying FPGA version sets the scaled chip limit, rereads the
    ''' delay, fetches the chip values and returns without touching TotalDelay. Otherwise a
    ''' non-empty MAC gives 0, and an empty MAC, as left by the parameterless constructor, gives the
    ''' scaled limit, after which TotalDelay takes the reread user delay.
    ''' </summary>
    Protected Overrides Sub CalcMaxDelay()
        If Not Equals(_FPGAversion, Nothing) And Not Equals(_FPGAversion, "") Then
            ' The last character is compared by code point, so only uppercase H through Z pass. A
            ' version ending in "J" takes this path, while one ending in "G", a digit or a
            ' lowercase letter falls through.
            If _FPGAversion.Chars(_FPGAversion.Length - 1) > "G"c And _FPGAversion.Chars(_FPGAversion.Length - 1) <= "Z"c Then
                ' At 48000 the divisor is 1 and the limit is 170; at 96000 the divisor is 2 and
                ' the limit is 85, so the limit halves as the rate doubles.
                _MaxDelayForChipChannel = 170 / (SampleRate / 48000) ' 170 is roughly the max delay in the chip
                UserDelay.ReadAllValues()
                SendFetchDelayChipVals()
                Return
            End If
        End If

        If Me.MACAddress(0) <> "" Then
            _MaxDelayForChipChannel = 0 ' Technical max is 12307 but pushing 12307 has been known to crash the WPA
        Else
            _MaxDelayForChipChannel = 170 / (SampleRate / 48000) ' 170 is roughly the max delay in the chip
        End If
        ' The delay is reread first so that TotalDelay takes the value just fetched rather than an
        ' older one.
        UserDelay.ReadAllValues()
        TotalDelay = UserDelay.Value

    End Sub

End Class

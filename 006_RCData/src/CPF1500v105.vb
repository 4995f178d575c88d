''' <summary>
''' Settings model for one PF1-500R unit: creates the processing blocks, assigns their device
''' offsets, syncs them with the unit and saves them to a project file.
''' </summary>
Public Class CPF1500v105
    Inherits CAmp

#Region "Constructors"
    ''' <summary>
    ''' Builds an instance with no MAC and no controller. It never contacts a unit, so CalcMaxDelay
    ''' takes its empty-MAC branch.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        MACAddress(0) = ""
        _MaxDelayForChipChannel = 0
        standardSetup()
    End Sub
    ''' <summary>
    ''' Reads name, location and model only after standardSetup, because standardSetup sets _Name
    ''' and the model fields to defaults that would overwrite anything read earlier.
    ''' </summary>
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        _CommController = NewCommController
        MACAddress(0) = NewMAC
        AmIAlive = True
        WasIKilled = False
        standardSetup()
        ReadName()
        ReadLocation()
        ReadModel()
    End Sub
    ''' <summary>
    ''' Creates every block before setOffsets runs. A subclass override must create all the fields
    ''' setOffsets touches, or setOffsets throws a NullReferenceException.
    ''' </summary>
    Protected Overridable Sub standardSetup()
        'default values: people change these, imported data will overwrite everything here.
        _Name = "RH Speaker"
        _Location = ""
        _UnitModel = "Unknown"
        _AmpModel = "PF1-500R"
        _SpeakerModel = "Unknown"

        'populate enabled table
        'standard things
        _EnabledTable.Add("Input", True)
        _EnabledTable.Add("Ducker", True)
        _EnabledTable.Add("Compressor", True)
        ' The keys are EQ1 to EQ8, 1-based, while _UserEqualizer below is indexed 0 to 7.
        For ctr As Int32 = 1 To 8
            _EnabledTable.Add("EQ" & ctr.ToString, True)
        Next
        _EnabledTable.Add("HighPass", True)
        _EnabledTable.Add("LowPass", True)
        _EnabledTable.Add("HighShelf", True)
        _EnabledTable.Add("LowShelf", True)

        'now assign standard models
        _BlockSize = 16
        'RxBundles
        _RxBundles = New CRxBundles(Me, 2, 2)

        'TxBundles
        _TxBundles = New CTxBundles(Me, 2, 2)

        'presences
        _PresenceCN1 = New CPresence(Me)
        _PresenceCN2 = New CPresence(Me)
        _PresenceA1 = New CPresence(Me)
        _PresenceA2 = New CPresence(Me)

        'routers
        _MainInputSelect = New CRouter(6, 2, Me)
        _CNOutputSelect = New CRouter(8, 2, Me)

        'gains
        _CNOutput1Gain = New CGain(Me)
        _CNOutput2Gain = New CGain(Me)

        'test tables
        _AudioTestSelect = New CRouter(3, 1, Me)
        _InputMeters = New CMeters(2, Me)
        _OutputMeters = New CMeters(2, Me)
        _SineTone = New CSineTone(Me)
        _PinkTone = New CPinkTone(Me)
        _Ducker = New CDucker(Me)
        _NoiseGate = New CGate(Me)

        'user-modifiable items
        _UserHighPass = New CPass(Me, True, 24)
        _UserHighPass.Frequency = 100
        _UserHighPass.Type = "Bessel"
        _UserLowPass = New CPass(Me, False, 24)
        _UserLowPass.Frequency = 8000
        _UserLowPass.Type = "Bessel"
        _UserCompressor = New CCompressor(Me)
        'no initialization necessary for CCompressor

        _UserGain = New CGain(Me)
        _UserGain.UserLevel = True

        _UserDelay = New CDelay(18, Me)

        _UserHighShelf = New CShelf(Me, True)
        _UserHighShelf.Frequency = 8000
        _UserLowShelf = New CShelf(Me, False)
        _UserLowShelf.Frequency = 100
        For ctr As Int32 = 0 To 7
            _UserEqualizer(ctr) = New CEqualizer(Me)
        Next
        _UserEqualizer(0).Frequency = 63
        _UserEqualizer(1).Frequency = 125
        _UserEqualizer(2).Frequency = 315
        _UserEqualizer(3).Frequency = 630
        _UserEqualizer(4).Frequency = 1000
        _UserEqualizer(5).Frequency = 2000
        _UserEqualizer(6).Frequency = 5000
        _UserEqualizer(7).Frequency = 10000

        'Low Band blocks
        'bypass switches
        For ctr As Int32 = 0 To 4
            _AllPassFilters(ctr) = New CAllPass(Me)
        Next
        _AllPassSelect = New CRouter(6, 1, Me)
        _BypassFilterSelect = New CRouter(2, 1, Me)
        _PostBypassGain = New CGain(Me)
        _DelayLoopSelect = New CRouter(3, 1, Me)
        'filters and gains
        _LFHighPass = New CPass(Me, True, 24)
        _LFLowPass = New CPass(Me, False, 24)
        For ctr As Int32 = 0 To 3
            _LFEqualizer(ctr) = New CEqualizer(Me)
        Next

        _LFGain = New CGain(Me)
        _LFDelay = New CDelay(2, Me)

        'Mid Band Blocks
        _MFHighPass = New CPass(Me, True, 24)
        _MFLowPass = New CPass(Me, False, 24)
        For ctr As Int32 = 0 To 3
            _MFEqualizer(ctr) = New CEqualizer(Me)
        Next
        _MFGain = New CGain(Me)
        _MFDelay = New CDelay(1, Me)

        'mixers
        _AnalogOverrideMixer = New CMixer(2, 1, Me)
        _DuckerMixer = New CMixer(2, 1, Me)

        'limiter blocks LF
        _VoltMeters = New CMeters(1, Me)
        _CurrentMeters = New CMeters(1, Me)
        _LFPeak = New CCompressor(Me)
        _LFThermal = New CCompressor(Me)
        _LFExcursion = New CEqualizer(Me)
        _LFFeedbackGainV = New CGain(Me)
        _LFFeedbackGainI = New CGain(Me)

        'MF limiter blocks
        _MFPeak = New CCompressor(Me)
        _MFThermal = New CCompressor(Me)
        _MFExcursion = New CEqualizer(Me)
        _MFFeedbackGainV = New CGain(Me)
        _MFFeedbackGainI = New CGain(Me)

        'non-UI things
        _Temp = 0
        _FormLocated = False

        ' Runs last because it writes offsets into the objects created above. Any block created
        ' after this call keeps no offsets.
        setOffsets() 'need to do this one last
    End Sub
#End Region

#Region "fetching offsets"
    Public Overrides Sub setOffsets()
        'sets the OID prefix values.
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.58.37.7.22.61.3.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.58.37.7.22.61.3.4.1.2."

        'now assign offsets to utilized items
        'presences
        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "15"
        _PresenceA2.OffsetPresence = "5"

        'routers
        _MainInputSelect.OffsetOuts = Split("41 42", " ")
        _CNOutputSelect.OffsetOuts = Split("101 102", " ")

        'AudioTestSelect is used for mapping to Audio Test.  Analog Override Mapped Mixer handles pink noise
        _AudioTestSelect.OffsetOuts = Split("65", " ")

        'test things
        _InputMeters.OffsetsRMS = Split("21 25", " ")
        _InputMeters.OffsetsPeak = Split("22 26", " ")
        _OutputMeters.OffsetsRMS = Split("113 117", " ")
        _OutputMeters.OffsetsPeak = Split("114 118", " ")

        'tones
        _SineTone.OffsetFrequency = "3"
        _SineTone.OffsetGain = "4"
        _PinkTone.OffsetGain = "1"

        'ducker
        _Ducker.SetAllRWOffsets("66")
        _Ducker.OffsetActive = "19"

        'gate
        _NoiseGate.OffsetBypass = "48"
        _NoiseGate.OffsetDepth = "47"
        _NoiseGate.OffsetHold = "46"
        _NoiseGate.OffsetOpen = "13"
        _NoiseGate.OffsetThreshold = "45"


        'tools

        _UserHighPass.SetOffsets("120")
        _UserLowPass.SetOffsets("132")
        _UserCompressor.SetOffsets("143", "63")
        _UserGain.OffsetGain = "150"
        _UserDelay.OffsetDelay = "154"
        _UserHighShelf.OffsetFrequency = "161"
        _UserHighShelf.OffsetGain = "162"
        _UserLowShelf.OffsetFrequency = "157"
        _UserLowShelf.OffsetGain = "158"

        'maybe a slightly more rational way to do this?
        Dim offset As Int32 = 165
        ' Each band takes a stride of 6: bandwidth, frequency and gain, then 3 unused. Band 0 is
        ' 165/166/167, band 1 is 171/172/173, and band 7 is 207/208/209.
        For ctr As Int32 = 0 To 7
            _UserEqualizer(ctr).OffsetBandwidth = CStr(offset)
            offset += 1
            _UserEqualizer(ctr).OffsetFrequency = CStr(offset)
            offset += 1
            _UserEqualizer(ctr).OffsetGain = CStr(offset)
            offset += 4
        Next

        'non-UI-modifiable items

        'CNOutput Gains
        _CNOutput1Gain.OffsetGain = "105"
        _CNOutput2Gain.OffsetGain = "106"

        'BypassFilter Switching
        _BypassFilterSelect.OffsetOuts = Split("213", " ")
        _PostBypassGain.OffsetGain = "215"

        'All pass filters and Delay Loop
        _DelayLoopSelect.OffsetOuts = Split("240", " ")

        ' Each filter takes a stride of 4: A, B, then 2 unused. Filter 0 is 218/219 and filter 4
        ' is 234/235, which ends below _AllPassSelect at 238.
        offset = 218
        For ctr As Int32 = 0 To 4
            _AllPassFilters(ctr).OffsetA = CStr(offset)
            offset += 1
            _AllPassFilters(ctr).OffsetB = CStr(offset)
            offset += 3
        Next
        _AllPassSelect.OffsetOuts = Split("238", " ")

        'Low Band blocks
        _LFHighPass.SetOffsets("292")
        _LFLowPass.SetOffsets("304")
        ' Same stride-6 layout as the user bands. Band 3 ends at 332/333/334, before _LFGain at
        ' 339.
        offset = 314
        For ctr As Int32 = 0 To 3
            _LFEqualizer(ctr).OffsetBandwidth = CStr(offset)
            offset += 1
            _LFEqualizer(ctr).OffsetFrequency = CStr(offset)
            offset += 1
            _LFEqualizer(ctr).OffsetGain = CStr(offset)
            offset += 4
        Next
        _LFGain.OffsetGain = "339"
        _LFDelay.OffsetDelay = "369"

        'Mid Band Blocks
        _MFHighPass.SetOffsets("244")
        _MFLowPass.SetOffsets("256")
        ' Band 3 ends at 284/285/286.
        offset = 266
        For ctr As Int32 = 0 To 3
            _MFEqualizer(ctr).OffsetBandwidth = CStr(offset)
            offset += 1
            _MFEqualizer(ctr).OffsetFrequency = CStr(offset)
            offset += 1
            _MFEqualizer(ctr).OffsetGain = CStr(offset)
            offset += 4
        Next
        _MFGain.OffsetGain = "340"
        _MFDelay.OffsetDelay = "343"

        'mixers
        _AnalogOverrideMixer.OffsetIns = Split("62 63", " ")
        _DuckerMixer.OffsetIns = Split("74 75", " ")

        'limiter blocks LF
        _VoltMeters.OffsetsRMS = Split("33")
        _VoltMeters.OffsetsPeak = Split("34")
        _CurrentMeters.OffsetsRMS = Split("37")
        _CurrentMeters.OffsetsPeak = Split("38")
        _LFPeak.SetOffsets("387", "111")
        _LFThermal.SetOffsets("379", "108")
        _LFExcursion.OffsetBandwidth = "372"
        _LFExcursion.OffsetFrequency = "373"
        _LFExcursion.OffsetGain = "374"

        'MF limiter blocks
        _MFPeak.SetOffsets("361", "103")
        _MFThermal.SetOffsets("353", "100")
        _MFExcursion.OffsetBandwidth = "346"
        _MFExcursion.OffsetFrequency = "347"
        _MFExcursion.OffsetGain = "348"

        'misc useful things
        _LFFeedbackGainV.OffsetGain = "88"
        _LFFeedbackGainI.OffsetGain = "89"
        _MFFeedbackGainV.OffsetGain = "90"
        _MFFeedbackGainI.OffsetGain = "91"
    End Sub
#End Region

#Region "Get info from device"
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)

        RaiseSyncStart()

        'Put unit in a state where communication is minimum reliable
        'These commands are used to wake the unit up and encourage it to do some standard communication things

        EnforcePersistenceOn()
        EnforceSerialFormat()
        EnforceSerialBaudRate(_noniconyxBaudRate)
        EnforceDSPOn()
        ReadModel()

        'get basic unit information
        ReadName()
        ReadLocation()
        ReadLatencySRate()

        SendFetchSerialNumber()
        ' Only 48000 and 96000 are sent back to the unit. Any other rate sends nothing.
        If _SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf _SampleRate = 96000 Then
            SendSampleRate96k()
        End If

        RxBundles.ReadAllValues()
        TxBundles.ReadAllValues()
        ' The cast relies on standardSetup assigning a CTxBundles. Any other type throws
        ' InvalidCastException here.
        CType(TxBundles, CTxBundles).GetAllSubCounts()

        'genuinely useful sends
        'get password
        SendFetchPassword()

        'unit state
        SendFetchAlarmStatus()
        'can't read turnon as there is no associated OID.

        'convenience objects for Begin routing/audio test settings dialog
        _MainInputSelect.ReadAllValues()
        _CNOutputSelect.ReadAllValues()
        _AudioTestSelect.ReadAllValues()

        'convenience objects for Begin routing/audio test settings dialog
        _SineTone.ReadAllValues()
        _PinkTone.ReadAllValues()
        _Ducker.ReadAllValues()
        _NoiseGate.ReadAllValues()
        ' Overrides whatever bypass state the gate read just returned.
        EnforceNoiseGateNotBypassed()

        'meters
        _InputMeters.ReadAllValues()
        ' Ballistics are enforced right after each read, so the ballistics just read do not
        ' persist.
        _InputMeters.EnforceMeterBallistics()
        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()

        _VoltMeters.ReadAllValues()
        _VoltMeters.EnforceMeterBallistics()
        _CurrentMeters.ReadAllValues()
        _CurrentMeters.EnforceMeterBallistics()

        'send requests for all user blocks
        _UserHighPass.ReadAllValues()
        _UserLowPass.ReadAllValues()
        _UserCompressor.ReadAllValues()
        _UserGain.ReadAllValues()
        _UserDelay.ReadAllValues()
        _UserHighShelf.ReadAllValues()
        ' Bypass is not read from the unit. It is derived and set only when the read gain equals
        ' exactly 0.0, so any nonzero gain counts as active.
        _UserHighShelf.Bypass = _UserHighShelf.Gain.Equals(0.0)
        _UserLowShelf.ReadAllValues()
        UserLowShelf.Bypass = _UserLowShelf.Gain.Equals(0.0)
        For ctr As Int32 = 0 To 7
            _UserEqualizer(ctr).ReadAllValues()
            _UserEqualizer(ctr).Bypass = _UserEqualizer(ctr).Gain.Equals(0.0)
        Next

        'get Low part of CN output gains
        _CNOutput1Gain.ReadAllValues()
        _CNOutput2Gain.ReadAllValues()

        'get Low things
        'gain switching
        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()
        'delay switching
        _DelayLoopSelect.ReadAllValues()
        'allpass filters
        For ctr As Int32 = 0 To 4
            _AllPassFilters(ctr).ReadAllValues()
        Next
        'Delay allpass loop
        _AllPassSelect.ReadAllValues()
        'Filters
        _LFHighPass.ReadAllValues()
        _LFLowPass.ReadAllValues()
        For ctr As Int32 = 0 To 3
            _LFEqualizer(ctr).ReadAllValues()
        Next

        'gain, delay
        _LFGain.ReadAllValues()
        _LFDelay.ReadAllValues()

        'get Limiter blocks LF
        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()
        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()

        'get mid things
        'filters
        _MFHighPass.ReadAllValues()
        _MFLowPass.ReadAllValues()
        For ctr As Int32 = 0 To 3
            _MFEqualizer(ctr).ReadAllValues()
        Next

        'gain, delay
        _MFGain.ReadAllValues()
        _MFDelay.ReadAllValues()

        'get Limiter blocks MF
        _MFPeak.ReadAllValues()
        _MFThermal.ReadAllValues()
        _MFExcursion.ReadAllValues()
        _MFFeedbackGainV.ReadAllValues()
        _MFFeedbackGainI.ReadAllValues()


        'mixers
        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        'get voltages (for shutdown info purposes)
        SendDACvolReq()
        SendStateReq()

        RaiseSyncEnd()

    End Sub
#End Region

#Region "Set info in device"
    ''' <summary>
    ''' Only the routing, tone and user blocks are written. Everything from the meters down is read
    ''' back, so values held locally for those blocks are replaced by the unit's and never reach the
    ''' device.
    ''' </summary>
    Public Overrides Sub pushAllValues(Optional ByVal state As Object = Nothing)

        RaiseSyncStart()

        'ENFORCE TASKS
        'these commands are used to wake the unit up and encourage it to do some standard communication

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

        ' Clears the local flag as well as sending, so the model matches the LED state just sent.
        LEDOn = False
        SendLEDOff()

        'check states
        SendStateReq()
        SendFetchRelay()
        SendFetchAlarmStatus()
        SendDACvolReq()
        If _SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf _SampleRate = 96000 Then
            SendSampleRate96k()
        End If

        'convenience objects for Begin routing/audio test settings dialog
        _MainInputSelect.WriteAllValues()
        _CNOutputSelect.WriteAllValues()
        _AudioTestSelect.WriteAllValues()

        'convenience objects for Begin Audio Test Settings
        _SineTone.WriteAllValues()
        _PinkTone.WriteAllValues()
        'no writing the Ducker as Analog override mapped mixer takes care of this, as well as pink noise

        'Tools
        _UserHighPass.WriteAllValues()
        _UserLowPass.WriteAllValues()
        _UserCompressor.WriteAllValues()
        _UserGain.WriteAllValues()
        _UserDelay.WriteAllValues()
        _UserHighShelf.WriteAllValues()
        _UserLowShelf.WriteAllValues()
        For ctr As Int32 = 0 To 7
            _UserEqualizer(ctr).WriteAllValues()
        Next

        'ReadBack These items (Meter settings are not to be modified, so this is pointless)
        'metering must be read before writing as unit is not receptive during the metering process
        _InputMeters.ReadAllValues()
        _InputMeters.EnforceMeterBallistics()
        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()

        _VoltMeters.ReadAllValues()
        _VoltMeters.EnforceMeterBallistics()
        _CurrentMeters.ReadAllValues()
        _CurrentMeters.EnforceMeterBallistics()

        'CN output Gain
        _CNOutput1Gain.ReadAllValues()
        _CNOutput2Gain.ReadAllValues()

        'low things are routing related blocks that are not to be modified
        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()

        _DelayLoopSelect.ReadAllValues()

        For ctr As Int32 = 0 To 4
            _AllPassFilters(ctr).ReadAllValues()
        Next

        _AllPassSelect.ReadAllValues()

        'Low Band blocks
        _LFHighPass.ReadAllValues()
        _LFLowPass.ReadAllValues()
        For ctr As Int32 = 0 To 3
            _LFEqualizer(ctr).ReadAllValues()
        Next

        _LFGain.ReadAllValues()
        _LFDelay.ReadAllValues()

        'limiter blocks LF
        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()
        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()

        'Mid Band Blocks
        _MFHighPass.ReadAllValues()
        _MFLowPass.ReadAllValues()
        For ctr As Int32 = 0 To 3
            _MFEqualizer(ctr).ReadAllValues()
        Next
        _MFGain.ReadAllValues()

        _MFDelay.ReadAllValues()
        'limiter blocks mid
        _MFPeak.ReadAllValues()
        _MFThermal.ReadAllValues()
        _MFExcursion.ReadAllValues()
        _MFFeedbackGainV.ReadAllValues()
        _MFFeedbackGainI.ReadAllValues()

        'mixers
        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        ' Bundles are set and pushed after all block reads and writes.
        _RxBundles.SetAllBundles()
        _RxBundles.PushIOAssignments()
        _TxBundles.SetAllBundles()
        _TxBundles.PushIOAssignments()
        RaiseSyncEnd()
    End Sub
#End Region

#Region "project wanderers out"

    Public Overrides Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
        Try
            outfile.WriteStartElement("Amp")
            ' Always "False" for this class.
            outfile.WriteAttributeString("isIC", CStr(False))
            outfile.WriteAttributeString("model", UnitModel)
            outfile.WriteAttributeString("version", DSPversion)
            outfile.WriteElementString("MAC", MACAddress(0))
            outfile.WriteElementString("name", Name)
            outfile.WriteElementString("location", Location)
            ' CStr uses the current culture, which for these integer coordinates gives plain
            ' digits.
            outfile.WriteElementString("locationX", CStr(FormLocation.X))
            outfile.WriteElementString("locationY", CStr(FormLocation.Y))

            'beginrouting
            outfile.WriteStartElement("maininput")
            _MainInputSelect.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("cnoutput")
            _CNOutputSelect.Write_Stats(outfile)
            outfile.WriteEndElement()

            'audio test settings
            outfile.WriteStartElement("sinetest")
            _SineTone.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("pinktest")
            _PinkTone.Write_Stats(outfile)
            outfile.WriteEndElement()

            'userGain
            outfile.WriteStartElement("usergain")
            _UserGain.Write_Stats(outfile)
            outfile.WriteEndElement()

            'master volume
            outfile.WriteElementString("outvolume", CStr(_DACvol))

            'UserDelay
            outfile.WriteStartElement("userdelay")
            _UserDelay.Write_Stats(outfile)
            outfile.WriteEndElement()

            'userHighPass, LowPass, Compressor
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

            'EQ tables
            For ctr As Int32 = 0 To 7
                ' Element names are 1-based, userequalizer1 to userequalizer8, while the array is
                ' 0-based.
                outfile.WriteStartElement("userequalizer" & (ctr + 1).ToString)
                _UserEqualizer(ctr).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next

            'latency, srate, currently nothing supported by the amplifier.

            outfile.WriteElementString("samplerate", CStr(SampleRate))
            outfile.WriteElementString("latency", CStr(Latency))

            'more input section stuff: TxBundles and RxBundles
            outfile.WriteStartElement("txInfo")
            _TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("rxInfo")
            _RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            'monitor
            outfile.WriteElementString("monitor", CStr(_isMonitor))

            ' Closes the "Amp" element opened at the top. Each nested start above has its own
            ' matching end.
            outfile.WriteEndElement()

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function
#End Region

#Region "delay calculations"
    Protected Overrides Sub CheckBlown()
        ' Picks active checking only when the channel and speaker name arrays have equal lengths.
        If _ChannelNames.Length = _SpeakerNames.Length Then
            CheckBlownActive()
        Else
            CheckBlownNone()
        End If
    End Sub
    ''' <summary>
    ''' Sets _MaxDelayForChipChannel. TotalDelay is assigned only on the final path, not on the
    ''' early exit.
    ''' </summary>
    Protected Overrides Sub CalcMaxDelay()
        ' Both tests are Equals calls, so the non-short-circuit And never indexes a null or empty
        ' _FPGAversion. The indexing happens only inside the If.
        If Not Equals(_FPGAversion, Nothing) And Not Equals(_FPGAversion, "") Then
            ' Char ranges compare by code point, so only an uppercase H through Z as the last
            ' character takes this branch.
            Select Case _FPGAversion(_FPGAversion.Length - 1)
                Case "H"c To "Z"c

                    'There's no way to determine what srate the unit is this is the most flexible thing I can think of.
                    _MaxDelayForChipChannel = CUShort(170 / (SampleRate / 48000))
                    UserDelay.ReadAllValues()
                    SendFetchDelayChipVals()
                    Exit Sub
            End Select
        End If

        ' A unit with no MAC gets the rate-scaled maximum. A unit with a MAC whose _FPGAversion does not end
        ' in H to Z gets 0.
        If MACAddress(0) = "" Then
            _MaxDelayForChipChannel = CUShort(170 / (SampleRate / 48000))
        Else
            _MaxDelayForChipChannel = 0
        End If
        UserDelay.ReadAllValues()
        TotalDelay = UserDelay.Value
    End Sub
#End Region

End Class

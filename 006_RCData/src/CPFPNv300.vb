' Represents one networked amplifier unit as a set of DSP block objects (routers, meters, tone
' generators, filters, gains, delays, compressors, equalizers, mixers) that this instance creates
' and owns. Construction calls standardSetup, which builds every block with default values and
' then calls setOffsets to give each block its parameter offsets for this model, alongside two
' dotted identifier prefixes. pullAllValues reads device state into the blocks, while
' pushAllValues writes the user-facing blocks to the device and reads back the rest.
' WriteProjectStats saves a subset of the state as XML. CalcMaxDelay derives the delay limit from
' the amp model, the last character of the FPGA version and the sample rate.
Imports System.Text.RegularExpressions


Public Class CPFPNv300
    Inherits RCData.CAmp

#Region "Initialization"
    
    ''' <summary>
    ''' Builds an instance with no device behind it: the MAC stays empty, no controller is stored
    ''' and nothing is read. The empty MAC matters later, because CalcMaxDelay then computes a delay
    ''' limit from the sample rate instead of setting it to 0.
    ''' </summary>
    Public Sub New()
        MACAddress(0) = ""
        _MaxDelayForChipChannel = 170
        standardSetup()
    End Sub

    ''' <summary>
    ''' standardSetup runs before the three reads because it resets _Name, _Location and _UnitModel
    ''' to their defaults. Calling it after the reads would overwrite whatever they had just set.
    ''' </summary>
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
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
    ''' Only forwards to the base class; this class adds no cleanup of its own.
    ''' </summary>
    Protected Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Order inside this method matters: every block must exist before setOffsets runs at the end,
    ''' because setOffsets assigns into the fields created here.
    ''' </summary>
    Protected Overridable Sub standardSetup()
        _Name = "QZ Speaker"
        _Location = ""
        _UnitModel = "Unknown"
        _AmpModel = "Unknown"
        _SpeakerModel = "Unknown"

        ' Seeds 15 enabled flags, all True: Input, Ducker, Compressor, EQ1 to EQ8, and the four
        ' filter and shelf keys. The EQ keys are numbered from 1 to match the userequalizer1 to
        ' userequalizer8 XML element names.
        _EnabledTable.Add("Input", True)
        _EnabledTable.Add("Ducker", True)
        _EnabledTable.Add("Compressor", True)
        For index As Integer = 1 To 8
            _EnabledTable.Add("EQ" & index.ToString(), True)
        Next
        _EnabledTable.Add("HighPass", True)
        _EnabledTable.Add("LowPass", True)
        _EnabledTable.Add("HighShelf", True)
        _EnabledTable.Add("LowShelf", True)


        _BlockSize = 16

        _RxBundles = New CRxBundles(Me, 2, 2)
        _TxBundles = New CTxBundles(Me, 2, 2)

        'presence
        _PresenceCN1 = New CPresence(Me)
        _PresenceCN2 = New CPresence(Me)
        _PresenceA1 = New CPresence(Me)
        _PresenceA2 = New CPresence(Me)
        'input
        _MainInputSelect = New CRouter(6, 2, Me)
        _CNOutputSelect = New CRouter(6, 2, Me)
        _AudioTestSelect = New CRouter(3, 1, Me)
        _AudioTestSelect(1) = 1

        _InputMeters = New CMeters(2, Me)
        _OutputMeters = New CMeters(2, Me)

        'test tones
        _SineTone = New CSineTone(Me)
        _PinkTone = New CPinkTone(Me)

        'input processing
        _Ducker = New CDucker(Me)
        _NoiseGate = New CGate(Me)
        ' The Boolean picks the high-pass or low-pass side. High-pass and high-shelf blocks use
        ' True and their low counterparts use False. The default user band-pass runs from 100 Hz
        ' to 8000 Hz with Bessel alignment.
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
        ' Creates eight user EQ bands, then gives them ascending default centre frequencies from
        ' 63 Hz to 10 kHz. Index n here corresponds to the EQ(n+1) enabled flag.
        For n As Integer = 0 To 7
            _UserEqualizer(n) = New CEqualizer(Me)
        Next
        _UserEqualizer(0).Frequency = 63
        _UserEqualizer(1).Frequency = 125
        _UserEqualizer(2).Frequency = 315
        _UserEqualizer(3).Frequency = 630
        _UserEqualizer(4).Frequency = 1000
        _UserEqualizer(5).Frequency = 2000
        _UserEqualizer(6).Frequency = 5000
        _UserEqualizer(7).Frequency = 10000

        'lf/mf processing
        For n As Integer = 0 To 4
            _AllPassFilters(n) = New CAllPass(Me)
        Next
        _AllPassSelect = New CRouter(6, 1, Me)
        _BypassFilterSelect = New CRouter(2, 1, Me)
        _PostBypassGain = New CGain(Me)
        _DelayLoopSelect = New CRouter(3, 1, Me)
        _LFHighPass = New CPass(Me, True, 24)
        _LFLowPass = New CPass(Me, False, 24)
        For n As Integer = 0 To 3
            _LFEqualizer(n) = New CEqualizer(Me)
        Next
        _LFGain = New CGain(Me)
        _LFDelay = New CDelay(2, Me)
        'mf processing
        _MFHighPass = New CPass(Me, True, 24)
        _MFLowPass = New CPass(Me, False, 24)
        For n As Integer = 0 To 3
            _MFEqualizer(n) = New CEqualizer(Me)
        Next
        _MFGain = New CGain(Me)
        _MFDelay = New CDelay(1, Me)

        'mixers
        _AnalogOverrideMixer = New CMixer(2, 1, Me)
        _DuckerMixer = New CMixer(2, 1, Me)

        'analog meters
        _VoltMeters = New CMeters(2, Me)
        _CurrentMeters = New CMeters(2, Me)

        'feedback
        _LFFeedbackGainV = New CGain(Me)
        _LFFeedbackGainI = New CGain(Me)
        _MFFeedbackGainV = New CGain(Me)
        _MFFeedbackGainI = New CGain(Me)

        'limiter
        _LFPeak = New CCompressor(Me)
        _LFThermal = New CCompressor(Me)
        _LFLimitLowPass = New CPass(Me, False, 24)
        _LFExcursion = New CEqualizer(Me)

        _MFPeak = New CCompressor(Me)
        _MFThermal = New CCompressor(Me)
        _MFLimitHighPass = New CPass(Me, True, 24)

        _HFPeak = New CCompressor(Me)
        _HFThermal = New CCompressor(Me)
        _HFExcursion = New CEqualizer(Me)

        ' _FormLocated starts False for every new instance.
        _Temp = 0

        _FormLocated = False

        ' Must stay last, because it dereferences every block created above.
        setOffsets()
    End Sub

    ''' <summary>
    ''' Offsets are stored as strings per parameter. The read-write prefix and the read-only prefix
    ''' differ in a single arc. The equalizer loops below assign Integer values, which are converted
    ''' implicitly.
    ''' </summary>
    Public Overrides Sub setOffsets()
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.39.33.39.32.29.1.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.39.33.39.32.29.1.4.1.2."

        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "6"
        _PresenceA2.OffsetPresence = "5"

        ' Splitting on one space turns a list into an array with one entry per router output. For
        ' example, "62 63" becomes {"62","63"} and "77" becomes {"77"}.
        _MainInputSelect.OffsetOuts = Regex.Split("62 63", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("93 94", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("77", " ")

        ' Channel 1 and channel 2 meters use offsets 4 apart: RMS is 34 and 38, and peak is 35 and
        ' 39.
        _InputMeters.OffsetsRMS = Regex.Split("34 38", " ")
        _InputMeters.OffsetsPeak = Regex.Split("35 39", " ")
        _InputMeters.OffsetHoldTime = "80"
        _InputMeters.OffsetPeakDecayTime = "79"
        _InputMeters.OffsetRMSResponse = "78"

        _OutputMeters.OffsetsRMS = Regex.Split("117 121", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("118 122", " ")
        _OutputMeters.OffsetHoldTime = "463"
        _OutputMeters.OffsetPeakDecayTime = "462"
        _OutputMeters.OffsetRMSResponse = "461"

        _SineTone.OffsetFrequency = "3"
        _SineTone.OffsetGain = "4"
        _PinkTone.OffsetGain = "1"

        _Ducker.SetAllRWOffsets("82")
        _Ducker.OffsetActive = "42"
        _NoiseGate.OffsetBypass = "69"
        _NoiseGate.OffsetDepth = "68"
        _NoiseGate.OffsetHold = "67"
        _NoiseGate.OffsetOpen = "31"
        _NoiseGate.OffsetThreshold = "66"
        _UserHighPass.SetOffsets("108")
        _UserLowPass.SetOffsets("120")
        _UserCompressor.SetOffsets("131", "55")
        _UserGain.OffsetGain = "138"
        _UserDelay.OffsetDelay = "142"
        _UserHighShelf.OffsetFrequency = "149"
        _UserHighShelf.OffsetGain = "150"
        _UserLowShelf.OffsetFrequency = "145"
        _UserLowShelf.OffsetGain = "146"
        ' Each band uses three consecutive offsets (bandwidth, frequency, gain) and then advances
        ' by 4 more, a stride of 6. So band 0 is 153/154/155, band 1 is 159/160/161, and band 7 is
        ' 195/196/197.
        Dim bandwidthOffset As Integer = 153
        For n As Integer = 0 To 7
            _UserEqualizer(n).OffsetBandwidth = bandwidthOffset
            bandwidthOffset += 1
            _UserEqualizer(n).OffsetFrequency = bandwidthOffset
            bandwidthOffset += 1
            _UserEqualizer(n).OffsetGain = bandwidthOffset
            bandwidthOffset += 4
        Next

        _BypassFilterSelect.OffsetOuts = Regex.Split("201", " ")
        _PostBypassGain.OffsetGain = "261"
        _DelayLoopSelect.OffsetOuts = Regex.Split("264", " ")
        _LFHighPass.SetOffsets("316")
        _LFLowPass.SetOffsets("328")
        ' The same stride of 6 from 338 gives the LF bands 338/339/340 up to 356/357/358.
        bandwidthOffset = 338
        For n As Integer = 0 To 3
            _LFEqualizer(n).OffsetBandwidth = bandwidthOffset
            bandwidthOffset += 1
            _LFEqualizer(n).OffsetFrequency = bandwidthOffset
            bandwidthOffset += 1
            _LFEqualizer(n).OffsetGain = bandwidthOffset
            bandwidthOffset += 4
        Next
        _LFGain.OffsetGain = "363"
        _LFDelay.OffsetDelay = "393"
        _MFHighPass.SetOffsets("268")
        _MFLowPass.SetOffsets("280")
        ' Starting from 290, the MF bands run from 290/291/292 up to 308/309/310.
        bandwidthOffset = 290
        For n As Integer = 0 To 3
            _MFEqualizer(n).OffsetBandwidth = bandwidthOffset
            bandwidthOffset += 1
            _MFEqualizer(n).OffsetFrequency = bandwidthOffset
            bandwidthOffset += 1
            _MFEqualizer(n).OffsetGain = bandwidthOffset
            bandwidthOffset += 4
        Next
        _MFGain.OffsetGain = "364"
        _MFDelay.OffsetDelay = "367"

        'mixers
        _AnalogOverrideMixer.OffsetIns = Regex.Split("74 75", " ")
        _DuckerMixer.OffsetIns = Regex.Split("90 91", " ")

        _VoltMeters.OffsetsRMS = Regex.Split("13 21", " ")
        _VoltMeters.OffsetsPeak = Regex.Split("14 22", " ")
        _VoltMeters.OffsetHoldTime = "55"
        _VoltMeters.OffsetPeakDecayTime = "54"
        _VoltMeters.OffsetRMSResponse = "53"

        ' The current meters reuse the same hold, decay and response offsets (55, 54, 53) as
        ' _VoltMeters.
        _CurrentMeters.OffsetsRMS = Regex.Split("17 25", " ")
        _CurrentMeters.OffsetsPeak = Regex.Split("18 26", " ")
        _CurrentMeters.OffsetHoldTime = "55"
        _CurrentMeters.OffsetPeakDecayTime = "54"
        _CurrentMeters.OffsetRMSResponse = "53"

        _LFFeedbackGainV.OffsetGain = "49"
        _LFFeedbackGainI.OffsetGain = "50"
        _MFFeedbackGainV.OffsetGain = "51"
        _MFFeedbackGainI.OffsetGain = "52"

        ' Each limiter compressor takes a pair of offsets. The first of each pair falls in the 300
        ' to 400+ range used by the other processing blocks, and the second is below 120.
        _LFPeak.SetOffsets("451", "114")
        _LFThermal.SetOffsets("437", "110")

        _MFPeak.SetOffsets("417", "106")
        _MFThermal.SetOffsets("409", "103")

        _HFPeak.SetOffsets("385", "98")
        _HFThermal.SetOffsets("371", "94")

        _LFExcursion.OffsetBandwidth = "444"
        _LFExcursion.OffsetFrequency = "445"
        _LFExcursion.OffsetGain = "446"

        _HFExcursion.OffsetBandwidth = "378"
        _HFExcursion.OffsetFrequency = "379"
        _HFExcursion.OffsetGain = "380"

        _LFLimitLowPass.SetOffsets("426")
        _MFLimitHighPass.SetOffsets("398")
    End Sub

#End Region

#Region "Property Declarations"
    ''' <summary>
    ''' Writes one Amp element with attributes, identity fields, one child element per serialized
    ''' block, then sample rate, latency, bundles and the monitor flag. LF/MF processing, limiter,
    ''' meter, mixer and feedback blocks are not written. Any exception returns False, and anything
    ''' already written stays in the writer.
    ''' </summary>
    Public Overloads Overrides Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
        Try
            outfile.WriteStartElement("Amp")
            ' CStr(False) writes the text "False".
            outfile.WriteAttributeString("isIC", CStr(False))
            outfile.WriteAttributeString("model", UnitModel)
            outfile.WriteAttributeString("version", DSPversion)
            outfile.WriteElementString("MAC", MACAddress(0))
            outfile.WriteElementString("name", Name)
            outfile.WriteElementString("location", Location)
            outfile.WriteElementString("locationX", FormLocation.X)
            outfile.WriteElementString("locationY", FormLocation.Y)

            'input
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

            ' Element names are numbered from 1, so _UserEqualizer(0) is saved as userequalizer1.
            For n As Integer = 0 To 7
                outfile.WriteStartElement("userequalizer" & (n + 1).ToString())
                _UserEqualizer(n).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next

            outfile.WriteElementString("samplerate", SampleRate)
            ' CInt rounds Latency to a whole number before writing.
            outfile.WriteElementString("latency", CInt(Latency))

            outfile.WriteStartElement("txInfo")
            _TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("rxInfo")
            _RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteElementString("monitor", _isMonitor)

            outfile.WriteEndElement()
        Catch e As Exception
            Return False
        End Try
        Return True
    End Function

#End Region

#Region "Custom Property Declarations"
    Public ReadOnly Property LFLimitLowPass() As CPass
        Get
            Return _LFLimitLowPass
        End Get
    End Property

    Public ReadOnly Property MFLimitHighPass() As CPass
        Get
            Return _MFLimitHighPass
        End Get
    End Property
    
#End Region

#Region "Methods"

#Region "Set Methods"

#End Region

#Region "Send Methods"

#End Region

#Region "Read Methods"

#End Region

#Region "Get Methods"

#End Region

#Region "Sync Methods"
    ''' <summary>
    ''' Raises the sync-start event, forces serial, persistence and DSP settings, reads identity and
    ''' sample rate, then bundles, then every block. Finally it requests DAC volume and state and
    ''' raises the sync-end event, so a listener sees one bracketed sync.
    ''' </summary>
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
        RaiseSyncStart()
        EnforcePersistenceOn()
        EnforceSerialFormat()
        EnforceSerialBaudRate(_noniconyxBaudRate)
        EnforceDSPOn()
        SendFetchRelay()
        ReadModel()
        ReadName()
        ReadLocation()
        ReadLatencySRate()
        SendFetchSerialNumber()
        ' Uses whatever _SampleRate holds at this point. Any value other than 48000 or 96000 (for
        ' example 0) sends no sample-rate command.
        If _SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf _SampleRate = 96000 Then
            SendSampleRate96k()
        End If

        RxBundles.ReadAllValues()
        TxBundles.ReadAllValues()
        ' GetAllSubCounts is not declared on the type of TxBundles, so the cast to CTxBundles is
        ' needed to reach it.
        CType(TxBundles, CTxBundles).GetAllSubCounts()
        SendFetchPassword()
        SendFetchAlarmStatus()

        'input
        _MainInputSelect.ReadAllValues()
        _CNOutputSelect.ReadAllValues()
        _AudioTestSelect.ReadAllValues()
        _SineTone.ReadAllValues()
        _PinkTone.ReadAllValues()

        'input proccessing

        _Ducker.ReadAllValues()
        _NoiseGate.ReadAllValues()
        EnforceNoiseGateNotBypassed()
        _InputMeters.ReadAllValues()
        _InputMeters.EnforceMeterBallistics()
        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()
        'analog meters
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
        ' Bypass is derived from the value just read rather than read from the device. A gain of
        ' exactly 0.0 marks the band bypassed, and any other gain, such as -0.5, marks it active.
        ' The same rule is applied to both shelves and all eight EQ bands.
        _UserHighShelf.Bypass = _UserHighShelf.Gain.Equals(0.0)

        _UserLowShelf.ReadAllValues()
        UserLowShelf.Bypass = _UserLowShelf.Gain.Equals(0.0)

        For n As Integer = 0 To 7
            _UserEqualizer(n).ReadAllValues()
            _UserEqualizer(n).Bypass = _UserEqualizer(n).Gain.Equals(0.0)
        Next

        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()

        _DelayLoopSelect.ReadAllValues()
        For n As Integer = 0 To 4
            _AllPassFilters(n).ReadAllValues()
        Next

        _AllPassSelect.ReadAllValues()
        _LFHighPass.ReadAllValues()
        _LFLowPass.ReadAllValues()
        'lf eq
        For n As Integer = 0 To 3
            _LFEqualizer(n).ReadAllValues()
        Next
        _LFGain.ReadAllValues()

        _LFDelay.ReadAllValues()
        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()

        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()

        _MFPeak.ReadAllValues()
        _MFThermal.ReadAllValues()

        _LFLimitLowPass.ReadAllValues()
        _MFLimitHighPass.ReadAllValues()

        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        SendDACvolReq()
        SendStateReq()

        RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' Writes the name and location, enforces device settings, then writes only the routing, tone
    ''' and user processing blocks. The LF/MF, limiter, meter and mixer blocks are read back instead
    ''' of written. Ducker and noise gate values are neither written nor read here. The bundle
    ''' configuration goes out last.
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
        SendFetchPassword()
        ' The local LEDOn flag is cleared before the LED-off command is sent, so local state
        ' matches what was sent.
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

        For n As Integer = 0 To 7
            _UserEqualizer(n).WriteAllValues()
        Next

        _InputMeters.ReadAllValues()
        _InputMeters.EnforceMeterBallistics()
        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()
        'analog meters
        _VoltMeters.ReadAllValues()
        _VoltMeters.EnforceMeterBallistics()
        _CurrentMeters.ReadAllValues()
        _CurrentMeters.EnforceMeterBallistics()

        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()

        _DelayLoopSelect.ReadAllValues()
        For n As Integer = 0 To 4
            _AllPassFilters(n).ReadAllValues()
        Next

        _AllPassSelect.ReadAllValues()
        _LFHighPass.ReadAllValues()
        _LFLowPass.ReadAllValues()
        'lf eq
        For n As Integer = 0 To 3
            _LFEqualizer(n).ReadAllValues()
        Next
        _LFGain.ReadAllValues()

        _LFDelay.ReadAllValues()
        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()

        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()

        _MFPeak.ReadAllValues()
        _MFThermal.ReadAllValues()

        _LFLimitLowPass.ReadAllValues()
        _MFLimitHighPass.ReadAllValues()

        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        ' Each bundle set is applied with SetAllBundles before its IO assignments are pushed,
        ' receive side first, then transmit side.
        _RxBundles.SetAllBundles()
        _RxBundles.PushIOAssignments()
        _TxBundles.SetAllBundles()
        _TxBundles.PushIOAssignments()

        RaiseSyncEnd()
    End Sub

#End Region

#End Region

#Region "Event Declarations"

#End Region

#Region "Event Hookups"

#End Region

    ''' <summary>
    ''' Chooses a threshold letter by model: M for PF1-200R, G for PF1-500R and PF2-500R, D for
    ''' PN1R, and Z otherwise. If the FPGA version's last character is above that letter and at most
    ''' Z, the limit is 170 scaled by 48000/SampleRate. The method then reads the user delay,
    ''' fetches chip values and returns without setting TotalDelay.
    ''' </summary>
    Protected Overrides Sub CalcMaxDelay()
        If Not Equals(_FPGAversion, Nothing) And Not Equals(_FPGAversion, "") Then
            Dim LastChar As Char
            Dim Chip As Char = "Z"c
            Select Case AmpModel
                Case "PF1-200R"
                    Chip = "M"c
                Case "PF1-500R", "PF2-500R"
                    Chip = "G"c
                Case "PN1R"
                    Chip = "D"c
            End Select
            LastChar = _FPGAversion(_FPGAversion.Length - 1)
            ' With the default letter Z, no character can be both above Z and at most Z, so
            ' unknown models always fall through. Example: model PF1-500R with version ending in H
            ' passes, because H is above G; a version ending in G fails.
            If ((LastChar > Chip) And (LastChar <= "Z"c)) Then
                ' At 48000 Hz this gives 170/1 = 170; at 96000 Hz it gives 170/2 = 85.
                _MaxDelayForChipChannel = CUShort(170 / (SampleRate / 48000))
                UserDelay.ReadAllValues()
                SendFetchDelayChipVals()
                Exit Sub
            End If
        End If

        ' On the fallback path, a unit with a MAC gets a limit of 0, while a unit without a MAC
        ' (the parameterless constructor) gets the sample-rate-scaled 170.
        If (MACAddress(0) <> "") Then
            _MaxDelayForChipChannel = 0
        Else
            _MaxDelayForChipChannel = CUShort(170 / (SampleRate / 48000))
        End If

        UserDelay.ReadAllValues()
        ' Only this fallback path copies the user delay into TotalDelay.
        TotalDelay = UserDelay.Value
    End Sub

    ''' <summary>
    ''' Runs the active check when the channel-name and speaker-name arrays have equal length,
    ''' including when both are empty, and the no-op check otherwise.
    ''' </summary>
    Protected Overrides Sub CheckBlown()
        If _ChannelNames.Length = _SpeakerNames.Length Then
            CheckBlownActive()
        Else
            CheckBlownNone()
        End If
    End Sub

End Class

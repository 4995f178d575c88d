' Models one amplifier unit as a tree of DSP blocks, each constructed with Me, and keeps that tree
' in step with the device. Both constructors call standardSetup, which builds every block with
' defaults and ends by calling setOffsets to give each block its offset strings, so setOffsets
' needs all blocks built first. pullAllValues reads the device into the blocks, and pushAllValues
' writes name, location, the input, output and test selectors, the tones and the user filters,
' then reads the rest back; RaiseSyncStart and RaiseSyncEnd frame both. WriteProjectStats
' serialises part of the tree to XML, and CalcMaxDelay and CheckBlown each pick a branch from
' version and name data.
Imports System.Text.RegularExpressions
Public Class CPF1200v105
    Inherits CAmp

#Region "Constructors"
    ''' <summary>
    ''' Builds an offline unit: no comm controller is assigned and nothing is read, so name,
    ''' location and models keep the standardSetup defaults.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Leaves the first MAC slot empty, which is the slot CalcMaxDelay later tests to choose
        ' its delay ceiling.
        MACAddress(Nothing) = ""
        ' Not serialized, temporary values
        _MaxDelayForChipChannel = Nothing
        standardSetup()
    End Sub

    ''' <summary>
    ''' The device reads run after standardSetup, so the device's name, location and model replace
    ''' the defaults; if they ran earlier, standardSetup would overwrite them.
    ''' </summary>
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        _CommController = NewCommController
        MACAddress(0) = NewMAC
        ' Marks the unit live; the default constructor leaves these flags untouched.
        amIAlive = True
        wasIKilled = False
        standardSetup()

        ' Not serialized, temporary values
        ReadName()
        ReadLocation()
        ReadModel()
    End Sub

    ''' <summary>
    ''' Only forwards to the base class; Overloads with this signature hides the base Dispose rather
    ''' than overriding it.
    ''' </summary>
    Protected Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Overridable, so a derived model can build a different block set, but every field setOffsets
    ''' touches must still be non-null because setOffsets runs last.
    ''' </summary>
    Protected Overridable Sub standardSetup()
        ' Set Unit Defaults
        _Name = "RH Speaker"
        _Location = ""
        _UnitModel = "Unknown"
        _AmpModel = "PF1-200R"
        _SpeakerModel = "Unknown"

        ' Set BundleOrder
        _EnabledTable.Add("Input", True)
        _EnabledTable.Add("Ducker", True)
        _EnabledTable.Add("Compressor", True)
        For i = 1 To 8
            _EnabledTable.Add("EQ" & i.ToString, True)
        Next
        _EnabledTable.Add("HighPass", True)
        _EnabledTable.Add("LowPass", True)
        _EnabledTable.Add("HighShelf", True)
        _EnabledTable.Add("LowShelf", True)

        _BlockSize = 16 'not used in this amp

        ' Set Routing Sizes
        _RxBundles = New CRxBundles(Me, 2, 2)
        _TxBundles = New CTxBundles(Me, 2, 2)

        ' COBRA Inputs
        _PresenceCN1 = New CPresence(Me)
        _PresenceCN2 = New CPresence(Me)
        _PresenceA1 = New CPresence(Me)
        _PresenceA2 = New CPresence(Me)
        ' Each router gets as many output offsets in setOffsets as its second constructor
        ' argument, e.g. 2 here and "41 42" there.
        _MainInputSelect = New CRouter(6, 2, Me)

        ' COBRA Outputs
        _CNOutputSelect = New CRouter(8, 2, Me)

        ' Output Calibration
        _CNOutput1Gain = New CGain(Me)
        _CNOutput2Gain = New CGain(Me)
        ' Sets index 1 of this one-output router to 1 as its default; the sync methods later read
        ' or write it.
        _AudioTestSelect = New CRouter(3, 1, Me) : _AudioTestSelect(1) = 1

        ' Meters
        _InputMeters = New CMeters(2, Me)
        _OutputMeters = New CMeters(2, Me)

        ' Test and Override
        _SineTone = New CSineTone(Me)
        _PinkTone = New CPinkTone(Me)
        _Ducker = New CDucker(Me)
        _NoiseGate = New CGate(Me)

        ' High Pass Filter
        _UserHighPass = New CPass(Me, True, 24)
        _UserHighPass.Frequency = 100
        _UserHighPass.Type = "Bessel"

        ' Low Pass Filter
        _UserLowPass = New CPass(Me, False, 24)
        _UserLowPass.Frequency = 8000
        _UserLowPass.Type = "Bessel"

        ' Compressor
        _UserCompressor = New CCompressor(Me)

        ' Gain
        _UserGain = New CGain(Me) : _UserGain.UserLevel = True

        ' Delay
        _UserDelay = New CDelay(18, Me)

        ' Output Shelf Filters
        _UserHighShelf = New CShelf(Me, True)
        _UserHighShelf.Frequency = 8000

        _UserLowShelf = New CShelf(Me, False)
        _UserLowShelf.Frequency = 100

        ' Equalizers
        For i = 0 To 7 : _UserEqualizer(i) = New CEqualizer(Me) : Next

        _UserEqualizer(0).Frequency = 63
        _UserEqualizer(1).Frequency = 125
        _UserEqualizer(2).Frequency = 315
        _UserEqualizer(3).Frequency = 630
        _UserEqualizer(4).Frequency = 1000
        _UserEqualizer(5).Frequency = 2000
        _UserEqualizer(6).Frequency = 5000
        _UserEqualizer(7).Frequency = 10000

        ' AllPassFilters
        For i = 0 To 4 : _AllPassFilters(i) = New CAllPass(Me) : Next
        _AllPassSelect = New CRouter(6, 1, Me)

        'Bypass Filter Routing
        _BypassFilterSelect = New CRouter(2, 1, Me)
        _PostBypassGain = New CGain(Me)

        'Delay Loop
        _DelayLoopSelect = New CRouter(3, 1, Me)

        ' LF Crossover
        _LFHighPass = New CPass(Me, True, 24)
        _LFLowPass = New CPass(Me, False, 24)

        For i = 0 To 3 : _LFEqualizer(i) = New CEqualizer(Me) : Next

        _LFGain = New CGain(Me)
        _LFDelay = New CDelay(2, Me)

        ' MF Crossover
        _MFHighPass = New CPass(Me, True, 24)
        _MFLowPass = New CPass(Me, False, 24)

        For i = 0 To 3 : _MFEqualizer(i) = New CEqualizer(Me) : Next

        _MFGain = New CGain(Me)
        _MFDelay = New CDelay(1, Me)

        ' Mixers
        _AnalogOverrideMixer = New CMixer(2, 1, Me)
        _DuckerMixer = New CMixer(2, 1, Me)

        ' Sensor Filtering Meters
        _VoltMeters = New CMeters(1, Me)
        _CurrentMeters = New CMeters(1, Me)

        ' Bidirectional Filters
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

        ' Not serialized temp Values
        _Temp = Nothing

        ' Not serialized Form Values
        _FormLocated = False

        ' Must stay last: setOffsets dereferences every block built above, so a block created
        ' after this call would get no offsets, and a missing one throws NullReferenceException.
        setOffsets()
    End Sub

    Public Overrides Sub setOffsets()
        ' Prefix
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.58.37.7.22.61.3.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.58.37.7.22.61.3.4.1.2."

        ' COBRA Inputs
        _PresenceCN1.OffsetPresence = "4"     ' Is CalriLix version up one
        _PresenceCN2.OffsetPresence = "3"     ' Is CalriLix version up two
        _PresenceA1.OffsetPresence = "15"     ' Is Analog version up one
        _PresenceA2.OffsetPresence = "5"      ' Is Analog version up two 
        ' Regex.Split on a single space turns "41 42" into {"41","42"}; a lone value such as "65"
        ' gives a one-element array.
        _MainInputSelect.OffsetOuts = Regex.Split("41 42", " ")

        ' COBRA Outputs
        _CNOutputSelect.OffsetOuts = Regex.Split("101 102", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("65", " ")

        ' Meters
        _InputMeters.OffsetsRMS = Regex.Split("21 25", " ")
        _InputMeters.OffsetsPeak = Regex.Split("22 26", " ")
        _InputMeters.OffsetHoldTime = "78"
        _InputMeters.OffsetPeakDecayTime = "77"
        _InputMeters.OffsetRMSResponse = "76"

        _OutputMeters.OffsetsRMS = Regex.Split("113 117", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("114 118", " ")
        _OutputMeters.OffsetHoldTime = "395"
        _OutputMeters.OffsetPeakDecayTime = "394"
        _OutputMeters.OffsetRMSResponse = "393"

        ' Test and Override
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

        ' User Filters
        _UserHighPass.SetOffsets("120")
        _UserLowPass.SetOffsets("132")
        _UserCompressor.SetOffsets("143", "63")
        _UserGain.OffsetGain = "150"
        _UserDelay.OffsetDelay = "154"
        _UserHighShelf.OffsetFrequency = "161" : _UserHighShelf.OffsetGain = "162"
        _UserLowShelf.OffsetFrequency = "157" : _UserLowShelf.OffsetGain = "158"

        ' Each user band takes three consecutive numbers and then skips three: band 0 gets 165,
        ' 166, 167, band 1 starts at 171, and band 7 gets 207, 208, 209.
        Dim OffsetAddition As Integer = 165
        For i = 0 To 7
            _UserEqualizer(i).OffsetBandwidth = OffsetAddition : OffsetAddition = OffsetAddition + 1
            _UserEqualizer(i).OffsetFrequency = OffsetAddition : OffsetAddition = OffsetAddition + 1
            _UserEqualizer(i).OffsetGain = OffsetAddition : OffsetAddition = OffsetAddition + 4
        Next

        ' Output Calibration
        _CNOutput1Gain.OffsetGain = "105"
        _CNOutput2Gain.OffsetGain = "106"

        _BypassFilterSelect.OffsetOuts = Regex.Split("213", " ")
        _PostBypassGain.OffsetGain = "215"
        _DelayLoopSelect.OffsetOuts = Regex.Split("240", " ")

        ' Each all-pass section takes A and B and then skips two: section 0 gets 218 and 219,
        ' section 1 starts at 222, and section 4 gets 234 and 235, ending below the selector at
        ' 238.
        OffsetAddition = 218
        For i = 0 To 4
            _AllPassFilters(i).OffsetA = OffsetAddition : OffsetAddition = OffsetAddition + 1
            _AllPassFilters(i).OffsetB = OffsetAddition : OffsetAddition = OffsetAddition + 3
        Next

        _AllPassSelect.OffsetOuts = Regex.Split("238", " ")

        ' LF Crossover
        _LFHighPass.SetOffsets("292")
        _LFLowPass.SetOffsets("304")

        ' Same stride of six as the user bands: LF band 0 gets 314, 315, 316 and band 3 gets 332,
        ' 333, 334, below the LF gain at 339.
        OffsetAddition = 314
        For i = 0 To 3
            _LFEqualizer(i).OffsetBandwidth = OffsetAddition : OffsetAddition = OffsetAddition + 1
            _LFEqualizer(i).OffsetFrequency = OffsetAddition : OffsetAddition = OffsetAddition + 1
            _LFEqualizer(i).OffsetGain = OffsetAddition : OffsetAddition = OffsetAddition + 4
        Next

        _LFGain.OffsetGain = "339"
        _LFDelay.OffsetDelay = "369"

        ' MF Crossover
        _MFHighPass.SetOffsets("244")
        _MFLowPass.SetOffsets("256")

        ' MF bands run from 266 to 286 with the same stride, band 3 being 284, 285, 286, between
        ' the MF low pass at 256 and the LF high pass at 292.
        OffsetAddition = 266
        For i = 0 To 3
            _MFEqualizer(i).OffsetBandwidth = OffsetAddition : OffsetAddition = OffsetAddition + 1
            _MFEqualizer(i).OffsetFrequency = OffsetAddition : OffsetAddition = OffsetAddition + 1
            _MFEqualizer(i).OffsetGain = OffsetAddition : OffsetAddition = OffsetAddition + 4
        Next

        _MFGain.OffsetGain = "340"
        _MFDelay.OffsetDelay = "343"

        ' Mixers
        _AnalogOverrideMixer.OffsetIns = Regex.Split("62 63", " ")
        _DuckerMixer.OffsetIns = Regex.Split("74 75", " ")

        ' Sensor Filtering Meters
        _VoltMeters.OffsetsRMS = {"33"}
        _VoltMeters.OffsetsPeak = {"34"}
        _VoltMeters.OffsetHoldTime = "94"
        _VoltMeters.OffsetPeakDecayTime = "93"
        _VoltMeters.OffsetRMSResponse = "92"

        _CurrentMeters.OffsetsRMS = {"37"}
        _CurrentMeters.OffsetsPeak = {"38"}
        ' The current meters reuse the voltage meters' 94, 93 and 92 offsets, so both blocks name
        ' the same hold, decay and response targets; change them together.
        _CurrentMeters.OffsetHoldTime = "94"
        _CurrentMeters.OffsetPeakDecayTime = "93"
        _CurrentMeters.OffsetRMSResponse = "92"

        ' Bidirectional Filters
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

#Region "Synchronization"
    ''' <summary>
    ''' Reads the whole unit in a fixed order between RaiseSyncStart and RaiseSyncEnd; the optional
    ''' state argument is not read.
    ''' </summary>
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
        RaiseSyncStart()

        ' Enforce Fixed Values
        EnforcePersistenceOn()
        EnforceSerialFormat()
        EnforceSerialBaudRate(_noniconyxBaudRate)
        EnforceDSPOn()
        SendFetchRelay()

        ' Read values
        ReadModel()
        ReadName()
        ReadLocation()
        ' The sample-rate branch runs after this call; only 48000 or 96000 triggers a send, and
        ' any other value, including 0, sends nothing.
        ReadLatencySRate() ' gets extra amp/speaker info too
        SendFetchSerialNumber()
        If _SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf _SampleRate = 96000 Then
            SendSampleRate96k()
        End If
        RxBundles.ReadAllValues()
        TxBundles.ReadAllValues()
        CType(TxBundles, CTxBundles).GetAllSubCounts()

        SendFetchPassword()
        SendFetchAlarmStatus()

        ' Cobra
        _MainInputSelect.ReadAllValues()
        _CNOutputSelect.ReadAllValues()
        _AudioTestSelect.ReadAllValues()
        _SineTone.ReadAllValues()
        _PinkTone.ReadAllValues()
        _Ducker.ReadAllValues()
        _NoiseGate.ReadAllValues()
        ' Runs after the gate is read, so it acts on the freshly read state.
        EnforceNoiseGateNotBypassed()

        ' Meters
        _InputMeters.ReadAllValues() : _InputMeters.EnforceMeterBallistics()
        _OutputMeters.ReadAllValues() : _OutputMeters.EnforceMeterBallistics()
        _VoltMeters.ReadAllValues() : _VoltMeters.EnforceMeterBallistics()
        _CurrentMeters.ReadAllValues() : _CurrentMeters.EnforceMeterBallistics()

        ' Output Shelf Filters
        _UserHighPass.ReadAllValues()
        _UserLowPass.ReadAllValues()
        _UserCompressor.ReadAllValues()
        _UserGain.ReadAllValues()
        _UserDelay.ReadAllValues()
        ' Bypass is derived, not read: a shelf or band with gain 0 is marked bypassed, while a
        ' gain of -3 or 2 leaves it active. pushAllValues does not repeat this step.
        _UserHighShelf.ReadAllValues() : _UserHighShelf.Bypass = (_UserHighShelf.Gain = 0)
        _UserLowShelf.ReadAllValues() : UserLowShelf.Bypass = (_UserLowShelf.Gain = 0)
        For i = 0 To 7 : _UserEqualizer(i).ReadAllValues() : _UserEqualizer(i).Bypass = (_UserEqualizer(i).Gain = 0) : Next

        ' Output Calibration
        _CNOutput1Gain.ReadAllValues()
        _CNOutput2Gain.ReadAllValues()

        ' Bypass Filtering
        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()

        ' Delay Loop
        _DelayLoopSelect.ReadAllValues()

        ' AllPass
        For i = 0 To 4 : _AllPassFilters(i).ReadAllValues() : Next
        _AllPassSelect.ReadAllValues()

        ' LF Crossover
        _LFHighPass.ReadAllValues()
        _LFLowPass.ReadAllValues()
        For i = 0 To 3 : _LFEqualizer(i).ReadAllValues() : Next
        _LFGain.ReadAllValues()
        _LFDelay.ReadAllValues()
        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()
        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()

        ' MF Crossover
        _MFHighPass.ReadAllValues()
        _MFLowPass.ReadAllValues()
        For i = 0 To 3 : _MFEqualizer(i).ReadAllValues() : Next
        _MFGain.ReadAllValues()
        _MFDelay.ReadAllValues()
        _MFPeak.ReadAllValues()
        _MFThermal.ReadAllValues()
        _MFExcursion.ReadAllValues()
        _MFFeedbackGainV.ReadAllValues()
        _MFFeedbackGainI.ReadAllValues()

        ' Mixers
        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        SendDACvolReq()
        SendStateReq()

        RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' Writes the editable part of the unit and reads back the rest. The model is read, not
    ''' written; the ducker and noise gate blocks are neither read nor written here, and calibration
    ''' gains, crossovers and mixers are only read, so local edits to them are not sent by this
    ''' method. The state argument is not read.
    ''' </summary>
    Public Overrides Sub pushAllValues(Optional ByVal state As Object = Nothing)
        RaiseSyncStart()

        ' Read values
        ReadModel()
        WriteName()
        WriteLocation()

        ' Enforce Fixed Values
        EnforcePersistenceOn()
        EnforceSerialFormat()
        EnforceSerialBaudRate(_noniconyxBaudRate)
        EnforceDSPOn()
        EnforceNoiseGateNotBypassed()

        ' Read Values
        ReadLatencySRate() ' gets extra amp/speaker info too
        SendFetchSerialNumber()
        SendFetchPassword()
        ' Clears the local flag together with sending LED off, so the two agree.
        LEDOn = False : SendLEDOff()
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

        ' COBRA/Miami Push
        _MainInputSelect.WriteAllValues()
        _CNOutputSelect.WriteAllValues()
        _AudioTestSelect.WriteAllValues()
        _SineTone.WriteAllValues()
        _PinkTone.WriteAllValues()

        ' Output Filters
        _UserHighPass.WriteAllValues()
        _UserLowPass.WriteAllValues()
        _UserCompressor.WriteAllValues()
        _UserGain.WriteAllValues()
        _UserDelay.WriteAllValues()
        _UserHighShelf.WriteAllValues()
        _UserLowShelf.WriteAllValues()
        For i = 0 To 7 : _UserEqualizer(i).WriteAllValues() : Next

        ' Read Values
        _InputMeters.ReadAllValues() : _InputMeters.EnforceMeterBallistics()
        _OutputMeters.ReadAllValues() : _OutputMeters.EnforceMeterBallistics()
        _VoltMeters.ReadAllValues() : _VoltMeters.EnforceMeterBallistics()
        _CurrentMeters.ReadAllValues() : _CurrentMeters.EnforceMeterBallistics()

        _CNOutput1Gain.ReadAllValues()
        _CNOutput2Gain.ReadAllValues()
        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()

        _DelayLoopSelect.ReadAllValues()

        ' AllPass
        For i = 0 To 4 : _AllPassFilters(i).ReadAllValues() : Next
        _AllPassSelect.ReadAllValues()

        ' LF Crossover
        _LFHighPass.ReadAllValues()
        _LFLowPass.ReadAllValues()
        For i = 0 To 3 : _LFEqualizer(i).ReadAllValues() : Next
        _LFGain.ReadAllValues()
        _LFDelay.ReadAllValues()
        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()
        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()

        ' MF Crossover
        _MFHighPass.ReadAllValues()
        _MFLowPass.ReadAllValues()
        For i = 0 To 3 : _MFEqualizer(i).ReadAllValues() : Next
        _MFGain.ReadAllValues()
        _MFDelay.ReadAllValues()
        _MFPeak.ReadAllValues()
        _MFThermal.ReadAllValues()
        _MFExcursion.ReadAllValues()
        _MFFeedbackGainV.ReadAllValues()
        _MFFeedbackGainI.ReadAllValues()

        ' Mixers
        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        ' Bundles
        _RxBundles.SetAllBundles()
        _RxBundles.PushIOAssignments()
        _TxBundles.SetAllBundles()
        _TxBundles.PushIOAssignments()

        RaiseSyncEnd()
    End Sub
#End Region

    ''' <summary>
    ''' Writes one Amp element holding attributes, scalar child elements and one wrapper element per
    ''' block, whose content the block writes itself. Only the main input and CN output selectors,
    ''' the tones and the user blocks are included; crossovers, all-pass, meters and sensor blocks
    ''' are left out. Returns True on success.
    ''' </summary>
    Public Overrides Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
        Try
            outfile.WriteStartElement("Amp")
            ' The Boolean False is written as the attribute text "False" by implicit conversion.
            outfile.WriteAttributeString("isIC", False)
            outfile.WriteAttributeString("model", UnitModel)
            outfile.WriteAttributeString("version", DSPversion)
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
            For i As Integer = 0 To 7
                outfile.WriteStartElement("userequalizer" & (i + 1).ToString)
                _UserEqualizer(i).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next
            outfile.WriteElementString("samplerate", SampleRate)
            ' CInt rounds halves to the nearest even number, so a latency of 2.5 is written as 2
            ' and 3.5 as 4.
            outfile.WriteElementString("latency", CInt(Latency))

            outfile.WriteStartElement("txInfo")
            _TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("rxInfo")
            _RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteElementString("monitor", _isMonitor)

            outfile.WriteEndElement()

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Chooses the active check when the channel and speaker name arrays have the same length, e.g.
    ''' 2 and 2, and the other variant otherwise, e.g. 2 and 1.
    ''' </summary>
    Protected Overrides Sub CheckBlown()
        If _ChannelNames.Length = _SpeakerNames.Length Then
            CheckBlownActive()
        Else
            CheckBlownNone()
        End If
    End Sub

    ''' <summary>
    ''' Sets the per-channel delay ceiling from the last character of the FPGA version and from the
    ''' sample rate. The ceiling falls as the rate rises: 170 at 48000, 85 at 96000.
    ''' </summary>
    Protected Overrides Sub CalcMaxDelay()
        ' Comparing a String to Nothing with = treats Nothing as empty, so both tests reject the
        ' same empty value; And evaluates both sides.
        If Not _FPGAversion = Nothing And Not _FPGAversion = "" Then
            Select Case _FPGAversion.Chars(_FPGAversion.Length - 1)
                ' Versions ending in a capital letter from N to Z take this path; any other last
                ' character, such as M or a digit, jumps to nofull.
                Case "N"c To "Z"c
                    _MaxDelayForChipChannel = 170 / (SampleRate / 48000)
                    UserDelay.ReadAllValues()
                    SendFetchDelayChipVals()
                Case Else
                    GoTo nofull
            End Select
        Else
' Reached both for an empty version and, through GoTo, for a last letter outside N to Z. A unit
' with a MAC gets a ceiling of 0, and one with an empty MAC, as after the default constructor,
' gets the rate-based value.
nofull:
            If MACAddress(Nothing) <> "" Then
                _MaxDelayForChipChannel = 0
            Else
                _MaxDelayForChipChannel = 170 / (SampleRate / 48000)
            End If
            UserDelay.ReadAllValues()
            ' Only this path copies the user delay into TotalDelay; the N to Z path fetches
            ' delay-chip values instead.
            TotalDelay = UserDelay.Value
        End If
    End Sub
End Class

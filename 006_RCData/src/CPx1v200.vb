' Models one amplifier-and-speaker unit as a subclass of CAmp. standardSetup builds the whole DSP
' component set (routers, meters, test tones, ducker, gate, user filter chain, LF path and LF/MF
' limiter parts) and finishes by calling setOffsets, which gives every component its offsets and
' sets the two prefixes. pullAllValues and pushAllValues then walk those components in a fixed
' order between RaiseSyncStart and RaiseSyncEnd, reading some and writing others.
' WriteProjectStats serializes a subset of the same state to XML, and CalcMaxDelay derives the
' chip delay limit from _FPGAversion, AmpModel and SampleRate. Every component and both bundle
' sets receive Me, so they share this instance as their owner.
Imports System.Text.RegularExpressions

''' <summary>
''' Declares no fields of its own; every field assigned below, including the component fields and
''' _EnabledTable, comes from CAmp.
''' </summary>
Public Class CPx1v200
    Inherits CAmp


#Region "Definitions/Constructors"
    '/ Notes:
    '/ Flurry of wire cutting isn't supported (TOO MUCH MEMORY AND STUFF)
    '/ Bin files are all downloaded, but at separate times

    '/ Up: Increment Count
    '\ Down: Decrement Count

    Public Sub New()
        ' No _CommController is assigned and MACAddress(0) is left empty, which sends CalcMaxDelay
        ' to its Else branch. The 85 here equals that branch's formula 170 / (SampleRate / 48000)
        ' at 96000 Hz.
        MyBase.New()
        Me.MACAddress(0) = ""
        Me._MaxDelayForChipChannel = 85
        standardSetup()
    End Sub
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New()
        ' The controller is stored before standardSetup and the three reads, so it is in place
        ' before any read is issued.
        Me._CommController = NewCommController
        Me.MACAddress(0) = NewMAC
        Me.amIAlive = True
        Me.wasIKilled = False
        standardSetup()
        ' These reads run after standardSetup, which assigns default _Name, _Location and model
        ' strings, so the defaults cannot overwrite whatever the reads store.
        Me.ReadName()
        Me.ReadLocation()
        Me.ReadModel()
    End Sub
    Protected Overloads Sub Dispose()
        ' Only forwards to the base Dispose; the components created in standardSetup get no
        ' separate cleanup here.
        MyBase.Dispose()
    End Sub
    ''' <summary>
    ''' Called by both constructors. It must finish with setOffsets, because setOffsets assigns
    ''' offsets on every component field and needs all of them constructed first.
    ''' </summary>
    Protected Overridable Sub standardSetup()
        Me._Name = "ALREVIO Speaker" 'Default IC Name
        Me._Location = ""
        Me._UnitModel = "Unknown"
        Me._AmpModel = "Unknown"
        Me._SpeakerModel = "Unknown"
        ' Adds 15 keys, all True: Input, Ducker, Compressor, EQ1 to EQ8, HighPass, LowPass,
        ' HighShelf and LowShelf. The EQ keys are 1-based, while _UserEqualizer is indexed from 0.
        Me._EnabledTable.Add("Input", True)
        Me._EnabledTable.Add("Ducker", True)
        Me._EnabledTable.Add("Compressor", True)
        Dim i As Int32

        For i = 1 To 8 Step 1
            Me._EnabledTable.Add("EQ" & i.ToString, True)
        Next
        Me._EnabledTable.Add("HighPass", True)
        Me._EnabledTable.Add("LowPass", True)
        Me._EnabledTable.Add("HighShelf", True)
        Me._EnabledTable.Add("LowShelf", True)

        Me._BlockSize = 16
        ' Both bundle sets get the same (2, 2) arguments. pushAllValues calls SetAllBundles and
        ' then PushIOAssignments on each.
        Me._RxBundles = New CRxBundles(Me, 2, 2)
        Me._TxBundles = New CTxBundles(Me, 2, 2)

        Me._PresenceCN1 = New CPresence(Me)
        Me._PresenceCN2 = New CPresence(Me)
        Me._PresenceA1 = New CPresence(Me)
        Me._PresenceA2 = New CPresence(Me)
        ' For every router, the second constructor argument matches the number of OffsetOuts
        ' entries setOffsets gives it. For example, (6, 2) here pairs with the two offsets "56
        ' 57". Change both together.
        Me._MainInputSelect = New CRouter(6, 2, Me) '(6,2)
        Me._CNOutputSelect = New CRouter(6, 2, Me)
        Me._AudioTestSelect = New CRouter(3, 1, Me)
        Me._AudioTestSelect(1) = 1
        ' The meter count matches the number of RMS and peak offsets set later: two for inputs and
        ' one each for the output, volt and current meters.
        Me._InputMeters = New CMeters(2, Me)
        Me._OutputMeters = New CMeters(1, Me)

        Me._SineTone = New CSineTone(Me)
        Me._PinkTone = New CPinkTone(Me)

        Me._Ducker = New CDucker(Me) '(sets offset)
        Me._NoiseGate = New CGate(Me) '(sets offset)

        ' Default corners place the user high-pass at 100 Hz and the low-pass at 8000 Hz. The
        ' shelves below use the same two frequencies.
        Me._UserHighPass = New CPass(Me, True, 24)
        Me._UserHighPass.Frequency = 100
        Me._UserHighPass.Type = "Bessel"
        Me._UserLowPass = New CPass(Me, False, 24)
        Me._UserLowPass.Frequency = 8000
        Me._UserLowPass.Type = "Bessel"

        Me._UserCompressor = New CCompressor(Me) '(sets offset)

        Me._UserGain = New CGain(Me)
        Me._UserGain.UserLevel = True
        Me._UserDelay = New CDelay(18, Me) '(sets offset)

        Me._UserHighShelf = New CShelf(Me, True)
        Me._UserHighShelf.Frequency = 8000
        Me._UserLowShelf = New CShelf(Me, False)
        Me._UserLowShelf.Frequency = 100
        Dim n As Integer
        ' _UserEqualizer must already hold at least eight slots. The bands then default to 63,
        ' 125, 315, 630, 1000, 2000, 5000 and 10000 Hz.
        For n = 0 To 7 Step 1
            Me._UserEqualizer(n) = New CEqualizer(Me)
        Next n
        Me._UserEqualizer(0).Frequency = 63
        Me._UserEqualizer(1).Frequency = 125
        Me._UserEqualizer(2).Frequency = 315
        Me._UserEqualizer(3).Frequency = 630

        Me._UserEqualizer(4).Frequency = 1000
        Me._UserEqualizer(5).Frequency = 2000
        Me._UserEqualizer(6).Frequency = 5000
        Me._UserEqualizer(7).Frequency = 10000

        'oft+83 = eq1, eq2, ..., HP, LP, SAPMask
        'oft+86 = UserGain, Water Temp
        For cnt As Integer = 0 To 4 Step 1
            ' _AllPassFilters needs five slots and _LFEqualizer four. setOffsets steps through the
            ' same counts.
            Me._AllPassFilters(cnt) = New CAllPass(Me)
        Next cnt
        Me._AllPassSelect = New CRouter(6, 1, Me)
        Me._BypassFilterSelect = New CRouter(2, 1, Me)
        Me._PostBypassGain = New CGain(Me)

        Me._DelayLoopSelect = New CRouter(3, 1, Me)
        Me._LFHighPass = New CPass(Me, True, 24)
        Me._LFLowPass = New CPass(Me, False, 24)
        For i = 0 To 3 Step 1
            Me._LFEqualizer(i) = New CEqualizer(Me)
        Next i
        Me._LFGain = New CGain(Me)
        Me._LFDelay = New CDelay(2, Me) '(sets offset)

        Me._AnalogOverrideMixer = New CMixer(2, 1, Me) '(sets offset)

        Me._DuckerMixer = New CMixer(2, 1, Me) '(sets offset)

        Me._VoltMeters = New CMeters(1, Me) '(12-13) (sets offset)
        Me._CurrentMeters = New CMeters(1, Me) '(sets offset)

        Me._LFPeak = New CCompressor(Me)
        Me._LFThermal = New CCompressor(Me)
        Me._LFExcursion = New CEqualizer(Me)
        Me._LFFeedbackGainV = New CGain(Me)
        Me._LFFeedbackGainI = New CGain(Me)

        Me._MFPeak = New CCompressor(Me)
        Me._MFThermal = New CCompressor(Me)
        Me._MFFeedbackGainV = New CGain(Me)
        Me._MFFeedbackGainI = New CGain(Me)

        Me._LFLimitLowPass = New CPass(Me, False, 24)
        Me._MFLimitHighPass = New CPass(Me, True, 24)

        Me._Temp = 0
        Me._FormLocated = False
        ' Last step of setup, after every component it touches exists.
        Me.setOffsets()
    End Sub
    ''' <summary> Sets DSP Memory Offsets for Command Structures</summary>
    Public Overrides Sub setOffsets()
        ' The two prefixes differ only in one component (2 versus 4 before ".1.2."). _PrefixRO is
        ' kept separate from the read-write _Prefix.
        Me._Prefix = "1.3.6.1.4.1.2680.1.4.2.61.51.51.35.10.2.2.1.2."
        Me._PrefixRO = "1.3.6.1.4.1.2680.1.4.2.61.51.51.35.10.2.4.1.2."

        '+ Unit Level DSP Object Memory Offsets 
        Me._PresenceCN1.OffsetPresence = "4"
        Me._PresenceCN2.OffsetPresence = "3"
        Me._PresenceA1.OffsetPresence = "7"
        Me._PresenceA2.OffsetPresence = "5"
        ' Regex.Split on a single space turns "56 57" into the array {"56", "57"}, one offset per
        ' router output. A string with no space yields a one-element array.
        Me._MainInputSelect.OffsetOuts = Regex.Split("56 57", " ")
        Me._CNOutputSelect.OffsetOuts = Regex.Split("77 78", " ") '** Normal Output = IN 18
        Me._AudioTestSelect.OffsetOuts = Regex.Split("71", " ")
        Me._InputMeters.OffsetsRMS = Regex.Split("24 28", " ")
        Me._InputMeters.OffsetsPeak = Regex.Split("25 29", " ")
        Me._InputMeters.OffsetHoldTime = "74"
        Me._InputMeters.OffsetPeakDecayTime = "73"
        Me._InputMeters.OffsetRMSResponse = "72"
        '* oft+47 = Input More/Less Y
        Me._OutputMeters.OffsetsRMS = Regex.Split("89", " ")
        Me._OutputMeters.OffsetsPeak = Regex.Split("90", " ")
        Me._OutputMeters.OffsetHoldTime = "346"
        Me._OutputMeters.OffsetPeakDecayTime = "345"
        Me._OutputMeters.OffsetRMSResponse = "344"

        Me._SineTone.OffsetFrequency = "3"
        Me._SineTone.OffsetGain = "4"
        Me._PinkTone.OffsetGain = "1"

        '- DSP
        '* OFT+99 = SIGMA: Ducker Source, 
        '* OFT+100 = SIGMA: Ducker Gain, 
        '* OFT+101 = SIGMA: Ducker Sensitivity, 
        '* OFT+102 = SIGMA: Ducker Attack, 
        '* OFT+103 = SIGMA: Ducker Hold, 
        '* OFT+104 = SIGMA: Ducker Decay, 
        '* OFT+120 = SIGMA: Ducker Bypass
        '* OFT+90 = Ducker Mixer Input Level
        '* OFT+89 = RX Input Level
        Me._Ducker.SetAllRWOffsets("89")
        Me._Ducker.OffsetActive = "40" 'Inc/Dec Counter
        Me._NoiseGate.OffsetBypass = "63" '- 5 variables

        '* OFT+61 = Hold
        '* OFT+62 = Depth
        '* OFT+63 = Bypass
        '* OFT+60 = Gate Threshold
        '* OFT+21 = Presence
        Me._NoiseGate.OffsetDepth = "62"
        Me._NoiseGate.OffsetHold = "61"
        Me._NoiseGate.OffsetOpen = "21"
        Me._NoiseGate.OffsetThreshold = "60"

        ' Filters take one base offset, and compressors take two via SetOffsets.
        Me._UserHighPass.SetOffsets("102")
        Me._UserLowPass.SetOffsets("114")
        Me._UserCompressor.SetOffsets("125", "45")
        Me._UserGain.OffsetGain = "132"
        Me._UserDelay.OffsetDelay = "136" '(128 previously)
        Me._UserHighShelf.OffsetFrequency = "143"
        Me._UserHighShelf.OffsetGain = "144"
        Me._UserLowShelf.OffsetFrequency = "139"
        Me._UserLowShelf.OffsetGain = "140"

        ' The user EQ bands use a stride of 6 from 147, as bandwidth, frequency, gain. Band 0 gets
        ' 147/148/149 and band 7 gets 189/190/191. The loop ends with h = 195, the next offset
        ' used below.
        Dim h As Integer = 147
        Dim j As Integer
        For j = 0 To 7 Step 1
            Me._UserEqualizer(j).OffsetBandwidth = h
            h += 1
            Me._UserEqualizer(j).OffsetFrequency = h
            h += 1
            Me._UserEqualizer(j).OffsetGain = h
            h += 4
        Next j
        Me._BypassFilterSelect.OffsetOuts = Regex.Split("195", " ")
        Me._PostBypassGain.OffsetGain = "197"
        Me._DelayLoopSelect.OffsetOuts = Regex.Split("222", " ")
        h = 200
        Dim m As Integer
        ' The all-pass filters use a stride of 4 from 200. Filter m gets A = 200 + 4m and B = 201
        ' + 4m, so filter 4 gets 216 and 217.
        For m = 0 To 4 Step 1
            Me._AllPassFilters(m).OffsetA = h
            h += 1
            Me._AllPassFilters(m).OffsetB = h
            h += 3
        Next m
        Me._AllPassSelect.OffsetOuts = Regex.Split("220", " ")
        Me._LFHighPass.SetOffsets("226")
        Me._LFLowPass.SetOffsets("238")
        h = 248
        Dim k As Int32
        ' The LF EQ bands use the same stride-6 layout from 248, so band 3 gets 266/267/268.
        For k = 0 To 3 Step 1
            Me._LFEqualizer(k).OffsetBandwidth = h
            h += 1
            Me._LFEqualizer(k).OffsetFrequency = h
            h += 1
            Me._LFEqualizer(k).OffsetGain = h
            h += 4
        Next k
        Me._LFGain.OffsetGain = "273"
        Me._LFDelay.OffsetDelay = "276"

        Me._AnalogOverrideMixer.OffsetIns = Regex.Split("68 69", " ")
        Me._DuckerMixer.OffsetIns = Regex.Split("97 98", " ")

        Me._VoltMeters.OffsetsRMS = Regex.Split("12", " ")
        Me._VoltMeters.OffsetsPeak = Regex.Split("13", " ")
        Me._VoltMeters.OffsetHoldTime = "53"
        Me._VoltMeters.OffsetPeakDecayTime = "52"
        Me._VoltMeters.OffsetRMSResponse = "51"

        Me._CurrentMeters.OffsetsRMS = Regex.Split("16", " ")
        Me._CurrentMeters.OffsetsPeak = Regex.Split("17", " ")
        ' The current meters share hold, decay and response offsets 53/52/51 with the volt meters.
        ' Only their RMS and peak offsets (16/17 versus 12/13) differ.
        Me._CurrentMeters.OffsetHoldTime = "53"
        Me._CurrentMeters.OffsetPeakDecayTime = "52"
        Me._CurrentMeters.OffsetRMSResponse = "51"


        ' These use the same two-offset SetOffsets form as _UserCompressor.
        Me._LFPeak.SetOffsets("334", "86")
        Me._LFThermal.SetOffsets("320", "82")
        Me._MFPeak.SetOffsets("300", "78")
        Me._MFThermal.SetOffsets("292", "75")
        Me._LFExcursion.OffsetBandwidth = "327"
        Me._LFExcursion.OffsetFrequency = "328"
        Me._LFExcursion.OffsetGain = "329"

        Me._LFLimitLowPass.SetOffsets("309")
        Me._MFLimitHighPass.SetOffsets("281")

        Me._LFFeedbackGainV.OffsetGain = "49"
        Me._LFFeedbackGainI.OffsetGain = "50"
    End Sub
#End Region
#Region "Fetching/Writing Settings"
    Public Overrides Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
        ' Writes one "Amp" element. Only identity, position, the main and CN routers, the tones,
        ' the user chain, rate, latency, bundles and monitor flag are serialized. The ducker,
        ' gate, meters and LF/limiter components are not written here.
        Try
            outfile.WriteStartElement("Amp")
            ' The Boolean False is converted to the text "False" for the attribute.
            outfile.WriteAttributeString("isIC", False)
            outfile.WriteAttributeString("model", Me.UnitModel)
            outfile.WriteAttributeString("version", Me.DSPversion)
            outfile.WriteElementString("MAC", Me.MACAddress(0))
            outfile.WriteElementString("name", Me.Name)
            outfile.WriteElementString("location", Me.Location)
            ' The form position is stored as two separate elements, locationX and locationY.
            outfile.WriteElementString("locationX", Me.FormLocation.X)
            outfile.WriteElementString("locationY", Me.FormLocation.Y)
            outfile.WriteStartElement("maininput")
            Me._MainInputSelect.Write_Stats(outfile)
            outfile.WriteEndElement() 'maininput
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

            Dim c As Int32
            For c = 0 To 7 Step 1
                ' Element names run userequalizer1 to userequalizer8, matching the 1-based EQ keys
                ' in _EnabledTable.
                outfile.WriteStartElement("userequalizer" & (c + 1).ToString)
                Me._UserEqualizer(c).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next c
            outfile.WriteElementString("samplerate", Me.SampleRate)
            outfile.WriteElementString("latency", CInt(Me.Latency))
            outfile.WriteStartElement("txInfo")
            Me._TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement() 'txInfo
            outfile.WriteStartElement("rxInfo")
            Me._RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement() 'rxInfo
            outfile.WriteElementString("monitor", Me._isMonitor)
            outfile.WriteEndElement() 'Amp
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
#End Region
#Region "Property Getters"
    ''' <summary>
    ''' Exposes the LF limiter low-pass (base offset 309) built in standardSetup.
    ''' </summary>
    Public ReadOnly Property LFLimitLowPass() As CPass
        Get
            Return Me._LFLimitLowPass
        End Get
    End Property
    ''' <summary>
    ''' Exposes the MF limiter high-pass (base offset 281).
    ''' </summary>
    Public ReadOnly Property MFLimitHighPass() As CPass
        Get
            Return Me._MFLimitHighPass
        End Get
    End Property

#End Region

#Region "Internal Synchronization Methods"
    '''<summary>Call before a sync to pull all values from the amp</summary>
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
        ' There is no Try block, so an exception in any step propagates and RaiseSyncEnd is not
        ' raised.
        Me.RaiseSyncStart()
        Me.EnforcePersistenceOn()
        Me.EnforceSerialFormat()
        Me.EnforceSerialBaudRate(Me._noniconyxBaudRate)
        Me.EnforceDSPOn()

        Me.SendFetchRelay()
        Me.ReadModel()
        Me.ReadName()
        Me.ReadLocation()
        ' Must precede the SampleRate branch, which tests _SampleRate. A rate other than 48000 or
        ' 96000 sends neither sample-rate command.
        Me.ReadLatencySRate()
        Me.SendFetchSerialNumber()
        If Me._SampleRate = 48000 Then
            Me.SendSampleRate48k()
        ElseIf Me._SampleRate = 96000 Then
            Me.SendSampleRate96k()
        End If
        Me.RxBundles.ReadAllValues()
        Me.TxBundles.ReadAllValues()
        ' The cast always succeeds on this class because standardSetup assigns a CTxBundles to
        ' _TxBundles.
        DirectCast(Me.TxBundles, CTxBundles).GetAllSubCounts()

        Me.SendFetchPassword()
        Me.SendFetchAlarmStatus()
        Me._MainInputSelect.ReadAllValues()
        Me._CNOutputSelect.ReadAllValues()
        Me._AudioTestSelect.ReadAllValues()
        Me._SineTone.ReadAllValues()
        Me._PinkTone.ReadAllValues()
        Me._Ducker.ReadAllValues()
        Me._NoiseGate.ReadAllValues()
        ' Enforcement follows the gate read, so the enforced state is applied after whatever was
        ' read back.
        Me.EnforceNoiseGateNotBypassed()

        Me._InputMeters.ReadAllValues()
        ' Each meter set has its ballistics enforced right after its own read.
        Me._InputMeters.EnforceMeterBallistics()
        Me._OutputMeters.ReadAllValues()
        Me._OutputMeters.EnforceMeterBallistics()
        Me._VoltMeters.ReadAllValues()
        Me._VoltMeters.EnforceMeterBallistics()
        Me._CurrentMeters.ReadAllValues()
        Me._CurrentMeters.EnforceMeterBallistics()

        Me._UserHighPass.ReadAllValues()
        Me._UserLowPass.ReadAllValues()
        Me._UserCompressor.ReadAllValues()
        Me._UserGain.ReadAllValues()
        Me._UserDelay.ReadAllValues()
        Me._UserHighShelf.ReadAllValues()
        ' Bypass is derived from the Gain just read, so it must follow ReadAllValues. A gain of
        ' 0.0 gives Bypass True, and a gain of -3 gives False.
        Me._UserHighShelf.Bypass = Me._UserHighShelf.Gain.Equals(0.0)
        Me._UserLowShelf.ReadAllValues()
        Me.UserLowShelf.Bypass = Me._UserLowShelf.Gain.Equals(0.0)
        Dim i As Int32
        For i = 0 To 7 Step 1
            Me._UserEqualizer(i).ReadAllValues()
            Me._UserEqualizer(i).Bypass = Me._UserEqualizer(i).Gain.Equals(0.0)
        Next i

        Me._BypassFilterSelect.ReadAllValues()
        Me._PostBypassGain.ReadAllValues()
        Me._DelayLoopSelect.ReadAllValues()
        For i = 0 To 4 Step 1
            Me._AllPassFilters(i).ReadAllValues()
        Next i
        Me._AllPassSelect.ReadAllValues()

        Me._LFHighPass.ReadAllValues()
        Me._LFLowPass.ReadAllValues()
        For i = 0 To 3 Step 1
            Me._LFEqualizer(i).ReadAllValues()
        Next i
        Me._LFGain.ReadAllValues()
        Me._LFDelay.ReadAllValues()

        Me._LFPeak.ReadAllValues()
        Me._LFThermal.ReadAllValues()
        Me._LFExcursion.ReadAllValues()
        Me._LFFeedbackGainV.ReadAllValues()
        Me._LFFeedbackGainI.ReadAllValues()
        Me._MFPeak.ReadAllValues()
        Me._MFThermal.ReadAllValues()
        Me._LFLimitLowPass.ReadAllValues()
        Me._MFLimitHighPass.ReadAllValues()
        Me._AnalogOverrideMixer.ReadAllValues()
        Me._DuckerMixer.ReadAllValues()

        ' The DAC volume and state requests come after all component reads, just before the sync
        ' end event.
        Me.SendDACvolReq()
        Me.SendStateReq()

        Me.RaiseSyncEnd()
    End Sub
    Public Overrides Sub pushAllValues(Optional ByVal state As Object = Nothing)

        Me.RaiseSyncStart()
        ' The model is read before anything is written. Name and location go out next.
        Me.ReadModel()
        Me.WriteName()
        Me.WriteLocation()
        Me.EnforcePersistenceOn()
        Me.EnforceSerialFormat()
        Me.EnforceSerialBaudRate(Me._noniconyxBaudRate)
        Me.EnforceDSPOn()
        Me.EnforceNoiseGateNotBypassed()
        Me.ReadLatencySRate()
        Me.SendFetchSerialNumber()
        Me.SendFetchPassword()
        ' The local LEDOn flag is cleared before the LED-off command is sent, so both agree.
        Me.LEDOn = False
        Me.SendLEDOff()
        Me.SendStateReq()
        Me.SendFetchRelay()
        Me.SendBootLoaderFetchVersion()
        Me.SendFetchAlarmStatus()
        Me.SendDACvolReq()
        If Me._SampleRate = 48000 Then
            Me.SendSampleRate48k()
        ElseIf Me._SampleRate = 96000 Then
            Me.SendSampleRate96k()
        End If


        ' Only the routers, test tones and user chain are written to the unit.
        Me._MainInputSelect.WriteAllValues()
        Me._CNOutputSelect.WriteAllValues()
        Me._AudioTestSelect.WriteAllValues()
        Me._SineTone.WriteAllValues()
        Me._PinkTone.WriteAllValues()

        Me._UserHighPass.WriteAllValues()
        Me._UserLowPass.WriteAllValues()
        Me._UserCompressor.WriteAllValues()
        Me._UserGain.WriteAllValues()
        Me._UserDelay.WriteAllValues()
        Me._UserHighShelf.WriteAllValues()
        Me._UserLowShelf.WriteAllValues()
        Dim i As Int32
        For i = 0 To 7 Step 1
            Me._UserEqualizer(i).WriteAllValues()
        Next i
        ' From the meters onward, components are read back from the unit rather than written, in
        ' the same order pullAllValues uses.
        Me._InputMeters.ReadAllValues()
        Me._InputMeters.EnforceMeterBallistics()
        Me._OutputMeters.ReadAllValues()
        Me._OutputMeters.EnforceMeterBallistics()
        Me._VoltMeters.ReadAllValues()
        Me._VoltMeters.EnforceMeterBallistics()
        Me._CurrentMeters.ReadAllValues()
        Me._CurrentMeters.EnforceMeterBallistics()

        Me._BypassFilterSelect.ReadAllValues()
        Me._PostBypassGain.ReadAllValues()
        Me._DelayLoopSelect.ReadAllValues()
        For i = 0 To 4 Step 1
            Me._AllPassFilters(i).ReadAllValues()
        Next i
        Me._AllPassSelect.ReadAllValues()

        Me._LFHighPass.ReadAllValues()
        Me._LFLowPass.ReadAllValues()
        For i = 0 To 3 Step 1
            Me._LFEqualizer(i).ReadAllValues()
        Next i
        Me._LFGain.ReadAllValues()
        Me._LFDelay.ReadAllValues()
        Me._LFPeak.ReadAllValues()
        Me._LFThermal.ReadAllValues()
        Me._LFExcursion.ReadAllValues()
        Me._LFFeedbackGainV.ReadAllValues()
        Me._LFFeedbackGainI.ReadAllValues()
        Me._MFPeak.ReadAllValues()
        Me._MFThermal.ReadAllValues()
        Me._LFLimitLowPass.ReadAllValues()
        Me._MFLimitHighPass.ReadAllValues()
        Me._AnalogOverrideMixer.ReadAllValues()
        Me._DuckerMixer.ReadAllValues()

        ' Bundle setup runs last. For each side, SetAllBundles comes before PushIOAssignments.
        Me._RxBundles.SetAllBundles()
        Me._RxBundles.PushIOAssignments()

        Me._TxBundles.SetAllBundles()
        Me._TxBundles.PushIOAssignments()

        Me.RaiseSyncEnd()

    End Sub
#End Region
#Region "Related To Delay"
    ''' <summary>
    ''' Sets _MaxDelayForChipChannel from _FPGAversion, AmpModel and SampleRate, then rereads the user
    ''' delay.
    ''' </summary>
    Protected Overrides Sub CalcMaxDelay()

        ' And evaluates both tests. The empty-string test is what keeps _FPGAversion.Length - 1 from
        ' indexing at -1 below.
        If Not Object.Equals(Me._FPGAversion, Nothing) And Not Object.Equals(Me._FPGAversion, "") Then
            Dim CutOff As Char 'Cut Off before Max Delay Limit
            Dim LastDigit As Char 'Last Digit

            CutOff = "Z"c
            Select Case Me.AmpModel
                Case "PF1-200R"
                    '* PF1-200 can only go to M
                    CutOff = "M"c
                Case "PF1-500R"
                    '* PF1-500 can only go to G
                    CutOff = "G"c
                Case "PN1R"
                    CutOff = "D"c
            End Select

            ' With AmpModel "PF1-200R", CutOff is "M". A version ending in "N" passes the test and
            ' gives 170 ms at 48000 Hz or 85 ms at 96000 Hz. A version ending in "K" falls through
            ' to the checks below.
            LastDigit = Me._FPGAversion(Me._FPGAversion.Length - 1)
            ' Ordinal comparison on the last character of _FPGAversion: the chip limit applies only to
            ' letters after CutOff up to "Z". When AmpModel matches no case, CutOff stays "Z",
            ' nothing can be greater and also at most "Z", so the code always falls through to
            ' the limits below. Lowercase letters sort above "Z" and also fall through.
            If LastDigit > CutOff And LastDigit <= "Z"c Then
                '// NON-GE OR GE + PF1 Power Amps
                Me._MaxDelayForChipChannel = CUShort(170 / (Me.SampleRate / 48000)) 'ms
                ' This branch rereads the user delay and fetches the chip values, then exits
                ' without updating TotalDelay.
                Me.UserDelay.ReadAllValues()
                Me.SendFetchDelayChipVals()
                Exit Sub
            End If

        End If

        ' When the chip limit does not apply, a unit with a MAC gets a limit of 0. Only a unit
        ' with an empty MAC gets the formula value.
        If Me.MACAddress(0) <> "" Then
            Me._MaxDelayForChipChannel = 0
        Else 'Simulation Only
            Me._MaxDelayForChipChannel = CUShort(170 / (Me.SampleRate / 48000)) 'ms
        End If
        Me.UserDelay.ReadAllValues()
        ' TotalDelay is taken from the freshly reread user delay, so it reflects the unit's
        ' current value.
        Me.TotalDelay = Me.UserDelay.Value
    End Sub
#End Region
#Region "Miscellaneous Methods"
    Protected Overrides Sub CheckBlown()
        ' Equal lengths of _ChannelNames and _SpeakerNames, including both empty, select
        ' CheckBlownActive. Any mismatch selects CheckBlownNone.
        If Me._ChannelNames.Length = Me._SpeakerNames.Length Then
            Me.CheckBlownActive()
        Else
            Me.CheckBlownNone()
        End If
    End Sub
#End Region

End Class

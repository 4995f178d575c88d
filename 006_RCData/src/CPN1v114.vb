' Defines an amplifier unit, derived from CAmp, that mirrors its device's signal chain as
' component objects: routers, gains, pass and shelf filters, equalizers, compressors, delays,
' mixers, tone generators and meters. Both constructors run standardSetup, which builds these
' components with defaults and then calls setOffsets so each one holds the offsets it is addressed
' by, next to the _Prefix and _PrefixRO strings. pullAllValues and pushAllValues walk the
' components in a fixed order between RaiseSyncStart and RaiseSyncEnd. WriteProjectStats
' serializes part of that state to XML. The remaining members override CAmp hooks for meter reads,
' blown-driver checks and the maximum chip delay.
Imports System.Xml

Public Class CPN1v114
    Inherits CAmp


    ''' <summary>
    ''' Builds an instance with no device behind it: the first MAC slot is empty and the delay limit
    ''' is zero before setup. CalcMaxDelay later treats an empty MAC as the case that receives the
    ''' scaled 170 limit.
    ''' </summary>
    Public Sub New()
        MyBase.MACAddress(0) = ""
        Me._MaxDelayForChipChannel = 0
        standardSetup()

    End Sub

    ''' <summary>
    ''' Binds the instance to a device. The controller and MAC are stored before standardSetup, and
    ''' the name, location and model requests come after it, so they follow the defaults that
    ''' standardSetup assigns.
    ''' </summary>
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase._CommController = NewCommController
        MyBase.MACAddress(0) = NewMAC
        MyBase.amIAlive = True
        MyBase.wasIKilled = False
        standardSetup()
        MyBase.ReadName()
        MyBase.ReadLocation()
        MyBase.ReadModel()
    End Sub


    ''' <summary>
    ''' Assigns default identity strings, registers the feature enable flags and creates each
    ''' component with this instance as its owner. It ends with setOffsets, which needs those
    ''' components to exist first.
    ''' </summary>
    Protected Overridable Sub standardSetup()
        MyBase._Name = "RH Speaker"
        MyBase._Location = ""
        MyBase._UnitModel = "Unknown"
        MyBase._AmpModel = "PN1R"
        MyBase._SpeakerModel = "Unknown"

        'set up all the feature enables that show up on this amp
        Me._EnabledTable.Add("Input", True)
        Me._EnabledTable.Add("Ducker", True)
        Me._EnabledTable.Add("Compressor", True)
        ' Keys run from EQ1 to EQ8, one for each entry of _UserEqualizer, which is indexed 0 to 7.
        For i As Integer = 1 To 8
            Me._EnabledTable.Add("EQ" & i.ToString, True)
        Next
        Me._EnabledTable.Add("HighPass", True)
        Me._EnabledTable.Add("LowPass", True)
        Me._EnabledTable.Add("HighShelf", True)
        Me._EnabledTable.Add("LowShelf", True)

        MyBase._BlockSize = 16

        'structures
        Me._RxBundles = New CRxBundles(Me, 2, 2)
        Me._TxBundles = New CTxBundles(Me, 2, 2)
        Me._PresenceCN1 = New CPresence(Me)
        Me._PresenceCN2 = New CPresence(Me)
        Me._PresenceA1 = New CPresence(Me)
        Me._PresenceA2 = New CPresence(Me)

        'Routers
        Me._MainInputSelect = New CRouter(6, 2, Me)
        Me._CNOutputSelect = New CRouter(8, 2, Me)
        Me._CNOutput1Gain = New CGain(Me)
        Me._CNOutput2Gain = New CGain(Me)
        Me._AudioTestSelect = New CRouter(3, 1, Me)

        'Meters
        Me._InputMeters = New CMeters(2, Me)
        Me._OutputMeters = New CMeters(1, Me)
        Me._SineTone = New CSineTone(Me)
        Me._PinkTone = New CPinkTone(Me)
        Me._Ducker = New CDucker(Me)
        Me._NoiseGate = New CGate(Me)
        Me._UserHighPass = New CPass(Me, True, 24)
        Me._UserHighPass.Frequency = 100
        Me._UserHighPass.Type = "Bessel"
        Me._UserLowPass = New CPass(Me, False, 24)
        Me._UserLowPass.Frequency = 8000
        Me._UserLowPass.Type = "Bessel"

        Me._UserCompressor = New CCompressor(Me)
        Me._UserGain = New CGain(Me)
        Me._UserGain.UserLevel = True
        Me._UserDelay = New CDelay(18.0, Me)
        Me._UserHighShelf = New CShelf(Me, True)
        Me._UserHighShelf.Frequency = 8000
        Me._UserLowShelf = New CShelf(Me, False)
        Me._UserLowShelf.Frequency = 100
        ' Eight user bands are created first and then given fixed default frequencies, rising from
        ' 63 to 10000 across indexes 0 to 7.
        For i As Integer = 0 To 7
            Me._UserEqualizer(i) = New CEqualizer(Me)
        Next
        Me._UserEqualizer(0).Frequency = 63
        Me._UserEqualizer(1).Frequency = 125
        Me._UserEqualizer(2).Frequency = 315
        Me._UserEqualizer(3).Frequency = 630
        Me._UserEqualizer(4).Frequency = 1000
        Me._UserEqualizer(5).Frequency = 2000
        Me._UserEqualizer(6).Frequency = 5000
        Me._UserEqualizer(7).Frequency = 10000

        ' Five all-pass filters are created here, which matches the five-step offset loop in
        ' setOffsets.
        For i As Integer = 0 To 4
            Me._AllPassFilters(i) = New CAllPass(Me)
        Next
        Me._AllPassSelect = New CRouter(6, 1, Me)
        Me._BypassFilterSelect = New CRouter(2, 1, Me)
        Me._PostBypassGain = New CGain(Me)
        Me._DelayLoopSelect = New CRouter(3, 1, Me)
        Me._LFHighPass = New CPass(Me, True, 24)
        Me._LFLowPass = New CPass(Me, False, 24)
        For i As Integer = 0 To 3
            Me._LFEqualizer(i) = New CEqualizer(Me)
        Next
        Me._LFGain = New CGain(Me)
        Me._LFDelay = New CDelay(2.0, Me)

        'mixers
        Me._AnalogOverrideMixer = New CMixer(2, 1, Me)
        Me._DuckerMixer = New CMixer(2, 1, Me)

        'dsp meters
        Me._VoltMeters = New CMeters(1, Me)
        Me._CurrentMeters = New CMeters(1, Me)


        'protection features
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

        Me._HFFeedbackGainV = New CGain(Me)
        Me._HFFeedbackGainI = New CGain(Me)

        'and off they go
        Me._Temp = 0
        Me._FormLocated = False

        Me.setOffsets()


    End Sub

    Public Overrides Sub setOffsets()
        'sets the offsets for every value used here
        Me._Prefix = "1.3.6.1.4.1.2680.1.4.2.47.56.64.11.50.3.2.1.2."
        Me._PrefixRO = "1.3.6.1.4.1.2680.1.4.2.47.56.64.11.50.3.4.1.2."

        Me._PresenceCN1.OffsetPresence = "4"
        Me._PresenceCN2.OffsetPresence = "3"
        Me._PresenceA1.OffsetPresence = "15"
        Me._PresenceA2.OffsetPresence = "5"

        ' Split on a space gives one string per router output. The later calls to Split with no
        ' delimiter also split on spaces, so a single value such as "213" becomes a one-element
        ' array.
        Me._MainInputSelect.OffsetOuts = Split("41 42", " ")
        Me._CNOutputSelect.OffsetOuts = Split("161 162", " ")
        Me._AudioTestSelect.OffsetOuts = Split("65", " ")

        Me._InputMeters.OffsetsRMS = Split("21 25", " ")
        Me._InputMeters.OffsetsPeak = Split("22 26", " ")
        Me._OutputMeters.OffsetsRMS = Split("116", " ")
        Me._OutputMeters.OffsetsPeak = Split("117", " ")
        Me._SineTone.OffsetFrequency = "3"
        Me._SineTone.OffsetGain = "4"
        Me._PinkTone.OffsetGain = "1"
        Me._Ducker.SetAllRWOffsets("66")
        Me._Ducker.OffsetActive = "19"
        Me._NoiseGate.OffsetBypass = "48"
        Me._NoiseGate.OffsetDepth = "47"
        Me._NoiseGate.OffsetHold = "46"
        Me._NoiseGate.OffsetOpen = "13"
        Me._NoiseGate.OffsetThreshold = "45"
        Me._UserHighPass.SetOffsets("216")
        Me._UserLowPass.SetOffsets("228")
        Me._UserCompressor.SetOffsets("239", "81")
        Me._UserGain.OffsetGain = "246"
        Me._UserDelay.OffsetDelay = "250"
        Me._UserHighShelf.OffsetFrequency = "257"
        Me._UserHighShelf.OffsetGain = "258"
        Me._UserLowShelf.OffsetFrequency = "253"
        Me._UserLowShelf.OffsetGain = "254"

        ' Each user band takes bandwidth, frequency and gain at consecutive offsets, then skips
        ' three. Band 0 uses 261, 262 and 263, band 1 uses 267, 268 and 269, and band 7 uses 303,
        ' 304 and 305.
        Dim CurrentOffset As Integer = 261
        For i As Integer = 0 To 7
            Me._UserEqualizer(i).OffsetBandwidth = CurrentOffset
            CurrentOffset += 1
            Me._UserEqualizer(i).OffsetFrequency = CurrentOffset
            CurrentOffset += 1
            Me._UserEqualizer(i).OffsetGain = CurrentOffset
            CurrentOffset += 4
        Next

        Me._CNOutput1Gain.OffsetGain = "165"
        Me._CNOutput2Gain.OffsetGain = "166"
        Me._BypassFilterSelect.OffsetOuts = Split("213")
        Me._PostBypassGain.OffsetGain = "311"
        Me._DelayLoopSelect.OffsetOuts = Split("240")
        ' Each all-pass filter takes A and B at consecutive offsets, four apart per filter. Filter
        ' 0 uses 314 and 315, and filter 4 uses 330 and 331.
        CurrentOffset = 314
        For i As Integer = 0 To 4
            Me._AllPassFilters(i).OffsetA = CurrentOffset
            CurrentOffset += 1
            Me._AllPassFilters(i).OffsetB = CurrentOffset
            CurrentOffset += 3
        Next
        Me._AllPassSelect.OffsetOuts = Split("334")
        Me._LFHighPass.SetOffsets("340")
        Me._LFLowPass.SetOffsets("352")
        ' The same six-step pattern as the user bands applies here. LF band 0 uses 362, 363 and
        ' 364, and band 3 uses 380, 381 and 382.
        CurrentOffset = 362
        For i As Integer = 0 To 3
            Me._LFEqualizer(i).OffsetBandwidth = CurrentOffset
            CurrentOffset += 1
            Me._LFEqualizer(i).OffsetFrequency = CurrentOffset
            CurrentOffset += 1
            Me._LFEqualizer(i).OffsetGain = CurrentOffset
            CurrentOffset += 4
        Next
        Me._LFGain.OffsetGain = "387"
        Me._LFDelay.OffsetDelay = "390"
        Me._AnalogOverrideMixer.OffsetIns = Split("62 63")
        Me._DuckerMixer.OffsetIns = Split("74 75")
        Me._VoltMeters.OffsetsRMS = New String() {"54"}
        Me._VoltMeters.OffsetsPeak = New String() {"55"}
        Me._CurrentMeters.OffsetsRMS = New String() {"58"}
        Me._CurrentMeters.OffsetsPeak = New String() {"59"}
        Me._LFPeak.SetOffsets("408", "114")
        Me._LFThermal.SetOffsets("400", "111")
        Me._LFExcursion.OffsetBandwidth = "393"
        Me._LFExcursion.OffsetFrequency = "394"
        Me._LFExcursion.OffsetGain = "395"
        Me._LFFeedbackGainV.OffsetGain = "203"
        Me._LFFeedbackGainI.OffsetGain = "204"

        Me._MFFeedbackGainV.OffsetGain = "205"
        Me._MFFeedbackGainI.OffsetGain = "206"


        Me._HFFeedbackGainV.OffsetGain = "207"
        Me._HFFeedbackGainI.OffsetGain = "208"
    End Sub

    Public Event LFDriverBlown()
    Public Event MFDriverBlown()
    Public Event HFDriverBlown()
    Public Event LFDriverOK()
    Public Event MFDriverOK()
    Public Event HFDriverOK()

#Region "CMeterable Overrides"

    ''' <summary>
    ''' Reads the whole device state in order. It first enforces persistence, serial format, baud
    ''' rate and DSP state, then requests identity, latency, serial number and password, and then
    ''' reads each component. RaiseSyncStart and RaiseSyncEnd bracket the whole run.
    ''' </summary>
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
        MyBase.RaiseSyncStart()
        MyBase.EnforcePersistenceOn()
        MyBase.EnforceSerialFormat()
        MyBase.EnforceSerialBaudRate(MyBase._noniconyxBaudRate)
        MyBase.EnforceDSPOn()

        MyBase.SendStateReq()

        MyBase.ReadModel()
        MyBase.ReadName()
        MyBase.ReadLocation()
        MyBase.ReadLatencySRate()
        MyBase.SendFetchSerialNumber()
        ' A rate is resent only for 48000 and 96000; any other _SampleRate value sends nothing.
        If MyBase._SampleRate = 48000 Then
            MyBase.SendSampleRate48k()
        ElseIf MyBase._SampleRate = 96000 Then
            MyBase.SendSampleRate96k()
        End If

        Me.RxBundles.ReadAllValues()
        Me.TxBundles.ReadAllValues()
        ' Subcounts are fetched after the Tx bundles are read. The cast is needed to reach a
        ' member that is available on CTxBundles.
        CType(Me.TxBundles, CTxBundles).GetAllSubCounts()

        MyBase.SendFetchPassword()

        'pin stuff
        Me._MainInputSelect.ReadAllValues()
        Me._CNOutputSelect.ReadAllValues()
        Me._AudioTestSelect.ReadAllValues()
        Me._SineTone.ReadAllValues()
        Me._PinkTone.ReadAllValues()
        Me._Ducker.ReadAllValues()
        Me._NoiseGate.ReadAllValues()
        MyBase.EnforceNoiseGateNotBypassed()

        Me._InputMeters.ReadAllValues()
        ' Each meter group is read and then has its ballistics enforced, one group at a time.
        Me._InputMeters.EnforceMeterBallistics()
        Me._OutputMeters.ReadAllValues()
        Me._OutputMeters.EnforceMeterBallistics()
        Me._VoltMeters.ReadAllValues()
        Me._VoltMeters.EnforceMeterBallistics()
        Me._CurrentMeters.ReadAllValues()
        Me._CurrentMeters.EnforceMeterBallistics()

        SendFetchAlarmStatus()

        'user chain
        Me._UserHighPass.ReadAllValues()
        Me._UserLowPass.ReadAllValues()
        Me._UserCompressor.ReadAllValues()
        Me._UserGain.ReadAllValues()
        Me._UserDelay.ReadAllValues()
        Me._UserHighShelf.ReadAllValues()
        ' The shelves get no bypass flag from the read; it is derived from gain instead. A gain of
        ' exactly 0.0 gives Bypass True, and a gain of 3.0 gives False.
        Me._UserHighShelf.Bypass = Me._UserHighShelf.Gain.Equals(0.0)
        Me._UserLowShelf.ReadAllValues()
        Me.UserLowShelf.Bypass = Me._UserLowShelf.Gain.Equals(0.0)

        For i As Integer = 0 To 7
            Me._UserEqualizer(i).ReadAllValues()
            ' The eight user bands follow the same rule: a band whose read gain is exactly 0.0 is
            ' marked bypassed.
            Me._UserEqualizer(i).Bypass = Me._UserEqualizer(i).Gain.Equals(0.0)
        Next

        Me._CNOutput1Gain.ReadAllValues()
        Me._CNOutput2Gain.ReadAllValues()

        Me._BypassFilterSelect.ReadAllValues()
        Me._PostBypassGain.ReadAllValues()
        Me._DelayLoopSelect.ReadAllValues()

        For i As Integer = 0 To 4
            Me._AllPassFilters(i).ReadAllValues()
        Next

        Me._AllPassSelect.ReadAllValues()
        Me._LFHighPass.ReadAllValues()
        Me._LFLowPass.ReadAllValues()

        For i As Integer = 0 To 3
            Me._LFEqualizer(i).ReadAllValues()
        Next

        Me._LFGain.ReadAllValues()
        Me._LFDelay.ReadAllValues()
        Me._LFPeak.ReadAllValues()
        Me._LFThermal.ReadAllValues()
        Me._LFExcursion.ReadAllValues()
        Me._LFFeedbackGainV.ReadAllValues()
        Me._LFFeedbackGainI.ReadAllValues()

        Me._MFHighPass.ReadAllValues()
        Me._MFLowPass.ReadAllValues()

        For i As Integer = 0 To 3
            Me._MFEqualizer(i).ReadAllValues()
        Next

        Me._MFGain.ReadAllValues()
        Me._MFDelay.ReadAllValues()
        Me._MFPeak.ReadAllValues()
        Me._MFThermal.ReadAllValues()
        Me._MFExcursion.ReadAllValues()
        Me._MFFeedbackGainV.ReadAllValues()
        Me._MFFeedbackGainI.ReadAllValues()

        Me._AnalogOverrideMixer.ReadAllValues()
        Me._DuckerMixer.ReadAllValues()
        MyBase.SendDACvolReq()

        MyBase.RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' Writes the local name and location to the device, enforces the same operating settings as
    ''' pullAllValues plus an unbypassed noise gate, and requests status. It then sends the routing,
    ''' test tone and user chain values, and finally pushes the bundles.
    ''' </summary>
    Public Overrides Sub pushAllValues(Optional ByVal state As Object = Nothing)
        MyBase.RaiseSyncStart()

        MyBase.ReadModel()
        MyBase.WriteName()
        MyBase.WriteLocation()

        MyBase.EnforcePersistenceOn()
        MyBase.EnforceSerialFormat()
        MyBase.EnforceSerialBaudRate(MyBase._noniconyxBaudRate)
        MyBase.EnforceDSPOn()
        MyBase.EnforceNoiseGateNotBypassed()

        MyBase.ReadLatencySRate()
        MyBase.SendFetchSerialNumber()
        MyBase.SendFetchPassword()
        ' The local LED flag is cleared before SendLEDOff, so the stored flag matches the command
        ' being sent.
        MyBase.LEDOn = False
        MyBase.SendLEDOff()
        MyBase.SendStateReq()
        SendFetchRelay()
        SendFetchAlarmStatus()
        MyBase.SendDACvolReq()

        If MyBase._SampleRate = 48000 Then
            MyBase.SendSampleRate48k()
        ElseIf MyBase._SampleRate = 96000 Then
            MyBase.SendSampleRate96k()
        End If


        'pins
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
        For i As Integer = 0 To 7
            Me._UserEqualizer(i).WriteAllValues()
        Next
        Me._CNOutput1Gain.ReadAllValues()
        Me._CNOutput2Gain.ReadAllValues()

        Me._BypassFilterSelect.ReadAllValues()
        Me._PostBypassGain.ReadAllValues()
        Me._DelayLoopSelect.ReadAllValues()

        For i As Integer = 0 To 4
            Me._AllPassFilters(i).ReadAllValues()
        Next

        Me._AllPassSelect.ReadAllValues()
        Me._LFHighPass.ReadAllValues()
        Me._LFLowPass.ReadAllValues()

        For i As Integer = 0 To 3
            Me._LFEqualizer(i).ReadAllValues()
        Next

        Me._LFGain.ReadAllValues()
        Me._LFDelay.ReadAllValues()
        Me._LFPeak.ReadAllValues()
        Me._LFThermal.ReadAllValues()
        Me._LFExcursion.ReadAllValues()
        Me._LFFeedbackGainV.ReadAllValues()
        Me._LFFeedbackGainI.ReadAllValues()

        Me._MFHighPass.ReadAllValues()
        Me._MFLowPass.ReadAllValues()

        For i As Integer = 0 To 3
            Me._MFEqualizer(i).ReadAllValues()
        Next

        Me._MFGain.ReadAllValues()
        Me._MFDelay.ReadAllValues()
        Me._MFPeak.ReadAllValues()
        Me._MFThermal.ReadAllValues()
        Me._MFExcursion.ReadAllValues()
        Me._MFFeedbackGainV.ReadAllValues()
        Me._MFFeedbackGainI.ReadAllValues()

        Me._AnalogOverrideMixer.ReadAllValues()
        Me._DuckerMixer.ReadAllValues()

        ' Bundle settings and I/O assignments are pushed last, Rx before Tx, after all the
        ' component calls above.
        Me._RxBundles.SetAllBundles()
        Me._RxBundles.PushIOAssignments()
        Me._TxBundles.SetAllBundles()
        Me._TxBundles.PushIOAssignments()

        MyBase.RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' Writes one Amp element containing identity attributes, window position, routing, test tones,
    ''' the user chain, rate, latency and bundle info. It returns True when every write completes
    ''' and False on any exception; in that case, elements already started stay open in the writer.
    ''' </summary>
    Public Overrides Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
        Try
            'This section will be used to generate an xml child node for each Amp in the system.
            outfile.WriteStartElement("Amp")
            ' CStr(False) writes the text "False" for this attribute.
            outfile.WriteAttributeString("isIC", CStr(False))
            outfile.WriteAttributeString("model", UnitModel)
            outfile.WriteAttributeString("version", DSPversion)
            outfile.WriteElementString("MAC", MACAddress(0))
            outfile.WriteElementString("name", Name)
            outfile.WriteElementString("location", Location)
            ' The form position is stored as two separate elements rather than one combined value.
            outfile.WriteElementString("locationX", CStr(FormLocation.X))
            outfile.WriteElementString("locationY", CStr(FormLocation.Y))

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
            ' The output volume comes from _DACvol, which SendDACvolReq requests during pull and
            ' push.
            outfile.WriteElementString("outvolume", CStr(_DACvol))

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
            For i As Integer = 0 To 7
                ' Element names are one-based while the array is zero-based, so index 0 is written
                ' as userequalizer1 and index 7 as userequalizer8.
                outfile.WriteStartElement("userequalizer" & (i + 1).ToString)
                Me._UserEqualizer(i).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next

            outfile.WriteElementString("samplerate", CStr(Me.SampleRate))
            outfile.WriteElementString("latency", CStr(Me.Latency))

            outfile.WriteStartElement("txInfo")
            Me._TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("rxInfo")
            Me._RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteElementString("monitor", CStr(Me._isMonitor))

            ' Closes the Amp element; each nested element above is closed right after its
            ' Write_Stats call.
            outfile.WriteEndElement()

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    Protected Overrides Sub ReadVoltMeters(ByVal state As Object)
        ' Passes the speaker-name count plus one; with two speaker names, ReadMeters receives 3.
        ' The current meters use the same count.
        Me.VoltMeters.ReadMeters(Me._SpeakerNames.Length + 1)

    End Sub

    Protected Overrides Sub ReadCurrentMeters(ByVal state As Object)
        Me.CurrentMeters.ReadMeters(Me._SpeakerNames.Length + 1)

    End Sub

    ''' <summary>
    ''' Calls CheckBlownActive when the channel-name and speaker-name arrays have equal lengths, for
    ''' example 3 and 3, and CheckBlownNone otherwise, for example 3 and 1. Both arrays must be set,
    ''' because Length is read on each.
    ''' </summary>
    Protected Overrides Sub CheckBlown()

        If Me._ChannelNames.Length = Me._SpeakerNames.Length Then

            CheckBlownActive()

        Else
            CheckBlownNone()
        End If

    End Sub

    ''' <summary>
    ''' Sets _MaxDelayForChipChannel either from the last character of _FPGAversion or, if that
    ''' character does not qualify, from whether a MAC address is known.
    ''' </summary>
    Protected Overrides Sub CalcMaxDelay()

        ' VB's And evaluates both sides, which works here because Object.Equals accepts Nothing. A
        ' Nothing or empty version skips to the MAC rule.
        If Not Object.Equals(Me._FPGAversion, Nothing) And Not Object.Equals(Me._FPGAversion, "") Then
            Dim MacEnd As Char = Me._FPGAversion.Chars(Me._FPGAversion.Length - 1)
            ' Char comparison uses code order, so only G through Z pass; digits, A to F and
            ' lowercase letters fall through to the MAC rule.
            If MacEnd > "F"c And MacEnd <= "Z"c Then
                ' The limit scales inversely with sample rate. At 48000 the divisor is 1 and the
                ' limit is 170; at 96000 the divisor is 2 and the limit is 85. CUShort rounds any
                ' fractional result.
                Me._MaxDelayForChipChannel = CUShort(170 / (MyBase.SampleRate / 48000.0))
                Me.UserDelay.ReadAllValues()
                Me.SendFetchDelayChipVals()
                ' This path returns early, so the TotalDelay assignment at the end of the method
                ' is reached only through the MAC-based path.
                Exit Sub
            End If
        End If

        ' A known MAC gives a zero limit. An empty MAC, as set by the parameterless constructor,
        ' gets the same scaled 170 limit as the version branch.
        If MyBase.MACAddress(0) <> "" Then
            Me._MaxDelayForChipChannel = 0
        Else
            Me._MaxDelayForChipChannel = CUShort(170 / (MyBase.SampleRate / 48000.0))
        End If

        Me.UserDelay.ReadAllValues()
        ' TotalDelay is copied from the user delay after that delay's values have been read again.
        MyBase.TotalDelay = Me.UserDelay.Value

    End Sub

#End Region


End Class

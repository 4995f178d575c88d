' Models one speaker amplifier unit on top of CAmp by building its full chain of processing
' blocks: input and output routers, meters, test tones, ducker, gate, the user filter, EQ,
' compressor, gain and delay stage, all-pass filters, and three band stages (LF, MF, HF) with
' their own limiters, excursion filters and feedback gains. standardSetup creates every block with
' default values and then calls setOffsets, which gives each block its offset strings, so the
' blocks must exist before offsets are assigned. pullAllValues reads the unit's state into those
' blocks and pushAllValues sends settings out, each bracketed by RaiseSyncStart and RaiseSyncEnd.
' WriteProjectStats saves the user-facing settings as one "Amp" XML element, and the two small
' overrides at the end decide how blown checks and total delay are handled.
Imports System.Xml
Imports System.Threading
Imports System.Text.RegularExpressions

''' <summary>
''' Nearly all behavior comes from CAmp; this class decides which blocks exist, which offsets each
''' block gets, and in what order blocks are read, written and saved.
''' </summary>
Public Class CAllv104
    Inherits CAmp


    ''' <summary>
    ''' Builds an instance with no controller and no MAC, and reads nothing from the unit; fields
    ''' the other constructor sets from its arguments keep their defaults.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Only the first slot of MACAddress is used by this class, here and in WriteProjectStats.
        MACAddress(0) = ""
        _MaxDelayForChipChannel = 0
        standardSetup()
    End Sub

    ''' <summary>
    ''' Builds an instance bound to a controller and MAC, marks it live, and fetches name, location
    ''' and model at once.
    ''' </summary>
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)

        ' Stored before standardSetup and the Read calls, so it is already in place when they run.
        _CommController = NewCommController
        MACAddress(0) = NewMAC
        amIAlive = True
        wasIKilled = False
        standardSetup()
        ' These reads run after standardSetup, so whatever they store replaces the "RH Speaker",
        ' empty location and "Unknown" model defaults set there.
        ReadName()
        ReadLocation()
        ReadModel()
    End Sub
    ''' <summary>
    ''' Overridable so a derived model can build a different chain. It must end by calling
    ''' setOffsets, which assigns fields on every block created here and would raise a null
    ''' reference for any block not yet built.
    ''' </summary>
    Protected Overridable Sub standardSetup()
        _Name = "RH Speaker"
        _Location = ""
        _UnitModel = "Unknown"
        _AmpModel = "Unknown"
        _SpeakerModel = "Unknown"

        ' One enabled flag per user-facing stage, all starting True. The EQ keys run "EQ1" to
        ' "EQ8", one-based, while the _UserEqualizer array below is zero-based.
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
        _BlockSize = 16
        _RxBundles = New CRxBundles(Me, 2, 2)
        _TxBundles = New CTxBundles(Me, 2, 2)

        _PresenceCN1 = New CPresence(Me)
        _PresenceCN2 = New CPresence(Me)
        _PresenceA1 = New CPresence(Me)
        _PresenceA2 = New CPresence(Me)


        ' The second constructor argument matches the number of output offsets setOffsets gives
        ' each router: two for the main input and CN output selects, and one for the audio test
        ' select.
        _MainInputSelect = New CRouter(6, 2, Me)
        _CNOutputSelect = New CRouter(8, 2, Me)
        _AudioTestSelect = New CRouter(3, 1, Me)

        ' Input meters have two channels and output meters have three, matching the two and three
        ' RMS and peak offsets in setOffsets.
        _InputMeters = New CMeters(2, Me)
        _OutputMeters = New CMeters(3, Me)

        _SineTone = New CSineTone(Me)
        _PinkTone = New CPinkTone(Me)
        _Ducker = New CDucker(Me)

        _NoiseGate = New CGate(Me)

        ' Both user pass filters are built with 24 and the Bessel type; their default frequencies
        ' are 100 for the high pass and 8000 for the low pass.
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

        ' Shelf defaults mirror the pass filters: 8000 for the high shelf and 100 for the low
        ' shelf.
        _UserHighShelf = New CShelf(Me, True)
        _UserHighShelf.Frequency = 8000

        _UserLowShelf = New CShelf(Me, False)
        _UserLowShelf.Frequency = 100

        ' Eight user EQ bands with rising default frequencies from 63 to 10000; bandwidth and gain
        ' keep whatever CEqualizer starts with.
        For i = 0 To 7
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

        For i = 0 To 4
            _AllPassFilters(i) = New CAllPass(Me)
        Next

        _AllPassSelect = New CRouter(6, 1, Me)
        _BypassFilterSelect = New CRouter(2, 1, Me)
        _PostBypassGain = New CGain(Me)

        ' The LF and MF stages each get a high pass and a low pass, but the HF stage gets only a
        ' high pass, so setOffsets and every read and write list have no HF low pass.
        _LFHighPass = New CPass(Me, True, 24)
        _LFLowPass = New CPass(Me, False, 24)

        For i = 0 To 3
            _LFEqualizer(i) = New CEqualizer(Me)
        Next
        _LFGain = New CGain(Me)
        _LFDelay = New CDelay(2, Me)

        _MFHighPass = New CPass(Me, True, 24)
        _MFLowPass = New CPass(Me, False, 24)

        For i = 0 To 3
            _MFEqualizer(i) = New CEqualizer(Me)
        Next
        _MFGain = New CGain(Me)
        _MFDelay = New CDelay(1, Me)

        _HFHighPass = New CPass(Me, True, 24)
        For i = 0 To 3
            _HFEqualizer(i) = New CEqualizer(Me)
        Next
        _HFGain = New CGain(Me)
        _HFDelay = New CDelay(0.5, Me)

        _AnalogOverrideMixer = New CMixer(2, 1, Me)
        _DuckerMixer = New CMixer(2, 1, Me)

        _VoltMeters = New CMeters(3, Me)
        _CurrentMeters = New CMeters(3, Me)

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
        _HFPeak = New CCompressor(Me)
        _HFThermal = New CCompressor(Me)
        _HFExcursion = New CEqualizer(Me)
        _HFFeedbackGainV = New CGain(Me)
        _HFFeedbackGainI = New CGain(Me)

        _Temp = 0
        _FormLocated = False
        ' Must stay last, because it dereferences every block created above.
        setOffsets()

    End Sub
    ''' <summary>
    ''' Gives this model its offsets. Each value is a decimal string, and lists of offsets are split
    ''' out of one space-separated string.
    ''' </summary>
    Public Overrides Sub setOffsets()

        ' The writable and read-only prefixes are identical except for one element near the end.
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.10.31.56.54.33.1.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.10.31.56.54.33.1.4.1.2."

        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "15"
        _PresenceA2.OffsetPresence = "5"

        ' Regex.Split on a single space turns "41 42" into the array {"41","42"}, one entry per
        ' router output.
        _MainInputSelect.OffsetOuts = Regex.Split("41 42", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("107 108", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("65", " ")

        _InputMeters.OffsetsRMS = Regex.Split("21 25", " ")
        _InputMeters.OffsetsPeak = Regex.Split("22 26", " ")

        _OutputMeters.OffsetsRMS = Regex.Split("135 139 143", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("136 140 144", " ")

        _SineTone.OffsetFrequency = "3"
        _SineTone.OffsetGain = "4"

        _PinkTone.OffsetGain = "1"

        ' All of the ducker's read/write offsets come from the single value 66 passed to
        ' SetAllRWOffsets; its active flag has a separate offset.
        _Ducker.SetAllRWOffsets("66")
        _Ducker.OffsetActive = "19"

        _NoiseGate.OffsetBypass = "48"
        _NoiseGate.OffsetDepth = "47"
        _NoiseGate.OffsetHold = "46"
        _NoiseGate.OffsetOpen = "13"
        _NoiseGate.OffsetThreshold = "45"

        _UserHighPass.SetOffsets("122")

        _UserLowPass.SetOffsets("134")

        ' Compressors take two offset strings, here 145 and 71; the band peak and thermal
        ' compressors below use the same two-argument form.
        _UserCompressor.SetOffsets("145", "71")

        _UserGain.OffsetGain = "152"

        _UserDelay.OffsetDelay = "156"

        _UserHighShelf.OffsetFrequency = "163"
        _UserHighShelf.OffsetGain = "164"

        _UserLowShelf.OffsetFrequency = "159"
        _UserLowShelf.OffsetGain = "160"

        ' Each user EQ band uses three consecutive offsets, then skips three, for a stride of 6.
        ' Band 0 gets bandwidth 167, frequency 168 and gain 169, and offT moves to 173. Band 7
        ' gets 209, 210 and 211, leaving offT at 215, the same value then given to
        ' _BypassFilterSelect.
        Dim offT As Integer = 167
        For i = 0 To 7
            _UserEqualizer(i).OffsetBandwidth = CStr(offT)
            offT = offT + 1
            _UserEqualizer(i).OffsetFrequency = CStr(offT)
            offT = offT + 1
            _UserEqualizer(i).OffsetGain = CStr(offT)
            ' This +4, after the two +1 steps, makes the stride 6; changing it shifts the offsets
            ' of every later band.
            offT = offT + 4
        Next

        _BypassFilterSelect.OffsetOuts = Regex.Split("215", " ")
        _PostBypassGain.OffsetGain = "217"

        ' All-pass filters use two consecutive offsets with a stride of 4. Filter 0 gets A=220 and
        ' B=221, and filter 4 gets A=236 and B=237. The loop ends at 240, the offset given next to
        ' _AllPassSelect.
        offT = 220
        For i = 0 To 4
            _AllPassFilters(i).OffsetA = CStr(offT)
            offT = offT + 1
            _AllPassFilters(i).OffsetB = CStr(offT)
            offT = offT + 3
        Next

        _AllPassSelect.OffsetOuts = Regex.Split("240", " ")

        _LFHighPass.SetOffsets("328")
        _LFLowPass.SetOffsets("340")

        ' Same stride-6 layout as the user EQ: LF band 0 gets 350, 351 and 352, and band 3 gets
        ' 368, 369 and 370.
        offT = 350
        For i = 0 To 3
            _LFEqualizer(i).OffsetBandwidth = CStr(offT)
            offT = offT + 1
            _LFEqualizer(i).OffsetFrequency = CStr(offT)
            offT = offT + 1
            _LFEqualizer(i).OffsetGain = CStr(offT)
            offT = offT + 4
        Next

        _LFGain.OffsetGain = "375"

        _LFDelay.OffsetDelay = "432"

        _MFHighPass.SetOffsets("280")
        _MFLowPass.SetOffsets("292")

        ' MF EQ bands run from 302, 303, 304 to 320, 321, 322, which is below the LF range even
        ' though MF is set after LF.
        offT = 302
        For i = 0 To 3
            _MFEqualizer(i).OffsetBandwidth = CStr(offT)
            offT = offT + 1
            _MFEqualizer(i).OffsetFrequency = CStr(offT)
            offT = offT + 1
            _MFEqualizer(i).OffsetGain = CStr(offT)
            offT = offT + 4
        Next

        _MFGain.OffsetGain = "376"

        _MFDelay.OffsetDelay = "406"

        _HFHighPass.SetOffsets("244")

        ' HF EQ bands run from 254, 255, 256 to 272, 273, 274.
        offT = 254
        For i = 0 To 3
            _HFEqualizer(i).OffsetBandwidth = CStr(offT)
            offT = offT + 1
            _HFEqualizer(i).OffsetFrequency = CStr(offT)
            offT = offT + 1
            _HFEqualizer(i).OffsetGain = CStr(offT)
            offT = offT + 4
        Next

        _HFGain.OffsetGain = "377"

        _HFDelay.OffsetDelay = "380"

        _AnalogOverrideMixer.OffsetIns = Regex.Split("62 63", " ")
        _DuckerMixer.OffsetIns = Regex.Split("74 75", " ")

        ' Volt and current meters interleave per channel. The first channel has volt RMS 35 and
        ' peak 36, and current RMS 39 and peak 40; each later channel adds 8 to all four.
        _VoltMeters.OffsetsRMS = Regex.Split("35 43 51", " ")
        _VoltMeters.OffsetsPeak = Regex.Split("36 44 52", " ")

        _CurrentMeters.OffsetsRMS = Regex.Split("39 47 55", " ")
        _CurrentMeters.OffsetsPeak = Regex.Split("40 48 56", " ")

        _LFPeak.SetOffsets("450", "133")

        _LFThermal.SetOffsets("442", "130")

        _MFPeak.SetOffsets("424", "125")

        _MFThermal.SetOffsets("416", "122")

        _HFPeak.SetOffsets("398", "117")

        _HFThermal.SetOffsets("390", "114")

        ' Excursion equalizers use three consecutive offsets in the order bandwidth, frequency,
        ' gain, like the EQ bands, but set one by one.
        _LFExcursion.OffsetBandwidth = "435"
        _LFExcursion.OffsetFrequency = "436"
        _LFExcursion.OffsetGain = "437"

        _MFExcursion.OffsetBandwidth = "409"
        _MFExcursion.OffsetFrequency = "410"
        _MFExcursion.OffsetGain = "411"

        _HFExcursion.OffsetBandwidth = "383"
        _HFExcursion.OffsetFrequency = "384"
        _HFExcursion.OffsetGain = "385"

        _LFFeedbackGainV.OffsetGain = "91"
        _LFFeedbackGainI.OffsetGain = "92"

        _MFFeedbackGainV.OffsetGain = "93"
        _MFFeedbackGainI.OffsetGain = "94"

        _HFFeedbackGainV.OffsetGain = "95"
        _HFFeedbackGainI.OffsetGain = "96"

    End Sub

    ''' <summary>
    ''' The base-class Enforce calls run first, so persistence, serial format, baud rate and DSP
    ''' state are set on the unit before any value is read.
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
        ' The sample rate comes from ReadLatencySRate, so the 48k/96k branch must follow it. A
        ' rate other than 48000 or 96000 sends nothing.
        ReadLatencySRate()
        If _SampleRate = 48000 Then
            SendSampleRate48k()
        ElseIf _SampleRate = 96000 Then
            SendSampleRate96k()
        End If
        RxBundles.ReadAllValues()
        TxBundles.ReadAllValues()
        ' GetAllSubCounts is reached through a cast to CTxBundles, so TxBundles must hold that
        ' type, as standardSetup makes it. Any other type would throw InvalidCastException here.
        CType(TxBundles, CTxBundles).GetAllSubCounts()

        SendFetchPassword()
        SendFetchAlarmStatus()

        _MainInputSelect.ReadAllValues()
        _CNOutputSelect.ReadAllValues()
        _AudioTestSelect.ReadAllValues()

        _SineTone.ReadAllValues()
        _PinkTone.ReadAllValues()
        _Ducker.ReadAllValues()
        _NoiseGate.ReadAllValues()
        ' The gate is read first, and only then is its not-bypassed state enforced.
        EnforceNoiseGateNotBypassed()

        _InputMeters.ReadAllValues()
        ' Each meter set is read and then has its ballistics enforced before the next set is read.
        _InputMeters.EnforceMeterBallistics()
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
        ' Shelf and EQ bypass flags are not read from the unit; they come from the gain just read.
        ' A gain of exactly 0.0 gives Bypass True, and a gain of -3.0 gives False.
        _UserHighShelf.Bypass = _UserHighShelf.Gain.Equals(0.0)
        _UserLowShelf.ReadAllValues()
        UserLowShelf.Bypass = _UserLowShelf.Gain.Equals(0.0)

        For i = 0 To 7
            _UserEqualizer(i).ReadAllValues()
            _UserEqualizer(i).Bypass = _UserEqualizer(i).Gain.Equals(0.0)
        Next

        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()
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
        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()

        _MFHighPass.ReadAllValues()
        _MFLowPass.ReadAllValues()
        For i = 0 To 3
            _MFEqualizer(i).ReadAllValues()
        Next
        _MFGain.ReadAllValues()
        _MFDelay.ReadAllValues()
        _MFPeak.ReadAllValues()
        _MFThermal.ReadAllValues()
        _MFExcursion.ReadAllValues()
        _MFFeedbackGainV.ReadAllValues()
        _MFFeedbackGainI.ReadAllValues()

        _HFHighPass.ReadAllValues()
        For i = 0 To 3
            _HFEqualizer(i).ReadAllValues()
        Next
        _HFGain.ReadAllValues()
        _HFDelay.ReadAllValues()
        _HFPeak.ReadAllValues()
        _HFThermal.ReadAllValues()
        _HFExcursion.ReadAllValues()
        _HFFeedbackGainV.ReadAllValues()
        _HFFeedbackGainI.ReadAllValues()

        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        ' The DAC volume and state requests come after all block reads, just before the sync ends.
        SendDACvolReq()

        SendStateReq()

        RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' Sends settings to the unit inside RaiseSyncStart and RaiseSyncEnd. Identity goes first, then
    ''' the same Enforce sequence as pullAllValues, then device requests, then block values, with
    ''' bundle assignments last.
    ''' </summary>
    Public Overrides Sub pushAllValues(Optional ByVal state As Object = Nothing)
        RaiseSyncStart()
        'write speaker name to the speaker
        ReadModel()
        ' The model is read just before the name and location are written.
        WriteName()

        'Set location if it needs to be changed
        WriteLocation()

        'Persistence on
        EnforcePersistenceOn()

        EnforceSerialFormat()
        EnforceSerialBaudRate(_noniconyxBaudRate)

        'DSP On
        EnforceDSPOn()

        EnforceNoiseGateNotBypassed()

        ' Latency and sample rate are read back here because the 48k/96k branch below depends on
        ' _SampleRate.
        ReadLatencySRate()

        SendFetchPassword()

        ' The local LED flag is cleared alongside SendLEDOff, so the stored state matches the
        ' command sent.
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

        ' The routers, the tones and the whole user stage are written in signal order.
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
        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()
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
        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()
        _MFHighPass.ReadAllValues()
        _MFLowPass.ReadAllValues()
        For i = 0 To 3
            _MFEqualizer(i).ReadAllValues()
        Next
        _MFGain.ReadAllValues()
        _MFDelay.ReadAllValues()
        _MFPeak.ReadAllValues()
        _MFThermal.ReadAllValues()
        _MFExcursion.ReadAllValues()
        _MFFeedbackGainV.ReadAllValues()
        _MFFeedbackGainI.ReadAllValues()
        _HFHighPass.ReadAllValues()
        For i = 0 To 3
            _HFEqualizer(i).ReadAllValues()
        Next
        _HFGain.ReadAllValues()
        _HFDelay.ReadAllValues()
        _HFPeak.ReadAllValues()
        _HFThermal.ReadAllValues()
        _HFExcursion.ReadAllValues()
        _HFFeedbackGainV.ReadAllValues()
        _HFFeedbackGainI.ReadAllValues()


        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        ' For each direction SetAllBundles runs before PushIOAssignments, receive before transmit,
        ' after all block traffic.
        _RxBundles.SetAllBundles()
        _RxBundles.PushIOAssignments()
        _TxBundles.SetAllBundles()
        _TxBundles.PushIOAssignments()

        RaiseSyncEnd()

    End Sub

    ''' <summary>
    ''' Appends one "Amp" element holding identity, position, user settings, rate, latency and
    ''' bundle data. Returns True on success and False if anything throws; in that case no end
    ''' elements are written, so the writer may hold a partly written element.
    ''' </summary>
    Public Overrides Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
        Try
            outfile.WriteStartElement("Amp")
            'Write base stats
            outfile.WriteAttributeString("isIC", CStr(False))
            outfile.WriteAttributeString("model", UnitModel)
            outfile.WriteAttributeString("version", DSPversion)

            outfile.WriteElementString("MAC", Me.MACAddress(0))

            outfile.WriteElementString("name", Name)
            outfile.WriteElementString("location", Location)
            ' The position is saved as separate X and Y elements taken from FormLocation.
            outfile.WriteElementString("locationX", CStr(Me.FormLocation.X))
            outfile.WriteElementString("locationY", CStr(Me.FormLocation.Y))

            ' Write router stats
            outfile.WriteStartElement("maininput")
            _MainInputSelect.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("cnoutput")
            _CNOutputSelect.Write_Stats(outfile)
            outfile.WriteEndElement()
            ' write the tone states
            outfile.WriteStartElement("sinetest")
            _SineTone.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("pinktest")
            _PinkTone.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("usergain")
            _UserGain.Write_Stats(outfile)
            outfile.WriteEndElement()

            ' The output volume is the stored _DACvol value written directly, not through a
            ' block's Write_Stats.
            outfile.WriteElementString("outvolume", CStr(_DACvol))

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
            ' Equalizer elements are named one-based, "userequalizer1" to "userequalizer8", for
            ' array indices 0 to 7.
            For i = 0 To 7
                outfile.WriteStartElement("userequalizer" & (i + 1).ToString)
                _UserEqualizer(i).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next

            outfile.WriteElementString("samplerate", CStr(SampleRate))

            outfile.WriteElementString("latency", CStr(Latency))

            ' Write bundle info
            outfile.WriteStartElement("txInfo")
            _TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("rxInfo")
            _RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteElementString("monitor", CStr(_isMonitor))

            ' In engineering mode the band blocks' WriteAllValues, WriteFrequency and
            ' WriteBandwidth are called, and none of these calls receives outfile. For each
            ' equalizer the order is frequency, then all values, then bandwidth.
            If Inventory.Engineering Then

                For i = 0 To 4
                    _AllPassFilters(i).WriteAllValues()
                Next

                _AllPassSelect.WriteAllValues()

                _LFHighPass.WriteAllValues()
                _LFLowPass.WriteAllValues()
                For i = 0 To 3
                    _LFEqualizer(i).WriteFrequency()
                    _LFEqualizer(i).WriteAllValues()
                    _LFEqualizer(i).WriteBandwidth()
                Next

                _LFGain.WriteAllValues()
                _LFDelay.WriteAllValues()
                _LFPeak.WriteAllValues()
                _LFThermal.WriteAllValues()
                _LFExcursion.WriteFrequency()
                _LFExcursion.WriteAllValues()
                _LFExcursion.WriteBandwidth()
                _MFHighPass.WriteAllValues()
                _MFLowPass.WriteAllValues()
                For i = 0 To 3
                    _MFEqualizer(i).WriteFrequency()
                    _MFEqualizer(i).WriteAllValues()
                    _MFEqualizer(i).WriteBandwidth()
                Next
                _MFGain.WriteAllValues()
                _MFDelay.WriteAllValues()
                _MFPeak.WriteAllValues()
                _MFThermal.WriteAllValues()
                _MFExcursion.WriteFrequency()
                _MFExcursion.WriteAllValues()
                _MFExcursion.WriteBandwidth()
                _HFHighPass.WriteAllValues()
                For i = 0 To 3
                    _HFEqualizer(i).WriteFrequency()
                    _HFEqualizer(i).WriteAllValues()
                    _HFEqualizer(i).WriteBandwidth()
                Next
                _HFGain.WriteAllValues()
                _HFDelay.WriteAllValues()
                _HFPeak.WriteAllValues()
                _HFThermal.WriteAllValues()
                _HFExcursion.WriteFrequency()
                _HFExcursion.WriteAllValues()
                _HFExcursion.WriteBandwidth()

            End If
            ' Closes "Amp" whether or not the engineering branch ran.
            outfile.WriteEndElement()

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' This model does no blown check of its own; the work goes to the base class's CheckBlownNone.
    ''' </summary>
    Protected Overrides Sub CheckBlown()
        Me.CheckBlownNone()
    End Sub

    ''' <summary>
    ''' Total delay comes only from the user delay, read fresh from the unit, and the LF, MF and HF
    ''' band delays are not added. The chip-channel maximum is reset to 0 first.
    ''' </summary>
    Protected Overrides Sub CalcMaxDelay()
        _MaxDelayForChipChannel = 0
        Me.UserDelay.ReadAllValues()
        Me.TotalDelay = Me.UserDelay.Value
    End Sub
End Class

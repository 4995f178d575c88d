' Describes one amplifier model as a CAmp subclass. Construction builds the full processing chain
' of routers, meters, tone generators, filters, equalizers, gains, delays, compressors and mixers,
' and then setOffsets binds each block to offset strings that sit alongside the two prefixes.
' pullAllValues reads the unit's state into those blocks. pushAllValues sends the names and the
' front-end settings out and reads the rest back. WriteProjectStats serializes part of the state
' as one XML element. standardSetup must create the blocks before setOffsets touches them, which
' is why standardSetup ends by calling setOffsets and why both constructors go through
' standardSetup.
Imports System
Imports System.Timers
Imports ExternalComms
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text.RegularExpressions

Public Class CPF2500v160
    Inherits RCData.CAmp

    ''' <summary>
    ''' The parameterless form assigns no comm controller and leaves the MAC empty. CalcMaxDelay
    ''' uses that empty MAC to choose the scaled delay limit instead of zero.
    ''' </summary>
    Public Sub New()
        'sets MAC to empty
        MACAddress(0) = ""
        ' 170 is the value CalcMaxDelay computes for a 48000 Hz sample rate.
        _MaxDelayForChipChannel = 170
        Me.standardSetup()
    End Sub

    'new class for adding a new amp with a given MAC 
    'technically doesn't testAlive (i.e. doesn't assume the unit is alive, done outside this class) 
    '                              (you should call testAlive though to add the unit's form)
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        ' The reads at the end come after standardSetup, because standardSetup resets _Name,
        ' _Location and _UnitModel to defaults. Reading before it would let those defaults
        ' overwrite whatever the reads stored.
        _CommController = NewCommController
        MACAddress(0) = NewMAC
        amIAlive = True
        wasIKilled = False
        Me.standardSetup()
        ReadName()
        ReadLocation()
        ReadModel()
    End Sub

    'dispose of the critter
    Protected Shadows Sub Dispose()
        ' The method is declared Shadows rather than Overrides, so a call made through a CAmp
        ' reference runs the base Dispose directly. This version only forwards to it anyway.
        MyBase.Dispose()
    End Sub

    '***************     Setup & Settings     *******************
    'standardSetup
    Protected Overridable Sub standardSetup()
        _Name = "Unit Speaker"
        _Location = ""
        _UnitModel = "Unknown"
        _AmpModel = "Unknown"
        _SpeakerModel = "Unknown"

        ' Enable flags are keyed by block name. The equalizer keys run EQ1 to EQ8, one higher than
        ' the 0 to 7 indexes of _UserEqualizer.
        _EnabledTable.Add("Input", True)
        _EnabledTable.Add("Ducker", True)
        _EnabledTable.Add("Compressor", True)
        For k = 1 To 8
            _EnabledTable.Add("EQ" & k.ToString, True)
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
        _MainInputSelect = New CRouter(6, 2, Me)
        _CNOutputSelect = New CRouter(6, 2, Me)
        _AudioTestSelect = New CRouter(3, 1, Me)
        _AudioTestSelect(1) = 1
        _InputMeters = New CMeters(2, Me)
        _OutputMeters = New CMeters(2, Me)

        'Input Filters
        _SineTone = New CSineTone(Me)
        _PinkTone = New CPinkTone(Me)
        _Ducker = New CDucker(Me)
        _NoiseGate = New CGate(Me)

        'User Filters
        _UserHighPass = New CPass(Me, True, 24)
        ' The user high-pass and low-pass start as 24 Bessel filters at 100 Hz and 8000 Hz. The
        ' shelves below reuse those two corner frequencies, with the high shelf at 8000 and the
        ' low shelf at 100. The Boolean argument pairs with High (True) and Low (False) as the
        ' field names show.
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
        For k = 0 To 7
            _UserEqualizer(k) = New CEqualizer(Me)
        Next
        ' The eight default band frequencies rise from 63 Hz to 10000 Hz. Band k here corresponds
        ' to the EQ(k+1) enable key.
        _UserEqualizer(0).Frequency = 63
        _UserEqualizer(1).Frequency = 125
        _UserEqualizer(2).Frequency = 315
        _UserEqualizer(3).Frequency = 630
        _UserEqualizer(4).Frequency = 1000
        _UserEqualizer(5).Frequency = 2000
        _UserEqualizer(6).Frequency = 5000
        _UserEqualizer(7).Frequency = 10000

        'Output
        For k = 0 To 4
            _AllPassFilters(k) = New CAllPass(Me)
        Next
        _AllPassSelect = New CRouter(6, 1, Me)
        _BypassFilterSelect = New CRouter(2, 1, Me)
        _PostBypassGain = New CGain(Me)
        _DelayLoopSelect = New CRouter(3, 1, Me)
        _LFHighPass = New CPass(Me, True, 24)
        _LFLowPass = New CPass(Me, False, 24)
        For k = 0 To 3
            _LFEqualizer(k) = New CEqualizer(Me)
        Next
        _LFGain = New CGain(Me)
        _LFDelay = New CDelay(2, Me)
        _MFHighPass = New CPass(Me, True, 24)
        _MFLowPass = New CPass(Me, False, 24)
        For k = 0 To 3
            _MFEqualizer(k) = New CEqualizer(Me)
        Next
        _MFGain = New CGain(Me)
        _MFDelay = New CDelay(1, Me)

        _AnalogOverrideMixer = New CMixer(2, 1, Me)
        _DuckerMixer = New CMixer(2, 1, Me)

        _VoltMeters = New CMeters(2, Me)
        _CurrentMeters = New CMeters(2, Me)

        _LFFeedbackGainV = New CGain(Me)
        _LFFeedbackGainI = New CGain(Me)
        _MFFeedbackGainV = New CGain(Me)
        _MFFeedbackGainI = New CGain(Me)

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

        _Temp = 0

        _FormLocated = False      'not located

        ' This call must stay last, since setOffsets assigns properties on every object created
        ' above and would fail on any that were still Nothing.
        Call setOffsets()

    End Sub

    'set Offsets for this critter
    Public Overrides Sub setOffsets()

        ' Every offset string below is used together with one of these two prefixes, which differ
        ' in a single component.
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.60.1.27.49.35.3.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.60.1.27.49.35.3.4.1.2."

        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "6"
        _PresenceA2.OffsetPresence = "5"


        ' Splitting on a single space gives one string per entry, so "62 63" becomes {"62", "63"}
        ' and "77" becomes {"77"}. For every router in this method, the number of offsets equals
        ' the router's second constructor argument. For the mixers, it equals the first argument.
        _MainInputSelect.OffsetOuts = Regex.Split("62 63", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("93 94", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("77", " ")

        ' Each meter channel pairs an RMS offset with the next number for peak, so channel 1 uses
        ' 34 and 35 and channel 2 uses 38 and 39.
        _InputMeters.OffsetsRMS = Regex.Split("34 38", " ")
        _InputMeters.OffsetsPeak = Regex.Split("35 39", " ")
        _InputMeters.OffsetHoldTime = "80"
        _InputMeters.OffsetPeakDecayTime = "79"
        _InputMeters.OffsetRMSResponse = "78"

        _OutputMeters.OffsetsRMS = Regex.Split("114 118", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("115 119", " ")
        _OutputMeters.OffsetHoldTime = "427"
        _OutputMeters.OffsetPeakDecayTime = "426"
        _OutputMeters.OffsetRMSResponse = "425"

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

        ' Each band takes three consecutive offsets, then the counter skips three more. Band 0
        ' gets bandwidth 153, frequency 154 and gain 155. Band 1 starts at 159. Band 7 ends with
        ' 195, 196 and 197.
        Dim offset As Integer = 153
        For i = 0 To 7
            _UserEqualizer(i).OffsetBandwidth = offset
            offset += 1
            _UserEqualizer(i).OffsetFrequency = offset
            offset += 1
            _UserEqualizer(i).OffsetGain = offset
            offset += 4
        Next

        _BypassFilterSelect.OffsetOuts = Regex.Split("201", " ")
        _PostBypassGain.OffsetGain = "203"
        _DelayLoopSelect.OffsetOuts = Regex.Split("228", " ")
        ' Each all-pass stage takes two consecutive offsets, then two are skipped. Stage 0 gets
        ' 206 and 207, stage 1 gets 210 and 211, and stage 4 gets 222 and 223.
        offset = 206
        For k = 0 To 4
            _AllPassFilters(k).OffsetA = offset
            offset += 1
            _AllPassFilters(k).OffsetB = offset
            offset += 3
        Next
        _AllPassSelect.OffsetOuts = Regex.Split("226", " ")

        _LFHighPass.SetOffsets("280")
        _LFLowPass.SetOffsets("292")
        ' The same six-step layout as the user equalizers is used here. The LF bands start at 302,
        ' 308, 314 and 320, so the last gain lands on 322.
        offset = 302
        For i = 0 To 3
            _LFEqualizer(i).OffsetBandwidth = offset
            offset += 1
            _LFEqualizer(i).OffsetFrequency = offset
            offset += 1
            _LFEqualizer(i).OffsetGain = offset
            offset += 4
        Next
        _LFGain.OffsetGain = "327"
        _LFDelay.OffsetDelay = "357"

        _MFHighPass.SetOffsets("232")
        _MFLowPass.SetOffsets("244")
        ' The MF bands start at 254, 260, 266 and 272, ending with gain offset 274. This sits
        ' below the LF equalizer range, even though the LF blocks are set first in this method.
        offset = 254
        For i = 0 To 3
            _MFEqualizer(i).OffsetBandwidth = offset
            offset += 1
            _MFEqualizer(i).OffsetFrequency = offset
            offset += 1
            _MFEqualizer(i).OffsetGain = offset
            offset += 4
        Next
        _MFGain.OffsetGain = "328"
        _MFDelay.OffsetDelay = "331"

        _AnalogOverrideMixer.OffsetIns = Regex.Split("74 75", " ")
        _DuckerMixer.OffsetIns = Regex.Split("90 91", " ")

        _VoltMeters.OffsetsRMS = Regex.Split("13 21", " ")
        _VoltMeters.OffsetsPeak = Regex.Split("14 22", " ")
        _VoltMeters.OffsetHoldTime = "55"
        _VoltMeters.OffsetPeakDecayTime = "54"
        _VoltMeters.OffsetRMSResponse = "53"

        ' The current meters are given the same hold, decay and response offsets (55, 54 and 53)
        ' as the volt meters, so both EnforceMeterBallistics calls address the same three
        ' settings.
        _CurrentMeters.OffsetsRMS = Regex.Split("17 25", " ")
        _CurrentMeters.OffsetsPeak = Regex.Split("18 26", " ")
        _CurrentMeters.OffsetHoldTime = "55"
        _CurrentMeters.OffsetPeakDecayTime = "54"
        _CurrentMeters.OffsetRMSResponse = "53"

        _LFFeedbackGainV.OffsetGain = "49"
        _LFFeedbackGainI.OffsetGain = "50"
        _MFFeedbackGainV.OffsetGain = "51"
        _MFFeedbackGainI.OffsetGain = "52"

        _LFPeak.SetOffsets("415", "111")
        _LFThermal.SetOffsets("401", "107")
        _MFPeak.SetOffsets("381", "103")
        _MFThermal.SetOffsets("373", "100")
        _HFPeak.SetOffsets("349", "95")
        _HFThermal.SetOffsets("335", "91")

        _LFExcursion.OffsetBandwidth = "408"
        _LFExcursion.OffsetFrequency = "409"
        _LFExcursion.OffsetGain = "410"
        _HFExcursion.OffsetBandwidth = "342"
        _HFExcursion.OffsetFrequency = "343"
        _HFExcursion.OffsetGain = "344"

        _LFLimitLowPass.SetOffsets("390")
        _MFLimitHighPass.SetOffsets("362")

    End Sub

    '**************    Properties    **************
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

    '**************    Private Functions    ************
    Protected Overrides Sub CalcMaxDelay()
        ' If _FPGAversion is set and ends in a character above 'G' and up to 'Z', the limit scales with the
        ' sample rate. For example, 48000 gives 170 / 1 = 170 and 96000 gives 170 / 2 = 85.
        If Not Object.Equals(_FPGAversion, Nothing) And Not Object.Equals(_FPGAversion, "") Then
            ' Only the last character of the FPGA version string decides the branch.
            Dim temp As Char = _FPGAversion.Chars(_FPGAversion.Length - 1)
            ' The range is exclusive at 'G', so a version ending in 'G' itself falls through to
            ' the MAC test below. Endings from 'H' through 'Z' qualify.
            If temp > "G"c And temp <= "Z"c Then
                _MaxDelayForChipChannel = 170 / (SampleRate / 48000)
                ' This branch re-reads the user delay and requests the chip delay values, then
                ' returns without updating TotalDelay. Only the path below sets TotalDelay.
                UserDelay.ReadAllValues()
                Call SendFetchDelayChipVals()
                Exit Sub
            End If
        End If
        ' With no qualifying FPGA version, a unit that has a MAC gets a limit of 0. Only a
        ' MAC-less instance gets the scaled limit, for example 85 at 96000 Hz.
        If Not (MACAddress(0) = "") Then
            _MaxDelayForChipChannel = 0
        Else
            _MaxDelayForChipChannel = 170 / (SampleRate / 48000)
        End If

        UserDelay.ReadAllValues()
        ' TotalDelay is taken from the user delay's value only after that value has just been read
        ' back.
        TotalDelay = UserDelay.Value

    End Sub

    Protected Overrides Sub CheckBlown()
        CheckBlownActive()
    End Sub

    ''' <summary>
    ''' All traffic is bracketed by RaiseSyncStart and RaiseSyncEnd. Persistence, serial format,
    ''' baud rate and DSP are enforced before any value is read.
    ''' </summary>
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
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
        ' The rate command is chosen from _SampleRate after ReadLatencySRate has run. Any rate
        ' other than 48000 or 96000 sends no rate command at all.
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
        _MainInputSelect.ReadAllValues()
        _CNOutputSelect.ReadAllValues()
        _AudioTestSelect.ReadAllValues()
        _SineTone.ReadAllValues()
        _PinkTone.ReadAllValues()
        _Ducker.ReadAllValues()
        _NoiseGate.ReadAllValues()
        ' The gate's values are read first, and only then is it forced out of bypass, so the read
        ' happens before that enforcement.
        EnforceNoiseGateNotBypassed()
        _InputMeters.ReadAllValues()
        _InputMeters.EnforceMeterBallistics()  'sets meter ballistics (in order in case something has changed)
        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()  'sets meter ballistics (in order in case something has changed)
        _VoltMeters.ReadAllValues()
        _VoltMeters.EnforceMeterBallistics()  'sets meter ballistics (in order in case something has changed)
        _CurrentMeters.ReadAllValues()
        _CurrentMeters.EnforceMeterBallistics()  'sets meter ballistics (in order in case something has changed)
        _UserHighPass.ReadAllValues()
        _UserLowPass.ReadAllValues()
        _UserCompressor.ReadAllValues()
        _UserGain.ReadAllValues()
        _UserDelay.ReadAllValues()
        _UserHighShelf.ReadAllValues()
        _UserHighShelf.Bypass = _UserHighShelf.Gain.Equals(0)  'bypass after all values are read... bypassed means 0 gain when bypass was read
        _UserLowShelf.ReadAllValues()
        UserLowShelf.Bypass = _UserLowShelf.Gain.Equals(0)  'bypass after all values are read... bypassed means 0 gain when bypass was read
        For i = 0 To 7
            _UserEqualizer(i).ReadAllValues()
            _UserEqualizer(i).Bypass = _UserEqualizer(i).Gain.Equals(0)  'bypass after all values are read... bypassed means 0 gain when bypass was read
        Next
        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()
        _DelayLoopSelect.ReadAllValues()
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
        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()
        _MFHighPass.ReadAllValues()
        _MFLowPass.ReadAllValues()
        For i = 0 To 3
            _MFEqualizer(i).ReadAllValues()
        Next
        _MFGain.ReadAllValues()
        _MFDelay.ReadAllValues()
        _MFFeedbackGainV.ReadAllValues()
        _MFFeedbackGainI.ReadAllValues()
        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()
        _MFPeak.ReadAllValues()
        _MFThermal.ReadAllValues()
        _HFPeak.ReadAllValues()
        _HFThermal.ReadAllValues()
        _HFExcursion.ReadAllValues()
        _LFLimitLowPass.ReadAllValues()
        _MFLimitHighPass.ReadAllValues()
        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()

        ' The DAC volume request comes last. WriteProjectStats later writes _DACvol as
        ' "outvolume".
        SendDACvolReq()

        RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' The name and location go out to the unit, while the model is read back first. Only the
    ''' routers, the tone generators and the user filter chain are written. The ducker and noise
    ''' gate are not written; the gate is only forced out of bypass. The meters, the output stage,
    ''' the limiters and the mixers are read back. The bundles are set and their IO assignments
    ''' pushed last, before RaiseSyncEnd.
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
        ' The local LEDOn flag is cleared in the same step as the LED-off command is sent, so the
        ' flag matches the state just commanded.
        LEDOn = False
        SendLEDOff()
        SendStateReq()
        SendFetchRelay()
        SendBootLoaderFetchVersion()
        SendFetchAlarmStatus()
        SendDACvolReq()
        ' Same rate handling as in pullAllValues: any other _SampleRate sends nothing.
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
        For i = 0 To 7
            _UserEqualizer(i).WriteAllValues()
        Next
        ' From here on, each block is read from the unit rather than written. Its local settings
        ' are replaced by the unit's.
        _InputMeters.ReadAllValues()
        _InputMeters.EnforceMeterBallistics()  'sets meter ballistics (in order in case something has changed)
        _OutputMeters.ReadAllValues()
        _OutputMeters.EnforceMeterBallistics()  'sets meter ballistics (in order in case something has changed)
        _VoltMeters.ReadAllValues()
        _VoltMeters.EnforceMeterBallistics()  'sets meter ballistics (in order in case something has changed)
        _CurrentMeters.ReadAllValues()
        _CurrentMeters.EnforceMeterBallistics()  'sets meter ballistics (in order in case something has changed)
        _BypassFilterSelect.ReadAllValues()
        _PostBypassGain.ReadAllValues()
        _DelayLoopSelect.ReadAllValues()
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
        _LFFeedbackGainV.ReadAllValues()
        _LFFeedbackGainI.ReadAllValues()
        _MFHighPass.ReadAllValues()
        _MFLowPass.ReadAllValues()
        For i = 0 To 3
            _MFEqualizer(i).ReadAllValues()
        Next
        _MFGain.ReadAllValues()
        _MFDelay.ReadAllValues()
        _MFFeedbackGainV.ReadAllValues()
        _MFFeedbackGainI.ReadAllValues()
        _LFPeak.ReadAllValues()
        _LFThermal.ReadAllValues()
        _LFExcursion.ReadAllValues()
        _MFPeak.ReadAllValues()
        _MFThermal.ReadAllValues()
        _HFPeak.ReadAllValues()
        _HFThermal.ReadAllValues()
        _HFExcursion.ReadAllValues()
        _LFLimitLowPass.ReadAllValues()
        _MFLimitHighPass.ReadAllValues()
        _AnalogOverrideMixer.ReadAllValues()
        _DuckerMixer.ReadAllValues()
        ' For each bundle set, SetAllBundles comes before PushIOAssignments. Rx is handled before
        ' Tx.
        _RxBundles.SetAllBundles()
        _RxBundles.PushIOAssignments()
        _TxBundles.SetAllBundles()
        _TxBundles.PushIOAssignments()
        RaiseSyncEnd()
    End Sub

    '************  General Amp-specific Commands/Queries **************

    '****** Stats and utility functions
    Public Overrides Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
        Try
            outfile.WriteStartElement("Amp")
            ' The Boolean is converted implicitly to its string form for the attribute.
            outfile.WriteAttributeString("isIC", False)
            outfile.WriteAttributeString("model", UnitModel)
            outfile.WriteAttributeString("version", DSPversion)

            ' Only the first entry of MACAddress is written.
            outfile.WriteElementString("MAC", MACAddress(0))  'write its MAC address
            outfile.WriteElementString("name", Name)
            outfile.WriteElementString("location", Location)
            outfile.WriteElementString("locationX", FormLocation.X)
            outfile.WriteElementString("locationY", FormLocation.Y)

            'filters, volume, other stuff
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

            'volume setting on the front panel here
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
            For k = 0 To 7
                ' The element names are 1-based, from userequalizer1 to userequalizer8, while the
                ' array index runs from 0 to 7.
                outfile.WriteStartElement("userequalizer" & (k + 1).ToString)
                _UserEqualizer(k).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next

            outfile.WriteElementString("samplerate", SampleRate)
            outfile.WriteElementString("latency", Latency)

            'write input information
            outfile.WriteStartElement("txInfo")
            _TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            'here we are writing the rx info
            outfile.WriteStartElement("rxInfo")
            _RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            ' The monitor flag is the last child, and the following line closes the "Amp" element
            ' opened at the start.
            outfile.WriteElementString("monitor", _isMonitor)
            outfile.WriteEndElement()
        Catch e As Exception
            Return False
        End Try

        Return True
    End Function
End Class

Imports System.Threading
Imports System.Xml
Imports RCData.SerialProtocol

''' <summary>
''' The rest of CAmp: its DSP blocks, its state, the inventory data of its model, the timers and the
''' bootloader state, the events, the variable access with the +1 offset mapping, the serial
''' transport through the CommController and the bases the model classes override.
''' </summary>
Partial Public MustInherit Class CAmp

#Region "Constants"
    ''' <summary>
    ''' The DSP image parts PullBinFile fetches over TFTP. dspPartNums keeps s12 to s19 in order, so
    ''' (0 to 3) are s12 to s15 and (4 to 7) are s16 to s19, as PullBinSave pairs them.
    ''' </summary>
    Protected Shared ReadOnly partNums() As String = {"s01", "s02", "s03", "s12", "s13", "s14", "s15", "s16", "s17", "s18", "s19"}
    ''' <summary>
    ''' partNums holds eleven entries, and its last eight, from index 3 on, are exactly dspPartNums,
    ''' so an index into dspPartNums plus 3 gives the same part in partNums.
    ''' </summary>
    Protected Shared ReadOnly dspPartNums() As String = {"s12", "s13", "s14", "s15", "s16", "s17", "s18", "s19"}
    ''' <summary>
    ''' The end-of-file record of an Intel HEX file.
    ''' </summary>
    Protected Const BL_EOF As String = ":00000001FF"
    ''' <summary>
    ''' The micro download reports progress on a scale of 0 to MeterFastTime, and waits that many
    ''' milliseconds after a bootloader command.
    ''' </summary>
    Protected Const MeterFastTime As Integer = 100
    Protected Const MeterSlowTime As Integer = 5000
    ''' <summary>
    ''' Milliseconds a driver test lets the sine settle before it reads the current meter.
    ''' </summary>
    Protected Const ManualBlownTestWait As Integer = 1000
#End Region

#Region "Fields"
    ''' <summary>
    ''' Base of every writable variable OID: getVar and getVarBulk append offset + 1 to it. It stays
    ''' empty until setOffsets fills it, and RegisterVariables calls setOffsets only while it is
    ''' empty.
    ''' </summary>
    Protected _Prefix As String = ""
    ''' <summary>
    ''' Base of the read-only variable OIDs that getVarRO builds, with the same offset + 1 rule as
    ''' _Prefix.
    ''' </summary>
    Protected _PrefixRO As String = ""
    ''' <summary>
    ''' In Hz. The project element "samplerate" overwrites it on load, and the SampleRate property
    ''' only changes this field, not the device.
    ''' </summary>
    Protected _SampleRate As Integer = 48000
    ''' <summary>
    ''' With the default 48000 Hz rate this gives 48000 / 16 = 3000 DSP frames each second.
    ''' </summary>
    Protected _BlockSize As Integer = 16
    ''' <summary>
    ''' Stays "Unknown", like the two fields below, until a model class or the project supplies a
    ''' value.
    ''' </summary>
    Protected _UnitModel As String = "Unknown"
    Protected _AmpModel As String = "Unknown"
    Protected _SpeakerModel As String = "Unknown"
    ''' <summary>
    ''' Cache behind the IPAddress property. Its getter overwrites this field whenever discovery
    ''' reports a non-empty address for MACAddress(0).
    ''' </summary>
    Protected _IPAddress As String = ""
    ''' <summary>
    ''' Written through the FormLocation setter, which also sets _FormLocated, so even a partial X
    ''' or Y update from a project load marks the form as placed.
    ''' </summary>
    Protected _FormLocation As Point
    Protected _FormLocated As Boolean
    ''' <summary>
    ''' Loaded from the project's "monitor" element through CBool.
    ''' </summary>
    Protected _isMonitor As Boolean
    Protected _Parent As IGroup
    Protected _Testing As Boolean
    Protected _Updating As Boolean
    Protected _TotalDelay As Double
    Protected _RelativeGain As Double
    Protected _iconyxBaudRate As Integer = 57600
    Protected _noniconyxBaudRate As Integer = 9600
    Protected _EnabledTable As New Hashtable

    ' inventory data of the model
    Protected _ChannelNames() As String = {}
    ''' <summary>
    ''' Set through the Channels property. Its relation to the length of _ChannelNames is left to
    ''' whoever fills both.
    ''' </summary>
    Protected _Channels As Integer
    Protected _SpeakerNames() As String = {}
    Protected _NominalResistance() As Double = {}
    ''' <summary>
    ''' These per-channel test tables start with three zero entries each, the same length as _Mutes,
    ''' _FailCount and _BlownCount.
    ''' </summary>
    Protected _TestSineFreqs() As Double = {0, 0, 0}
    Protected _TestSineGains() As Double = {0, 0, 0}
    Protected _TestPBypGains() As Double = {0, 0, 0}
    Protected _TestIMeterGains() As Double = {0, 0, 0}
    Protected _TestGoodVals() As Double = {0, 0, 0}
    Protected _MinVDB() As Double = {0, 0, 0}
    Protected _closedCoilV() As Double = {0, 0, 0}
    Protected _closedCoilI() As Double = {0, 0, 0}
    Protected _closedCoilDeltaI() As Double = {0, 0, 0}
    ''' <summary>
    ''' Empty until a model class fills them; read-only from outside through the Kv and Ki
    ''' properties.
    ''' </summary>
    Protected _Kv() As Double = {}
    Protected _Ki() As Double = {}

    ' microcontroller status
    Protected _Mutes() As Boolean = {False, False, False}
    ''' <summary>
    ''' Mirror of the board's input pad. InputPadOn compares against it before sending a toggle, so
    ''' it must track the board's real state.
    ''' </summary>
    Protected _Pad As Boolean
    Protected _Power As Boolean
    Protected _Temp As Integer
    Protected _DACvol As Integer
    Protected _FaultOn As Boolean
    Protected _DefaultFaultOn As Boolean
    ''' <summary>
    ''' Starts Unknown; RaiseAlarmStatus only raises the event, so whoever parses the reply must
    ''' update this field as well.
    ''' </summary>
    Protected _AlarmStatus As IAmp.AlarmStatus = IAmp.AlarmStatus.Unknown
    ''' <summary>
    ''' Kept as Integer but exposed as UInt16. SetDelays writes both chip values together with the
    ''' same number.
    ''' </summary>
    Protected _DelayChipLeft As Integer
    Protected _DelayChipRight As Integer
    Protected _MicroBLversion As String = ""
    Protected _FPGAversion As String = ""
    Protected _GotBootloaderVersion As Boolean
    ''' <summary>
    ''' Five slots, index 0 to 4. The Groups property documents slot 0 as unused, so groups 1 to 4
    ''' land in slots 1 to 4.
    ''' </summary>
    Protected _Groups() As String = {"", "", "", "", ""}
    Protected gotGroups1 As Boolean
    Protected gotGroups2 As Boolean
    Protected _buttonLock As Boolean
    Protected _LEDOn As Boolean
    Protected _Presence As Boolean

    ' driver and amplifier health
    Protected _FailCount() As Integer = {0, 0, 0}
    ''' <summary>
    ''' One count per channel, index 0 to 2. It is compared against _MaxBlown, which defaults to 3
    ''' bad readings in a row.
    ''' </summary>
    Protected _BlownCount() As Integer = {0, 0, 0}
    Protected _MaxBlown As Integer = 3
    Protected _LFBlown As Boolean
    Protected _MFBlown As Boolean
    Protected _HFBlown As Boolean
    Protected _LFAmpFail As Boolean
    Protected _MFAmpFail As Boolean
    Protected _HFAmpFail As Boolean
    Protected _LFLimiterState As IAmp.LimiterState
    Protected _MFLimiterState As IAmp.LimiterState
    Protected _HFLimiterState As IAmp.LimiterState
    Protected _LFSpeakerState As IAmp.SpeakerState
    Protected _MFSpeakerState As IAmp.SpeakerState
    Protected _HFSpeakerState As IAmp.SpeakerState
    ''' <summary>
    ''' The last verdict CheckBlownPassive printed for a channel.
    ''' </summary>
    Protected goodbad As String = ""

    ' polling
    Protected WithEvents _meterTimer As Timers.Timer
    ''' <summary>
    ''' All five timers are System.Timers.Timer, so their Elapsed handlers run on thread-pool
    ''' threads, not on the UI thread.
    ''' </summary>
    Protected WithEvents _LEDTimer As Timers.Timer
    Protected WithEvents _compressorTimer As Timers.Timer
    Protected WithEvents _limiterTimer As Timers.Timer
    Protected WithEvents _serialTimer As Timers.Timer
    ''' <summary>
    ''' These Enabled flags decide whether a timer is re-armed. serialTimer_Elapsed restores
    ''' _serialTimer.Enabled from _serialEnabled after each poll.
    ''' </summary>
    Protected _metersEnabled As Boolean
    Protected _LEDEnabled As Boolean
    Protected _compressorEnabled As Boolean
    Protected _limitersEnabled As Boolean
    Protected _serialEnabled As Boolean

    ' micro firmware download
    Protected WithEvents _HexFileDownloader As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Jagged array: one byte array per bootloader write command, sent in order during the micro
    ''' download.
    ''' </summary>
    Protected HexFileWriteCmds()() As Byte
    ''' <summary>
    ''' Starts Idle. BootLoaderCurMode exposes it read-only.
    ''' </summary>
    Protected BootLoaderMode As IAmp.BootLoaderMode = IAmp.BootLoaderMode.Idle
    Protected BootLoaderStatus As Integer

    ' DSP blocks
    Protected _PresenceCN1 As CPresence
    Protected _PresenceCN2 As CPresence
    Protected _PresenceA1 As CPresence
    Protected _PresenceA2 As CPresence
    Protected _PresenceAES1 As CPresence
    Protected _PresenceAES2 As CPresence
    ''' <summary>
    ''' Routing blocks: main input choice, CobraNet output choice, filter bypass, delay loop and
    ''' all-pass path.
    ''' </summary>
    Protected _MainInputSelect As CRouter
    Protected _CNOutputSelect As CRouter
    Protected _BypassFilterSelect As CRouter
    Protected _DelayLoopSelect As CRouter
    Protected _AllPassSelect As CRouter
    ''' <summary>
    ''' Meter blocks read by the polling timers; volt and current meters feed the driver checks.
    ''' </summary>
    Protected _InputMeters As CMeters
    Protected _OutputMeters As CMeters
    Protected _VoltMeters As CMeters
    Protected _CurrentMeters As CMeters
    Protected _SineTone As CSineTone
    Protected _PinkTone As CPinkTone
    Protected _Ducker As CDucker
    Protected _NoiseGate As CGate
    Protected _FallbackGate As CGate
    Protected _MainAudioGate As CGate
    Protected _UserHighPass As CPass
    Protected _UserLowPass As CPass
    Protected _UserCompressor As CCompressor
    ''' <summary>
    ''' A CGain on the DSP models and a CGainIC on Iconyx columns, which set their volume through
    ''' the column's own protocol.
    ''' </summary>
    Protected _UserGain As Object
    Protected _UserDelay As CDelay
    Protected _UserHighShelf As CShelf
    Protected _UserLowShelf As CShelf
    ''' <summary>
    ''' Upper bound 7, so eight bands, index 0 to 7. ReadProjectElement maps elements userequalizer1
    ''' to userequalizer8 onto them.
    ''' </summary>
    Protected _UserEqualizer(7) As CEqualizer
    ''' <summary>
    ''' Upper bound 4, so five all-pass filters, index 0 to 4.
    ''' </summary>
    Protected _AllPassFilters(4) As CAllPass
    Protected _PostBypassGain As CGain
    Protected _CNOutput1Gain As CGain
    Protected _CNOutput2Gain As CGain
    Protected _AnalogOverrideMixer As CMixer
    Protected _DuckerMixer As CMixer
    Protected _RxBundles As CRxBundles
    Protected _TxBundles As CTxBundles
    Protected _LFHighPass As CPass
    Protected _LFLowPass As CPass
    ''' <summary>
    ''' Each per-way equalizer array below has upper bound 3, so four bands, index 0 to 3.
    ''' </summary>
    Protected _LFEqualizer(3) As CEqualizer
    Protected _LFGain As CGain
    Protected _LFDelay As CDelay
    Protected _LFPeak As CCompressor
    Protected _LFThermal As CCompressor
    Protected _LFExcursion As CEqualizer
    Protected _LFFeedbackGainV As CGain
    Protected _LFFeedbackGainI As CGain
    Protected _LFLimitLowPass As CPass
    Protected _MFHighPass As CPass
    Protected _MFLowPass As CPass
    Protected _MFEqualizer(3) As CEqualizer
    Protected _MFGain As CGain
    Protected _MFDelay As CDelay
    Protected _MFPeak As CCompressor
    Protected _MFThermal As CCompressor
    Protected _MFExcursion As CEqualizer
    Protected _MFFeedbackGainV As CGain
    Protected _MFFeedbackGainI As CGain
    Protected _MFLimitHighPass As CPass
    Protected _HFHighPass As CPass
    Protected _HFEqualizer(3) As CEqualizer
    Protected _HFGain As CGain
    Protected _HFDelay As CDelay
    Protected _HFPeak As CCompressor
    Protected _HFThermal As CCompressor
    Protected _HFExcursion As CEqualizer
    Protected _HFFeedbackGainV As CGain
    Protected _HFFeedbackGainI As CGain
    ' second limiter filters and the fallback ducker of the later Iconyx firmware
    Protected _LFLimitLowPass2 As CPass
    Protected _MFLimitHighPass2 As CPass
    Protected _DuckerFallback As CDucker
    ''' <summary>
    ''' Held while the comm controller reads the preset DSP data over SNMP.
    ''' </summary>
    Protected _GetSNMPSema As New Semaphore(1, 1)
#End Region

    ''' <summary>
    ''' The MAC list starts with one empty entry, so MACAddress(0) is always valid. While that entry
    ''' is empty, SendSerialCommand returns 0 and the IPAddress getter skips the discovery lookup.
    ''' </summary>
    Protected Sub New()
        _MACAddress = New List(Of String)
        _MACAddress.Add("")
        ' Versions, serial number and password are empty until the device reports them.
        _MicroCversion = ""
        _HWversion = ""
        _SerialNumber = ""
        _Password = ""
    End Sub

#Region "Events"
    ''' <summary>
    ''' Each event below implements the IAmp event of the same name. Consumers subscribe through
    ''' IAmp, and only this class can raise them.
    ''' </summary>
    Public Event AmpOnline() Implements IAmp.AmpOnline
    Public Event AmpOffline() Implements IAmp.AmpOffline
    Public Event AmpDisposed() Implements IAmp.AmpDisposed
    Public Event UpdateMyGrouping() Implements IAmp.UpdateMyGrouping
    Public Event SyncingValStart() Implements IAmp.SyncingValStart
    Public Event SyncingValEnd(ByVal SyncOK As Boolean) Implements IAmp.SyncingValEnd
    Public Event SaveBegin() Implements IAmp.SaveBegin
    Public Event SaveComplete(ByVal Progress As FirmwareJobProgress, ByVal ShowError As Boolean) Implements IAmp.SaveComplete
    Public Event StartedUp() Implements IAmp.StartedUp
    Public Event TempChanged(ByVal NewTemp As Integer) Implements IAmp.TempChanged
    Public Event GotMicroCVersion() Implements IAmp.GotMicroCVersion
    Public Event GotPassword() Implements IAmp.GotPassword
    Public Event GotGroups(ByVal Amp As IAmp) Implements IAmp.GotGroups
    Public Event GotRelayData() Implements IAmp.GotRelayData
    Public Event MuteSwitch(ByVal MuteNum As Integer, ByVal IsOn As Boolean) Implements IAmp.MuteSwitch
    Public Event MuteAllSwitch(ByVal IsOn As Boolean) Implements IAmp.MuteAllSwitch
    Public Event MuteSent() Implements IAmp.MuteSent
    Public Event PadSwitch(ByVal IsOn As Boolean) Implements IAmp.PadSwitch
    Public Event PowerSwitch(ByVal IsOn As Boolean) Implements IAmp.PowerSwitch
    Public Event RotaryChanged() Implements IAmp.RotaryChanged
    Public Event GainChanged() Implements IAmp.GainChanged
    Public Event AlarmLineStatus(ByVal Status As IAmp.AlarmStatus) Implements IAmp.AlarmLineStatus
    Public Event FaultOn() Implements IAmp.FaultOn
    Public Event FaultOff() Implements IAmp.FaultOff
    Public Event LFProtectOn() Implements IAmp.LFProtectOn
    Public Event LFProtectOff() Implements IAmp.LFProtectOff
    Public Event MFHFProtectOn() Implements IAmp.MFHFProtectOn
    Public Event MFHFProtectOff() Implements IAmp.MFHFProtectOff
    Public Event ADCOverload() Implements IAmp.ADCOverload
    Public Event ADCOverloadStop() Implements IAmp.ADCOverloadStop
    Public Event ReportMicroProgress(ByVal Percent As Integer, ByVal State As String) Implements IAmp.ReportMicroProgress
    Public Event ReportMicroFinished(ByVal Result As String) Implements IAmp.ReportMicroFinished
    Public Event MeterDataReady() Implements IAmp.MeterDataReady
    Public Event InputMeterDataReady() Implements IAmp.InputMeterDataReady
    Public Event OutputMeterDataReady() Implements IAmp.OutputMeterDataReady
    Public Event FeedbackMeterDataReady() Implements IAmp.FeedbackMeterDataReady
    Public Event CompressorDataReady() Implements IAmp.CompressorDataReady
    Public Event LimiterDataReady() Implements IAmp.LimiterDataReady
    Public Event LEDDataReady() Implements IAmp.LEDDataReady
    Public Event PresenceChanged(ByVal NewPresence As Boolean) Implements IAmp.PresenceChanged
    Public Event DuckerStatusChanged(ByVal Active As Boolean) Implements IAmp.DuckerStatusChanged
    Public Event TestToneFinished() Implements IAmp.TestToneFinished
    Public Event CheckBlownStatement(ByVal Statement As String) Implements IAmp.CheckBlownStatement
    Public Event LFHardLimit() Implements IAmp.LFHardLimit
    Public Event MFHardLimit() Implements IAmp.MFHardLimit
    Public Event HFHardLimit() Implements IAmp.HFHardLimit
    Public Event LFLimitOK() Implements IAmp.LFLimitOK
    Public Event MFLimitOK() Implements IAmp.MFLimitOK
    Public Event HFLimitOK() Implements IAmp.HFLimitOK
    Public Event LFOverload() Implements IAmp.LFOverload
    Public Event MFOverload() Implements IAmp.MFOverload
    Public Event HFOverload() Implements IAmp.HFOverload
    Public Event LFAmpFail() Implements IAmp.LFAmpFail
    Public Event MFAmpFail() Implements IAmp.MFAmpFail
    Public Event HFAmpFail() Implements IAmp.HFAmpFail
    Public Event LFAmpOK() Implements IAmp.LFAmpOK
    Public Event MFAmpOK() Implements IAmp.MFAmpOK
    Public Event HFAmpOK() Implements IAmp.HFAmpOK
    Public Event LFDriverBlown() Implements IAmp.LFDriverBlown
    Public Event MFDriverBlown() Implements IAmp.MFDriverBlown
    Public Event HFDriverBlown() Implements IAmp.HFDriverBlown
    Public Event LFDriverOK() Implements IAmp.LFDriverOK
    Public Event MFDriverOK() Implements IAmp.MFDriverOK
    Public Event HFDriverOK() Implements IAmp.HFDriverOK

    ' The model classes raise the base events through these.
    Public Sub RaiseSyncStart() Implements IAmp.RaiseSyncStart
        _syncing = True
        RaiseEvent SyncingValStart()
    End Sub
    ''' <summary>
    ''' SyncOK carries amIAlive at the moment the sync ends, so a unit that went offline during a
    ''' pull or push reports failure.
    ''' </summary>
    Public Sub RaiseSyncEnd() Implements IAmp.RaiseSyncEnd
        _syncing = False
        RaiseEvent SyncingValEnd(amIAlive)
    End Sub
    ''' <summary>
    ''' A derived class cannot RaiseEvent an event declared in its base class, so the model classes
    ''' raise the base events through these protected wrappers.
    ''' </summary>
    Protected Sub RaiseCheckBlownStatement(ByVal Statement As String)
        RaiseEvent CheckBlownStatement(Statement)
    End Sub
    Protected Sub RaiseLFDriverBlown()
        RaiseEvent LFDriverBlown()
    End Sub
    Protected Sub RaiseMFDriverBlown()
        RaiseEvent MFDriverBlown()
    End Sub
    Protected Sub RaiseHFDriverBlown()
        RaiseEvent HFDriverBlown()
    End Sub
    Protected Sub RaiseLFDriverOK()
        RaiseEvent LFDriverOK()
    End Sub
    Protected Sub RaiseMFDriverOK()
        RaiseEvent MFDriverOK()
    End Sub
    Protected Sub RaiseHFDriverOK()
        RaiseEvent HFDriverOK()
    End Sub
    Protected Sub RaiseAlarmStatus(ByVal Status As IAmp.AlarmStatus)
        RaiseEvent AlarmLineStatus(Status)
    End Sub
    ''' <summary>
    ''' Passes the current _Temp, so the caller must store the new temperature before calling this.
    ''' </summary>
    Protected Sub RaiseTempChanged()
        RaiseEvent TempChanged(_Temp)
    End Sub
    Protected Sub RaiseRotaryChanged()
        RaiseEvent RotaryChanged()
    End Sub
    Protected Sub RaisePowerSwitch(ByVal IsOn As Boolean)
        RaiseEvent PowerSwitch(IsOn)
    End Sub
    Protected Sub RaisePadSwitch(ByVal IsOn As Boolean)
        RaiseEvent PadSwitch(IsOn)
    End Sub
    Protected Sub RaiseMuteSent()
        RaiseEvent MuteSent()
    End Sub
    Protected Sub RaiseMuteAllSwitch(ByVal IsOn As Boolean)
        RaiseEvent MuteAllSwitch(IsOn)
    End Sub
    Protected Sub RaiseGainEvent()
        RaiseEvent GainChanged()
    End Sub
    Protected Sub RaiseGotMicroC()
        RaiseEvent GotMicroCVersion()
    End Sub
#End Region

#Region "Identity and state"
    ''' <summary>
    ''' Index 0 is the unit's own MAC. Setting a higher index grows the list with empty entries.
    ''' </summary>
    Public Property MACAddress(Optional ByVal index As Integer = 0) As String Implements IAmp.MACAddress
        Get
            ' An index past the end returns an empty string instead of throwing, which lets
            ' callers ask for secondary MACs that were never set.
            If index < _MACAddress.Count Then Return _MACAddress(index)
            Return ""
        End Get
        Set(ByVal value As String)
            ' Grows the list with empty entries up to the index. Example: with one entry, setting
            ' index 3 adds slots 1, 2 and 3, then writes slot 3.
            While _MACAddress.Count <= index
                _MACAddress.Add("")
            End While
            _MACAddress(index) = value
        End Set
    End Property

    ''' <summary>
    ''' The address the discovery currently reports for MACAddress(0); the last known or assigned one
    ''' while the unit is not listed.
    ''' </summary>
    Public Property IPAddress() As String Implements IAmp.IPAddress
        Get
            ' Each read of the property can refresh the cache. An empty or Nothing answer from
            ' discovery keeps the previous address, so an unlisted unit keeps its last known one.
            If Not _CommController Is Nothing AndAlso MACAddress(0) <> "" Then
                Dim ip As String = _CommController.GetDeviceIP(MACAddress(0))
                If Not String.IsNullOrEmpty(ip) Then _IPAddress = ip
            End If
            Return _IPAddress
        End Get
        Set(ByVal value As String)
            _IPAddress = value
        End Set
    End Property

    Public Property Alive() As Boolean Implements IAmp.Alive
        Get
            ' amIAlive gates getVarBulkReg, the serial poll and ErrorDisplay, so clearing it stops
            ' most device traffic from this instance.
            Return amIAlive
        End Get
        Set(ByVal value As Boolean)
            amIAlive = value
        End Set
    End Property

    Public Property Killed() As Boolean Implements IAmp.Killed
        Get
            ' wasIKilled also blocks getVarBulkReg even while the unit still counts as alive.
            Return wasIKilled
        End Get
        Set(ByVal value As Boolean)
            wasIKilled = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the network scan while another device answers on the same address.
    ''' </summary>
    Public Property IPConflictFound() As Boolean Implements IAmp.IPConflict
        Get
            Return IPConflict
        End Get
        Set(ByVal value As Boolean)
            IPConflict = value
        End Set
    End Property

    Public Overridable Property CommController() As CommController Implements IAmp.CommController
        Get
            Return _CommController
        End Get
        Set(ByVal value As CommController)
            ' Replaces the controller whose SerialDataReceived event the handler below listens to;
            ' with WithEvents the handler follows the new object.
            _CommController = value
        End Set
    End Property

    Public Property Name() As String Implements IAmp.Name, IAdjustable.Name
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property Location() As String Implements IAmp.Location, IAdjustable.Location
        Get
            Return _Location
        End Get
        Set(ByVal value As String)
            _Location = value
        End Set
    End Property

    Public Property FormLocation() As Point Implements IAmp.FormLocation
        Get
            Return _FormLocation
        End Get
        Set(ByVal value As Point)
            ' Assigning the location also marks the form as placed, even when the point is (0, 0).
            _FormLocation = value
            _FormLocated = True
        End Set
    End Property

    Public Property Parent() As IGroup Implements IAmp.Parent, IAdjustable.Parent
        Get
            Return _Parent
        End Get
        Set(ByVal value As IGroup)
            _Parent = value
        End Set
    End Property

    ''' <summary>
    ''' The model as the device or the project names it; a unit added offline is given its model.
    ''' </summary>
    Public Property UnitModel() As String Implements IAmp.UnitModel
        Get
            Return _UnitModel
        End Get
        Set(ByVal value As String)
            _UnitModel = value
        End Set
    End Property

    ''' <summary>
    ''' AmpModel and SpeakerModel have no setter, so only code inside the class hierarchy sets them.
    ''' </summary>
    Public ReadOnly Property AmpModel() As String Implements IAmp.AmpModel
        Get
            Return _AmpModel
        End Get
    End Property

    Public ReadOnly Property SpeakerModel() As String Implements IAmp.SpeakerModel
        Get
            Return _SpeakerModel
        End Get
    End Property

    Public Property DSPversion() As String Implements IAmp.DSPversion
        Get
            Return _DSPversion
        End Get
        Set(ByVal value As String)
            _DSPversion = value
        End Set
    End Property

    Public Overridable ReadOnly Property MicroCversion() As String Implements IAmp.MicroCversion
        Get
            Return _MicroCversion
        End Get
    End Property

    Public Property Password() As String Implements IAmp.Password
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property

    Public Property Channels() As Integer Implements IAmp.Channels
        Get
            Return _Channels
        End Get
        Set(ByVal value As Integer)
            _Channels = value
        End Set
    End Property

    Public Property ChannelNames() As String() Implements IAmp.ChannelNames
        Get
            Return _ChannelNames
        End Get
        Set(ByVal value As String())
            _ChannelNames = value
        End Set
    End Property

    Public Property SpeakerNames() As String() Implements IAmp.SpeakerNames
        Get
            Return _SpeakerNames
        End Get
        Set(ByVal value As String())
            _SpeakerNames = value
        End Set
    End Property

    Public ReadOnly Property NominalResistance() As Double() Implements IAmp.NominalResistance
        Get
            Return _NominalResistance
        End Get
    End Property

    Public ReadOnly Property Kv() As Double() Implements IAmp.Kv
        Get
            Return _Kv
        End Get
    End Property

    Public ReadOnly Property Ki() As Double() Implements IAmp.Ki
        Get
            Return _Ki
        End Get
    End Property

    ''' <summary>
    ''' In Hz. Setting it changes only the model; SetModeRate sends it to the device.
    ''' </summary>
    Public Property SampleRate() As Integer Implements IAmp.SampleRate
        Get
            Return _SampleRate
        End Get
        Set(ByVal value As Integer)
            _SampleRate = value
        End Set
    End Property

    Public Property Latency() As IAmp.LatencyType Implements IAmp.Latency
        Get
            Return _Latency
        End Get
        Set(ByVal value As IAmp.LatencyType)
            _Latency = value
        End Set
    End Property

    ''' <summary>
    ''' Samples the DSP processes per frame; SampleRate / BlockSize frames run each second.
    ''' </summary>
    Public ReadOnly Property BlockSize() As Integer Implements IAmp.BlockSize
        Get
            Return _BlockSize
        End Get
    End Property

    ''' <summary>
    ''' The whole delay in ms: the delay chips plus the DSP's user delay. SetDelays splits it.
    ''' </summary>
    Public Property TotalDelay() As Double Implements IAmp.TotalDelay
        Get
            Return _TotalDelay
        End Get
        Set(ByVal value As Double)
            _TotalDelay = value
        End Set
    End Property

    Public ReadOnly Property MaxDelayPerChannel() As Integer Implements IAmp.MaxDelayPerChannel
        Get
            Return _MaxDelayForChipChannel
        End Get
    End Property

    Public Property DelayChipLeftVal() As UInt16 Implements IAmp.DelayChipLeftVal
        Get
            ' CUShort throws an OverflowException if the stored Integer is negative or above
            ' 65535, so code that writes the Integer field directly must keep it in that range.
            Return CUShort(_DelayChipLeft)
        End Get
        Set(ByVal value As UInt16)
            ' The UInt16 widens to Integer, so this setter can never store an out-of-range value.
            _DelayChipLeft = value
        End Set
    End Property

    Public Property DelayChipRightVal() As UInt16 Implements IAmp.DelayChipRightVal
        Get
            Return CUShort(_DelayChipRight)
        End Get
        Set(ByVal value As UInt16)
            _DelayChipRight = value
        End Set
    End Property

    Public ReadOnly Property Temperature() As Integer Implements IAmp.Temperature
        Get
            Return _Temp
        End Get
    End Property

    Public ReadOnly Property MutesOn() As Boolean() Implements IAmp.MutesOn
        Get
            Return _Mutes
        End Get
    End Property

    Public ReadOnly Property PowerOn() As Boolean Implements IAmp.PowerOn
        Get
            Return _Power
        End Get
    End Property

    ''' <summary>
    ''' Setting it sends the pad toggle when the board's state differs.
    ''' </summary>
    Public Property InputPadOn() As Boolean Implements IAmp.InputPadOn
        Get
            Return _Pad
        End Get
        Set(ByVal value As Boolean)
            ' Compares before storing: the board gets a toggle only on a real change, because a
            ' toggle sent when the states already agree would flip the board away from the model.
            If value <> _Pad Then SendTogglePad()
            _Pad = value
        End Set
    End Property

    Public Overridable Property LEDOn() As Boolean Implements IAmp.LEDOn
        Get
            Return _LEDOn
        End Get
        Set(ByVal value As Boolean)
            _LEDOn = value
        End Set
    End Property

    ''' <summary>
    ''' Groups 1 to 4 as the board stores them; index 0 is unused.
    ''' </summary>
    Public ReadOnly Property Groups() As String() Implements IAmp.Groups
        Get
            ' Returns the live array, not a copy, so a caller that writes into it changes the
            ' amp's own group list.
            Return _Groups
        End Get
    End Property

    Public ReadOnly Property CurAlarmStatus() As IAmp.AlarmStatus Implements IAmp.CurAlarmStatus
        Get
            Return _AlarmStatus
        End Get
    End Property

    Public ReadOnly Property FaultRelayOnStatus() As Boolean Implements IAmp.FaultRelayOnStatus
        Get
            Return _FaultOn
        End Get
    End Property

    ''' <summary>
    ''' The network port the device is reached on: 1 primary, 2 secondary, 0 offline. Discovery
    ''' reports no port, so a device that answers counts as reached on its primary one.
    ''' </summary>
    Public ReadOnly Property NIC() As Integer Implements IAmp.NIC
        Get
            ' Yields 1 for any answering unit and 0 otherwise; 2 never comes from this getter.
            Return If(Alive, 1, 0)
        End Get
    End Property

    ''' <summary>
    ''' The device's error code register (the one Network Manager lists), 0 when it cannot be read.
    ''' </summary>
    Public ReadOnly Property ErrorDisplay() As Integer Implements IAmp.ErrorDisplay
        Get
            ' Code stays 0 when the unit is offline, has no controller, or the SNMP read does not
            ' fill it; the Boolean result of GetSNMPInt is not checked.
            Dim Code As Integer = 0
            If Alive AndAlso _CommController IsNot Nothing Then _CommController.GetSNMPInt(IPAddress, "1.3.6.1.4.1.2680.1.1.3.3.0", Code)
            Return Code
        End Get
    End Property

    ''' <summary>
    ''' The fault relay's state after power-up, as the board last reported it.
    ''' </summary>
    Public ReadOnly Property DefaultFaultOn() As Boolean Implements IAmp.DefaultFaultOn
        Get
            Return _DefaultFaultOn
        End Get
    End Property

    ''' <summary>
    ''' The user gain this amp last took from its own control, apart from what its groups add.
    ''' </summary>
    Public Property RelativeGain() As Double Implements IAdjustable.RelativeGain
        Get
            ' Written by ProcessRemoteSettingRequest after a remote gain change, alongside the
            ' user gain block's own value.
            Return _RelativeGain
        End Get
        Set(ByVal value As Double)
            _RelativeGain = value
        End Set
    End Property

    ''' <summary>
    ''' True while any analog or CobraNet input carries a signal, as the last presence read found.
    ''' </summary>
    Public ReadOnly Property Presence() As Boolean Implements IAmp.Presence
        Get
            Return _Presence
        End Get
    End Property

    Public ReadOnly Property Syncing() As Boolean Implements IAmp.Syncing
        Get
            ' Set by RaiseSyncStart and cleared by RaiseSyncEnd, so it is True exactly between the
            ' two events.
            Return _syncing
        End Get
    End Property

    Public ReadOnly Property SavingToDSP() As Boolean Implements IAmp.SavingToDSP
        Get
            Return _SavingToDSP
        End Get
    End Property

    Public ReadOnly Property Dirty() As Boolean Implements IAmp.Dirty
        Get
            Return _Dirty
        End Get
    End Property

    ''' <summary>
    ''' Set by the firmware update windows while they update this unit.
    ''' </summary>
    Public Property Updating() As Boolean Implements IAmp.Updating
        Get
            Return _Updating
        End Get
        Set(ByVal value As Boolean)
            _Updating = value
        End Set
    End Property

    Public Property Testing() As Boolean Implements IAmp.Testing
        Get
            Return _Testing
        End Get
        Set(ByVal value As Boolean)
            _Testing = value
        End Set
    End Property

    Public ReadOnly Property IgnoreRestarts() As Boolean Implements IAmp.IgnoreRestarts
        Get
            Return _ignoreRestarts
        End Get
    End Property

    Public ReadOnly Property BootLoaderCurMode() As IAmp.BootLoaderMode Implements IAmp.BootLoaderCurMode
        Get
            ' Exposes the protected BootLoaderMode field read-only for progress windows.
            Return BootLoaderMode
        End Get
    End Property

    ''' <summary>
    ''' How many bad readings in a row make a driver count as blown.
    ''' </summary>
    Public Property MaxBlown() As Integer Implements IAmp.MaxBlown
        Get
            Return _MaxBlown
        End Get
        Set(ByVal value As Integer)
            ' A value of 0 or less is not rejected here; the blown checks decide what it means.
            _MaxBlown = value
        End Set
    End Property

    Public ReadOnly Property LFBlown() As Boolean Implements IAmp.LFBlown
        Get
            Return _LFBlown
        End Get
    End Property

    Public ReadOnly Property MFBlown() As Boolean Implements IAmp.MFBlown
        Get
            Return _MFBlown
        End Get
    End Property

    Public ReadOnly Property HFBlown() As Boolean Implements IAmp.HFBlown
        Get
            Return _HFBlown
        End Get
    End Property

    Public ReadOnly Property LFLimiterState() As IAmp.LimiterState Implements IAmp.LFLimiterState
        Get
            Return _LFLimiterState
        End Get
    End Property

    Public ReadOnly Property MFLimiterState() As IAmp.LimiterState Implements IAmp.MFLimiterState
        Get
            Return _MFLimiterState
        End Get
    End Property

    Public ReadOnly Property HFLimiterState() As IAmp.LimiterState Implements IAmp.HFLimiterState
        Get
            Return _HFLimiterState
        End Get
    End Property
#End Region

#Region "DSP blocks"
    ''' <summary>
    ''' Typed Object for the same reason as the field: callers must know whether they got a CGain or
    ''' a CGainIC.
    ''' </summary>
    Public ReadOnly Property UserGain() As Object Implements IAmp.UserGain
        Get
            Return _UserGain
        End Get
    End Property
    Public ReadOnly Property UserDelay() As CDelay Implements IAmp.UserDelay
        Get
            Return _UserDelay
        End Get
    End Property
    Public ReadOnly Property UserCompressor() As CCompressor Implements IAmp.UserCompressor
        Get
            Return _UserCompressor
        End Get
    End Property
    Public ReadOnly Property UserHighPass() As CPass Implements IAmp.UserHighPass, IAdjustable.UserHighPass
        Get
            Return _UserHighPass
        End Get
    End Property
    Public ReadOnly Property UserLowPass() As CPass Implements IAmp.UserLowPass
        Get
            Return _UserLowPass
        End Get
    End Property
    Public ReadOnly Property UserHighShelf() As CShelf Implements IAmp.UserHighShelf, IAdjustable.UserHighShelf
        Get
            Return _UserHighShelf
        End Get
    End Property
    Public ReadOnly Property UserLowShelf() As CShelf Implements IAmp.UserLowShelf, IAdjustable.UserLowShelf
        Get
            Return _UserLowShelf
        End Get
    End Property
    Public ReadOnly Property UserEqualizer() As CEqualizer() Implements IAmp.UserEqualizer, IAdjustable.UserEqualizer
        Get
            Return _UserEqualizer
        End Get
    End Property
    Public ReadOnly Property AllPassFilters() As CAllPass() Implements IAmp.AllPassFilters
        Get
            Return _AllPassFilters
        End Get
    End Property
    Public ReadOnly Property MainInputSelect() As CRouter Implements IAmp.MainInputSelect
        Get
            Return _MainInputSelect
        End Get
    End Property
    Public ReadOnly Property CNOutputSelect() As CRouter Implements IAmp.CNOutputSelect
        Get
            Return _CNOutputSelect
        End Get
    End Property
    Public ReadOnly Property AudioTestSelect() As CRouter Implements IAmp.AudioTestSelect
        Get
            Return _AudioTestSelect
        End Get
    End Property
    Public ReadOnly Property AllPassSelect() As CRouter Implements IAmp.AllPassSelect
        Get
            Return _AllPassSelect
        End Get
    End Property
    Public ReadOnly Property BypassFilterSelect() As CRouter Implements IAmp.BypassFilterSelect
        Get
            Return _BypassFilterSelect
        End Get
    End Property
    Public ReadOnly Property DelayLoopSelect() As CRouter Implements IAmp.DelayLoopSelect
        Get
            Return _DelayLoopSelect
        End Get
    End Property
    Public ReadOnly Property InputMeters() As CMeters Implements IAmp.InputMeters
        Get
            Return _InputMeters
        End Get
    End Property
    Public ReadOnly Property OutputMeters() As CMeters Implements IAmp.OutputMeters
        Get
            Return _OutputMeters
        End Get
    End Property
    Public ReadOnly Property VoltMeters() As CMeters Implements IAmp.VoltMeters
        Get
            Return _VoltMeters
        End Get
    End Property
    Public ReadOnly Property CurrentMeters() As CMeters Implements IAmp.CurrentMeters
        Get
            Return _CurrentMeters
        End Get
    End Property
    Public ReadOnly Property SineTone() As CSineTone Implements IAmp.SineTone
        Get
            Return _SineTone
        End Get
    End Property
    Public ReadOnly Property PinkTone() As CPinkTone Implements IAmp.PinkTone
        Get
            Return _PinkTone
        End Get
    End Property
    Public ReadOnly Property Ducker() As CDucker Implements IAmp.Ducker
        Get
            Return _Ducker
        End Get
    End Property
    Public ReadOnly Property NoiseGate() As CGate Implements IAmp.NoiseGate
        Get
            Return _NoiseGate
        End Get
    End Property
    Public ReadOnly Property DuckerMixer() As CMixer Implements IAmp.DuckerMixer
        Get
            Return _DuckerMixer
        End Get
    End Property
    Public ReadOnly Property AnalogOverrideMixer() As CMixer Implements IAmp.AnalogOverrideMixer
        Get
            Return _AnalogOverrideMixer
        End Get
    End Property
    Public ReadOnly Property PresenceA1() As CPresence Implements IAmp.PresenceA1
        Get
            Return _PresenceA1
        End Get
    End Property
    Public ReadOnly Property PresenceA2() As CPresence Implements IAmp.PresenceA2
        Get
            Return _PresenceA2
        End Get
    End Property
    Public ReadOnly Property PresenceCN1() As CPresence Implements IAmp.PresenceCN1
        Get
            Return _PresenceCN1
        End Get
    End Property
    Public ReadOnly Property PresenceCN2() As CPresence Implements IAmp.PresenceCN2
        Get
            Return _PresenceCN2
        End Get
    End Property
    ''' <summary>
    ''' Returned through the IBundles interface, so callers see only that interface and not the
    ''' concrete bundle class.
    ''' </summary>
    Public ReadOnly Property RxBundles() As IBundles Implements IAmp.RxBundles
        Get
            Return _RxBundles
        End Get
    End Property
    Public ReadOnly Property TxBundles() As IBundles Implements IAmp.TxBundles
        Get
            Return _TxBundles
        End Get
    End Property
    Public ReadOnly Property PostBypassGain() As CGain Implements IAmp.PostBypassGain
        Get
            Return _PostBypassGain
        End Get
    End Property
    Public ReadOnly Property LFGain() As CGain Implements IAmp.LFGain
        Get
            Return _LFGain
        End Get
    End Property
    Public ReadOnly Property MFGain() As CGain Implements IAmp.MFGain
        Get
            Return _MFGain
        End Get
    End Property
    Public ReadOnly Property HFGain() As CGain Implements IAmp.HFGain
        Get
            Return _HFGain
        End Get
    End Property
    Public ReadOnly Property LFFeedbackGainV() As CGain Implements IAmp.LFFeedbackGainV
        Get
            Return _LFFeedbackGainV
        End Get
    End Property
    Public ReadOnly Property MFFeedbackGainV() As CGain Implements IAmp.MFFeedbackGainV
        Get
            Return _MFFeedbackGainV
        End Get
    End Property
    Public ReadOnly Property HFFeedbackGainV() As CGain Implements IAmp.HFFeedbackGainV
        Get
            Return _HFFeedbackGainV
        End Get
    End Property
    ''' <summary>
    ''' The current-feedback gains have no IAmp mapping, so they are reachable only through a CAmp
    ''' reference.
    ''' </summary>
    Public ReadOnly Property LFFeedbackGainI() As CGain
        Get
            Return _LFFeedbackGainI
        End Get
    End Property
    Public ReadOnly Property MFFeedbackGainI() As CGain
        Get
            Return _MFFeedbackGainI
        End Get
    End Property
    Public ReadOnly Property HFFeedbackGainI() As CGain
        Get
            Return _HFFeedbackGainI
        End Get
    End Property
    Public ReadOnly Property LFPeak() As CCompressor Implements IAmp.LFPeak
        Get
            Return _LFPeak
        End Get
    End Property
    Public ReadOnly Property MFPeak() As CCompressor Implements IAmp.MFPeak
        Get
            Return _MFPeak
        End Get
    End Property
    Public ReadOnly Property HFPeak() As CCompressor Implements IAmp.HFPeak
        Get
            Return _HFPeak
        End Get
    End Property
    Public ReadOnly Property LFThermal() As CCompressor Implements IAmp.LFThermal
        Get
            Return _LFThermal
        End Get
    End Property
    Public ReadOnly Property MFThermal() As CCompressor Implements IAmp.MFThermal
        Get
            Return _MFThermal
        End Get
    End Property
    Public ReadOnly Property HFThermal() As CCompressor Implements IAmp.HFThermal
        Get
            Return _HFThermal
        End Get
    End Property
    Public ReadOnly Property LFExcursion() As CEqualizer Implements IAmp.LFExcursion
        Get
            Return _LFExcursion
        End Get
    End Property
    Public ReadOnly Property MFExcursion() As CEqualizer Implements IAmp.MFExcursion
        Get
            Return _MFExcursion
        End Get
    End Property
    Public ReadOnly Property HFExcursion() As CEqualizer Implements IAmp.HFExcursion
        Get
            Return _HFExcursion
        End Get
    End Property
    Public ReadOnly Property LFEqualizer() As CEqualizer() Implements IAmp.LFEqualizer
        Get
            Return _LFEqualizer
        End Get
    End Property
    Public ReadOnly Property MFEqualizer() As CEqualizer() Implements IAmp.MFEqualizer
        Get
            Return _MFEqualizer
        End Get
    End Property
    Public ReadOnly Property HFEqualizer() As CEqualizer() Implements IAmp.HFEqualizer
        Get
            Return _HFEqualizer
        End Get
    End Property
    Public ReadOnly Property LFHighPass() As CPass Implements IAmp.LFHighPass
        Get
            Return _LFHighPass
        End Get
    End Property
    Public ReadOnly Property LFLowPass() As CPass Implements IAmp.LFLowPass
        Get
            Return _LFLowPass
        End Get
    End Property
    Public ReadOnly Property MFHighPass() As CPass Implements IAmp.MFHighPass
        Get
            Return _MFHighPass
        End Get
    End Property
    Public ReadOnly Property MFLowPass() As CPass Implements IAmp.MFLowPass
        Get
            Return _MFLowPass
        End Get
    End Property
    Public ReadOnly Property HFHighPass() As CPass Implements IAmp.HFHighPass
        Get
            Return _HFHighPass
        End Get
    End Property
    Public ReadOnly Property LFDelay() As CDelay Implements IAmp.LFDelay
        Get
            Return _LFDelay
        End Get
    End Property
    Public ReadOnly Property MFDelay() As CDelay Implements IAmp.MFDelay
        Get
            Return _MFDelay
        End Get
    End Property
    Public ReadOnly Property HFDelay() As CDelay Implements IAmp.HFDelay
        Get
            Return _HFDelay
        End Get
    End Property
#End Region

#Region "DSP variables"
    ''' <summary>
    ''' Reads the writable DSP variable at offset, which lives at _Prefix &amp; (offset + 1), as setVar
    ''' writes it.
    ''' </summary>
    Public Function getVar(ByRef value As String, ByVal offset As String) As Boolean Implements IAmp.getVar
        ' offset is a String, and VB's + with a numeric operand adds numerically, so offset "12"
        ' becomes 13 and the OID is _Prefix & "13". A non-numeric offset throws
        ' InvalidCastException.
        Return getVarReg(value, _Prefix & (offset + 1))
    End Function

    ''' <summary>
    ''' Reads the read-only DSP variable at offset, at _PrefixRO &amp; (offset + 1).
    ''' </summary>
    Public Function getVarRO(ByRef value As String, ByVal offset As String) As Boolean Implements IAmp.getVarRO
        ' Same conversion as getVar, on the read-only prefix, so it fails the same way on a
        ' non-numeric offset.
        Return getVarReg(value, _PrefixRO & (offset + 1))
    End Function

    ''' <summary>
    ''' Reads several writable DSP variables in one request. Row i of values answers offsets(i) as
    ''' {oid, value}.
    ''' </summary>
    Public Function getVarBulk(ByRef values As Object()(), ByVal offsets As String()) As Boolean Implements IAmp.getVarBulk
        ' The OIDs are added in the same order as offsets, which keeps row i of the answer tied to
        ' offsets(i).
        Dim oids As New List(Of String)
        For Each offset As String In offsets
            oids.Add(_Prefix & (offset + 1))
        Next
        Return getVarBulkReg(values, oids.ToArray)
    End Function

    Public Function getVarBulkReg(ByRef values As Object()(), ByVal ParamArray SNMPadds As String()) As Boolean Implements IAmp.getVarBulkReg
        ' Asks the device only while it is alive, not killed and a comm controller exists;
        ' otherwise the caller gets False and values stays as it was.
        If amIAlive And Not wasIKilled And Not _CommController Is Nothing Then
            Try
                ' A partial answer counts as failure. The call must succeed, return rows, and
                ' return exactly one row per requested OID. Any exception from the controller also
                ' ends in False.
                Return _CommController.GetSNMPBulk(Me.IPAddress, SNMPadds, values) AndAlso Not values Is Nothing AndAlso values.Length = SNMPadds.Length
            Catch
            End Try
        End If
        Return False
    End Function

    ''' <summary>
    ''' The device has no register table to fill in advance: the variables are read and written by
    ''' OID. Registering refreshes the offsets for the model's DSP version and the comm status.
    ''' </summary>
    Public Overridable Sub RegisterVariables() Implements IAmp.RegisterVariables
        ' Runs setOffsets only once. While _Prefix holds a value, further calls do nothing, so
        ' recomputing the offsets requires clearing _Prefix first.
        If _Prefix = "" Then setOffsets()
    End Sub

    ''' <summary>
    ''' The DSP processor's run state: 2 runs the audio program.
    ''' </summary>
    Protected Function GetProcStatus() As Integer
        ' 0 means the status could not be read, with no controller or a failed SNMP get, which
        ' keeps it apart from the device's own values 1 and 2.
        Dim status As Integer = 0
        If Not _CommController Is Nothing AndAlso _CommController.GetSNMPInt(Me.IPAddress, DSPProcStatusOID, status) Then Return status
        Return 0
    End Function

    Protected Sub SetProcMode(ByVal runProgram As Boolean)
        ' Writes 2 to run the audio program and 1 otherwise, on the same OID GetProcStatus reads.
        ' Without a controller nothing is sent.
        If Not _CommController Is Nothing Then _CommController.SetSNMPInt(Me.IPAddress, DSPProcStatusOID, If(runProgram, 2, 1))
    End Sub

    ''' <summary>
    ''' Shared by GetProcStatus and SetProcMode, so both read and write the same register.
    ''' </summary>
    Protected Const DSPProcStatusOID As String = "1.3.6.1.4.1.2680.1.1.2.1.0"
#End Region

#Region "Serial"
    ''' <summary>
    ''' The amp that last sent to each MAC: the unit's replies are its own. Amps left behind for the
    ''' same unit (deleted from the system, or network entries a scan replaced) take none.
    ''' </summary>
    Private Shared ReadOnly SerialOwners As New Dictionary(Of String, CAmp)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Sends one frame to the unit's microcontroller through the comm controller's serial object for
    ''' MACAddress(0). Returns the number of bytes sent, 0 when it failed.
    ''' </summary>
    Public Function SendSerialCommand(ByVal command As Byte()) As Integer Implements IAmp.SendSerialCommand
        ' Without a controller or a known MAC nothing is sent, and 0 reports the failure just like
        ' a failed send.
        If _CommController Is Nothing OrElse MACAddress(0) = "" Then Return 0
        ' Ownership is claimed before the frame goes out, so the reply is already routed to this
        ' instance when it arrives. The lock guards the shared dictionary against timer and
        ' thread-pool threads of every amp.
        SyncLock SerialOwners
            SerialOwners(MACAddress(0)) = Me
        End SyncLock
        Try
            ' The controller's serial object for this MAC is created on first use rather than at
            ' construction.
            If Not _CommController.SerialCreated(MACAddress(0)) Then _CommController.CreateSerialObject(MACAddress(0))
            Return _CommController.SendSerial(MACAddress(0), command)
        Catch
            ' Any exception from creating the serial object or sending maps to 0, the same result
            ' as the early exit.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Replies from the microcontroller arrive here, one frame at a time, for every unit the comm
    ''' controller serves; the amp that last sent to the unit keeps them.
    ''' </summary>
    Private Sub _CommController_SerialDataReceived(ByVal MAC As String, ByVal data As Byte()) Handles _CommController.SerialDataReceived
        ' Frames shorter than two bytes are dropped before any parsing.
        If data Is Nothing OrElse data.Length < 2 Then Exit Sub
        ' The controller raises this event for every unit it serves. Only frames for this amp's
        ' own MAC pass, compared case-insensitively like the dictionary keys.
        If Not String.Equals(MAC, MACAddress(0), StringComparison.OrdinalIgnoreCase) Then Exit Sub
        SyncLock SerialOwners
            ' A unit with no recorded owner is still accepted, so replies that arrive before this
            ' amp ever sent are parsed. Exit Sub inside SyncLock still releases the lock.
            If SerialOwners.ContainsKey(MAC) AndAlso SerialOwners(MAC) IsNot Me Then Exit Sub
        End SyncLock
        Try
            ' Parse errors are swallowed, so a bad frame never propagates back into the comm
            ' controller's event raising.
            ParseRecvData(data)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Blocks the calling thread, so calling it on the UI thread freezes the interface for ms
    ''' milliseconds.
    ''' </summary>
    Protected Sub Wait(ByVal ms As Integer)
        Thread.Sleep(ms)
    End Sub

    Private Function SendFrame(ByVal address As Byte, ByVal data As Byte) As Integer
        ' Every simple command is four bytes: Header, address, data, Footer, with the constants
        ' coming from SerialProtocol.
        Return SendSerialCommand(New Byte() {Header, address, data, Footer})
    End Function

    Public Function SendFetchPassword() As Integer Implements IAmp.SendFetchPassword
        Return SendFrame(SendAddressFetchPassword, SendDataFetchPassword)
    End Function
    Public Function SendFetchSerialNumber() As Integer Implements IAmp.SendFetchSerialNumber
        Return SendFrame(SendAddressFetchSerial, SendDataFetchSerial)
    End Function
    ''' <summary>
    ''' Asks for the hardware revision the board was assigned; boards that keep none do not answer.
    ''' </summary>
    Public Function SendFetchHwRev() As Integer
        ' Uses the same address that SendSerialNumber writes to, paired with the serial-number
        ' fetch data byte.
        Return SendFrame(SendAddressAssignRev, SendDataFetchSerial)
    End Function
    Public Function SendMute1On() As Integer Implements IAmp.SendMute1On
        Return SendFrame(SendAddressMute, SendDataMute1On)
    End Function
    Public Function SendMute1Off() As Integer Implements IAmp.SendMute1Off
        Return SendFrame(SendAddressMute, SendDataMute1Off)
    End Function
    Public Function SendMute2On() As Integer Implements IAmp.SendMute2On
        Return SendFrame(SendAddressMute, SendDataMute2On)
    End Function
    Public Function SendMute2Off() As Integer Implements IAmp.SendMute2Off
        Return SendFrame(SendAddressMute, SendDataMute2Off)
    End Function
    Public Function SendMute3On() As Integer Implements IAmp.SendMute3On
        Return SendFrame(SendAddressMute, SendDataMute3On)
    End Function
    Public Function SendMute3Off() As Integer Implements IAmp.SendMute3Off
        Return SendFrame(SendAddressMute, SendDataMute3Off)
    End Function
    Public Overridable Function SendMuteAllOn() As Integer Implements IAmp.SendMuteAllOn
        ' MuteSent is raised before the frame is sent and whether or not the send succeeds.
        RaiseEvent MuteSent()
        Return SendFrame(SendAddressMute, SendDataMuteAllOn)
    End Function
    Public Overridable Function SendMuteAllOff() As Integer Implements IAmp.SendMuteAllOff
        RaiseEvent MuteSent()
        Return SendFrame(SendAddressMute, SendDataMuteAllOff)
    End Function
    Public Function SendPowerOn() As Integer Implements IAmp.SendPowerOn
        Return SendFrame(SendAddressPower, SendDataPowerOn)
    End Function
    Public Function SendPowerOff() As Integer Implements IAmp.SendPowerOff
        Return SendFrame(SendAddressPower, SendDataPowerOff)
    End Function
    Public Overridable Function SendLEDOn() As Integer Implements IAmp.SendLEDOn
        ' Goes through the overridable LEDOn property, so a model class can react, and the model
        ' is updated even when the send returns 0.
        LEDOn = True
        Return SendFrame(SendAddressWink, SendDataLEDOn)
    End Function
    Public Overridable Function SendLEDOff() As Integer Implements IAmp.SendLEDOff
        LEDOn = False
        Return SendFrame(SendAddressWink, SendDataLEDOff)
    End Function
    Public Overridable Function SendWink() As Integer Implements IAmp.SendWink
        Return SendFrame(SendAddressWink, SendDataWink)
    End Function
    ''' <summary>
    ''' Only Iconyx columns have buttons to lock; an amplifier sends nothing and returns 0.
    ''' </summary>
    Public Overridable Function SendLockButtons() As Integer Implements IAmp.SendLockButtons
        ' Returning 0 matches the failure value of the other senders, so callers cannot tell
        ' "nothing to lock" from a failed send.
        Return 0
    End Function
    Public Overridable Function SendUnlockButtons() As Integer Implements IAmp.SendUnlockButtons
        Return 0
    End Function
    Public Overridable Function SendSampleRate48k() As Integer Implements IAmp.SendSampleRate48k
        Return SendFrame(SendAddressSampleRate, SendDataSampleRate48)
    End Function
    Public Overridable Function SendSampleRate96k() As Integer Implements IAmp.SendSampleRate96k
        Return SendFrame(SendAddressSampleRate, SendDataSampleRate96)
    End Function
    Public Function SendInputModeAESEBU() As Integer Implements IAmp.SendInputModeAESEBU
        Return SendFrame(SendAddressXLRmode, SendDataInputmodeAESEBU)
    End Function
    Public Function SendInputModeAnalog() As Integer Implements IAmp.SendInputModeAnalog
        Return SendFrame(SendAddressXLRmode, SendDataInputmodeAnalog)
    End Function
    ''' <summary>
    ''' Stores Password on the board: up to 14 characters, padded with 0, the layout the password
    ''' reply carries.
    ''' </summary>
    Public Overridable Function SendPassword() As Integer Implements IAmp.SendPassword
        ' Upper bound 16 gives 17 bytes: Header at 0, the address at 1, password characters at 2
        ' to 15 and Footer at 16. Unused slots keep the array's initial 0.
        Dim cmd(16) As Byte
        cmd(0) = Header
        cmd(1) = SendAddressSendPassword
        ' A Nothing password is treated as empty, which sends 14 zero bytes.
        Dim pw As String = If(_Password, "")
        ' Math.Min caps the copy at 14 characters, so longer passwords are cut. Example: "abc"
        ' fills bytes 2 to 4, and 5 to 15 stay 0. Convert.ToByte throws for a character above 255.
        For i As Integer = 0 To Math.Min(pw.Length, 14) - 1
            cmd(2 + i) = Convert.ToByte(pw(i))
        Next
        cmd(16) = Footer
        Return SendSerialCommand(cmd)
    End Function
    ''' <summary>
    ''' Stores SerialNumber on the board: up to 10 characters, padded with 0xFF, the layout the serial
    ''' reply carries.
    ''' </summary>
    Public Overridable Function SendSerialNumber() As Integer Implements IAmp.SendSerialNumber
        ' Upper bound 12 gives 13 bytes: Header at 0, the address at 1, ten serial characters at 2
        ' to 11 and Footer at 12.
        Dim cmd(12) As Byte
        cmd(0) = Header
        cmd(1) = SendAddressAssignRev
        Dim sn As String = If(_SerialNumber, "")
        ' Every one of the ten slots is written. Example: "AB12" fills bytes 2 to 5 with its
        ' characters and bytes 6 to 11 with 255.
        For i As Integer = 0 To 9
            cmd(2 + i) = If(i < sn.Length, Convert.ToByte(sn(i)), CByte(255))
        Next
        cmd(12) = Footer
        Return SendSerialCommand(cmd)
    End Function
#End Region

#Region "Polling"
    ''' <summary>
    ''' One serial poll: the amplifier is asked for its status frame; an Iconyx reads its hardware
    ''' status instead.
    ''' </summary>
    Public Overridable Sub CheckSerial() Implements IAmp.CheckSerial
        ' The base poll only sends the state request; the reply comes back through
        ' _CommController_SerialDataReceived.
        SendStateReq()
    End Sub

    Private Sub serialTimer_Elapsed(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs) Handles _serialTimer.Elapsed
        ' The timer is stopped for the duration of the poll, so a slow poll cannot overlap the
        ' next Elapsed on another thread-pool thread.
        If Not _serialTimer Is Nothing Then _serialTimer.Enabled = False
        ' Polls are skipped while the unit is offline or a DSP save is running, but the timer is
        ' still re-armed below.
        If amIAlive And Not _SavingToDSP Then
            Try
                ' Exceptions are swallowed, so a failed poll never skips the re-arm step.
                CheckSerial()
            Catch
            End Try
        End If
        ' Re-arms only while _serialEnabled is set, so clearing that flag during a poll leaves the
        ' timer off afterwards.
        If Not _serialTimer Is Nothing Then _serialTimer.Enabled = _serialEnabled
    End Sub

    Private Sub LimiterTimer_Elapsed(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs) Handles _limiterTimer.Elapsed
        ' Unlike the serial handler, this one leaves the timer running during the read and raises
        ' LimiterDataReady after every read.
        GetLimiterData(sender, e)
        RaiseEvent LimiterDataReady()
    End Sub

    Public Sub StartPullThread() Implements IAmp.StartPullThread
        ' pullAllValues takes an Optional Object parameter, which lets it serve directly as the
        ' thread pool's WaitCallback. The pull runs on a pool thread, not the caller's.
        ThreadPool.QueueUserWorkItem(AddressOf pullAllValues)
    End Sub

    Public Sub StartPushThread() Implements IAmp.StartPushThread
        ' Same thread-pool pattern as StartPullThread, here for the push.
        ThreadPool.QueueUserWorkItem(AddressOf pushAllValues)
    End Sub
#End Region

#Region "Bases the model classes override"
    Public Overridable Sub pullAllValues(Optional ByVal state As Object = Nothing) Implements IAmp.pullAllValues
        ' The reads run between the two sync events, model first, so the name, location, latency
        ' and rate reads come after the model is known.
        RaiseSyncStart()
        ReadModel()
        ReadName()
        ReadLocation()
        ReadLatencySRate()
        RaiseSyncEnd()
    End Sub

    Public Overridable Sub pushAllValues(Optional ByVal state As Object = Nothing) Implements IAmp.pushAllValues
        ' The base push writes only the name and location; model classes override it to send their
        ' block values.
        RaiseSyncStart()
        WriteName()
        WriteLocation()
        RaiseSyncEnd()
    End Sub

    Public Overridable Function WriteProjectStats(ByRef outfile As XmlWriter) As Boolean Implements IAmp.WriteProjectStats
        ' The attribute isIC holds CStr of a Boolean, so it is "True" or "False".
        outfile.WriteStartElement("Amp")
        outfile.WriteAttributeString("isIC", CStr(TypeOf Me Is IIconyx))
        outfile.WriteAttributeString("model", UnitModel)
        outfile.WriteAttributeString("version", DSPversion)
        ' Only MACAddress(0) is stored. Secondary MACs are not written to the project.
        outfile.WriteElementString("MAC", MACAddress(0))
        outfile.WriteElementString("name", Name)
        outfile.WriteElementString("location", Location)
        ' X and Y go into separate elements, which ReadProjectElement reads back one at a time
        ' into the Point.
        outfile.WriteElementString("locationX", CStr(FormLocation.X))
        outfile.WriteElementString("locationY", CStr(FormLocation.Y))
        outfile.WriteEndElement()
        Return True
    End Function

    ''' <summary>
    ''' Reads back what WriteProjectStats wrote. The reader starts on the unit's Amp element and is left
    ''' on its end tag. Each block element is handed to the block's Read_Stats on its first child;
    ''' unknown elements are skipped.
    ''' </summary>
    Public Overridable Function ReadProjectStats(ByRef infile As XmlReader) As Boolean Implements IAmp.ReadProjectStats
        Try
            ' An empty Amp element, or a reader that is not on an element, has nothing to read and
            ' still counts as success.
            If infile.NodeType <> XmlNodeType.Element OrElse infile.IsEmptyElement Then Return True
            ' The depth of the Amp start tag identifies its own end tag, so nested end tags of the
            ' block elements do not stop the loop.
            Dim depth As Integer = infile.Depth
            ' Moves from the Amp start tag to its first child node.
            infile.Read()
            Do Until infile.EOF OrElse (infile.NodeType = XmlNodeType.EndElement AndAlso infile.Depth = depth)
                If infile.NodeType = XmlNodeType.Element Then
                    ' Skip already moves past the unknown element, so Continue Do avoids the Read
                    ' below, which would otherwise pass over the next sibling unseen.
                    If Not ReadProjectElement(infile) Then infile.Skip() : Continue Do
                End If
                ' Known handlers leave the reader on their end tag, and this Read steps to the
                ' next sibling; text and whitespace nodes are passed over here too.
                infile.Read()
            Loop
        Catch
            ' Any exception, such as a bad number or unknown latency name, turns into False, and
            ' the reader's position is then wherever the failure left it.
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reads one child of the Amp element and leaves the reader on its end tag (or on it, when it is
    ''' empty). Returns False for names it does not know.
    ''' </summary>
    Protected Overridable Function ReadProjectElement(ByRef infile As XmlReader) As Boolean
        Dim x As Integer
        Select Case infile.Name
            ' ReadString reads the element's text and stops on its end tag, which is where the
            ' loop in ReadProjectStats expects the reader to be.
            Case "MAC" : MACAddress(0) = infile.ReadString
            Case "name" : _Name = infile.ReadString
            Case "location" : _Location = infile.ReadString
            Case "locationX"
                ' CInt rounds to the nearest even integer on a tie, so 12.5 becomes 12 and 13.5
                ' becomes 14.
                x = CInt(Utils.ParseDouble(infile.ReadString))
                ' Replaces only X and keeps the current Y. The setter also marks the form as
                ' placed.
                FormLocation = New Point(x, FormLocation.Y)
            Case "locationY"
                x = CInt(Utils.ParseDouble(infile.ReadString))
                FormLocation = New Point(FormLocation.X, x)
            Case "outvolume" : _DACvol = CInt(Utils.ParseDouble(infile.ReadString))
            Case "samplerate" : _SampleRate = CInt(Utils.ParseDouble(infile.ReadString))
            Case "latency"
                Dim lat As String = infile.ReadString
                ' Accepts both forms of latency: a number such as "1" is cast to the enum, and
                ' otherwise the text must be an exact, case-sensitive member name or Enum.Parse
                ' throws.
                If IsNumeric(lat) Then
                    _Latency = CType(CInt(lat), IAmp.LatencyType)
                Else
                    _Latency = CType([Enum].Parse(GetType(IAmp.LatencyType), lat), IAmp.LatencyType)
                End If
            ' CBool accepts "True" and "False" and numeric text, where 0 is False; other text
            ' throws.
            Case "monitor" : _isMonitor = CBool(infile.ReadString)
            Case "maininput" : ReadBlock(infile, _MainInputSelect)
            Case "cnoutput" : ReadBlock(infile, _CNOutputSelect)
            Case "sinetest" : ReadBlock(infile, _SineTone)
            Case "pinktest" : ReadBlock(infile, _PinkTone)
            ' _UserGain is Object, so ReadBlock's late-bound Read_Stats works for either gain
            ' class.
            Case "usergain" : ReadBlock(infile, _UserGain)
            Case "userdelay" : ReadBlock(infile, _UserDelay)
            Case "userducker" : ReadBlock(infile, _Ducker)
            Case "userhighpass" : ReadBlock(infile, _UserHighPass)
            Case "userlowpass" : ReadBlock(infile, _UserLowPass)
            Case "usercompressor" : ReadBlock(infile, _UserCompressor)
            Case "usermakeupgain" : ReadBlock(infile, _PostBypassGain)
            Case "userhighshelf" : ReadBlock(infile, _UserHighShelf)
            Case "userlowshelf" : ReadBlock(infile, _UserLowShelf)
            Case "txInfo" : ReadBlock(infile, _TxBundles)
            Case "rxInfo" : ReadBlock(infile, _RxBundles)
            Case Else
                ' "userequalizer" is 13 characters long, so Substring(13) is the band number.
                ' Example: "userequalizer3" gives x = 3 and loads _UserEqualizer(2); numbers
                ' outside 1 to 8 fall to False.
                If infile.Name.StartsWith("userequalizer") AndAlso Integer.TryParse(infile.Name.Substring(13), x) AndAlso x >= 1 AndAlso x <= 8 Then
                    ReadBlock(infile, _UserEqualizer(x - 1))
                Else
                    ' False makes ReadProjectStats skip the element, so a model class override can
                    ' handle its own names first and fall back to this base.
                    Return False
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Answers a remote data request for this amp: Name, Location, Model, MAC, Gain (user gain in
    ''' dB), Delay (total, in ms), Power, Temperature or Mute (attribute channel 1 to 3). Anything
    ''' else gets an Error element.
    ''' </summary>
    Public Function ProcessRemoteDataRequest(ByVal Request As XmlNode) As XmlNode Implements IAmp.ProcessRemoteDataRequest
        ' The answer belongs to a new XmlDocument, so the caller must import it before appending
        ' it to a document of its own.
        Dim doc As New XmlDocument
        Dim answer As XmlElement = doc.CreateElement(Request.Name)
        Select Case Request.Name
            Case "Name" : answer.InnerText = _Name
            Case "Location" : answer.InnerText = _Location
            Case "Model" : answer.InnerText = _UnitModel
            Case "MAC" : answer.InnerText = MACAddress(0)
            ' Late-bound Value on the gain block, formatted with the invariant culture so the
            ' decimal separator is always a point.
            Case "Gain" : answer.InnerText = CDbl(_UserGain.Value).ToString(Globalization.CultureInfo.InvariantCulture)
            Case "Delay" : answer.InnerText = TotalDelay.ToString(Globalization.CultureInfo.InvariantCulture)
            ' Boolean.ToString gives "True" or "False", the same text Boolean.Parse accepts in the
            ' setting request.
            Case "Power" : answer.InnerText = _Power.ToString
            Case "Temperature" : answer.InnerText = _Temp.ToString
            Case "Mute"
                ' RemoteChannel returns a zero-based index, or a negative number when the channel
                ' cannot be used; the answer's attribute reports it one-based, so index 1 is sent
                ' as channel "2".
                Dim channel As Integer = CGroup.RemoteChannel(Request, _Mutes.Length)
                If channel < 0 Then Return CGroup.RemoteError(doc, "ChannelNotFound")
                answer.SetAttribute("channel", (channel + 1).ToString)
                answer.InnerText = _Mutes(channel).ToString
            Case Else
                Return CGroup.RemoteError(doc, "UnknownDataRequest")
        End Select
        Return answer
    End Function

    ''' <summary>
    ''' Carries out a remote setting request: Gain (dB), Power, or Mute (attribute channel 1 to 3, or
    ''' all channels without it). The answer is the request read back as a data request.
    ''' </summary>
    Public Function ProcessRemoteSettingRequest(ByVal Request As XmlNode) As XmlNode Implements IAmp.ProcessRemoteSettingRequest
        Dim doc As New XmlDocument
        Try
            Select Case Request.Name
                Case "Gain"
                    ' A value that does not parse in the invariant culture throws, and the Catch
                    ' below turns that into a BadValue error.
                    _UserGain.Value = Double.Parse(Request.InnerText, Globalization.CultureInfo.InvariantCulture)
                    _UserGain.WriteGain()
                    ' The new gain is written to the device first, then recorded as this amp's own
                    ' relative gain.
                    _RelativeGain = _UserGain.Value
                Case "Power"
                    ' The model is updated before the send, and the send's result is not checked,
                    ' so the echoed answer shows the requested state.
                    _Power = Boolean.Parse(Request.InnerText)
                    If _Power Then SendPowerOn() Else SendPowerOff()
                Case "Mute"
                    Dim muteOn As Boolean = Boolean.Parse(Request.InnerText)
                    ' Without a channel attribute the request mutes or unmutes every channel with
                    ' the all-channel command, then marks each slot of _Mutes.
                    If Request.Attributes("channel") Is Nothing Then
                        If muteOn Then SendMuteAllOn() Else SendMuteAllOff()
                        For i As Integer = 0 To _Mutes.Length - 1
                            _Mutes(i) = muteOn
                        Next
                    Else
                        Dim channel As Integer = CGroup.RemoteChannel(Request, _Mutes.Length)
                        If channel < 0 Then Return CGroup.RemoteError(doc, "ChannelNotFound")
                        ' Only indexes 0 to 2 have a send; RemoteChannel is bounded by
                        ' _Mutes.Length, which starts at 3.
                        Select Case channel
                            Case 0 : If muteOn Then SendMute1On() Else SendMute1Off()
                            Case 1 : If muteOn Then SendMute2On() Else SendMute2Off()
                            Case 2 : If muteOn Then SendMute3On() Else SendMute3Off()
                        End Select
                        _Mutes(channel) = muteOn
                    End If
                Case Else
                    Return CGroup.RemoteError(doc, "UnknownSettingRequest")
            End Select
        Catch
            Return CGroup.RemoteError(doc, "BadValue")
        End Try
        ' The reply reads the same element name back through ProcessRemoteDataRequest, so it
        ' reports the model's value after the change.
        Return ProcessRemoteDataRequest(Request)
    End Function

    ''' <summary>
    ''' Hands a block element's children to block.Read_Stats, which stops on the element's end tag.
    ''' </summary>
    Protected Sub ReadBlock(ByRef infile As XmlReader, ByVal block As Object)
        ' An empty element has no children and no separate end tag; the reader stays on it and the
        ' caller's Read moves on.
        If infile.IsEmptyElement Then Exit Sub
        If block Is Nothing Then
            ' With no block to receive the data, the element and all its children are skipped
            ' unread.
            infile.Skip()
            Exit Sub
        End If
        ' Read_Stats expects to start on the first child and stop on the element's end tag.
        infile.Read()
        block.Read_Stats(infile)
    End Sub

    ''' <summary>
    ''' Models without blown-driver detection leave this empty; the meter poll calls it after each
    ''' read.
    ''' </summary>
    Protected Overridable Sub CheckBlown()
        ' The base check delegates to CheckBlownNone; models with blown-driver detection override
        ' CheckBlown itself.
        CheckBlownNone()
    End Sub

    ''' <summary>
    ''' Without delay chips the whole delay is the DSP's user delay.
    ''' </summary>
    Protected Overridable Sub CalcMaxDelay()
        ' Zero chip capacity makes SetDelays skip the chips entirely.
        _MaxDelayForChipChannel = 0
        ' The total is taken from the user delay block, so TotalDelay matches what the DSP holds.
        If Not _UserDelay Is Nothing Then TotalDelay = _UserDelay.Value
    End Sub

    ''' <summary>
    ''' Splits TotalDelay: the DSP's user delay takes what it can hold and both delay chips take the
    ''' rest, up to their maximum.
    ''' </summary>
    Public Overridable Sub SetDelays() Implements IAmp.SetDelays
        Dim chip As Double = 0
        ' The chips are used only when they have capacity and the total exceeds the user delay's
        ' Max. Example: Max 100, chip limit 500 and total 250.3 give chip = min(ceil(150.3), 500)
        ' = 151, and user delay = min(99.3, 100) = 99.3.
        If _MaxDelayForChipChannel > 0 And TotalDelay > _UserDelay.Max Then
            ' Rounding up keeps TotalDelay - chip at or below Max. Past the chip limit the user
            ' delay is capped at Max, so a total of 700 with the limits above sets 500 + 100 =
            ' 600.
            chip = Math.Min(Math.Ceiling(TotalDelay - _UserDelay.Max), _MaxDelayForChipChannel)
            _DelayChipLeft = CInt(chip)
            _DelayChipRight = CInt(chip)
            ' Both chips get the same value. The values are sent first and then saved on the
            ' board.
            SendDelayChipVals()
            SendSaveDelayChipVals()
        End If
        ' With no chip share, chip is 0 and the whole total goes to the DSP, capped at its Max.
        _UserDelay.Value = Math.Min(TotalDelay - chip, _UserDelay.Max)
        _UserDelay.WriteDelay()
    End Sub

    ''' <summary>
    ''' Stops the polling and the downloader, drops the serial object and tells the screens.
    ''' </summary>
    Protected Overridable Sub Dispose() Implements IDisposable.Dispose
        ' All polling stops before the downloader is cancelled and AmpDisposed is raised, so
        ' handlers of that event see no further meter or serial traffic started by this amp.
        StopMeters()
        StopLEDs()
        StopCompressor()
        StopLimiters()
        StopSerial()
        ' CancelAsync only requests a stop; the worker ends on its own schedule, and it throws if
        ' the worker does not support cancellation.
        If Not _HexFileDownloader Is Nothing Then _HexFileDownloader.CancelAsync()
        RaiseEvent AmpDisposed()
    End Sub
#End Region

End Class

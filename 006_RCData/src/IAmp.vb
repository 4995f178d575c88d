Imports ExternalComms

''' <summary>
''' Amplifier board contract: what the groups, the business logic and DALROTO's screens call on one
''' networked amplifier or Iconyx column, and the events they handle.
''' </summary>
Public Interface IAmp
    Inherits IDisposable
    ''' <summary>
    ''' Numbering starts at 1 (A1=1 through B2=4), so 0 is not a channel.
    ''' </summary>
    Enum Channel
        ''' <summary>
        ''' Channel values are 1-based, so code that uses a Channel to index a zero-based array has
        ''' to subtract one first: B1 (3) maps to index 2.
        ''' </summary>
        A1 = 1
        A2
        B1
        B2
    End Enum
    ''' <summary>
    ''' Each member's value equals the count it names (One=1, Two=2, Three=3), so it can be used as
    ''' a number directly. Default(ChannelCount) is 0, which is not a member.
    ''' </summary>
    Enum ChannelCount
        One = 1
        Two
        Three
    End Enum
    ''' <summary>
    ''' Protector is 0 and _Max is 1, so an unset LimiterType reads as Protector.
    ''' </summary>
    Enum LimiterType
        Protector
        _Max
    End Enum
    ''' <summary>
    ''' High=0, Low=1, Neither=2, Either=3. An unset PwrSenseLevel therefore reads as High.
    ''' </summary>
    Enum PwrSenseLevel
        High
        Low
        Neither
        Either
    End Enum
    ''' <summary>
    ''' Fourty_8K=1 and Ninty_6K=2 are codes, not rates in Hz, unlike the integer SampleRate that
    ''' CNChannelsPerBundle takes.
    ''' </summary>
    Enum SRate
        ''' <summary>
        ''' An unset SRate is 0, which matches neither member, so code reading one should not assume
        ''' it holds a valid rate.
        ''' </summary>
        Fourty_8K = 1
        Ninty_6K
    End Enum
    ''' <summary>
    ''' Off=0, _On=1, Toggle=2, and On needs the underscore because it is a VB keyword. A Boolean
    ''' cannot be cast straight to this enum: CInt(True) is -1 in VB, not 1.
    ''' </summary>
    Enum ToggleStates
        Off
        _On
        Toggle
    End Enum
    ''' <summary>
    ''' Leftjust=0 and i2s=1, so an unset DMMode reads as Leftjust.
    ''' </summary>
    Enum DMMode
        Leftjust
        i2s
    End Enum
    ''' <summary>
    ''' None is 0, so an unset InputMode reads as no input rather than AES or Analog.
    ''' </summary>
    Enum InputMode
        None
        AES
        Analog
        RAVENNA
    End Enum
    ''' <summary>
    ''' unknown is -1, outside the 0-based known values.
    ''' </summary>
    Enum RelayPosition
        ''' <summary>
        ''' unknown is negative, so a RelayPosition must be range-checked before it is used as an
        ''' array index.
        ''' </summary>
        Fault
        Alarm
        unknown = -1
    End Enum
    ''' <summary>
    ''' _On=0 and Off=1, the reverse of ToggleStates (Off=0, _On=1). Converting between the two
    ''' enums by number would invert the state.
    ''' </summary>
    Enum RelayState
        _On
        Off
        unknown = -1
    End Enum
    ''' <summary>
    ''' FiveAndOneThird is 0, so an unset LatencyType reads as the longest latency. The other names
    ''' are the ones DALROTO's menus use for the same three settings.
    ''' </summary>
    Enum LatencyType
        ''' <summary>
        ''' FiveAndOneThird=0, TwoAndTwoThirds=1, OneAndOneThird=2, and every alias below shares one
        ''' of those values. Because several names share a value, ToString or GetName on a
        ''' LatencyType can return any of them, so compare values, not names.
        ''' </summary>
        FiveAndOneThird
        TwoAndTwoThirds
        OneAndOneThird
        Standard = FiveAndOneThird
        Low = TwoAndTwoThirds
        Lowest = OneAndOneThird
        StandardLatency = FiveAndOneThird
        LowLatency = TwoAndTwoThirds
        LowestLatency = OneAndOneThird
        ''' <summary>
        ''' minimum is value 0, the same setting as Standard. It is the smallest number, not the
        ''' lowest latency, which is Lowest (2).
        ''' </summary>
        minimum = FiveAndOneThird
    End Enum
    ''' <summary>
    ''' Analog=0 and Digital=1, so an unset AmpType reads as Analog.
    ''' </summary>
    Enum AmpType
        Analog
        Digital
    End Enum
    ''' <summary>
    ''' Pink=0, Sine=1, ThirdKind=2. StartTestTone takes one of these.
    ''' </summary>
    Enum TestToneType
        Pink
        Sine
        ThirdKind
    End Enum
    ''' <summary>
    ''' Normal/AutoLimit are soft limiting and Hard/ManualLimit hard limiting, as DALROTO names them.
    ''' </summary>
    Enum LimiterState
        ''' <summary>
        ''' The base values rise OK=0, SoftLimiting=1, HardLimiting=2. For example, the maximum over
        ''' the LF, MF and HF states is HardLimiting when any band holds HardLimiting. The aliases
        ''' below only rename 1 and 2.
        ''' </summary>
        OK
        SoftLimiting
        HardLimiting
        Normal = SoftLimiting
        AutoLimit = SoftLimiting
        Hard = HardLimiting
        ManualLimit = HardLimiting
    End Enum
    ''' <summary>
    ''' OK is 0, so an unset SpeakerState reads as OK.
    ''' </summary>
    Enum SpeakerState
        OK
        Overload
    End Enum
    ''' <summary>
    ''' Unknown is the state before the board has answered an alarm request.
    ''' </summary>
    Enum AlarmStatus
        ''' <summary>
        ''' The values are NotConnected=0, High=1, Low=2, Unknown=-1. An unset AlarmStatus is 0 and
        ''' reads as NotConnected, so Unknown has to be assigned explicitly to show that no answer
        ''' has arrived yet.
        ''' </summary>
        NotConnected
        High
        Low
        Unknown = -1
    End Enum
    ''' <summary>
    ''' The values run Idle=0 through Running=5. BootLoaderCurMode reports one of them.
    ''' </summary>
    Enum BootLoaderMode
        Idle
        Start
        FetchVersion
        EraseFlash
        WritingFlash
        Running
    End Enum
    ''' <summary>
    ''' The DSP inputs a receive bundle channel can be assigned to.
    ''' </summary>
    Enum BeamwareBuses
        ''' <summary>
        ''' Main=1 and Aux=2, so 0 is not a bus.
        ''' </summary>
        Main = 1
        Aux
    End Enum

#Region "Events"
    ''' <summary>
    ''' Listeners attach through WithEvents or AddHandler on an IAmp reference. A handler added with
    ''' AddHandler stays attached until RemoveHandler, which also keeps the listener reachable from
    ''' the amplifier object.
    ''' </summary>
    Event AmpOnline()
    Event AmpOffline()
    Event AmpDisposed()
    Event UpdateMyGrouping()
    Event SyncingValStart()
    ''' <summary>
    ''' In VB only the implementing class can raise its own events, which is why RaiseSyncStart and
    ''' RaiseSyncEnd exist for outside code. SyncOK tells the handler whether the sync succeeded.
    ''' </summary>
    Event SyncingValEnd(ByVal SyncOK As Boolean)
    Event SaveBegin()
    ''' <summary>
    ''' Progress has the same type SaveToDSP returns, and ShowError mirrors SaveToDSP's showError
    ''' parameter.
    ''' </summary>
    Event SaveComplete(ByVal Progress As FirmwareJobProgress, ByVal ShowError As Boolean)
    Event StartedUp()
    Event TempChanged(ByVal NewTemp As Integer)
    Event GotMicroCVersion()
    Event GotPassword()
    ''' <summary>
    ''' The event passes the amplifier itself, so one handler shared by many amps can tell which one
    ''' sent it.
    ''' </summary>
    Event GotGroups(ByVal Amp As IAmp)
    Event GotRelayData()
    ''' <summary>
    ''' MuteNum is a plain Integer, not a Channel. The Send methods below address mutes 1 to 3 plus
    ''' a mute-all.
    ''' </summary>
    Event MuteSwitch(ByVal MuteNum As Integer, ByVal IsOn As Boolean)
    Event MuteAllSwitch(ByVal IsOn As Boolean)
    Event MuteSent()
    Event PadSwitch(ByVal IsOn As Boolean)
    Event PowerSwitch(ByVal IsOn As Boolean)
    Event RotaryChanged()
    Event GainChanged()
    ''' <summary>
    ''' Status is an AlarmStatus, so a handler may receive Unknown (-1) as well as the three known
    ''' values.
    ''' </summary>
    Event AlarmLineStatus(ByVal Status As AlarmStatus)
    Event FaultOn()
    Event FaultOff()
    Event LFProtectOn()
    Event LFProtectOff()
    Event MFHFProtectOn()
    Event MFHFProtectOff()
    Event ADCOverload()
    Event ADCOverloadStop()
    ''' <summary>
    ''' Percent is an Integer and State is free text. Neither is limited to a range by this
    ''' contract.
    ''' </summary>
    Event ReportMicroProgress(ByVal Percent As Integer, ByVal State As String)
    Event ReportMicroFinished(ByVal Result As String)
    Event MeterDataReady()
    Event InputMeterDataReady()
    Event OutputMeterDataReady()
    Event FeedbackMeterDataReady()
    Event CompressorDataReady()
    Event LimiterDataReady()
    Event LEDDataReady()
    Event PresenceChanged(ByVal NewPresence As Boolean)
    Event DuckerStatusChanged(ByVal Active As Boolean)
    Event TestToneFinished()
    Event CheckBlownStatement(ByVal Statement As String)
    ''' <summary>
    ''' Each per-band condition has a separate set event and clear event (for example LFHardLimit
    ''' and LFLimitOK). A listener keeping per-band flags must handle both events, or a flag never
    ''' clears.
    ''' </summary>
    Event LFHardLimit()
    Event MFHardLimit()
    Event HFHardLimit()
    Event LFLimitOK()
    Event MFLimitOK()
    Event HFLimitOK()
    Event LFOverload()
    Event MFOverload()
    Event HFOverload()
    Event LFAmpFail()
    Event MFAmpFail()
    Event HFAmpFail()
    Event LFAmpOK()
    Event MFAmpOK()
    Event HFAmpOK()
    Event LFDriverBlown()
    Event MFDriverBlown()
    Event HFDriverBlown()
    Event LFDriverOK()
    Event MFDriverOK()
    Event HFDriverOK()
#End Region

#Region "Identity and state"
    ''' <summary>
    ''' The index parameter is optional with default 0, so MACAddress() and MACAddress(0) read the
    ''' same entry.
    ''' </summary>
    Property MACAddress(Optional ByVal index As Integer = 0) As String
    Property IPAddress() As String
    Property Alive() As Boolean
    Property Killed() As Boolean
    Property IPConflict() As Boolean
    Property CommController() As CommController
    Property Name() As String
    Property Location() As String
    Property FormLocation() As Point
    ''' <summary>
    ''' The owning group is an IGroup. CopyGroupToMe takes the same type.
    ''' </summary>
    Property Parent() As IGroup
    Property UnitModel() As String
    ReadOnly Property AmpModel() As String
    ReadOnly Property SpeakerModel() As String
    Property DSPversion() As String
    ReadOnly Property MicroCversion() As String
    Property HWversion() As String
    Property SerialNumber() As String
    Property Password() As String
    ''' <summary>
    ''' Channels is a plain Integer, not a ChannelCount, so nothing here limits it to 1 to 3.
    ''' </summary>
    Property Channels() As Integer
    Property ChannelNames() As String()
    Property SpeakerNames() As String()
    ''' <summary>
    ''' A ReadOnly property only stops callers from replacing the array. They can still change its
    ''' elements, which also applies to MutesOn and the other array properties.
    ''' </summary>
    ReadOnly Property NominalResistance() As Double()
    ReadOnly Property Kv() As Double()
    ReadOnly Property Ki() As Double()
    ''' <summary>
    ''' SampleRate is an integer rate. Assigning an SRate here would store its code, so Fourty_8K
    ''' would give 1.
    ''' </summary>
    Property SampleRate() As Integer
    Property Latency() As LatencyType
    ReadOnly Property BlockSize() As Integer
    Property TotalDelay() As Double
    ReadOnly Property MaxDelayPerChannel() As Integer
    ''' <summary>
    ''' UInt16 limits each delay-chip value to 0 through 65535. SendDelayChipVals,
    ''' SendFetchDelayChipVals and SendSaveDelayChipVals are the matching commands.
    ''' </summary>
    Property DelayChipLeftVal() As UInt16
    Property DelayChipRightVal() As UInt16
    ReadOnly Property Temperature() As Integer
    ReadOnly Property MutesOn() As Boolean()
    ReadOnly Property PowerOn() As Boolean
    Property InputPadOn() As Boolean
    Property LEDOn() As Boolean
    ReadOnly Property Groups() As String()
    ReadOnly Property CurAlarmStatus() As AlarmStatus
    ReadOnly Property FaultRelayOnStatus() As Boolean
    ReadOnly Property NIC() As Integer
    ReadOnly Property ErrorDisplay() As Integer
    ReadOnly Property DefaultFaultOn() As Boolean
    ReadOnly Property Presence() As Boolean
    ReadOnly Property Syncing() As Boolean
    ReadOnly Property SavingToDSP() As Boolean
    ReadOnly Property Dirty() As Boolean
    Property Updating() As Boolean
    Property Testing() As Boolean
    ReadOnly Property IgnoreRestarts() As Boolean
    ReadOnly Property BootLoaderCurMode() As BootLoaderMode
    Property MaxBlown() As Integer
    ReadOnly Property LFBlown() As Boolean
    ReadOnly Property MFBlown() As Boolean
    ReadOnly Property HFBlown() As Boolean
    ReadOnly Property LFLimiterState() As LimiterState
    ReadOnly Property MFLimiterState() As LimiterState
    ReadOnly Property HFLimiterState() As LimiterState
#End Region

#Region "DSP blocks"
    ''' <summary>
    ''' UserGain is typed Object while every other gain block is a CGain, so calls on it bind late
    ''' and type errors appear only at run time.
    ''' </summary>
    ReadOnly Property UserGain() As Object
    ReadOnly Property UserDelay() As CDelay
    ReadOnly Property UserCompressor() As CCompressor
    ReadOnly Property UserHighPass() As CPass
    ReadOnly Property UserLowPass() As CPass
    ReadOnly Property UserHighShelf() As CShelf
    ReadOnly Property UserLowShelf() As CShelf
    ''' <summary>
    ''' The equalizer properties return arrays of bands, while the excursion properties return a
    ''' single CEqualizer.
    ''' </summary>
    ReadOnly Property UserEqualizer() As CEqualizer()
    ReadOnly Property AllPassFilters() As CAllPass()
    ReadOnly Property MainInputSelect() As CRouter
    ReadOnly Property CNOutputSelect() As CRouter
    ReadOnly Property AudioTestSelect() As CRouter
    ReadOnly Property AllPassSelect() As CRouter
    ReadOnly Property BypassFilterSelect() As CRouter
    ReadOnly Property DelayLoopSelect() As CRouter
    ReadOnly Property InputMeters() As CMeters
    ReadOnly Property OutputMeters() As CMeters
    ReadOnly Property VoltMeters() As CMeters
    ReadOnly Property CurrentMeters() As CMeters
    ReadOnly Property SineTone() As CSineTone
    ReadOnly Property PinkTone() As CPinkTone
    ReadOnly Property Ducker() As CDucker
    ReadOnly Property NoiseGate() As CGate
    ReadOnly Property DuckerMixer() As CMixer
    ReadOnly Property AnalogOverrideMixer() As CMixer
    ReadOnly Property PresenceA1() As CPresence
    ReadOnly Property PresenceA2() As CPresence
    ReadOnly Property PresenceCN1() As CPresence
    ReadOnly Property PresenceCN2() As CPresence
    ''' <summary>
    ''' Receive and transmit bundles share the IBundles contract. BeamwareBuses lists where a
    ''' receive bundle channel can be routed.
    ''' </summary>
    ReadOnly Property RxBundles() As IBundles
    ReadOnly Property TxBundles() As IBundles
    ReadOnly Property PostBypassGain() As CGain
    ReadOnly Property LFGain() As CGain
    ReadOnly Property MFGain() As CGain
    ReadOnly Property HFGain() As CGain
    ReadOnly Property LFFeedbackGainV() As CGain
    ReadOnly Property MFFeedbackGainV() As CGain
    ReadOnly Property HFFeedbackGainV() As CGain
    ReadOnly Property LFPeak() As CCompressor
    ReadOnly Property MFPeak() As CCompressor
    ReadOnly Property HFPeak() As CCompressor
    ReadOnly Property LFThermal() As CCompressor
    ReadOnly Property MFThermal() As CCompressor
    ReadOnly Property HFThermal() As CCompressor
    ReadOnly Property LFExcursion() As CEqualizer
    ReadOnly Property MFExcursion() As CEqualizer
    ReadOnly Property HFExcursion() As CEqualizer
    ReadOnly Property LFEqualizer() As CEqualizer()
    ReadOnly Property MFEqualizer() As CEqualizer()
    ReadOnly Property HFEqualizer() As CEqualizer()
    ReadOnly Property LFHighPass() As CPass
    ReadOnly Property LFLowPass() As CPass
    ReadOnly Property MFHighPass() As CPass
    ReadOnly Property MFLowPass() As CPass
    ReadOnly Property HFHighPass() As CPass
    ReadOnly Property LFDelay() As CDelay
    ReadOnly Property MFDelay() As CDelay
    ReadOnly Property HFDelay() As CDelay
#End Region

#Region "DSP variables"
    ''' <summary>
    ''' Offsets and values travel as strings, and the ByRef value lets the callee write the result
    ''' into the caller's variable.
    ''' </summary>
    Function getVar(ByRef value As String, ByVal offset As String) As Boolean
    Function getVarRO(ByRef value As String, ByVal offset As String) As Boolean
    Function getVarReg(ByRef value As String, ByVal SNMPadd As String) As Boolean
    ''' <summary>
    ''' values is a jagged array, one inner Object array per entry. getVarBulkReg takes its
    ''' addresses as a ParamArray, so they can be listed inline.
    ''' </summary>
    Function getVarBulk(ByRef values As Object()(), ByVal offsets As String()) As Boolean
    Function getVarBulkReg(ByRef values As Object()(), ByVal ParamArray SNMPadds As String()) As Boolean
    Function setVar(ByVal offset As String, ByVal value As String) As Boolean
    ''' <summary>
    ''' Unlike the bulk getters, no separate offset array is passed here.
    ''' </summary>
    Function setVarBulk(ByVal values As Object()()) As Boolean
    Function setVarBulkReg(ByVal values As Object()()) As Boolean
    Sub setOffsets()
    Sub RegisterVariables()
#End Region

#Region "Jobs"
    Sub Online()
    Sub Offline()
    Sub ReadModel()
    Sub ParseUnitModel()
    Function FetchSysDescr() As String()
    Sub ReadName()
    Sub ReadLocation()
    Sub WriteName()
    Sub WriteLocation()
    ''' <summary>
    ''' An optional Object parameter and no return value match the WaitCallback shape, so AddressOf
    ''' pullAllValues or pushAllValues can be queued on the thread pool.
    ''' </summary>
    Sub pullAllValues(Optional ByVal state As Object = Nothing)
    Sub pushAllValues(Optional ByVal state As Object = Nothing)
    Sub StartPullThread()
    Sub StartPushThread()
    ''' <summary>
    ''' Writer and reader are passed ByRef, so an implementation may replace the caller's reference.
    ''' </summary>
    Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
    Function ReadProjectStats(ByRef infile As System.Xml.XmlReader) As Boolean
    ''' <summary>
    ''' Each method takes an XmlNode request and returns an XmlNode reply.
    ''' </summary>
    Function ProcessRemoteDataRequest(ByVal Request As System.Xml.XmlNode) As System.Xml.XmlNode
    Function ProcessRemoteSettingRequest(ByVal Request As System.Xml.XmlNode) As System.Xml.XmlNode
    Sub RaiseSyncStart()
    Sub RaiseSyncEnd()
    ''' <summary>
    ''' The monitoring calls come in Start/Stop pairs for meters, LEDs, compressor, limiters and
    ''' serial.
    ''' </summary>
    Sub StartMeters()
    Sub StopMeters()
    Sub StartLEDs()
    Sub StopLEDs()
    Sub StartCompressor()
    Sub StopCompressor()
    Sub StartLimiters()
    Sub StopLimiters()
    ''' <summary>
    ''' Interval is an Integer whose unit this contract does not fix.
    ''' </summary>
    Sub StartSerial(ByVal Interval As Integer)
    Sub StopSerial()
    Sub CheckSerial()
    Function ReadAllMeterData(ByVal state As Object) As Boolean
    Sub ReadAllPresence()
    Function TestLF() As Boolean
    Function TestMF() As Boolean
    Function TestHF() As Boolean
    Sub StartTestTone(ByVal TestTone As TestToneType)
    Sub StopTestTone()
    Sub FiveSecondPink()
    Sub FiveSecondLED()
    ''' <summary>
    ''' showError defaults to False. The returned FirmwareJobProgress is the same type SaveComplete
    ''' carries.
    ''' </summary>
    Function SaveToDSP(Optional ByVal showError As Boolean = False) As FirmwareJobProgress
    Function ForceCNFlashWrite() As Boolean
    Sub SetDirty()
    Sub CheckDirty(ByVal MaxTime As Integer)
    Function SetModeRate(ByVal TurnOffDSP As Boolean) As Boolean
    Sub ReadLatencySRate()
    Function AESEBU(Optional ByVal displayError As Boolean = False) As Boolean
    Sub CheckAESEBU()
    Function SwitchAESEBU(ByVal AESEBUOn As Boolean) As Boolean
    ''' <summary>
    ''' The source is passed ByRef, so a variable must be supplied, and the implementation could
    ''' reassign it.
    ''' </summary>
    Function CopyAmpToMe(ByRef srcAmp As IAmp) As Boolean
    Function CopyGroupToMe(ByRef srcGroup As IGroup) As Boolean
    Sub ListenToAmp(ByRef srcAmp As IAmp)
    Function DSPEquals(ByRef testAmp As IAmp) As Boolean
    Sub ToggleDucker(ByVal DuckerOn As Boolean)
    Sub SetDelays()
    Sub DownloadHexFile(ByVal filename As String, ByVal EraseData As Boolean)
    Function PullBinFile(ByVal NewBinFileName As String) As Boolean
    Sub ExportToGFB(ByVal filename As String)
    Sub ImportFromGFB(ByVal filename As String)
    ''' <summary>
    ''' ResetDSP returns an Integer result rather than a Boolean, unlike most jobs here.
    ''' </summary>
    Function ResetDSP() As Integer
    Sub EnforceDSPOn()
    Sub EnforcePersistenceOn()
    Sub EnforceSerialFormat()
    Sub EnforceSerialBaudRate(ByVal baudRate As Integer)
    Sub SetSerialMACs(ByVal ComputerMAC As String)
    Sub UpdateGrouping()
    ''' <summary>
    ''' Attributes are named by String, so a misspelt name is a run-time matter, not a compile
    ''' error.
    ''' </summary>
    Function EnableAttribute(ByVal AttributeToEnable As String) As Boolean
    Function DisableAttribute(ByVal AttributeToDisable As String) As Boolean
    Function EnableAllAttributes() As Boolean
    Function DisableAllAttributes() As Boolean
    Function isAttributeEnabled(ByVal AttributeToFind As String) As Boolean
#End Region

#Region "Microcontroller commands"
    ''' <summary>
    ''' SendSerialCommand takes a raw byte frame. The named methods below take no arguments, except
    ''' SendBootLoaderErase, and every one returns an Integer.
    ''' </summary>
    Function SendSerialCommand(ByVal command As Byte()) As Integer
    Function SendStateReq() As Integer
    Function SendModelNumReq() As Integer
    Function SendGroupsReq() As Integer
    Function SendGroups() As Integer
    Function SendDACvol() As Integer
    Function SendDACvolReq() As Integer
    Function SendDACvolSave() As Integer
    Function SendTogglePad() As Integer
    Function SendFetchAlarmStatus() As Integer
    Function SendFetchRelay() As Integer
    Function SendToggleRelay() As Integer
    Function SendFetchPassword() As Integer
    Function SendPassword() As Integer
    Function SendFetchSerialNumber() As Integer
    Function SendSerialNumber() As Integer
    Function SendMute1On() As Integer
    Function SendMute1Off() As Integer
    Function SendMute2On() As Integer
    Function SendMute2Off() As Integer
    Function SendMute3On() As Integer
    Function SendMute3Off() As Integer
    Function SendMuteAllOn() As Integer
    Function SendMuteAllOff() As Integer
    Function SendPowerOn() As Integer
    Function SendPowerOff() As Integer
    Function SendLEDOn() As Integer
    Function SendLEDOff() As Integer
    Function SendWink() As Integer
    Function SendLockButtons() As Integer
    Function SendUnlockButtons() As Integer
    Function SendSampleRate48k() As Integer
    Function SendSampleRate96k() As Integer
    Function SendInputModeAESEBU() As Integer
    Function SendInputModeAnalog() As Integer
    Function SendDelayChipVals() As Integer
    Function SendFetchDelayChipVals() As Integer
    Function SendSaveDelayChipVals() As Integer
    Function SendForceBootLoader() As Integer
    ''' <summary>
    ''' EraseData has the same name and type as DownloadHexFile's parameter.
    ''' </summary>
    Function SendBootLoaderErase(ByVal EraseData As Boolean) As Integer
    Function SendBootLoaderFetchVersion() As Integer
    Function SendBootLoaderJumpToCode() As Integer
    Function SendBootLoaderStop() As Integer
#End Region
End Interface

Imports BeamWare2.Objects

''' <summary>
''' An Iconyx column unit: the amplifier contract plus its columns, presets, seven-segment display,
''' test tones and hardware status.
''' </summary>
Public Interface IIconyx
    Inherits IAmp

    ''' <summary>
    ''' One preset slot read from a column: where it lives, its FIR metadata blocks (hardware data,
    ''' front-panel data) and its DSP data blocks.
    ''' </summary>
    Structure PresetData
        Public MemoryLocation As Integer
        ''' <summary>
        ''' PresetData is a Structure, so assigning it copies MemoryLocation but not the lists:
        ''' DSPData and FIRMetaData are List references, and a copy shares them, so adding a block
        ''' through one copy shows in the other.
        ''' </summary>
        Public DSPData As List(Of Byte())
        ''' <summary>
        ''' Each list entry is one block as a byte array; both lists are Nothing in a freshly
        ''' declared PresetData, since a Structure's fields start at their defaults.
        ''' </summary>
        Public FIRMetaData As List(Of Byte())
    End Structure

    ''' <summary>
    ''' Why a column restarted, from the reset bits of its hardware status. The second set of names
    ''' is the one DALROTO's messages use.
    ''' </summary>
    Enum ResetCause
        ''' <summary>
        ''' Without explicit values the first six names take 0 through 5 in order.
        ''' </summary>
        PowerOn
        MissingClock
        WatchDog
        SoftwareReset
        Comparator
        ConvertStartResetSource
        ''' <summary>
        ''' Each alias shares its value with an earlier name, so the two compare equal and ToString
        ''' on such a value may give either name; compare values, not text.
        ''' </summary>
        PowerReset = PowerOn
        WatchdogTimeout = WatchDog
        ComparatorReset = Comparator
        ConvertStartReset = ConvertStartResetSource
    End Enum

    ''' <summary>
    ''' ICDriverBlown identifies the column and the driver by integer numbers.
    ''' </summary>
    Event ICDriverBlown(ByVal col As Integer, ByVal driver As Integer)
    ''' <summary>
    ''' Unlike the other events here, ICOpenDriverDataReady passes its sender ByRef, so a handler
    ''' can replace the object the raiser holds.
    ''' </summary>
    Event ICOpenDriverDataReady(ByRef sender As Object)
    Event PresetsMetaDataReady()
    ''' <summary>
    ''' ResetOccurred carries a ResetCause value, so a handler testing either name of an aliased
    ''' pair matches it.
    ''' </summary>
    Event ResetOccurred(ByVal Cause As ResetCause)
    Event SevenSegNumChanged(ByVal sevenSegmentNum As Integer)
    Event ColumnCommOK(ByVal column As Integer)
    Event ColumnCommProblem(ByVal column As Integer)
    ''' <summary>
    ''' SteeringMismatch hands handlers the hardware and extra byte arrays that came from file.
    ''' </summary>
    Event SteeringMismatch(ByVal hwDataFromFile As Byte(), ByVal hwExtraFromFile As Byte())

    ReadOnly Property RHArray() As RHArray
    Property Drivers() As Integer
    Property Steering() As Boolean
    Property PresetLoaded() As Boolean
    ReadOnly Property AESOn() As Boolean
    ReadOnly Property AESLock() As Boolean
    ReadOnly Property AESSecondary() As Boolean
    ReadOnly Property PresenceAES1() As CPresence
    ReadOnly Property PresenceAES2() As CPresence
    ''' <summary>
    ''' Properties from here down return whole arrays; ReadOnly stops the property being reassigned
    ''' but not an element of the returned array being changed.
    ''' </summary>
    ReadOnly Property IsNewBoard() As Boolean()
    ReadOnly Property IsDAE3() As Boolean()
    ReadOnly Property MasterSlavePinHigh() As Boolean()
    ReadOnly Property DriverOpenStatus() As Boolean()
    ReadOnly Property CommError() As Boolean()
    ReadOnly Property CommErrMissedStatus() As Integer()
    ReadOnly Property Temperatures() As Integer()
    ''' <summary>
    ''' TemperaturesRaw is Short() while Temperatures is Integer(), so the two arrays differ in
    ''' type.
    ''' </summary>
    ReadOnly Property TemperaturesRaw() As Short()
    ReadOnly Property TrustOpenCoil() As Boolean
    ''' <summary>
    ''' TrustOpenCoil is overloaded: without an argument it is a single Boolean, with a column it is
    ''' asked per column.
    ''' </summary>
    ReadOnly Property TrustOpenCoil(ByVal col As Integer) As Boolean
    ReadOnly Property PlusFiveVoltBad() As Boolean()
    ReadOnly Property PlusTwelveVoltBad() As Boolean()
    ReadOnly Property PlusOnePointEightVoltBad() As Boolean()
    ReadOnly Property MinusTwelveVoltBad() As Boolean()
    ReadOnly Property PlusThreePointThreeVoltBad() As Boolean()
    ReadOnly Property nError() As Boolean()
    ''' <summary>
    ''' Overloads keeps any IAmp member of the same name but other parameters visible through
    ''' IIconyx instead of hiding it.
    ''' </summary>
    Overloads ReadOnly Property MicroCVersion(ByVal column As Integer) As String
    Overloads Property HWVersion(ByVal column As Integer) As String
    Overloads Property SerialNumber(ByVal column As Integer) As String
    ''' <summary>
    ''' LEDOn indexes its column as UInteger while SendLEDOn and SendLEDOff take a Byte, so a column
    ''' passed to both must stay within 0 to 255.
    ''' </summary>
    Overloads Property LEDOn(ByVal column As UInteger) As Boolean
    Property DIPOrder() As Byte()
    Property LastPresetLoaded() As Byte
    ReadOnly Property RotaryConnected() As Boolean
    ReadOnly Property PresetMetaDataCollected() As Boolean
    ReadOnly Property PresetsMetadata() As List(Of String())
    ReadOnly Property PresetsRawMetadata() As List(Of PresetData)
    ReadOnly Property CurrentSevenSegmentDigit() As Integer
    ReadOnly Property SevenSegDisplayDefaultOn() As Boolean
    ReadOnly Property SevenSegDisplayOn() As Boolean
    ReadOnly Property SevenSegDotsOn() As Boolean
    ReadOnly Property ButtonsLocked() As Boolean
    Property HardwareDataFromFile() As Byte()
    Property HardwareExtraDataFromFile() As Byte()
    Property HardwareFPDataFromFile() As Byte()
    ''' <summary>
    ''' DriversFromFile is UInteger while Drivers is Integer; a value above Integer.MaxValue
    ''' overflows when converted from one to the other.
    ''' </summary>
    Property DriversFromFile() As UInteger

    ''' <summary>
    ''' Each hardware-data function has two overloads, one with the column alone and one adding a
    ''' preset number; PresetDSPData also takes a block number.
    ''' </summary>
    Function HardwareData(ByVal columnNum As Byte) As Byte()
    Function HardwareData(ByVal columnNum As Byte, ByVal presetNum As Byte) As Byte()
    Function HardwareExtraData(ByVal columnNum As Byte) As Byte()
    Function HardwareExtraData(ByVal columnNum As Byte, ByVal presetNum As Byte) As Byte()
    Function HardwareFPData(ByVal columnNum As Byte) As Byte()
    Function HardwareFPData(ByVal columnNum As Byte, ByVal presetNum As Byte) As Byte()
    Function PresetDSPData(ByVal columnNum As Byte, ByVal presetNum As Byte, ByVal blockNum As Byte) As Byte()
    Function TotalColumns() As Integer
    Function DIPOrderOK() As Boolean
    Sub FindSlaves()
    ''' <summary>
    ''' Switches a column's control from the network to its RS-485 port, and back; with Save the
    ''' column keeps the choice after a restart.
    ''' </summary>
    Sub EnableRS485(ByVal column As Byte, ByVal save As Boolean)
    Sub DisableRS485(ByVal column As Byte, ByVal save As Boolean)
    Sub FetchMicroVersionAssemblyRev()
    Function FetchPowerSupplyVals(ByVal column As Byte) As Byte()
    Sub RefreshPresetsMetadata()
    ''' <summary>
    ''' When the argument is omitted, ReadFromDevice is False.
    ''' </summary>
    Sub RefreshPresetsRawMetaData(Optional ByVal ReadFromDevice As Boolean = False)
    Sub LoadPreset(ByVal preset As Byte)
    Sub ExportPresets(ByRef outfile As System.Xml.XmlWriter, ByVal presets() As PresetData)
    ''' <summary>
    ''' WriteData, WritePreset, WriteDSPPreset and CopyPreset take the sender and DoWorkEventArgs of
    ''' a BackgroundWorker's DoWork event, so they can be called from such a handler with its
    ''' arguments passed straight through; the three functions also return a String.
    ''' </summary>
    Function WriteData(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) As String
    Function WritePreset(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) As String
    Function WriteDSPPreset(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) As String
    Sub CopyPreset(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
    Sub EraseSavedData(ByVal column As Byte)
    ''' <summary>
    ''' EncodeBW1ExtraData returns a byte array and ApplyBW1ExtraData takes one.
    ''' </summary>
    Function EncodeBW1ExtraData() As Byte()
    Sub ApplyBW1ExtraData(ByVal data As Byte())
    ''' <summary>
    ''' The frequency is an Integer and the level a Double; StopICTestTone needs only the column.
    ''' </summary>
    Sub StartICTestTone(ByVal column As Byte, ByVal frequency As Integer, ByVal level As Double)
    Sub StopICTestTone(ByVal column As Byte)
    Sub EnableTestHighChannels(ByVal column As Byte)
    Sub EnableTestLowChannels(ByVal column As Byte)
    Sub EnableSevenSegmentDisplay()
    Sub DisableSevenSegmentDisplay()
    Sub EnableSevenSegmentDots()
    Sub DisableSevenSegmentDots()
    Sub SaveSevenSegDefault()
    Sub ChangeSevenSegmentDigit(ByVal digit As Byte)
    ''' <summary>
    ''' SendLEDOn and SendLEDOff return an Integer result, which the LEDOn property setter cannot.
    ''' </summary>
    Overloads Function SendLEDOn(ByVal column As Byte) As Integer
    Overloads Function SendLEDOff(ByVal column As Byte) As Integer
    ''' <summary>
    ''' DownloadHexFile takes a file path, a flag named EraseData and the target column as a Byte.
    ''' </summary>
    Overloads Sub DownloadHexFile(ByVal filename As String, ByVal EraseData As Boolean, ByVal column As Byte)
End Interface

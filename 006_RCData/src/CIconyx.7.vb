' Part of the amplifier class for a speaker column: builds its processing chain, holds per-column
' status, and exposes hardware data. The constructors call standardSetup, which creates every
' processing component and their default frequencies. When no MAC address is known yet, it also
' calls setOffsets to give each component its parameter offsets. With a MAC, the constructor wires
' up the communication object and reads name, location and model from the unit. Per-column arrays
' hold one entry per group of eight drivers, and the Drivers setter resizes them together so their
' lengths stay in step.
Option Explicit On

Imports GFBLib.UDP
Imports GFBLib.Beamware
Imports GFBLib.Beamware.MIB
Imports GFBLib.Beamware.MIB.COMM
Imports GFBLib.Network
Imports System.Text.RegularExpressions
Imports System.Threading
Imports BeamWare2.Communication
Imports BeamWare2.Objects

Partial Public Class CIconyx
    Inherits CAmp
    Implements IIconyx

    ''' <summary>
    ''' Raised with a column index and a driver index within that column.
    ''' </summary>
    Public Event ICDriverBlown(col As Integer, driver As Integer) Implements IIconyx.ICDriverBlown
    Public Event ICOpenDriverDataReady(ByRef sender As Object) Implements IIconyx.ICOpenDriverDataReady
    Public Event PresetsMetaDataReady() Implements IIconyx.PresetsMetaDataReady

    Public Event ResetOccurred(ByVal Cause As IIconyx.ResetCause) Implements IIconyx.ResetOccurred
    Public Event SevenSegNumChanged(ByVal sevenSegmentNum As Integer) Implements IIconyx.SevenSegNumChanged
    Public Event ColumnCommOK(ByVal column As Integer) Implements IIconyx.ColumnCommOK
    Public Event ColumnCommProblem(ByVal column As Integer) Implements IIconyx.ColumnCommProblem
    ''' <summary>
    ''' Carries the hardware data and extra data arrays that were loaded from file.
    ''' </summary>
    Public Event SteeringMismatch(ByVal hwDataFromFile As Byte(), ByVal hwExtraFromFile As Byte()) Implements IIconyx.SteeringMismatch

    Private _Array As RHArray

    Private _aesOn As Boolean = False
    Private _aesLock As Boolean = False
    Private _aesSecondary As Boolean = False
    ''' <summary>
    ''' These flag arrays hold four entries each, one per column position, and the Drivers setter
    ''' does not resize them.
    ''' </summary>
    Private _isNewBoard() As Boolean = {False, False, False, False}
    Private _isDAE3() As Boolean = {False, False, False, False}

    Public ReadOnly Property AESOn As Boolean Implements IIconyx.AESOn
        Get
            Return _aesOn
        End Get
    End Property
    Public ReadOnly Property AESLock As Boolean Implements IIconyx.AESLock
        Get
            Return _aesLock
        End Get
    End Property
    Public ReadOnly Property AESSecondary As Boolean Implements IIconyx.AESSecondary
        Get
            Return _aesSecondary
        End Get
    End Property
    Public ReadOnly Property IsNewBoard As Boolean() Implements IIconyx.IsNewBoard
        Get
            Return _isNewBoard
        End Get
    End Property
    Public ReadOnly Property IsDAE3 As Boolean() Implements IIconyx.IsDAE3
        Get
            Return _isDAE3
        End Get
    End Property
    ''' <summary>
    ''' Unlike the arrays above, this array is resized by the Drivers setter to one entry per
    ''' column.
    ''' </summary>
    Public ReadOnly Property MasterSlavePinHigh As Boolean() Implements IIconyx.MasterSlavePinHigh
        Get
            Return _masterSlavePinHigh
        End Get
    End Property

    Private _com As RHCommunicationCOM
    ''' <summary>
    ''' Eight drivers make one column; the per-column arrays below start at the size for that count
    ''' until Drivers is set.
    ''' </summary>
    Private _Drivers As Integer = 8
    Private _isSteering As Boolean = False

    Public Property Drivers As Integer Implements IIconyx.Drivers
        Get
            Return _Drivers
        End Get
        Set(value As Integer)
            _Drivers = value
            Array.Resize(_driverOpenStatus, _Drivers)
            Array.Resize(_temperatures, CInt(_Drivers / 8))
            Array.Resize(_temperaturesRaw, CInt(_Drivers / 8))
            Array.Resize(_supplyTemps, CInt(_Drivers / 8))
            Array.Resize(_LEDs, CInt(_Drivers / 8))
            Array.Resize(_missedStatus, CInt(_Drivers / 8))
            Array.Resize(_commError, CInt(_Drivers / 8))
            Array.Resize(_nError, CInt(_Drivers / 8))
            Array.Resize(_masterSlavePinHigh, CInt(_Drivers / 8))
            Array.Resize(_trustOpenCoil, CInt(_Drivers / 8))
            Array.Resize(_HWversion, CInt(_Drivers / 8))
            Array.Resize(_MicroCversion, CInt(_Drivers / 8))
            Array.Resize(_SerialNumber, CInt(_Drivers / 8))
        End Set
    End Property

    Public Property Steering() As Boolean Implements IIconyx.Steering
        Get
            Return _isSteering
        End Get
        Set(value As Boolean)
            _isSteering = value
        End Set
    End Property
    ''' <summary>
    ''' Declared with upper bound 8, so it holds nine entries until the Drivers setter resizes it to
    ''' exactly _Drivers.
    ''' </summary>
    Dim _driverOpenStatus(8) As Boolean
    ''' <summary>
    ''' A semaphore with one slot, initially free, so only one holder at a time; it is closed in
    ''' Dispose.
    ''' </summary>
    Dim Sema As Semaphore = New Semaphore(1, 1)

    Public ReadOnly Property DriverOpenStatus As Boolean() Implements IIconyx.DriverOpenStatus
        Get
            Return _driverOpenStatus
        End Get
    End Property

    Dim _lastPresetLoaded As Byte = 255
    Dim _presetMetaDataCollected As Boolean = False
    Dim _rotaryConnected As Boolean = False
    Dim _sevenSegDefaultOn As Boolean = True
    Dim _sevenSegDisplayNum As Integer = 0
    Dim _sevenSegDisplayOn As Boolean = True
    Dim _sevenSegDotsOn As Boolean = False
    ''' <summary>
    ''' Only the first column starts with its pin high.
    ''' </summary>
    Dim _masterSlavePinHigh() As Boolean = {True, False, False, False}
    ''' <summary>
    ''' Starts as the identity order {0, 1, 2, 3}; the setter replaces the whole array reference.
    ''' </summary>
    Dim _dipOrder() As Byte = {0, 1, 2, 3}

    ''' <summary>
    ''' An upper bound of 127 gives 128 bytes here and for the extra data; the front-panel buffer
    ''' below holds 256.
    ''' </summary>
    Dim _hwDataFromFile(127) As Byte
    Dim _hwExtraFromFile(127) As Byte
    Dim _hwFPFromFile(255) As Byte
    Dim _driversFromFile As UInteger
    Dim _presetsMetadata As List(Of String()) = New List(Of String())()
    Dim _presetsRawMetadata As List(Of IIconyx.PresetData) = New List(Of IIconyx.PresetData)

    Dim _fiveVoltBad() As Boolean = {False, False, False, False}
    Dim _plusTwelveVoltBad() As Boolean = {False, False, False, False}
    Dim _plusOneEightVoltBad() As Boolean = {False, False, False, False}
    Dim _minusTwelveBad As Boolean() = {False, False, False, False}
    Dim _plusThreePointThreeBad() As Boolean = {False, False, False, False}

    Private _nError() As Boolean = {False, False, False, False}
    Private _temperatures(1) As Integer
    Private _temperaturesRaw(1) As Short
    Private _supplyTemps(1) As Integer
    Private _LEDs(1) As Boolean
    Private _missedStatus(1) As Integer
    Private _commError(1) As Boolean

    ''' <summary>
    ''' Starts with one entry; the Drivers setter grows it along with the other column arrays.
    ''' </summary>
    Private _trustOpenCoil() As Boolean = {False}

    Private _HWversion() As String = {""}
    Private _MicroCversion() As String = {""}
    Private _SerialNumber() As String = {""}

    Private _careOpenCoilHigh As Boolean = True
    Private _careOpenCoilLow As Boolean = True
    ''' <summary>
    ''' An Integer used as a condition in the setters below: any nonzero value, including this -1,
    ''' lets them store.
    ''' </summary>
    Private _testing As Integer = -1

    Public Sub New()
        ' An AutoResetEvent created signalled, so the first wait on it passes at once.
        AutoResetEvent = New Threading.AutoResetEvent(True)
        PresetLoaded = False
        ' With an empty MAC, standardSetup also calls setOffsets at its end.
        MACAddress(0) = ""
        _MaxDelayForChipChannel = 170
        standardSetup()
    End Sub
    ''' <summary>
    ''' MAC and controller are set before standardSetup, so MACAddress(0) is not empty and
    ''' setOffsets is skipped there. The Read calls run last, after _com carries the MAC and the
    ''' device is registered with IconyxComm.
    ''' </summary>
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        AutoResetEvent = New Threading.AutoResetEvent(True)
        PresetLoaded = False
        _CommController = NewCommController
        _com = New RHCommunicationCOM(_CommController.IconyxComm)
        _com.icMAC = NewMAC
        _CommController.IconyxComm.AddDevice(NewMAC)
        MACAddress(0) = NewMAC
        _MaxDelayForChipChannel = 170
        amIAlive = True
        wasIKilled = False
        standardSetup()
        ReadName()
        ReadLocation()
        ReadModel()
    End Sub
    ''' <summary>
    ''' The base is disposed first. Any exception from Release is swallowed, so Sema.Close still
    ''' runs.
    ''' </summary>
    Protected Overrides Sub Dispose()
        MyBase.Dispose()
        Try
            Release()
        Catch ex As Exception

        End Try
        Sema.Close()
    End Sub
    ''' <summary>
    ''' Builds every processing component with defaults, in signal-chain order. The Add calls on
    ''' _EnabledTable put one entry per block name, with EQ1 to EQ8 counted from one although
    ''' _UserEqualizer is indexed 0 to 7.
    ''' </summary>
    Protected Overridable Sub standardSetup()
        _Array = New RHArray(New RHProject)
        _Name = "RH Speaker"
        _Location = ""
        _UnitModel = "Unknown"
        _AmpModel = "ICR"
        _SpeakerModel = "Unknown"
        _EnabledTable.Add("Input", True)
        _EnabledTable.Add("Ducker", True)
        _EnabledTable.Add("Compressor", True)
        For i As Integer = 1 To 8
            _EnabledTable.Add("EQ" & i.ToString(), True)
        Next
        _EnabledTable.Add("HighPass", True)
        _EnabledTable.Add("LowPass", True)
        _EnabledTable.Add("HighShelf", True)
        _EnabledTable.Add("LowShelf", True)

        _BlockSize = 16
        ' Two receive bundles and two transmit bundles are created, each constructed with (Me, 2,
        ' 2).
        _RxBundles = New CRxBundles(Me, 2, 2)
        _TxBundles = New CTxBundles(Me, 2, 2)
        _PresenceCN1 = New CPresence(Me)
        _PresenceCN2 = New CPresence(Me)
        _PresenceA1 = New CPresence(Me)
        _PresenceA2 = New CPresence(Me)
        _PresenceAES1 = New CPresence(Me)
        _PresenceAES2 = New CPresence(Me)
        _MainInputSelect = New CRouter(6, 2, Me)
        _CNOutputSelect = New CRouter(4, 2, Me)
        _CNOutput1Gain = New CGain(Me)
        _CNOutput2Gain = New CGain(Me)

        _AudioTestSelect = New CRouter(3, 1, Me)
        ' Sets entry 1 of the audio test router to 1 by default.
        _AudioTestSelect(1) = 1
        _InputMeters = New CMeters(2, Me)
        _OutputMeters = New CMeters(1, Me)
        _SineTone = New CSineTone(Me)
        _PinkTone = New CPinkTone(Me)

        _Ducker = New CDucker(Me)
        _NoiseGate = New CGate(Me)
        _UserHighPass = New CPass(Me, True, 24)
        _UserHighPass.Frequency = 100
        _UserHighPass.Type = "Bessel"
        _UserLowPass = New CPass(Me, False, 24)
        _UserLowPass.Frequency = 8000
        _UserLowPass.Type = "Bessel"
        _UserCompressor = New CCompressor(Me)
        _UserGain = New CGainIC(Me)
        _UserGain.UserLevel = True
        ' The user delay is built with 18 and the low-frequency delay with 2, passed as Decimal.
        _UserDelay = New CDelay(18D, Me)
        _UserHighShelf = New CShelf(Me, True)
        _UserHighShelf.Frequency = 8000
        _UserLowShelf = New CShelf(Me, False)
        _UserLowShelf.Frequency = 100
        For i As Integer = 0 To 7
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

        For i As Integer = 0 To 4
            _AllPassFilters(i) = New CAllPass(Me)
        Next
        _AllPassSelect = New CRouter(6, 1, Me)
        _BypassFilterSelect = New CRouter(2, 1, Me)
        _PostBypassGain = New CGain(Me)
        _DelayLoopSelect = New CRouter(3, 1, Me)

        _LFHighPass = New CPass(Me, True, 24)
        _LFLowPass = New CPass(Me, False, 24)
        For i As Integer = 0 To 3
            _LFEqualizer(i) = New CEqualizer(Me)
        Next
        _LFGain = New CGain(Me)
        _LFDelay = New CDelay(2D, Me)

        _AnalogOverrideMixer = New CMixer(2, 1, Me)
        _DuckerMixer = New CMixer(2, 1, Me)
        _VoltMeters = New CMeters(2, Me)
        _CurrentMeters = New CMeters(2, Me)
        _LFPeak = New CCompressor(Me)
        _LFThermal = New CCompressor(Me)
        _LFExcursion = New CEqualizer(Me)
        _Temp = 0
        _FormLocated = False

        ' Offsets are assigned here only when no MAC is set; the MAC constructor skips this call.
        If MACAddress(0) = "" Then setOffsets()
    End Sub
    ''' <summary>
    ''' Assigns the parameter offset of every component built in standardSetup. The two prefixes
    ''' differ only in one element (2 for _Prefix, 4 for _PrefixRO).
    ''' </summary>
    Public Overrides Sub setOffsets()
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.52.11.44.22.38.2.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.52.11.44.22.38.2.4.1.2."

        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "17"
        _PresenceA2.OffsetPresence = "5"

        ' Regex.Split on a single space turns "44 45" into {"44", "45"}, giving one offset per
        ' router output or meter channel.
        _MainInputSelect.OffsetOuts = Regex.Split("44 45", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("96 97", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("74", " ")
        _InputMeters.OffsetsRMS = Regex.Split("26 30", " ")
        _InputMeters.OffsetsPeak = Regex.Split("27 31", " ")
        _OutputMeters.OffsetsRMS = Regex.Split("82", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("83", " ")

        _SineTone.OffsetFrequency = "6"
        _SineTone.OffsetGain = "7"
        _PinkTone.OffsetGain = "4"

        _Ducker.OffsetActive = "13"
        _Ducker.OffsetAttack = "78"
        _Ducker.OffsetBypass = "80"
        _Ducker.OffsetHold = "49"
        _Ducker.OffsetRelease = "79"
        _Ducker.OffsetThresh = "48"

        _NoiseGate.OffsetBypass = "59"
        _NoiseGate.OffsetDepth = "58"
        _NoiseGate.OffsetHold = "57"
        _NoiseGate.OffsetOpen = "16"
        _NoiseGate.OffsetThreshold = "56"
        _UserHighPass.SetOffsets("115")
        _UserLowPass.SetOffsets("127")
        _UserCompressor.SetOffsets("138", "47")
        _UserGain.OffsetGain = "145"
        _UserDelay.OffsetDelay = "149"
        _UserHighShelf.OffsetFrequency = "156"
        _UserHighShelf.OffsetGain = "157"
        _UserLowShelf.OffsetFrequency = "152"
        _UserLowShelf.OffsetGain = "153"
        ' Each user EQ band takes a block of six offsets: bandwidth, then frequency at +1, then
        ' gain at +2. Band 0 gets 160/161/162, band 1 gets 166/167/168, and band 7 gets
        ' 202/203/204.
        Dim offset As Integer = 160
        For i As Integer = 0 To 7
            _UserEqualizer(i).OffsetBandwidth = offset
            offset += 1
            _UserEqualizer(i).OffsetFrequency = offset
            offset += 1
            _UserEqualizer(i).OffsetGain = offset
            offset += 4
        Next

        _CNOutput1Gain.OffsetGain = "100"
        _CNOutput2Gain.OffsetGain = "101"

        _BypassFilterSelect.OffsetOuts = Regex.Split("208", " ")
        _PostBypassGain.OffsetGain = "210"
        _DelayLoopSelect.OffsetOuts = Regex.Split("235", " ")
        ' Each all-pass filter takes four offsets, A and then B at A+1: filter 0 gets 213/214,
        ' filter 1 gets 217/218, and filter 4 gets 229/230.
        offset = 213
        For i As Integer = 0 To 4
            _AllPassFilters(i).OffsetA = offset
            offset += 1
            _AllPassFilters(i).OffsetB = offset
            offset += 3
        Next
        _AllPassSelect.OffsetOuts = Regex.Split("233", " ")

        _LFHighPass.SetOffsets("239")
        _LFLowPass.SetOffsets("251")
        ' Same six-offset pattern as the user EQ: band 0 gets 261/262/263 and band 3 gets
        ' 279/280/281.
        offset = 261
        For i As Integer = 0 To 3
            _LFEqualizer(i).OffsetBandwidth = offset
            offset += 1
            _LFEqualizer(i).OffsetFrequency = offset
            offset += 1
            _LFEqualizer(i).OffsetGain = offset
            offset += 4
        Next
        _LFGain.OffsetGain = "286"
        _LFDelay.OffsetDelay = "289"

        _AnalogOverrideMixer.OffsetIns = Regex.Split("71 72", " ")
        _DuckerMixer.OffsetIns = Regex.Split("89 90", " ")
        ' Both voltage and current meters get offset "0" on both channels.
        _VoltMeters.OffsetsRMS = Regex.Split("0 0", " ")
        _VoltMeters.OffsetsPeak = Regex.Split("0 0", " ")
        _CurrentMeters.OffsetsRMS = Regex.Split("0 0", " ")
        _CurrentMeters.OffsetsPeak = Regex.Split("0 0", " ")
        _LFPeak.SetOffsets("307", "80")
        _LFThermal.SetOffsets("299", "77")
        _LFExcursion.OffsetBandwidth = "292"
        _LFExcursion.OffsetFrequency = "293"
        _LFExcursion.OffsetGain = "294"
    End Sub

#Region "Properties"
    Public Overrides Property CommController As CommController
        Get
            Return _CommController
        End Get
        Set(value As CommController)
            _CommController = value
            _com = New RHCommunicationCOM(_CommController.IconyxComm)
            _com.icMAC = MACAddress(0)
        End Set
    End Property
    Public ReadOnly Property CurrentSevenSegmentDigit() As Integer Implements IIconyx.CurrentSevenSegmentDigit
        Get
            Return _sevenSegDisplayNum
        End Get
    End Property
    Public Property DIPOrder() As Byte() Implements IIconyx.DIPOrder
        Get
            Return _dipOrder
        End Get
        Set(value() As Byte)
            _dipOrder = value
        End Set
    End Property
    Public ReadOnly Property CommError() As Boolean() Implements IIconyx.CommError
        Get
            Return _commError
        End Get
    End Property
    Public ReadOnly Property CommErrMissedStatus() As Integer() Implements IIconyx.CommErrMissedStatus
        Get
            Return _missedStatus
        End Get
    End Property
    Public Property LastPresetLoaded() As Byte Implements IIconyx.LastPresetLoaded
        Get
            Return _lastPresetLoaded
        End Get
        Set(value As Byte)
            _lastPresetLoaded = value
        End Set
    End Property
    Public ReadOnly Property RotaryConnected() As Boolean Implements IIconyx.RotaryConnected
        Get
            Return _rotaryConnected
        End Get
    End Property
    Public ReadOnly Property PresetMetaDataCollected() As Boolean Implements IIconyx.PresetMetaDataCollected
        Get
            Return _presetMetaDataCollected
        End Get
    End Property
    Public ReadOnly Property Temperatures() As Integer() Implements IIconyx.Temperatures
        Get
            Return _temperatures
        End Get
    End Property
    Public ReadOnly Property TemperaturesRaw() As Short() Implements IIconyx.TemperaturesRaw
        Get
            Return _temperaturesRaw
        End Get
    End Property
    ''' <summary>
    ''' A new board in column 0 always counts as trusted; otherwise the answer comes from the column
    ''' overload for column 0.
    ''' </summary>
    Public ReadOnly Property TrustOpenCoil() As Boolean Implements IIconyx.TrustOpenCoil
        Get
            If IsNewBoard(0) Then
                Return True
            End If
            Return Me.TrustOpenCoil(0)
        End Get
    End Property
    ''' <summary>
    ''' Returns False for a column outside _trustOpenCoil, True for a column whose IsNewBoard entry
    ''' is set, and the stored flag otherwise.
    ''' </summary>
    Public ReadOnly Property TrustOpenCoil(col As Integer) As Boolean Implements IIconyx.TrustOpenCoil
        Get
            If ((col >= 0) And (col <= (_trustOpenCoil.Length - 1))) Then
                If IsNewBoard(col) Then Return True
                Return _trustOpenCoil(col)
            End If
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property MicroCversion As String
        Get
            Return _MicroCversion(0)
        End Get
    End Property
    ''' <summary>
    ''' Has no bounds check, so a column past the array end throws IndexOutOfRangeException; the
    ''' HWVersion and SerialNumber column overloads below behave the same way.
    ''' </summary>
    Public Overloads ReadOnly Property MicroCVersion(column As Integer) As String Implements IIconyx.MicroCVersion
        Get
            Return _MicroCversion(column)
        End Get
    End Property
    ''' <summary>
    ''' The setters here and below store only while _testing is nonzero.
    ''' </summary>
    Public Overrides Property HWversion As String
        Get
            Return _HWversion(0)
        End Get
        Set(value As String)
            If _testing Then _HWversion(0) = value
        End Set
    End Property
    Public Overloads Property HWVersion(column As Integer) As String Implements IIconyx.HWVersion
        Get
            Return _HWversion(column)
        End Get
        Set(value As String)
            If _testing Then _HWversion(column) = value
        End Set
    End Property
    Public Overrides Property SerialNumber As String
        Get
            Return _SerialNumber(0)
        End Get
        Set(value As String)
            If _testing Then _SerialNumber(0) = value
        End Set
    End Property
    Public Overloads Property SerialNumber(column As Integer) As String Implements IIconyx.SerialNumber
        Get
            Return _SerialNumber(column)
        End Get
        Set(value As String)
            If _testing Then _SerialNumber(column) = value
        End Set
    End Property
    ''' <summary>
    ''' Get returns the AND of all column LEDs, so {True, False} gives False; with an empty array it
    ''' stays True. Set writes the same value to every column.
    ''' </summary>
    Public Overrides Property LEDOn As Boolean
        Get
            LEDOn = True
            For iChannel As Integer = 0 To _LEDs.Length - 1
                LEDOn = LEDOn And _LEDs(iChannel)
            Next
        End Get
        Set(value As Boolean)
            For i As Integer = 0 To _LEDs.Length - 1
                _LEDs(i) = value
            Next
        End Set
    End Property
    ''' <summary>
    ''' The column is unsigned, so only the upper bound needs checking: an out-of-range column reads
    ''' False and a write to it is ignored.
    ''' </summary>
    Public Overloads Property LEDOn(ByVal column As UInteger) As Boolean Implements IIconyx.LEDOn
        Get
            Return (column < _LEDs.Length) AndAlso _LEDs(column)
        End Get
        Set(value As Boolean)
            If (column < _LEDs.Length) Then _LEDs(column) = value
        End Set
    End Property
    Public ReadOnly Property SevenSegDisplayDefaultOn() As Boolean Implements IIconyx.SevenSegDisplayDefaultOn
        Get
            Return _sevenSegDefaultOn
        End Get
    End Property
    Public ReadOnly Property SevenSegDisplayOn() As Boolean Implements IIconyx.SevenSegDisplayOn
        Get
            Return _sevenSegDisplayOn
        End Get
    End Property
    Public ReadOnly Property SevenSegDotsOn() As Boolean Implements IIconyx.SevenSegDotsOn
        Get
            Return _sevenSegDotsOn
        End Get
    End Property
    Public ReadOnly Property ButtonsLocked() As Boolean Implements IIconyx.ButtonsLocked
        Get
            Return _buttonLock
        End Get
    End Property
    ''' <summary>
    ''' These setters swap in the caller's array reference, so the stored length can differ from the
    ''' initial 128 or 256 bytes.
    ''' </summary>
    Public Property HardwareDataFromFile() As Byte() Implements IIconyx.HardwareDataFromFile
        Get
            Return _hwDataFromFile
        End Get
        Set(ByVal value As Byte())
            _hwDataFromFile = value
        End Set
    End Property
    Public Property HardwareExtraDataFromFile() As Byte() Implements IIconyx.HardwareExtraDataFromFile
        Get
            Return _hwExtraFromFile
        End Get
        Set(ByVal value As Byte())
            _hwExtraFromFile = value
        End Set
    End Property
    Public Property HardwareFPDataFromFile() As Byte() Implements IIconyx.HardwareFPDataFromFile
        Get
            Return _hwFPFromFile
        End Get
        Set(ByVal value As Byte())
            _hwFPFromFile = value
        End Set
    End Property
    Public Property DriversFromFile() As UInteger Implements IIconyx.DriversFromFile
        Get
            Return _driversFromFile
        End Get
        Set(value As UInteger)
            _driversFromFile = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Each voltage flag array has four fixed entries, one per column position.
    ''' </summary>
    Public ReadOnly Property PlusFiveVoltBad() As Boolean() Implements IIconyx.PlusFiveVoltBad
        Get
            Return _fiveVoltBad
        End Get
    End Property
    Public ReadOnly Property PlusTwelveVoltBad() As Boolean() Implements IIconyx.PlusTwelveVoltBad
        Get
            Return _plusTwelveVoltBad
        End Get
    End Property
    Public ReadOnly Property PlusOnePointEightVoltBad() As Boolean() Implements IIconyx.PlusOnePointEightVoltBad
        Get
            Return _plusOneEightVoltBad
        End Get
    End Property
    Public ReadOnly Property MinusTwelveVoltBad() As Boolean() Implements IIconyx.MinusTwelveVoltBad
        Get
            Return _minusTwelveBad
        End Get
    End Property
    Public ReadOnly Property PlusThreePointThreeVoltBad() As Boolean() Implements IIconyx.PlusThreePointThreeVoltBad
        Get
            Return _plusThreePointThreeBad
        End Get
    End Property
    Public ReadOnly Property nError As Boolean() Implements IIconyx.nError
        Get
            Return _nError
        End Get
    End Property
    ''' <summary>
    ''' Declared without a type, so it returns Object. True when the first output meter's RMS value
    ''' is above -30.
    ''' </summary>
    Private ReadOnly Property SomethingPresent
        Get
            Return OutputMeters.RMSValues(0) > -30
        End Get
    End Property
End Class

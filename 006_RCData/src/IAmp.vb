Imports ExternalComms
Imports RCData.IBundles
Imports System.Net

''' <summary>
''' Amplifier board contract; it also carries the comm status and disposal rules it inherits.
''' </summary>
Public Interface IAmp
    Inherits ICommStatus
    Inherits IDisposable
    ''' <summary>
    ''' Numbering starts at 1 (A1=1 through B2=4), so 0 is not a channel.
    ''' </summary>
    Enum Channel
        A1 = 1
        A2
        B1
        B2
    End Enum
    Enum ChannelCount
        One = 1
        Two
        Three
    End Enum
    Enum LimiterType
        Protector
        _Max
    End Enum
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
        Fourty_8K = 1
        Ninty_6K
    End Enum
    Enum ToggleStates
        Off
        _On
        Toggle
    End Enum
    Enum DMMode
        Leftjust
        i2s
    End Enum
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
        Fault
        Alarm
        unknown = -1
    End Enum
    Enum RelayState
        _On
        Off
        unknown = -1
    End Enum
    ''' <summary>
    ''' FiveAndOneThird is 0, so an unset LatencyType reads as the longest latency.
    ''' </summary>
    Enum LatencyType
        FiveAndOneThird
        TwoAndTwoThirds
        OneAndOneThird
    End Enum
    Enum AmpType
        Analog
        Digital
    End Enum
    ReadOnly Property PASSwareVersion() As String
    ReadOnly Property Bundles() As IBundles
    Function GetAmpType() As AmpType
    ReadOnly Property DSPHasErased() As Boolean
    Property SerialString() As String
    ReadOnly Property ADCMax() As Double
    ReadOnly Property ADMin() As Double
    Property IPAddress() As IPAddress
    ReadOnly Property IPAddressFromSwitch() As IPAddress
    ReadOnly Property Ackd() As Boolean
    Property Address() As UInt16
    Property RCNetAddress() As UInt16
    Property BundleAddress() As UInt16
    Property ACNAddress() As UInt16
    ReadOnly Property DescString() As String
    ReadOnly Property GetModuleID() As Integer
    ReadOnly Property GetBundleID() As Integer
    ReadOnly Property Gain(ByVal channel As String) As Double
    ReadOnly Property VRef(ByVal channel As String) As Double
    Sub GetAvailableSampleRates()
    Property Hardware_IDs() As String
    Function FetchAudioStatus() As Boolean
    Sub ReactivateHooks()
End Interface

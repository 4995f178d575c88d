Imports ExternalComms
Imports GFBLib.IValueRange
Public Interface IBundles
    Inherits ICommStatus
    Inherits IDisposable
    ''' <summary>
    ''' SixteenBit starts at 1, so 0 is not a valid resolution; CNChannelsPerBundle gives -1 or 8
    ''' for it depending on the path.
    ''' </summary>
    Enum BitResolution
        SixteenBit = 1
        TwentyBit
        TwentyFourBit
    End Enum
    ''' <summary>
    ''' Starts at 0; A and B follow the four single channels.
    ''' </summary>
    Enum [Protected]
        A1
        A2
        B1
        B2
        A
        B
    End Enum
    ReadOnly Property VolRange() As IVolRange
    ReadOnly Property Amps() As List(Of IAmp)
    ReadOnly Property Address() As Integer
    ReadOnly Property ACNAddress() As Integer
    ReadOnly Property RCNetAddress() As Integer
    Property DescString() As String
    ReadOnly Property Fault() As Boolean
    Function FetchFaultStatus() As Boolean
    Function SelectedChannelPad(ByVal ChanList As Integer) As Integer
End Interface

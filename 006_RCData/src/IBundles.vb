Imports ExternalComms
''' <summary>
''' One amp's CobraNet bundle and channel table, for the receive or the transmit side.
''' </summary>
Public Interface IBundles
    ''' <summary>
    ''' SixteenBit starts at 1, so 0 is not a valid resolution; CNChannelsPerBundle gives -1 or 8
    ''' for it depending on the path. The other names are the ones DALROTO's panels use.
    ''' </summary>
    Enum BitResolution
        SixteenBit = 1
        TwentyBit
        TwentyFourBit
        Sxty = SixteenBit
        Twty = TwentyBit
        TwtyFour = TwentyFourBit
        Bits16 = SixteenBit
        Bits20 = TwentyBit
        Bits24 = TwentyFourBit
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
    ''' <summary>
    ''' One channel's state as the device reports it: its sub-format text and the colour that shows it.
    ''' </summary>
    Structure ChannelStatus
        Public SubFormatString As String
        Public StatusColor As Color
    End Structure
    ''' <summary>
    ''' A transceiver channel routed to one of the amp's I/O units.
    ''' </summary>
    Structure Assignment
        Public Transceiver As Integer
        Public Channel As Integer
    End Structure
    Property BundleNum(ByVal TransceiverNum As Integer) As Integer
    ReadOnly Property Transceivers() As Integer
    ReadOnly Property Status(ByVal TxRxNum As Integer, ByVal ChannelNum As Integer) As ChannelStatus
    Property Parent() As IAmp
    Property ChannelAssignment(ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer) As Integer
    ReadOnly Property IOAssignments() As List(Of Assignment)()
    Sub GetAllBundles()
    Function GetBundle(ByVal TransceiverNum As Integer) As Integer
    Function SetBundle(ByVal TransceiverNum As Integer, ByVal NewBundle As Integer) As Boolean
    Sub SetAllBundles()
    Function GetChannelAssignments(ByVal TransceiverNum As Integer) As Boolean
    Function SetChannelAssignments(ByVal TransceiverNum As Integer) As Boolean
    Function SetChannelAssignments() As Boolean
    Function SetChannelAssignment(ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer) As Boolean
    Function GetResolution(ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer) As BitResolution
    Function SetResolution(ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer, ByVal Resolution As BitResolution) As Boolean
    Sub ClearIOAssignment(ByVal Transceiver As Integer, ByVal Channel As Integer)
    Function GetIOAssignment(ByVal IONum As Integer) As Boolean
    Function SetIOAssignment(ByVal IONum As Integer, ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer) As Boolean
    Sub PushIOAssignments()
    Function GetChannelStatus(ByVal statVal As Integer) As ChannelStatus
    Sub UpdateAllStatus()
    Sub UpdateStatus(ByVal TransceiverNum As Integer)
    Sub ReadAllValues()
    Sub WriteAllValues()
    Sub Read_Stats(ByRef infile As System.Xml.XmlReader)
    Sub Write_Stats(ByRef outfile As System.Xml.XmlWriter)
End Interface

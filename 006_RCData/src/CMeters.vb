''' <summary>
''' A bank of level meters of the DSP, one RMS and one peak reading per channel in the read-only
''' block. A reading is linear (2^31 is full scale) and is kept in dB, -100 for silence. Three
''' writable variables set the meters' ballistics.
''' </summary>
Public Class CMeters
    Private Const FullScale As Double = 2147483648.0
    Private Const Floor As Double = -100

    Private _Parent As IAmp
    Private _Channels As Integer
    Private _RMSValues() As Double
    Private _PeakValues() As Double
    Private _OffsetsRMS() As String
    Private _OffsetsPeak() As String
    Private _OffsetRMSResponse As String, _OffsetPeakDecayTime As String, _OffsetHoldTime As String

    ''' <summary>
    ''' The ballistics EnforceMeterBallistics sets, in ms.
    ''' </summary>
    Public Const RMSResponseMs As Double = 300
    Public Const PeakDecayMs As Double = 1500
    Public Const HoldMs As Double = 1000

    Sub New(ByVal Channels As Integer, ByRef ParentAmp As IAmp)
        _Channels = Channels
        _Parent = ParentAmp
        ReDim _RMSValues(Channels - 1)
        ReDim _PeakValues(Channels - 1)
        For i As Integer = 0 To Channels - 1
            _RMSValues(i) = Floor
            _PeakValues(i) = Floor
        Next
    End Sub

    Public ReadOnly Property Channels() As Integer
        Get
            Return _Channels
        End Get
    End Property
    Public ReadOnly Property RMSValues() As Double()
        Get
            Return _RMSValues
        End Get
    End Property
    Public ReadOnly Property PeakValues() As Double()
        Get
            Return _PeakValues
        End Get
    End Property
    Public Property OffsetsRMS() As String()
        Get
            Return _OffsetsRMS
        End Get
        Set(ByVal value As String())
            _OffsetsRMS = value
        End Set
    End Property
    Public Property OffsetsPeak() As String()
        Get
            Return _OffsetsPeak
        End Get
        Set(ByVal value As String())
            _OffsetsPeak = value
        End Set
    End Property
    Public Property OffsetRMSResponse() As String
        Get
            Return _OffsetRMSResponse
        End Get
        Set(ByVal value As String)
            _OffsetRMSResponse = value
        End Set
    End Property
    Public Property OffsetPeakDecayTime() As String
        Get
            Return _OffsetPeakDecayTime
        End Get
        Set(ByVal value As String)
            _OffsetPeakDecayTime = value
        End Set
    End Property
    Public Property OffsetHoldTime() As String
        Get
            Return _OffsetHoldTime
        End Get
        Set(ByVal value As String)
            _OffsetHoldTime = value
        End Set
    End Property

    Private Shared Function ToDB(ByVal raw As Double) As Double
        If raw <= 0 Then Return Floor
        Return Math.Max(Floor, Math.Round(20 * Math.Log10(raw / FullScale), 1))
    End Function

    ''' <summary>
    ''' Takes raw readings in the order ReadAllMeterData asks for them: RMS then peak, channel by
    ''' channel.
    ''' </summary>
    Public Sub ApplyReading(ByVal raw() As Integer)
        For i As Integer = 0 To Math.Min(_Channels, raw.Length \ 2) - 1
            _RMSValues(i) = ToDB(raw(2 * i))
            _PeakValues(i) = ToDB(raw(2 * i + 1))
        Next
    End Sub

    ''' <summary>
    ''' Reads the first Count channels.
    ''' </summary>
    Public Sub ReadMeters(ByVal Count As Integer)
        If _Parent Is Nothing Or _OffsetsRMS Is Nothing Then Exit Sub
        Dim val As String = ""
        For i As Integer = 0 To Math.Min(Count, _Channels) - 1
            If _Parent.getVarRO(val, _OffsetsRMS(i)) Then _RMSValues(i) = ToDB(Utils.ParseDouble(val))
            If _Parent.getVarRO(val, _OffsetsPeak(i)) Then _PeakValues(i) = ToDB(Utils.ParseDouble(val))
        Next
    End Sub

    Public Sub ReadAllValues()
        ReadMeters(_Channels)
    End Sub

    ''' <summary>
    ''' Sets the RMS response and the peak decay as smoothing coefficients per DSP frame, on the
    ''' compressor's time scale, and the peak hold in frames. Banks without ballistics are left alone.
    ''' </summary>
    Public Sub EnforceMeterBallistics()
        If _Parent Is Nothing OrElse String.IsNullOrEmpty(_OffsetRMSResponse) Then Exit Sub
        Dim fs As Double = _Parent.SampleRate / _Parent.BlockSize
        _Parent.setVarBulk(New Object()() { _
            New Object() {_OffsetRMSResponse, CInt((1 - Math.Exp(-1000 / (RMSResponseMs * fs))) * (FullScale - 1))}, _
            New Object() {_OffsetPeakDecayTime, CInt((1 - Math.Exp(-1000 / (PeakDecayMs * fs))) * (FullScale - 1))}, _
            New Object() {_OffsetHoldTime, CInt(HoldMs / 1000 * fs)}})
    End Sub
End Class

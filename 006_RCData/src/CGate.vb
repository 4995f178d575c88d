''' <summary>
''' A noise gate of the DSP, held like the ducker: threshold and depth in dB times 2^23, hold time
''' in DSP frames, bypass 0/1, and a read-only flag that is 1 while the gate is open.
''' </summary>
Public Class CGate
    ''' <summary>
    ''' Same 2^23 fixed point as the equalizer: a -60 dB threshold goes out as -503316480.
    ''' </summary>
    Private Const Scale As Double = 8388608.0

    Private _Parent As IAmp
    ''' <summary>
    ''' A new gate starts at a -60 dB threshold, 100 ms hold and -100 dB depth.
    ''' </summary>
    Private _Threshold As Double = -60
    Private _HoldTime As Double = 100
    Private _Depth As Double = -100
    Private _Bypass As Boolean
    ''' <summary>
    ''' Device variable names; a write method whose name is Nothing sends nothing. OffsetOpen is
    ''' used only by Open.
    ''' </summary>
    Private _OffsetThreshold As String, _OffsetHold As String, _OffsetDepth As String, _OffsetBypass As String, _OffsetOpen As String

    Sub New(ByRef ParentAmp As IAmp)
        _Parent = ParentAmp
    End Sub

    ''' <summary>
    ''' In dB.
    ''' </summary>
    Public Property Threshold() As Double
        Get
            Return _Threshold
        End Get
        Set(ByVal value As Double)
            _Threshold = value
        End Set
    End Property
    ''' <summary>
    ''' In ms.
    ''' </summary>
    Public Property HoldTime() As Double
        Get
            Return _HoldTime
        End Get
        Set(ByVal value As Double)
            _HoldTime = value
        End Set
    End Property
    ''' <summary>
    ''' The attenuation while closed, in dB.
    ''' </summary>
    Public Property Depth() As Double
        Get
            Return _Depth
        End Get
        Set(ByVal value As Double)
            _Depth = value
        End Set
    End Property
    Public Property Bypass() As Boolean
        Get
            Return _Bypass
        End Get
        Set(ByVal value As Boolean)
            _Bypass = value
        End Set
    End Property
    ''' <summary>
    ''' Read from the device each time: True while the gate lets the signal through.
    ''' </summary>
    Public ReadOnly Property Open() As Boolean
        Get
            Dim val As String = ""
            ' AndAlso stops at the first False, so a missing parent or name, or a failed read,
            ' gives False without calling on. Any value other than "1" counts as closed.
            Return Not _Parent Is Nothing AndAlso Not _OffsetOpen Is Nothing AndAlso _Parent.getVarRO(val, _OffsetOpen) AndAlso val = "1"
        End Get
    End Property
    Public Property OffsetThreshold() As String
        Get
            Return _OffsetThreshold
        End Get
        Set(ByVal value As String)
            _OffsetThreshold = value
        End Set
    End Property
    Public Property OffsetHold() As String
        Get
            Return _OffsetHold
        End Get
        Set(ByVal value As String)
            _OffsetHold = value
        End Set
    End Property
    Public Property OffsetDepth() As String
        Get
            Return _OffsetDepth
        End Get
        Set(ByVal value As String)
            _OffsetDepth = value
        End Set
    End Property
    Public Property OffsetBypass() As String
        Get
            Return _OffsetBypass
        End Get
        Set(ByVal value As String)
            _OffsetBypass = value
        End Set
    End Property
    Public Property OffsetOpen() As String
        Get
            Return _OffsetOpen
        End Get
        Set(ByVal value As String)
            _OffsetOpen = value
        End Set
    End Property

    Private ReadOnly Property FramesPerSecond() As Double
        Get
            ' Converts the hold time between ms and DSP frames. Example: a sample rate of 48000
            ' and a block size of 64 give 750 frames per second. It needs _Parent, which every
            ' caller checks first.
            Return _Parent.SampleRate / _Parent.BlockSize
        End Get
    End Property

    Public Sub WriteThreshold()
        If _Parent Is Nothing Or _OffsetThreshold Is Nothing Then Exit Sub
        _Parent.setVar(_OffsetThreshold, CInt(_Threshold * Scale).ToString)
    End Sub
    Public Sub WriteHoldTime()
        If _Parent Is Nothing Or _OffsetHold Is Nothing Then Exit Sub
        ' Example: 100 ms / 1000 × 750 frames/s = 75 frames, rounded to a whole frame by CInt.
        _Parent.setVar(_OffsetHold, CInt(_HoldTime / 1000 * FramesPerSecond).ToString)
    End Sub
    Public Sub WriteDepth()
        If _Parent Is Nothing Or _OffsetDepth Is Nothing Then Exit Sub
        _Parent.setVar(_OffsetDepth, CInt(_Depth * Scale).ToString)
    End Sub
    Public Sub WriteBypass()
        If _Parent Is Nothing Or _OffsetBypass Is Nothing Then Exit Sub
        _Parent.setVar(_OffsetBypass, If(_Bypass, "1", "0"))
    End Sub

    Public Sub WriteAllValues()
        ' Only the threshold name is checked. All four rows go in one bulk call, with bypass as
        ' the integer 1 or 0.
        If _Parent Is Nothing Or _OffsetThreshold Is Nothing Then Exit Sub
        _Parent.setVarBulk(New Object()() { _
            New Object() {_OffsetThreshold, CInt(_Threshold * Scale)}, _
            New Object() {_OffsetHold, CInt(_HoldTime / 1000 * FramesPerSecond)}, _
            New Object() {_OffsetDepth, CInt(_Depth * Scale)}, _
            New Object() {_OffsetBypass, If(_Bypass, 1, 0)}})
    End Sub

    Public Sub ReadAllValues()
        If _Parent Is Nothing Or _OffsetThreshold Is Nothing Then Exit Sub
        Dim vals()() As Object = Nothing
        ' Rows come back in the order the names are asked for. When the read fails, every field
        ' keeps its old value.
        If _Parent.getVarBulk(vals, New String() {_OffsetThreshold, _OffsetHold, _OffsetDepth, _OffsetBypass}) Then
            _Threshold = Math.Round(CInt(vals(0)(1)) / Scale, 1)
            ' Frames back to ms, rounded to a whole ms: 75 / 750 × 1000 = 100.
            _HoldTime = Math.Round(CInt(vals(1)(1)) / FramesPerSecond * 1000)
            _Depth = Math.Round(CInt(vals(2)(1)) / Scale, 1)
            ' Any non-zero value counts as bypassed.
            _Bypass = CInt(vals(3)(1)) <> 0
        End If
    End Sub
End Class

Imports System.Xml

''' <summary>
''' One parametric equalizer band of the DSP: centre frequency in Hz, gain in dB and bandwidth in
''' octaves, the last two times 2^23 as the compressor holds its dB values. A bypassed band is sent with
''' 0 dB gain, and a band that reads 0 dB counts as bypassed.
''' </summary>
Public Class CEqualizer
    ''' <summary>
    ''' Fixed-point factor 2^23: gain and bandwidth go to the device as value times 2^23, so +3.5 dB
    ''' is sent as 29360128 and 1 octave as 8388608. CInt throws OverflowException at about ±256 and
    ''' beyond.
    ''' </summary>
    Private Const Scale As Double = 8388608.0

    Private _Parent As IAmp
    ''' <summary>
    ''' A new band starts at 1000 Hz, 0 dB and 1 octave, which is Q 1.414 through BandwidthToQ.
    ''' </summary>
    Private _Frequency As Integer = 1000
    Private _Gain As Double
    Private _Bandwidth As Double = 1
    Private _Bypass As Boolean
    ''' <summary>
    ''' Device variable names handed to setVar and getVarBulk; a write method whose name is Nothing
    ''' sends nothing.
    ''' </summary>
    Private _OffsetFrequency As String, _OffsetGain As String, _OffsetBandwidth As String

    Sub New(ByRef ParentAmp As IAmp)
        _Parent = ParentAmp
    End Sub

    Public Property Frequency() As Integer
        Get
            Return _Frequency
        End Get
        Set(ByVal value As Integer)
            _Frequency = value
        End Set
    End Property
    Public Property Gain() As Double
        Get
            Return _Gain
        End Get
        Set(ByVal value As Double)
            _Gain = value
        End Set
    End Property
    Public Property Bandwidth() As Double
        Get
            Return _Bandwidth
        End Get
        Set(ByVal value As Double)
            _Bandwidth = value
        End Set
    End Property
    Public Property Bypass() As Boolean
        Get
            Return _Bypass
        End Get
        Set(ByVal value As Boolean)
            _Bypass = value
            ' Bypass is carried by the gain variable (0 while bypassed), so changing it rewrites
            ' the gain at once. The other setters only store their value, and a Write method must
            ' follow to reach the device.
            WriteGain()
        End Set
    End Property
    Public Property Parent() As IAmp
        Get
            Return _Parent
        End Get
        Set(ByVal value As IAmp)
            _Parent = value
        End Set
    End Property
    Public Property OffsetFrequency() As String
        Get
            Return _OffsetFrequency
        End Get
        Set(ByVal value As String)
            _OffsetFrequency = value
        End Set
    End Property
    Public Property OffsetGain() As String
        Get
            Return _OffsetGain
        End Get
        Set(ByVal value As String)
            _OffsetGain = value
        End Set
    End Property
    Public Property OffsetBandwidth() As String
        Get
            Return _OffsetBandwidth
        End Get
        Set(ByVal value As String)
            _OffsetBandwidth = value
        End Set
    End Property

    Public Sub WriteFrequency()
        If _Parent Is Nothing Or _OffsetFrequency Is Nothing Then Exit Sub
        _Parent.setVar(_OffsetFrequency, _Frequency.ToString)
    End Sub

    Public Sub WriteGain()
        If _Parent Is Nothing Or _OffsetGain Is Nothing Then Exit Sub
        If _Bypass Then
            _Parent.setVar(_OffsetGain, "0")
        Else
            ' The stored gain survives a bypass, so clearing Bypass sends the old gain again.
            _Parent.setVar(_OffsetGain, CInt(_Gain * Scale).ToString)
        End If
    End Sub

    Public Sub WriteBandwidth()
        If _Parent Is Nothing Or _OffsetBandwidth Is Nothing Then Exit Sub
        _Parent.setVar(_OffsetBandwidth, CInt(_Bandwidth * Scale).ToString)
    End Sub

    Public Sub WriteAllValues()
        ' Only the gain name is checked; all three rows go in one bulk call, each pairing a
        ' variable name with its integer value.
        If _Parent Is Nothing Or _OffsetGain Is Nothing Then Exit Sub
        _Parent.setVarBulk(New Object()() { _
            New Object() {_OffsetFrequency, _Frequency}, _
            New Object() {_OffsetGain, If(_Bypass, 0, CInt(_Gain * Scale))}, _
            New Object() {_OffsetBandwidth, CInt(_Bandwidth * Scale)}})
    End Sub

    Public Sub ReadAllValues()
        If _Parent Is Nothing Or _OffsetGain Is Nothing Then Exit Sub
        Dim vals()() As Object = Nothing
        ' vals comes back with one row per requested name, in the order asked, with the value in
        ' column 1. When getVarBulk returns False, every field keeps its old value.
        If _Parent.getVarBulk(vals, New String() {_OffsetFrequency, _OffsetGain, _OffsetBandwidth}) Then
            _Frequency = CInt(vals(0)(1))
            ' Example: a raw gain of 29360128 / 2^23 gives 3.5 dB. Gain is rounded to 0.1 dB and
            ' bandwidth to 0.01 octave. Bypass is not read here.
            _Gain = Math.Round(CInt(vals(1)(1)) / Scale, 1)
            _Bandwidth = Math.Round(CInt(vals(2)(1)) / Scale, 2)
        End If
    End Sub

    Public Function ExportToGFB() As GFBLib.IIRFilterStruct
        Dim filter As New GFBLib.IIRFilterStruct
        filter.Type = GFBLib.FilterType.RBJ_peaking
        filter.FrequencyInHz = _Frequency
        filter.GainInDB = _Gain
        ' The file format wants Q, so the octave bandwidth is converted; bypass goes as a flag,
        ' and the stored gain goes along with it.
        filter.Q = BandwidthToQ(_Bandwidth)
        filter.ByPass = _Bypass
        Return filter
    End Function

    ''' <summary>
    ''' Takes a peaking filter from a filter file and writes it. Returns "" when it was applied.
    ''' </summary>
    Public Function ImportFromGFB(ByVal filter As GFBLib.IIRFilterStruct) As String
        ' The checks run in order and the first failure returns its message with nothing changed.
        ' The limits are inclusive, so 20 Hz and 20000 Hz pass.
        If filter.FrequencyInHz < 20 Or filter.FrequencyInHz > 20000 Then Return "Frequency not between 20Hz and 20kHz."
        If filter.GainInDB < -30 Or filter.GainInDB > 15 Then Return "Gain not between -30 and +15dB."
        If filter.Q <= 0 Then Return "Q must be above 0."
        _Frequency = CInt(filter.FrequencyInHz)
        _Gain = filter.GainInDB
        ' Example: Q 1.414 gives 1.00 octave after rounding.
        _Bandwidth = Math.Round(QToBandwidth(filter.Q), 2)
        _Bypass = filter.ByPass
        WriteFrequency()
        WriteBandwidth()
        ' The gain is written last, after Bypass is set from the file, so a bypassed band goes out
        ' as 0.
        WriteGain()
        Return ""
    End Function

    ''' <summary>
    ''' Q = sqrt(2^N) / (2^N - 1) for a bandwidth of N octaves; one octave is Q 1.414.
    ''' </summary>
    Friend Shared Function BandwidthToQ(ByVal octaves As Double) As Double
        ' Example: 1 octave gives p = 2 and √2 / 1 ≈ 1.414, and 2 octaves gives 2 / 3 ≈ 0.667. At
        ' 0 octaves p - 1 is 0, and the Double division returns positive infinity.
        Dim p As Double = Math.Pow(2, octaves)
        Return Math.Sqrt(p) / (p - 1)
    End Function

    Friend Shared Function QToBandwidth(ByVal q As Double) As Double
        ' Inverse of BandwidthToQ, with ln(x + √(x²+1)) for x = 1/(2q). For q = 1.414: x ≈ 0.354
        ' and ln(1.414) ≈ 0.347, and times 2/ln 2 that gives 1.00 octave.
        Return 2 / Math.Log(2) * Math.Log(1 / (2 * q) + Math.Sqrt(1 / (4 * q * q) + 1))
    End Function

    Public Sub Read_Stats(ByRef infile As XmlReader)
        Try
            ' The reader starts on the block's first child. Each known element is consumed by
            ' ReadString, and unnamed or unknown nodes are stepped over, until the block's end tag
            ' stops the loop.
            Do Until infile.NodeType = XmlNodeType.EndElement
                Select Case infile.Name
                    Case "frequency" : _Frequency = CInt(Utils.ParseDouble(infile.ReadString))
                    Case "gain" : _Gain = Utils.ParseDouble(infile.ReadString)
                    Case "bandwidth" : _Bandwidth = Utils.ParseDouble(infile.ReadString)
                    Case "bypass" : _Bypass = Boolean.Parse(infile.ReadString)
                End Select
                infile.Read()
            Loop
        Catch ex As Exception
            ' After the message, the fields parsed before the failure keep their new values.
            MsgBox("Error reading equalizer stats: failed on " & infile.Name)
        End Try
    End Sub

    Public Sub Write_Stats(ByRef outfile As XmlWriter)
        ' The element names must match the cases in Read_Stats for a project to load back.
        outfile.WriteElementString("frequency", _Frequency.ToString)
        outfile.WriteElementString("gain", _Gain.ToString)
        outfile.WriteElementString("bandwidth", _Bandwidth.ToString)
        outfile.WriteElementString("bypass", _Bypass.ToString)
    End Sub
End Class

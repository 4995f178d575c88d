Imports System.Xml

''' <summary>
''' A high or low shelving filter of the DSP: corner frequency in Hz and gain in dB (times 2^23). As
''' with the equalizer bands, a bypassed shelf is sent with 0 dB gain.
''' </summary>
Public Class CShelf
    ''' <summary>
    ''' 2^23; the gain in dB is multiplied by this before sending. For example, -3.5 dB becomes
    ''' -29360128.
    ''' </summary>
    Private Const Scale As Double = 8388608.0

    Private _Parent As IAmp
    Private _isHigh As Boolean
    Private _Frequency As Integer
    Private _Gain As Double
    ''' <summary>
    ''' Bypass leaves _Gain as it is and changes only what WriteGain sends.
    ''' </summary>
    Private _Bypass As Boolean
    Private _OffsetFrequency As String, _OffsetGain As String

    Sub New(ByRef ParentAmp As IAmp, ByVal isHigh As Boolean)
        _Parent = ParentAmp
        _isHigh = isHigh
    End Sub

    Public ReadOnly Property IsHighShelf() As Boolean
        Get
            Return _isHigh
        End Get
    End Property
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
    Public Property Bypass() As Boolean
        Get
            Return _Bypass
        End Get
        Set(ByVal value As Boolean)
            _Bypass = value
            ' Unlike Frequency and Gain, setting Bypass sends the gain at once.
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

    Public Sub WriteFrequency()
        If _Parent Is Nothing Or _OffsetFrequency Is Nothing Then Exit Sub
        _Parent.setVar(_OffsetFrequency, _Frequency.ToString)
    End Sub

    Public Sub WriteGain()
        If _Parent Is Nothing Or _OffsetGain Is Nothing Then Exit Sub
        ' A bypassed shelf sends 0, that is 0 dB, while _Gain is kept, so clearing Bypass restores
        ' the old gain.
        If _Bypass Then
            _Parent.setVar(_OffsetGain, "0")
        Else
            ' CInt rounds to the nearest integer, ties to even; for example, 2.5 dB gives
            ' 20971520. A gain of 256 dB or more exceeds Integer and throws.
            _Parent.setVar(_OffsetGain, CInt(_Gain * Scale).ToString)
        End If
    End Sub

    Public Sub WriteAllValues()
        WriteFrequency()
        WriteGain()
    End Sub

    Public Sub ReadAllValues()
        If _Parent Is Nothing Or _OffsetGain Is Nothing Then Exit Sub
        Dim vals()() As Object = Nothing
        If _Parent.getVarBulk(vals, New String() {_OffsetFrequency, _OffsetGain}) Then
            ' Bypass is not read back, so a bypassed shelf reads back a gain of 0 dB.
            _Frequency = CInt(vals(0)(1))
            ' Divided by Scale and rounded to 0.1 dB; for example, -29360128 gives -3.5.
            _Gain = Math.Round(CInt(vals(1)(1)) / Scale, 1)
        End If
    End Sub

    Public Function ExportToGFB() As GFBLib.IIRFilterStruct
        Dim filter As New GFBLib.IIRFilterStruct
        ' The filter type follows only the flag given at construction.
        If _isHigh Then
            filter.Type = GFBLib.FilterType.High_Shelve
        Else
            filter.Type = GFBLib.FilterType.Low_Shelf
        End If
        filter.FrequencyInHz = _Frequency
        filter.GainInDB = _Gain
        filter.ByPass = _Bypass
        Return filter
    End Function

    ''' <summary>
    ''' Takes a shelf from a filter file and writes it. Returns "" when it was applied.
    ''' </summary>
    Public Function ImportFromGFB(ByVal filter As GFBLib.IIRFilterStruct) As String
        ' Both range checks run before any field changes, limits inclusive; on a failure the
        ' message is returned and nothing is written.
        If filter.FrequencyInHz < 20 Or filter.FrequencyInHz > 20000 Then Return "Frequency not between 20Hz and 20kHz."
        If filter.GainInDB < -30 Or filter.GainInDB > 15 Then Return "Gain not between -30 and +15dB."
        ' CInt rounds a fractional frequency, so 99.5 Hz becomes 100.
        _Frequency = CInt(filter.FrequencyInHz)
        _Gain = filter.GainInDB
        _Bypass = filter.ByPass
        ' Sends the frequency first, then the gain, with the imported bypass applied.
        WriteAllValues()
        Return ""
    End Function

    Public Sub Read_Stats(ByRef infile As XmlReader)
        Try
            Do Until infile.NodeType = XmlNodeType.EndElement
                Select Case infile.Name
                    Case "frequency" : _Frequency = CInt(Utils.ParseDouble(infile.ReadString))
                    Case "gain" : _Gain = Utils.ParseDouble(infile.ReadString)
                    ' Boolean.Parse takes the "True" or "False" that Write_Stats writes, in any
                    ' case; other text raises the error below.
                    Case "bypass" : _Bypass = Boolean.Parse(infile.ReadString)
                End Select
                infile.Read()
            Loop
        Catch ex As Exception
            ' Fields read before the failing element keep their new values.
            MsgBox("Error reading shelf stats: failed on " & infile.Name)
        End Try
    End Sub

    Public Sub Write_Stats(ByRef outfile As XmlWriter)
        outfile.WriteElementString("frequency", _Frequency.ToString)
        outfile.WriteElementString("gain", _Gain.ToString)
        ' Written with Boolean.ToString, so Read_Stats can parse it back.
        outfile.WriteElementString("bypass", _Bypass.ToString)
    End Sub
End Class

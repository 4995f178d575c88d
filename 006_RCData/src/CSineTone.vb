Imports System.Xml

''' <summary>
''' The DSP's sine test generator: its frequency in Hz and its level in dB on the gain stages'
''' linear scale.
''' </summary>
Public Class CSineTone
    Private _Parent As IAmp
    ''' <summary>
    ''' 1000 Hz and -20 dB until ReadAllValues or Read_Stats replaces them.
    ''' </summary>
    Private _Frequency As Integer = 1000
    Private _Gain As Double = -20
    ''' <summary>
    ''' While either name is Nothing, the matching write does nothing.
    ''' </summary>
    Private _OffsetFrequency As String, _OffsetGain As String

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
        ' Converted with CGain.ToDSP, with False as its second argument, as in CPinkTone.
        _Parent.setVar(_OffsetGain, CGain.ToDSP(_Gain, False).ToString)
    End Sub
    Public Sub WriteAllValues()
        WriteFrequency()
        WriteGain()
    End Sub
    Public Sub ReadAllValues()
        ' Only the frequency name is checked before both names go into the bulk read.
        If _Parent Is Nothing Or _OffsetFrequency Is Nothing Then Exit Sub
        Dim vals()() As Object = Nothing
        ' One bulk request; row 0 is taken as the frequency and row 1 as the gain, element 1 of
        ' each being the value. A failed read leaves both unchanged.
        If _Parent.getVarBulk(vals, New String() {_OffsetFrequency, _OffsetGain}) Then
            _Frequency = CInt(vals(0)(1))
            ' The raw integer goes through CGain.FromDSP, the reverse of WriteGain's conversion.
            _Gain = CGain.FromDSP(CInt(vals(1)(1)))
        End If
    End Sub

    Public Sub Read_Stats(ByRef infile As XmlReader)
        Try
            Do Until infile.NodeType = XmlNodeType.EndElement
                Select Case infile.Name
                    ' Parsed as a double, then rounded by CInt, so "1000.4" gives 1000.
                    Case "frequency" : _Frequency = CInt(Utils.ParseDouble(infile.ReadString))
                    Case "gain" : _Gain = Utils.ParseDouble(infile.ReadString)
                End Select
                infile.Read()
            Loop
        Catch ex As Exception
            ' Any failure ends the loop; values read before it stay in place.
            MsgBox("Error reading sine stats: failed on " & infile.Name)
        End Try
    End Sub
    Public Sub Write_Stats(ByRef outfile As XmlWriter)
        outfile.WriteElementString("frequency", _Frequency.ToString)
        ' Written with Double.ToString and read back through Utils.ParseDouble.
        outfile.WriteElementString("gain", _Gain.ToString)
    End Sub
End Class

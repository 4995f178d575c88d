Imports System.Xml

''' <summary>
''' The DSP's pink-noise test generator: its level in dB on the gain stages' linear scale.
''' </summary>
Public Class CPinkTone
    ''' <summary>
    ''' The amp every device read and write goes through; while it is Nothing, WriteGain and
    ''' ReadAllValues do nothing.
    ''' </summary>
    Private _Parent As IAmp
    ''' <summary>
    ''' Level in dB as the model holds it, -20 until ReadAllValues or Read_Stats replaces it.
    ''' </summary>
    Private _Gain As Double = -20
    ''' <summary>
    ''' Name of the device variable holding the level; while it is Nothing, nothing is sent or read.
    ''' </summary>
    Private _OffsetGain As String

    Sub New(ByRef ParentAmp As IAmp)
        _Parent = ParentAmp
    End Sub

    Public Property Gain() As Double
        Get
            Return _Gain
        End Get
        Set(ByVal value As Double)
            ' Setting the level changes only the model; WriteGain sends it.
            _Gain = value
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

    Public Sub WriteGain()
        If _Parent Is Nothing Or _OffsetGain Is Nothing Then Exit Sub
        ' The level is converted with CGain.ToDSP, with False as its second argument, and sent as
        ' text.
        _Parent.setVar(_OffsetGain, CGain.ToDSP(_Gain, False).ToString)
    End Sub
    Public Sub WriteAllValues()
        WriteGain()
    End Sub
    Public Sub ReadAllValues()
        If _Parent Is Nothing Or _OffsetGain Is Nothing Then Exit Sub
        Dim val As String = ""
        ' The device's text is parsed, rounded to an Integer by CInt and converted back with
        ' CGain.FromDSP; when getVar fails, _Gain keeps its old value.
        If _Parent.getVar(val, _OffsetGain) Then _Gain = CGain.FromDSP(CInt(Utils.ParseDouble(val)))
    End Sub

    Public Sub Read_Stats(ByRef infile As XmlReader)
        Try
            ' Steps through the nodes until the reader stands on an end element, and takes only
            ' "gain"; other names are skipped.
            Do Until infile.NodeType = XmlNodeType.EndElement
                If infile.Name = "gain" Then _Gain = Utils.ParseDouble(infile.ReadString)
                infile.Read()
            Loop
        Catch ex As Exception
            ' Any failure, such as unparsable text, ends the loop, and a value read before it
            ' stays in place.
            MsgBox("Error reading pink noise stats: failed on " & infile.Name)
        End Try
    End Sub
    Public Sub Write_Stats(ByRef outfile As XmlWriter)
        ' Written with Double.ToString; Read_Stats reads it back through Utils.ParseDouble.
        outfile.WriteElementString("gain", _Gain.ToString)
    End Sub
End Class

Imports System.Xml

''' <summary>
''' A gain stage of the DSP. The device holds the gain on the mixers' linear scale, where
''' (2^31-1)/5 is 0 dB, negative when the polarity is inverted, and 0 at -100 dB (off).
''' </summary>
Public Class CGain
    Private Const ZeroDB As Double = (2 ^ 31 - 1) / 5

    Private _Parent As IAmp
    Private _Value As Double
    Private _PolarityInverted As Boolean = False
    Private _UserLevel As Boolean = False
    Private _OffsetGain As String

    Sub New()
    End Sub

    Sub New(ByRef ParentAmp As IAmp)
        _Parent = ParentAmp
    End Sub

    ''' <summary>
    ''' In dB; -100 and below switch the stage off.
    ''' </summary>
    Public Property Value() As Double
        Get
            Return _Value
        End Get
        Set(ByVal value As Double)
            _Value = value
        End Set
    End Property

    Public Property PolarityInverted() As Boolean
        Get
            Return _PolarityInverted
        End Get
        Set(ByVal value As Boolean)
            _PolarityInverted = value
        End Set
    End Property

    ''' <summary>
    ''' Marks the stage the user sets (input gain), as opposed to the voicing and feedback gains.
    ''' </summary>
    Public Property UserLevel() As Boolean
        Get
            Return _UserLevel
        End Get
        Set(ByVal value As Boolean)
            _UserLevel = value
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

    Public Property OffsetGain() As String
        Get
            Return _OffsetGain
        End Get
        Set(ByVal value As String)
            _OffsetGain = value
        End Set
    End Property

    ''' <summary>
    ''' dB to the device's linear value; at or below -100 dB it is 0 (off).
    ''' </summary>
    Friend Shared Function ToDSP(ByVal dB As Double, ByVal inverted As Boolean) As Integer
        If dB <= -100 Then Return 0
        Dim raw As Double = Math.Min(Math.Pow(10, dB / 20) * ZeroDB, Integer.MaxValue)
        If inverted Then raw = -raw
        Return CInt(raw)
    End Function

    ''' <summary>
    ''' The device's linear value to dB, -100 for 0; the sign is the polarity.
    ''' </summary>
    Friend Shared Function FromDSP(ByVal raw As Integer) As Double
        If raw = 0 Then Return -100
        Return Math.Round(20 * Math.Log10(Math.Abs(raw) / ZeroDB), 1)
    End Function

    Public Sub ReadGain()
        If _Parent Is Nothing Then Exit Sub
        Dim val As String = ""
        If _Parent.getVar(val, _OffsetGain) Then
            Dim raw As Integer = CInt(Utils.ParseDouble(val))
            _Value = FromDSP(raw)
            _PolarityInverted = raw < 0
        End If
    End Sub

    Public Sub WriteGain()
        If _Parent Is Nothing Then Exit Sub
        _Parent.setVar(_OffsetGain, ToDSP(_Value, _PolarityInverted).ToString)
    End Sub

    Public Sub ReadAllValues()
        ReadGain()
    End Sub

    Public Sub WriteAllValues()
        WriteGain()
    End Sub

    ''' <summary>
    ''' Reads the children of the block element up to its end tag, as CGainIC does.
    ''' </summary>
    Public Sub Read_Stats(ByRef infile As XmlReader)
        Try
            Do Until infile.NodeType = XmlNodeType.EndElement
                Select Case infile.Name
                    Case "value"
                        _Value = Utils.ParseDouble(infile.ReadString)
                    Case "inverted"
                        _PolarityInverted = Boolean.Parse(infile.ReadString)
                End Select
                infile.Read()
            Loop
        Catch ex As Exception
            MsgBox("Error reading gain stats: failed on " & infile.Name)
        End Try
    End Sub

    Public Sub Write_Stats(ByRef outfile As XmlWriter)
        outfile.WriteElementString("value", _Value.ToString)
        outfile.WriteElementString("inverted", _PolarityInverted.ToString)
    End Sub
End Class

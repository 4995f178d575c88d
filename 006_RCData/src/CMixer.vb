' Keeps a cached gain in dB for each mixer input and moves gains to and from a parent amp, whose
' variables are addressed by the per-input strings in OffsetIns. Reads fetch raw integers one at a
' time (ReadMixer) or in one bulk call (ReadAllValues) and convert them to dB against a 0 dB level
' of (2^31-1)/5. Muting writes "0" to an input's variable, and unmuting rebuilds the raw value
' from the cached dB figure. A parent and OffsetIns must be set before any mute or read call, and
' public members number inputs from 1.
Partial Public Class CMixer
    Private _Parent As IAmp
    Private _Ins, _Outs As Integer
    Private _InGains(), _OldGains() As Double
    Private _OffsetIns() As String

#Region " Start Up "
    ''' <summary>
    ''' Input and output counts below 1 are raised to 1; the gain arrays are sized to the input
    ''' count, but OffsetIns is left unset.
    ''' </summary>
    Public Sub New(ByVal Ins As Integer, ByVal Outs As Integer)
        _Ins = Ins
        _Outs = Outs
        If _Ins < 1 Then
            _Ins = 1
        End If
        If _Outs < 1 Then
            _Outs = 1
        End If
        Array.Resize(Of Double)(_InGains, _Ins)
        Array.Resize(Of Double)(_OldGains, _Ins)
    End Sub
    Public Sub New(ByVal Ins As Integer, ByVal Outs As Integer, ByRef ParentAmp As IAmp)
        _Parent = ParentAmp
        _Ins = Ins
        _Outs = Outs
        If _Ins < 1 Then
            _Ins = 1
        End If
        If _Outs < 1 Then
            _Outs = 1
        End If
        Array.Resize(Of Double)(_InGains, _Ins)
        Array.Resize(Of Double)(_OldGains, _Ins)
    End Sub
#End Region

#Region " I/O "

    Public Property Parent() As IAmp
        Get
            Return _Parent
        End Get
        Set(ByVal value As IAmp)
            _Parent = value
        End Set
    End Property

    Public ReadOnly Property Ins() As Integer
        Get
            Return _Ins
        End Get
    End Property

    Public Property OffsetIns() As String()
        Get
            Return _OffsetIns
        End Get
        Set(ByVal value As String())
            _OffsetIns = value
        End Set
    End Property

    Public ReadOnly Property Outs() As Integer
        Get
            Return _Outs
        End Get
    End Property

    ''' <summary>
    ''' InNum is 1-based, so InGains(1) reads element 0.
    ''' </summary>
    Default Public ReadOnly Property InGains(ByVal InNum As Integer) As Double
        Get
            Return _InGains(InNum - 1)
        End Get
    End Property

#End Region

#Region " File Ops "
    Public Sub Read_Stats(ByRef infile As System.Xml.XmlReader)
    End Sub
    Public Sub Write_Stats(ByRef outfile As System.Xml.XmlWriter)
    End Sub

#End Region

#Region " Mute "
    Public Sub MuteIn(ByVal InToMute As Integer)
        ' Only the device variable is zeroed; the cached dB gain stays, so UnMuteIn can restore
        ' it.
        _Parent.setVar(_OffsetIns(InToMute - 1), "0")
    End Sub
    Public Sub UnMuteIn(ByVal InToMute As Integer)
        ' dB to raw is 10^(dB/20) times 429496729.4, rounded into an Integer: 0 dB gives
        ' 429496729, and the Integer limit is five times that, about +13.98 dB.
        Dim Gain As Integer = Math.Pow(10, _InGains(InToMute - 1) / 20) * ((2 ^ 31 - 1) / 5)
        _Parent.setVar(_OffsetIns(InToMute - 1), Gain.ToString)
    End Sub
    Public Function InMuted(ByVal InToCheck As Integer) As Boolean
        Dim gain As String = ""
        ' A failed read, or any value other than "0", counts as not muted.
        If _Parent.getVar(gain, _OffsetIns(InToCheck - 1)) Then
            If gain = "0" Then
                Return True
            End If
        End If
        Return False
    End Function
#End Region

#Region " Straight Reads/Writes "
    'Cheap mixer use LSB as 0dB
    ' 5 / 2^31 = 2.32830643653869629e-9
    Public Sub ReadMixer()
        For ThisIn As Integer = 0 To _Ins - 1
            Dim GainString As String = ""
            ' The first failed read stops the loop, leaving this input and later ones at their
            ' previous gains.
            If Not _Parent.getVar(GainString, _OffsetIns(ThisIn)) Then Exit For
            Dim gain As Double = ParseDouble(GainString)
            If gain = 0 Then
                _InGains(ThisIn) = 0
            Else
                ' Example: raw 42949673 is a tenth of the 0 dB level, so log10 gives -1, which is
                ' stored as -20 dB.
                gain = Math.Log10(gain / ((2 ^ 31 - 1) / 5))
                _InGains(ThisIn) = gain * 20
            End If
        Next
    End Sub
    Public Sub WriteMixer()
    End Sub
#End Region

#Region " Bulk Reads/Writes "
    Public Sub ReadAllValues()
        Dim Results()() As Object = Nothing
        If _OffsetIns Is Nothing Then Exit Sub
        If _Parent.getVarBulk(Results, _OffsetIns) Then
            For n As Integer = 0 To _Ins - 1
                Dim IntGain As Integer = CDbl(Results(n)(1))
                If IntGain = 0 Then
                    _InGains(n) = 0
                Else
                    _InGains(n) = 20 * Math.Log10(IntGain / ((2 ^ 31 - 1) / 5))
                End If
            Next
        End If
    End Sub
    Public Sub WriteAllValues()
    End Sub
#End Region

End Class

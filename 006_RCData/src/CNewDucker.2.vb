''' <summary>
''' Extends CDucker for a ducker whose attack, bypass and release each live at two device variables,
''' the second six above the first, while hold and threshold use one. Setting one of those three
''' offsets derives its partner, and each write sends the same value to both. ReadAllValues fetches
''' six variables in one bulk call and turns the raw integers into milliseconds, a bypass flag and a
''' threshold in dB, clamping each to a fixed range.
''' </summary>
Public Class CNewDucker
    Inherits CDucker


#Region " New "

    Public Sub New()
    End Sub
    Public Sub New(ByRef ParentAmp As IAmp)
        _Parent = ParentAmp
    End Sub

#End Region

#Region " I/O "

    ''' <summary>
    ''' Does nothing, so each offset must be assigned through its own property for the paired
    ''' offsets to be derived.
    ''' </summary>
    Public Overrides Sub SetAllRWOffsets(ByVal StartingOffset As String)
        ' ummm, no.  Can't do.

    End Sub

    Public Overrides Property OffsetAttack() As String
        Get
            Return _OffsetAttack
        End Get
        Set(ByVal value As String)
            _OffsetAttack = value
            ' With Option Strict off, the string is added to 6 numerically and stored back as
            ' text, so "100" gives "106"; a non-numeric offset throws here.
            _OffsetAttack2 = value + 6
        End Set
    End Property
    Private _OffsetAttack2 As String = ""

    Public Overrides Property OffsetBypass() As String
        Get
            Return _OffsetBypass
        End Get
        Set(ByVal value As String)
            _OffsetBypass = value
            _OffsetBypass2 = value + 6
        End Set
    End Property
    Private _OffsetBypass2 As String = ""

    Public Overrides Property OffsetRelease() As String
        Get
            Return _OffsetRelease
        End Get
        Set(ByVal value As String)
            _OffsetRelease = value
            _OffsetRelease2 = value + 6
        End Set
    End Property
    Private _OffsetRelease2 As String = ""

#End Region

#Region " Reads/Writes "

    Public Overrides Sub ReadDepth()
        _Depth = -100    'Sometimes people make a stupid mistake and try and calculate it.
    End Sub

    Public Overrides Sub ReadAllRWValues()
        ReadAttack()
        ReadBypass()
        ReadHold()
        ReadRelease()
        ReadThresh()
    End Sub

    Public Overrides Sub ReadAllValues()
        'I'm lazy.  Let's use this craptastic method of getting at the data.
        Dim Offsets() As String = New String() {_OffsetAttack, _OffsetBypass, _OffsetBypass2, _OffsetHold, _OffsetRelease, _OffsetThreshold}
        Dim Results()() As Object = Nothing
        If _Parent.getVarBulk(Results, Offsets) Then
            Dim tempd, tempbyp2 As Double
            ' Blocks per second: 48000 Hz with 64-sample blocks gives 750.
            Dim blockfreq As Double = CDbl(Parent.SampleRate) / CDbl(Parent.BlockSize)
            tempd = Results(0)(1)
            ' Raw/2^31 is a coefficient c, and -1/(blockfreq*ln(1-c)) is its time constant in
            ' seconds; at 750 blocks/s a raw value near 268 million (c about 0.125) gives 10 ms.
            _AttackTime = (Math.Round(-1 / (blockfreq * Math.Log(1 - (tempd / Math.Pow(2, 31)))), 3)) * 1000
            If _AttackTime < 1 Then _AttackTime = 1
            If _AttackTime > 1000 Then _AttackTime = 1000
            tempd = Results(1)(1)
            tempbyp2 = Results(2)(1)
            ' Bypass counts as on only when both copies read exactly 1.
            _Bypass = tempd.Equals(1) And tempbyp2.Equals(1)
            tempd = Results(3)(1)
            ' Raw hold is a block count: 750 at 750 blocks/s is 1 s, stored as 1000 ms.
            _HoldTime = (Math.Round(tempd / blockfreq, 3)) * 1000
            If _HoldTime < 100 Then _HoldTime = 100
            If _HoldTime > 10000 Then _HoldTime = 10000
            tempd = Results(4)(1)
            _ReleaseTime = (Math.Round(-1 / (blockfreq * Math.Log(1 - (tempd / Math.Pow(2, 31)))), 3)) * 1000
            If _ReleaseTime < 10 Then _ReleaseTime = 10
            If _ReleaseTime > 30000 Then _ReleaseTime = 30000
            tempd = Results(5)(1)
            ' Threshold is dB scaled by 2^23; a value below -45 is clamped and written back to the
            ' device, while one above 0 is only clamped locally.
            _Threshold = tempd / (2 ^ 23)
            If _Threshold < -45 Then
                _Threshold = -45
                WriteThresh()
            End If
            If _Threshold > 0 Then _Threshold = 0

        End If
    End Sub

    Public Overrides Sub WriteAttack()
        Parent.setVar(_OffsetAttack, AttackDSPCalc())
        Parent.setVar(_OffsetAttack2, AttackDSPCalc())
    End Sub

    Public Overrides Sub WriteBypass()
        Select Case Bypass
            Case True
                Parent.setVar(_OffsetBypass, "1")
                Parent.setVar(_OffsetBypass2, "1")
            Case False
                Parent.setVar(_OffsetBypass, "0")
                Parent.setVar(_OffsetBypass2, "0")
        End Select
    End Sub

    Public Overrides Sub WriteDepth()

    End Sub

    Public Overrides Sub WriteRelease()
        Parent.setVar(_OffsetRelease, ReleaseDSPCalc())
        Parent.setVar(_OffsetRelease2, ReleaseDSPCalc())
    End Sub

    Public Overrides Sub WriteAllRWValues()
        WriteAttack()
        WriteBypass()
        WriteHold()
        WriteRelease()
        WriteThresh()
    End Sub

    Public Overrides Sub WriteAllValues()
        If _Parent Is Nothing Then Exit Sub
        If _Threshold < -45 Then _Threshold = -45
        Dim BypInt As Integer = 0
        If _Bypass Then BypInt = 1
        ' Bypass goes as Integer 1 or 0, and threshold goes back to raw by 2^23, so -20 dB becomes
        ' -167772160; hold and threshold have a single entry each.
        Dim WriteVals()() As Object = _
        {New Object() {_OffsetAttack, AttackDSPCalc()}, _
         New Object() {_OffsetAttack2, AttackDSPCalc()}, _
         New Object() {_OffsetBypass, BypInt}, _
         New Object() {_OffsetBypass2, BypInt}, _
         New Object() {_OffsetHold, HoldTimeDSPCalc()}, _
         New Object() {_OffsetRelease, ReleaseDSPCalc()}, _
         New Object() {_OffsetRelease2, ReleaseDSPCalc()}, _
         New Object() {_OffsetThreshold, CInt(_Threshold * (2 ^ 23))}}
        _Parent.setVarBulk(WriteVals)
    End Sub

#End Region

End Class

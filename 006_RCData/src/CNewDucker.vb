''' <summary>
''' A dynamics processor whose attack, bypass and release settings each live at two device offsets,
''' the second always six above the first. Setting an offset property derives that partner offset.
''' Reads fetch six raw values in one bulk call and convert them into milliseconds, a bypass flag
''' and a threshold. Writes push the same computed value to both offsets of each pair, through the
''' parent amp.
''' </summary>
Public Class CNewDucker
    Inherits CDucker

    Private _OffsetAttack2 As String = ""
    Private _OffsetBypass2 As String = ""
    Private _OffsetRelease2 As String = ""

    Public Sub New()
    End Sub
    Public Sub New(ByRef ParentAmp As IAmp)
        _Parent = ParentAmp
    End Sub

    Public Overrides Sub SetAllRWOffsets(ByVal StartingOffset As String)
    End Sub

#Region "P-less Amp offset writing"
    ''' <summary>
    ''' Setting this adds 6 numerically to the offset text, so "100" gives a partner of "106"; text
    ''' that cannot convert to a number raises a cast error.
    ''' </summary>
    Public Overrides Property OffsetAttack() As String
        Get
            OffsetAttack = _OffsetAttack
        End Get
        Set(ByVal Value As String)
            _OffsetAttack = Value
            _OffsetAttack2 = _OffsetAttack + 6
        End Set
    End Property
    Public Overrides Property OffsetBypass() As String
        Get
            OffsetBypass = _OffsetBypass
        End Get
        Set(ByVal Value As String)
            _OffsetBypass = Value
            _OffsetBypass2 = _OffsetBypass + 6
        End Set
    End Property
    Public Overrides Property OffsetRelease() As String
        Get
            OffsetRelease = _OffsetRelease
        End Get
        Set(ByVal Value As String)
            _OffsetRelease = Value
            _OffsetRelease2 = _OffsetRelease + 6
        End Set
    End Property

#End Region
#Region "P-less Amp value reading"
    'No reading in depth as it is a factory parameter
    Public Overrides Sub ReadDepth()
        ' Depth is not read from the device; -100 is stored in its place.
        _Depth = -100
    End Sub
    Public Overrides Sub ReadAllRWValues()
        ReadAttack()
        ReadBypass()
        ReadHold()
        ReadRelease()
        ReadThresh()
    End Sub
    Public Overrides Sub ReadAllValues()

        ' The order here fixes the indexes used below, so values(2) is the second bypass flag.
        Dim offsets() As String = { _
            _OffsetAttack, _
            _OffsetBypass, _
            _OffsetBypass2, _
            _OffsetHold, _
            _OffsetRelease, _
            _OffsetThreshold}

        Dim values()() As Object = Nothing

        ' If the bulk read fails, every cached value keeps its earlier setting.
        If _Parent.getVarBulk(values, offsets) Then

            ' Block rate in Hz, e.g. 48000 / 16 = 3000.
            Dim blockhertz As Double = Parent.SampleRate / Parent.BlockSize
            Dim writevalue As Double = values(0)(1)
            ' Raw value v is a fraction of 2^31, and the time is -1/(rate*ln(1 - v/2^31)) seconds.
            ' With v = 2^31*(1 - e^(-1/30)) at 3000 Hz, this gives 0.01 s, or 10 ms.
            _AttackTime = Math.Round((-1 / (blockhertz * Math.Log(1 - writevalue / 2147483648.0))), 3) * 1000
            If _AttackTime < 1 Then _AttackTime = 1
            If _AttackTime > 1000 Then _AttackTime = 1000

            writevalue = values(1)(1)
            Dim writevalue2 As Double = values(2)(1)

            ' Bypass reads as on only when both flags hold exactly 1.
            _Bypass = ((writevalue.Equals(1.0)) And (writevalue2.Equals(1.0)))

            writevalue = values(3)(1)
            ' Hold is a count of blocks, so 3000 blocks at 3000 Hz gives 1000 ms.
            _HoldTime = Math.Round(writevalue / blockhertz, 3) * 1000
            If _HoldTime < 100 Then _HoldTime = 100
            If _HoldTime > 10000 Then _HoldTime = 10000

            writevalue = values(4)(1)
            _ReleaseTime = Math.Round((-1 / (blockhertz * Math.Log(1 - writevalue / 2147483648.0))), 3) * 1000
            If _ReleaseTime < 10 Then _ReleaseTime = 10
            If _ReleaseTime > 30000 Then _ReleaseTime = 30000

            writevalue = values(5)(1)
            ' Threshold is fixed point scaled by 2^23, so -167772160 reads as -20.
            _Threshold = writevalue / 8388608
            If _Threshold < -45 Then
                _Threshold = -45
                ' A threshold below the floor is also written back to the device, not only clamped
                ' in memory.
                WriteThresh()
            End If
            If _Threshold > 0 Then _Threshold = 0
            Exit Sub

        End If

    End Sub

#End Region
#Region "P-less Amp value writing"
    Public Overrides Sub WriteAttack()
        Parent.setVar(_OffsetAttack, AttackDSPCalc())
        Parent.setVar(_OffsetAttack2, AttackDSPCalc())
    End Sub
    Public Overrides Sub WriteBypass()
        Dim writevalue As Boolean = True
        Select Case Bypass
            Case False
                Parent.setVar(_OffsetBypass, "0")
                Parent.setVar(_OffsetBypass2, "0")
            ' writevalue is True, so this branch handles an active bypass.
            Case writevalue
                Parent.setVar(_OffsetBypass, "1")
                Parent.setVar(_OffsetBypass2, "1")
        End Select
    End Sub
    'No writing depth...factory parameter for P-less amps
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

        ' Without a parent amp there is nowhere to write, so nothing is sent.
        If _Parent Is Nothing Then
            Exit Sub
        End If

        If _Threshold < -45 Then
            _Threshold = -45
        End If

        Dim intbypass As Integer = 0
        If _Bypass Then intbypass = 1

        ' Each entry is an offset and value pair. Paired offsets get identical values, and the
        ' threshold goes back into the 2^23 fixed-point form.
        Dim values()() As Object = {New Object() _
                        {_OffsetAttack, AttackDSPCalc()}, _
                        New Object() {_OffsetAttack2, AttackDSPCalc()}, _
                        New Object() {_OffsetBypass, intbypass}, _
                        New Object() {_OffsetBypass2, intbypass}, _
                        New Object() {_OffsetHold, HoldTimeDSPCalc()}, _
                        New Object() {_OffsetRelease, ReleaseDSPCalc()}, _
                        New Object() {_OffsetRelease2, ReleaseDSPCalc()}, _
                        New Object() {_OffsetThreshold, CInt(_Threshold * 8388608)}}


        _Parent.setVarBulk(values)

    End Sub

#End Region
End Class

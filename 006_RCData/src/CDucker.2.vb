''' <summary>
''' Mirrors a ducker's settings between local properties and a parent IAmp, converting times and
''' levels to the integers the device stores. SetAllRWOffsets assigns six consecutive addresses,
''' which the single reads and writes and the bulk ReadAllValues and WriteAllValues use; the
''' activity flag has its own OffsetActive address. Many members are Overridable, so a subclass can
''' replace the addresses or the conversions. Only the bulk read clamps every value, while threshold
''' is held at -45 or above on both device read paths and on the bulk write.
''' </summary>
Public Class CDucker

    Sub New()

    End Sub

    Sub New(ByRef ParentAmp As IAmp)
        _Parent = ParentAmp
    End Sub
    '
    'Key Variables
    '
    Private _Parent As IAmp
    Public Property Parent() As IAmp
        Get
            Return _Parent
        End Get
        Set(ByVal value As IAmp)
            _Parent = value
        End Set
    End Property
    ''' <summary>
    ''' Queried from the device on every access. Any reply other than "0" or "1", or a failed query,
    ''' reads as False.
    ''' </summary>
    ReadOnly Property Active As Boolean
        Get
            Dim response As String = ""
            If Parent.getVarRO(response, _OffsetActive) = True Then
                Select Case response
                    Case "0"
                        Return False
                    Case "1"
                        Return True
                End Select
            End If
            Return False
        End Get
    End Property
    Private _AttackTime As Double = 10
    Public Property AttackTime() As Double
        Get
            Return _AttackTime
        End Get
        Set(ByVal value As Double)
            _AttackTime = value
        End Set
    End Property
    Private _Bypass As Boolean = True
    Public Property Bypass() As Boolean
        Get
            Return _Bypass
        End Get
        Set(ByVal value As Boolean)
            _Bypass = value
        End Set
    End Property
    Private _Depth As Double = -80
    Public Property Depth() As Double
        Get
            Return _Depth
        End Get
        Set(ByVal value As Double)
            _Depth = value
        End Set
    End Property
    Private _HoldTime As Double = 1500
    Public Property HoldTime() As Double
        Get
            Return _HoldTime
        End Get
        Set(ByVal value As Double)
            _HoldTime = value
        End Set
    End Property
    Private _ReleaseTime As Double = 1000
    Public Property ReleaseTime() As Double
        Get
            Return _ReleaseTime
        End Get
        Set(ByVal value As Double)
            _ReleaseTime = value
        End Set
    End Property
    Private _Threshold As Double = -30
    Public Property Threshold() As Double
        Get
            Return _Threshold
        End Get
        Set(ByVal value As Double)
            _Threshold = value
        End Set
    End Property

    Public Sub Read_Stats(ByRef infile As System.Xml.XmlReader)
        Try
            While infile.NodeType <> Xml.XmlNodeType.EndElement
                ' Depth is not among the saved elements, so loading leaves it unchanged.
                Select Case infile.Name
                    Case "attack"
                        _AttackTime = CDbl(infile.ReadString)
                    Case "hold"
                        _HoldTime = CDbl(infile.ReadString)
                    Case "release"
                        _ReleaseTime = CDbl(infile.ReadString)
                    Case "threshold"
                        _Threshold = CDbl(infile.ReadString)
                    Case "bypass"
                        _Bypass = CBool(infile.ReadString)
                End Select
                infile.Read()
            End While
        Catch ex As Exception
            MsgBox("Error reading ducker stats: failed on " & infile.Name, MsgBoxStyle.MsgBoxSetForeground)
        End Try
    End Sub
    Public Sub Write_Stats(ByRef outfile As System.Xml.XmlWriter)
        Try
            outfile.WriteElementString("attack", _AttackTime.ToString)
            outfile.WriteElementString("hold", _HoldTime.ToString)
            outfile.WriteElementString("release", _ReleaseTime.ToString)
            outfile.WriteElementString("threshold", _Threshold.ToString)
            outfile.WriteElementString("bypass", _Bypass.ToString)
        Catch ex As Exception
            Throw
        End Try
    End Sub


    '
    'Offset variables
    '
    Overridable Property OffsetActive As String
    ''' <summary>
    ''' Auto-implemented properties store their values in hidden fields named with a leading
    ''' underscore, such as _OffsetAttack, and the methods below use those fields directly.
    ''' OffsetThresh has an explicit field named _OffsetThreshold.
    ''' </summary>
    Overridable Property OffsetAttack As String
    Overridable Property OffsetBypass As String
    Property OffsetDepth As String
    Property OffsetHold As String
    Overridable Property OffsetRelease As String
    Private _OffsetThreshold As String
    Public Property OffsetThresh() As String
        Get
            Return _OffsetThreshold
        End Get
        Set(ByVal value As String)
            _OffsetThreshold = value
        End Set
    End Property

    '
    'Read functions
    '
    Overridable Sub ReadAllRWValues()
        ReadAttack()
        ReadBypass()
        ReadDepth()
        ReadHold()
        ReadRelease()
        ReadThresh()
    End Sub

    Sub ReadAttack()
        Dim response As String = ""
        If Parent.getVar(response, _OffsetAttack) = True Then
            Dim FC As Double
            Dim tmp As Double = ParseDouble(response) / c_2_31
            FC = Parent.SampleRate / Parent.BlockSize
            ' Inverse of AttackDSPCalc's formula: the time is rounded to three places and then
            ' multiplied by 1000. Unlike ReadAllValues, this method does not clamp.
            _AttackTime = (Math.Round((-1.0 / (FC * Math.Log(1.0 - tmp))), 3)) * 1000
        End If
    End Sub
    Sub ReadBypass()
        Dim response As String = ""
        If Parent.getVar(response, _OffsetBypass) = True Then
            If response.Equals("0") Then
                Bypass = False
            Else
                Bypass = True
            End If
        End If
    End Sub
    Overridable Sub ReadDepth()
        Dim response As String = ""
        If Parent.getVar(response, _OffsetDepth) = True Then
            ' Levels use the c_2_23 scale, and depth is not clamped.
            _Depth = ParseDouble(response) / c_2_23
        End If
    End Sub
    Sub ReadHold()
        Dim response As String = ""
        If Parent.getVar(response, _OffsetHold) = True Then
            Dim FC As Double
            FC = Parent.SampleRate / Parent.BlockSize
            ' Inverse of HoldTimeDSPCalc: if SampleRate/BlockSize is 750, a count of 1125 gives
            ' 1125/750 = 1.5, stored as 1500.
            _HoldTime = Math.Round(ParseDouble(response) / FC, 3) * 1000
        End If
    End Sub
    Sub ReadRelease()
        Dim response As String = ""
        If Parent.getVar(response, _OffsetRelease) = True Then
            Dim FC As Double
            Dim tmp As Double = ParseDouble(response) / c_2_31
            FC = Parent.SampleRate / Parent.BlockSize
            _ReleaseTime = (Math.Round((-1.0 / (FC * Math.Log(1.0 - tmp))), 3)) * 1000
        End If
    End Sub
    Sub ReadThresh()
        Dim response As String = ""
        If Parent.getVar(response, _OffsetThreshold) = True Then
            Dim tmp As Double = ParseDouble(response)
            _Threshold = tmp / c_2_23
            ' A threshold below -45 is clamped and written straight back, so the device value no
            ' longer lies below -45.
            If _Threshold < -45 Then
                _Threshold = -45
                WriteThresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Offsets run threshold, hold, depth, attack, release and bypass upward from StartingOffset,
    ''' so "200" gives "200" through "205". OffsetActive is not set here.
    ''' </summary>
    Overridable Sub SetAllRWOffsets(ByVal StartingOffset As String)
        _OffsetThreshold = StartingOffset
        _OffsetHold = CStr(CDbl(StartingOffset) + 1)
        _OffsetDepth = CStr(CDbl(StartingOffset) + 2)
        _OffsetAttack = CStr(CDbl(StartingOffset) + 3)
        _OffsetRelease = CStr(CDbl(StartingOffset) + 4)
        _OffsetBypass = CStr(CDbl(StartingOffset) + 5)
    End Sub

    Overridable Sub WriteAllRWValues()
        WriteAttack()
        WriteBypass()
        WriteDepth()
        WriteHold()
        WriteRelease()
        WriteThresh()
    End Sub
    Overridable Sub WriteAttack()
        Parent.setVar(_OffsetAttack, CInt(AttackDSPCalc()))
    End Sub
    Protected Function AttackDSPCalc() As Integer
        Dim FC As Double = Parent.SampleRate / Parent.BlockSize
        ' The Double expression is converted to the Integer return type here, so WriteAttack's
        ' CInt receives an already whole value.
        Return 1000.0 * (1.0 - Math.Exp(-1.0 / (_AttackTime * FC))) * c_2_31
    End Function
    Overridable Sub WriteBypass()
        Select Case Bypass
            Case True
                Parent.setVar(_OffsetBypass, "1")
            Case False
                Parent.setVar(_OffsetBypass, "0")
        End Select
    End Sub
    Overridable Sub WriteDepth()
        ' Depth and threshold are sent as Double products, while WriteAllValues passes them
        ' through CInt.
        Parent.setVar(_OffsetDepth, _Depth * c_2_23)
    End Sub
    Sub WriteHold()
        Parent.setVar(_OffsetHold, HoldTimeDSPCalc())
    End Sub
    Protected Function HoldTimeDSPCalc() As Integer
        Dim HoldCalc As Double
        Dim FC As Double = Parent.SampleRate / Parent.BlockSize
        ' Dividing by 1000 and multiplying by the block rate gives a block count: 1500 at a rate
        ' of 750 is 1125. CInt rounds to the nearest integer, ties to even.
        HoldCalc = _HoldTime / 1000
        HoldCalc *= FC
        Return CInt(HoldCalc)
    End Function
    Overridable Sub WriteRelease()
        Parent.setVar(_OffsetRelease, ReleaseDSPCalc())
    End Sub
    Protected Function ReleaseDSPCalc() As Integer
        Dim FC As Double = _Parent.SampleRate / _Parent.BlockSize
        Return 1000.0 * (1.0 - Math.Exp(-1.0 / (_ReleaseTime * FC))) * c_2_31
    End Function
    Sub WriteThresh()
        Parent.setVar(_OffsetThreshold, _Threshold * c_2_23)
    End Sub
    Overridable Sub ReadAllValues()
        Dim offsetArray() As String = New String() {_OffsetAttack, _OffsetBypass, _OffsetDepth, _OffsetHold, _OffsetRelease, _OffsetThreshold}
        Dim results()() As Object = Nothing
        Dim FC As Double
        Dim temp As Double

        ' Replies follow offsetArray's order, with the value at element 1. Each setting gets its
        ' single read's conversion plus a clamp: attack 1..1000, hold 10..10000, release 10..30000
        ' and threshold -45..0. Only the lower threshold clamp is written back to the device.
        If _Parent.getVarBulk(results, offsetArray) = True Then
            FC = Parent.SampleRate / Parent.BlockSize
            temp = CDbl(results(0)(1))
            _AttackTime = (Math.Round((-1.0 / (FC * Math.Log(1.0 - (temp / c_2_31)))), 3)) * 1000.0
            If _AttackTime < 1.0 Then
                _AttackTime = 1.0
            ElseIf _AttackTime > 1000.0 Then
                _AttackTime = 1000.0
            End If

            temp = CDbl(results(1)(1))
            ' Compared as a Double, so any nonzero reply means bypassed, just as ReadBypass treats
            ' anything but "0".
            If temp.Equals(0.0) Then
                _Bypass = False
            Else
                _Bypass = True
            End If

            temp = CDbl(results(2)(1))
            _Depth = temp / c_2_23

            temp = CDbl(results(3)(1))
            _HoldTime = (Math.Round(temp / FC, 3)) * 1000
            If _HoldTime < 10 Then
                _HoldTime = 10
            ElseIf _HoldTime > 10000 Then
                _HoldTime = 10000
            End If

            temp = CDbl(results(4)(1))
            _ReleaseTime = (Math.Round((-1.0 / (FC * Math.Log(1.0 - (temp / c_2_31)))), 3)) * 1000
            If _ReleaseTime < 10.0 Then
                _ReleaseTime = 10.0
            ElseIf _ReleaseTime > 30000 Then
                _ReleaseTime = 30000
            End If

            temp = CDbl(results(5)(1))
            _Threshold = temp / c_2_23
            If _Threshold < -45 Then
                _Threshold = -45
                WriteThresh()
            ElseIf _Threshold > 0 Then
                _Threshold = 0
            End If
        End If
    End Sub
    Overridable Sub WriteAllValues()
        If _Parent Is Nothing Then Exit Sub
        ' Clamps the local threshold before sending, so the stored setting changes too.
        If _Threshold < -45 Then _Threshold = -45

        Dim bypassInt As Integer = 0
        If _Bypass = True Then
            bypassInt = 1
        End If
        ' Six offset and value pairs, at indexes 0 to 5.
        Dim setArray(5)() As Object
        setArray(0) = New Object() {_OffsetAttack, AttackDSPCalc()}
        setArray(1) = New Object() {_OffsetBypass, bypassInt}
        setArray(2) = New Object() {_OffsetDepth, CInt(_Depth * c_2_23)}
        setArray(3) = New Object() {_OffsetHold, HoldTimeDSPCalc()}
        setArray(4) = New Object() {_OffsetRelease, ReleaseDSPCalc()}
        setArray(5) = New Object() {_OffsetThreshold, CInt(_Threshold * c_2_23)}
        _Parent.setVarBulk(setArray)
    End Sub

End Class

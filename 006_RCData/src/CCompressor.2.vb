''' <summary>
''' Mirrors one compressor's settings between local properties and a parent device reached through
''' IAmp, converting between user values and the integers the device stores. SetOffsets must run
''' first: it gives each parameter a consecutive address string, and every device read or write uses
''' those addresses with the parent's getVar/setVar or their bulk and read-only variants. Each Read
''' method parses the reply and hands it to a private Calc routine that converts and clamps it into
''' the backing field. Each Write method converts the field back with a DSPCalc routine or a fixed
''' scale. Read_Stats and Write_Stats save and restore the six user settings as XML elements with no
''' conversion.
''' </summary>
Public Class CCompressor
    Sub New()

    End Sub
    ''' <summary>
    ''' Only this constructor sets the parent; after the parameterless one, every device Read/Write
    ''' method returns at once until Parent is assigned.
    ''' </summary>
    Sub New(ByRef ParentAmp As IAmp)
        _Parent = ParentAmp
    End Sub

    '
    'Key Variables
    '
    Private _AttackTime As Double = 1
    Public Property AttackTime() As Double
        Get
            Return _AttackTime
        End Get
        Set(ByVal value As Double)
            _AttackTime = value
        End Set
    End Property
    Private _Bypass As Boolean
    Public Property Bypass() As Boolean
        Get
            Return _Bypass
        End Get
        Set(ByVal value As Boolean)
            _Bypass = value
        End Set
    End Property
    Private _Ratio As Double = 1
    Public Property Ratio() As Double
        Get
            Return _Ratio
        End Get
        Set(ByVal value As Double)
            _Ratio = value
        End Set
    End Property
    Private _ReleaseTime As Double = 10
    Public Property ReleaseTime() As Double
        Get
            Return _ReleaseTime
        End Get
        Set(ByVal value As Double)
            _ReleaseTime = value
        End Set
    End Property
    Private _SoftKnee As Double
    Public Property SoftKnee() As Double
        Get
            Return _SoftKnee
        End Get
        Set(ByVal value As Double)
            _SoftKnee = value
        End Set
    End Property
    Private _Threshold As Double
    Public Property Threshold() As Double
        Get
            Return _Threshold
        End Get
        Set(ByVal value As Double)
            _Threshold = value
        End Set
    End Property

    '
    ' Readonly variables
    '
    Private _Reduction As Integer
    ''' <summary>
    ''' Reduction and Region are filled only from the device's read-only values, by ReadReduction,
    ''' ReadRegion or ApplyReadROVals, and no method here writes them back.
    ''' </summary>
    Public Property Reduction() As Integer
        Get
            Return _Reduction
        End Get
        Set(ByVal value As Integer)
            _Reduction = value
        End Set
    End Property
    Private _Region As Integer
    Public Property Region() As Integer
        Get
            Return _Region
        End Get
        Set(ByVal value As Integer)
            _Region = value
        End Set
    End Property

    '
    'Global Data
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

    '
    'Offset Variables
    '
    Private _OffsetAttackTime As String
    Public Property OffsetAttack() As String
        Get
            Return _OffsetAttackTime
        End Get
        Set(ByVal value As String)
            _OffsetAttackTime = value
        End Set
    End Property
    Private _OffsetBypass As String
    Public Property OffsetBypass() As String
        Get
            Return _OffsetBypass
        End Get
        Set(ByVal value As String)
            _OffsetBypass = value
        End Set
    End Property
    Private _OffsetRatio As String
    Public Property OffsetRatio() As String
        Get
            Return _OffsetRatio
        End Get
        Set(ByVal value As String)
            _OffsetRatio = value
        End Set
    End Property
    Private _OffsetReleaseTime As String
    Public Property OffsetRelease() As String
        Get
            Return _OffsetReleaseTime
        End Get
        Set(ByVal value As String)
            _OffsetReleaseTime = value
        End Set
    End Property
    Private _OffsetSoft As String
    Public Property OffsetSoft() As String
        Get
            Return _OffsetSoft
        End Get
        Set(ByVal value As String)
            _OffsetSoft = value
        End Set
    End Property
    Private _OffsetThresh As String
    Public Property OffsetThresh() As String
        Get
            Return _OffsetThresh
        End Get
        Set(ByVal value As String)
            _OffsetThresh = value
        End Set
    End Property
    Private _OffsetReduction As String
    Public Property OffsetReduction() As String
        Get
            Return _OffsetReduction
        End Get
        Set(ByVal value As String)
            _OffsetReduction = value
        End Set
    End Property
    Private _OffsetRegion As String
    Public Property OffsetRegion() As String
        Get
            Return _OffsetRegion
        End Get
        Set(ByVal value As String)
            _OffsetRegion = value
        End Set
    End Property


    '
    ' Read/write one value
    '
    Public Sub ReadAttack()
        If _Parent Is Nothing Then Exit Sub

        Dim response As String = ""
        ' Only when getVar returns True is the field changed; on failure the previous value stays.
        If _Parent.getVar(response, _OffsetAttackTime) = True Then
            AttackCalc(Integer.Parse(response))
        End If
    End Sub
    Private Sub AttackCalc(ByVal val As Integer)
        ' Blocks per second. It is declared Integer, so a fractional SampleRate/BlockSize is
        ' rounded here, while AttackDSPCalc keeps it as a Double.
        Dim fc As Integer = _Parent.SampleRate / _Parent.BlockSize
        Dim valD As Double = CDbl(val)
        ' Undoes AttackDSPCalc step by step: dividing out 1000 and c_2_31 leaves the coefficient
        ' x, and then T = -1/(ln(1-x)*fc).
        Dim Tmp As Double = valD / 1000.0
        Tmp /= c_2_31
        Tmp = 1.0 - Tmp
        Tmp = Math.Log(Tmp)
        ' Example with fc = 750: the value 1000*c_2_31*(1-e^(-1/750)) gives x = 1-e^(-1/750), so
        ' ln(1-x) = -1/750 and T = 1.
        _AttackTime = -(1.0 / (Tmp * fc))

        ' The time is clamped to 1..1000. A zero device value gives negative infinity and a
        ' negative one gives a negative time, so both land on 1.
        If _AttackTime < 1.0 Then _AttackTime = 1.0
        If _AttackTime > 1000 Then _AttackTime = 1000
    End Sub
    Public Sub WriteAttack()
        If _Parent Is Nothing Then Exit Sub
        _Parent.setVar(_OffsetAttackTime, AttackDSPCalc())
    End Sub
    Private Function AttackDSPCalc()
        Dim FC As Double = _Parent.SampleRate / _Parent.BlockSize
        ' Forward form: the coefficient 1-e^(-1/(T*fc)) is scaled by 1000 and c_2_31. No return
        ' type is declared, so the Double comes back as Object.
        return 1000.0 * (1.0 - Math.Exp(-1.0/(_AttackTime*FC))) * c_2_31
    End Function

    '---

    Public Sub ReadBypass()
        If _Parent Is Nothing Then Exit Sub

        Dim response As String = ""
        If _Parent.getVar(response, _OffsetBypass) = True Then
            BypassCalc(Integer.Parse(response))
        End If
    End Sub
    Private Sub BypassCalc(ByVal val As Integer)
        ' Any nonzero device value counts as bypassed.
        If val = 0 Then
            _Bypass = False
        Else
            _Bypass = True
        End If
    End Sub
    Public Sub WriteBypass()
        If _Parent Is Nothing Then Exit Sub
        ' Sent as the strings "1" and "0"; WriteAllValues sends BypassDSPCalc's integers instead.
        Select Case _Bypass
            Case True
                _Parent.setVar(_OffsetBypass, "1")
            Case False
                _Parent.setVar(_OffsetBypass, "0")
        End Select
    End Sub
    Private Function BypassDSPCalc() As Integer
        if _bypass = True Then
            return 1
        Else
            return 0
        End If
    End Function

    '---

    Public Sub ReadRatio()
        If _Parent Is Nothing Then Exit Sub

        Dim response As String = ""
        If _Parent.getVar(response, _OffsetRatio) = True Then
            ' The string reply is converted to the Integer parameter implicitly by this call,
            ' where the other reads use Integer.Parse.
            RatioCalc(response)
        End If
    End Sub
    Private Sub RatioCalc(ByVal val As Integer)
        Dim Ratio As Double = CDbl(val)
        ' Inverse of RatioDSPCalc: ratio 4 is stored as c_2_31*(0.25-1) = -0.75*c_2_31, and
        ' -0.75+1 = 0.25 gives 1/0.25 = 4. A positive device value gives a ratio below 1, which
        ' the clamp raises to 1.
        _Ratio = 1.0 / ((Ratio / c_2_31) + 1.0)
        If _Ratio < 1.0 Then _Ratio = 1.0
        If _Ratio > 100.0 Then _Ratio = 100.0
    End Sub
    Public Sub WriteRatio()
        If _Parent Is Nothing Then Exit Sub

        _Parent.setVar(_OffsetRatio, RatioDSPCalc())
    End Sub
    Private Function RatioDSPCalc() As Integer

        ' Ratio 1 maps to 0 and higher ratios to negative values; the Double result is converted
        ' to the Integer return type.
        return c_2_31 * (1.0 / _Ratio - 1.0)
    End Function

    '---

    Public Sub ReadRelease()
        If _Parent Is Nothing Then Exit Sub

        Dim response As String = ""
        If _Parent.getVar(response, _OffsetReleaseTime) = True Then
            ReleaseCalc(Integer.Parse(response))
        End If
    End Sub
    ''' <summary>
    ''' Inverse of ReleaseDSPCalc, in the same log form as AttackCalc. The time is rounded to 3
    ''' places, then clamped to 10..30000.
    ''' </summary>
    Private Sub ReleaseCalc(ByVal val As Integer)
        Dim fc As Integer = _Parent.SampleRate / _Parent.BlockSize
        Dim temp As Double = val / 1000.0 / c_2_31
        _ReleaseTime = Math.Round(-1.0 / (fc * Math.Log(1.0 - temp)), 3)
        If _ReleaseTime < 10.0 Then _ReleaseTime = 10.0
        If _ReleaseTime > 30000 Then _ReleaseTime = 30000
    End Sub
    Public Sub WriteRelease()
        If _Parent Is Nothing Then Exit Sub
        ' Storing ReleaseDSPCalc's Double in an Integer rounds it to the nearest whole number,
        ' ties to even, before it is sent.
        Dim CalcVal As Integer = ReleaseDSPCalc()
        _Parent.setVar(_OffsetReleaseTime, CalcVal)
    End Sub
    Private Function ReleaseDSPCalc() As Double
        Dim fc As Double = _Parent.SampleRate / _Parent.BlockSize
        Return 1000 * (1 - Math.Exp(-1 / (_ReleaseTime * fc))) * c_2_31
    End Function

    '---

    Public Sub ReadSoft()
        If _Parent Is Nothing Then Exit Sub

        Dim response As String = ""
        If _Parent.getVar(response, _OffsetSoft) = True Then
            SoftCalc(Integer.Parse(response))
        End If
    End Sub
    Private Sub SoftCalc(ByVal val As Integer)
        Dim tmp As Double = val
        ' The device keeps soft knee scaled by 8388608, so 6 is stored as 50331648; the result is
        ' clamped to 0..24.
        _SoftKnee = tmp / 8388608.0
        If _SoftKnee < 0 Then _SoftKnee = 0
        If _SoftKnee > 24 Then _SoftKnee = 24
    End Sub
    Public Sub WriteSoft()
        If _Parent Is Nothing Then Exit Sub
        ' Sent as a Double here, while WriteAllValues sends the same product through CInt.
        Dim CalcValue As Double = _SoftKnee * 8388608.0
        _Parent.setVar(_OffsetSoft, CalcValue)
    End Sub
    Public Sub ReadThresh()
        If _Parent Is Nothing Then Exit Sub

        Dim response As String = ""
        If _Parent.getVar(response, _OffsetThresh) = True Then
            ThreshCalc(Integer.Parse(response))
        End If
    End Sub
    Private Sub ThreshCalc(ByVal val As Integer)
        Dim tmp As Double = val
        ' Same 8388608 scale as soft knee, clamped to -100..23; for example, -10 corresponds to
        ' -83886080.
        _Threshold = tmp / 8388608.0
        If _Threshold < -100.0 Then _Threshold = -100.0
        If _Threshold > 23 Then _Threshold = 23
    End Sub
    Public Sub WriteThresh()
        If _Parent Is Nothing Then Exit Sub
        Dim CalcValue As Double = _Threshold
        CalcValue *= 8388608.0
        _Parent.setVar(_OffsetThresh, CalcValue)
    End Sub

    '---

    Public Sub ReadReduction()
        If _Parent Is Nothing Then Exit Sub

        Dim response As String = ""
        If _Parent.getVarRO(response, _OffsetReduction) = True Then
            Dim tmp As Double = ParseDouble(response)
            tmp /= c_2_31
            ' A zero ratio would make Log10 return negative infinity, so it maps to 0 instead.
            ' Otherwise the value becomes 20*log10: 0.5 gives -6.02, rounded to -6.
            If tmp = 0.0 Then
                _Reduction = 0
            Else
                _Reduction = CInt(Math.Round(20.0 * Math.Log10(tmp)))
            End If
        End If
    End Sub

    Public Sub ReadRegion()
        If _Parent Is Nothing Then Exit Sub

        Dim response As String = ""
        If _Parent.getVarRO(response, _OffsetRegion) = True Then
            _Region = Integer.Parse(response)
        End If
    End Sub

    '
    'Read/write statistics
    '
    Public Sub Read_Stats(ByRef infile As System.Xml.XmlReader)
        Try
            ' Starts on the current node and loops until the enclosing end element. ReadString
            ' takes each known element's text and Read then advances, and unknown names are
            ' skipped. Values go through the property setters without the clamping the Calc
            ' routines apply.
            While infile.NodeType <> Xml.XmlNodeType.EndElement
                Select Case infile.Name
                    Case "attack"
                        AttackTime = CDbl(infile.ReadString)
                    Case "bypass"
                        Bypass = CBool(infile.ReadString)
                    Case "ratio"
                        Ratio = CDbl(infile.ReadString)
                    Case "release"
                        ReleaseTime = CDbl(infile.ReadString)
                    Case "softknee"
                        SoftKnee = CDbl(infile.ReadString)
                    Case "threshold"
                        Threshold = CDbl(infile.ReadString)
                End Select
                infile.Read()
            End While
        Catch ex As Exception
            ' Any failure is shown in a message box and swallowed, and settings read before it
            ' keep their new values.
            MsgBox("Error reading compressor stats: failed on " & infile.Name, MsgBoxStyle.MsgBoxSetForeground)
        End Try
    End Sub
    ''' <summary>
    ''' Element names must match the ones Read_Stats looks for. Exceptions are passed on to the
    ''' caller, so a failed write is not mistaken for a complete file.
    ''' </summary>
    Public Sub Write_Stats(ByRef outfile As System.Xml.XmlWriter)
        Try
            ' CStr here and CDbl in Read_Stats both use the current culture, so a file reads back
            ' as written under the same culture settings.
            outfile.WriteElementString("attack", CStr(AttackTime))
            outfile.WriteElementString("bypass", CStr(Bypass))
            outfile.WriteElementString("ratio", CStr(Ratio))
            outfile.WriteElementString("release", CStr(ReleaseTime))
            outfile.WriteElementString("softknee", CStr(SoftKnee))
            outfile.WriteElementString("threshold", CStr(Threshold))
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Public Sub SetOffsets(ByVal StartingOffsetRW As String, ByVal StartingOffsetRO As String)
        ' Addresses are numeric strings, and each setting after threshold is one higher: "100"
        ' gives soft "101", ratio "102", attack "103", release "104" and bypass "105". The
        ' read-only block holds region, then reduction.
        _OffsetThresh = StartingOffsetRW
        _OffsetSoft = CStr(CDbl(StartingOffsetRW) + 1)
        _OffsetRatio = CStr(CDbl(StartingOffsetRW) + 2)
        _OffsetAttackTime = CStr(CDbl(StartingOffsetRW) + 3)
        _OffsetReleaseTime = CStr(CDbl(StartingOffsetRW) + 4)
        _OffsetBypass = CStr(CDbl(StartingOffsetRW) + 5)

        _OffsetRegion = StartingOffsetRO
        _OffsetReduction = CStr(CDbl(StartingOffsetRO) + 1)
    End Sub
    '
    'RW vals only
    '
    Public Sub ReadAllRWValues()
        ' Six separate device queries; ReadAllValues fetches the same settings in one bulk call.
        ReadAttack()
        ReadBypass()
        ReadRatio()
        ReadRelease()
        ReadSoft()
        ReadThresh()
    End Sub
    Public Sub WriteAllRWValues()
        WriteAttack()
        WriteBypass()
        WriteRatio()
        WriteRelease()
        WriteSoft()
        WriteThresh()
    End Sub

    '
    'All values
    '
    Public Sub ReadAllValues()
        If _Parent Is Nothing Then Exit Sub

        ' The order of this array fixes the index used for each reply below. Element 1 of each
        ' reply holds the value, which is converted implicitly to the Calc routine's Integer
        ' parameter.
        Dim dataArr() As String = New String() {_OffsetAttackTime, _OffsetBypass, _OffsetRatio, _OffsetReleaseTime, _OffsetSoft, _OffsetThresh}
        Dim retArr()() As Object = Nothing
        If _Parent.getVarBulk(retArr, dataArr) = True Then
            AttackCalc(retArr(0)(1))
            BypassCalc(retArr(1)(1))
            RatioCalc(retArr(2)(1))
            ReleaseCalc(retArr(3)(1))
            SoftCalc(retArr(4)(1))
            ThreshCalc(retArr(5)(1))
        End If
    End Sub
    Public Sub WriteAllValues()
        If _Parent Is Nothing Then Exit Sub

        ' Params(5) declares six entries, indexes 0 to 5, each an offset and value pair.
        Dim Params(5)() As Object
        Params(0) = New Object() {_OffsetAttackTime, AttackDSPCalc()}
        Params(1) = New Object() {_OffsetBypass, BypassDSPCalc()}
        Params(2) = New Object() {_OffsetRatio, RatioDSPCalc()}
        Params(3) = New Object() {_OffsetReleaseTime, ReleaseDSPCalc()}
        ' CInt rounds to the nearest integer, ties to even.
        Params(4) = New Object() {_OffsetSoft, CInt(_SoftKnee * 8388608)}
        Params(5) = New Object() {_OffsetThresh, CInt(_Threshold * 8388608)}

        _Parent.setVarBulk(Params)
    End Sub

    '
    ' External only (legacy)
    '
    Public Sub ApplyReadROVals(ByVal vals() As Integer)
        ' Expects exactly a region and a raw reduction; any other length leaves both unchanged. A
        ' region outside 0..2 is ignored while the reduction is still applied.
        If vals.Length <> 2 Then Exit Sub

        If vals(0) >= 0 And vals(0) < 3 Then
            _Region = vals(0)
        End If

        Dim tmp As Double = vals(1)
        tmp /= c_2_31
        If tmp = 0.0 Then
            _Reduction = 0
        Else
            _Reduction = CInt(Math.Round(20.0 * Math.Log10(tmp)))
        End If
    End Sub

End Class

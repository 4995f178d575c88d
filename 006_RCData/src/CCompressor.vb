''' <summary>
''' Compressor Gain Stage
''' </summary>
Public Class CCompressor
    ''' <summary>
    ''' Fields hold user-facing units. The Offset strings hold the device variable addresses that
    ''' SetOffsets fills in.
    ''' </summary>
    Private _AttackTime As Double = 1.0#            'time
    Private _Bypass As Boolean                      'bool
    Private _Ratio As Double = 1.0#                 'gain factor
    Private _ReleaseTime As Double = 10.0#          'time
    Private _SoftKnee As Double                     'threshold
    Private _Threshold As Double                    'audio level
    Private _Reduction As Integer                   'value of gain reduction
    Private _Region As Integer                      'region of reduction

    Private _Parent As IAmp
    Private _OffsetAttackTime As String
    Private _OffsetBypass As String
    Private _OffsetRatio As String
    Private _OffsetReleaseTime As String
    Private _OffsetSoft As String
    Private _OffsetThresh As String
    Private _OffsetReduction As String
    Private _OffsetRegion As String
#Region "constructors"
    ''' <summary>
    ''' Defaults equal the floors the read conversions clamp to: attack 1, ratio 1, release 10.
    ''' </summary>
    Sub New()
        Me._AttackTime = 1.0#
        Me._Ratio = 1.0#
        Me._ReleaseTime = 10.0#
    End Sub
    ''' <summary>
    ''' The parent amp supplies sample rate, block size and variable access. Read and Write methods
    ''' that check for it do nothing while it is Nothing.
    ''' </summary>
    Sub New(ByRef ParentAmp As IAmp)
        Me.New()
        _Parent = ParentAmp
    End Sub
#End Region

#Region "Properties"
    Public Property AttackTime() As Double                      'msec 1 to 1000
        Get
            Return _AttackTime
        End Get
        Set(ByVal Value As Double)
            _AttackTime = Value
        End Set
    End Property
    Public Property Bypass() As Boolean
        Get
            Return _Bypass
        End Get
        Set(ByVal Value As Boolean)
            _Bypass = Value
        End Set
    End Property
    ''' <summary>
    ''' Values read from the device are clamped to 1..100.
    ''' </summary>
    Public Property Ratio() As Double                           'fx: ratio(x)=1/((x/186as)+1) 'x:-999&1000
        Get
            Return _Ratio
        End Get
        Set(ByVal Value As Double)
            _Ratio = Value
        End Set
    End Property
    ''' <summary>
    ''' Values read from the device are clamped to 10..30000 ms.
    ''' </summary>
    Public Property ReleaseTime() As Double                     'msec  resolution msec 'fx: .999057056-999999999 by .999057056
        Get
            Return _ReleaseTime
        End Get
        Set(ByVal Value As Double)
            _ReleaseTime = Value
        End Set
    End Property
    Public Property SoftKnee() As Double                        'dB 'x: 0-186
        Get
            Return _SoftKnee
        End Get
        Set(ByVal Value As Double)
            _SoftKnee = Value
        End Set
    End Property
    Public Property Threshold() As Double                        'db 'x: -100-23
        Get
            Return _Threshold
        End Get
        Set(ByVal Value As Double)
            _Threshold = Value
        End Set
    End Property
    Public Property Reduction() As Integer
        Get
            Return _Reduction
        End Get
        Set(ByVal Value As Integer)
            _Reduction = Value
        End Set
    End Property
    Public Property Region() As Integer
        Get
            Return _Region
        End Get
        Set(ByVal Value As Integer)
            _Region = Value
        End Set
    End Property

    Public Property Parent() As IAmp
        Get
            Return _Parent
        End Get
        Set(ByVal Value As IAmp)
            _Parent = Value
        End Set
    End Property

    Public Property OffsetAttack() As String
        Get
            Return _OffsetAttackTime
        End Get
        Set(ByVal Value As String)
            _OffsetAttackTime = Value
        End Set
    End Property
    Public Property OffsetBypass() As String
        Get
            Return _OffsetBypass
        End Get
        Set(ByVal Value As String)
            _OffsetBypass = Value
        End Set
    End Property
    Public Property OffsetRatio() As String
        Get
            Return _OffsetRatio
        End Get
        Set(ByVal Value As String)
            _OffsetRatio = Value
        End Set
    End Property
    Public Property OffsetRelease() As String
        Get
            Return _OffsetReleaseTime
        End Get
        Set(ByVal Value As String)
            _OffsetReleaseTime = Value
        End Set
    End Property
    Public Property OffsetSoft() As String
        Get
            Return _OffsetSoft
        End Get
        Set(ByVal Value As String)
            _OffsetSoft = Value
        End Set
    End Property
    Public Property OffsetThresh() As String
        Get
            Return _OffsetThresh
        End Get
        Set(ByVal Value As String)
            _OffsetThresh = Value
        End Set
    End Property
    Public Property OffsetReduction() As String
        Get
            Return _OffsetReduction
        End Get
        Set(ByVal Value As String)
            _OffsetReduction = Value
        End Set
    End Property
    Public Property OffsetRegion() As String
        Get
            Return _OffsetRegion
        End Get
        Set(ByVal Value As String)
            _OffsetRegion = Value
        End Set
    End Property
#End Region

#Region "read"
    Public Sub ReadAttack()
        If _Parent Is Nothing Then Exit Sub
        Dim val As String = ""
        ' If getVar fails, the stored value stays as it was. A reply that is not plain integer
        ' text makes Integer.Parse throw.
        If _Parent.getVar(val, _OffsetAttackTime) = True Then AttackCalc(Integer.Parse(val))
    End Sub
    ''' <summary>
    ''' r: milliseconds
    ''' </summary>
    ''' <param name="val"> int from 0 to 10000</param>
    Private Sub AttackCalc(ByVal val As Integer)
        ' Assigning to Integer rounds the frames-per-second quotient to a whole number, e.g. 44100
        ' / 64 = 689.0625 becomes 689.
        Dim iNFrames As Integer = _Parent.SampleRate / _Parent.BlockSize        'how many blocks occur in 1 second
        'attack = exp(-1 / (attacktime * nframes_persecond))
        'attacktime = -1 / (nframes_persec * ln(attack)))
        Dim attacksample As Double = val / 1000.0#                              'convert to a percentage
        ' This undoes AttackDSPCalc. Dividing by 1000 and by 2^31 gives 1 - exp(-1/(t*N)), and the
        ' next lines solve that for t.
        attacksample /= 2147483648.0#
        attacksample = 1.0# - attacksample                                            'the reading is an inverse then the dspcalc                      
        attacksample = Math.Log(attacksample)
        AttackTime = -1 / (attacksample * iNFrames)
        ' A raw 0 makes the log 0 and the division -Infinity, and negative raws give negative
        ' times. The floor turns both into 1.
        If AttackTime < 1 Then AttackTime = 1                                   'double checking the bounds
        If AttackTime > 1000 Then AttackTime = 1000
    End Sub

    Public Sub ReadBypass()
        If _Parent Is Nothing Then Exit Sub
        Dim val As String = ""
        If _Parent.getVar(val, _OffsetBypass) = True Then BypassCalc(Integer.Parse(val))   '0 or 1
    End Sub
    Private Sub BypassCalc(ByVal val As Integer)
        If val = 0 Then
            Bypass = False
        Else
            Bypass = True
        End If
    End Sub

    Public Sub ReadRatio()
        If _Parent Is Nothing Then Exit Sub
        Dim val As String = ""
        ' CInt accepts decimal text and rounds it, unlike the Integer.Parse used by the other
        ' reads.
        If _Parent.getVar(val, _OffsetRatio) = True Then RatioCalc(CInt(val))     '0 to 2147483647
    End Sub
    Private Sub RatioCalc(ByVal val As Integer)
        'rval = (1/((x/186))+1)    //x[0,2^31]
        'rval = (1/((x/186)+1)-1)*2^31    //x[0,2^31]
        'x = (1.0/ratio - 1) * 2147483648
        Dim conval As Double = val
        ' Ratios of 1 or more come from raws in (-2^31, 0]. E.g. -1610612736 / 2^31 = -0.75, and 1
        ' / 0.25 = 4. Non-negative raws give at most 1 and end at the floor.
        Ratio = 1.0# / ((conval / 2147483648.0#) + 1.0#)      'a percentage
        If Ratio < 1 Then Ratio = 1.0#
        If Ratio > 100 Then Ratio = 100.0#
    End Sub

    Public Sub ReadRelease()
        If _Parent Is Nothing Then Exit Sub
        Dim val As String = ""
        If _Parent.getVar(val, _OffsetReleaseTime) = True Then ReleaseCalc(Integer.Parse(val))
    End Sub
    Private Sub ReleaseCalc(ByVal val As Integer)
        'ReleaseCalc() = (1/(ln(1-(x/2^31)*numframes_per_sec)))'x[0,2^31]
        'do in reverse... x = exp(-1/(release_time * nframes_per_sec)) * 2147483648        (release_time in seconds)
        'release_time = -1 / (ln(x/2147483648)* frames_per_sec)
        'x as a percentage
        Dim rval As Integer = _Parent.SampleRate / _Parent.BlockSize 'how many frames in a second
        ' rval is already rounded to whole frames per second. This undoes ReleaseDSPCalc, as
        ' AttackCalc undoes AttackDSPCalc: dividing by 1000 and by 2^31 gives 1 - exp(-1/(t*N)).
        Dim conval As Double = val / 1000.0# / 2147483648.0#
        ' The time is rounded to 3 places.
        ReleaseTime = Math.Round(-1.0# / (rval * Math.Log(1.0# - conval)), 3)      'msec
        ' A raw 0 gives -Infinity and negative raws give negative times. The 10 ms floor catches
        ' both.
        If ReleaseTime < 10.0# Then ReleaseTime = 10.0#
        If ReleaseTime > 30000.0# Then ReleaseTime = 30000.0#
    End Sub

    Public Sub ReadSoft()
        If _Parent Is Nothing Then Exit Sub
        Dim val As String = ""
        If _Parent.getVar(val, _OffsetSoft) = True Then SoftCalc(Integer.Parse(val))      '0 to 186
    End Sub
    Private Sub SoftCalc(ByVal val As Integer)
        'SoftCalc() = (x / 2^23)              'give the percentage of total dB as a range [0,2^31] for x
        Dim conval As Double = val
        ' The scale is 2^23 counts per dB, so 6 dB is 50331648 and the 24 dB ceiling is 201326592.
        SoftKnee = conval / 8388608.0#          '2^23   'this divisor range is really -100dB to 23dB. the softknee maxes at 24dB though??!!
        If SoftKnee < 0 Then SoftKnee = 0.0#    'minimum
        If SoftKnee > 24 Then SoftKnee = 24.0#  'maximum
    End Sub

    Public Sub ReadThresh()
        If _Parent Is Nothing Then Exit Sub
        Dim val As String = ""
        If _Parent.getVar(val, _OffsetThresh) = True Then ThreshCalc(Integer.Parse(val))
    End Sub
    Private Sub ThreshCalc(ByVal val As Integer)
        'ThreshCalc() = (x / 2^23)            'give the actual dB as a signed value for x
        Dim conval As Double = val
        ' This uses the same signed 2^23-per-dB scale. -100 dB is -838860800 and 23 dB is
        ' 192937984, both inside Int32.
        Threshold = conval / 8388608.0#         '2^23   'this divisor range is really -100dB to 23dB. the softknee maxes at 24dB though??!!
        If Threshold < -100.0# Then Threshold = -100.0#     'minimum
        If Threshold > 23 Then Threshold = 23.0#         'maximum
    End Sub

    Public Sub ReadReduction()
        If _Parent Is Nothing Then Exit Sub
        Dim conval As Double, val As String = ""
        ' Reduction and region live in the read-only block, so they use getVarRO and have no write
        ' counterpart.
        If _Parent.getVarRO(val, _OffsetReduction) = True Then
            conval = Utils.ParseDouble(val)
            ' The result is whole dB against full scale: raw 2^30 gives 20*log10(0.5) = -6.02,
            ' which rounds to -6. Zero maps to 0 because Log10(0) is -Infinity, which cannot be
            ' stored in the Integer.
            conval /= 2147483648.0#
            'ReductionCalc() = 20 * log10( x / 2^31) (for x output of entire 48-bit buffer)
            If conval = 0 Then Reduction = 0 Else Reduction = Math.Round(20 * Math.Log10(conval), 0)
        End If
    End Sub
    Public Sub ReadRegion()
        If _Parent Is Nothing Then Exit Sub
        Dim val As String = ""
        If _Parent.getVarRO(val, _OffsetRegion) = True Then Me._Region = Integer.Parse(val)
    End Sub
#End Region

#Region "Load Save"
    ''' <summary>
    ''' The reader must already be inside the compressor element. The loop stops at the first
    ''' end-element node it rests on, and unknown names are skipped. CDbl and CBool parse in the
    ''' current culture. On an exception, a message box is shown and fields already loaded keep
    ''' their new values.
    ''' </summary>
    Public Sub Read_Stats(ByRef infile As System.Xml.XmlReader)
        Try
            Do While infile.NodeType <> Xml.XmlNodeType.EndElement
                Select Case infile.Name
                    Case "attack" : AttackTime = CDbl(infile.ReadString())
                    Case "bypass" : Bypass = CBool(infile.ReadString())
                    Case "ratio" : Ratio = CDbl(infile.ReadString())
                    Case "release" : ReleaseTime = CDbl(infile.ReadString())
                    Case "softknee" : SoftKnee = CDbl(infile.ReadString())
                    Case "threshold" : Threshold = CDbl(infile.ReadString())
                End Select
                infile.Read()
            Loop
        Catch ex As Exception
            MsgBox("Error reading compressor stats: failed on " & infile.Name, MsgBoxStyle.MsgBoxSetForeground)
        End Try
    End Sub
    ''' <summary>
    ''' Values become text through implicit conversion in the current culture, with Bypass as True
    ''' or False, matching the parsing in Read_Stats. Any exception is passed on to the caller.
    ''' </summary>
    Public Sub Write_Stats(ByRef outfile As System.xml.XmlWriter)
        Try
            outfile.WriteElementString("attack", AttackTime)
            outfile.WriteElementString("bypass", Bypass)
            outfile.WriteElementString("ratio", Ratio)
            outfile.WriteElementString("release", ReleaseTime)
            outfile.WriteElementString("softknee", SoftKnee)
            outfile.WriteElementString("threshold", Threshold)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The RW block is threshold +0, soft knee +1, ratio +2, attack +3, release +4, bypass +5. The
    ''' RO block is region +0, reduction +1. E.g. RW "40" gives soft "41" through bypass "45".
    ''' Offsets must be numeric text because they are parsed as Double.
    ''' </summary>
    Public Sub SetOffsets(ByVal StartingOffsetRW As String, ByVal StartingOffsetRO As String)
        'Ok Figure out the offsets for everything from the init global offsets
        _OffsetThresh = StartingOffsetRW                                    'thresh
        _OffsetSoft = CType(CType(StartingOffsetRW, Double) + 1, String)    'soft
        _OffsetRatio = CType(CType(StartingOffsetRW, Double) + 2, String)   'ratio
        _OffsetAttackTime = CType(CType(StartingOffsetRW, Double) + 3, String)   'attacktime
        _OffsetReleaseTime = CType(CType(StartingOffsetRW, Double) + 4, String)  'releasetime
        _OffsetBypass = CType(CType(StartingOffsetRW, Double) + 5, String)  'bypass

        _OffsetRegion = StartingOffsetRO
        _OffsetReduction = CType(CType(StartingOffsetRO, Double) + 1, String)   'gain reduction
    End Sub

    ''' <summary>
    ''' This makes six separate device reads; ReadAllValues fetches the same variables in one bulk
    ''' call.
    ''' </summary>
    Public Sub ReadAllRWValues()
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

#End Region

#Region "Write"
    Public Sub WriteAttack()
        If _Parent Is Nothing Then Exit Sub
        _Parent.setVar(_OffsetAttackTime, CStr(AttackDSPCalc()))
    End Sub
    Private Function AttackDSPCalc()
        'attack = exp(-1 / (attacktime * nframes_persecond))
        Dim iNFrames As Double = _Parent.SampleRate / _Parent.BlockSize        'how many blocks occur in 1 second
        ' With N = 750 and t = 10: 1 - exp(-1/7500) = 1.33324e-4, times 1000 = 0.133324, times
        ' 2^31 ≈ 286312064. AttackCalc reverses these steps back to 10.
        Return ((((1.0# - Math.Exp(-1 / (_AttackTime * iNFrames))) * 1000)) * 2147483648)      'normalizes the value and converts to our hex val
    End Function

    ''' <summary>
    ''' Sends "1" when bypassed and "0" otherwise. BypassCalc reads any non-zero reply as bypassed.
    ''' </summary>
    Public Sub WriteBypass()
        If _Parent Is Nothing Then Exit Sub
        Select Case _Bypass
            Case True : _Parent.setVar(_OffsetBypass, "1")
            Case False : _Parent.setVar(_OffsetBypass, "0")
        End Select
    End Sub
    Private Function BypassDSPCalc() As Integer           'converts to a boolean value of 0 or 1 (off or on)
        If _Bypass = True Then Return 1
        Return 0
    End Function

    Public Sub WriteRatio()
        If _Parent Is Nothing Then Exit Sub
        _Parent.setVar(_OffsetRatio, RatioDSPCalc.ToString)
    End Sub
    ''' <summary>
    ''' Inverse of RatioCalc: ratio 4 gives 2^31 * (0.25 - 1) = -1610612736, and ratio 1 gives 0.
    ''' Ratio must exceed 0.5, or the result reaches 2^31 and the Integer return conversion throws.
    ''' </summary>
    Private Function RatioDSPCalc() As Integer
        'rval = (1/((x/186))+1)    //x[0,2^31]
        Return (2147483648 * ((1 / _Ratio) - 1))
    End Function

    Public Sub WriteRelease()
        If _Parent Is Nothing Then Exit Sub
        Dim DSPVal As Integer = ReleaseDSPCalc()                        'release time in encoded format
        _Parent.setVar(_OffsetReleaseTime, DSPVal.ToString)
    End Sub
    Private Function ReleaseDSPCalc() As Double
        Dim rval As Double = _Parent.SampleRate / _Parent.BlockSize        'number frames in a second

        'ReleaseCalc() = (1/(ln(1-(x/2^31)*numframes_per_sec)))          'x[0,2^31]
        'do in reverse... x = exp(-1/(release_time * nframes_per_sec)) * 2147483648        (release_time in seconds)
        Return ((1000 * (1.0# - Math.Exp(-1 / (_ReleaseTime * rval)))) * 2147483648.0#)     'milliseconds converted to an encoded value, based off frames
    End Function

    Public Sub WriteSoft()
        If _Parent Is Nothing Then Exit Sub
        ' This is the same 2^23-per-dB scale that SoftCalc divides by, e.g. 6 dB is sent as
        ' 50331648.
        Dim ocVal As Double = _SoftKnee * 8388608.0#        'setting to an encoded value based on a global max of 24dB (value 2^31)
        _Parent.setVar(_OffsetSoft, CType(ocVal, String))         '2^23
    End Sub

    Public Sub WriteThresh()
        If _Parent Is Nothing Then Exit Sub
        Dim ocVal As Double
        ' For example, -20 dB is sent as -167772160.
        ocVal = _Threshold                                  'setting to an encoder value based on a global range +/- 100dB (value 2^23)
        ocVal *= 8388608.0#                 '2^23
        _Parent.setVar(_OffsetThresh, CType(ocVal, String))
    End Sub
#End Region

#Region "Simplifiers Bulk"
    Public Sub ReadAllValues()
        If _Parent Is Nothing Then Exit Sub
        ' Each offset's position in cmd decides which conversion its reply goes to below, so this
        ' array and the Vals indexes must change together. Only element 1 of each reply is used as
        ' the value.
        Dim cmd() As String = New String() {_OffsetAttackTime, _OffsetBypass, _OffsetRatio, _
            _OffsetReleaseTime, _OffsetSoft, _OffsetThresh}
        Dim Vals()() As Object = Nothing
        ' A failed bulk read leaves every value unchanged.
        If _Parent.getVarBulk(Vals, cmd) = True Then
            AttackCalc(CType(Vals(0)(1), Integer))
            BypassCalc(CType(Vals(1)(1), Integer))
            RatioCalc(CType(Vals(2)(1), Integer))
            ReleaseCalc(CType(Vals(3)(1), Integer))
            SoftCalc(CType(Vals(4)(1), Integer))
            ThreshCalc(CType(Vals(5)(1), Integer))
        End If
    End Sub

    Public Sub WriteAllValues()
        If _Parent Is Nothing Then Exit Sub
        ' Pairs of {offset, encoded value} in the same order as ReadAllValues. CInt rounds soft
        ' knee and threshold to the nearest integer, with halves going to even.
        Dim AllSet(5)() As Object
        AllSet(0) = New Object() {_OffsetAttackTime, AttackDSPCalc()}
        AllSet(1) = New Object() {_OffsetBypass, BypassDSPCalc()}
        AllSet(2) = New Object() {_OffsetRatio, RatioDSPCalc()}
        AllSet(3) = New Object() {_OffsetReleaseTime, ReleaseDSPCalc()}
        AllSet(4) = New Object() {_OffsetSoft, CInt(_SoftKnee * 8388608.0#)}
        AllSet(5) = New Object() {_OffsetThresh, CInt(_Threshold * 8388608.0#)}
        _Parent.setVarBulk(AllSet)
    End Sub

    ''' <summary>
    ''' Expects the read-only pair in block order, region then reduction; any other length is
    ''' ignored. Reduction uses the same dB conversion and zero guard as ReadReduction.
    ''' </summary>
    Public Sub ApplyReadROVals(ByVal vals() As Integer)
        If vals.Length <> 2 Then Exit Sub
        ' Region values outside 0 to 2 are dropped, keeping the previous region.
        If vals(0) >= 0 And vals(0) < 3 Then Me._Region = vals(0)
        Dim conval As Double = vals(1) / 2147483648.0#
        If conval = 0 Then Reduction = 0 Else Reduction = Math.Round(20 * Math.Log10(conval), 0)
    End Sub
#End Region

End Class

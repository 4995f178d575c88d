''' <summary>
''' This class mirrors one ducker block in amp memory. Settings live in local fields: Read* calls
''' pull them from the amp, Write* calls push them, and Read_Stats/Write_Stats move them through
''' XML. Most members use Parent without a check, so it must be set first. WriteAllValues is the
''' only member that returns quietly when Parent is Nothing.
''' </summary>
Public Class CDucker

    Public Sub New()

    End Sub

    Public Sub New(ByRef ParentAmp As IAmp)
        _Parent = ParentAmp

    End Sub

    Protected _Parent As IAmp
    Public Property Parent() As IAmp
        Get
            Return _Parent
        End Get
        Set(ByVal value As IAmp)
            _Parent = value
        End Set
    End Property

    Public ReadOnly Property Active() As Boolean
        Get
            'Read this back from the Amp every time; make sure PusherBar is always up-to-date
            Dim TmpResp As String = ""
            ' There is no cached value: every Get queries the amp. A failed read, or any reply
            ' other than "0" or "1", reports False.
            If Parent.getVarRO(TmpResp, _OffsetActive) Then
                Select Case TmpResp
                    Case "0"
                        Return False
                    Case "1"
                        Return True
                    Case Else
                        Return False
                        'unknown value?
                End Select
            Else
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' Time, in ms, for the DucKer to become fully active after the threshold is exceeded
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AttackTime() As Double
        Get
            Return _AttackTime
        End Get
        Set(ByVal value As Double)
            _AttackTime = value
        End Set
    End Property
    Protected _AttackTime As Double = 10.0   'min 1, max 1000

    ''' <summary>
    ''' If True, DucKer has been disabled
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Bypass() As Boolean
        Get
            Return _Bypass
        End Get
        Set(ByVal value As Boolean)
            _Bypass = value
        End Set
    End Property
    Protected _Bypass As Boolean = True

    ''' <summary>
    ''' Maximum attenuation of the DucKer in the non-active state, in dB
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Depth() As Double
        Get
            Return _Depth
        End Get
        Set(ByVal value As Double)
            _Depth = value
        End Set
    End Property
    Protected _Depth As Double = -80.0   'min -45, max 0

    ''' <summary>
    ''' Time, in ms, between signal dropping below the threshold and the DucKer becoming inactive
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HoldTime() As Double
        Get
            Return _HoldTime
        End Get
        Set(ByVal value As Double)
            _HoldTime = value
        End Set
    End Property
    Protected _HoldTime As Double = 1500   'min 10, max 10000

    ''' <summary>
    ''' Amp memory location for the current state; Read-only
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property OffsetActive() As String
        Get
            Return _OffsetActive
        End Get
        Set(ByVal value As String)
            _OffsetActive = value
        End Set
    End Property
    Protected _OffsetActive As String

    ''' <summary>
    ''' Amp memory location for the DucKer attack time
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property OffsetAttack() As String
        Get
            Return _OffsetAttack
        End Get
        Set(ByVal value As String)
            _OffsetAttack = value
        End Set
    End Property
    Protected _OffsetAttack As String

    ''' <summary>
    ''' Amp memory location for the DucKer bypass state
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property OffsetBypass() As String
        Get
            Return _OffsetBypass
        End Get
        Set(ByVal value As String)
            _OffsetBypass = value
        End Set
    End Property
    Protected _OffsetBypass As String

    ''' <summary>
    ''' Amp memory location for the DucKer ducking depth, in dB
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OffsetDepth() As String
        Get
            Return _OffsetDepth
        End Get
        Set(ByVal value As String)
            _OffsetDepth = value
        End Set
    End Property
    Protected _OffsetDepth As String

    ''' <summary>
    ''' Amp memory location for the DucKer hold time, in ms
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OffsetHold() As String
        Get
            Return _OffsetHold
        End Get
        Set(ByVal value As String)
            _OffsetHold = value
        End Set
    End Property
    Protected _OffsetHold As String

    ''' <summary>
    ''' Amp memory location for the DucKer release time, in ms
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property OffsetRelease() As String
        Get
            Return _OffsetRelease
        End Get
        Set(ByVal value As String)
            _OffsetRelease = value
        End Set
    End Property
    Protected _OffsetRelease As String

    ''' <summary>
    ''' Amp memory location for the DucKer activation threshold
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OffsetThresh() As String
        Get
            Return _OffsetThreshold
        End Get
        Set(ByVal value As String)
            _OffsetThreshold = value
        End Set
    End Property
    Protected _OffsetThreshold As String

    ''' <summary>
    ''' Time, in ms, from the end of the hold time to the DucKer becoming fully inactive (normal volume)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ReleaseTime() As Double
        Get
            Return _ReleaseTime
        End Get
        Set(ByVal value As Double)
            _ReleaseTime = value
        End Set
    End Property
    Protected _ReleaseTime As Double = 1000.0   'min 10, max 10000

    ''' <summary>
    ''' Input signal threshold, in dB, that will trigger the DucKer 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Threshold() As Double
        Get
            Return _Threshold
        End Get
        Set(ByVal value As Double)
            _Threshold = value
        End Set
    End Property
    Protected _Threshold As Double = -30.0    'min -45, max 0


    '''<summary>
    '''Reads the ducker object's attribute settings from the given file
    '''</summary>
    '''<param name="infile">an xml reader attached to the input file</param>
    Public Sub Read_Stats(ByRef infile As System.Xml.XmlReader)
        Try


            ' ReadString leaves the reader on the element's own end tag, and the Read at the
            ' bottom steps past it. So the loop stops only at the enclosing end tag, which stays
            ' current for the caller. Unknown names and whitespace nodes are skipped.
            While infile.NodeType <> Xml.XmlNodeType.EndElement
                Select Case infile.Name
                    Case "attack"
                        ' Text converts implicitly using the current culture, as Write_Stats does.
                        ' Bad text throws into the Catch. Fields already read keep their new
                        ' values and the rest keep the old ones.
                        _AttackTime = infile.ReadString()

                    Case "hold"
                        _HoldTime = infile.ReadString()

                    Case "release"
                        _ReleaseTime = infile.ReadString()

                    Case "threshold"
                        _Threshold = infile.ReadString()

                    Case "bypass"
                        _Bypass = infile.ReadString()

                End Select
                infile.Read()
            End While
        Catch ex As Exception

            MsgBox("Error reading ducker stats: failed on " & infile.Name, MsgBoxStyle.MsgBoxSetForeground)

        End Try

    End Sub

    '''<summary>
    '''Writes the ducker object's attribute settings to the given file
    '''</summary>
    '''<param name="outfile">An xml writer attached to the output file</param>
    Public Sub Write_Stats(ByRef outfile As System.Xml.XmlWriter)
        ' Any exception is passed on to the caller, since a failed write can leave only some elements in the file.
        Try

            ' Depth is not part of the XML, so loading a file never changes it.
            outfile.WriteElementString("attack", _AttackTime.ToString)
            outfile.WriteElementString("hold", _HoldTime.ToString)
            outfile.WriteElementString("release", _ReleaseTime.ToString)
            outfile.WriteElementString("threshold", _Threshold.ToString)
            outfile.WriteElementString("bypass", _Bypass.ToString)

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Reads all values (attack & release time, hold time, bypass state, etc.) from the Amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ReadAllRWValues()
        ' This issues one request per setting, in this order. ReadThresh may write back to the amp
        ' as a side effect.
        ReadAttack()
        ReadBypass()
        ReadDepth()
        ReadHold()
        ReadRelease()
        ReadThresh()
    End Sub

    ''' <summary>
    ''' Reads the DucKer attack time from the Amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadAttack()
        Const MaxIntDouble As Double = 2147483648

        Dim TmpResp As String = ""
        ' Raw / 2^31 is a coefficient c. The expression -1 / (fs * ln(1 - c)) gives a time in
        ' seconds, which is rounded to 3 places (halves to even) and scaled to whole ms. A raw 0
        ' makes the log zero and the result an infinity, which this method stores unclamped.
        If Parent.getVar(TmpResp, _OffsetAttack) Then
            Dim TmpVal As Double = Utils.ParseDouble(TmpResp)
            Dim scaleVal As Double = TmpVal / MaxIntDouble

            ' In VB "/" always divides as Double, so a sample rate not divisible by the block size
            ' keeps its fraction. fs is the block rate that every time value here is based on.
            Dim fs As Double = CDbl(Parent.SampleRate / Parent.BlockSize)

            'time constant calc
            'we're going to ignore the time constnat and just return the 1% time
            _AttackTime = System.Math.Round((-1 / (fs * System.Math.Log(1 - scaleVal))), 3) * 1000
        End If

    End Sub

    ''' <summary>
    ''' Reads whether the DucKer is active or not from the Amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadBypass()
        Dim TmpResp As String = ""
        If Parent.getVar(TmpResp, _OffsetBypass) Then
            ' Any reply but "0" counts as bypassed, whereas Active treats unknown replies as
            ' False.
            If TmpResp.Equals("0") Then
                Bypass = False
            Else
                Bypass = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the DucKer attenuation depth
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ReadDepth()
        ' Depth and threshold are dB scaled by 2^23, so -30 dB is stored as -251658240. Depth has
        ' no clamp on any path.
        Const MaxIntDouble As Double = 8388608

        Dim TmpResp As String = ""
        If Parent.getVar(TmpResp, _OffsetDepth) Then
            Dim TmpVal As Double = Utils.ParseDouble(TmpResp)
            _Depth = TmpVal / MaxIntDouble
        End If

    End Sub

    ''' <summary>
    ''' Reads the DucKer hold time, in ms, from the amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadHold()
        Dim TmpResp As String = ""
        If Parent.getVar(TmpResp, _OffsetHold) Then
            Dim TmpVal As Double = Utils.ParseDouble(TmpResp)
            Dim fs As Double = CDbl(Parent.SampleRate / Parent.BlockSize)


            ' Raw hold is a count of blocks. With fs = 3000, raw 4500 reads back as 1.5 s and is
            ' stored as 1500 ms.
            _HoldTime = System.Math.Round((TmpVal / fs), 3) * 1000


        End If
    End Sub

    ''' <summary>
    ''' Reads the DucKer release time, in ms, from the Amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadRelease()
        Const MaxIntDouble As Double = 2147483648


        Dim TmpResp As String = ""
        If Parent.getVar(TmpResp, _OffsetRelease) Then
            Dim TmpVal As Double = Utils.ParseDouble(TmpResp)
            Dim scaleVal As Double = TmpVal / MaxIntDouble
            Dim fs As Double = CDbl(Parent.SampleRate / Parent.BlockSize)

            'time constant calc
            'we're going to ignore the time constnat and just return the 1% time
            _ReleaseTime = System.Math.Round((-1 / (fs * System.Math.Log(1 - scaleVal))), 3) * 1000

        End If

    End Sub

    ''' <summary>
    ''' Reads the DucKer activation threshold level, in dB, from the Amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadThresh()
        Const MaxIntDouble As Double = 8388608
        Dim TmpResp As String = ""
        If Parent.getVar(TmpResp, _OffsetThreshold) Then
            Dim TmpVal As Double = Utils.ParseDouble(TmpResp)
            _Threshold = TmpVal / MaxIntDouble
            ' Only the low limit is enforced here. The clamped value is written straight back so
            ' the amp matches.
            If _Threshold < -45 Then
                _Threshold = -45
                WriteThresh()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Assigns location in Amp memory for each ducker attribute
    ''' </summary>
    ''' <param name="StartingOffset">First DucKer memory location; the other memory locations are sequential from this in alphabetic order</param>
    ''' <remarks></remarks>
    Public Overridable Sub SetAllRWOffsets(ByVal StartingOffset As String)
        _OffsetThreshold = StartingOffset
        ' Offsets are numeric strings, and StartingOffset must parse as a number. The order is
        ' threshold, hold, depth, attack, release, bypass, so "100" yields "100" through "105".
        ' OffsetActive is not set here.
        _OffsetHold = CDbl(StartingOffset) + 1
        _OffsetDepth = CDbl(StartingOffset) + 2
        _OffsetAttack = CDbl(StartingOffset) + 3
        _OffsetRelease = CDbl(StartingOffset) + 4
        _OffsetBypass = CDbl(StartingOffset) + 5
    End Sub

    ''' <summary>
    ''' Writes all DucKer values to the current Amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub WriteAllRWValues()
        WriteAttack()
        WriteBypass()
        WriteDepth()
        WriteHold()
        WriteRelease()
        WriteThresh()
    End Sub

    ''' <summary>
    ''' Writes the DucKer attack time to the Amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub WriteAttack()
        Parent.setVar(_OffsetAttack, CStr(AttackDSPCalc))
    End Sub
    Protected Function AttackDSPCalc() As Integer
        Const MaxInt As Double = 2147483648.0

        'time constant calc
        'use 1% time for attack/release
        Dim fs As Double = CDbl(Parent.SampleRate / Parent.BlockSize)

        ' The coefficient has the form 1 - exp(-1/(t*fs)) and is then scaled by 1000 and 2^31.
        ' With AttackTime 10 and fs 3000 this gives about 71.58 million. CInt rounds halves to
        ' even and throws OverflowException once the product leaves the Integer range.
        AttackDSPCalc = CInt(1000 * (1 - Math.Exp(-1 / (_AttackTime * fs))) * MaxInt)

    End Function

    ''' <summary>
    ''' Writes if the DucKer is active or not to the Amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub WriteBypass()
        Select Case Bypass
            Case False
                Parent.setVar(_OffsetBypass, "0")
            Case True
                Parent.setVar(_OffsetBypass, "1")
        End Select
    End Sub

    ''' <summary>
    ''' Writes the DucKer attenuation depth to the Amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub WriteDepth()
        Const MaxInt As Integer = 8388608
        ' This is sent as Double text, unrounded. The bulk write rounds the same product with CInt
        ' instead.
        Parent.setVar(_OffsetDepth, CStr(_Depth * MaxInt))

    End Sub

    ''' <summary>
    ''' Writes the DucKer hold time, in ms, to the Amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WriteHold()

        Parent.setVar(_OffsetHold, CStr(HoldTimeDSPCalc))
    End Sub
    Protected Function HoldTimeDSPCalc() As Integer
        Dim fs As Double = CDbl(Parent.SampleRate / Parent.BlockSize)
        ' This converts ms to blocks: 1500 ms at fs 3000 gives 4500. CInt rounds halves to even.
        HoldTimeDSPCalc = CInt((_HoldTime / 1000) * fs)
    End Function

    ''' <summary>
    ''' Writes the DucKer release time, in ms, to the Amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub WriteRelease()
        Parent.setVar(_OffsetRelease, CStr(ReleaseDSPCalc))

    End Sub
    Protected Function ReleaseDSPCalc() As Integer
        Const MaxInt As Double = 2147483648.0
        Dim fs As Double = CDbl(_Parent.SampleRate / _Parent.BlockSize)
        ReleaseDSPCalc = CInt(1000 * (1 - Math.Exp(-1 / (_ReleaseTime * fs))) * MaxInt)
    End Function

    ''' <summary>
    ''' Writes the DucKer activation threshold, in dB, to the Amp
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WriteThresh()
        Const MaxInt As Integer = 8388608
        Parent.setVar(_OffsetThreshold, CStr(_Threshold * MaxInt))
    End Sub

    ''' <summary>
    ''' Reads all DucKer values using "bulk" reads
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ReadAllValues()
        Const MaxInt As Double = 2147483648.0

        ' Rows of results are matched by position: row i answers outArray(i), and element 1 of the
        ' row holds its value. Reordering outArray means changing every index below.
        Dim outArray() As String = {_OffsetAttack, _OffsetBypass, _OffsetDepth, _OffsetHold, _OffsetRelease, _OffsetThreshold}
        Dim results()() As Object = Nothing
        If _Parent.getVarBulk(results, outArray) Then
            Dim fs As Double = CDbl(Parent.SampleRate / Parent.BlockSize)
            Dim tempVal As Double

            'Read attack time
            'Calc: attack time, in ms = 1ms * (1 - Exp(-1 / (1 * fs))) * MaxIntDouble
            tempVal = CDbl(results(0)(1))
            ' The clamp ranges are attack 1..1000 ms, hold 10..10000 ms, release 10..30000 ms and
            ' threshold -45..0 dB. An infinite time from a raw 0 ends up at the nearest limit.
            _AttackTime = System.Math.Round((-1 / (fs * System.Math.Log(1 - tempVal / MaxInt))), 3) * 1000
            If _AttackTime < 1 Then
                _AttackTime = 1
            End If
            If _AttackTime > 1000 Then
                _AttackTime = 1000
            End If

            'Read bypass state
            tempVal = CDbl(results(1)(1))
            ' Any nonzero value counts as bypassed.
            _Bypass = Not (tempVal = 0)

            'Read attenuation depth
            tempVal = CDbl(results(2)(1))
            _Depth = tempVal / 8388608

            'Read hold time
            tempVal = CDbl(results(3)(1))
            _HoldTime = System.Math.Round(tempVal / fs, 3) * 1000
            If _HoldTime < 10 Then
                _HoldTime = 10
            End If
            If _HoldTime > 10000 Then
                _HoldTime = 10000
            End If

            'Read release time
            tempVal = CDbl(results(4)(1))
            _ReleaseTime = System.Math.Round((-1 / (fs * System.Math.Log(1 - tempVal / MaxInt))), 3) * 1000
            If _ReleaseTime < 10 Then
                _ReleaseTime = 10
            End If
            If _ReleaseTime > 30000 Then
                _ReleaseTime = 30000
            End If


            'Read threshold
            tempVal = CDbl(results(5)(1))
            _Threshold = tempVal / 8388608
            ' Only the low clamp is written back to the amp. A value above 0 is clamped locally
            ' only, and the amp keeps its own value.
            If _Threshold < -45 Then
                _Threshold = -45
                WriteThresh()
            End If
            If _Threshold > 0 Then
                _Threshold = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes all DucKer values using "bulk" writes
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub WriteAllValues()
        If _Parent Is Nothing Then
            Return
        End If

        'check threshold validity
        If _Threshold < -45 Then
            ' This clamp changes the stored threshold as well, so later reads of Threshold see
            ' -45. No upper clamp is applied before writing.
            _Threshold = -45
        End If

        Dim bypassInt As Integer = 0
        If _Bypass Then
            bypassInt = 1
        End If

        ' Bypass is sent as an Integer here but as the text "0"/"1" in WriteBypass. Every value is
        ' converted with CInt, so the same overflow and rounding rules as the DSP calculations
        ' apply.
        Dim inArray(5)() As Object
        inArray(0) = New Object() {_OffsetAttack, CInt(AttackDSPCalc)}
        inArray(1) = New Object() {_OffsetBypass, bypassInt}
        inArray(2) = New Object() {_OffsetDepth, CInt(_Depth * 8388608)}
        inArray(3) = New Object() {_OffsetHold, CInt(HoldTimeDSPCalc)}
        inArray(4) = New Object() {_OffsetRelease, CInt(ReleaseDSPCalc)}
        inArray(5) = New Object() {_OffsetThreshold, CInt(_Threshold * 8388608)}
        _Parent.setVarBulk(inArray)

    End Sub

End Class

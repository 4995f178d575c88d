' Holds an all-pass filter's frequency and Q and converts them to and from a pair of coefficients,
' A and B, each scaled by 2^31 and stored in the parent amp under the keys OffsetA and OffsetB.
' WriteValues and WriteAllValues compute A and B from Frequency and Q and send them either one at
' a time or in one bulk call. ReadValues and ReadAllValues fetch the pair and pass it to
' AllPassCalc, which reverses the mapping. Every transfer returns at once when Parent is Nothing,
' and both directions use Parent.SampleRate.
Option Strict On
Option Explicit On

Public Class CAllPass : Implements IAllPass
    'Class that controls the configuration of an all-pass filter.
    Private _Frequency As Integer = 20
    Private _Q As Double = 0.1
    Private _Parent As IAmp
    ''' <summary>
    ''' Keys of the two coefficients in the parent's variable store.
    ''' </summary>
    Private _OffsetA As String
    Private _OffsetB As String
    Sub New()
    End Sub

    Sub New(ByRef ParentAmp As IAmp)
        _Parent = ParentAmp
    End Sub

    Public Property Frequency() As Integer Implements IAllPass.Frequency
        Get
            Return _Frequency
        End Get
        Set(ByVal Value As Integer)
            _Frequency = Value
        End Set
    End Property

    Public Property Q() As Double Implements IAllPass.Q
        Get
            Return _Q
        End Get
        Set(ByVal Value As Double)
            _Q = Value
        End Set
    End Property


    Public Property Parent() As IAmp Implements IAllPass.Parent
        Get
            Return _Parent
        End Get
        Set(ByVal Value As IAmp)
            _Parent = Value
        End Set
    End Property

    Public Property OffsetA() As String Implements IAllPass.OffsetA
        Get
            Return _OffsetA
        End Get
        Set(ByVal Value As String)
            _OffsetA = Value
        End Set
    End Property

    Public Property OffsetB() As String Implements IAllPass.OffsetB
        Get
            Return _OffsetB
        End Get
        Set(ByVal Value As String)
            _OffsetB = Value
        End Set
    End Property

    Public Sub ReadValues() Implements IAllPass.ReadValues
        If _Parent Is Nothing Then
            Exit Sub
        End If

        Dim tmp As String
        Dim bString As String = ""

        tmp = ""

        Try
            ' And, unlike AndAlso, runs both reads even if the first one fails; the pair is
            ' converted only when both reads report success.
            If (_Parent.getVar(tmp, OffsetA) And _Parent.getVar(bString, OffsetB)) Then
                AllPassCalc(Integer.Parse(tmp), Integer.Parse(bString))
            End If
        Catch ex As Exception
            'Un-Initialized Offset, stick with existing values
        End Try


    End Sub

    ''' <summary>
    ''' Reverses WriteValues: B is cos(wc), so Acos(BR) gives the angle wc, and wc * SampleRate /
    ''' 2pi gives the frequency in Hz.
    ''' </summary>
    Private Sub AllPassCalc(ByVal aVal As Integer, ByVal bVal As Integer)
        Dim AR, BR, K, potK As Double
        Dim newFreq As Integer
        Dim w0val, QVal As Double
        Dim BW As Double = 2 * Math.PI
        'Frequency Calculations
        AR = aVal / (2 ^ 31)
        ' Worked example: bVal = 2^30 gives BR = 0.5 and Acos = pi/3, so at 48000 Hz the new
        ' frequency is 48000 / 6 = 8000.
        BR = bVal / (2 ^ 31)

        K = (1 + AR) / (1 - AR)
        w0val = (-(Math.Asin((BR * K) / Math.Sqrt(K ^ 2 + 1))) + Math.Atan(K))
        newFreq = CInt((Math.Acos(BR) * Parent.SampleRate / BW))

        ' w0val takes the place of potV in WriteValues. potK is the ratio r =
        ' (sqrt(4Q^2+1)-1)/(2Q), and solving that equation for Q gives Q = r/(1-r^2).
        potK = w0val / Math.Acos(BR)
        QVal = potK / (1 - (potK ^ 2))
        _Q = QVal
        _Frequency = newFreq
    End Sub

    Public Sub WriteValues() Implements IAllPass.WriteValues
        If _Parent Is Nothing Then
            Exit Sub
        End If

        Dim aR, bR, potV, potWc, QK, sinWc, cosWc As Double
        Dim BW As Double = 2 * Math.PI

        Dim AVal, BVal As Integer

        ' Converts the frequency in Hz to an angle in radians per sample.
        potWc = BW * _Frequency / _Parent.SampleRate
        sinWc = Math.Sin(potWc)
        cosWc = Math.Cos(potWc)

        QK = _Q

        potV = potWc * (Math.Sqrt((4 * QK * QK) + 1) - 1) / (QK + QK)
        QK = (Math.Sin(potV) * sinWc) / (2 * (Math.Cos(potV) - cosWc))

        'Solve For A
        aR = ((2 * QK) - sinWc) / ((2 * QK) + sinWc)
        ' CInt throws OverflowException if the product reaches 2^31, which happens when the ratio
        ' is exactly 1.
        AVal = CInt((aR * (2 ^ 31)))

        'Solve For B
        bR = cosWc
        BVal = CInt(bR * (2 ^ 31))

        _Parent.setVar(_OffsetA, CStr(AVal))
        _Parent.setVar(_OffsetB, CStr(BVal))


    End Sub

    Public Sub WriteAllValues() Implements IAllPass.WriteAllValues
        If _Parent Is Nothing Then
            Exit Sub
        End If

        Dim aR, bR, potV, potWc, QK, sinWc, cosWc As Double
        Dim BW As Double = 2 * Math.PI

        Dim AVal, BVal As Integer

        potWc = BW * _Frequency / _Parent.SampleRate
        sinWc = Math.Sin(potWc)
        cosWc = Math.Cos(potWc)

        QK = _Q

        potV = potWc * (Math.Sqrt((4 * QK * QK) + 1) - 1) / (QK + QK)
        QK = (Math.Sin(potV) * sinWc) / (2 * (Math.Cos(potV) - cosWc))

        'Solve For A
        aR = ((2 * QK) - sinWc) / ((2 * QK) + sinWc)
        AVal = CInt((aR * (2 ^ 31)))

        'Solve For B
        bR = cosWc
        BVal = CInt(bR * (2 ^ 31))

        ' Each pair holds a key and its Integer value; ReadAllValues reads the value back from
        ' index 1.
        _Parent.setVarBulk(New Object()() {New Object() {_OffsetA, AVal}, New Object() {_OffsetB, BVal}})
    End Sub

    Public Sub Read_Stats(ByRef infile As System.Xml.XmlReader)

    End Sub

    Public Sub Write_Stats(ByRef outfile As System.Xml.XmlWriter)

    End Sub


    Public Sub ReadAllValues() Implements IAllPass.ReadAllValues
        If _Parent Is Nothing Then
            Exit Sub
        End If

        Dim tmp() As String = {_OffsetA, OffsetB}

        Dim NewValues()() As Object = Nothing
        ' AndAlso checks the length only after the bulk read has succeeded; two rows are needed,
        ' for A and then B.
        If _Parent.getVarBulk(NewValues, tmp) AndAlso NewValues.Length = 2 Then
            'Values have been read successfully -> no check on value size
            AllPassCalc(CInt(NewValues(0)(1)), CInt(NewValues(1)(1)))
        End If
    End Sub
End Class

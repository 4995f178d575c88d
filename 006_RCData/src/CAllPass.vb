''' <summary>
''' Keeps an all-pass filter's center frequency and Q and converts them to and from two signed
''' 32-bit coefficients stored in the parent amplifier under the variable names held in OffsetA and
''' OffsetB. WriteValues and WriteAllValues compute the coefficients from Frequency, Q and the
''' parent's SampleRate. ReadValues and ReadAllValues fetch the coefficients and pass them to
''' AllPassCalc, which turns them back into Frequency and Q. Parent and both offsets must be set
''' first, and every read and write exits at once while Parent is Nothing.
''' </summary>
Public Class CAllPass
    Public Sub New()

    End Sub
    Public Sub New(ByRef ParentAmp As RCData.IAmp)
        _Parent = ParentAmp
    End Sub
    Private _Frequency As Integer = 20
    Public Property Frequency As Integer
        Get
            Return _Frequency
        End Get
        Set(value As Integer)
            _Frequency = value
        End Set
    End Property
    Private _Q As Double = 0.1
    Public Property Q As Double
        Get
            Return _Q
        End Get
        Set(value As Double)
            _Q = value
        End Set
    End Property
    Private _Parent As IAmp
    Public Property Parent As IAmp
        Get
            Return _Parent
        End Get
        Set(value As IAmp)
            _Parent = value
        End Set
    End Property
    Private _OffsetA As String
    Public Property OffsetA As String
        Get
            Return _OffsetA
        End Get
        Set(value As String)
            _OffsetA = value
        End Set
    End Property
    Private _OffsetB As String
    Public Property OffsetB As String
        Get
            Return _OffsetB
        End Get
        Set(value As String)
            _OffsetB = value
        End Set
    End Property

    Public Sub ReadValues()
        If _Parent Is Nothing Then Exit Sub
        Dim aStr As String = ""
        Dim bStr As String = ""

        Try
            ' And evaluates both getVar calls even when the first fails, and the calculation runs
            ' only when both succeed; a parse failure is swallowed by the empty Catch, leaving
            ' Frequency and Q unchanged.
            If _Parent.getVar(aStr, _OffsetA) And _Parent.getVar(bStr, _OffsetB) Then
                AllPassCalc(Integer.Parse(aStr), Integer.Parse(bStr))
            End If
        Catch
        End Try
    End Sub

    Private Sub AllPassCalc(ByVal aVal As Integer, ByVal bVal As Integer)

        Dim fa As Double, fb As Double, lambda As Double, theta As Double
        Dim fc As Integer, QVal As Double
        Dim w As Double
        Dim tmpq As Double
        Dim TwoPI As Double = 2 * Math.PI

        ' Coefficients are fixed-point fractions scaled by 2^31, so a stored 2^30 reads as 0.5 and
        ' every Int32 maps into [-1, 1).
        fa = aVal / 2.0 ^ 31
        fb = bVal / 2.0 ^ 31
        lambda = (1.0 + fa) / (1.0 - fa)
        theta = -Math.Asin(fb * lambda / Math.Sqrt(lambda ^ 2 + 1.0)) + Math.Atan(lambda)
        ' fb holds cos(w) as written by WriteValues, so Acos recovers w; at 48000 Hz a bVal of 0
        ' gives w = pi/2 and fc = 12000.
        w = Math.Acos(fb)
        fc = CInt(w * _Parent.SampleRate / TwoPI)
        tmpq = theta / w
        QVal = tmpq / (1.0 - tmpq ^ 2)
        _Q = QVal
        _Frequency = fc

    End Sub

    Public Sub WriteValues()
        If _Parent Is Nothing Then Exit Sub
        Dim aVal As Integer, bVal As Integer,
            lambda As Double,
            theta As Double, b As Double,
            fc As Double, w As Double
        Dim TwoPI As Double = 2 * Math.PI

        ' w is the angular frequency per sample; 12000 Hz at 48000 Hz gives pi/2, so lambda is 0
        ' and bVal is written as 0.
        w = TwoPI * _Frequency / _Parent.SampleRate
        theta = Math.Sin(w)
        lambda = Math.Cos(w)
        b = _Q
        ' fc turns Q into an angular width around w; Q must be nonzero because b + b is the
        ' divisor.
        fc = w * (Math.Sqrt(4.0 * b * b + 1.0) - 1.0) / (b + b)
        b = Math.Sin(fc) * theta / (2.0 * (Math.Cos(fc) - lambda))
        aVal = CInt(((2.0 * b - theta) / (2.0 * b + theta)) * 2.0 ^ 31)
        bVal = CInt(lambda * 2.0 ^ 31)

        _Parent.setVar(_OffsetA, aVal)
        _Parent.setVar(_OffsetB, bVal)
    End Sub

    Public Sub WriteAllValues()
        If _Parent Is Nothing Then Exit Sub
        Dim aVal As Integer, bVal As Integer,
            lambda As Double,
            theta As Double, b As Double,
            fc As Double, w As Double
        Dim TwoPI As Double = 2 * Math.PI

        w = TwoPI * _Frequency / _Parent.SampleRate
        theta = Math.Sin(w)
        lambda = Math.Cos(w)
        b = _Q
        fc = w * (Math.Sqrt(4.0 * b * b + 1.0) - 1.0) / (b + b)
        b = Math.Sin(fc) * theta / (2.0 * (Math.Cos(fc) - lambda))
        aVal = CInt(((2.0 * b - theta) / (2.0 * b + theta)) * 2.0 ^ 31)
        bVal = CInt(lambda * 2.0 ^ 31)
        ' Same coefficients as WriteValues, sent as two offset/value pairs in one bulk call
        ' instead of two setVar calls.
        _Parent.setVarBulk({New Object() {_OffsetA, aVal}, New Object() {_OffsetB, bVal}})
    End Sub

    Public Sub Read_Stats(ByRef infile As System.Xml.XmlReader)

    End Sub

    Public Sub Write_Stats(ByRef outfile As System.Xml.XmlWriter)

    End Sub

    Public Sub ReadAllValues()
        If _Parent Is Nothing Then Exit Sub
        Dim OffSetArr() As String = {_OffsetA, OffsetB}, Results As Object()()
        Results = Nothing
        If _Parent.getVarBulk(Results, OffSetArr) Then
            ' Each result row is an offset/value pair, and the value at index 1 is used only when
            ' exactly two rows come back.
            If Results.Length = 2 Then
                AllPassCalc(CInt(Results(0)(1)), CInt(Results(1)(1)))
            End If
        End If
    End Sub
End Class

''' <summary>
''' Holds a delay time in milliseconds and converts it to and from a sample count kept at one parent
''' offset. ReadDelay divides the fetched count by samples per millisecond, then clamps and rounds;
''' WriteDelay multiplies back and rounds to whole samples. Every parent access is skipped when no
''' parent is set.
''' </summary>
Public Class CDelay
    Private _Value As Double                    'units in Msec
    Private ReadOnly _Max As Double
    ''' <summary>
    ''' Nothing shown changes this, so the scale factor in WriteDelay stays 100 / 100 = 1.
    ''' </summary>
    Private scaleDelay As Integer = 100
    Private _Parent As IAmp
    Private _OffsetDelay As String

    Sub New(ByVal MaxDelay As Double)
        Me._Max = MaxDelay
    End Sub
    Sub New(ByVal MaxDelay As Double, ByRef ParentAmp As IAmp)
        Me.New(MaxDelay)
        _Parent = ParentAmp
    End Sub

#Region "Properties"
    Public Property Value() As Double
        Get
            Return _Value
        End Get
        Set(ByVal Value As Double)
            _Value = Value
        End Set
    End Property
    Public ReadOnly Property Max() As Double
        Get
            Return _Max
        End Get
    End Property
    Public Overloads Property Parent() As IAmp
        Get
            Return _Parent
        End Get
        Set(ByVal value As IAmp)
            _Parent = value
        End Set
    End Property

    Public Property OffsetDelay() As String
        Get
            Return _OffsetDelay
        End Get
        Set(ByVal Value As String)
            _OffsetDelay = Value
        End Set
    End Property

#End Region

#Region "Read"
    Public Sub ReadDelay()
        If _Parent Is Nothing Then Exit Sub
        Dim val As String = ""
        If _Parent.getVar(val, _OffsetDelay) = True Then
            Dim tmpval As Double = Utils.ParseDouble(val)
            ' Samples per millisecond is SampleRate * 0.001, so 480 samples at 48000 Hz gives 480
            ' / 48 = 10 ms.
            _Value = tmpval / ((_Parent.SampleRate * 0.001))           'ms
            If _Value < 0 Then _Value = 0.0#
            _Value = Math.Round(_Value, 3)
            ' Rounding comes before this clamp, so any reading above Max is stored as exactly Max.
            If _Value > Max Then _Value = Max
        End If
    End Sub
#End Region

#Region "load Save"
    Public Sub Read_Stats(ByRef infile As System.Xml.XmlReader)
        Try
            ' Reads sibling elements until the enclosing end element and ignores unknown names.
            ' The loaded value is not clamped to Max. On failure, a message box is shown and
            ' whatever was read so far is kept.
            Do While infile.NodeType <> Xml.XmlNodeType.EndElement
                Select Case infile.Name
                    Case "value" : _Value = Utils.ParseDouble(infile.ReadString())
                End Select
                infile.Read()
            Loop
        Catch ex As Exception
            MsgBox("Error reading delay stats: failed on " & infile.Name)
        End Try
    End Sub

    Public Sub Write_Stats(ByRef outfile As System.xml.XmlWriter)
        outfile.WriteElementString("value", _Value.ToString())
    End Sub
#End Region

#Region "Write"
    Public Sub WriteDelay()
        If _Parent Is Nothing Then Exit Sub
        Dim tmpval As Double = _Value                   'Msec
        ' For 10 ms at 48000 Hz: 10 * 48 * 1 = 480, and Math.Round takes it to the nearest sample,
        ' giving 480.
        tmpval = tmpval * (_Parent.SampleRate * 0.001) * (scaleDelay / 100.0#)         'number of samples

        tmpval = Math.Round(tmpval, 0)

        ' The Value property sets no bounds, so a value set directly is written here without any
        ' clamping.
        _Parent.setVar(_OffsetDelay, CType(tmpval, String))
    End Sub
#End Region

#Region "Simplifiers Bulk"
    Public Sub ReadAllValues()
        ReadDelay()
    End Sub
    Public Sub WriteAllValues()
        WriteDelay()
    End Sub
#End Region

End Class

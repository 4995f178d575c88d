''' <summary>
''' Holds one delay time and moves it to and from a single device address on the parent IAmp,
''' converting between the time and a sample count equal to Value times SampleRate/1000. The upper
''' limit is fixed by the constructor and cannot change afterwards. Read_Stats and Write_Stats save
''' and restore only the value, as one XML element.
''' </summary>
Public Class CDelay
    Sub New(ByVal MaxDelay As Double)
        _Max = MaxDelay
    End Sub
    Sub New(ByVal MaxDelay As Double, ByRef ParentAmp As IAmp)
        _Max = MaxDelay
        _Parent = ParentAmp
    End Sub

    '
    'Key Variables
    '
    Private _Value As Double
    Public Property Value() As Double
        Get
            Return _Value
        End Get
        Set(ByVal value As Double)
            _Value = value
        End Set
    End Property
    Private _Max As Double
    Public ReadOnly Property Max() As Double
        Get
            Return _Max
        End Get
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
    'Offset Variable
    '
    Private _OffsetDelay As String
    Public Property OffsetDelay() As String
        Get
            Return _OffsetDelay
        End Get
        Set(ByVal value As String)
            _OffsetDelay = value
        End Set
    End Property
    ''' <summary>
    ''' A percentage applied only when writing; at 100 the sample count is unchanged.
    ''' </summary>
    Public scaleDelay As Integer = 100

    '
    'Read function (single value)
    '
    Public Sub ReadDelay()

        If _Parent Is Nothing Then Exit Sub

        Dim response As String = ""
        If _Parent.getVar(response, _OffsetDelay) = True Then
            Dim tmp As Double = ParseDouble(response)
            ' Converts samples back to time: 480 at SampleRate 48000 gives 480/48 = 10. scaleDelay
            ' is not applied here.
            _Value = tmp / (_Parent.SampleRate * 0.001)
            If _Value < 0.0 Then _Value = 0.0
            _Value = Math.Round(_Value, 3)

            ' Negative results become 0, and the value is rounded to three places before being
            ' capped at Max.
            If _Value > Max Then _Value = Max
        End If
    End Sub
    Public Sub WriteDelay()
        If _Parent Is Nothing Then Exit Sub
        Dim CalcValue As Double = _Value
        CalcValue *= (_Parent.SampleRate * 0.001) * (scaleDelay / 100.0)
        ' Adding 0.5 before Floor rounds halves up: 10.02 at 48000 gives 480.96, then 481.46, and
        ' finally 481.
        CalcValue += 0.5
        CalcValue = Math.Floor(CalcValue)
        _Parent.setVar(_OffsetDelay, CalcValue)
    End Sub

    Public Sub Read_Stats(ByRef infile As System.Xml.XmlReader)
        Try
            While infile.NodeType <> Xml.XmlNodeType.EndElement
                Select Case infile.Name
                    Case "value"
                        ' The loaded value is not checked against Max.
                        _Value = ParseDouble(infile.ReadString)
                End Select
                infile.Read()
            End While
        Catch ex As Exception
            MsgBox("Error reading delay stats: failed on " & infile.Name)
        End Try
    End Sub
    Public Sub Write_Stats(ByRef outfile As System.Xml.XmlWriter)
        outfile.WriteElementString("value", _Value.ToString)
    End Sub


    Public Sub ReadAllValues()
        ReadDelay()
    End Sub
    Public Sub WriteAllValues()
        WriteDelay()
    End Sub

End Class

' Holds one amplifier gain setting: a numeric level and a polarity-inversion flag. The setting is
' sent to the device through the parent amplifier's communication controller, and saved to or
' loaded from XML child elements. WriteAllValues passes through to WriteGain. WriteGain needs
' Parent, which is set by the second constructor or by the Parent property.
Imports System.Xml

Public Class CGainIC

    Sub New()

    End Sub

    Sub New(ByRef ParentAmp As IAmp)
        _Parent = ParentAmp
    End Sub

    Private _Value As Double
    Private _PolarityInverted As Boolean = False
    Private _Parent As IAmp
    Private _UserLevel As Boolean = False
    Private _OffsetGain As Integer

    Public Property Value() As Double
        Get
            Return _Value
        End Get
        Set(ByVal value As Double)
            _Value = value
        End Set
    End Property

    Public Property PolarityInverted() As Boolean
        Get
            Return _PolarityInverted
        End Get
        Set(ByVal value As Boolean)
            _PolarityInverted = value
        End Set
    End Property

    Public Property Parent() As IAmp
        Get
            Return _Parent
        End Get
        Set(ByVal value As IAmp)
            _Parent = value
        End Set
    End Property

    Public Property UserLevel() As Boolean
        Get
            Return _UserLevel
        End Get
        Set(ByVal value As Boolean)
            _UserLevel = value
        End Set
    End Property

    ''' <summary>
    ''' The backing field is an Integer, so assigned text is converted to a whole number, and
    ''' returned values come back as text.
    ''' </summary>
    Public Property OffsetGain() As String
        Get
            Return _OffsetGain
        End Get
        Set(ByVal value As String)
            _OffsetGain = value
        End Set
    End Property

    Public Sub ReadGain()
    End Sub

    Public Sub WriteGain()
        ' Without a parent amplifier there is no device to send to, so nothing is sent.
        If _Parent Is Nothing Then Exit Sub
        ' Levels above -100 are rounded by CInt, so -3.6 is sent as -4. Any level of -100 or
        ' lower, such as -120, is sent as -99.
        If _Value > -100 Then
            _Parent.CommController.IconyxComm.SendVolume(_Parent.MACAddress(0), 0, CInt(_Value), _PolarityInverted)
        Else
            _Parent.CommController.IconyxComm.SendVolume(_Parent.MACAddress(0), 0, -99, _PolarityInverted)
        End If
    End Sub

    Public Sub Read_Stats(ByRef infile As XmlReader)
        Try
            ' Reads sibling nodes until the first end element. Nodes other than "value" and
            ' "inverted" are skipped. On any error a message is shown, and fields already read
            ' keep their new values.
            Do Until infile.NodeType = XmlNodeType.EndElement
                Select Case infile.Name
                    Case "value"
                        _Value = Utils.ParseDouble(infile.ReadString)
                    Case "inverted"
                        _PolarityInverted = Boolean.Parse(infile.ReadString)
                End Select
                infile.Read()
            Loop

        Catch ex As Exception
            MsgBox("Error reading gain stats: failed on " & infile.Name)
        End Try
    End Sub

    Public Sub Write_Stats(ByRef outfile As XmlWriter)
        outfile.WriteElementString("value", _Value.ToString)
        outfile.WriteElementString("inverted", _PolarityInverted.ToString)
    End Sub

    Public Sub ReadAllValues()

    End Sub

    Public Sub WriteAllValues()
        WriteGain()
    End Sub

End Class

Imports System.Xml

''' <summary>
''' A high- or low-pass filter of the DSP. It takes four variables from its base offset on: the
''' corner frequency in Hz, the type as CAmp.PassTypeToByte codes it, the slope as the filter's order and
''' the bypass flag (0/1).
''' </summary>
Public Class CPass
    Private _Parent As IAmp
    Private _isHigh As Boolean
    Private _Frequency As Integer
    Private _Type As String = "Butterworth"
    Private _Slope As Integer
    Private _Bypass As Boolean
    Private _OffsetFrequency As String, _OffsetType As String, _OffsetSlope As String, _OffsetBypass As String

    ''' <summary>
    ''' The Slope argument is in dB per octave and is integer-divided by 6 into an order, so the
    ''' default 24 becomes 4 and 20 truncates to 3. Frequency starts at 0, and the offsets stay
    ''' Nothing until SetOffsets runs.
    ''' </summary>
    Sub New(ByRef ParentAmp As IAmp, Optional ByVal isHigh As Boolean = True, Optional ByVal Slope As Integer = 24)
        _Parent = ParentAmp
        _isHigh = isHigh
        ' The starting slope is given in dB per octave.
        _Slope = Slope \ 6
    End Sub

    Public ReadOnly Property IsHighPass() As Boolean
        Get
            Return _isHigh
        End Get
    End Property
    Public Property Frequency() As Integer
        Get
            Return _Frequency
        End Get
        Set(ByVal value As Integer)
            _Frequency = value
        End Set
    End Property
    ''' <summary>
    ''' "Bessel", "Butterworth" or "Linkwitz-Riley".
    ''' </summary>
    Public Property Type() As String
        Get
            Return _Type
        End Get
        Set(ByVal value As String)
            _Type = value
        End Set
    End Property
    ''' <summary>
    ''' The order: 1 is 6 dB per octave, 2 is 12, 3 is 18, 4 is 24 ...
    ''' </summary>
    Public Property Slope() As Integer
        Get
            Return _Slope
        End Get
        Set(ByVal value As Integer)
            _Slope = value
        End Set
    End Property
    Public Property Bypass() As Boolean
        Get
            Return _Bypass
        End Get
        Set(ByVal value As Boolean)
            ' Only this setter writes to the device: it sends all four variables through
            ' WriteFilter, while the other setters change just the field.
            _Bypass = value
            WriteFilter()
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

    ''' <summary>
    ''' The four variables sit at consecutive offsets, so a base of "120" gives "120", "121", "122"
    ''' and "123" for frequency, type, slope and bypass. BaseOffset must parse as an integer or CInt
    ''' throws.
    ''' </summary>
    Public Sub SetOffsets(ByVal BaseOffset As String)
        _OffsetFrequency = CStr(CInt(BaseOffset))
        _OffsetType = CStr(CInt(BaseOffset) + 1)
        _OffsetSlope = CStr(CInt(BaseOffset) + 2)
        _OffsetBypass = CStr(CInt(BaseOffset) + 3)
    End Sub

    Public Sub ReadAllValues()
        ' With no parent, or before SetOffsets, nothing is read and the fields keep their values.
        If _Parent Is Nothing OrElse _OffsetFrequency Is Nothing Then Exit Sub
        Dim vals()() As Object = Nothing
        ' Each value is taken from the second element of its row, and the rows come back in the
        ' order the offsets are asked for.
        If _Parent.getVarBulk(vals, New String() {_OffsetFrequency, _OffsetType, _OffsetSlope, _OffsetBypass}) Then
            _Frequency = CInt(vals(0)(1))
            ' Only the low byte of the type value is decoded. An empty name leaves the current
            ' type. The parent must be a CAmp for the cast to succeed.
            Dim typeName As String = DirectCast(_Parent, CAmp).ByteToPassType(CByte(CInt(vals(1)(1)) And 255))
            If typeName <> "" Then _Type = typeName
            ' A slope of zero or below keeps the previous order, while any nonzero bypass value
            ' counts as bypassed.
            If CInt(vals(2)(1)) > 0 Then _Slope = CInt(vals(2)(1))
            _Bypass = CInt(vals(3)(1)) <> 0
        End If
    End Sub

    ''' <summary>
    ''' Writes frequency, type, slope and bypass in one request.
    ''' </summary>
    Public Sub WriteFilter()
        If _Parent Is Nothing OrElse _OffsetFrequency Is Nothing Then Exit Sub
        ' The type goes out as its PassTypeToByte code and bypass as 1 or 0, which is the same
        ' encoding ReadAllValues decodes.
        _Parent.setVarBulk(New Object()() { _
            New Object() {_OffsetFrequency, _Frequency}, _
            New Object() {_OffsetType, CInt(DirectCast(_Parent, CAmp).PassTypeToByte(_Type))}, _
            New Object() {_OffsetSlope, _Slope}, _
            New Object() {_OffsetBypass, If(_Bypass, 1, 0)}})
    End Sub

    Public Sub WriteAllValues()
        WriteFilter()
    End Sub

    Public Function ExportToGFB() As GFBLib.IIRFilterStruct
        Dim filter As New GFBLib.IIRFilterStruct
        ' Only the high-pass flag chooses the exported kind, and _Type is not carried into the
        ' struct.
        If _isHigh Then
            filter.Type = GFBLib.FilterType.High_Pass
        Else
            filter.Type = GFBLib.FilterType.Low_Pass_Butterworth_Type_1
        End If
        filter.FrequencyInHz = _Frequency
        filter.Order = _Slope
        filter.ByPass = _Bypass
        Return filter
    End Function

    ''' <summary>
    ''' Takes a filter from a filter file and writes it. Returns "" when it was applied, else why not.
    ''' </summary>
    Public Function ImportFromGFB(ByVal filter As GFBLib.IIRFilterStruct) As String
        ' Both checks run before any field changes, so a rejected filter leaves this one as it
        ' was; for example, 25000 Hz returns the frequency message. The filter's kind is not taken
        ' over.
        If filter.FrequencyInHz < 10 Or filter.FrequencyInHz > 20000 Then Return "Frequency not between 10Hz and 20kHz."
        If filter.Order < 1 Or filter.Order > 8 Then Return "Order not between 1 and 8."
        _Frequency = CInt(filter.FrequencyInHz)
        _Slope = filter.Order
        _Bypass = filter.ByPass
        WriteFilter()
        Return ""
    End Function

    Public Sub Read_Stats(ByRef infile As XmlReader)
        Try
            ' Sibling elements are read until the parent's end tag. ReadString consumes each
            ' matched element's text, Read then advances, and unknown names are skipped. Frequency
            ' and slope are parsed as doubles and rounded by CInt.
            Do Until infile.NodeType = XmlNodeType.EndElement
                Select Case infile.Name
                    Case "frequency" : _Frequency = CInt(Utils.ParseDouble(infile.ReadString))
                    Case "type" : _Type = infile.ReadString
                    Case "slope" : _Slope = CInt(Utils.ParseDouble(infile.ReadString))
                    Case "bypass" : _Bypass = Boolean.Parse(infile.ReadString)
                End Select
                infile.Read()
            Loop
        Catch ex As Exception
            ' Fields read before the failure keep their new values, and the message names the
            ' element reached.
            MsgBox("Error reading filter stats: failed on " & infile.Name)
        End Try
    End Sub

    Public Sub Write_Stats(ByRef outfile As XmlWriter)
        ' These are the element names Read_Stats recognises, and bypass is written as "True" or
        ' "False" so that Boolean.Parse reads it back.
        outfile.WriteElementString("frequency", _Frequency.ToString)
        outfile.WriteElementString("type", _Type)
        outfile.WriteElementString("slope", _Slope.ToString)
        outfile.WriteElementString("bypass", _Bypass.ToString)
    End Sub
End Class

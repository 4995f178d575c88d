''' <summary>
''' Indexes are 1-based and slot 0 goes unused, as every loop starts at 1. This base never allocates
''' the arrays, so a derived constructor must, with _ChannelAssignments sharing the first dimension
''' of _BundleNum.
''' </summary>
Public MustInherit Class CBundles

    Protected Sub New()
    End Sub


#Region "Properties And Variables"
    Protected _Parent As IAmp
    Protected _Transceivers As Integer
    Protected _BundleNum() As Integer
    Protected _ChannelAssignments(,) As Integer
    Protected _Resolutions(,) As Integer
    Protected _Status(,) As IBundles.ChannelStatus
    ''' <summary>
    ''' Nine slots, 0 to 8; ReadAllValues uses 1 to 8, and each list must exist before
    ''' GetIOAssignment adds to it.
    ''' </summary>
    Protected _IOAssignments(8) As List(Of IBundles.Assignment)
    Protected _BundlePrefix As String
    Protected _ChannelPrefix As String
    Protected _SubFormatPrefix As String
    Protected _OutputOffset As Integer

    Property BundleNum(ByVal TransceiverNum As Integer) As Integer
        Get
            Return _BundleNum(TransceiverNum)
        End Get
        Set(value As Integer)
            ' Negative values are ignored, and the result of the device write is discarded.
            If value >= 0 Then SetBundle(TransceiverNum, value)
        End Set
    End Property

    ReadOnly Property Transceivers As Integer
        Get
            Return _Transceivers
        End Get
    End Property

    ReadOnly Property Status(ByVal TxRxNum, ByVal ChannelNum) As IBundles.ChannelStatus
        Get
            Return _Status(TxRxNum, ChannelNum)
        End Get
    End Property

    Property Parent As IAmp
        Get
            Return _Parent
        End Get
        Set(value As IAmp)
            _Parent = value
        End Set
    End Property
#End Region


    Public Sub GetAllBundles()
        Dim BundleList As New List(Of String), Result As Object()()
        For i As Integer = 1 To _Transceivers
            BundleList.Add(_BundlePrefix & i.ToString)
        Next
        Result = Nothing
        ' Results are taken in request order; on failure the cached bundle numbers stay unchanged.
        If _Parent.getVarBulkReg(Result, BundleList.ToArray) Then
            For i As Integer = 1 To _Transceivers
                _BundleNum(i) = CInt(Result(i - 1)(1))
            Next
        End If
    End Sub


    Public Function GetBundle(ByVal TransceiverNum As Integer) As Integer
        Dim Bundle As Integer
        If _Parent.CommController.GetSNMPInt(_Parent.IPAddress, _BundlePrefix & CStr(TransceiverNum), Bundle) Then
            _BundleNum(TransceiverNum) = Bundle
            Return _BundleNum(TransceiverNum)
        Else
            ' A failed read returns 0 and keeps the cached value.
            Return 0
        End If
    End Function
    ' SetBundle - Sets the current bundle assigned to a Transceiver, both in the unit and the software
    ' ***Parameters:*** TransceiverNum specifies the Transceiver number to apply the change (valid values are 1-4)
    '                   NewBundle specifies which bundle the transceiver will be given
    ' ***Returns:*** True if successful, false if an error occurred
    Public Function SetBundle(ByVal TransceiverNum As Integer, ByVal NewBundle As Integer) As Boolean
        ' Or evaluates both operands, so the device write is always attempted; the cache changes
        ' when either test holds.
        If _Parent.CommController.SetSNMPInt(_Parent.IPAddress, _BundlePrefix & CStr(TransceiverNum), NewBundle) Or _
        _Parent(0).Equals("") Then
            _BundleNum(TransceiverNum) = NewBundle
            Return True
        Else
            Return False
        End If
    End Function

    ' GetChannelAssignments - reads the configuration from the unit and loads it into the software
    ' ***Parameters:*** TransceiverNum specifies the Transceiver number to process (valid values 1-4)
    ' ***Returns:*** True if successful, false if an error occurred
    Public Function GetChannelAssignments(ByVal TransceiverNum As Integer) As Boolean
        Dim Assignments()() As Object, i As Integer, GetSuccess As Boolean, ChanOff As Integer
        ChanOff = TransceiverNum + _OutputOffset
        GetSuccess = True
        Dim ChanList As New List(Of String)
        For i = 1 To 8
            ChanList.Add(_ChannelPrefix & TransceiverNum & "." & i)
        Next
        Assignments = Nothing
        ' Values .1 to .8 come back in request order; a failed read leaves the cached row
        ' untouched.
        If _Parent.CommController.GetSNMPBulk(_Parent.IPAddress, ChanList.ToArray, Assignments) Then
            For i = 1 To 8
                _ChannelAssignments(TransceiverNum, i) = CInt(Assignments(i - 1)(1))
            Next
        Else
            GetSuccess = False
        End If
        Return GetSuccess
    End Function

    ' SetChannelAssignments - Sets the channel assignments for an entire transceiver on the unit and software
    ' ***Parameters:*** TransceiverNum specifies the Transceiver number to process (valid values 1 - 4)
    ' ***Returns:*** True if successful, false if an error occurred
    Public Function SetChannelAssignments(ByVal TransceiverNum As Integer) As Boolean
        Dim SetSuccess As Boolean = True

        ' All eight writes are attempted even after one fails, so the unit can end up partly
        ' updated.
        For i As Integer = 1 To 8
            If _Parent.CommController.SetSNMPInt(_Parent.IPAddress, _ChannelPrefix & TransceiverNum & "." & i, _ChannelAssignments(TransceiverNum, i)) = False Then
                SetSuccess = False
            End If
        Next
        Return SetSuccess
    End Function


    ''' <summary>
    ''' Writes every transceiver's eight channels in one registered bulk call.
    ''' </summary>
    Public Function SetChannelAssignments() As Boolean
        Dim VarList As New List(Of Object()), Result As Boolean
        For i As Integer = 1 To _Transceivers
            For j As Integer = 1 To 8
                VarList.Add({_ChannelPrefix & i.ToString & "." & j.ToString(), _ChannelAssignments(i, j)})
            Next
        Next
        Result = _Parent.setVarBulkReg(VarList.ToArray)
        Return Result
    End Function
    ' SetChannelAssignment - Sets a channel assignment on the unit and software
    ' ***Parameters:*** TransceiverNum specifies the Transceiver number to process (valid values 1 - 4)
    '                   ChannelNum specifies the channel to be processed (valid values 1-8)
    ' ***Returns:*** True if successful, false if an error occurred
    Public Function SetChannelAssignment(ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer) As Boolean
        Return _Parent.CommController.SetSNMPInt(_Parent.IPAddress, _ChannelPrefix & TransceiverNum & "." & ChannelNum, _ChannelAssignments(TransceiverNum, ChannelNum))
    End Function

    Public Sub SetAllBundles()
        Dim VarList As New List(Of Object())
        For i As Integer = 1 To _Transceivers
            VarList.Add({_BundlePrefix & i.ToString, _BundleNum(i)})
        Next
        _Parent.setVarBulkReg(VarList.ToArray)
    End Sub


    ' GetResolution - Discovers what the resolution settings are for a Channel
    ' ***Parameters:*** TransceiverNum specifies the Transceiver number to process (valid values 1 - 4)
    '                   ChannelNum specifies the channel to be processed (valid values 1-8)
    ' ***Returns:*** The bit resolution read, SixteenBit if the read failed or the format is unknown
    Public Function GetResolution(ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer) As IBundles.BitResolution
        Dim FormatString As String = ""

        If _Parent.getVarReg(FormatString, _SubFormatPrefix & TransceiverNum & "." & ChannelNum) Then
            Dim tmp As Integer
            ' A non-numeric reply makes Integer.Parse throw; nothing here catches it.
            tmp = Integer.Parse(FormatString)
            Select Case tmp
                Case CNOIDs.StandardLatency48k16bit, CNOIDs.LowLatency48k16bit, CNOIDs.LowestLatency48k16bit, _
                        CNOIDs.StandardLatency96k16bit, CNOIDs.LowLatency96k16bit, CNOIDs.LowestLatency96k16bit
                    ' Each resolution accepts six codes, from two rates and three latencies. An
                    ' unknown code returns SixteenBit and leaves the stored resolution unchanged.
                    _Resolutions(TransceiverNum, ChannelNum) = 0
                    Return IBundles.BitResolution.SixteenBit
                Case CNOIDs.StandardLatency48k20bit, CNOIDs.LowLatency48k20bit, CNOIDs.LowestLatency48k20bit, _
                        CNOIDs.StandardLatency96k20bit, CNOIDs.LowLatency96k20bit, CNOIDs.LowestLatency96k20bit
                    _Resolutions(TransceiverNum, ChannelNum) = 1
                    Return IBundles.BitResolution.TwentyBit
                Case CNOIDs.StandardLatency48k24bit, CNOIDs.LowLatency48k24bit, CNOIDs.LowestLatency48k24bit, _
                        CNOIDs.StandardLatency96k24bit, CNOIDs.LowLatency96k24bit, CNOIDs.LowestLatency96k24bit
                    _Resolutions(TransceiverNum, ChannelNum) = 2
                    Return IBundles.BitResolution.TwentyFourBit
            End Select
        End If
        Return IBundles.BitResolution.SixteenBit
    End Function

    ' SetResolution - Sets the bit resolution of the stream format, both on the unit and in the software
    ' ***Parameters:*** TransceiverNum specifies the Transceiver number to process (valid values 1 - 4)
    '                   ChannelNum specifies the channel to be processed (valid values 1-8)
    '                   Resolution specifies the bit resolution to set
    ' ***Returns:*** True if successful, false if an error occurred
    Public Function SetResolution(ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer, ByVal Resolution As IBundles.BitResolution) As Boolean
        Dim FormatVal As String()

        ' Six hex digits: rate, resolution, latency, then three zeros. At 48k, 24-bit and
        ' FiveAndOneThird this gives "064000" = 409600.
        ReDim FormatVal(5)
        Select Case _Parent.Latency
            Case IAmp.LatencyType.FiveAndOneThird
                FormatVal(2) = "4"
            Case IAmp.LatencyType.TwoAndTwoThirds
                FormatVal(2) = "2"
            Case IAmp.LatencyType.OneAndOneThird
                FormatVal(2) = "1"
        End Select
        Select Case _Parent.SampleRate
            Case 48000
                FormatVal(0) = "0"
            Case 96000
                FormatVal(0) = "1"
                ' Late-bound string arithmetic doubles the digit, so "4" becomes "8". At 96k,
                ' 24-bit and OneAndOneThird this gives "162000" = 1449984.
                FormatVal(2) *= 2
        End Select
        Select Case Resolution
            Case IBundles.BitResolution.TwentyFourBit
                FormatVal(1) = "6"
            Case IBundles.BitResolution.TwentyBit
                FormatVal(1) = "5"
            Case IBundles.BitResolution.SixteenBit
                FormatVal(1) = "4"
        End Select
        FormatVal(3) = "0"
        FormatVal(4) = "0"
        FormatVal(5) = "0"
        If _Parent.CommController.SetSNMPInt(_Parent.IPAddress, _SubFormatPrefix & TransceiverNum & "." & ChannelNum, Convert.ToInt32(String.Join("", FormatVal), 16)) Or _
        _Parent(0).Equals("") Then
            _Resolutions(TransceiverNum, ChannelNum) = CInt(Resolution)
            Return True
        Else
            Return False
        End If
    End Function

    Property ChannelAssignment(ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer) As Integer
        Get
            Return _ChannelAssignments(TransceiverNum, ChannelNum)
        End Get
        Set(value As Integer)
            _ChannelAssignments(TransceiverNum, ChannelNum) = value
        End Set
    End Property
#Region "IO Assignments"


    ReadOnly Property IOAssignments As List(Of IBundles.Assignment)()
        Get
            Return _IOAssignments
        End Get
    End Property


    ' ClearIOAssignment - Removes all assignments of a transceiver channel in software
    ' It does not modify the unit at all
    Public Sub ClearIOAssignment(ByVal Transceiver As Integer, ByVal Channel As Integer)
        ' Matches are removed from every list. i does not advance after a removal, so adjacent
        ' matches are all caught.
        For Each TagList As List(Of IBundles.Assignment) In _IOAssignments
            If TagList Is Nothing Then Continue For
            Dim i As Integer = 0
            Dim LastIndex As Integer = TagList.Count - 1
            While i <= LastIndex
                With TagList(i)
                    If .Transceiver = Transceiver And .Channel = Channel Then
                        TagList.RemoveAt(i)
                        LastIndex -= 1
                    Else
                        i += 1
                    End If
                End With
            End While
        Next

    End Sub

    Public Function GetIOAssignment(ByVal IONum As Integer) As Boolean
        Dim GetSuccess As Boolean = True, ChanCount As Integer, OutputStruct As IBundles.Assignment

        ' With arrays sized (4,8) and (4), this is 45 / 5 - 1 = 8. The division is only exact if
        ' both share the first dimension.
        ChanCount = _ChannelAssignments.Length / _BundleNum.Length - 1
        If _IOAssignments(IONum) IsNot Nothing Then _IOAssignments(IONum).Clear()
        For i As Integer = 1 To Transceivers
            For j As Integer = 1 To ChanCount
                If _ChannelAssignments(i, j) = IONum + _OutputOffset Then
                    OutputStruct = New IBundles.Assignment
                    OutputStruct.Transceiver = i
                    OutputStruct.Channel = j
                    ' Entries are appended to the list, which is cleared before the scan.
                    _IOAssignments(IONum).Add(OutputStruct)
                End If
            Next
        Next
        Return GetSuccess
    End Function


#End Region

    Public Overridable Sub UpdateAllStatus()

    End Sub

    Public Overridable Sub UpdateStatus(TransceiverNum As Integer)

    End Sub


    Public Overridable Function GetChannelStatus(ByVal statVal As Integer) As IBundles.ChannelStatus
        Return Nothing
    End Function


    ''' <summary>
    ''' Bundles first, then channels, then IO, since the IO scan reads the channel table just
    ''' loaded.
    ''' </summary>
    Public Overridable Sub ReadAllValues()
        GetAllBundles()
        For i As Integer = 1 To _Transceivers
            GetChannelAssignments(i)
        Next
        For i As Integer = 1 To _IOAssignments.Length - 1
            GetIOAssignment(i)
        Next i
    End Sub

    Public Sub WriteAllValues()
        ' Bundle numbers are written before the channel assignments.
        SetAllBundles()
        SetChannelAssignments()
    End Sub
End Class

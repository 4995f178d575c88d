' Caches, for each transceiver of the parent amp, its bundle number, the assignments of its eight
' channels, their bit resolutions and their status, and moves this data to and from the device.
' Names are built from a prefix plus the transceiver number, and for channels also "." plus the
' channel number. Reads go through the parent's register helpers or through its CommController
' over SNMP. SetBundle and SetResolution change the cache only when the write succeeds or the
' parent's first MAC entry is empty. A derived class must supply the prefixes, _Transceivers and
' the arrays. ReadAllValues loads the bundles, then the channel assignments, then the IO lists
' built from those assignments.
Partial Public MustInherit Class CBundles : Implements IBundles

    Protected Sub New()
    End Sub

#Region "Variables"
    Private _Parent As IAmp
    ''' <summary>
    ''' _OutputOffset is added to an IO unit number to get the assignment value that GetIOAssignment
    ''' looks for.
    ''' </summary>
    Protected _BundlePrefix As String, _ChannelPrefix As String, _SubFormatPrefix As String, _OutputOffset As Integer
    ''' <summary>
    ''' Nine entries; the loops use indexes 1 to _Transceivers, so index 0 is left unused.
    ''' </summary>
    Protected _BundleNum(8) As Integer, _Transceivers As Integer
    ''' <summary>
    ''' The first index is the transceiver and the second the channel, 1 to 8; a derived class must
    ''' allocate these arrays.
    ''' </summary>
    Protected _ChannelAssignments(,) As Integer, _Resolutions(,) As Integer, _Status(,) As IBundles.ChannelStatus
#End Region
#Region "Properties"
    Public Property BundleNum(ByVal TransceiverNum As Integer) As Integer Implements IBundles.BundleNum
        Get
            Return _BundleNum(TransceiverNum)
        End Get
        Set(ByVal Value As Integer)
            ' Negative values are ignored. Other values go to SetBundle, whose failure leaves the
            ' cached value unchanged and reports nothing here.
            If Value >= 0 Then
                SetBundle(TransceiverNum, Value)
            End If

        End Set
    End Property
    Public ReadOnly Property Transceivers() As Integer Implements IBundles.Transceivers
        Get
            Return _Transceivers
        End Get
    End Property
    ''' <summary>
    ''' Holds whatever UpdateStatus last stored for this slot.
    ''' </summary>
    Public ReadOnly Property Status(ByVal TxRxNum As Integer, ByVal ChannelNum As Integer) As IBundles.ChannelStatus Implements IBundles.Status
        Get
            Return _Status(TxRxNum, ChannelNum)
        End Get
    End Property

    Public Property Parent() As IAmp Implements IBundles.Parent
        Get
            Return _Parent
        End Get
        Set(ByVal Value As IAmp)
            _Parent = Value
        End Set
    End Property
#End Region


    Public Sub GetAllBundles() Implements IBundles.GetAllBundles
        Dim tmp As New List(Of String)
        Dim tmpVal()() As Object
        Dim i As Integer

        'Build Var List
        For i = 1 To _Transceivers
            tmp.Add(_BundlePrefix & i.ToString)
        Next

        'Read All
        tmpVal = Nothing
        ' Row i-1 of the reply belongs to transceiver i, and its value sits at index 1. If the
        ' read fails, the cache is left untouched.
        If _Parent.getVarBulkReg(tmpVal, tmp.ToArray) Then
            'Assign Values
            For i = 1 To _Transceivers
                _BundleNum(i) = CInt(tmpVal(i - 1)(1))
            Next
        End If

    End Sub

    Public Function GetBundle(ByVal TransceiverNum As Integer) As Integer Implements IBundles.GetBundle
        Dim tmp As Integer

        If _Parent.CommController.GetSNMPInt(_Parent.IPAddress, _BundlePrefix & CStr(TransceiverNum), tmp) Then
            _BundleNum(TransceiverNum) = tmp
            Return _BundleNum(TransceiverNum)
        End If

        ' Zero is returned on failure, so it cannot be told apart from a real bundle 0; the cached
        ' value stays as it was.
        Return 0
    End Function

    Public Function SetBundle(ByVal TransceiverNum As Integer, ByVal NewBundle As Integer) As Boolean Implements IBundles.SetBundle
        ' Or evaluates both sides, so the SNMP write is always attempted; an empty parent MAC
        ' counts as success, as in SetResolution.
        If _Parent.CommController.SetSNMPInt(_Parent.IPAddress, _BundlePrefix & CStr(TransceiverNum), NewBundle) _
        Or _Parent.MACAddress(0).Equals("") Then
            _BundleNum(TransceiverNum) = NewBundle
            Return True
        End If

        Return False
    End Function

    Public Function GetChannelAssignments(ByVal TransceiverNum As Integer) As Boolean Implements IBundles.GetChannelAssignments
        Dim tmpVal()() As Object
        Dim i As Integer, flgBulkSucc As Boolean = True
        Dim tmpList As New List(Of String)
        'Read the 8 channel  assignments for each Transceiver
        For i = 1 To 8
            tmpList.Add(_ChannelPrefix & CStr(TransceiverNum) & "." & CStr(i))
        Next

        tmpVal = Nothing
        ' Fetches all eight channels in one SNMP bulk get, and row i-1 fills channel i.
        If _Parent.CommController.GetSNMPBulk(_Parent.IPAddress, tmpList.ToArray, tmpVal) Then
            'Save values
            For i = 1 To 8
                _ChannelAssignments(TransceiverNum, i) = CInt(tmpVal(i - 1)(1))
            Next
        Else
            flgBulkSucc = False
        End If

        Return flgBulkSucc
    End Function

    Public Function SetChannelAssignments(ByVal TransceiverNum As Integer) As Boolean Implements IBundles.SetChannelAssignments
        Dim i As Integer, flgAllSet As Boolean = True

        'Write the 8 channel  assignments of the Transceiver
        For i = 1 To 8
            ' A failed write does not stop the loop, so the channels before and after it are still
            ' written; the result is False if any write failed.
            If Not _Parent.CommController.SetSNMPInt(_Parent.IPAddress, _ChannelPrefix & CStr(TransceiverNum) & "." & CStr(i), _ChannelAssignments(TransceiverNum, i)) Then
                flgAllSet = False
            End If

        Next

        Return flgAllSet
    End Function

    Public Function SetChannelAssignments() As Boolean Implements IBundles.SetChannelAssignments
        Dim tmpList As New List(Of Object())
        Dim i As Integer, j As Integer

        'Write the 8 channel  assignments for each Transceiver
        For i = 1 To _Transceivers
            For j = 1 To 8
                 ' One name/value pair per channel; for example, two transceivers give 16 pairs in
                 ' a single bulk write.
                 tmpList.Add(New Object() {_ChannelPrefix & i.ToString & "." & j.ToString, _ChannelAssignments(i, j)})
            Next
        Next

        Return _Parent.setVarBulkReg(tmpList.ToArray)
    End Function

    Public Function SetChannelAssignment(ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer) As Boolean Implements IBundles.SetChannelAssignment
        ' Sends only the cached value and does not change the cache.
        Return (_Parent.CommController.SetSNMPInt(_Parent.IPAddress, _ChannelPrefix & CStr(TransceiverNum) & "." & CStr(ChannelNum), _ChannelAssignments(TransceiverNum, ChannelNum)))
    End Function

    Public Sub SetAllBundles() Implements IBundles.SetAllBundles
        Dim i As Integer
        Dim tmpList As New List(Of Object())
        'Write the bundle number of each Transceiver
        For i = 1 To _Transceivers
            tmpList.Add(New Object() {_BundlePrefix & CStr(i), _BundleNum(i)})
        Next

        ' Sends the cached bundle numbers as name/value pairs in one call; this Sub gives its
        ' caller no success result.
        _Parent.setVarBulkReg(tmpList.ToArray)
        
    End Sub

    Public Function GetResolution(ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer) As IBundles.BitResolution Implements IBundles.GetResolution
        Dim tmp As String = ""

        If _Parent.getVarReg(tmp, _SubFormatPrefix & CStr(TransceiverNum) & "." & CStr(ChannelNum)) Then
            Dim tmpRes As Integer
            ' Integer.Parse throws on text that is not a number, and nothing in this method
            ' catches it.
            tmpRes = Integer.Parse(tmp)
            ' Each group lists the same bit depth at every latency and both sample rates, so only
            ' the bit depth is kept.
            Select Case tmpRes
                Case CNOIDs.StandardLatency48k16bit, CNOIDs.LowLatency48k16bit, CNOIDs.LowestLatency48k16bit, CNOIDs.StandardLatency96k16bit, CNOIDs.LowLatency96k16bit, CNOIDs.LowestLatency96k16bit
                    _Resolutions(TransceiverNum, ChannelNum) = CInt(IBundles.BitResolution.SixteenBit)
                    Return IBundles.BitResolution.SixteenBit
                Case CNOIDs.StandardLatency48k20bit, CNOIDs.LowLatency48k20bit, CNOIDs.LowestLatency48k20bit, CNOIDs.StandardLatency96k20bit, CNOIDs.LowLatency96k20bit, CNOIDs.LowestLatency96k20bit
                    _Resolutions(TransceiverNum, ChannelNum) = CInt(IBundles.BitResolution.TwentyBit)
                    Return IBundles.BitResolution.TwentyBit
                Case CNOIDs.StandardLatency48k24bit, CNOIDs.LowLatency48k24bit, CNOIDs.LowestLatency48k24bit, CNOIDs.StandardLatency96k24bit, CNOIDs.LowLatency96k24bit, CNOIDs.LowestLatency96k24bit
                    _Resolutions(TransceiverNum, ChannelNum) = CInt(IBundles.BitResolution.TwentyFourBit)
                    Return IBundles.BitResolution.TwentyFourBit
            End Select
        End If

        ' A failed read or an unknown code returns SixteenBit and leaves the cache unchanged.
        Return IBundles.BitResolution.SixteenBit

    End Function

    Public Function SetResolution(ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer, ByVal Resolution As IBundles.BitResolution) As Boolean Implements IBundles.SetResolution
        Dim tmpInt(5) As String

        ' tmpInt holds the hex digits of the code in order: rate, resolution, latency, then three
        ' zeros.
        Select Case _Parent.Latency
            Case IAmp.LatencyType.FiveAndOneThird
                tmpInt(2) = "4"
            Case IAmp.LatencyType.TwoAndTwoThirds
                tmpInt(2) = "2"
            Case IAmp.LatencyType.OneAndOneThird
                tmpInt(2) = "1"
        End Select

        Select Case _Parent.SampleRate
            Case (48000)
                tmpInt(0) = "0"
            Case (96000)
                tmpInt(0) = "1"
                ' At 96 kHz the latency digit is doubled.
                tmpInt(2) *= 2
        End Select

        Select Case Resolution
            Case IBundles.BitResolution.TwentyFourBit
                tmpInt(1) = "6"
            Case IBundles.BitResolution.TwentyBit
                tmpInt(1) = "5"
            Case IBundles.BitResolution.SixteenBit
                tmpInt(1) = "4"
        End Select


        ' The three zeros fill the low twelve bits of the code.
        tmpInt(3) = "0"
        tmpInt(4) = "0"
        tmpInt(5) = "0"

        ' Or runs the SNMP write even when the parent MAC is empty; either a successful write or an
        ' empty value updates the cache.
        If _Parent.CommController.SetSNMPInt(_Parent.IPAddress, _SubFormatPrefix & CStr(TransceiverNum) & "." & CStr(ChannelNum), Convert.ToInt32((String.Join("", tmpInt)), 16)) Or _Parent.MACAddress(0).Equals("") Then
            'SNMP Communication was successful OR an empty SNMP value indicates that the Bridge lacks SNMP (non-fatal error)
            _Resolutions(TransceiverNum, ChannelNum) = CInt(Resolution)
            Return True
        End If
        Return False
    End Function
#Region "Property Access"
    ''' <summary>
    ''' Changes the cache only; SetChannelAssignment or SetChannelAssignments sends the value to the
    ''' device.
    ''' </summary>
    Public Property ChannelAssignment(ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer) As Integer Implements IBundles.ChannelAssignment
        Get
            Return _ChannelAssignments(TransceiverNum, ChannelNum)
        End Get
        Set(ByVal Value As Integer)
            _ChannelAssignments(TransceiverNum, ChannelNum) = Value
        End Set
    End Property

#End Region


#Region "Channel Functions"
    ''' <summary>
    ''' One list per IO unit, with indexes 0 to 8. GetIOAssignment calls Clear on its list, so that
    ''' list must already exist; ClearIOAssignment skips entries that are Nothing.
    ''' </summary>
    Protected _IOAssignments(8) As List(Of IBundles.Assignment)

    Public ReadOnly Property IOAssignments() As System.Collections.Generic.List(Of IBundles.Assignment)() Implements IBundles.IOAssignments
        Get
            Return _IOAssignments
        End Get
    End Property


    Public Sub ClearIOAssignment(ByVal Transceiver As Integer, ByVal Channel As Integer) Implements IBundles.ClearIOAssignment
        Dim i As Integer, j As Integer
        Dim tmpAssignment As IBundles.Assignment
        Dim tmpList As List(Of IBundles.Assignment)

        'Check all 9 I/O units
        For Each tmpList In _IOAssignments
            'Check each Transceiver
            If tmpList Is Nothing = False Then
                'List is not empty -> does this assignment correspond to the channel being cleared?
                i = 0
                ' After a removal, i stays put because the next item has moved into slot i, and j
                ' shrinks instead. Example: clearing (1,2) from [(1,2),(1,2),(3,4)] removes two
                ' entries at i = 0, keeps (3,4) and stops at i = 1.
                j = tmpList.Count - 1
                While i <= j
                    tmpAssignment = tmpList(i)
                    If tmpAssignment.Transceiver = Transceiver And tmpAssignment.Channel = Channel Then
                        'Yes -> remove assignment
                        tmpList.RemoveAt(i)
                        j -= 1
                    Else
                        i += 1
                    End If
                End While
            End If
        Next
    End Sub

    Public Function GetIOAssignment(ByVal IONum As Integer) As Boolean Implements IBundles.GetIOAssignment
        Dim flgSuccess As Boolean = True
        Dim counter As Integer

        ' Divides the total element count by the length of _BundleNum and subtracts one to get the
        ' channel count. For a (8,8) array, 81 / 9 - 1 = 8 channels; this assumes the first
        ' dimension is as long as _BundleNum.
        counter = CInt((_ChannelAssignments.Length / _BundleNum.Length) - 1)
        _IOAssignments(IONum).Clear()
        For i As Integer = 1 To Transceivers
            For j As Integer = 1 To counter
                ' With _OutputOffset at 0, for example, IO unit 3 collects every channel whose
                ' assignment is 3.
                If _ChannelAssignments(i, j) = IONum + _OutputOffset Then

                    Dim tmpAssignment As New IBundles.Assignment
                    tmpAssignment.Transceiver = i
                    tmpAssignment.Channel = j
                    ' Appends to the list, which is cleared before the scan.
                    _IOAssignments(IONum).Add(tmpAssignment)
                End If
            Next
        Next
        ' flgSuccess is never set to False, so True is returned once the scan ends.
        Return flgSuccess
    End Function

    ''' <summary>
    ''' The sub-format code of a channel ("m r llll" in hex: rate 0/1 for 48/96 kHz, resolution digit
    ''' 4/5/6 for 16/20/24 bit, latency) as text and colour; 0 means the channel carries nothing.
    ''' </summary>
    Public Overridable Function GetChannelStatus(ByVal statVal As Integer) As IBundles.ChannelStatus Implements IBundles.GetChannelStatus
        Dim status As New IBundles.ChannelStatus
        ' Zero or negative means the channel carries nothing: the text is empty and the colour
        ' black.
        If statVal <= 0 Then
            status.SubFormatString = ""
            status.StatusColor = Color.Black
            Return status
        End If
        ' Any rate digit other than 1 is shown as 48k. Example: SetResolution at 48 kHz, 24 bit
        ' and FiveAndOneThird sends hex 064000 = 409600; shifting right 20 bits gives 0, and
        ' shifting right 16 bits and masking gives 6, so the text is "48k/24" in Lime.
        Dim rate As String = If((statVal >> 20) = 1, "96k", "48k")
        Select Case (statVal >> 16) And 15
            Case 4 : status.SubFormatString = rate & "/16"
            Case 5 : status.SubFormatString = rate & "/20"
            Case 6 : status.SubFormatString = rate & "/24"
            Case Else : status.SubFormatString = "?"
        End Select
        ' Red marks a resolution digit that is not 4, 5 or 6.
        status.StatusColor = If(status.SubFormatString = "?", Color.Red, Color.Lime)
        Return status
    End Function

    Public Overridable Sub UpdateAllStatus() Implements IBundles.UpdateAllStatus
        For tx As Integer = 1 To _Transceivers
            ' Makes one bulk read for each transceiver.
            UpdateStatus(tx)
        Next
    End Sub

    ''' <summary>
    ''' Reads the sub-formats of the transceiver's eight channels.
    ''' </summary>
    Public Overridable Sub UpdateStatus(ByVal TransceiverNum As Integer) Implements IBundles.UpdateStatus
        If Parent Is Nothing Then Exit Sub
        Dim oids As New List(Of String)
        For ch As Integer = 1 To 8
            oids.Add(_SubFormatPrefix & TransceiverNum.ToString & "." & ch.ToString)
        Next
        Dim vals()() As Object = Nothing
        ' If the bulk read fails, the previous statuses remain.
        If Parent.getVarBulkReg(vals, oids.ToArray) Then
            For ch As Integer = 1 To 8
                _Status(TransceiverNum, ch) = GetChannelStatus(CInt(vals(ch - 1)(1)))
            Next
        End If
    End Sub


#End Region
#Region "Saving/Loading"
    Public Overridable Sub ReadAllValues() Implements IBundles.ReadAllValues
        ' The IO lists are built from the channel assignments, so they must be read last; the
        ' Boolean results are ignored.
        GetAllBundles()

        For i As Integer = 1 To _Transceivers
            GetChannelAssignments(i)
        Next

        ' The loop starts at 1, so this method never refills IO list 0.
        For i As Integer = 1 To _IOAssignments.Length - 1
            GetIOAssignment(i)
        Next
    End Sub

    Public Sub WriteAllValues() Implements IBundles.WriteAllValues
        ' Writes the bundles and then every channel assignment; resolutions are not written here.
        SetAllBundles()
        SetChannelAssignments()
    End Sub
#End Region
End Class

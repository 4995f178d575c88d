''' <summary>
''' The I/O routing shared by the receive and transmit tables: which transceiver channels an I/O unit
''' of the amp takes (receive) or feeds (transmit), and the table's project XML.
''' </summary>
Partial Public MustInherit Class CBundles

    ''' <summary>
    ''' Routes channel ChannelNum of transceiver TransceiverNum to I/O unit IONum and writes it to the
    ''' device. A transceiver or channel of 0 unlinks the I/O unit from every channel it had; an I/O
    ''' unit of 0 (a link removed in the routing matrix) unlinks the channel.
    ''' </summary>
    Public Function SetIOAssignment(ByVal IONum As Integer, ByVal TransceiverNum As Integer, ByVal ChannelNum As Integer) As Boolean Implements IBundles.SetIOAssignment
        Dim ok As Boolean = True
        If TransceiverNum = 0 Or ChannelNum = 0 Then
            For Each old As IBundles.Assignment In _IOAssignments(IONum).ToArray
                _ChannelAssignments(old.Transceiver, old.Channel) = 0
                ok = SetChannelAssignment(old.Transceiver, old.Channel) And ok
            Next
            _IOAssignments(IONum).Clear()
            Return ok
        End If
        ClearIOAssignment(TransceiverNum, ChannelNum)
        If IONum = 0 Then
            _ChannelAssignments(TransceiverNum, ChannelNum) = 0
            Return SetChannelAssignment(TransceiverNum, ChannelNum)
        End If
        _ChannelAssignments(TransceiverNum, ChannelNum) = IONum + _OutputOffset
        Dim assignment As New IBundles.Assignment
        assignment.Transceiver = TransceiverNum
        assignment.Channel = ChannelNum
        _IOAssignments(IONum).Add(assignment)
        Return SetChannelAssignment(TransceiverNum, ChannelNum)
    End Function

    ''' <summary>
    ''' Rebuilds the channel table from the I/O assignments and writes all of it.
    ''' </summary>
    Public Sub PushIOAssignments() Implements IBundles.PushIOAssignments
        For tx As Integer = 1 To _Transceivers
            For ch As Integer = 1 To 8
                _ChannelAssignments(tx, ch) = 0
            Next
        Next
        For io As Integer = 1 To _IOAssignments.Length - 1
            For Each assignment As IBundles.Assignment In _IOAssignments(io)
                _ChannelAssignments(assignment.Transceiver, assignment.Channel) = io + _OutputOffset
            Next
        Next
        SetChannelAssignments()
    End Sub

    ''' <summary>
    ''' Allocates the tables: bundles and channels are numbered from 1, and the first dimension of the
    ''' channel table matches _BundleNum as GetIOAssignment needs.
    ''' </summary>
    Protected Sub AllocateTables(ByVal ParentAmp As IAmp, ByVal Transceivers As Integer, ByVal IOUnits As Integer)
        Parent = ParentAmp
        _Transceivers = Transceivers
        ReDim _ChannelAssignments(8, 8)
        ReDim _Resolutions(8, 8)
        ReDim _Status(8, 8)
        ReDim _IOAssignments(IOUnits)
        For io As Integer = 0 To IOUnits
            _IOAssignments(io) = New List(Of IBundles.Assignment)
        Next
    End Sub

    ''' <summary>
    ''' Writes the bundle numbers and, per I/O unit, its channels as "transceiver.channel" pairs.
    ''' </summary>
    Public Overridable Sub Write_Stats(ByRef outfile As System.Xml.XmlWriter) Implements IBundles.Write_Stats
        For tx As Integer = 1 To _Transceivers
            outfile.WriteElementString("bundle" & tx.ToString, _BundleNum(tx).ToString)
        Next
        For io As Integer = 1 To _IOAssignments.Length - 1
            Dim pairs As New List(Of String)
            For Each assignment As IBundles.Assignment In _IOAssignments(io)
                pairs.Add(assignment.Transceiver.ToString & "." & assignment.Channel.ToString)
            Next
            outfile.WriteElementString("io" & io.ToString, String.Join(" ", pairs.ToArray))
        Next
    End Sub

    Public Overridable Sub Read_Stats(ByRef infile As System.Xml.XmlReader) Implements IBundles.Read_Stats
        Dim num As Integer
        Try
            Do Until infile.NodeType = Xml.XmlNodeType.EndElement
                If infile.Name.StartsWith("bundle") AndAlso Integer.TryParse(infile.Name.Substring(6), num) AndAlso num >= 1 AndAlso num <= _Transceivers Then
                    _BundleNum(num) = CInt(infile.ReadString)
                ElseIf ReadElement(infile) Then
                ElseIf infile.Name.StartsWith("io") AndAlso Integer.TryParse(infile.Name.Substring(2), num) AndAlso num >= 1 AndAlso num < _IOAssignments.Length Then
                    _IOAssignments(num).Clear()
                    For Each pair As String In infile.ReadString.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        Dim parts() As String = pair.Split("."c)
                        Dim assignment As New IBundles.Assignment
                        assignment.Transceiver = CInt(parts(0))
                        assignment.Channel = CInt(parts(1))
                        _IOAssignments(num).Add(assignment)
                    Next
                End If
                infile.Read()
            Loop
        Catch ex As Exception
            MsgBox("Error reading bundle stats: failed on " & infile.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Lets a derived table read its own elements; returns True when it took the current one.
    ''' </summary>
    Protected Overridable Function ReadElement(ByRef infile As System.Xml.XmlReader) As Boolean
        Return False
    End Function
End Class

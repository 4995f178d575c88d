''' <summary>
''' Represents a source device as an amplifier that has no blown check and a zero maximum channel
''' delay, and that holds receive and transmit bundle objects. The constructor taking a MAC and
''' CommController reads the device's name and location at once; the parameterless one leaves the
''' MAC empty, as for a source restored from a project. Both start a one-shot timer whose handler
''' re-arms it, so online status is polled repeatedly. pullAllValues and pushAllValues sync with the
''' device, and the project methods save and restore the MAC, name and form position as a Source XML
''' element.
''' </summary>
Public Class CSource
    Inherits RCData.CAmp
    ''' <summary>
    ''' AutoReset is switched off in standardSetup, so the timer fires again only after the Elapsed
    ''' handler calls Start.
    ''' </summary>
    Public WithEvents onlineTimer As New System.Timers.Timer(Inventory.maxAge)
    Public Sub New()
        MACAddress(0) = ""
        standardSetup()
    End Sub

    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        _CommController = NewCommController
        MACAddress(0) = NewMAC
        amIAlive = True
        wasIKilled = False
        standardSetup()
        ReadName()
        ReadLocation()
    End Sub

    Protected Overridable Sub standardSetup()
        _Name = "Generic Speaker"
        _Location = ""
        _UnitModel = "Unknown"
        _AmpModel = "Unknown"
        _SpeakerModel = "Unknown"
        _RxBundles = New RCData.CRxBundles(Me, 4, 8)
        _TxBundles = New RCData.CTxBundles(Me, 4, 8)
        onlineTimer.AutoReset = False
        onlineTimer.Start()
    End Sub

    ''' <summary>
    ''' Reads name, location, latency and sample rate first. It then loads bundles, channel
    ''' assignments and IO assignments for transceivers 1 and 2 of both directions, plus transmit
    ''' sub-counts, and finally re-enforces persistence and serial format.
    ''' </summary>
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
        ReadName()
        ReadLocation()
        ReadLatencySRate()
        RxBundles.GetAllBundles()
        RxBundles.GetChannelAssignments(1)
        RxBundles.GetChannelAssignments(2)
        RxBundles.GetIOAssignment(1)
        RxBundles.GetIOAssignment(2)
        TxBundles.GetAllBundles()
        TxBundles.GetChannelAssignments(1)
        TxBundles.GetChannelAssignments(2)
        TxBundles.GetIOAssignment(1)
        TxBundles.GetIOAssignment(2)
        DirectCast(TxBundles, CTxBundles).GetAllSubCounts()
        EnforcePersistenceOn()
        EnforceSerialFormat()
    End Sub


    Public Overrides Sub pushAllValues(Optional ByVal state As Object = Nothing)
        WriteName()
        WriteLocation()
        EnforcePersistenceOn()
        EnforceSerialFormat()
        ' Latency and sample rate are read back from the device after the push, not written.
        ReadLatencySRate()
    End Sub

    Public Overrides Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
        Try
            outfile.WriteStartElement("Source")

            outfile.WriteElementString("MAC", MACAddress(0))
            outfile.WriteElementString("name", Name)

            outfile.WriteElementString("locationX", FormLocation.X)
            outfile.WriteElementString("locationY", FormLocation.Y)

            outfile.WriteEndElement()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reads what WriteProjectStats wrote, from the Source start tag on, and stops on the Source
    ''' end tag so the project reader does not take the end tag for another source.
    ''' </summary>
    Public Overrides Function ReadProjectStats(ByRef infile As System.Xml.XmlReader) As Boolean
        ' Starting from the current position keeps any coordinate the file omits, so (10, 20) with
        ' only locationX 5 becomes (5, 20).
        Dim location As Point = FormLocation
        Do While infile.Read()
            If infile.NodeType = Xml.XmlNodeType.EndElement And infile.Name = "Source" Then Exit Do
            Select Case infile.Name
                Case "MAC" : MACAddress(0) = infile.ReadString()
                Case "name" : Name = infile.ReadString()
                Case "locationX" : location.X = CInt(infile.ReadString())
                Case "locationY" : location.Y = CInt(infile.ReadString())
            End Select
        Loop
        FormLocation = location
        Return True
    End Function

    Protected Overrides Sub CheckBlown()
        CheckBlownNone()
    End Sub

    Public Sub CheckOnline()
        Dim newval As Boolean
        newval = CommController.DeviceOnline(MACAddress(0))
        ' Online or Offline runs only on a change of state; a device that stays online or stays
        ' offline triggers neither.
        If newval And Not Alive Then
            Online()
        ElseIf Not newval And Alive Then
            Offline()
        End If
    End Sub

    ''' <summary>
    ''' Checks once a period, from the first check on; a source read from a project waits for its
    ''' CommController.
    ''' </summary>
    Private Sub onlineTimer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles onlineTimer.Elapsed
        onlineTimer.Stop()
        If CommController IsNot Nothing Then CheckOnline()
        onlineTimer.Start()
    End Sub

    Public Event DeviceNeeded(ByVal MatchName As String, ByVal MatchLocation As String)

    Protected Overrides Sub CalcMaxDelay()
        _MaxDelayForChipChannel = 0
    End Sub
    
End Class

Imports System.IO
Imports System.Net.Sockets
Imports System.Xml
Imports Xunit

''' <summary>
''' The core's jobs against the device simulator: comms, discovery, polling, project files,
''' remote control, sources, DSP images and filter files, and the rules they rest on.
''' </summary>
<Collection("Device simulator")>
Public Class CoreTests
    ''' <summary>
    ''' The network amp the simulator answers for; several tests below look it up in the simulator's
    ''' device list, expect it at AmpIP, and connect to it through the fixture.
    ''' </summary>
    Private Const AmpMAC As String = "001BDE0A1001"
    Private Const AmpIP As String = "127.0.0.2"
    Private Const SourceMAC As String = "00602B0C0001"
    Private ReadOnly F As SimulatorFixture

    ''' <summary>
    ''' xUnit passes in the one SimulatorFixture shared by the "Device simulator" collection, so
    ''' every test here talks to the same simulator and the same BusinessLogic.
    ''' </summary>
    Public Sub New(ByVal Fixture As SimulatorFixture)
        F = Fixture
    End Sub

    Private Shared Function TempFile(ByVal Name As String) As String
        ' Names are fixed, so each run overwrites the same files in the temp folder instead of
        ' leaving new ones behind.
        Return Path.Combine(Path.GetTempPath(), "rccore_" & Name)
    End Function

    ''' <summary>
    ''' Writes a project as the main window's SaveFile writes it: the system group, then the sources.
    ''' </summary>
    Private Shared Sub SaveProject(ByVal File As String, ByVal System As IGroup, ParamArray Sources() As CSource)
        ' The root element wraps the system group and every source, so OpenProject can find them
        ' as siblings under ProjectState.
        Using w As New XmlTextWriter(File, Text.Encoding.UTF8)
            w.WriteStartElement("ProjectState")
            ' WriteProjectStats reports success; asserting inside the Using still closes the
            ' writer if it fails.
            Assert.True(System.WriteProjectStats(w))
            For Each s As CSource In Sources
                Assert.True(s.WriteProjectStats(w))
            Next
            w.WriteEndElement()
        End Using
    End Sub

    ''' <summary>
    ''' Reads a project as the main window's ReadFile reads it; the sources are added to Sources.
    ''' </summary>
    Private Shared Function OpenProject(ByVal File As String, ByVal Sources As List(Of CSource)) As IGroup
        ' Returned even when the file holds no "Speaker System" group, in which case the caller
        ' gets an empty group.
        Dim speakers As IGroup = New CGroup
        Using r As New XmlTextReader(File)
            Do While r.Read()
                Select Case r.Name
                    Case "Group"
                        ' Only a group whose first attribute is "Speaker System" is read;
                        ' ReadProjectStats is then started on the node after the group's start
                        ' tag.
                        r.MoveToFirstAttribute()
                        If r.Value = "Speaker System" Then
                            r.Read()
                            speakers.ReadProjectStats(r)
                        End If
                    Case "Source"
                        Dim s As New CSource
                        ' Each Source element becomes a new CSource that reads its own settings
                        ' from the reader.
                        s.ReadProjectStats(r)
                        Sources.Add(s)
                End Select
            Loop
        End Using
        Return speakers
    End Function

#Region "Jobs"
    <Fact>
    Public Sub BusinessLogicStartsCommsOnTheAdapter()
        Dim cc As CommController = F.Logic.CommController
        ' The fixture's comms are expected to run on the loopback adapter only, at 127.0.0.1.
        Assert.Equal(New String() {"lo"}, cc.GetDiscoAdapterNames)
        Assert.Equal("127.0.0.1", cc.GetAdapterIP(cc.AdapterID))
        Assert.NotNull(cc.IconyxComm)
        ' InitializeComm turns the preference's seconds into Inventory.maxAge milliseconds; for
        ' example 15 seconds gives 15000.
        Assert.Equal(F.Preferences.MaxAge * 1000, Inventory.maxAge)
    End Sub

    <Fact>
    Public Sub DevicesAreDiscoveredAndListed()
        Dim cc As CommController = F.Logic.CommController
        ' WaitFor returns quietly on timeout, so if not every simulator device was listed the Find
        ' below can give Nothing and the next line fails with a null reference.
        SimulatorFixture.WaitFor(Function() cc.GetDevices.Count >= F.Sim.Devices.Count)
        Dim amp As CNDevice = cc.GetDevices.Find(Function(d) d.MAC = AmpMAC)
        Assert.Equal(AmpIP, amp.IP)
        Assert.False(amp.IPConflict)
        Assert.True(cc.DeviceOnline(AmpMAC))
        ' A MAC that no simulator device has counts as offline and has an empty address.
        Assert.False(cc.DeviceOnline("001BDE0AFFFF"))
        Assert.Equal("", cc.GetDeviceIP("001BDE0AFFFF"))
    End Sub

    <Fact>
    Public Sub BackgroundPollingRaisesTheAmpsEvents()
        Dim amp As IAmp = F.Amp(AmpMAC)
        F.Logic.InitializeDeviceCollections()
        F.Logic.SpeakerSystem.AddToGroup(amp)
        ' Marked not alive, so the test can see polling bring it back through AmpOnline.
        amp.Alive = False
        Dim online, temperature As Boolean
        AddHandler amp.AmpOnline, Sub() online = True
        AddHandler amp.TempChanged, Sub(t) temperature = True
        F.Preferences.PollPeriod = 100
        F.Logic.InitializeCheckThreads(F.Preferences)
        F.Logic.StartCheckThreads()
        SimulatorFixture.WaitFor(Function() online And temperature)
        ' Stopped before the asserts, so polling ends even when one of the events never came.
        F.Logic.StopCheckThreads()
        Assert.True(online)
        Assert.True(temperature)
    End Sub

    <Fact>
    Public Sub AProjectIsSavedAndOpenedAgain()
        Dim system As New CGroup, stage As New CGroup("Stage")
        Dim amp As IAmp = F.Amp(AmpMAC)
        system.AddToGroup(stage)
        stage.AddToGroup(amp)
        amp.Name = "Front"
        amp.UserCompressor.Threshold = -12
        stage.Gain = -3
        ' Setting the stage to use the compressor attribute is expected to survive the save and
        ' open round trip.
        stage.UseAttribute("Compressor")
        Dim source As New CSource(SourceMAC, F.Logic.CommController)
        Dim file As String = TempFile("project.rhx")
        SaveProject(file, system, source)
        Dim sources As New List(Of CSource)
        Dim speakers As IGroup = OpenProject(file, sources)
        Dim readStage As IGroup = CType(speakers.FetchObject("Stage"), IGroup)
        Assert.Equal(-3.0, readStage.Gain)
        Assert.True(readStage.isAttributeInUse("Compressor"))
        Dim readAmp As IAmp = speakers.FetchAmp(AmpMAC)
        ' Reading rebuilds the tree with parent links, not just the objects.
        Assert.Same(readStage, readAmp.Parent)
        Assert.Equal("Front", readAmp.Name)
        Assert.Equal(-12.0, readAmp.UserCompressor.Threshold)
        Assert.Equal(SourceMAC, sources.Single.MACAddress(0))

        ' As OpenProject goes on: connect the amps, then download the project to the devices.
        speakers.checkAssignedIPs(F.Logic.CommController)
        ' checkAssignedIPs connects the read amp to the simulator device with the same MAC.
        Assert.True(readAmp.Alive)
        speakers.pushAmpValues(False)
        ' pushAmpValues queues SNMP writes; waiting for the set queue to drain makes the read
        ' below see them.
        SimulatorFixture.WaitFor(Function() F.Logic.CommController.SetSNMPQueueEmpty)
        ' Clearing the local value first means the -12 asserted next can only come from the
        ' device.
        readAmp.UserCompressor.Threshold = 0
        readAmp.UserCompressor.ReadThresh()
        Assert.Equal(-12.0, readAmp.UserCompressor.Threshold)
    End Sub

    <Fact>
    Public Sub AProjectSavedRightAfterItWasOpenedKeepsItsAmps()
        ' An amp on the network, an offline one (its MAC is not on the network) and virtual ones,
        ' set up from their model and version as Add Speakers sets them up.
        Dim system As New CGroup
        system.AddToGroup(F.Amp(AmpMAC))
        ' Each entry is model, version and MAC: the PM2R has a MAC no simulator device has, the
        ' other two have none, and system(0) stays the network amp.
        For Each unit As String() In {New String() {"PM2R", "v2.10", "001BDE0AFFFF"}, New String() {"PN1R", "v1.60", ""}, New String() {"IconyxR", "v2.08", ""}}
            Dim amp As IAmp = AmpFactory.CreateUnit(unit(0), unit(1))
            amp.UnitModel = unit(0)
            amp.DSPversion = unit(1)
            amp.MACAddress(0) = unit(2)
            amp.ParseUnitModel()
            system.AddToGroup(amp)
        Next
        ' A virtual two-column Iconyx with its hardware data and a preset.
        Dim column As IIconyx = CType(system(3), IIconyx)
        ' The virtual Iconyx is system(3), the fourth child; its drivers, hardware data and preset
        ' must all come back after two saves.
        column.Drivers = 16
        ' 128 bytes each set to 7, compared byte for byte after the second open.
        column.HardwareDataFromFile = Enumerable.Repeat(CByte(7), 128).ToArray
        column.PresetsRawMetadata.Add(New IIconyx.PresetData With {.MemoryLocation = 3, .FIRMetaData = New List(Of Byte()) From {New Byte() {1, 2}}, .DSPData = New List(Of Byte()) From {New Byte() {3, 4}}})
        Dim file As String = TempFile("opened.rhx")
        SaveProject(file, system)

        ' Opened, its amps connected as OpenProject connects them, and saved again before any of
        ' them is synced with its device.
        Dim opened As IGroup = OpenProject(file, New List(Of CSource))
        ' The amps are connected but not synced before the second save, which is the case this
        ' test covers.
        opened.checkAssignedIPs(F.Logic.CommController)
        SaveProject(file, opened)
        Dim again As IGroup = OpenProject(file, New List(Of CSource))
        ' The file was saved twice, so counts and models are compared between the first tree and
        ' the twice-read one.
        Assert.Equal(system.ObjectCount, again.ObjectCount)
        For i As Integer = 0 To system.ObjectCount - 1
            Dim saved As IAmp = CType(system(i), IAmp), read As IAmp = CType(again(i), IAmp)
            ' The type must match, not just the model string, so a reopened unit gets the same
            ' concrete class.
            Assert.IsType(saved.GetType, read)
            Assert.Equal(saved.UnitModel, read.UnitModel)
            Assert.Equal(saved.DSPversion, read.DSPversion)
            Assert.Equal(saved.AmpModel, read.AmpModel)
            Assert.Equal(saved.ChannelNames, read.ChannelNames)
        Next
        Dim readColumn As IIconyx = CType(again(3), IIconyx)
        Assert.Equal(16, readColumn.Drivers)
        Assert.Equal(column.HardwareDataFromFile, readColumn.HardwareDataFromFile)
        Dim preset As IIconyx.PresetData = readColumn.PresetsRawMetadata.Single
        Assert.Equal(3, preset.MemoryLocation)
        Assert.Equal(New Byte() {1, 2}, preset.FIRMetaData.Single)
        Assert.Equal(New Byte() {3, 4}, preset.DSPData.Single)
    End Sub

    <Fact>
    Public Sub RemoteRequestsAreAnsweredThroughExternalComms()
        Dim amp As IAmp = F.Amp(AmpMAC)
        amp.Name = "Front"
        Dim stage As New CGroup("Stage")
        F.Logic.InitializeDeviceCollections()
        F.Logic.SpeakerSystem.AddToGroup(stage)
        stage.AddToGroup(amp)
        stage.Gain = -3
        ' Read while the stage gain is -3, so the change the remote request makes can be measured
        ' against it.
        Dim gainBefore As Double = amp.UserGain.Value
        Dim p As New Prefs
        p.SocketOn = True
        ' A fixed local port for the external socket; Finally below stops it so later runs can
        ' bind it again.
        p.SocketPort = 19271
        F.Logic.InitializeExternalComm(p)
        F.Logic.ExternalCommController.StartComm()
        Try
            ' Five requests go in one message and the answer is expected to hold one child per
            ' request, in order.
            Dim answer As XmlNodeList = Ask(p.SocketPort, "<DALROTORemoteRequest>" &
                "<AmpDataRequest ampMAC=""" & AmpMAC & """ ampName=""""><Name/></AmpDataRequest>" &
                "<AmpDataRequest ampMAC="""" ampName=""Front""><Name/></AmpDataRequest>" &
                "<GroupSettingRequest groupName=""Stage""><Gain>-1</Gain></GroupSettingRequest>" &
                "<AmpDataRequest ampMAC=""001BDE0AFFFF"" ampName=""Front""><Name/></AmpDataRequest>" &
                "<GroupDataRequest groupName=""Nowhere""><Gain/></GroupDataRequest>" &
                "</DALROTORemoteRequest>")
            Assert.Equal(5, answer.Count)
            Assert.Equal("Front", answer(0).InnerText)
            Assert.Equal("Front", answer(1).InnerText)
            Assert.Equal("Gain", answer(2).Name)
            Assert.Equal("-1", answer(2).InnerText)
            ' Stage gain goes from -3 to -1, so the amp's gain is expected to rise by 2; a gain of
            ' -5 before would give -3 after.
            Assert.Equal(gainBefore + 2, amp.UserGain.Value)
            ' A MAC no device has gets AmpMACAndNameNotFound even though the name "Front" exists.
            Assert.Equal("AmpMACAndNameNotFound", answer(3).InnerText)
            Assert.Equal("GroupNameNotFound", answer(4).InnerText)
        Finally
            F.Logic.ExternalCommController.StopComm()
        End Try
    End Sub

    Private Shared Function Ask(ByVal Port As Integer, ByVal Request As String) As XmlNodeList
        Using client As New TcpClient("127.0.0.1", Port)
            Dim stream As NetworkStream = client.GetStream
            Dim bytes() As Byte = Text.Encoding.ASCII.GetBytes(Request)
            stream.Write(bytes, 0, bytes.Length)
            ' A reply that never comes fails the test with a read timeout after 10 seconds instead
            ' of hanging.
            stream.ReadTimeout = 10000
            Dim reply As New MemoryStream, buffer(4095) As Byte, n As Integer
            Do
                n = stream.Read(buffer, 0, buffer.Length)
                reply.Write(buffer, 0, n)
            Loop While n > 0
            Dim doc As New XmlDocument
            doc.LoadXml(Text.Encoding.ASCII.GetString(reply.ToArray))
            ' The loaded XmlDocument does not depend on the stream, so its nodes stay usable after
            ' the client is disposed.
            Return doc.DocumentElement.ChildNodes
        End Using
    End Function

    <Fact>
    Public Sub SourcesAreAddedAndLookedUpByMACAndName()
        F.Logic.InitializeDeviceCollections()
        Dim source As New CSource(SourceMAC, F.Logic.CommController)
        source.Name = "Mixer"
        F.Logic.AddSource(source)
        Assert.True(F.Logic.HasSourceMAC(SourceMAC))
        ' Lookups by MAC and by name are separate; a different MAC or name finds nothing.
        Assert.False(F.Logic.HasSourceMAC("00602B0C0002"))
        Assert.True(F.Logic.HasSourceName("Mixer"))
        Assert.False(F.Logic.HasSourceName("Desk"))
    End Sub

    <Fact>
    Public Sub ADspImageIsPulledOverTftpAndFilterFilesAreExportedAndImported()
        Dim amp As CAmp = CType(F.Amp(AmpMAC), CAmp)
        Dim image As String = TempFile("image.bin")
        ' PullBinFile fetches the amp's DSP image over TFTP into the temp file.
        Assert.True(amp.PullBinFile(image))
        Dim bytes() As Byte = File.ReadAllBytes(image)
        ' The image is 1 << 20 = 1,048,576 bytes, and the simulator's "s12" file sits at &H80000 =
        ' 524,288, its halfway point.
        Assert.Equal(1 << 20, bytes.Length)
        Dim s12() As Byte = F.Sim.Device(AmpMAC).Tftp("s12")
        Assert.Equal(s12, bytes.Skip(&H80000).Take(s12.Length).ToArray)

        Dim gfb As String = TempFile("filters.xgfb")
        amp.UserHighPass.Frequency = 120
        amp.UserEqualizer(0).Gain = 4
        amp.ExportToGFB(gfb)
        ' Both values are changed after the export, so the asserts show the import restored them
        ' from the file.
        amp.UserHighPass.Frequency = 40
        amp.UserEqualizer(0).Gain = 0
        amp.ImportFromGFB(gfb)
        Assert.Equal(120, amp.UserHighPass.Frequency)
        Assert.Equal(4.0, amp.UserEqualizer(0).Gain)
    End Sub
#End Region

#Region "Rules"
    <Fact>
    Public Sub SerialRepliesArriveOneFrameAtATime()
        Dim cc As CommController = F.Logic.CommController
        Dim mac As String = "001BDE0A1002"
        Dim frames As New List(Of Byte())
        ' SerialDataReceived is shared by every unit, so only frames for this MAC are kept, and
        ' the list is filled under a lock.
        Dim handler As CommController.SerialDataReceivedEventHandler = Sub(m, data)
                                                                          If m = mac Then SyncLock frames : frames.Add(data) : End SyncLock
                                                                      End Sub
        AddHandler cc.SerialDataReceived, handler
        cc.CreateSerialObject(mac)
        ' SendSerial returns the number of bytes sent: all 4 here, and 0 for an unknown MAC below.
        Assert.Equal(4, cc.SendSerial(mac, New Byte() {&HAA, &H9, &HE0, &HCC}))
        SimulatorFixture.WaitFor(Function() frames.Count >= 2)
        RemoveHandler cc.SerialDataReceived, handler
        ' Every frame handed over starts with &HAA and ends with &HCC, so two replies are never
        ' delivered joined in one event.
        Assert.All(frames, Sub(f) Assert.True(f(0) = &HAA And f(f.Length - 1) = &HCC))
        Assert.Contains(frames, Function(f) f(1) = &HA)
        Assert.Contains(frames, Function(f) f(1) = 1 And f.Length = 5)
        Assert.Equal(0, cc.SendSerial("001BDE0AFFFF", New Byte() {&HAA, &H9, &HE0, &HCC}))
    End Sub

    ''' <summary>An amp left behind for a unit (deleted from the system, or a network entry a scan
    ''' replaced) takes none of the replies to the amp that now talks to it.</summary>
    <Fact>
    Public Sub AUnitsRepliesGoToTheAmpThatLastSentToIt()
        ' Two IAmp objects for the same unit, standing in for one left behind and one now in use.
        Dim old As IAmp = F.Amp("001BDE0A1002"), current As IAmp = F.Amp("001BDE0A1002")
        Dim oldReports, reports As Integer
        AddHandler old.PowerSwitch, Sub(isOn) Threading.Interlocked.Increment(oldReports)
        AddHandler current.PowerSwitch, Sub(isOn) Threading.Interlocked.Increment(reports)
        old.CheckSerial()
        SimulatorFixture.WaitFor(Function() oldReports > 0)
        Assert.True(oldReports > 0)
        current.CheckSerial()
        SimulatorFixture.WaitFor(Function() reports > 0)
        ' Reset only after current has sent once, so any report old gets from here on would count.
        oldReports = 0
        current.CheckSerial()
        SimulatorFixture.WaitFor(Function() reports > 1)
        Assert.True(reports > 1)
        ' Replies to current's second poll go only to current.
        Assert.Equal(0, oldReports)
    End Sub

    <Fact>
    Public Sub ADeviceWithoutAnAddressGetsOneFromTheRange()
        Dim cc As CommController = F.Logic.CommController
        ' The original address is saved so it can be put back at the end for the other tests.
        Dim mac As String = "001BDE0A1002", ip As String = cc.GetDeviceIP(mac)
        cc.SetDeviceIP(mac, "0.0.0.0")
        SimulatorFixture.WaitFor(Function() cc.GetDeviceIP(mac) = "0.0.0.0")
        ' A second CommController does the handing out, while the fixture's controller is expected
        ' to see the new address too.
        Dim handing As New CommController
        Assert.True(handing.InitDisco(0, True, "127.0.0.30", "127.0.0.31"))
        Assert.Equal("127.0.0.30", handing.GetDevices.Find(Function(d) d.MAC = mac).IP)
        SimulatorFixture.WaitFor(Function() cc.GetDeviceIP(mac) = "127.0.0.30")
        Assert.Equal("127.0.0.30", cc.GetDeviceIP(mac))
        handing.Dispose()
        ' Restored and waited for, so later tests find the device where they expect it.
        cc.SetDeviceIP(mac, ip)
        SimulatorFixture.WaitFor(Function() cc.GetDeviceIP(mac) = ip)
    End Sub

    <Fact>
    Public Sub SnmpWritesGoOutInOrderAndReadBack()
        Dim cc As CommController = F.Logic.CommController
        ' Two OIDs differing only in the last number; oid is written twice and oid2 once.
        Dim oid As String = "1.3.6.1.4.1.2680.1.4.2.99.1.2.1.2.1", oid2 As String = "1.3.6.1.4.1.2680.1.4.2.99.1.2.1.2.2"
        Assert.True(cc.SetSNMPInt(AmpIP, oid, 1))
        ' The second write to oid, given as an IPAddress, must land after the first, so oid reads
        ' back 2, not 1.
        Assert.True(cc.SetSNMPInt(Net.IPAddress.Parse(AmpIP), oid, 2))
        Assert.True(cc.SetSNMPBulk(AmpIP, New Object()() {New Object() {oid2, 7.6}}))
        SimulatorFixture.WaitFor(Function() cc.SetSNMPQueueEmpty)
        Dim rows()() As Object = Nothing
        ' Rows come back in the order the OIDs were asked for: oid2 first, then oid.
        Assert.True(cc.GetSNMPBulk(AmpIP, New String() {oid2, oid}, rows))
        ' The double 7.6 written by SetSNMPBulk is expected to read back as the integer 8.
        Assert.Equal(8, rows(0)(1))
        Assert.Equal(2, rows(1)(1))
        Dim value As Integer
        ' An address no device has gives False; so do a malformed MAC or IP in the two checks
        ' after.
        Assert.False(cc.GetSNMPInt("127.0.0.99", oid, value))
        Assert.False(cc.SetSNMPMAC(AmpIP, oid, "00112233"))
        Assert.False(cc.SetSNMPIP(AmpIP, oid, "not an address"))
    End Sub

    <Fact>
    Public Sub FirmwareIsReadFromAndWrittenToTheDeviceAndSaved()
        Dim ip As String = "127.0.0.4"
        Dim folder As String = TempFile("firmware")
        Directory.CreateDirectory(folder)
        ' A 1 MiB image where byte i is i Mod 251: byte 251 is 0 and byte 300 is 49.
        Dim image(1048575) As Byte
        For i As Integer = 0 To image.Length - 1
            image(i) = CByte(i Mod 251)
        Next
        ' GetAllFirmwareFilenames is expected to list this file by name without its .bin
        ' extension.
        File.WriteAllBytes(Path.Combine(folder, "AB4PN1Rv2.00.bin"), image)
        Dim cc As New CommController
        cc.InitFirmwareUpdater(folder)
        Assert.Equal(New String() {"AB4PN1Rv2.00"}, cc.GetAllFirmwareFilenames)
        ' The same download call is expected to give status 2 before the upload job and 1 after
        ' it, so the job order matters.
        Assert.Equal(2, RunJob(cc, Sub() cc.StartDownloadFirmware(0)).StatusCode)
        Assert.Equal(1, RunJob(cc, Sub() cc.StartUploadFirmware(ip)).StatusCode)
        Assert.Equal(1, RunJob(cc, Sub() cc.StartDownloadFirmware(0)).StatusCode)
        Dim device As DeviceSimulator.Tftp = F.Sim.Devices.First(Function(d) d.IP = ip).Tftp
        ' The device's "s12" file is expected to match the image from offset &H80000, and "s14" to
        ' hold only &HFF bytes.
        Assert.Equal(image.Skip(&H80000).Take(device("s12").Length).ToArray, device("s12"))
        Assert.All(device("s14"), Sub(b) Assert.Equal(&HFF, b))

        cc.SaveToDSP(ip)
        ' Save progress starts at 0 and is waited on until it changes; an address no device has is
        ' expected to give 2.
        SimulatorFixture.WaitFor(Function() cc.GetSaveProgress(ip).StatusCode <> 0)
        Assert.Equal(1, cc.GetSaveProgress(ip).StatusCode)
        Assert.Equal(2, cc.GetSaveProgress("127.0.0.99").StatusCode)
        ' This controller is the test's own, not the fixture's, so it is disposed here.
        cc.Dispose()
    End Sub

    Private Shared Function RunJob(ByVal cc As CommController, ByVal Start As Action) As FirmwareJobProgress
        Start()
        ' Waits up to 60 seconds; on timeout the progress returned still has status 0 and the
        ' caller's assert fails.
        SimulatorFixture.WaitFor(Function() cc.GetJobProgress.StatusCode <> 0, 60)
        Return cc.GetJobProgress
    End Function

    <Fact>
    Public Sub GroupSettingsReachEveryAmpBelowAndTakeTheAttribute()
        Dim system As New CGroup, stage As New CGroup("Stage")
        Dim amp As IAmp = F.Amp(AmpMAC)
        system.AddToGroup(stage)
        stage.AddToGroup(amp)
        ' The attribute must be in use on the group before disabling it in the group reaches stage
        ' and amp.
        system.UseAttribute("Compressor")
        system.DisableAttributeInGroup("Compressor")
        Assert.False(stage.isAttributeEnabled("Compressor"))
        Assert.False(amp.isAttributeEnabled("Compressor"))
        ' Disabling one attribute leaves the others, such as EQ1, enabled.
        Assert.True(amp.isAttributeEnabled("EQ1"))

        system.SetThreshold(-20)
        ' A threshold set on the system reaches the stage's compressor and, after the queue
        ' drains, the amp's device.
        Assert.Equal(-20.0, stage.Compressor.Threshold)
        SimulatorFixture.WaitFor(Function() F.Logic.CommController.SetSNMPQueueEmpty)
        amp.UserCompressor.Threshold = 0
        amp.UserCompressor.ReadThresh()
        Assert.Equal(-20.0, amp.UserCompressor.Threshold)

        system.UnUseAttribute("Compressor")
        stage.UseAttribute("EQ1")
        ' Enforcing re-enables the compressor the system no longer uses and disables EQ1 on the
        ' amp under the stage that uses it, but not on that stage.
        system.EnforceGroupInUseAttribute()
        Assert.True(amp.isAttributeEnabled("Compressor"))
        Assert.False(amp.isAttributeEnabled("EQ1"))
        Assert.True(stage.isAttributeEnabled("EQ1"))
    End Sub

    <Fact>
    Public Sub LookupsAndDepthsFollowTheTree()
        Dim system As New CGroup, a As New CGroup("A"), b As New CGroup("B")
        ' Two virtual units of the same model and version; only amp gets a MAC.
        Dim amp As IAmp = AmpFactory.CreateUnit("PF1-200R", "v1.40")
        Dim other As IAmp = AmpFactory.CreateUnit("PF1-200R", "v1.40")
        amp.MACAddress(0) = "001BDE0A00AA"
        system.AddToGroup(a)
        a.AddToGroup(b)
        b.AddToGroup(amp)
        ' A lowercase MAC finds the amp stored with uppercase letters.
        Assert.Same(amp, system.FetchAmp("001bde0a00aa"))
        Assert.Same(b, system.FetchObject("B"))
        ' B is found by FetchObject but not by HasNameNonRecursive, because B sits under A, not
        ' directly under system.
        Assert.False(system.HasNameNonRecursive("B"))
        ' Three levels: A, B, amp. GetDepth gives 3 both for Nothing and for amp, GetLeafDepth
        ' gives 2 under A and 0 for a group outside the tree.
        Assert.Equal(3, system.GetDepth(Nothing))
        Assert.Equal(3, system.GetDepth(amp))
        Assert.Equal(2, system.GetLeafDepth(a))
        Assert.Equal(0, system.GetLeafDepth(New CGroup("Elsewhere")))
        Assert.Equal(3, system.GetTotalObjects)

        ' ReplaceAmp puts other into amp's slot under B, sets its parent and clears amp's parent.
        system.ReplaceAmp(amp, other)
        Assert.Same(other, b.Item(0))
        Assert.Same(b, other.Parent)
        Assert.Null(amp.Parent)
        Assert.True(system.HasVirtual)
    End Sub
#End Region
End Class

''' <summary>
''' Preferences and the inventory: files beside the program.
''' </summary>
<Collection("Device simulator")>
Public Class CoreFileTests
    Implements IDisposable

    ''' <summary>
    ''' The shared fixture, used here to re-run InitializeComm and to reach a network column.
    ''' </summary>
    Private ReadOnly F As SimulatorFixture
    ''' <summary>
    ''' Prefs keeps its file beside the program, which here is the test host; a file the tests
    ''' made there is removed again.
    ''' </summary>
    Private ReadOnly PrefsFile As String = Path.Combine(Application.StartupPath, "preferences.rhp")
    ''' <summary>
    ''' Read when xUnit constructs this class, once per test, so each test deletes the file only if
    ''' it was not there when that test began.
    ''' </summary>
    Private ReadOnly HadPrefsFile As Boolean = File.Exists(PrefsFile)

    Public Sub New(ByVal Fixture As SimulatorFixture)
        F = Fixture
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' File.Delete does nothing when the file is already gone.
        If Not HadPrefsFile Then File.Delete(PrefsFile)
    End Sub

    <Fact>
    Public Sub PreferencesAreWrittenAndReadBack()
        Dim p As New Prefs
        p.IPstart = "10.0.0.0"
        p.MaxAge = 30
        p.Measurement = Prefs.MeausurementSystem.Metric
        p.ErrorLogSize = Prefs.LogSize.MB_100
        p.SerialPortParity = IO.Ports.Parity.Even
        p.SocketOn = True
        ' Read back through a fresh Prefs, so values can only come from the file.
        p.WritePrefs()
        Dim q As New Prefs
        q.ReadPrefs()
        Assert.Equal("10.0.0.1", q.IPstart)
        Assert.Equal(30, q.MaxAge)
        Assert.Equal(Prefs.MeausurementSystem.Metric, q.Measurement)
        ' Written as MB_100, the log size is expected to read back as OneHundredThousandEntries.
        Assert.Equal(Prefs.LogSize.OneHundredThousandEntries, q.ErrorLogSize)
        Assert.Equal(IO.Ports.Parity.Even, q.SerialPortParity)
        Assert.True(q.SocketOn)
    End Sub

    <Fact>
    Public Sub NotificationRecipientsAreListedAndSaved()
        Dim p As New Prefs
        p.AddNotification("Ops", "ops@example.org")
        p.Notifications(0).WhatToNotify.Offline = True
        p.WritePrefs()
        Dim q As New Prefs
        q.ReadPrefs()
        Dim recipient As Prefs.NotifyMe = q.Notifications.Single
        Assert.Equal("ops@example.org", recipient.Email)
        Assert.True(recipient.WhatToNotify.Offline)
        ' Only the flags that were set are saved as on; Online stays off.
        Assert.False(recipient.WhatToNotify.Online)
    End Sub

    ''' <summary>
    ''' A file without maxage reads as 0; the device age limit keeps its default, so sources
    ''' can still be made.
    ''' </summary>
    <Fact>
    Public Sub PreferencesWithoutMaxAgeKeepTheDeviceAgeLimit()
        Dim p As New Prefs
        p.WritePrefs()
        Dim doc As New XmlDocument
        doc.Load(PrefsFile)
        ' The file is written with defaults, then its maxage element is removed before it is read
        ' again.
        doc.DocumentElement.RemoveChild(doc.DocumentElement("maxage"))
        doc.Save(PrefsFile)
        p.ReadPrefs()
        Assert.Equal(0, p.MaxAge)
        Dim limit As Integer = Inventory.maxAge
        ' InitializeComm with MaxAge 0 is expected to leave Inventory.maxAge as it was, not set it
        ' to 0.
        F.Logic.InitializeComm(p)
        Assert.Equal(limit, Inventory.maxAge)
        Assert.NotNull(New CSource)
        ' Puts the shared logic back on the fixture's preferences for the other tests.
        F.Logic.InitializeComm(F.Preferences)
    End Sub

    <Fact>
    Public Sub TheInventoryIsRead()
        Inventory.ParseBoxInventory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "inventory.xml"))
        ' The PM2R unit has two channel names but three sine frequencies; ParseBoxInventory splits
        ' each attribute on its own and does not tie list lengths together.
        Dim unit As InventoryUnit = Inventory.InventoryUnits.Find(Function(u) u.UnitName.Contains("PM2R"))
        Assert.Equal(New String() {"LF", "HF"}, unit.ChannelNames)
        Assert.Equal(3, unit.TestSineFreqs.Length)
        ' Kv holds one value per channel, so a three-channel amp has three.
        Assert.Contains(Inventory.InventoryAmps, Function(a) a.AmpName = "PM3R" AndAlso a.Kv.Length = 3)
        For Each model As String In New String() {"PN1R", "PF1-200R", "PF1-500R", "PF2-500R", "PM1LR", "PM2LR", "PM3R", "IconyxR", "ICLiveR", "ICL-FR"}
            Assert.Contains(Inventory.InventoryUnits, Function(u) u.UnitName.Contains(model))
        Next
        ' A loudspeaker model of the add dialog's tree, made as the main window adds it, runs on
        ' its amplifier with no "not found in inventory" box (one left open keeps the parse from ending).
        Dim speaker As IAmp = AmpFactory.CreateUnit("CF121-52R", "v1.60")
        speaker.UnitModel = "CF121-52R"
        ' Run on a background thread, so a message box that blocks it makes Join time out after 10
        ' seconds, and the stuck thread does not keep the test process alive.
        Dim parse As New Threading.Thread(AddressOf speaker.ParseUnitModel) With {.IsBackground = True}
        parse.Start()
        Assert.True(parse.Join(TimeSpan.FromSeconds(10)), "a box came up")
        ' CF121-52R is expected to resolve to the PF2-500R amplifier with speaker model CF121 and
        ' its LF and HF channels.
        Assert.Equal("PF2-500R", speaker.AmpModel)
        Assert.Equal(New String() {"LF", "HF"}, speaker.ChannelNames)
        Assert.Equal("CF121", speaker.SpeakerModel)
        ' An Iconyx column of the network takes its array type from its speaker model.
        Dim column As IAmp = F.Amp("001BDE0A0A21")
        Assert.Equal("Iconyx", column.SpeakerModel)
        ' The network column's speaker model "Iconyx" gives it the IC8 array type.
        Assert.Equal(BeamWare2.Objects.RHArrayType.IC8, CType(column, IIconyx).RHArray.ArrayType)

        ' Kept to show a failed parse leaves the very same list in place.
        Dim units As List(Of InventoryUnit) = Inventory.InventoryUnits
        Dim bad As String = Path.Combine(Path.GetTempPath(), "rccore_inventory.xml")
        ' "eight" is no number, so Double.Parse throws before ParseBoxInventory reaches the lines
        ' that swap in the new lists.
        File.WriteAllText(bad, "<inventory><unit names=""X"" resistances=""eight"" /></inventory>")
        Assert.ThrowsAny(Of Exception)(Sub() Inventory.ParseBoxInventory(bad))
        Assert.Same(units, Inventory.InventoryUnits)
    End Sub
End Class

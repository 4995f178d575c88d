Imports System.IO
Imports System.Xml
Imports Xunit

''' <summary>
''' The device model's jobs against the device simulator: amps made from discovered devices and
''' offline, their DSP values pulled, pushed and saved, monitoring, tests and tones, saving to
''' flash, mode and input, copies, the microcontroller and its firmware, and bundle routing.
''' </summary>
<Collection("Device simulator")>
Public Class ModelTests
    ''' <summary>
    ''' MAC addresses of three simulated amps. The Sim helper and F.Amp take them to reach the
    ''' simulator and the model of the same device.
    ''' </summary>
    Private Const PF As String = "001BDE0A1001"
    Private Const PM As String = "001BDE0A1002"
    Private Const PN As String = "001BDE0A1003"
    ''' <summary>
    ''' The read-only block of the PF1-200R's DSP (v1.40).
    ''' </summary>
    Private Const PFRO As String = "1.3.6.1.4.1.2680.1.4.2.41.25.31.13.59.2.4.1.2."
    Private ReadOnly F As SimulatorFixture

    Public Sub New(ByVal Fixture As SimulatorFixture)
        F = Fixture
        ' Amps are made from devices the discovery has listed, as the network scan makes them.
        Dim cc As CommController = F.Logic.CommController
        ' Waits until every simulated device is listed and PF answers with its system description,
        ' so F.Amp can choose the class for each device.
        SimulatorFixture.WaitFor(Function() cc.GetDevices.Count >= F.Sim.Devices.Count AndAlso CAmp.FetchSysDescr(cc, cc.GetDeviceIP(PF)) IsNot Nothing)
    End Sub

    Private Function Sim(ByVal MAC As String) As DeviceSimulator.SimDevice
        Return F.Sim.Device(MAC)
    End Function

    Private Sub Settle()
        ' Used before reading the simulator or the device, so that writes still queued for SNMP
        ' have reached it.
        SimulatorFixture.WaitFor(Function() F.Logic.CommController.SetSNMPQueueEmpty)
    End Sub

    ''' <summary>
    ''' The simulator's value of a DSP variable of the amp (RO: in the read-only block).
    ''' </summary>
    Private Function Register(ByVal Amp As IAmp, ByVal Offset As String, Optional ByVal RO As Boolean = False) As String
        Dim value As String = ""
        ' Queued writes are drained first, so the value read reflects every set made before the
        ' call. RO selects getVarRO, which reads the read-only block instead of the normal one.
        Settle()
        If RO Then Amp.getVarRO(value, Offset) Else Amp.getVar(value, Offset)
        Return value
    End Function

#Region "Jobs"
    <Fact>
    Public Sub AmpsAreCreatedFromDiscoveredDevicesAndOffline()
        Assert.IsType(Of CPF1200v140)(F.Amp(PF))
        Assert.IsType(Of CPMxv200)(F.Amp(PM))
        Assert.IsType(Of CPx1v200)(F.Amp(PN))
        Assert.IsType(Of CIconyxv260)(F.Amp("001BDE0A0A21"))
        Assert.IsType(Of CSource)(F.Amp("00602B0C0001"))
        ' Offline, a saved model and version give the class the device would get.
        Assert.IsType(Of CPF1200v140)(AmpFactory.CreateUnit("PF1-200R", "v1.40"))
        ' The same model at a later firmware gets a class shared with another model. An empty
        ' model and version fall back to CSource.
        Assert.IsType(Of CPFPNv300)(AmpFactory.CreateUnit("PF1-200R", "v2.10"))
        Assert.IsType(Of CPMxv300)(AmpFactory.CreateUnit("PM2R", "v3.00"))
        Assert.IsType(Of CIconyxv220)(AmpFactory.CreateUnit("Iconyx", "v2.20"))
        Assert.IsType(Of CSource)(AmpFactory.CreateUnit("", ""))
    End Sub

    <Fact>
    Public Sub TheModelIsIdentifiedFromTheDescriptionAndTheInventory()
        Dim pf1 As IAmp = F.Amp(PF)
        Assert.Equal("PF1-200R", pf1.UnitModel)
        Assert.Equal("PF1-200R", pf1.AmpModel)
        Assert.Equal("v1.40", pf1.DSPversion)
        Assert.Equal(48000, pf1.SampleRate)
        Assert.Equal(New String() {"Full Range"}, pf1.ChannelNames)
        Dim pn1 As IAmp = F.Amp(PN)
        Assert.Equal(96000, pn1.SampleRate)
        Assert.Equal("127.0.0.4", pn1.IPAddress)
        Dim pm2 As IAmp = F.Amp(PM)
        Assert.Equal(New String() {"LF", "HF"}, pm2.ChannelNames)
        Assert.Equal(2, pm2.Channels)
    End Sub

    <Fact>
    Public Sub AllValuesArePushedToAndPulledFromTheDevice()
        Dim amp As IAmp = F.Amp(PF)
        Dim started, ended As Boolean
        AddHandler amp.SyncingValStart, Sub() started = True
        AddHandler amp.SyncingValEnd, Sub(ok) ended = ok
        ' Values cover compressor, equalizer, filters, input select and sine. Band 2 is given
        ' values while band 3 is left alone, which the pull checks as active and bypassed.
        amp.UserCompressor.Threshold = -12
        amp.UserEqualizer(2).Frequency = 400
        amp.UserEqualizer(2).Gain = 3.5
        amp.UserHighPass.Frequency = 120
        amp.UserHighPass.Type = "Linkwitz-Riley"
        amp.UserLowShelf.Gain = -4
        amp.MainInputSelect(1) = 2
        amp.SineTone.Frequency = 440
        amp.pushAllValues()
        Settle()
        ' SyncingValEnd passes a success flag, so ended is True only if the push reported success,
        ' not merely finished.
        Assert.True(started And ended)

        Dim again As IAmp = F.Amp(PF)
        ' Reads back through a second F.Amp(PF) handle, so the values asserted are the ones pulled
        ' from the simulator.
        again.pullAllValues()
        Assert.Equal(-12.0, again.UserCompressor.Threshold)
        Assert.Equal(400, again.UserEqualizer(2).Frequency)
        Assert.Equal(3.5, again.UserEqualizer(2).Gain)
        Assert.False(again.UserEqualizer(2).Bypass)
        Assert.True(again.UserEqualizer(3).Bypass)
        Assert.Equal(120, again.UserHighPass.Frequency)
        Assert.Equal("Linkwitz-Riley", again.UserHighPass.Type)
        Assert.Equal(-4.0, again.UserLowShelf.Gain)
        Assert.Equal(2, again.MainInputSelect(1))
        Assert.Equal(440, again.SineTone.Frequency)
    End Sub

    ''' <summary>
    ''' A limiter's release time set to hundredths of a millisecond, as the Engineering panel takes
    ''' it, is read back from the device as written.
    ''' </summary>
    <Fact>
    Public Sub AReleaseTimeIsReadBackAsWritten()
        Dim amp As IAmp = F.Amp(PF)
        amp.LFPeak.ReleaseTime = 12.5
        amp.LFPeak.WriteRelease()
        Settle()
        ' The local value is changed to 10 before reading, so the 12.5 can only come from the
        ' device.
        amp.LFPeak.ReleaseTime = 10
        amp.LFPeak.ReadRelease()
        Assert.Equal(12.5, amp.LFPeak.ReleaseTime)
    End Sub

    <Fact>
    Public Sub AProjectElementIsSavedAndReadBack()
        Dim amp As IAmp = F.Amp(PF)
        amp.Name = "Stage Left"
        amp.FormLocation = New Drawing.Point(120, 45)
        amp.UserCompressor.Threshold = -9
        amp.UserCompressor.Bypass = True
        amp.UserEqualizer(7).Gain = -6
        amp.UserEqualizer(7).Bandwidth = 0.5
        amp.UserGain.Value = -3
        amp.UserDelay.Value = 4.5
        amp.MainInputSelect(2) = 3
        amp.RxBundles.BundleNum(1) = 0
        amp.RxBundles.SetIOAssignment(1, 2, 5)
        Dim xml As New StringWriter
        Using w As XmlWriter = XmlWriter.Create(xml)
            w.WriteStartElement("Group")
            Assert.True(amp.WriteProjectStats(w))
            ' An element after Amp checks that ReadProjectStats stops on Amp's end element and
            ' does not read into what follows; this is asserted below.
            w.WriteElementString("Next", "")
            w.WriteEndElement()
        End Using

        Dim loaded As IAmp = AmpFactory.CreateUnit(amp.UnitModel, amp.DSPversion)
        Using r As XmlReader = XmlReader.Create(New StringReader(xml.ToString))
            r.ReadToFollowing("Amp")
            Assert.True(loaded.ReadProjectStats(r))
            Assert.Equal(XmlNodeType.EndElement, r.NodeType)
            Assert.Equal("Amp", r.Name)
        End Using
        ' The MAC address was never set by hand, so it must have been written to the project by
        ' WriteProjectStats and restored.
        Assert.Equal(PF, loaded.MACAddress(0))
        Assert.Equal("Stage Left", loaded.Name)
        Assert.Equal(New Drawing.Point(120, 45), loaded.FormLocation)
        Assert.Equal(-9.0, loaded.UserCompressor.Threshold)
        Assert.True(loaded.UserCompressor.Bypass)
        Assert.Equal(-6.0, loaded.UserEqualizer(7).Gain)
        Assert.Equal(0.5, loaded.UserEqualizer(7).Bandwidth)
        Assert.Equal(-3.0, CDbl(loaded.UserGain.Value))
        Assert.Equal(4.5, loaded.UserDelay.Value)
        Assert.Equal(3, loaded.MainInputSelect(2))
        Assert.Equal(2, loaded.RxBundles.IOAssignments(1)(0).Transceiver)
        Assert.Equal(5, loaded.RxBundles.IOAssignments(1)(0).Channel)
    End Sub

    <Fact>
    Public Sub NameAndLocationAreWrittenAndRead()
        Dim amp As IAmp = F.Amp(PM)
        amp.Name = "Balcony"
        amp.Location = "Hall B"
        amp.WriteName()
        amp.WriteLocation()
        Settle()
        Dim again As IAmp = F.Amp(PM)
        Assert.Equal("Balcony", again.Name)
        Assert.Equal("Hall B", again.Location)
    End Sub

    <Fact>
    Public Sub LiveMonitoringRaisesMeterLEDCompressorAndLimiterEvents()
        Dim amp As IAmp = F.Amp(PF)
        Dim device As DeviceSimulator.SnmpAgent = Sim(PF).Snmp
        ' Tests in this collection share one simulator. Every register seeded here is reset to 0
        ' in the Finally block, so later tests see quiet inputs.
        device(PFRO & "27") = DeviceSimulator.SnmpValue.Int(1 << 30)    ' input 1 RMS, half scale
        device(PFRO & "18") = DeviceSimulator.SnmpValue.Int(1)          ' presence on analog input 1
        device(PFRO & "117") = DeviceSimulator.SnmpValue.Int(2)         ' LF peak limiter: hard
        Dim meters, inputs, leds, compressor, limiters, hardLimit, presence As Boolean
        AddHandler amp.MeterDataReady, Sub() meters = True
        AddHandler amp.InputMeterDataReady, Sub() inputs = True
        AddHandler amp.LEDDataReady, Sub() leds = True
        AddHandler amp.CompressorDataReady, Sub() compressor = True
        AddHandler amp.LimiterDataReady, Sub() limiters = True
        AddHandler amp.LFHardLimit, Sub() hardLimit = True
        AddHandler amp.PresenceChanged, Sub(p) presence = p
        ' In normal play (test selector 1) the first input reads 6 dB lower.
        amp.AudioTestSelect(1) = 1
        Try
            amp.StartMeters()
            amp.StartLEDs()
            amp.StartCompressor()
            amp.StartLimiters()
            SimulatorFixture.WaitFor(Function() meters And inputs And leds And compressor And limiters And hardLimit And presence)
            ' Read while the device still holds the values: a poll in flight may read them reset below.
            Assert.Equal(IAmp.LimiterState.HardLimiting, amp.LFLimiterState)
            ' The expected -12 depends on the test selector set above, which lowers the first
            ' input by 6 dB.
            Assert.Equal(-12.0, amp.InputMeters.RMSValues(0))
            Assert.True(amp.Presence)
        Finally
            ' The pollers are stopped before the registers are reset, so no event reports the
            ' zeroed values after the asserts.
            amp.StopMeters()
            amp.StopLEDs()
            amp.StopCompressor()
            amp.StopLimiters()
            device(PFRO & "27") = DeviceSimulator.SnmpValue.Int(0)
            device(PFRO & "18") = DeviceSimulator.SnmpValue.Int(0)
            device(PFRO & "117") = DeviceSimulator.SnmpValue.Int(0)
        End Try
        Assert.True(meters And inputs And leds And compressor And limiters)
        Assert.True(hardLimit)
    End Sub

    ''' <summary>
    ''' With the sine on, a driver that draws no current reads as blown; one that does, as good.
    ''' </summary>
    <Fact>
    Public Sub DriverTestsReadTheCurrentWithTheSineOn()
        Dim amp As IAmp = F.Amp(PF)
        ' With the current register still 0 the driver draws nothing: TestLF fails and LFBlown is
        ' set. Seeding register 43 at half scale then makes it pass and clears LFBlown.
        Assert.False(amp.TestLF())
        Assert.True(amp.LFBlown)
        Sim(PF).Snmp(PFRO & "43") = DeviceSimulator.SnmpValue.Int(1 << 30)
        Try
            Assert.True(amp.TestLF())
        Finally
            Sim(PF).Snmp(PFRO & "43") = DeviceSimulator.SnmpValue.Int(0)
        End Try
        Assert.False(amp.LFBlown)
        ' The tone is off again afterwards.
        Assert.Equal("1", Register(amp, "74"))
    End Sub

    ''' <summary>
    ''' A single-channel unit measures its MF driver through the LF current gain, and gets it back.
    ''' </summary>
    <Fact>
    Public Sub TheMFDriverTestGivesASingleChannelUnitItsLFCurrentGainBack()
        Dim amp As CAmp = CType(F.Amp(PF), CAmp)
        ' The LF and MF gains are written with different values, so a read-back of -6 proves the
        ' MF test restored the LF gain rather than leaving the MF value in it.
        amp.LFFeedbackGainI.Value = -6
        amp.LFFeedbackGainI.WriteGain()
        amp.MFFeedbackGainI.Value = -12
        amp.MFFeedbackGainI.WriteGain()
        amp.TestMF()
        Settle()
        amp.LFFeedbackGainI.ReadGain()
        Assert.Equal(-6.0, amp.LFFeedbackGainI.Value)
    End Sub

    <Fact>
    Public Sub TestTonesAreSwitchedIn()
        Dim amp As IAmp = F.Amp(PF)
        amp.StartTestTone(IAmp.TestToneType.Sine)
        Assert.Equal("2", Register(amp, "74"))
        amp.StartTestTone(IAmp.TestToneType.Pink)
        Assert.Equal("3", Register(amp, "74"))
        amp.StopTestTone()
        Assert.Equal("1", Register(amp, "74"))
        Dim finished As Boolean
        AddHandler amp.TestToneFinished, Sub() finished = True
        amp.FiveSecondPink()
        ' The finished event is asserted with no wait, so FiveSecondPink returns only after the
        ' tone has run and been switched off.
        Assert.True(finished)
        Assert.Equal("1", Register(amp, "74"))
    End Sub

    <Fact>
    Public Sub SettingsAreStoredToFlashAndSavedAutomatically()
        Dim amp As IAmp = F.Amp(PF)
        Dim begun As Boolean, saves As Integer
        AddHandler amp.SaveBegin, Sub() begun = True
        AddHandler amp.SaveComplete, Sub(p, e) saves += 1
        ' Status code 1 counts as success, and the single SaveComplete shows one save per call.
        Assert.Equal(1, amp.SaveToDSP().StatusCode)
        Assert.True(begun)
        Assert.Equal(1, saves)
        Assert.True(amp.ForceCNFlashWrite())

        amp.SetDirty()
        Assert.True(amp.Dirty)
        ' About 1.1 s after SetDirty, a 5-second threshold is not yet reached and the count stays
        ' 1. A 0-second threshold is passed at once, giving the second save, which clears Dirty.
        amp.CheckDirty(5)
        Threading.Thread.Sleep(1100)
        Assert.Equal(1, saves)
        amp.CheckDirty(0)
        SimulatorFixture.WaitFor(Function() saves = 2)
        Assert.Equal(2, saves)
        Assert.False(amp.Dirty)
    End Sub

    ''' <summary>
    ''' The program asks every minute for the amps that have been dirty for more than 60 seconds:
    ''' one left dirty for a minute and a half is saved.
    ''' </summary>
    <Fact>
    Public Sub AnAmpDirtyForMoreThanAMinuteIsSavedAutomatically()
        Dim amp As IAmp = F.Amp(PF)
        Dim saves As Integer
        AddHandler amp.SaveComplete, Sub(p, e) saves += 1
        amp.SetDirty()
        ' The private dirty time is set 90 seconds back by reflection, so the 60-second check
        ' fires without waiting. Renaming _DirtyTime breaks this test.
        GetType(CAmp).GetField("_DirtyTime", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(amp, Date.Now.AddSeconds(-90))
        amp.CheckDirty(60)
        SimulatorFixture.WaitFor(Function() saves = 1)
        Assert.Equal(1, saves)
        Assert.False(amp.Dirty)
    End Sub

    <Fact>
    Public Sub LatencyAndSampleRateAreSetAndRead()
        Dim amp As IAmp = F.Amp(PN)
        Try
            amp.Latency = IAmp.LatencyType.Low
            amp.SampleRate = 48000
            Assert.True(amp.SetModeRate(False))
            ' Low latency at 48 kHz is pinned as the raw 0x500 in the simulator, and reading it
            ' back gives TwoAndTwoThirds.
            Assert.Equal(&H500L, CLng(Sim(PN).Snmp(DeviceSimulator.SnmpAgent.LatencyRead).ToString))
            SimulatorFixture.WaitFor(Function() Sim(PN).Amp.SampleRate = 48000)
            Assert.Equal(48000, Sim(PN).Amp.SampleRate)
            Dim again As IAmp = F.Amp(PN)
            again.ReadLatencySRate()
            Assert.Equal(IAmp.LatencyType.TwoAndTwoThirds, again.Latency)
        Finally
            ' PN is restored to Standard and 96 kHz, the rate
            ' TheModelIsIdentifiedFromTheDescriptionAndTheInventory expects for this shared
            ' device.
            amp.Latency = IAmp.LatencyType.Standard
            amp.SampleRate = 96000
            amp.SetModeRate(False)
        End Try
    End Sub

    <Fact>
    Public Sub TheInputModeSwitchesBetweenAESEBUAndAnalog()
        Dim amp As IAmp = F.Amp(PM)
        Assert.True(amp.SwitchAESEBU(True))
        Assert.True(amp.AESEBU())
        ' The simulator records the input mode as 0xE3 for AES/EBU and 0xE4 for analog.
        ' CheckAESEBU then reads the mode back and must agree with the switch.
        SimulatorFixture.WaitFor(Function() Sim(PM).Amp.XlrMode = &HE3)
        Assert.Equal(&HE3, CInt(Sim(PM).Amp.XlrMode))
        Assert.True(amp.SwitchAESEBU(False))
        Assert.False(amp.AESEBU())
        SimulatorFixture.WaitFor(Function() Sim(PM).Amp.XlrMode = &HE4)
        Assert.Equal(&HE4, CInt(Sim(PM).Amp.XlrMode))
        amp.CheckAESEBU()
        Assert.False(amp.AESEBU())
    End Sub

    <Fact>
    Public Sub SettingsAreCopiedAmpToAmpAndGroupToAmp()
        Dim source As IAmp = F.Amp(PF), target As IAmp = F.Amp(PN)
        source.UserCompressor.Threshold = -15
        source.UserCompressor.Bypass = True
        source.UserEqualizer(1).Gain = 2
        source.MainInputSelect(1) = 3
        target.CopyAmpToMe(source)
        Settle()
        ' The target is read back section by section after the queue drains, so the values come
        ' from the simulator, not from the copy's local state.
        Dim again As IAmp = F.Amp(PN)
        again.UserCompressor.ReadAllValues()
        again.UserEqualizer(1).ReadAllValues()
        again.MainInputSelect.ReadAllValues()
        Assert.Equal(-15.0, again.UserCompressor.Threshold)
        Assert.True(again.UserCompressor.Bypass)
        Assert.Equal(2.0, again.UserEqualizer(1).Gain)
        Assert.Equal(3, again.MainInputSelect(1))

        Dim system As New CGroup, group As New CGroup("Stage")
        system.AddToGroup(group)
        ' EQ2 is disabled in the enclosing system. The group's -5 on equalizer 1 is therefore not
        ' copied and the 2 from the amp copy stays, while the compressor values are copied over
        ' the earlier ones.
        system.DisableAttributeInGroup("EQ2")
        group.Compressor.Threshold = -20
        group.Compressor.Bypass = False
        group.UserEqualizer(1).Gain = -5
        Assert.True(target.CopyGroupToMe(group))
        Assert.Equal(-20.0, target.UserCompressor.Threshold)
        Assert.False(target.UserCompressor.Bypass)
        Assert.Equal(2.0, target.UserEqualizer(1).Gain)
    End Sub

    <Fact>
    Public Sub TheMicrocontrollerAnswersCommandsWithItsEvents()
        Dim amp As IAmp = F.Amp(PM)
        Dim micro, started, alarm, groups, relay, password As Boolean, temperature As Integer = -1
        Dim mutes As New Concurrent.ConcurrentBag(Of String), pads As New Concurrent.ConcurrentBag(Of Boolean)
        AddHandler amp.GotMicroCVersion, Sub() micro = True
        AddHandler amp.TempChanged, Sub(t) temperature = t
        AddHandler amp.MuteSwitch, Sub(n, m) mutes.Add(n & "=" & m)
        AddHandler amp.PadSwitch, Sub(p) pads.Add(p)
        AddHandler amp.AlarmLineStatus, Sub(a) alarm = (a = IAmp.AlarmStatus.NotConnected)
        AddHandler amp.GotGroups, Sub(a) groups = True
        AddHandler amp.GotRelayData, Sub() relay = True
        AddHandler amp.GotPassword, Sub() password = True
        AddHandler amp.StartedUp, Sub() started = True

        amp.SendStateReq()
        ' The reply arrives asynchronously, so the test waits for both the version and a first
        ' temperature before asserting.
        SimulatorFixture.WaitFor(Function() micro And temperature >= 0)
        Assert.Equal("v1.40", amp.MicroCversion)
        Assert.Equal(125, temperature)
        Assert.True(amp.PowerOn)

        amp.SendMute1On()
        SimulatorFixture.WaitFor(Function() mutes.Contains("1=True"))
        Assert.True(amp.MutesOn(0))
        amp.SendMute1Off()
        SimulatorFixture.WaitFor(Function() Not amp.MutesOn(0))
        Assert.False(amp.MutesOn(0))

        amp.InputPadOn = True
        SimulatorFixture.WaitFor(Function() pads.Contains(True))
        Assert.True(Sim(PM).Amp.Pad)
        amp.InputPadOn = False

        amp.SendFetchAlarmStatus()
        amp.Groups(1) = "Lobby"
        amp.Groups(4) = "Bar"
        amp.SendGroups()
        ' Local values are cleared before each fetch, so "Lobby" and "opensesame" in the asserts
        ' must come back from the device.
        amp.Groups(1) = ""
        amp.SendGroupsReq()
        amp.SendToggleRelay()
        amp.Password = "opensesame"
        amp.SendPassword()
        amp.Password = ""
        amp.SendFetchPassword()
        SimulatorFixture.WaitFor(Function() alarm And groups And relay And password)
        Assert.True(alarm And groups And relay And password)
        Assert.Equal("Lobby", amp.Groups(1))
        Assert.Equal("Bar", amp.Groups(4))
        Assert.True(amp.FaultRelayOnStatus)
        Assert.Equal("opensesame", amp.Password)
        ' The relay is toggled back and the password cleared on the device, leaving the shared
        ' simulator as it was found.
        amp.SendToggleRelay()
        amp.Password = ""
        amp.SendPassword()

        ' The DSP reset ends with the board's start-up message.
        Assert.Equal(4, amp.ResetDSP())
        SimulatorFixture.WaitFor(Function() started)
        Assert.True(started)
    End Sub

    <Fact>
    Public Sub MicroFirmwareIsDownloadedFromAHexFile()
        Dim amp As IAmp = F.Amp(PM)
        Dim file As String = Path.Combine(Path.GetTempPath(), "rcmodel_micro.hex")
        ' Two records in the application area, one below it (left out), the end record and the
        ' blank lines some files end with.
        IO.File.WriteAllLines(file, New String() {
            HexRecord(&H100, New Byte() {1, 2, 3}),
            HexRecord(&H600, Enumerable.Range(0, 16).Select(Function(i) CByte(i)).ToArray),
            HexRecord(&H610, New Byte() {&HAB, &HCD}),
            ":00000001FF", "", ""})
        Dim result As String = Nothing, progress As Integer
        AddHandler amp.ReportMicroProgress, Sub(p, t) progress = Math.Max(progress, p)
        AddHandler amp.ReportMicroFinished, Sub(r) result = r
        ' Progress is taken as the maximum reported, so out-of-order reports still give 100 once
        ' the download completes.
        amp.DownloadHexFile(file, False)
        SimulatorFixture.WaitFor(Function() result IsNot Nothing, 60)
        Assert.Equal("Success", result)
        Assert.Equal(100, progress)
        Assert.Equal(IAmp.BootLoaderMode.Idle, amp.BootLoaderCurMode)
        Dim flash As SortedDictionary(Of Integer, Byte()) = Sim(PM).Amp.Flash
        ' Only the two records in the application area reach flash. Each is stored under its own
        ' address, and the unwritten bytes of the 0x610 entry read 0xFF.
        Assert.Equal(New Integer() {&H600, &H610}, flash.Keys.ToArray)
        Assert.Equal(CByte(15), flash(&H600)(15))
        Assert.Equal(New Byte() {&HAB, &HCD, &HFF}, flash(&H610).Take(3).ToArray)

        ' The first line is a truncated record. The result is asserted with no wait, so
        ' DownloadHexFile must report an invalid file before returning.
        IO.File.WriteAllLines(file, New String() {":0000000", ":00000001FF"})
        result = Nothing
        amp.DownloadHexFile(file, False)
        Assert.Equal("Invalid File", result)
    End Sub

    ''' <summary>
    ''' A unit that acknowledges a written record's flash before its checksum: both acks count, as
    ''' in the other order, so the record is taken as written (status 10) and the next one is sent.
    ''' </summary>
    <Fact>
    Public Sub AFlashAckBeforeTheChecksumAckCountsTheRecordWritten()
        Dim amp As CAmp = CType(AmpFactory.CreateUnit("PM2R", "v2.10"), CAmp)
        amp.BootLoaderFlashAck(True)
        amp.BootLoaderCSAck(True)
        ' The status is a private field read by reflection; its name and the value 10 tie this
        ' test to CAmp's bootloader code.
        Assert.Equal(10, CInt(GetType(CAmp).GetField("BootLoaderStatus", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(amp)))
    End Sub

    Private Shared Function HexRecord(ByVal Address As Integer, ByVal Data() As Byte) As String
        ' An Intel HEX data record holds the length, the high and low address bytes, record type
        ' 0, then the data.
        Dim bytes As New List(Of Byte) From {CByte(Data.Length), CByte(Address >> 8), CByte(Address And 255), 0}
        bytes.AddRange(Data)
        Dim sum As Integer = bytes.Sum(Function(b) CInt(b))
        ' The checksum is the two's complement of the byte sum. For address 0x610 and data AB CD,
        ' the sum is 2+6+16+0+171+205 = 400, so 400 Mod 256 = 144 and 256-144 = 112 gives
        ' ":02061000ABCD70". The outer Mod turns a sum that is a multiple of 256 into 0, not 256.
        bytes.Add(CByte((256 - sum Mod 256) Mod 256))
        Return ":" & String.Concat(bytes.Select(Function(b) b.ToString("X2")))
    End Function

    <Fact>
    Public Sub CobraNetBundlesAreRouted()
        Dim amp As IAmp = F.Amp(PF)
        Const Rx As String = "1.3.6.1.4.1.2680.1.1.6."
        Assert.True(amp.RxBundles.SetBundle(1, 300))
        Assert.True(amp.RxBundles.SetIOAssignment(2, 1, 3))
        Assert.True(amp.TxBundles.SetResolution(1, 1, IBundles.BitResolution.TwentyBit))
        Assert.True(CType(amp.TxBundles, CTxBundles).SetMaxUnicast(1, 3))
        Settle()
        Assert.Equal("300", Sim(PF).Snmp(Rx & "1.1.2.1").ToString)
        ' Assignment (input 2, transceiver 1, channel 3) appears in the simulator as the value "2"
        ' under the entry ending in 3.
        Assert.Equal("2", Sim(PF).Snmp(Rx & "2.1.2.1.3").ToString)

        Dim again As IAmp = F.Amp(PF)
        again.RxBundles.ReadAllValues()
        CType(again.TxBundles, CTxBundles).GetAllMaxUnicasts()
        Assert.Equal(300, again.RxBundles.BundleNum(1))
        Assert.Equal(1, again.RxBundles.IOAssignments(2)(0).Transceiver)
        Assert.Equal(3, again.RxBundles.IOAssignments(2)(0).Channel)
        Assert.Equal(IBundles.BitResolution.TwentyBit, again.TxBundles.GetResolution(1, 1))
        Assert.Equal(3, CType(again.TxBundles, CTxBundles).MaxUnicast(1))
        again.TxBundles.UpdateAllStatus()
        ' The 20-bit resolution combined with PF's 48 kHz rate gives the sub-format "48k/20".
        Assert.Equal("48k/20", again.TxBundles.Status(1, 1).SubFormatString)

        ' Channel 0 unlinks the input.
        Assert.True(amp.RxBundles.SetIOAssignment(2, 0, 0))
        ' The local list empties at once. The device value goes to "0" only after the queue
        ' drains.
        Assert.Empty(amp.RxBundles.IOAssignments(2))
        Settle()
        Assert.Equal("0", Sim(PF).Snmp(Rx & "2.1.2.1.3").ToString)
    End Sub

    ''' <summary>
    ''' A refresh reads the routing again: each link is listed once, not once per read.
    ''' </summary>
    <Fact>
    Public Sub ARoutingReadAgainListsEachLinkOnce()
        Dim amp As IAmp = F.Amp(PF)
        Assert.True(amp.RxBundles.SetIOAssignment(2, 1, 3))
        Settle()
        Try
            Dim again As IAmp = F.Amp(PF)
            again.RxBundles.ReadAllValues()
            ' Reading twice must replace the routing, not append to it, so input 2 keeps a single
            ' link.
            again.RxBundles.ReadAllValues()
            Assert.Single(again.RxBundles.IOAssignments(2))
        Finally
            ' The link is removed with channel 0 even when the asserts fail, so the shared device
            ' is left without routing.
            amp.RxBundles.SetIOAssignment(2, 0, 0)
            Settle()
        End Try
    End Sub
#End Region

#Region "Rules"
    ''' <summary>
    ''' A volume the board lowered by itself is folded into the user gain, and the board is set back
    ''' to 0 dB.
    ''' </summary>
    <Fact>
    Public Sub ABoardVolumeReductionIsFoldedIntoTheUserGain()
        Dim amp As IAmp = F.Amp(PM)
        Dim changed As Boolean
        AddHandler amp.GainChanged, Sub() changed = True
        amp.UserGain.Value = -20
        ' A DAC volume of 20 lowers the user gain by 10 dB here, from -20 to -30, so each step
        ' counts as half a decibel. Both the live and the saved DAC volume must end at 0.
        Sim(PM).Amp.DacVolume = 20
        amp.SendDACvolReq()
        SimulatorFixture.WaitFor(Function() changed)
        Assert.Equal(-30.0, CDbl(amp.UserGain.Value))
        SimulatorFixture.WaitFor(Function() Sim(PM).Amp.DacVolume = 0)
        Assert.Equal(CByte(0), Sim(PM).Amp.DacVolume)
        Assert.Equal(CByte(0), Sim(PM).Amp.SavedDacVolume)
    End Sub

    ''' <summary>
    ''' A temperature reading of 370 or more is taken as a faulty sensor and dropped.
    ''' </summary>
    <Fact>
    Public Sub AnImplausibleTemperatureIsDropped()
        Dim amp As IAmp = F.Amp(PN)
        Dim readings As New Concurrent.ConcurrentBag(Of Integer)
        AddHandler amp.TempChanged, Sub(t) readings.Add(t)
        Try
            ' The raw reading 1023 must raise no TempChanged. The wait on MicroCversion shows the
            ' state reply arrived, and the sleep lets any late event land before Empty is checked.
            Sim(PN).Amp.Temperature = 1023
            amp.SendStateReq()
            SimulatorFixture.WaitFor(Function() amp.MicroCversion <> "")
            Threading.Thread.Sleep(300)
            Assert.Empty(readings)
        Finally
            ' The raw 233 is restored in Finally. Its next reading is expected to come out as 125.
            Sim(PN).Amp.Temperature = 233
        End Try
        amp.SendStateReq()
        SimulatorFixture.WaitFor(Function() readings.Count > 0)
        Assert.Equal(125, amp.Temperature)
    End Sub
#End Region

    ''' <summary>
    ''' A mode change that resets the DSP waits for the device to be heard from again; when it is
    ''' not, it gives up after a minute with the box that asks to reconnect, and reports failure.
    ''' </summary>
    <Fact>
    Public Sub AModeChangeGivesUpOnADeviceThatDoesNotComeBack()
        Dim amp As IAmp = F.Amp(PF)
        Dim cc As CommController = F.Logic.CommController
        cc.CreateSerialObject(PF)
        Dim result As Boolean = True
        Dim change As New Threading.Thread(Sub() result = amp.SetModeRate(True))
        ' The thread is a background thread, so a SetModeRate that never returns does not keep the
        ' test process alive.
        change.IsBackground = True
        ' The simulator is stopped before the change starts, so the device is never heard from
        ' again and the give-up path runs.
        F.Sim.Stop()
        Try
            change.Start()
            Dim box As Windows.Forms.Form = Nothing
            SimulatorFixture.WaitFor(Function()
                                         ' The box is found among the open forms by a type name
                                         ' starting with MessageBox, for up to 120 seconds.
                                         box = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).FirstOrDefault(Function(f) f.GetType.Name.StartsWith("MessageBox"))
                                         Return box IsNot Nothing
                                     End Function, 120)
            Assert.True(box IsNot Nothing, "No box after two minutes.")
            ' The box is closed on its own UI thread through BeginInvoke. SetModeRate is then
            ' expected to return False within 10 seconds.
            box.BeginInvoke(New Action(Sub() box.DialogResult = Windows.Forms.DialogResult.OK))
            Assert.True(change.Join(TimeSpan.FromSeconds(10)))
            Assert.False(result)
        Finally
            ' The simulator is restarted and the serial object removed even on failure, so later
            ' tests in the collection have a working device.
            F.Sim.Start()
            cc.DestroySerialObject(PF)
        End Try
    End Sub
End Class

Imports System.IO
Imports System.Text
Imports System.Xml
Imports Xunit

''' <summary>
''' The Iconyx columns' jobs against the simulated columns: presets, hardware data, the
''' seven-segment display, test tones and the hardware status, and the array services over them.
''' </summary>
<Collection("Device simulator")>
Public Class IconyxTests
    ''' <summary>
    ''' MAC address of the simulated column that most tests here drive. The Column helper passes it
    ''' to F.Sim.Device to reach the simulated hardware.
    ''' </summary>
    Private Const IC As String = "001BDE0A0A21"
    ''' <summary>
    ''' MAC address of a second simulated column. It is the target of the preset copy, and it gives
    ''' the array the ICLive8 type when it is the only member.
    ''' </summary>
    Private Const LIVE As String = "001BDE0A0A42"
    Private ReadOnly F As SimulatorFixture

    Public Sub New(ByVal Fixture As SimulatorFixture)
        F = Fixture
        Dim cc As CommController = F.Logic.CommController
        ' Waits until discovery has listed every simulated device and a system description can be
        ' fetched from the IC column, so that F.Amp(IC) can build the versioned class the tests
        ' expect.
        SimulatorFixture.WaitFor(Function() cc.GetDevices.Count >= F.Sim.Devices.Count AndAlso CAmp.FetchSysDescr(cc, cc.GetDeviceIP(IC)) IsNot Nothing)
    End Sub

    Private Function Column(ByVal MAC As String, ByVal Index As Integer) As DeviceSimulator.IconyxColumn
        ' Returns the simulator's own column object, so tests can seed registers and check what
        ' the unit wrote without going through the model.
        Return F.Sim.Device(MAC).Columns(Index)
    End Function

    <Fact>
    Public Sub TheHardwareStatusIsReadWithItsEvents()
        Dim unit As IIconyx = CType(F.Amp(IC), IIconyx)
        Assert.IsType(Of CIconyxv260)(unit)
        ' Seeds the raw reset cause and digit on the simulated column. CheckSerial must then
        ' surface them through the events and properties asserted below.
        Column(IC, 0).ResetCause = 3
        Column(IC, 0).Digit = 7
        Dim cause As Integer = -1, digit As Integer = -1, temperature As Integer = -1
        AddHandler unit.ResetOccurred, Sub(c) cause = c
        AddHandler unit.SevenSegNumChanged, Sub(n) digit = n
        AddHandler unit.TempChanged, Sub(t) temperature = t
        ' The asserts follow without any wait, so the poll has to raise ResetOccurred,
        ' SevenSegNumChanged and TempChanged before it returns.
        unit.CheckSerial()
        Assert.Equal(IIconyx.ResetCause.PowerOn, CType(cause, IIconyx.ResetCause))
        Assert.Equal(7, digit)
        Assert.Equal(125, temperature)
        Assert.Equal(125, unit.Temperatures(0))
        Assert.True(unit.IsNewBoard(0))
        Assert.True(unit.PowerOn)
        Assert.Equal(IAmp.AlarmStatus.NotConnected, unit.CurAlarmStatus)
    End Sub

    <Fact>
    Public Sub TheSevenSegmentDisplayAndTestTonesAreDriven()
        Dim unit As IIconyx = CType(F.Amp(IC), IIconyx)
        Dim col As DeviceSimulator.IconyxColumn = Column(IC, 0)
        unit.ChangeSevenSegmentDigit(4)
        Assert.Equal(CByte(4), col.Digit)
        unit.DisableSevenSegmentDisplay()
        Assert.False(col.DisplayOn)
        ' Polling after the disable shows that SevenSegDisplayOn and the digit are read back from
        ' the column, not only kept from the earlier calls.
        unit.CheckSerial()
        Assert.False(unit.SevenSegDisplayOn)
        Assert.Equal(4, unit.CurrentSevenSegmentDigit)
        unit.EnableSevenSegmentDisplay()
        Assert.True(col.DisplayOn)

        ' The tone buffer is cleared first, so NotEmpty proves that StartICTestTone itself wrote
        ' to the column.
        col.Tone.Clear()
        unit.StartICTestTone(0, 1000, -10)
        Assert.NotEmpty(col.Tone)
        unit.StopICTestTone(0)
        unit.EnableTestHighChannels(0)
        Assert.True(col.TestHigh)
    End Sub

    ''' <summary>
    ''' A preset written on a column is read into the cache with its hardware and DSP data,
    ''' listed, exported, copied to another unit and loaded.
    ''' </summary>
    <Fact>
    Public Sub PresetsAndHardwareDataAreReadExportedCopiedAndLoaded()
        Dim unit As IIconyx = CType(F.Amp(IC), IIconyx)
        Dim col As DeviceSimulator.IconyxColumn = Column(IC, 0)
        Dim hw(127) As Byte, extra(127) As Byte
        For i As Integer = 0 To 127
            hw(i) = CByte(i)
            extra(i) = &HFF
        Next
        ' Byte 6 is overwritten after the 0..127 fill. The other 127 bytes keep the value of their
        ' index, so any byte that is misplaced or truncated shows in the equality checks.
        hw(6) = 1 << 5                                  ' first column of its array
        ' The name sits at offset 61 of the extra block, and the rest stays 0xFF. It is expected
        ' back as the listed preset name in row(1).
        Encoding.ASCII.GetBytes("Lectern").CopyTo(extra, 61)
        ' Address 0x20 holds the live hardware data that HardwareData(0) reads. Location 2 below
        ' holds the preset copy of the same bytes.
        col.HardwareData(&H20) = hw
        Assert.Equal(hw, unit.HardwareData(0))
        col.HardwareData(2) = hw
        col.ExtraData(2) = extra
        For block As Integer = 0 To 4
            ' Preset location 2 keeps its DSP blocks under keys 2*256+block, so 512 to 516. Block
            ' n is filled with n+1; for example, block 2 holds 3s, which PresetDSPData(0, 2, 2)(0)
            ' must return below.
            col.DspPresets(2 * 256 + block) = Enumerable.Repeat(CByte(block + 1), 256).ToArray
        Next

        Dim ready As Boolean
        AddHandler unit.PresetsMetaDataReady, Sub() ready = True
        unit.RefreshPresetsRawMetaData(True)
        Assert.True(ready And unit.PresetMetaDataCollected)
        Dim preset As IIconyx.PresetData = unit.PresetsRawMetadata.Single(Function(p) p.MemoryLocation = 2)
        Assert.Equal(hw, preset.FIRMetaData(0))
        Assert.Equal(5, preset.DSPData.Count)
        ' A metadata row is location, name, a third field and a flag. Here the flag is "Y" because
        ' hardware and DSP data exist; compare the "N" row for a preset without front-panel data
        ' further down.
        Dim row() As String = unit.PresetsMetadata.Single(Function(r) r(0) = "2")
        Assert.Equal("Lectern", row(1))
        Assert.Equal("Y", row(3))
        Assert.Equal(CByte(3), unit.PresetDSPData(0, 2, 2)(0))

        Dim xml As New StringWriter
        Using w As XmlWriter = XmlWriter.Create(xml)
            unit.ExportPresets(w, New IIconyx.PresetData() {preset})
        End Using
        Dim doc As New XmlDocument
        doc.LoadXml(xml.ToString)
        Assert.Equal("2", doc.SelectSingleNode("/presets/preset/location").InnerText)
        ' Five DSP blocks were seeded, so the export must run up to dspdata5.
        Assert.NotNull(doc.SelectSingleNode("/presets/preset/dspdata5"))

        ' CopyPreset is written as a background-worker handler. Its argument is an object array of
        ' the preset location as a byte and the target MAC, and the sender is not used here.
        unit.CopyPreset(Nothing, New ComponentModel.DoWorkEventArgs(New Object() {CByte(2), LIVE}))
        ' Only the last block, 516, is compared: if it arrived, the copy covered all five blocks.
        Assert.Equal(col.DspPresets(2 * 256 + 4), Column(LIVE, 0).DspPresets(2 * 256 + 4))

        unit.LoadPreset(2)
        Assert.Equal(CByte(2), col.LastPreset)
        Assert.True(unit.PresetLoaded)
    End Sub

    <Fact>
    Public Sub AnArrayServesItsColumns()
        Dim arr As New CICArray("Array")
        Dim unit As IAdjustable = F.Amp(IC)
        Dim other As IAdjustable = F.Amp(LIVE)
        arr.AddToGroup(unit)
        arr.AddToGroup(other)
        ' Both columns were added, yet the count is expected to stay 1.
        Assert.Equal(1, arr.ObjectCount)
        Assert.Equal("ICR", arr.ICType)
        Assert.Equal(BeamWare2.Objects.RHArrayType.IC8, arr.RHArray.ArrayType)
        Assert.Equal("v2.60", arr.DSPVersion)
        Assert.Equal(48000UI, arr.SampleRate)

        arr.ChangeSevenSegmentDigit(6)
        Assert.Equal(CByte(6), Column(IC, 0).Digit)
        arr.RxBundle(1) = 301
        ' RxBundle writes go out through the SNMP queue, so the test waits for it to drain before
        ' reading the simulator's value.
        SimulatorFixture.WaitFor(Function() F.Logic.CommController.SetSNMPQueueEmpty)
        Assert.Equal("301", F.Sim.Device(IC).Snmp("1.3.6.1.4.1.2680.1.1.6.1.1.2.1").ToString)
        Assert.Equal(301, arr.RxBundle(1))
        Assert.True(arr.HWDataMatch())

        arr.DelFromGroup(unit)
        ' With IC removed the type falls back to Unknown. Re-adding LIVE then shows that the array
        ' type follows the remaining column: ICLive8 instead of IC8.
        Assert.Equal("Unknown", arr.ICType)
        arr.AddToGroup(other)
        Assert.Equal(BeamWare2.Objects.RHArrayType.ICLive8, arr.RHArray.ArrayType)
    End Sub

    <Fact>
    Public Sub AnOfflineColumnSwitchesItsInputMode()
        ' A unit made by the factory has no device behind it, yet switching the input mode still
        ' has to succeed and be reflected locally.
        Dim unit As IAmp = AmpFactory.CreateUnit("Iconyx", "v2.60")
        Assert.True(unit.SwitchAESEBU(True))
        Assert.True(unit.AESEBU())
    End Sub

    <Fact>
    Public Sub ASceneWithoutAudienceAreasIsEncodedAndAppliedBack()
        Dim unit As IIconyx = CType(AmpFactory.CreateUnit("Iconyx", "v2.60"), IIconyx)
        ' Zero audience areas is the edge case. The encoded record must still be the full 128
        ' bytes and carry the comment through.
        unit.RHArray.BeamWare1Properties.setValue("Szene.AudienceAreas.Count", 0)
        unit.RHArray.BeamWare1Properties.setValue("Szene.ProjectComment", "Lectern")
        Dim data() As Byte = unit.EncodeBW1ExtraData()
        Assert.Equal(128, data.Length)
        Dim other As IIconyx = CType(AmpFactory.CreateUnit("Iconyx", "v2.60"), IIconyx)
        other.ApplyBW1ExtraData(data)
        Assert.Equal("Lectern", CStr(other.RHArray.BeamWare1Properties.getValue("Szene.ProjectComment", "")))
    End Sub

    ''' <summary>
    ''' A column record that BeamWare II wrote gives back its comment, accents and all.
    ''' </summary>
    <Fact>
    Public Sub ACommentWrittenByBeamWareIIIsReadBackAsWritten()
        Dim unit As IIconyx = CType(AmpFactory.CreateUnit("Iconyx", "v2.60"), IIconyx)
        unit.RHArray.BeamWare1Properties.setValue("Szene.ProjectComment", "Régie côté cour")
        Dim other As IIconyx = CType(AmpFactory.CreateUnit("Iconyx", "v2.60"), IIconyx)
        ' EncodeExtra(False) produces the record directly from the array. Non-ASCII letters check
        ' that encoding and decoding agree on the character set.
        other.ApplyBW1ExtraData(unit.RHArray.EncodeExtra(False))
        Assert.Equal("Régie côté cour", CStr(other.RHArray.BeamWare1Properties.getValue("Szene.ProjectComment", "")))
    End Sub

    ''' <summary>
    ''' An array whose units run different DSP versions exports its presets file, and steering is
    ''' off again afterwards.
    ''' </summary>
    <Fact>
    Public Sub AnArrayOfMixedDSPVersionsExportsItsPresets()
        Dim arr As New CICArray("Array")
        ' Each unit's version is also set explicitly, so the array sees two distinct DSP versions.
        ' The export then marks dsp as "0" and must leave Steering off.
        Dim units() As IAmp = {AmpFactory.CreateUnit("Iconyx", "v2.60"), AmpFactory.CreateUnit("Iconyx", "v2.20")}
        units(0).DSPversion = "v2.60"
        units(1).DSPversion = "v2.20"
        Dim unit As IAdjustable = units(0)
        Dim other As IAdjustable = units(1)
        arr.AddToGroup(unit)
        arr.AddToGroup(other)
        Dim xml As New StringWriter
        Using w As XmlWriter = XmlWriter.Create(xml)
            arr.ExportPresets(w, New IIconyx.PresetData() {})
        End Using
        Dim doc As New XmlDocument
        doc.LoadXml(xml.ToString)
        Assert.Equal("0", doc.DocumentElement.GetAttribute("dsp"))
        Assert.False(arr.Steering)
    End Sub

    ''' <summary>
    ''' A project's preset that holds hardware data but no front-panel data is listed as empty.
    ''' </summary>
    <Fact>
    Public Sub AProjectPresetWithoutFrontPanelDataIsListedAsEmpty()
        Dim unit As IIconyx = CType(AmpFactory.CreateUnit("Iconyx", "v2.60"), IIconyx)
        ' The hardware data is 128 bytes written as 256 hex digits, "000102...7F". It is given as
        ' hwdata1, with no front-panel block, so the row must read "No Data." and "N".
        Dim hw As String = String.Concat(Enumerable.Range(0, 128).Select(Function(i) i.ToString("X2")))
        Using r As XmlReader = XmlReader.Create(New StringReader("<Amp><presets><preset><location>2</location><hwdata1>" & hw & "</hwdata1></preset></presets></Amp>"))
            r.ReadToFollowing("Amp")
            Assert.True(unit.ReadProjectStats(r))
        End Using
        unit.RefreshPresetsMetadata()
        Assert.Equal(New String() {"2", "", "No Data.", "N"}, unit.PresetsMetadata.Single(Function(row) row(0) = "2"))
    End Sub

    ''' <summary>
    ''' The serial poll of a column that is not connected (a project's offline unit) ends at once,
    ''' the second time as the first.
    ''' </summary>
    <Fact>
    Public Sub AnOfflineColumnIsPolledAgainAndAgain()
        Dim unit As IAmp = AmpFactory.CreateUnit("Iconyx", "v2.60")
        ' The polls run on a task with a 10-second limit, so a second poll that hangs fails this
        ' test instead of blocking the whole run.
        Dim polls As Task = Task.Run(Sub()
                                         unit.CheckSerial()
                                         unit.CheckSerial()
                                     End Sub)
        Assert.True(polls.Wait(TimeSpan.FromSeconds(10)), "The second poll did not end.")
    End Sub
End Class

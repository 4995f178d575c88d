Imports Xunit

''' <summary>
''' The Beams/Presets page of an Iconyx tile's big view, on the simulated columns: Beam Steering's
''' writes, the preset table's deletes and the presets file import, through the page's buttons.
''' </summary>
<Collection("Device simulator")>
Public Class IconyxPresetTests
    Implements IDisposable

    Private Const IconyxMAC As String = "001BDE0A0A21"
    Private Const LiveMAC As String = "001BDE0A0A42"
    Private ReadOnly F As TileFixture
    ''' <summary>Whether the main window counts as shown (see New).</summary>
    Private Shared ReadOnly Shown As Reflection.FieldInfo = GetType(Control).GetField("is_visible", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
    ''' <summary>An empty preset's row in the table.</summary>
    Private Const Empty As String = "|No Data.|N"
    Private ReadOnly WarnDisabled As Boolean = MainPreferences.BeamSteerWarnDisable

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
        ' The user has turned the Beam Steering notices off.
        MainPreferences.BeamSteerWarnDisable = True
        ' The page reads the preset numbers from its controls only while they show, as on the
        ' program's main window; the fixture's window is never shown (that starts the program), so
        ' it counts as shown while these tests run.
        Shown.SetValue(F.Window, True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        MainPreferences.BeamSteerWarnDisable = WarnDisabled
        F.ClearCanvas()
        Shown.SetValue(F.Window, False)
    End Sub

    ''' <summary>
    ''' The unit's tile, synced, its big view on the Beams/Presets page.
    ''' </summary>
    Private Function PresetsPage(ByVal MAC As String) As Amp
        Dim tile As Amp = Nothing
        F.OnUI(Sub()
                   tile = F.AmpTile(MAC)
                   ' The shown tabs have their window: the chosen page shows.
                   Dim tabsHandle As IntPtr = tile.BigPanel.MainTabs.Handle
                   tile.SetForBig()
                   TileFixture.OpenTab(tile, tile.BigPanel.TabControlIC)
               End Sub)
        Return tile
    End Function

    ''' <summary>
    ''' Beam Steering opened from the page, with two beams, the second one 30° wide and aimed at a
    ''' focal point.
    ''' </summary>
    Private Shared Function BeamSteering(ByVal Tile As Amp) As BeamAimingWindow
        ClickOn(Tile.BigPanel._IconyxPanel.BeamButton)
        Dim window As BeamAimingWindow = Application.OpenForms.OfType(Of BeamAimingWindow).Single(Function(w) w.Visible)
        window.LineArrayApplication.panelICConfiguration.comboBoxLobeCount.SelectedIndex = 1
        Dim beams As BeamWare1.LobeParameter = window.LineArrayApplication.Project.Array.LobeParameter
        beams.Lobes(1).LobeSize = 30
        beams.Lobes(1).IsAngleControlled = False
        beams.Lobes(1).FocalPoint = New PointF(10, beams.Lobes(1).CenterPosition.Y - 2)
        Return window
    End Function

    ''' <summary>
    ''' Save To Preset in Beam Steering, to the preset in the window's box, answering No to also
    ''' saving the DSP settings there; the texts of the message boxes.
    ''' </summary>
    Private Shared Function SaveToPreset(ByVal Tile As Amp, ByVal Preset As Integer) As List(Of String)
        Dim window As BeamAimingWindow = BeamSteering(Tile)
        window.PresetToWrite.Value = Preset
        window.LineArrayApplication.panelProjectStatus.textBoxComments.Text = "Stage"
        Using answers As New DialogAnswerer(DialogResult.No, Patience:=100)
            window.Activate()
            window.WritePresetButton.Focus()
            ClickOn(window.WritePresetButton)
            window.Hide()
            Return answers.Texts
        End Using
    End Function

    ''' <summary>
    ''' Load Preset with the preset's row chosen in the table; the texts of the message boxes.
    ''' </summary>
    Private Shared Function LoadPreset(ByVal Tile As Amp, ByVal Preset As Integer) As List(Of String)
        Choose(Tile, Preset)
        Using answers As New DialogAnswerer(Patience:=100)
            ClickOn(Tile.BigPanel._IconyxPanel.LoadPresetButton)
            Return answers.Texts
        End Using
    End Function

    ''' <summary>
    ''' A click on the preset's row of the table (which, shown, has its window).
    ''' </summary>
    Private Shared Sub Choose(ByVal Tile As Amp, ByVal Preset As Integer)
        Dim table As ListView = Tile.BigPanel._IconyxPanel.PresetsView
        Dim tableHandle As IntPtr = table.Handle
        table.Items(Preset.ToString).Selected = True
    End Sub

    ''' <summary>
    ''' The rows of the preset table: number, comment, beams and DSP ("Y"/"N").
    ''' </summary>
    Private Shared Function Rows(ByVal Tile As Amp) As Dictionary(Of String, String)
        Return Tile.BigPanel._IconyxPanel.PresetsView.Items.Cast(Of ListViewItem).ToDictionary(Function(r) r.Text, Function(r) String.Join("|", r.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text)))
    End Function

    <Fact>
    Public Sub SendToWorkingMemoryWritesEveryColumn()
        For Each MAC As String In {IconyxMAC, LiveMAC}
            For Each column As DeviceSimulator.IconyxColumn In F.Sim.Device(MAC).Columns
                column.HardwareData.Remove(&H20)
                Array.Clear(column.Fir, 0, column.Fir.Length)
            Next
            Dim tile As Amp = PresetsPage(MAC)
            F.OnUI(Sub()
                       Dim window As BeamAimingWindow = BeamSteering(tile)
                       Using answers As New DialogAnswerer(DialogResult.OK) With {.Workers = True}
                           ClickOn(window.WriteFIRButton)
                           TileFixture.Pump(Function() answers.Texts.Count > 0, 5)
                           Assert.DoesNotContain("Error", answers.Texts.Single)
                           For Each column As DeviceSimulator.IconyxColumn In F.Sim.Device(MAC).Columns
                               Assert.Contains("Column " & column.Column & " successfully written", answers.Texts.Single)
                           Next
                       End Using
                       window.Hide()
                   End Sub, ExpectDialogs:=True)
            For Each column As DeviceSimulator.IconyxColumn In F.Sim.Device(MAC).Columns
                Assert.True(column.HardwareData.ContainsKey(&H20), "hardware data of column " & column.Column)
                Assert.True(column.Fir.Any(Function(b) b <> 0), "FIR of column " & column.Column)
            Next
        Next
    End Sub

    <Fact>
    Public Sub SaveToPresetWritesThePresetAndLoadPresetBringsItBack()
        Dim column As DeviceSimulator.IconyxColumn = F.Sim.Device(IconyxMAC).Columns(0)
        Dim tile As Amp = PresetsPage(IconyxMAC)
        Try
            F.OnUI(Sub() Assert.Contains("Your Beam Steering Preset was successfully written.", SaveToPreset(tile, 3).Single), ExpectDialogs:=True)
            Assert.True(column.HardwareData.ContainsKey(3) And column.ExtraData.ContainsKey(3) And column.FPData.ContainsKey(3), "beams")
            Assert.NotEmpty(Blocks(column.FirPresets, 3))
            ' The preset holds beams only, so Load Preset asks first.
            F.OnUI(Sub() Assert.Contains("DSP data not present, Beam data present.", LoadPreset(tile, 3).Single), ExpectDialogs:=True)
            Assert.Equal(3, column.LastPreset)
        Finally
            ErasePresets(column)
        End Try
    End Sub

    ''' <summary>
    ''' Save DSP Settings to Preset on the page of an IC array of ICLive-0A42 (two columns, 16
    ''' drivers), to preset 24 as the unit's own page offers it: both columns hold the settings in
    ''' the slots the unit uses for it (14, and its copy 24), and the array's table shows them.
    ''' </summary>
    <Fact>
    Public Sub AnArraysDSPPresetGoesWhereItsUnitKeepsIt()
        Dim columns As List(Of DeviceSimulator.IconyxColumn) = F.Sim.Device(LiveMAC).Columns.ToList
        Try
            F.OnUI(Sub()
                       Dim unit As RCData.IAmp = F.AmpTile(LiveMAC).myAmp
                       unit.Parent.DelFromGroup(unit)
                       ' A new array, then the unit put into it.
                       Dim model As New RCData.CICArray("Array")
                       Dim array As New Group(model)
                       F.Window.SystemGrouping.Controls.Add(array)
                       model.AddToGroup(unit)
                       ' The shown tabs have their window: the chosen page shows.
                       Dim tabsHandle As IntPtr = array.BigPanel.MainTabs.Handle
                       array.SetForBig()
                       TileFixture.OpenTab(array.BigPanel, array.BigPanel.TabControlIC)
                       array.BigPanel._IconyxPanel.SaveDSPUpDown.Value = 24
                       ' The DSP settings are read with the map of the unit's DSP version, from the
                       ' program's folder (the test host's).
                       IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Iconyx_v4.xml"), IO.Path.Combine(Application.StartupPath, "Iconyx_v4.xml"), True)
                       Using answers As New DialogAnswerer(Patience:=100) With {.Workers = True}
                           ClickOn(array.BigPanel._IconyxPanel.SaveDSPPresetButton)
                           Assert.DoesNotContain("Error", answers.Texts.Single)
                           Assert.Contains("Successfully wrote DSP Preset to column 1.", answers.Texts.Single)
                       End Using
                       Assert.Equal("Y", array.BigPanel._IconyxPanel.PresetsView.Items("24").SubItems(3).Text)
                   End Sub, ExpectDialogs:=True)
            Assert.All(columns, Sub(column) Assert.Equal({14, 24}, column.DspPresets.Keys.Select(Function(k) k \ 256).Distinct.OrderBy(Function(p) p)))
        Finally
            columns.ForEach(AddressOf ErasePresets)
        End Try
    End Sub

    ''' <summary>
    ''' Delete Preset on the row of a preset with DSP settings, then Delete All with another that
    ''' holds beams: the table then shows both empty, as the column holds them.
    ''' </summary>
    <Fact>
    Public Sub DeletedPresetsShowAsEmptyInTheTable()
        Dim column As DeviceSimulator.IconyxColumn = F.Sim.Device(IconyxMAC).Columns(0)
        StoreDSP(column, 3)
        PasteTests.StorePreset(column, 5, BeamWare2.Objects.RHArrayType.IC8)
        Dim tile As Amp = PresetsPage(IconyxMAC)
        Try
            Assert.EndsWith("|Y", Rows(tile)("3"))
            Assert.NotEqual(Empty, Rows(tile)("5"))
            F.OnUI(Sub()
                       Choose(tile, 3)
                       Using answers As New DialogAnswerer(Patience:=100)
                           ClickOn(tile.BigPanel._IconyxPanel.DeletePresetButton)
                           Assert.Equal("DALROTO | Preset 3 has been deleted.", answers.Texts.Single)
                       End Using
                   End Sub, ExpectDialogs:=True)
            Assert.Equal(Empty, Rows(tile)("3"))
            Assert.NotEqual(Empty, Rows(tile)("5"))
            F.OnUI(Sub()
                       Using answers As New DialogAnswerer(Patience:=100)
                           ClickOn(tile.BigPanel._IconyxPanel.DeleteAllPresetsButton)
                           Assert.StartsWith("DALROTO | Warning: This will delete all User-Stored Presets!", answers.Texts.Single)
                       End Using
                   End Sub, ExpectDialogs:=True)
            Assert.All(Enumerable.Range(1, 9), Sub(slot) Assert.Equal(Empty, Rows(tile)(slot.ToString)))
        Finally
            ErasePresets(column)
        End Try
    End Sub

    ''' <summary>
    ''' Import on the page, with a presets file exported from the column (a preset with beams and
    ''' DSP settings) whose preset was moved to another slot: the column then holds the same blocks
    ''' there, and Load Preset brings it back. The same file made for another model is refused.
    ''' </summary>
    <Fact>
    Public Sub APresetsFileIsImportedAndOneForAnotherModelRefused()
        Dim column As DeviceSimulator.IconyxColumn = F.Sim.Device(IconyxMAC).Columns(0)
        ' Preset 4 holds DSP settings; Save To Preset adds beams to it.
        StoreDSP(column, 4)
        Dim tile As Amp = PresetsPage(IconyxMAC)
        ' The import leaves the file it read open, so the second import reads another file.
        Dim files As String() = {"other", "own"}.Select(Function(f) IO.Path.Combine(IO.Path.GetTempPath, "presets-" & f & Guid.NewGuid.ToString("N") & ".rpx")).ToArray
        Try
            F.OnUI(Sub()
                       SaveToPreset(tile, 4)
                       ClickOn(tile.BigPanel._IconyxPanel.RefreshTableButton)
                       Dim presets As List(Of Xml.XmlNode) = PasteTests.Exported(tile.BigPanel, New List(Of String), 4)
                       presets.Single()("location").InnerText = "6"
                       Dim document As Xml.XmlDocument = presets.Single().OwnerDocument
                       ' As ICLive-0A42 exports it.
                       document.DocumentElement.SetAttribute("model", "ICLiveR")
                       document.Save(files(0))
                       Assert.Contains("This file was not created for this model of amplifier.", Imported(tile, files(0)).Single)
                       Assert.False(column.DspPresets.ContainsKey(6 * 256))
                       document.DocumentElement.SetAttribute("model", tile.myAmp.AmpModel)
                       document.Save(files(1))
                       Assert.Empty(Imported(tile, files(1)))
                   End Sub, ExpectDialogs:=True)
            Assert.Equal(5, Blocks(column.DspPresets, 6).Count)
            Assert.Equal(Blocks(column.DspPresets, 4), Blocks(column.DspPresets, 6))
            ' The beams, the hardware data's first 118 bytes (the time of writing follows).
            Assert.Equal(column.HardwareData(4).Take(118), column.HardwareData(6).Take(118))
            ' The filters are computed again from the beams as the file keeps them (rounded), so
            ' they match the exported preset's to a thousandth of full scale.
            Dim source As List(Of Integer) = Coefficients(column, 4), copy As List(Of Integer) = Coefficients(column, 6)
            Assert.NotEmpty(copy)
            Assert.Equal(source.Count, copy.Count)
            Assert.All(Enumerable.Range(0, source.Count), Sub(i) Assert.InRange(copy(i) - source(i), -8389, 8389))
            F.OnUI(Sub() Assert.Empty(LoadPreset(tile, 6)), ExpectDialogs:=True)
            Assert.Equal(6, column.LastPreset)
        Finally
            Array.ForEach(files, AddressOf IO.File.Delete)
            ErasePresets(column)
        End Try
    End Sub

    ''' <summary>
    ''' Import on the page with the file given to its file dialog; the texts of the message boxes.
    ''' </summary>
    Private Shared Function Imported(ByVal Tile As Amp, ByVal File As String) As List(Of String)
        Using answers As New DialogAnswerer(DialogResult.OK) With {.FileName = File}
            ClickOn(Tile.BigPanel._IconyxPanel.ImportPresetsFromFileButton)
            Return answers.Texts
        End Using
    End Function

    ''' <summary>
    ''' Stores DSP settings in a preset of the column, as a unit saves them.
    ''' </summary>
    Private Shared Sub StoreDSP(ByVal Column As DeviceSimulator.IconyxColumn, ByVal Preset As Integer)
        For block As Integer = 0 To 4
            Column.DspPresets(Preset * 256 + block) = Enumerable.Range(block, 256).Select(Function(b) CByte(b Mod 251)).ToArray
        Next
    End Sub

    ''' <summary>
    ''' A preset's blocks in a store of the column, by address.
    ''' </summary>
    Private Shared Function Blocks(ByVal Store As Dictionary(Of Integer, Byte()), ByVal Preset As Integer) As List(Of String)
        Return Store.Where(Function(p) p.Key \ 256 = Preset).OrderBy(Function(p) p.Key).Select(Function(p) (p.Key Mod 256) & ":" & BitConverter.ToString(p.Value)).ToList
    End Function

    ''' <summary>
    ''' The FIR coefficients of a preset of the column: its blocks hold them as a 4-byte address and
    ''' a 24-bit value each.
    ''' </summary>
    Private Shared Function Coefficients(ByVal Column As DeviceSimulator.IconyxColumn, ByVal Preset As Integer) As List(Of Integer)
        Dim values As New List(Of Integer)
        For Each block As KeyValuePair(Of Integer, Byte()) In Column.FirPresets.Where(Function(p) p.Key \ 256 = Preset).OrderBy(Function(p) p.Key)
            For i As Integer = 0 To block.Value.Length - 7 Step 7
                values.Add((CInt(block.Value(i + 4)) << 24 Or CInt(block.Value(i + 5)) << 16 Or CInt(block.Value(i + 6)) << 8) >> 8)
            Next
        Next
        Return values
    End Function

    ''' <summary>
    ''' The column's presets as the simulator starts them: none, none loaded.
    ''' </summary>
    Private Shared Sub ErasePresets(ByVal Column As DeviceSimulator.IconyxColumn)
        SyncLock Column
            For Each store As Dictionary(Of Integer, Byte()) In {Column.HardwareData, Column.ExtraData, Column.FPData}
                For Each key As Integer In store.Keys.Where(Function(k) k <> &H20).ToList
                    store.Remove(key)
                Next
            Next
            Column.DspPresets.Clear()
            Column.FirPresets.Clear()
            Column.LastPreset = 0
        End SyncLock
    End Sub
End Class

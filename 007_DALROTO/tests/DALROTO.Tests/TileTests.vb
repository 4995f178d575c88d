Imports RCData
Imports Xunit
Imports Res = DALROTO.My.Resources.Resources

''' <summary>
''' The device tiles (Amp, Group, Source with their tiny, routing and big views) on devices of the
''' simulator, created as the main window creates them. Buttons are pressed through their Click
''' event and values typed as a user commits them, so each change takes the program's own path to
''' the device.
''' </summary>
<Collection("Device simulator")>
Public Class TileTests
    Implements IDisposable

    ''' <summary>
    ''' Each MAC constant names one device of the simulator, looked up through F.Sim.Device. All
    ''' tests share these devices, so what one test leaves on a device is seen by the next unless
    ''' the constructor resets it, as it does for power and mutes.
    ''' </summary>
    Private Const AmpMAC As String = "001BDE0A1001"
    ''' <summary>
    ''' This device is the one whose amp model has three mutes; the Mute All test expects exactly
    ''' three entries in its Mutes array.
    ''' </summary>
    Private Const ThreeWayMAC As String = "001BDE0A1002"
    ''' <summary>A PN1R whose firmware has the limiter filters of the engineering page.</summary>
    Private Const FilterMAC As String = "001BDE0A1003"
    ''' <summary>
    ''' This is the column-array unit used by the Iconyx region, and the second tile whose big panel
    ''' the layout check walks.
    ''' </summary>
    Private Const IconyxMAC As String = "001BDE0A0A21"
    ''' <summary>
    ''' The Source region builds its tiles from this device through F.SourceTile.
    ''' </summary>
    Private Const SourceMAC As String = "00602B0C0001"
    ''' <summary>
    ''' xUnit passes the fixture in through the constructor, and the same instance serves each test.
    ''' The simulator, window and canvas reached through it therefore outlive a single test.
    ''' </summary>
    Private ReadOnly F As TileFixture
    ''' <summary>
    ''' These are the notifications the constructor takes out of MainPreferences, held here so that
    ''' Dispose can put them back once the test is over.
    ''' </summary>
    Private ReadOnly Notified As New List(Of Prefs.NotifyMe)

    ''' <summary>
    ''' xUnit makes a new TileTests for each test, so this runs before every test and Dispose runs
    ''' after it.
    ''' </summary>
    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
        ' No one is sent an email of the units' events, whatever an earlier test set up.
        Notified.AddRange(MainPreferences.Notifications)
        ' The list is copied first and cleared second, so Notified holds the only copy of the
        ' entries until Dispose adds them back.
        MainPreferences.Notifications.Clear()
        ' Each test starts with the amps powered and unmuted, whatever the last one left.
        For Each MAC As String In {AmpMAC, ThreeWayMAC, FilterMAC}
            ' This sets the simulated device's own state directly rather than through a tile. A
            ' tile learns of it only from a later report.
            Micro(MAC).Power = True
            ' Every mute of the unit is cleared, however many the device has: three on
            ' ThreeWayMAC.
            For i As Integer = 0 To Micro(MAC).Mutes.Length - 1
                Micro(MAC).Mutes(i) = False
            Next
        Next
    End Sub

    ''' <summary>
    ''' This undoes the constructor's setup. The fixture's canvas is cleared, and the saved
    ''' notifications go back into MainPreferences.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        F.ClearCanvas()
        MainPreferences.Notifications.AddRange(Notified)
    End Sub

    ''' <summary>
    ''' This is a shortcut to the simulator's amp model of a device. Tests compare its fields with
    ''' what the tiles show, to see whether a command arrived.
    ''' </summary>
    Private Function Micro(ByVal MAC As String) As DeviceSimulator.AmpMicro
        Return F.Sim.Device(MAC).Amp
    End Function

    ''' <summary>
    ''' The unit as a fresh connection reads it back from the device.
    ''' </summary>
    Private Function ReadBack(ByVal MAC As String) As IAmp
        ' The wait lasts until the comm controller reports its SNMP queue empty, so writes a tile
        ' has queued are sent before the fresh unit reads. Without it, the read could overtake a
        ' pending write and return the old value.
        TileFixture.Pump(Function() F.Logic.CommController.SetSNMPQueueEmpty)
        ' A new unit is built instead of using the tile's myAmp, so the values asserted come from
        ' the device rather than from the program's own copy.
        Dim unit As IAmp = AmpFactory.CreateUnit(MAC, F.Logic.CommController)
        unit.pullAllValues(Nothing)
        Return unit
    End Function

    ''' <summary>
    ''' This raises Click by invoking the control's protected OnClick through reflection. The
    ''' control's Click handlers run as they would for a real press, even though the window is never
    ''' shown.
    ''' </summary>
    Private Shared Sub Click(ByVal Target As Object)
        Target.GetType.GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Whether the control itself is set to show; Visible also asks the parents, and the test's
    ''' main window is never shown.
    ''' </summary>
    Private Shared Function Showing(ByVal Target As Windows.Forms.Control) As Boolean
        ' This reads Control's private is_visible field, the control's own flag, which leaves out
        ' the parent chain that the Visible property walks.
        Return CBool(GetType(Windows.Forms.Control).GetField("is_visible", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Target))
    End Function

    ''' <summary>
    ''' Tiles show state by swapping background images, so comparing a button's image with a
    ''' resource bitmap is how these tests read a button's state.
    ''' </summary>
    Private Shared Function Shows(ByVal Target As Windows.Forms.Control, ByVal Image As Drawing.Bitmap) As Boolean
        Return GlobalFunctions.BitMapEquals(Target.BackgroundImage, Image)
    End Function

#Region "Amp"
    ''' <summary>
    ''' A fresh tile's tiny view shows the unit's name, and an OK status in lime, for a unit the
    ''' constructor left powered and unmuted.
    ''' </summary>
    <Fact>
    Public Sub AnAmpTileShowsItsDeviceAndStatus()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   Assert.Equal(tile.myAmp.Name, tile.TinyPanel.NameLabel.Text)
                   Assert.Equal("OK", tile.TinyPanel.StatLabel.Text)
                   Assert.Equal(Drawing.Color.Lime, tile.TinyPanel.StatLabel.BackColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheTileShowsItsTinyRoutingAndBigViews()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   ' Connect swaps the tiny view for the routing panel, and the tile takes the
                   ' routing panel's size. Control swaps back to the tiny view.
                   tile.ViewModeChanged("Connect")
                   Assert.True(Showing(tile.RoutingPanel) And Not Showing(tile.TinyPanel))
                   Assert.Equal(tile.RoutingPanel.Size, tile.Size)
                   tile.ViewModeChanged("Control")
                   Assert.True(Showing(tile.TinyPanel) And Not Showing(tile.RoutingPanel))
                   ' SetForBig puts the big panel in place of the tiny one and sizes the tile to
                   ' it.
                   tile.SetForBig()
                   Assert.True(Showing(tile.BigPanel) And Not Showing(tile.TinyPanel))
                   Assert.Equal(tile.BigPanel.Size, tile.Size)
                   ' The Control view opens the big view on its Filters tab, with its panel built.
                   Assert.Same(tile.BigPanel.TabFilters, tile.BigPanel.MainTabs.SelectedTab)
                   Assert.NotNull(tile.BigPanel._ControlPanel)
               End Sub)
    End Sub

    ''' <summary>
    ''' The names and places of the controls under Parent that show, hold no controls themselves and
    ''' lie partly outside Shown. Origin is where Parent's client area starts; both are in the tile's
    ''' client coordinates. Labels are left out: a heading may run past the edge as designed (the
    ''' Control tab's PRIORITY OVERRIDE SETTINGS does).
    ''' </summary>
    Private Shared Function Cut(ByVal Parent As Windows.Forms.Control, ByVal Origin As Drawing.Point, ByVal Shown As Drawing.Rectangle) As List(Of String)
        ' This walks the control tree depth first. Each level passes its children the screen-free
        ' origin of its own client area, so every rectangle is compared in the tile's client
        ' coordinates.
        Dim found As New List(Of String)
        For Each child As Windows.Forms.Control In Parent.Controls
            ' The test's window is never shown, so the selected tab page is the one a user sees.
            If Not If(TypeOf child Is Windows.Forms.TabPage, CType(Parent, Windows.Forms.TabControl).SelectedTab Is child, Showing(child)) Then Continue For
            ' Location is relative to the parent's client area, so adding Origin gives the tile's
            ' coordinates. For example, with Origin (5,30), a child at (10,4) sized 50x20 is
            ' placed at (15,34) with size 50x20.
            Dim place As New Drawing.Rectangle(Origin + CType(child.Location, Drawing.Size), child.Size)
            ' Only leaf controls that are not labels and not wholly inside Shown are reported.
            ' Containers are never reported themselves, but their children are still checked.
            If child.Controls.Count = 0 And Not TypeOf child Is Windows.Forms.Label And Not Shown.Contains(place) Then found.Add(child.Name & " " & place.ToString)
            ' Half of the gap between outer size and client size is taken as the offset of the
            ' client area, which assumes an equal frame on both sides. For example, width 104 with
            ' client width 100 gives 2.
            Dim border As New Drawing.Size((child.Width - child.ClientSize.Width) \ 2, (child.Height - child.ClientSize.Height) \ 2)
            ' The child's client origin is its place plus the border, and the recursion measures
            ' the grandchildren from there.
            found.AddRange(Cut(child, place.Location + border, Shown))
        Next
        Return found
    End Function

    <Fact>
    Public Sub EveryControlOfTheBigPanelsLiesInTheShownArea()
        F.OnUI(Sub()
                   Dim outside As New List(Of String)
                   ' Both an ordinary amp tile and an Iconyx tile are checked, because the two big
                   ' panels carry different tabs.
                   For Each MAC As String In {AmpMAC, IconyxMAC}
                       Dim tile As Amp = F.AmpTile(MAC)
                       tile.SetForBig()
                       For Each tab As Windows.Forms.TabPage In tile.BigPanel.MainTabs.TabPages
                           ' Each tab is opened in turn, so Cut's selected-tab test looks at that
                           ' tab's controls and none of the others.
                           TileFixture.OpenTab(tile, tab)
                           ' Shown is the tile's client area cut down to the big panel's bounds.
                           ' Each finding is prefixed with the tab's text, so a failure names the
                           ' page it was found on.
                           outside.AddRange(Cut(tile, Drawing.Point.Empty, Drawing.Rectangle.Intersect(tile.ClientRectangle, tile.BigPanel.Bounds)).Select(Function(c) tab.Text & ": " & c))
                       Next
                   Next
                   ' The failure message lists every finding on its own line, so one run names all
                   ' the controls that run over the edge.
                   Assert.True(outside.Count = 0, String.Join(Environment.NewLine, outside))
               End Sub)
    End Sub

    <Fact>
    Public Sub PowerGoesOffAndOnAtTheDevice()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   ' Power is turned off from the tiny view and checked on the big view. It is
                   ' then turned back on from the big view and checked on the tiny view, which
                   ' shows that the views share one state.
                   Click(tile.TinyPanel.PowerButton)
                   ' The unit's own report of its power state comes back after the command (a report
                   ' asked for before it may still show the power on).
                   TileFixture.Pump(Function() Not Micro(AmpMAC).Power And Not tile.myAmp.PowerOn And Shows(tile.BigPanel.PowerButton, Res.power_off))
                   ' The asserts repeat parts of Pump's condition, so a failure names the part
                   ' that did not hold.
                   Assert.False(Micro(AmpMAC).Power)
                   Assert.True(Shows(tile.BigPanel.PowerButton, Res.power_off))
                   Click(tile.BigPanel.PowerButton)
                   TileFixture.Pump(Function() Micro(AmpMAC).Power And tile.myAmp.PowerOn And Shows(tile.TinyPanel.PowerButton, Res.small_power_on))
                   Assert.True(Micro(AmpMAC).Power)
                   Assert.True(Shows(tile.TinyPanel.PowerButton, Res.small_power_on))
               End Sub)
    End Sub

    ''' <summary>
    ''' A tile synced while its unit was taken as off (before its first report, say) has its mutes and
    ''' inputs disabled; they come back once the unit reports its power on.
    ''' </summary>
    <Fact>
    Public Sub ATileSyncedAsOffComesBackWhenItsUnitReportsPowerOn()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   ' The device is switched off behind the program's back. SendStateReq then asks
                   ' for a report, so myAmp's PowerOn turns false before the sync ends.
                   Micro(AmpMAC).Power = False
                   tile.myAmp.SendStateReq()
                   TileFixture.Pump(Function() Not tile.myAmp.PowerOn)
                   ' Ending the sync while the unit is taken as off is what disables the mute
                   ' button, as the next assert checks.
                   tile.myAmp.RaiseSyncEnd()
                   Assert.False(tile.TinyPanel.MuteButton.Enabled)
                   ' Only a new state report follows, with no new sync, so the power-on report by
                   ' itself must re-enable the mutes and the tabs.
                   Micro(AmpMAC).Power = True
                   tile.myAmp.SendStateReq()
                   TileFixture.Pump(Function() tile.myAmp.PowerOn And tile.TinyPanel.MuteButton.Enabled)
                   Assert.True(tile.TinyPanel.MuteButton.Enabled)
                   Assert.True(tile.BigPanel.MainTabs.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub MuteAllAndOneMuteReachTheDeviceAndEchoOnEveryView()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(ThreeWayMAC)
                   ' Mute All on the big panel reaches all three mutes of the device, and the tiny
                   ' view's single mute image follows.
                   Click(tile.BigPanel.MuteallButton)
                   TileFixture.Pump(Function() Shows(tile.TinyPanel.MuteButton, Res.small_mute_on))
                   Assert.Equal(New Boolean() {True, True, True}, Micro(ThreeWayMAC).Mutes)
                   Assert.True(Shows(tile.BigPanel.Mute2Button, Res.mute_on1))
                   ' Unmuting one of the three channels turns both the Mute All image and the tiny
                   ' mute image off, as the asserts below check.
                   Click(tile.BigPanel.Mute2Button)
                   TileFixture.Pump(Function() Shows(tile.BigPanel.Mute2Button, Res.mute_off1))
                   Assert.False(Micro(ThreeWayMAC).Mutes(1))
                   Assert.True(Shows(tile.BigPanel.MuteallButton, Res.mute_all_off))
                   Assert.True(Shows(tile.TinyPanel.MuteButton, Res.small_mute_off))
               End Sub)
    End Sub

    <Fact>
    Public Sub GainAndPolarityAreWrittenToTheDevice()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   tile.SetForBig()
                   ' Each value set below is preceded by FocusLost = True, which stands for the
                   ' user leaving the box, so the panel takes the change as committed.
                   tile.BigPanel.FocusLost = True
                   tile.BigPanel.GainUpDown.Value = -12
                   Click(tile.BigPanel.InputGainInvertButton)
                   Dim unit As IAmp = ReadBack(AmpMAC)
                   Assert.Equal(-12.0, unit.UserGain.Value)
                   Assert.True(unit.UserGain.PolarityInverted)
                   ' The gain slider follows the value typed in the up-down box.
                   Assert.Equal(-12, tile.BigPanel.GainSlider.Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheWinkButtonsTurnTheUnitsLightOnAndOff()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   ' The tiny wink button lights the device's LED and the big view's image
                   ' follows. The big button then turns it off and the tiny image follows.
                   Click(tile.TinyPanel.WinkButton)
                   TileFixture.Pump(Function() Micro(AmpMAC).Led)
                   Assert.True(Micro(AmpMAC).Led)
                   Assert.True(Shows(tile.BigPanel.ToggleLEDButton, Res.wink_on))
                   Click(tile.BigPanel.ToggleLEDButton)
                   TileFixture.Pump(Function() Not Micro(AmpMAC).Led)
                   Assert.False(Micro(AmpMAC).Led)
                   Assert.True(Shows(tile.TinyPanel.WinkButton, Res.small_wink_off))
               End Sub)
    End Sub

    <Fact>
    Public Sub RenameAndLocationAreWrittenToTheDevice()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   ' The check is replaced so that only "Taken" counts as in use, which needs no
                   ' other item to exist.
                   tile.NameInUse = Function(Name As String) Name = "Taken"
                   tile.SetForBig()
                   tile.BigPanel.FocusLost = True
                   tile.BigPanel.NameText.Text = "Taken"
                   ' A name another item uses is refused and the box shows the unit's name again.
                   Assert.NotEqual("Taken", tile.myAmp.Name)
                   Assert.Equal(tile.myAmp.Name, tile.BigPanel.NameText.Text)
                   Dim renamed As String = Nothing
                   ' The handler records the new name, to show the tile announces a rename that
                   ' was accepted.
                   AddHandler tile.WidgetNameChanged, Sub(OldName, NewName) renamed = NewName
                   tile.BigPanel.FocusLost = True
                   tile.BigPanel.NameText.Text = "Stage Left"
                   tile.BigPanel.FocusLost = True
                   tile.BigPanel.LocationText.Text = "Balcony"
                   ' The test waits for the SNMP queue to drain before reading the agent directly,
                   ' since the writes may still be pending.
                   TileFixture.Pump(Function() F.Logic.CommController.SetSNMPQueueEmpty)
                   Assert.Equal("Stage Left", renamed)
                   Assert.Equal("Stage Left", tile.TinyPanel.NameLabel.Text)
                   Dim agent As DeviceSimulator.SnmpAgent = F.Sim.Device(AmpMAC).Snmp
                   ' sysName and sysLocation are the standard MIB-II system objects, and they hold
                   ' the unit's name and location.
                   Assert.Equal("Stage Left", agent(DeviceSimulator.SnmpAgent.SysName).ToString)
                   Assert.Equal("Balcony", agent(DeviceSimulator.SnmpAgent.SysLocation).ToString)
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveToDSPStoresTheSettingsAndTurnsTheButtonOff()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   Dim flashWrites As Integer = 0
                   ' A Written batch counts once if it contains the FlashWrite OID, however many
                   ' other OIDs it carries.
                   Dim counter As Action(Of String()) = Sub(oids) If oids.Contains(DeviceSimulator.SnmpAgent.FlashWrite) Then flashWrites += 1
                   AddHandler F.Sim.Device(AmpMAC).Snmp.Written, counter
                   tile.SetForBig()
                   ' The button is enabled by hand first, so the test can see the click turn it
                   ' off.
                   tile.BigPanel.saveToDSPButton.Enabled = True
                   Dim saved As Boolean = False
                   AddHandler tile.ItemSaveClicked, Sub() saved = True
                   Click(tile.BigPanel.saveToDSPButton)
                   ' The handler comes off right after the click, so it does not stay on the
                   ' shared simulator device into later tests.
                   RemoveHandler F.Sim.Device(AmpMAC).Snmp.Written, counter
                   Assert.True(flashWrites > 0)
                   Assert.False(tile.BigPanel.saveToDSPButton.Enabled)
                   Assert.True(saved)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheTestToneIsSwitchedOnAndOffAtTheDevice()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   tile.SetForBig()
                   ' With pink chosen and the tone on, output select 1 reads back as 3. After the
                   ' second press it reads 1, and the group test reads 2 for sine.
                   Click(tile.BigPanel.PinkButton)
                   Click(tile.BigPanel.TestTone)
                   Assert.Equal(3, ReadBack(AmpMAC).AudioTestSelect.OutSelect(1))
                   ' A level set while the tone is on reaches the pink tone's gain on the device.
                   tile.BigPanel.TestToneLevelUpDown.Value = -30
                   Assert.Equal(-30, ReadBack(AmpMAC).PinkTone.Gain)
                   Click(tile.BigPanel.TestTone)
                   Assert.Equal(1, ReadBack(AmpMAC).AudioTestSelect.OutSelect(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheLFDriverTestShowsTheDriversState()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   ' A muted driver is not tested; earlier tests may have left the unit muted.
                   If tile.myAmp.MutesOn(0) Then
                       tile.SetForBig()
                       ' Mute All toggles, so pressing it on a muted unit clears the mute before
                       ' the driver test runs.
                       Click(tile.BigPanel.MuteallButton)
                       TileFixture.Pump(Function() Not Micro(AmpMAC).Mutes(0))
                   End If
                   ' SetForBig is called again here because the earlier call runs only inside the
                   ' If.
                   tile.SetForBig()
                   TileFixture.OpenTab(tile, tile.BigPanel.TabAbout)
                   ' The simulator may report either driver state, so the test accepts both lights
                   ' but requires the status label to match the one that lit.
                   Click(tile.BigPanel._SupervisePanel.TestLFButton)
                   Dim supervise As SupervisePanel = tile.BigPanel._SupervisePanel
                   ' Either light goes on, and the tile's status agrees with it.
                   If GlobalFunctions.BitMapEquals(supervise.LFGreenLight.Image, Res.supervise_green) Then
                       Assert.Equal("OK", tile.TinyPanel.StatLabel.Text)
                   Else
                       Assert.True(GlobalFunctions.BitMapEquals(supervise.LFRedLight.Image, Res.supervise_red))
                       Assert.Equal("DRIVER OPEN", tile.TinyPanel.StatLabel.Text)
                   End If
                   Assert.True(tile.Enabled)
               End Sub)
    End Sub

    ''' <summary>
    ''' A tile made in an engineer's session, the only one that builds the engineering page, with
    ''' that page open.
    ''' </summary>
    Private Function EngineeringTile(ByVal MAC As String) As Amp
        ' The tile is assigned inside the lambda and returned once F.OnUI has run it.
        Dim tile As Amp = Nothing
        F.OnUI(Sub()
                   ' The engineering flag is on only while the tile is made and enlarged. Finally
                   ' clears it even if creation throws, so later tests get ordinary tiles.
                   GlobalFunctions.Engineering = True
                   Try
                       tile = F.AmpTile(MAC)
                       tile.SetForBig()
                   Finally
                       GlobalFunctions.Engineering = False
                   End Try
                   ' The tab is opened after the flag is cleared; the page was already built while
                   ' the flag was on.
                   TileFixture.OpenTab(tile, tile.BigPanel.TabEngineering)
               End Sub)
        Return tile
    End Function

    <Fact>
    Public Sub TheEngineeringPageSetsTheLimiterFiltersOfTheDevice()
        Dim tile As Amp = EngineeringTile(FilterMAC)
        F.OnUI(Sub()
                   Dim page As EngineeringPanel = tile.BigPanel._EngineeringPanel
                   Assert.True(Showing(page.LFLowPassBox))
                   ' The page's frequency events are raised with their values, as if its controls
                   ' had committed them.
                   TileFixture.Raise(page, "LFLowPassFrequencyChanged", 800)
                   TileFixture.Raise(page, "MFHighPassFrequencyChanged", 300)
                   ' Only the LF bypass is flipped, so the MF filter's bypass must stay off, as
                   ' the asserts check.
                   Click(page.LFLowPassBypass)
                   ' The read-back unit is cast to CPx1v200 to reach its LFLimitLowPass and
                   ' MFLimitHighPass.
                   Dim unit As CPx1v200 = CType(ReadBack(FilterMAC), CPx1v200)
                   Assert.Equal(800, unit.LFLimitLowPass.Frequency)
                   Assert.Equal(300, unit.MFLimitHighPass.Frequency)
                   Assert.True(unit.LFLimitLowPass.Bypass)
                   Assert.False(unit.MFLimitHighPass.Bypass)
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveDSPToBinStoresTheSettingsAndWritesTheDevicesImage()
        ' A fresh GUID in the name keeps repeated or parallel runs from sharing a file.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "tile-" & Guid.NewGuid.ToString("N") & ".bin")
        Dim tile As Amp = EngineeringTile(AmpMAC)
        F.OnUI(Sub()
                   ' The answerer gives OK and this file name to the dialogs the click opens. Its
                   ' Texts collect the messages shown, and here there is one, saying the save
                   ' succeeded.
                   Using answers As New DialogAnswerer(Windows.Forms.DialogResult.OK) With {.FileName = file}
                       Click(tile.BigPanel._EngineeringPanel.PullBinButton)
                       Assert.Equal(1, answers.Texts.Count)
                       Assert.Contains("successful", answers.Texts(0))
                   End Using
               End Sub, ExpectDialogs:=True)
        ' The size is checked outside F.OnUI, and Finally deletes the file whether or not the
        ' assert passes.
        Try
            ' The image is the megabyte of the unit's flash.
            Assert.Equal(1 << 20, New IO.FileInfo(file).Length)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub AFilterFileExportedFromATileIsImportedBack()
        ' The file is deleted in Finally, even if a step inside F.OnUI fails.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "tile-" & Guid.NewGuid.ToString("N") & ".xgfb")
        Try
            F.OnUI(Sub()
                       Dim tile As Amp = F.AmpTile(AmpMAC)
                       ' The export captures -12 dB and a delay of 5. The values are then moved to
                       ' -30 and 0, so the import has something to restore.
                       tile.myAmp.UserGain.Value = -12
                       tile.myAmp.UserGain.WriteGain()
                       tile.myAmp.UserDelay.Value = 5
                       tile.myAmp.UserDelay.WriteDelay()
                       Using answers As New DialogAnswerer(Windows.Forms.DialogResult.OK) With {.FileName = file}
                           tile.TinyPanelContextMenuStrip.ExportToGFBItem.PerformClick()
                           ' No message text means the export went through without an error
                           ' dialog.
                           Assert.Empty(answers.Texts)
                       End Using
                       Assert.True(IO.File.Exists(file))
                       tile.myAmp.UserGain.Value = -30
                       tile.myAmp.UserGain.WriteGain()
                       tile.myAmp.UserDelay.Value = 0
                       tile.myAmp.UserDelay.WriteDelay()
                       Using answers As New DialogAnswerer(Windows.Forms.DialogResult.OK) With {.FileName = file}
                           tile.TinyPanelContextMenuStrip.ImportFromGFBItem.PerformClick()
                           Assert.Empty(answers.Texts)
                       End Using
                       ' Reading back from the device shows that the import was written to the
                       ' unit, not only set on the tile's copy.
                       Dim unit As IAmp = ReadBack(AmpMAC)
                       Assert.Equal(-12.0, unit.UserGain.Value)
                       Assert.Equal(5.0, unit.UserDelay.Value, 1)
                       tile.SetForBig()
                       ' The big view is built after the import, so its gain box must show the
                       ' imported -12.
                       Assert.Equal(-12D, tile.BigPanel.GainUpDown.Value)
                   End Sub, ExpectDialogs:=True)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub ADeviceDroppedOnAVirtualTileTakesTheTilesSettings()
        F.OnUI(Sub()
                   ' A speaker added to the design, as the New Speaker menu adds one.
                   Dim design As IAmp = AmpFactory.CreateUnit("PF1-200R", "v1.40")
                   design.CommController = F.Logic.CommController
                   design.UnitModel = "PF1-200R"
                   design.UserGain.Value = -33
                   Dim tile As New Amp(design)
                   F.Window.SystemGrouping.Controls.Add(tile)
                   ' Reading Handle makes WinForms create the control's window handle, even though
                   ' the window is never shown.
                   Dim tileHandle As IntPtr = tile.Handle
                   Dim assigned As IAmp = Nothing
                   AddHandler tile.ItemAssigned, Sub(ByRef unit As IAmp) assigned = unit
                   Dim device As IAmp = F.Unit(AmpMAC)
                   ' The drag data carries the device under the full name of IAmp.
                   Dim drop As New Windows.Forms.DataObject(GetType(IAmp).FullName, device)
                   Using answers As New DialogAnswerer(Windows.Forms.DialogResult.Yes)
                       ' OnDragDrop is invoked by reflection with a Move effect. The answerer says
                       ' Yes to the dialog this opens.
                       tile.TinyPanel.GetType.GetMethod("OnDragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(tile.TinyPanel, New Object() {New Windows.Forms.DragEventArgs(drop, 0, 0, 0, Windows.Forms.DragDropEffects.All, Windows.Forms.DragDropEffects.Move)})
                       ' The device's settings differ from the design's, and the design's are kept.
                       Assert.Equal(1, answers.Texts.Count)
                       Assert.StartsWith("DSP Data Mismatch", answers.Texts(0))
                   End Using
                   ' ItemAssigned hands back the design itself, which now carries the dropped
                   ' device's MAC.
                   Assert.Same(design, assigned)
                   Assert.Equal(AmpMAC, design.MACAddress(0))
                   ' The design's gain reaches the device after the drop returns, so the test
                   ' waits until the read-back shows -33.
                   TileFixture.Pump(Function() ReadBack(AmpMAC).UserGain.Value = -33, 20)
                   Assert.Equal(-33.0, ReadBack(AmpMAC).UserGain.Value)
               End Sub, ExpectDialogs:=True)
    End Sub

    <Fact>
    Public Sub ABundleChosenInTheRoutingMenuReachesTheDevice()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   tile.ViewModeChanged("Connect")
                   Dim menu As RxContextMenuStrip = tile.RoutingPanel.RxContextMenuStrip1
                   ' The bundle number is typed and Enter is pressed. Receiver menu 1 sets bundle
                   ' 1, and transmitter menu 2 sets bundle 2.
                   menu.NewBundleItem.Text = "300"
                   TypeEnter(menu, "NewBundleItem_KeyDown")
                   Assert.Equal(300, ReadBack(AmpMAC).RxBundles.BundleNum(1))
                   tile.RoutingPanel.TxContextMenuStrip2.NewBundleItem.Text = "301"
                   TypeEnter(tile.RoutingPanel.TxContextMenuStrip2, "NewBundleItem_KeyDown")
                   Assert.Equal(301, ReadBack(AmpMAC).TxBundles.BundleNum(2))
                   ' Disabling the transmitter sets bundle 0 and shows the output off.
                   tile.RoutingPanel.TxContextMenuStrip2.DisableItem.PerformClick()
                   Assert.Equal(0, ReadBack(AmpMAC).TxBundles.BundleNum(2))
                   Assert.True(Shows(tile.RoutingPanel.Tx2, Res.out_off))
               End Sub)
    End Sub

    <Fact>
    Public Sub ListenToMeRoutesThisUnitToTheListener()
        F.OnUI(Sub()
                   Dim listener As Amp = F.AmpTile(ThreeWayMAC)
                   Dim speaker As Amp = F.AmpTile(AmpMAC)
                   ' Both units transmit on I/O 2, the bundle ListenToAmp carries.
                   listener.myAmp.TxBundles.SetIOAssignment(2, 1, 2)
                   speaker.myAmp.TxBundles.SetIOAssignment(2, 1, 2)
                   ' Checking the listener box on the three-way tile makes it SystemGrouping's
                   ' listener.
                   TileFixture.Raise(listener.BigPanel, "ListenerCheck_Changed", True)
                   Assert.Same(listener, F.Window.SystemGrouping.ListenerItem)
                   speaker.SetForBig()
                   TileFixture.OpenTab(speaker, speaker.BigPanel.TabAbout)
                   ' Listen To Me on the speaker's About tab makes the speaker the listenee.
                   Click(speaker.BigPanel._SupervisePanel.ListenToMeButton)
                   Assert.Same(speaker, F.Window.SystemGrouping.ListeneeItem)
                   ' The listener takes the speaker's signal on its second CalriLix input.
                   Assert.Equal(2, ReadBack(ThreeWayMAC).MainInputSelect.OutSelect(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheTileMenusAndDeleteKeyRaiseTheirJobs()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   ' The list records the order of the jobs raised, which must match the order of
                   ' the clicks and the Delete key.
                   Dim jobs As New List(Of String)
                   AddHandler tile.CopyItem, Sub() jobs.Add("copy")
                   AddHandler tile.PasteItem, Sub() jobs.Add("paste")
                   AddHandler tile.DeleteItem, Sub() jobs.Add("delete")
                   AddHandler tile.ControlInSysTune, Sub() jobs.Add("systune")
                   tile.TinyPanelContextMenuStrip.CopyItem.PerformClick()
                   tile.TinyPanelContextMenuStrip.PasteSelectItem.PerformClick()
                   tile.TinyPanelContextMenuStrip.ControlInSysTuneItem.PerformClick()
                   TileFixture.Raise(tile.TinyPanel, "DeletePressed")
                   Assert.Equal(New String() {"copy", "paste", "systune", "delete"}, jobs.ToArray)
                   ' The wink item is made visible before it is clicked. The Wink flag is taken
                   ' first, so the test checks for a flip whichever way it started.
                   tile.TinyPanelContextMenuStrip.WinkItem.Visible = True
                   Dim winks As Boolean = Micro(AmpMAC).Wink
                   tile.TinyPanelContextMenuStrip.WinkItem.PerformClick()
                   TileFixture.Pump(Function() Micro(AmpMAC).Wink <> winks)
                   Assert.NotEqual(winks, Micro(AmpMAC).Wink)
               End Sub)
    End Sub

    <Fact>
    Public Sub RestartTakesTheUnitOfflineUntilItStartsUpAgain()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   tile.SetForBig()
                   Click(tile.BigPanel.RestartButton)
                   ' The status reads Offline straight after the click, before any wait, and
                   ' returns to OK once the unit starts up again.
                   Assert.Equal("Offline", tile.TinyPanel.StatLabel.Text)
                   TileFixture.Pump(Function() tile.TinyPanel.StatLabel.Text = "OK", 30)
                   Assert.Equal("OK", tile.TinyPanel.StatLabel.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub OperatorModeOffersOnlyTheGrantedControls()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   ' OperatorDetails is global, so the granted set is kept and restored in
                   ' Finally.
                   Dim granted As AccessDetails = GlobalFunctions.OperatorDetails
                   ' With only Mutes granted, operator mode disables power and drops the context
                   ' menus. Designer mode brings power and the Rx1 menu back.
                   GlobalFunctions.OperatorDetails = New AccessDetails With {.Mutes = True}
                   Try
                       tile.SetOperatorMode()
                       Assert.False(tile.TinyPanel.PowerButton.Enabled)
                       Assert.True(tile.TinyPanel.MuteButton.Enabled)
                       Assert.Null(tile.TinyPanel.ContextMenuStrip)
                       Assert.Null(tile.RoutingPanel.Rx1.ContextMenuStrip)
                       tile.SetDesignerMode()
                       Assert.True(tile.TinyPanel.PowerButton.Enabled)
                       Assert.Same(tile.RoutingPanel.RxContextMenuStrip1, tile.RoutingPanel.Rx1.ContextMenuStrip)
                   Finally
                       GlobalFunctions.OperatorDetails = granted
                   End Try
               End Sub)
    End Sub
#End Region

#Region "Iconyx"
    <Fact>
    Public Sub AnIconyxColumnsDisplayLockAndLEDAreSetFromItsPages()
        F.OnUI(Sub()
                   Dim column As DeviceSimulator.IconyxColumn = F.Sim.Device(IconyxMAC).Columns(0)
                   ' The column was set up as the first of its array, as Beam Steering leaves it.
                   column.HardwareData(&H20) = (New BeamWare2.Communication.RHColumnData With {.PosInArray = 1}).Encode(False)
                   Dim tile As Amp = F.AmpTile(IconyxMAC)
                   tile.SetForBig()
                   TileFixture.OpenTab(tile, tile.BigPanel.TabControlIC)
                   Dim panel As IconyxPanel = tile.BigPanel._IconyxPanel
                   ' The display state is taken before the click, so the assert checks both that
                   ' it flipped and that the button text reads ON exactly when it is on.
                   Dim displayOn As Boolean = column.DisplayOn
                   Click(panel.SevenSegButton)
                   TileFixture.Pump(Function() column.DisplayOn <> displayOn)
                   Assert.True(column.DisplayOn <> displayOn And column.DisplayOn = (panel.SevenSegButton.Text = "ON"), "seven-segment display")
                   Click(panel.LockButtonsButton)
                   ' For the lock, the test waits until the device's lock agrees with the lock
                   ' image, rather than checking for a flip.
                   TileFixture.Pump(Function() column.ButtonLock = Shows(panel.LockButtonsButton, Res.lock_icon))
                   Assert.True(column.ButtonLock = Shows(panel.LockButtonsButton, Res.lock_icon), "button lock")
                   TileFixture.OpenTab(tile, tile.BigPanel.TabSuperviseIC)
                   Dim supervise As SupervisePanelIC = tile.BigPanel._SupervisePanelIC
                   ' The first column's switch addresses the first column of the unit, whose
                   ' status poll shows its temperature (125 °F) on the column's panel.
                   Assert.Equal(0D, supervise.Dip1.Value)
                   ' The status poll is run directly, so the temperature label is filled without
                   ' waiting for a timer.
                   tile.myAmp.CheckSerial()
                   Assert.Equal("125 F", supervise.ICTemperature1.Text & " " & supervise.LabelTempDegIC1.Text)
                   ' The LED is expected to take the opposite of the state the button's image
                   ' shows, and after the click the column must match it.
                   Dim ledOn As Boolean = Not Shows(supervise.ToggleLEDButtonIC1, Res.wink_on_IC)
                   Click(supervise.ToggleLEDButtonIC1)
                   TileFixture.Pump(Function() column.Led = ledOn)
                   Assert.True(column.Led = ledOn, "column LED")
               End Sub)
    End Sub
#End Region

#Region "Group"
    <Fact>
    Public Sub AGroupExpandsAndCollapsesItsMembers()
        F.OnUI(Sub()
                   Dim front As Amp = F.AmpTile(AmpMAC)
                   Dim side As Amp = F.AmpTile(ThreeWayMAC)
                   Dim group As Group = F.GroupTile("Stage", front, side)
                   ' With the group at x 10, an open group stacks its members at x 32, starting
                   ' from the group's bottom.
                   group.Location = New Drawing.Point(10, 10)
                   ' The signal-present button toggles the group open and closed.
                   Click(group.TinyPanel.SignalPresentButton)
                   Assert.True(group.GroupOpen)
                   ' The members are stacked below the group, indented.
                   Assert.Equal(New Drawing.Point(32, group.Bottom), front.Location)
                   Assert.Equal(front.Bottom, side.Top)
                   Click(group.TinyPanel.SignalPresentButton)
                   Assert.False(group.GroupOpen)
               End Sub)
    End Sub

    <Fact>
    Public Sub GroupPowerMuteAndGainReachEveryMember()
        F.OnUI(Sub()
                   Dim front As Amp = F.AmpTile(AmpMAC)
                   Dim side As Amp = F.AmpTile(ThreeWayMAC)
                   Dim group As Group = F.GroupTile("Stage", front, side)
                   ' The group mute reaches channel 0 of both units, and the assert also checks
                   ' the three-way unit's third mute.
                   Click(group.TinyPanel.MuteButton)
                   TileFixture.Pump(Function() Micro(AmpMAC).Mutes(0) And Micro(ThreeWayMAC).Mutes(0))
                   Assert.True(Micro(AmpMAC).Mutes(0) And Micro(ThreeWayMAC).Mutes(2))
                   Click(group.TinyPanel.PowerButton)
                   TileFixture.Pump(Function() Not Micro(AmpMAC).Power And Not Micro(ThreeWayMAC).Power)
                   Assert.False(Micro(AmpMAC).Power Or Micro(ThreeWayMAC).Power)
                   Assert.True(Shows(front.TinyPanel.PowerButton, Res.small_power_off))
                   group.SetForBig()
                   group.BigPanel.FocusLost = True
                   For Each member As Amp In {front, side}
                       member.myAmp.UserGain.Value = -20
                       member.myAmp.UserGain.WriteGain()
                   Next
                   ' The group gain acts as a step. At -6 it moves members from -20 to -26.
                   group.BigPanel.GainUpDown.Value = -6
                   ' Each member moves by the group's step.
                   Assert.Equal(-26.0, ReadBack(AmpMAC).UserGain.Value)
                   Assert.Equal(-26.0, ReadBack(ThreeWayMAC).UserGain.Value)
                   Assert.Equal(-26D, front.BigPanel.GainUpDown.Value)
                   ' The step stops where the members reach -100 dB.
                   group.BigPanel.FocusLost = True
                   ' The members are at -26. Going from -6 to -100 is a step of -94, but it stops
                   ' at -74, where the members reach -100, so the group shows -6 - 74 = -80.
                   group.BigPanel.GainUpDown.Value = -100
                   Assert.Equal(-100.0, ReadBack(AmpMAC).UserGain.Value)
                   Assert.Equal(-80.0, group.myGroup.Gain)
               End Sub)
    End Sub

    <Fact>
    Public Sub GroupInputsAndDelayReachEveryMember()
        F.OnUI(Sub()
                   Dim front As Amp = F.AmpTile(AmpMAC)
                   Dim side As Amp = F.AmpTile(ThreeWayMAC)
                   For Each member As Amp In {front, side}
                       ' Each member gets its own delay of 2 before grouping. A group delay of 5
                       ' then adds to it, so the read-back gives 7.
                       member.myAmp.TotalDelay = 2
                       member.myAmp.SetDelays()
                   Next
                   Dim group As Group = F.GroupTile("Stage", front, side)
                   group.SetForBig()
                   TileFixture.OpenTab(group.BigPanel, group.BigPanel.TabIO)
                   Dim page As ConnectPanel = group.BigPanel._ConnectPanel
                   ' The radio button is checked before the event is raised. Main input 3 lands in
                   ' output select 1 of every member, and priority 2 lands in output select 2.
                   page.RadioMainAnalog1.Checked = True
                   TileFixture.Raise(page, "MainInputChanged", 3)
                   page.RadioPriorityCalrilix2.Checked = True
                   TileFixture.Raise(page, "PriorityInputChanged", 2)
                   For Each MAC As String In {AmpMAC, ThreeWayMAC}
                       Dim unit As IAmp = ReadBack(MAC)
                       Assert.Equal(3, unit.MainInputSelect.OutSelect(1))
                       Assert.Equal(2, unit.MainInputSelect.OutSelect(2))
                   Next
                   TileFixture.Raise(group.BigPanel, "DelayUpDownValueChanged", 5.0)
                   ' Each member moves by the group's step.
                   Assert.Equal(7.0, ReadBack(AmpMAC).UserDelay.Value, 1)
                   Assert.Equal(7.0, ReadBack(ThreeWayMAC).UserDelay.Value, 1)
               End Sub)
    End Sub

    <Fact>
    Public Sub AGroupsWinkWithAudioEndsByItself()
        F.OnUI(Sub()
                   Dim front As Amp = F.AmpTile(AmpMAC)
                   Dim group As Group = F.GroupTile("Stage", front)
                   group.SetForBig()
                   ' Sine with the test tone reads back 2. The tone then ends by itself, and the
                   ' test waits for the off image before reading 1.
                   Click(group.BigPanel.SineButton)
                   Click(group.BigPanel.TestTone)
                   Assert.Equal(2, ReadBack(AmpMAC).AudioTestSelect.OutSelect(1))
                   TileFixture.Pump(Function() Shows(group.BigPanel.TestTone, Res.wink_audio_off), 10)
                   Assert.Equal(1, ReadBack(AmpMAC).AudioTestSelect.OutSelect(1))
               End Sub)
    End Sub
#End Region

#Region "Source"
    <Fact>
    Public Sub ASourcesReceiverIsSetAndDisabledFromItsMenu()
        F.OnUI(Sub()
                   Dim tile As Source = F.SourceTile(SourceMAC)
                   ' Receiver menu 2 sets bundle 2 to 512. Disable sets it to 0, shows the input
                   ' off and puts "0" back in the menu's box.
                   tile.RoutingPanel.RxContextMenuStrip2.NewBundleItem.Text = "512"
                   TypeEnter(tile.RoutingPanel.RxContextMenuStrip2, "NewBundleItem_KeyDown")
                   Assert.Equal(512, ReadBack(SourceMAC).RxBundles.BundleNum(2))
                   tile.RoutingPanel.RxContextMenuStrip2.DisableItem.PerformClick()
                   Assert.Equal(0, ReadBack(SourceMAC).RxBundles.BundleNum(2))
                   Assert.True(Shows(tile.RoutingPanel.Rx2, Res.in_off))
                   Assert.Equal("0", tile.RoutingPanel.RxContextMenuStrip2.NewBundleItem.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ASourcesSampleRateAndLatencyAreSetOnTheDevice()
        F.OnUI(Sub()
                   Dim tile As Source = F.SourceTile(SourceMAC)
                   ' The answerer says No to each dialog, and the two changes produce two messages
                   ' between them.
                   Using answers As New DialogAnswerer(Windows.Forms.DialogResult.No)
                       TileFixture.Raise(tile.RoutingPanel.RoutingContextMenuStrip, "NewSampleRateSelect", 96000)
                       Assert.Equal(96000, ReadBack(SourceMAC).SampleRate)
                       tile.RoutingPanel.RoutingContextMenuStrip.LowLatencyMenuItem.PerformClick()
                       Assert.Equal(IAmp.LatencyType.LowLatency, ReadBack(SourceMAC).Latency)
                       Assert.Equal(2, answers.Texts.Count)
                   End Using
               End Sub, ExpectDialogs:=True)
    End Sub
#End Region

    ''' <summary>
    ''' Presses Enter in a menu's bundle box.
    ''' </summary>
    Private Shared Sub TypeEnter(ByVal Menu As Windows.Forms.ContextMenuStrip, ByVal Handler As String)
        ' Handler is the name of the menu's private key handler. It is called with no sender and
        ' an Enter key, as a keypress in the bundle box would deliver it.
        Menu.GetType.GetMethod(Handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Menu, New Object() {Nothing, New Windows.Forms.KeyEventArgs(Windows.Forms.Keys.Enter)})
    End Sub

End Class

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

    Private Const AmpMAC As String = "001BDE0A1001"
    Private Const ThreeWayMAC As String = "001BDE0A1002"
    Private Const IconyxMAC As String = "001BDE0A0A21"
    Private Const SourceMAC As String = "00602B0C0001"
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        F.ClearCanvas()
    End Sub

    Private Function Micro(ByVal MAC As String) As DeviceSimulator.AmpMicro
        Return F.Sim.Device(MAC).Amp
    End Function

    ''' <summary>
    ''' The unit as a fresh connection reads it back from the device.
    ''' </summary>
    Private Function ReadBack(ByVal MAC As String) As IAmp
        TileFixture.Pump(Function() F.Logic.CommController.SetSNMPQueueEmpty)
        Dim unit As IAmp = AmpFactory.CreateUnit(MAC, F.Logic.CommController)
        unit.pullAllValues(Nothing)
        Return unit
    End Function

    Private Shared Sub Click(ByVal Target As Object)
        Target.GetType.GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Whether the control itself is set to show; Visible also asks the parents, and the test's
    ''' main window is never shown.
    ''' </summary>
    Private Shared Function Showing(ByVal Target As Windows.Forms.Control) As Boolean
        Return CBool(GetType(Windows.Forms.Control).GetField("is_visible", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Target))
    End Function

    Private Shared Function Shows(ByVal Target As Windows.Forms.Control, ByVal Image As Drawing.Bitmap) As Boolean
        Return GlobalFunctions.BitMapEquals(Target.BackgroundImage, Image)
    End Function

#Region "Amp"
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
                   tile.ViewModeChanged("Connect")
                   Assert.True(Showing(tile.RoutingPanel) And Not Showing(tile.TinyPanel))
                   Assert.Equal(tile.RoutingPanel.Size, tile.Size)
                   tile.ViewModeChanged("Control")
                   Assert.True(Showing(tile.TinyPanel) And Not Showing(tile.RoutingPanel))
                   tile.SetForBig()
                   Assert.True(Showing(tile.BigPanel) And Not Showing(tile.TinyPanel))
                   Assert.Equal(tile.BigPanel.Size, tile.Size)
                   ' The Control view opens the big view on its Filters tab, with its panel built.
                   Assert.Same(tile.BigPanel.TabFilters, tile.BigPanel.MainTabs.SelectedTab)
                   Assert.NotNull(tile.BigPanel._ControlPanel)
               End Sub)
    End Sub

    <Fact>
    Public Sub PowerGoesOffAndOnAtTheDevice()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   Click(tile.TinyPanel.PowerButton)
                   ' The unit's own report of its power state comes back after the command.
                   TileFixture.Pump(Function() Not Micro(AmpMAC).Power And Shows(tile.BigPanel.PowerButton, Res.power_off))
                   Assert.False(Micro(AmpMAC).Power)
                   Assert.True(Shows(tile.BigPanel.PowerButton, Res.power_off))
                   Click(tile.BigPanel.PowerButton)
                   TileFixture.Pump(Function() Micro(AmpMAC).Power And Shows(tile.TinyPanel.PowerButton, Res.small_power_on))
                   Assert.True(Micro(AmpMAC).Power)
                   Assert.True(Shows(tile.TinyPanel.PowerButton, Res.small_power_on))
               End Sub)
    End Sub

    <Fact>
    Public Sub MuteAllAndOneMuteReachTheDeviceAndEchoOnEveryView()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(ThreeWayMAC)
                   Click(tile.BigPanel.MuteallButton)
                   TileFixture.Pump(Function() Shows(tile.TinyPanel.MuteButton, Res.small_mute_on))
                   Assert.Equal(New Boolean() {True, True, True}, Micro(ThreeWayMAC).Mutes)
                   Assert.True(Shows(tile.BigPanel.Mute2Button, Res.mute_on1))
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
                   tile.BigPanel.FocusLost = True
                   tile.BigPanel.GainUpDown.Value = -12
                   Click(tile.BigPanel.InputGainInvertButton)
                   Dim unit As IAmp = ReadBack(AmpMAC)
                   Assert.Equal(-12.0, unit.UserGain.Value)
                   Assert.True(unit.UserGain.PolarityInverted)
                   Assert.Equal(-12, tile.BigPanel.GainSlider.Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheWinkButtonsTurnTheUnitsLightOnAndOff()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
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
                   tile.NameInUse = Function(Name As String) Name = "Taken"
                   tile.SetForBig()
                   tile.BigPanel.FocusLost = True
                   tile.BigPanel.NameText.Text = "Taken"
                   ' A name another item uses is refused and the box shows the unit's name again.
                   Assert.NotEqual("Taken", tile.myAmp.Name)
                   Assert.Equal(tile.myAmp.Name, tile.BigPanel.NameText.Text)
                   Dim renamed As String = Nothing
                   AddHandler tile.WidgetNameChanged, Sub(OldName, NewName) renamed = NewName
                   tile.BigPanel.FocusLost = True
                   tile.BigPanel.NameText.Text = "Stage Left"
                   tile.BigPanel.FocusLost = True
                   tile.BigPanel.LocationText.Text = "Balcony"
                   TileFixture.Pump(Function() F.Logic.CommController.SetSNMPQueueEmpty)
                   Assert.Equal("Stage Left", renamed)
                   Assert.Equal("Stage Left", tile.TinyPanel.NameLabel.Text)
                   Dim agent As DeviceSimulator.SnmpAgent = F.Sim.Device(AmpMAC).Snmp
                   Assert.Equal("Stage Left", agent(DeviceSimulator.SnmpAgent.SysName).ToString)
                   Assert.Equal("Balcony", agent(DeviceSimulator.SnmpAgent.SysLocation).ToString)
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveToDSPStoresTheSettingsAndTurnsTheButtonOff()
        F.OnUI(Sub()
                   Dim tile As Amp = F.AmpTile(AmpMAC)
                   Dim flashWrites As Integer = 0
                   Dim counter As Action(Of String()) = Sub(oids) If oids.Contains(DeviceSimulator.SnmpAgent.FlashWrite) Then flashWrites += 1
                   AddHandler F.Sim.Device(AmpMAC).Snmp.Written, counter
                   tile.SetForBig()
                   tile.BigPanel.saveToDSPButton.Enabled = True
                   Dim saved As Boolean = False
                   AddHandler tile.ItemSaveClicked, Sub() saved = True
                   Click(tile.BigPanel.saveToDSPButton)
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
                   Click(tile.BigPanel.PinkButton)
                   Click(tile.BigPanel.TestTone)
                   Assert.Equal(3, ReadBack(AmpMAC).AudioTestSelect.OutSelect(1))
                   tile.BigPanel.TestToneLevelUpDown.Value = -30
                   Assert.Equal(-30, ReadBack(AmpMAC).PinkTone.Gain)
                   Click(tile.BigPanel.TestTone)
                   Assert.Equal(1, ReadBack(AmpMAC).AudioTestSelect.OutSelect(1))
               End Sub)
    End Sub
#End Region

End Class
